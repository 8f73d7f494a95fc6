Namespace aviPresentaciones

    ' Editor del registro de presentacion (AVI009PRE).
    Public Class ucPresentaciones
        Inherits clsProcGenerales.ucEditorBase

        Public Sub New()
            ' The captions go to ucEditorBase in this order. Four of them end in "?", the same
            ' mark as Activo? in ucMantProveedores.
            MyBase.New("AVI009PRE", "Presentacion", "Descripcion*", "Permite fracciones?", "Permitir cambiar cantidad de producto?", "Permitir cambiar importe del producto?", "Permitir cambiar descripcion del producto?")
        End Sub
    End Class
End Namespace
