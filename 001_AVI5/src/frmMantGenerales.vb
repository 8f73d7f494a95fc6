''' <summary>
''' Declares the form class frmMantGenerales with no members or event handlers in this class body.
''' </summary>
Public Class frmMantGenerales

End Class
