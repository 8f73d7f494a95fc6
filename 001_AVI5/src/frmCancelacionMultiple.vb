''' <summary>
''' Declares the form class with an empty body, defining no behavior here.
''' </summary>
Public Class frmCancelacionMultiple

End Class
