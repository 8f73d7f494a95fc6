Namespace aviReimprimirTickets

    ' Control del trabajo «Reimprimir ticket». Ningún issue lo llena todavía: solo declara lo que el programa usa.
    Public Class ucReimprimirTicket
        Inherits clsProcGenerales.ucBase

    End Class
End Namespace
