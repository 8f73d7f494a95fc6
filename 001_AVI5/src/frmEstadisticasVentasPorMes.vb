''' <summary>
''' Declares an empty class that defines no members or logic.
''' </summary>
Public Class frmEstadisticasVentasPorMes

End Class
