Namespace aviValeDeCaja

    ' Control del trabajo «Generar vale de caja». Ningún issue lo llena todavía: solo declara lo que el programa usa.
    Public Class ucValeDeCaja
        Inherits clsProcGenerales.ucBase

        Public Property Caja As Integer
    End Class
End Namespace
