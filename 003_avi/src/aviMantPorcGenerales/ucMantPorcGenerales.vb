Namespace aviMantPorcGenerales

    ' Mantenimiento de la tabla. Pendiente: lo llena el issue 6 (ventanas de mantenimiento).
    Public Class ucMantPorcGenerales
        Inherits clsProcGenerales.ucBase
    End Class
End Namespace
