Namespace aviUnidadesDeMedida

    ' Mantenimiento de claves de unidad del SAT (SAT.dbo.SATClaveUnidad).
    Public Class ucUnidadesDeMedida
        Inherits clsProcGenerales.ucMantenimientoBase

        Public Sub New()
            ' Unlike the other maintenance forms, no name argument follows the table. The table is
            ' schema-qualified in the SAT database.
            MyBase.New("SAT.dbo.SATClaveUnidad", "ClaveUnidad*", "Nombre*", "Descripcion", "Nota", "InicioVigencia@", "FinVigencia@", "Simbolo", "Predeterminado?")
            ' This is set after MyBase.New has run.
            Auditoria = False
        End Sub
    End Class
End Namespace
