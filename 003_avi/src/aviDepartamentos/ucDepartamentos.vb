Namespace aviDepartamentos

    ' Editor del registro de departamento (AVI007DEP).
    Public Class ucDepartamentos
        Inherits clsProcGenerales.ucEditorBase

        Public Sub New()
            MyBase.New("AVI007DEP", "Departamento", "Descripcion*", "Observaciones")
        End Sub
    End Class
End Namespace
