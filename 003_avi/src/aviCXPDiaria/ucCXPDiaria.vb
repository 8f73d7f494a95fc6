Namespace aviCXPDiaria

    ' Pagos diarios: los documentos de proveedores vencidos o que vencen en la fecha, con su saldo.
    Public Class ucCXPDiaria
        Inherits clsProcGenerales.ucVencimientosBase

        Public Sub New()
            MyBase.New("AVI010CXP", "rptCXPDiaria.rpt")
        End Sub
    End Class
End Namespace
