Namespace aviRptCorteDeCaja

    ' Control del trabajo «Corte de caja». Ningún issue lo llena todavía: solo declara lo que el programa usa.
    Public Class ucCorteDeCaja
        Inherits clsProcGenerales.ucBase

        Public Property Caja As Integer
    End Class
End Namespace
