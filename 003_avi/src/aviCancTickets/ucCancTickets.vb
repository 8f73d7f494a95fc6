Namespace aviCancTickets

    ' Control del trabajo «Cancelar ventas». Ningún issue lo llena todavía: solo declara lo que el programa usa.
    Public Class ucCancTickets
        Inherits clsProcGenerales.ucBase

        Public Property Ticket58 As Boolean
        Public Property Ticket80 As Boolean
    End Class
End Namespace
