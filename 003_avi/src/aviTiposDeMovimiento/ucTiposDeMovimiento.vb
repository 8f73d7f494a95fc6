Namespace aviTiposDeMovimiento

    ' Mantenimiento de tipos de movimiento (AVI019TMV).
    Public Class ucTiposDeMovimiento
        Inherits clsProcGenerales.ucMantenimientoBase

        Public Sub New()
            ' This is the same argument shape as ucTiposDeDocumento; the "Entrada?" caption keeps
            ' its trailing mark.
            MyBase.New("AVI019TMV", "Tipo de movimiento", "Descripcion*", "Entrada?")
        End Sub
    End Class
End Namespace
