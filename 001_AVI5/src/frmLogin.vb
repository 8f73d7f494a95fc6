''' <summary>
''' Acceso del usuario. Pendiente: lo llena el issue 4 (Login y arranque).
''' </summary>
Public Class frmLogin
    Inherits System.Windows.Forms.Form
End Class
