''' <summary>
''' Descarga de la nueva version. Pendiente: lo llena el issue 4 (Login y arranque).
''' </summary>
Public Class frmActualizarSoftware
    Inherits System.Windows.Forms.Form
    Public LinkDeDescarga As String = ""
    Public ArchivoDeDescarga As String = ""
    Public ArchivoDescargado As Boolean = False
End Class
