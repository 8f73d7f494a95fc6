Namespace clsVentas

    ' Control del trabajo «Cotizar»: una venta sin pago. El cliente, los renglones y los totales
    ' vienen de la base de la venta (ucVentaBase); al grabar se numera en el almacen, se le pone
    ' su vigencia (hoy mas VigenciaDeCotizacionesEnDias) y se muestra en hoja o en ticket segun
    ' ImprimirHojaOTicket ("H" o "T"). Queda a la vista con su numero hasta Nueva.
    Public Class ucCotizador
        Inherits ucVentaBase

        Public Property ImprimirHojaOTicket As String

        Private ReadOnly txtCotizacion As New TextBox With {.Width = 100, .ReadOnly = True}
        Private WithEvents btnGrabar As New Button With {.Text = "Grabar"}
        Private WithEvents btnNueva As New Button With {.Text = "Nueva"}

        Protected Overrides Function Pago() As Object()
            Return {"Cotizacion", txtCotizacion, "", btnGrabar, "", btnNueva}
        End Function

        ' Una cotizacion nueva: sin numero y con Grabar habilitado.
        Public Sub BotonesInicioDeOperacion()
            txtCotizacion.Text = ""
            btnGrabar.Enabled = True
        End Sub

        Private Sub btnNueva_Click(sender As Object, e As EventArgs) Handles btnNueva.Click
            ControlesEnInicioDeOperacion()
            BotonesInicioDeOperacion()
        End Sub

        Private Sub btnGrabar_Click(sender As Object, e As EventArgs) Handles btnGrabar.Click
            If Not HayRenglones() Then Exit Sub
            Dim Numero As Integer
            Try
                Numero = clsAVI5.clsAccesarBdD.SiguienteClave(Servidor, BaseDeDatos, "AVI034COT", "Cotizacion", "Almacen", Almacen)
                GrabaDocumento("AVI034COT", "Cotizacion", Numero, "AVI035DCO", New Dictionary(Of String, Object),
                               New Dictionary(Of String, Object) From {{"Fecha", Now}, {"Vigencia", Today.AddDays(VigenciaDeCotizacionesEnDias)}})
            Catch ex As Exception
                MsgBox("No se grabó la cotización. " & ex.Message, MsgBoxStyle.Critical, "ERROR AL GRABAR")
                Exit Sub
            End Try
            txtCotizacion.Text = CStr(Numero)
            btnGrabar.Enabled = False
            Dim Reporte As String = If(ImprimirHojaOTicket = "T", "rptCotizacionTicket.rpt", "rptCotizacion.rpt")
            clsProcGenerales.ucReporteBase.Ventana("Cotizacion " & Numero, clsProcGenerales.ucReporteBase.Documento("", Prefijo, Reporte, clsAVI5.clsMantOpCaja.ImpresoDeCotizacion(Servidor, BaseDeDatos, Almacen, Numero)))
        End Sub
    End Class
End Namespace
