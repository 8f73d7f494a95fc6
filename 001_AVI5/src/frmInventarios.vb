''' <summary>
''' Declares the public class with an empty body that adds no fields, methods or events.
''' </summary>
Public Class frmInventarios

End Class
