Namespace aviCancelarFactura

    ' Control del trabajo «Cancelar factura global». Ningún issue lo llena todavía: solo declara lo que el programa usa.
    Public Class ucCancelarFacturaGlobal
        Inherits clsProcGenerales.ucBase

        Public Property PermitirSeleccionarAlmacen As Boolean
        Public Property ClienteGenerico As Integer
    End Class
End Namespace
