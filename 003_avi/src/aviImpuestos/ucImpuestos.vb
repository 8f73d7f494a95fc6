Namespace aviImpuestos

    ' Mantenimiento de impuestos y sus tasas (AVI025IMP).
    Public Class ucImpuestos
        Inherits clsProcGenerales.ucMantenimientoBase

        Public Sub New()
            MyBase.New("AVI025IMP", "Impuesto", "Descripcion*", "Tasa$")
        End Sub
    End Class
End Namespace
