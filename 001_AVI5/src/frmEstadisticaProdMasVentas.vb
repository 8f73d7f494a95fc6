''' <summary>
''' Declares the class with no fields, methods or event handlers.
''' </summary>
Public Class frmEstadisticaProdMasVentas

End Class
