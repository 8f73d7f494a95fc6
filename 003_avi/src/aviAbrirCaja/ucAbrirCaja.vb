Namespace aviAbrirCaja

    ' Control del trabajo «Abrir caja». Ningún issue lo llena todavía: solo declara lo que el programa usa.
    Public Class ucAbrirCaja
        Inherits clsProcGenerales.ucBase

        Public Event btnSalirClick(sender As Object, e As EventArgs)
        Public Property Caja As Integer
        Public Property FechaLocal As Boolean

        Public Sub ControlesInicioOperacion()
            ' Pendiente: trabajo «Abrir caja» (sin issue).
        End Sub
    End Class
End Namespace
