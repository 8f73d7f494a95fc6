Namespace aviCerrarCaja

    ' Control del trabajo «Cerrar caja». Ningún issue lo llena todavía: solo declara lo que el programa usa.
    Public Class ucCerrarCaja
        Inherits clsProcGenerales.ucBase

        Public Property Caja As Integer
        Public Property FechaLocal As Boolean

        Public Sub ControlesInicioOperacion()
            ' Pendiente: trabajo «Cerrar caja» (sin issue).
        End Sub
    End Class
End Namespace
