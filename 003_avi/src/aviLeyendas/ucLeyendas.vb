Namespace aviLeyendas

    ' Mantenimiento de leyendas (AVI021LEY).
    Public Class ucLeyendas
        Inherits clsProcGenerales.ucMantenimientoBase

        Public Sub New()
            ' Hands the base the table AVI021LEY, then Leyenda and its one field, Descripcion.
            MyBase.New("AVI021LEY", "Leyenda", "Descripcion*")
        End Sub
    End Class
End Namespace
