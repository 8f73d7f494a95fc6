Namespace aviTallas

    ' Editor del registro de talla (AVI046TAL).
    Public Class ucTallas
        Inherits clsProcGenerales.ucEditorBase

        Public Sub New()
            MyBase.New("AVI046TAL", "Talla", "Descripcion*", "Medida abreviada")
        End Sub
    End Class
End Namespace
