Namespace aviActualizaDsdExcel

    ' Control del trabajo «Actualiza desde Excel». Ningún issue lo llena todavía: solo declara lo que el programa usa.
    Public Class ucActualizaDsdExcel
        Inherits clsProcGenerales.ucBase

    End Class
End Namespace
