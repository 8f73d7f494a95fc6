''' <summary>
''' Declares the form class, which contains no fields, methods or handlers here.
''' </summary>
Public Class frmReimprimirVenta

End Class
