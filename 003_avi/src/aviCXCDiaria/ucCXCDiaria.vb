Namespace aviCXCDiaria

    ' Control del trabajo «Cobranza diaria». Ningún issue lo llena todavía: solo declara lo que el programa usa.
    Public Class ucCXCDiaria
        Inherits clsProcGenerales.ucBase

        Public Property FacturacionDePrueba As Boolean
    End Class
End Namespace
