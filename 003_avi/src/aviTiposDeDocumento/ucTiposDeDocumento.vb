Namespace aviTiposDeDocumento

    ' Mantenimiento de tipos de documento (AVI023TDO).
    Public Class ucTiposDeDocumento
        Inherits clsProcGenerales.ucMantenimientoBase

        Public Sub New()
            ' This passes the table AVI023TDO, the name, then two captions, with the same argument
            ' shape as ucMembretes.
            MyBase.New("AVI023TDO", "Tipo de documento", "Descripcion*", "Abreviatura")
        End Sub
    End Class
End Namespace
