Namespace clsVentas

    ' Control del trabajo «Cotizar». Ningún issue lo llena todavía: solo declara lo que el programa usa.
    Public Class ucCotizador
        Inherits clsProcGenerales.ucBase

        Public Property ManejaSistemaDePuntos As Boolean
        Public Property ImprimirHojaOTicket As String
        Public Property Usuario As String
        Public Property Password As String
        Public Property WSLocal As Boolean
        Public Property Prefijo As String
        Public Property VigenciaDeCotizacionesEnDias As Integer
        Public Property ClienteGenerico As Integer
        Public Property IVAEnTodosLosProductos As Boolean

        Public Sub LecturasYAsignacionesIniciales()
            ' Pendiente: trabajo «Cotizar» (sin issue).
        End Sub

        Public Sub ControlesEnInicioDeOperacion()
            ' Pendiente: trabajo «Cotizar» (sin issue).
        End Sub

        Public Sub BotonesInicioDeOperacion()
            ' Pendiente: trabajo «Cotizar» (sin issue).
        End Sub

        Public Sub CargarPelicula()
            ' Pendiente: trabajo «Cotizar» (sin issue).
        End Sub
    End Class
End Namespace
