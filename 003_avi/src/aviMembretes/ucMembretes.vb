Namespace aviMembretes

    ' Mantenimiento de membretes (AVI020MEM).
    Public Class ucMembretes
        Inherits clsProcGenerales.ucMantenimientoBase

        Public Sub New()
            ' This passes the table AVI020MEM, the name Membrete, and its one field caption,
            ' "Descripcion*".
            MyBase.New("AVI020MEM", "Membrete", "Descripcion*")
        End Sub
    End Class
End Namespace
