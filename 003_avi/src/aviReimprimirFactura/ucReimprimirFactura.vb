Namespace aviReimprimirFactura

    ' Reimprimir factura: busca un comprobante del almacen (de otro solo con PermitirSeleccionarAlmacen)
    ' por serie y folio o por UUID, lo vuelve a mostrar y guarda su XML en el archivo que elige el usuario.
    Public Class ucReimprimirFactura
        Inherits clsProcGenerales.ucBase

        Public Property PermitirSeleccionarAlmacen As Boolean
        Private ReadOnly nudAlmacen As New NumericUpDown With {.Maximum = Integer.MaxValue}
        Private ReadOnly txtSerie As New TextBox
        Private ReadOnly nudFolio As New NumericUpDown With {.Maximum = Integer.MaxValue}
        Private ReadOnly txtUUID As New TextBox With {.Width = 300}
        Private WithEvents btnReimprimir As New Button With {.Text = "Reimprimir"}
        Private WithEvents btnGuardarXML As New Button With {.Text = "Guardar XML", .AutoSize = True}

        Public Overrides Sub InicializarControl()
            nudAlmacen.Value = Almacen
            nudAlmacen.Enabled = PermitirSeleccionarAlmacen
            Controls.Add(clsProcGenerales.clsProcGenerales.Renglones("Almacen", nudAlmacen, "Serie", txtSerie, "Folio", nudFolio, "UUID", txtUUID, btnReimprimir, btnGuardarXML))
        End Sub

        ' El XML del comprobante buscado; Nothing, con el aviso, si no lo hay.
        Private Function Busca() As String
            Dim Facturas = clsAVI5.clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT [XML] FROM AVI036FAC WHERE [Almacen] = @a AND (([Serie] = @s AND [Folio] = @f) OR [UUID] = @u)",
                                                       "@a", CInt(nudAlmacen.Value), "@s", txtSerie.Text.Trim, "@f", CInt(nudFolio.Value), "@u", txtUUID.Text.Trim.ToUpper)
            If Facturas.Rows.Count > 0 Then Return Facturas.Rows(0)("XML")
            MsgBox("No se encontró la factura.", MsgBoxStyle.Exclamation, "REIMPRIMIR FACTURA")
            Return Nothing
        End Function

        Private Sub btnReimprimir_Click(sender As Object, e As EventArgs) Handles btnReimprimir.Click
            Dim XML = Busca()
            If XML IsNot Nothing Then clsAVI5.clsCFDI.Muestra(XML)
        End Sub

        Private Sub btnGuardarXML_Click(sender As Object, e As EventArgs) Handles btnGuardarXML.Click
            Dim XML = Busca()
            If XML Is Nothing Then Exit Sub
            Using Dialogo As New SaveFileDialog With {.Title = "Guardar XML de la factura", .Filter = "Archivos XML (*.xml)|*.xml"}
                If Dialogo.ShowDialog() = DialogResult.OK Then IO.File.WriteAllText(Dialogo.FileName, XML)
            End Using
        End Sub
    End Class
End Namespace
