Namespace aviMarcas

    ' Editor del registro de marca (AVI013MAR).
    Public Class ucMarcas
        Inherits clsProcGenerales.ucEditorBase

        Public Sub New()
            MyBase.New("AVI013MAR", "Marca", "Descripcion*")
        End Sub
    End Class
End Namespace
