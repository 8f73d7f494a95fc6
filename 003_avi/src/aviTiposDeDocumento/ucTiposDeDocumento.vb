Namespace aviTiposDeDocumento

    ' Mantenimiento de la tabla. Pendiente: lo llena el issue 6 (ventanas de mantenimiento).
    Public Class ucTiposDeDocumento
        Inherits clsProcGenerales.ucBase
    End Class
End Namespace
