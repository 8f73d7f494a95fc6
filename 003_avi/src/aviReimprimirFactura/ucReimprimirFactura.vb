Namespace aviReimprimirFactura

    ' Reimprimir factura: busca un comprobante del almacen (de otro solo con PermitirSeleccionarAlmacen)
    ' por serie y folio o por UUID, lo vuelve a mostrar y guarda su XML en el archivo que elige el usuario.
    Public Class ucReimprimirFactura
        Inherits clsProcGenerales.ucBuscaFacturaBase

        Private WithEvents btnReimprimir As New Button With {.Text = "Reimprimir"}
        Private WithEvents btnGuardarXML As New Button With {.Text = "Guardar XML", .AutoSize = True}

        Public Overrides Sub InicializarControl()
            Acomoda(DockStyle.Fill, Busqueda.Concat({btnReimprimir, btnGuardarXML}).ToArray)
        End Sub

        ' El XML del comprobante buscado; Nothing, con el aviso, si no lo hay.
        Private Function XML() As String
            Return Busca("REIMPRIMIR FACTURA", "")?("XML")
        End Function

        Private Sub btnReimprimir_Click(sender As Object, e As EventArgs) Handles btnReimprimir.Click
            Dim Comprobante = XML()
            If Comprobante IsNot Nothing Then clsAVI5.clsCFDI.Muestra(Comprobante)
        End Sub

        Private Sub btnGuardarXML_Click(sender As Object, e As EventArgs) Handles btnGuardarXML.Click
            Dim Comprobante = XML()
            If Comprobante Is Nothing Then Exit Sub
            Using Dialogo As New SaveFileDialog With {.Title = "Guardar XML de la factura", .Filter = "Archivos XML (*.xml)|*.xml"}
                If Dialogo.ShowDialog() = DialogResult.OK Then IO.File.WriteAllText(Dialogo.FileName, Comprobante)
            End Using
        End Sub
    End Class
End Namespace
