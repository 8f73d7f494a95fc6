''' <summary>
''' Declares the form class and adds no fields, methods or event handlers.
''' </summary>
Public Class frmRptExistencias

End Class
