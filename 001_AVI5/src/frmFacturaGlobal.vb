''' <summary>
''' Declares an empty class that defines no members or logic.
''' </summary>
Public Class frmFacturaGlobal

End Class
