''' <summary>
''' Declares the public class with an empty body that adds no members, state or behavior.
''' </summary>
Public Class frmImpuestos

End Class
