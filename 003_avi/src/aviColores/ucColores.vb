Namespace aviColores

    ' Editor de registro del catalogo. Pendiente: lo llena el issue 5 (Catalogos).
    Public Class ucColores
        Inherits clsProcGenerales.ucEditorBase
    End Class
End Namespace
