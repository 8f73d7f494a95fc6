Namespace aviClientes

    ' Editor de registro del catalogo. Pendiente: lo llena el issue 5 (Catalogos).
    Public Class ucClientes
        Inherits clsProcGenerales.ucEditorBase
    End Class
End Namespace
