Namespace aviColonias

    ' Mantenimiento de colonias (base de datos EMCL) (EMCLColonias).
    Public Class ucColonias
        Inherits clsProcGenerales.ucMantenimientoBase

        Public Sub New()
            MyBase.New("EMCLColonias", "Colonia", "Estado", "Municipio", "Nombre*", "CodigoPostal")
            Auditoria = False
            BaseDeDatos = "EMCL"
        End Sub
    End Class
End Namespace
