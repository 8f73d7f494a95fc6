Namespace AviBancos

    ' Mantenimiento de bancos del SAT (SAT.dbo.SATBancos).
    Public Class ucBancos
        Inherits clsProcGenerales.ucMantenimientoBase

        Public Sub New()
            MyBase.New("SAT.dbo.SATBancos", "Banco", "Descripcion*", "RazonSocial")
            ' Auditoria is switched off for this screen only, after the base constructor has run.
            Auditoria = False
        End Sub
    End Class
End Namespace
