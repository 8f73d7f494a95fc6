''' <summary>
''' The class body declares no fields, methods or event handlers at all.
''' </summary>
Public Class frmMantUniDeMed

End Class
