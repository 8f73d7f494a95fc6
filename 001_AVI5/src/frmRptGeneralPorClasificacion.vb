''' <summary>
''' Declares the form class with no members, so it adds no behavior.
''' </summary>
Public Class frmRptGeneralPorClasificacion

End Class
