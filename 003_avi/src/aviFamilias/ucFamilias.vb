Namespace aviFamilias

    ' Editor de registro del catalogo. Pendiente: lo llena el issue 5 (Catalogos).
    Public Class ucFamilias
        Inherits clsProcGenerales.ucEditorBase

        Public Property Nivel1 As Integer
    End Class
End Namespace
