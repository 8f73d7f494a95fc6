Namespace AviParametrosGenerales

    ' Mantenimiento de la tabla. Pendiente: lo llena el issue 6 (ventanas de mantenimiento).
    Public Class ucParametrosGenerales
        Inherits clsProcGenerales.ucBase
    End Class
End Namespace
