Namespace aviVendedores

    ' Mantenimiento de vendedores del almacen (AVI026VEN).
    Public Class ucVendedores
        Inherits clsProcGenerales.ucMantenimientoBase

        Public Sub New()
            MyBase.New("AVI026VEN", "Vendedor", "Nombre*", "Comision$", "Activo?")
            ' This sets "Almacen", the column that clsAccesarBdD's LlaveFija parameter adds as
            ' [Almacen] = @Fijo to key lookups.
            LlaveFija = "Almacen"
        End Sub
    End Class
End Namespace
