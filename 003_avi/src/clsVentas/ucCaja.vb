Namespace clsVentas

    ' Control del trabajo «Operar caja». Ningún issue lo llena todavía: solo declara lo que el programa usa.
    Public Class ucCaja
        Inherits clsProcGenerales.ucBase

        Public Property Caja As Integer
        Public Property ManejaSistemaDePuntos As Boolean
        Public Property VersionDeDemostracion As Boolean
        Public Property Usuario As String
        Public Property Password As String
        Public Property WSLocal As Boolean
        Public Property Prefijo As String
        Public Property RutaDeReportes As String
        Public Property VigenciaDeCotizacionesEnDias As Integer
        Public Property RFCAlmacen As Object
        Public Property CERAlmacen As Object
        Public Property Ticket5880 As Boolean
        Public Property ClienteGenerico As Integer
        Public Property IVAEnTodosLosProductos As Boolean
        Public Property VersionFactura As String

        Public Sub LecturasYAsignacionesIniciales()
            ' Pendiente: trabajo «Operar caja» (sin issue).
        End Sub

        Public Sub ControlesEnInicioDeOperacion()
            ' Pendiente: trabajo «Operar caja» (sin issue).
        End Sub

        Public Sub CargarPelicula()
            ' Pendiente: trabajo «Operar caja» (sin issue).
        End Sub
    End Class
End Namespace
