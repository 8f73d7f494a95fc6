Namespace clsProcGenerales

    ' Base de los controles que obran sobre comprobantes (CFDI) del almacen, o de otro solo con
    ' PermitirSeleccionarAlmacen: los buscan por serie y folio o por UUID (reimprimir, cancelar, nota
    ' de credito) o los muestran por periodo (cancelacion multiple).
    Public MustInherit Class ucBuscaFacturaBase
        Inherits ucBase

        Public Property PermitirSeleccionarAlmacen As Boolean
        Protected ReadOnly nudAlmacen As New NumericUpDown With {.Maximum = Integer.MaxValue}
        Private ReadOnly txtSerie As New TextBox
        Private ReadOnly nudFolio As New NumericUpDown With {.Maximum = Integer.MaxValue}
        Private ReadOnly txtUUID As New TextBox With {.Width = 300}
        ' Los campos de la busqueda, para acomodarlos con Acomoda.
        Protected ReadOnly Busqueda As Object() = {"Serie", txtSerie, "Folio", nudFolio, "UUID", txtUUID}

        ' Acomoda el almacen y los elementos dados (como Renglones) en el lado dado del control.
        Protected Function Acomoda(ByVal Lado As DockStyle, ByVal ParamArray Elementos() As Object) As TableLayoutPanel
            nudAlmacen.Value = Almacen
            nudAlmacen.Enabled = PermitirSeleccionarAlmacen
            Controls.Clear()
            Acomoda = clsProcGenerales.Renglones({"Almacen", nudAlmacen}.Concat(Elementos).ToArray)
            Acomoda.Dock = Lado
            Controls.Add(Acomoda)
        End Function

        ' El comprobante buscado que cumple la Condicion (SQL sobre AVI036FAC, "" si ninguna); Nothing,
        ' con el aviso bajo ese Titulo, si no lo hay.
        Protected Function Busca(ByVal Titulo As String, ByVal Condicion As String) As DataRow
            Dim Facturas = clsAVI5.clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT * FROM AVI036FAC WHERE [Almacen] = @a AND (([Serie] = @s AND [Folio] = @f) OR [UUID] = @u)" & If(Condicion = "", "", " AND " & Condicion),
                                                       "@a", CInt(nudAlmacen.Value), "@s", txtSerie.Text.Trim, "@f", CInt(nudFolio.Value), "@u", txtUUID.Text.Trim.ToUpper)
            If Facturas.Rows.Count > 0 Then Return Facturas.Rows(0)
            MsgBox("No se encontró la factura.", MsgBoxStyle.Exclamation, Titulo)
            Return Nothing
        End Function
    End Class
End Namespace
