''' <summary>
''' Declares the class with no fields, methods or event handlers.
''' </summary>
Public Class frmCXCDiaria

End Class
