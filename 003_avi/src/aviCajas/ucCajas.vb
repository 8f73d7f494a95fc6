Namespace aviCajas

    ' Mantenimiento de cajas del almacen (AVI022CAJ).
    Public Class ucCajas
        Inherits clsProcGenerales.ucMantenimientoBase

        Public Sub New()
            MyBase.New("AVI022CAJ", "Caja", "Descripcion*")
            LlaveFija = "Almacen"
        End Sub
    End Class
End Namespace
