Namespace aviCXCDiaria

    ' Cobranza diaria: los creditos de clientes vencidos o que vencen en la fecha, con su saldo.
    Public Class ucCXCDiaria
        Inherits clsProcGenerales.ucVencimientosBase

        Public Property FacturacionDePrueba As Boolean

        Public Sub New()
            MyBase.New("AVI011CXC", "rptCXCDiaria.rpt")
        End Sub
    End Class
End Namespace
