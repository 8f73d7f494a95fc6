Namespace aviFacturaGlobal

    ' Factura global: las ventas de contado del periodo que no tienen factura, en un CFDI al publico
    ' en general con un concepto por venta (su IVA por tasa), sellado, timbrado y guardado como las
    ' demas facturas (clsAVI5.clsCFDI); esas ventas quedan en la factura global.
    Public Class ucFacturaGlobal
        Inherits clsProcGenerales.ucBase

        Public Property VersionFactura As String
        ' La pone la ventana principal (EmisorRegimenFiscal); el emisor lleva el del almacen, el mismo dato.
        Public Property RegimenFiscal As String
        Private ReadOnly cbPeriodicidad As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 200}
        Private ReadOnly dtpDesde As DateTimePicker = Calendario(Today)
        Private ReadOnly dtpHasta As DateTimePicker = Calendario(Today)
        Private WithEvents btnFacturar As New Button With {.Text = "Facturar"}

        Public Overrides Sub InicializarControl()
            cbPeriodicidad.Items.AddRange({"01 Diario", "02 Semanal", "03 Quincenal", "04 Mensual"})
            cbPeriodicidad.SelectedIndex = 0
            Controls.Add(clsProcGenerales.clsProcGenerales.Renglones("Periodicidad", cbPeriodicidad, "Desde", dtpDesde, "Hasta", dtpHasta, btnFacturar))
        End Sub

        Private Sub btnFacturar_Click(sender As Object, e As EventArgs) Handles btnFacturar.Click
            Try
                Dim Conceptos = clsAVI5.clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT v.[Caja], v.[Operacion], v.[Subtotal] AS [ValorUnitario], d.[Tasa], SUM(d.[Importe]) AS [Base], SUM(d.[Impuesto]) AS [Impuesto] " &
                    "FROM AVI028VTA v JOIN AVI029DVT d ON d.[Almacen] = v.[Almacen] AND d.[Caja] = v.[Caja] AND d.[Operacion] = v.[Operacion] " &
                    "WHERE v.[Almacen] = @a AND v.[Fecha] >= @d AND v.[Fecha] < @h AND v.[Forma de pago] = @e AND v.[Cancelada] = 0 AND v.[UUID] IS NULL " &
                    "GROUP BY v.[Caja], v.[Operacion], v.[Subtotal], d.[Tasa] ORDER BY v.[Caja], v.[Operacion]", "@a", Almacen, "@d", dtpDesde.Value.Date, "@h", dtpHasta.Value.Date.AddDays(1), "@e", "EFECTIVO")
                If Conceptos.Rows.Count = 0 Then
                    MsgBox("No hay ventas de contado sin factura en el periodo.", MsgBoxStyle.Exclamation, "FACTURA GLOBAL")
                    Exit Sub
                End If
                ' Cada venta es un concepto (su caja y operacion) con las claves del SAT de la venta al publico.
                For Each Columna In {({"Concepto", "Convert(Caja, 'System.String') + '-' + Convert(Operacion, 'System.String')"}), ({"NoIdentificacion", "Concepto"}),
                                     ({"ClaveProdServ", "'01010101'"}), ({"Cantidad", "1"}), ({"ClaveUnidad", "'ACT'"}), ({"Descripcion", "'Venta'"})}
                    Conceptos.Columns.Add(Columna(0), GetType(String), Columna(1))
                Next
                Dim CFDI As New clsAVI5.clsCFDI(Servidor, BaseDeDatos, Almacen)
                CFDI.Cliente = CFDI.Tienda("ClienteGenerico")
                CFDI.Receptor = {"XAXX010101000", "PUBLICO EN GENERAL", CFDI.Tienda("CodigoPostal").ToString, "616", "S01"}
                CFDI.InformacionGlobal = {cbPeriodicidad.Text.Substring(0, 2), dtpDesde.Value.ToString("MM"), CStr(dtpDesde.Value.Year)}
                CFDI.MetodoPago = "PUE"
                CFDI.FormaPago = "01"
                CFDI.Conceptos = Conceptos
                CFDI.Timbra(VersionFactura, NombreDeUsuario, Conceptos.Rows.Cast(Of DataRow))
                clsAVI5.clsCFDI.Muestra(CFDI.XML)
            Catch ex As Exception
                MsgBox("No se timbró la factura global. " & ex.Message, MsgBoxStyle.Critical, "FACTURA GLOBAL")
            End Try
        End Sub
    End Class
End Namespace
