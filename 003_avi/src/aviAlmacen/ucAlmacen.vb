Namespace aviAlmacen

    ' Mantenimiento de almacenes (AVI002ALM).
    Public Class ucAlmacen
        Inherits clsProcGenerales.ucMantenimientoBase

        Public Sub New()
            ' The names are given as the table has them, each with its trailing ?, # or * mark
            ' where it has one, in the same form ucCajas and ucParametrosGenerales use.
            MyBase.New("AVI002ALM", "Almacen", "Nombre*", "RFC", "ClaveRegimenFiscal", "noCertificado", "Prefijo", "Ruta de reportes", "Manejar sistema de puntos?", "Vigencia de cotizaciones en dias#", "Cotizaciones en hoja o ticket*", "Ticket5880?", "ClienteGenerico#", "IVA En todos los productos?", "VersionFactura*", "CodigoPostal")
        End Sub
    End Class
End Namespace
