Namespace aviCancelarFactura

    ' Control del trabajo «Cancelacion multiple de facturas». Ningún issue lo llena todavía: solo declara lo que el programa usa.
    Public Class ucCancelacionMultiple
        Inherits clsProcGenerales.ucBase

        Public Property PermitirSeleccionarAlmacen As Boolean
    End Class
End Namespace
