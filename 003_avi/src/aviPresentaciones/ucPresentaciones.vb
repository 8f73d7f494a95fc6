Namespace aviPresentaciones

    ' Editor de registro del catalogo. Pendiente: lo llena el issue 5 (Catalogos).
    Public Class ucPresentaciones
        Inherits clsProcGenerales.ucEditorBase
    End Class
End Namespace
