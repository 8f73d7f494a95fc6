Namespace aviReimprimirFactura

    ' Control del trabajo «Reimprimir factura». Ningún issue lo llena todavía: solo declara lo que el programa usa.
    Public Class ucReimprimirFactura
        Inherits clsProcGenerales.ucBase

        Public Property PermitirSeleccionarAlmacen As Boolean
    End Class
End Namespace
