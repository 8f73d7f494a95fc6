Namespace aviColores

    ' Editor del registro de color (AVI039COL).
    Public Class ucColores
        Inherits clsProcGenerales.ucEditorBase

        Public Sub New()
            MyBase.New("AVI039COL", "Color", "Descripcion*", "Color abreviado")
        End Sub
    End Class
End Namespace
