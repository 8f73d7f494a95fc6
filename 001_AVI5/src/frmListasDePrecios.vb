''' <summary>
''' Declares the public class with an empty body, so it adds no members or logic.
''' </summary>
Public Class frmListasDePrecios

End Class
