''' <summary>
''' Empty class body that defines no handlers, fields or methods of its own.
''' </summary>
Public Class frmMantValeDeCaja

End Class
