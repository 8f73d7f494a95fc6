''' <summary>
''' Declares the form class, which adds no members or event handlers here.
''' </summary>
Public Class frmActualizaDesdeExcel

End Class
