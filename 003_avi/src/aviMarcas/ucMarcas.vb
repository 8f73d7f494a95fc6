Namespace aviMarcas

    ' Editor de registro del catalogo. Pendiente: lo llena el issue 5 (Catalogos).
    Public Class ucMarcas
        Inherits clsProcGenerales.ucEditorBase
    End Class
End Namespace
