''' <summary>
''' Hosts one ucConfiguraAcceso control, docked and titled through Hospeda.
''' </summary>
Public Class frmConfAcceso
    Inherits frmHospedaControl
    Friend WithEvents UcConfiguraAcceso1 As New dllConfiguraEntorno.ucConfiguraAcceso

    Public Sub New()
        Hospeda(UcConfiguraAcceso1, "Configurar Acceso")
    End Sub
End Class
