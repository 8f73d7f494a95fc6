Namespace aviCancelarFactura

    ' Control del trabajo «Cancelar factura». Ningún issue lo llena todavía: solo declara lo que el programa usa.
    Public Class ucCancelarFactura
        Inherits clsProcGenerales.ucBase

        Public Property PermitirSeleccionarAlmacen As Boolean
    End Class
End Namespace
