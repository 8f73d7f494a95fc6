Namespace clsProcGenerales

    ' Base de los editores de registro que abren los catalogos (frmCatalogoGenerico*): Registro y
    ' ProcesoDeOperacion (2 alta, 3 cambio, 4 baja). Pendiente: lo llena el issue 5 (Catalogos).
    Public Class ucEditorBase
        Inherits ucBase

        Public Event CerrarElControl(sender As Object, e As EventArgs)
        Public Property Registro As Integer
        Public Property ProcesoDeOperacion As Integer
    End Class
End Namespace
