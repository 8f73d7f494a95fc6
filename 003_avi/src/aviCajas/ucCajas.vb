Namespace aviCajas

    ' Mantenimiento de la tabla. Pendiente: lo llena el issue 6 (ventanas de mantenimiento).
    Public Class ucCajas
        Inherits clsProcGenerales.ucBase
    End Class
End Namespace
