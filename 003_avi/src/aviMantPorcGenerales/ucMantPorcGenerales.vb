Namespace aviMantPorcGenerales

    ' Mantenimiento de porcentajes generales de las listas de precios (AVI024PGE).
    Public Class ucMantPorcGenerales
        Inherits clsProcGenerales.ucMantenimientoBase

        Public Sub New()
            MyBase.New("AVI024PGE", "Lista de precios", "Descripcion*", "Porcentaje$")
        End Sub
    End Class
End Namespace
