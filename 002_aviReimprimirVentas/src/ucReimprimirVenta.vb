' Control del trabajo «Reimprimir ventas». Ningun issue lo llena todavia: solo declara lo que el
' programa usa.
Public Class ucReimprimirVenta
    Inherits clsProcGenerales.ucBase

    Public Property PermitirSeleccionarAlmacen As Boolean
End Class
