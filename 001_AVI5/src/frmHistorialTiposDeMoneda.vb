''' <summary>
''' Historial del tipo de cambio de una moneda. Pendiente: lo llena el issue 5 (Catalogos).
''' </summary>
Public Class frmHistorialTiposDeMoneda
    Inherits System.Windows.Forms.Form
    Public SRV As String = ""
    Public BDD As String = ""
    Public TdM As String = ""

    Public Sub InicializarControl()
    End Sub
End Class
