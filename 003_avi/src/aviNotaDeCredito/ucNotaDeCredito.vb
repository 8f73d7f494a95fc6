Imports System.Globalization
Imports System.Xml

Namespace aviNotaDeCredito

    ' Generar nota de credito: un CFDI de egreso (E) relacionado con una factura timbrada y vigente
    ' del almacen (TipoRelacion 01), por los renglones devueltos (la cantidad en Devolver de cada
    ' concepto) o por un importe con impuestos repartido entre sus conceptos, nunca mayor que el de la
    ' factura. Se sella, timbra y guarda como las facturas (clsAVI5.clsCFDI) y se muestra con su
    ' reporte (RutaDeReportes + Prefijo + rptNotaDeCredito.rpt).
    Public Class ucNotaDeCredito
        Inherits clsProcGenerales.ucBuscaFacturaBase

        Public Property Caja As Integer
        Public Property Prefijo As String
        Public Property RutaDeReportes As String
        Public Property VersionFactura As String
        Private Factura As DataRow
        Private Comprobante As XmlElement
        Private ReadOnly Conceptos As DataTable = Tabla("ClaveProdServ", "NoIdentificacion", "Descripcion", "ClaveUnidad", "Cantidad", "ValorUnitario", "Importe", "Tasa", "Devolver")
        Private ReadOnly txtImporte As New TextBox
        Private WithEvents btnBuscar As New Button With {.Text = "Buscar"}
        Private WithEvents btnGenerar As New Button With {.Text = "Generar nota", .AutoSize = True}
        Private ReadOnly dgvConceptos As DataGridView = clsProcGenerales.clsProcGenerales.Cuadricula("Devolver")

        ' Una tabla con esas columnas: las claves y la descripcion de texto, las demas importes.
        Private Shared Function Tabla(ByVal ParamArray Columnas() As String) As DataTable
            Tabla = New DataTable
            For Each Columna In Columnas
                Tabla.Columns.Add(Columna, If(Columna.StartsWith("Clave") OrElse Columna.StartsWith("NoI") OrElse Columna = "Descripcion", GetType(String), GetType(Decimal)))
            Next
        End Function

        Public Overrides Sub InicializarControl()
            Acomoda(DockStyle.Top, Busqueda.Concat({"", btnBuscar, "Importe de la nota", txtImporte, "", btnGenerar}).ToArray).Height = 220
            dgvConceptos.DataSource = Conceptos
            Controls.Add(dgvConceptos)
            dgvConceptos.BringToFront()
        End Sub

        ' Los conceptos de la factura buscada, de su XML, con su tasa de IVA y nada por devolver.
        Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
            Conceptos.Clear()
            Factura = Busca("NOTA DE CREDITO", "[Tipo de comprobante] = 'I' AND [Cancelada] = 0")
            If Factura Is Nothing Then Exit Sub
            Dim Doc As New XmlDocument
            Doc.LoadXml(Factura("XML"))
            Comprobante = Doc.DocumentElement
            Dim Valor = Function(x As XmlElement, Nombre As String) Decimal.Parse(x.GetAttribute(Nombre), CultureInfo.InvariantCulture)
            For Each Concepto As XmlElement In Doc.GetElementsByTagName("cfdi:Concepto")
                Conceptos.Rows.Add(Concepto.GetAttribute("ClaveProdServ"), Concepto.GetAttribute("NoIdentificacion"), Concepto.GetAttribute("Descripcion"), Concepto.GetAttribute("ClaveUnidad"), Valor(Concepto, "Cantidad"),
                                   Valor(Concepto, "ValorUnitario"), Valor(Concepto, "Importe"), Valor(Concepto.GetElementsByTagName("cfdi:Traslado")(0), "TasaOCuota"), 0D)
            Next
        End Sub

        Private Sub btnGenerar_Click(sender As Object, e As EventArgs) Handles btnGenerar.Click
            dgvConceptos.EndEdit()
            Dim Importe As Decimal
            Decimal.TryParse(txtImporte.Text.Trim, Importe)
            Dim Nota = Tabla("Concepto", "ClaveProdServ", "NoIdentificacion", "Cantidad", "ClaveUnidad", "Descripcion", "ValorUnitario", "Base", "Tasa", "Impuesto")
            ' Por importe, cada concepto una vez por su parte del importe; si no, por lo devuelto.
            For Each r As DataRow In Conceptos.Rows
                Dim Cantidad = If(Importe > 0, 1D, CDec(r("Devolver"))), Base = Math.Round(If(Importe > 0, r("Importe") * Importe / CDec(Factura("Total")), Cantidad * r("ValorUnitario")), 2)
                If Base > 0 Then Nota.Rows.Add(Nota.Rows.Count, r("ClaveProdServ"), r("NoIdentificacion"), Cantidad, r("ClaveUnidad"), r("Descripcion"), If(Importe > 0, Base, r("ValorUnitario")), Base, r("Tasa"), Math.Round(Base * r("Tasa"), 2))
            Next
            Dim Total = Nota.Rows.Cast(Of DataRow).Sum(Function(r) CDec(r("Base")) + CDec(r("Impuesto")))
            ' Por importe, lo que el redondeo deja de mas o de menos va al primer concepto que lo toma exacto con su impuesto.
            For Each r As DataRow In Nota.Rows
                If Importe = 0 OrElse Total = Importe Then Exit For
                Dim Base As Decimal = r("Base") + Math.Round((Importe - Total) / (1 + r("Tasa")), 2), Impuesto As Decimal = Math.Round(Base * r("Tasa"), 2)
                If Base + Impuesto - r("Base") - r("Impuesto") <> Importe - Total Then Continue For
                r("Base") = Base : r("ValorUnitario") = Base : r("Impuesto") = Impuesto
                Total = Importe
            Next
            If Nota.Rows.Count = 0 Then
                MsgBox("Busque la factura e indique lo devuelto o el importe de la nota.", MsgBoxStyle.Exclamation, "NOTA DE CREDITO")
            ElseIf Total > CDec(Factura("Total")) Then
                MsgBox("El importe de la nota (" & Format(Total, "#,##0.00") & ") es mayor que el de la factura (" & Format(Factura("Total"), "#,##0.00") & ").", MsgBoxStyle.Exclamation, "NOTA DE CREDITO")
            Else
                Try
                    Dim CFDI As New clsAVI5.clsCFDI(Servidor, BaseDeDatos, Almacen)
                    Dim Receptor = CType(Comprobante.GetElementsByTagName("cfdi:Receptor")(0), XmlElement)
                    CFDI.TipoDeComprobante = "E"
                    CFDI.Cliente = Factura("Cliente")
                    CFDI.Receptor = {Receptor.GetAttribute("Rfc"), Receptor.GetAttribute("Nombre"), Receptor.GetAttribute("DomicilioFiscalReceptor"), Receptor.GetAttribute("RegimenFiscalReceptor"), "G02"}
                    CFDI.UUIDRelacionado = Factura("UUID")
                    CFDI.MetodoPago = "PUE"
                    CFDI.FormaPago = Comprobante.GetAttribute("FormaPago")
                    CFDI.Conceptos = Nota
                    CFDI.Timbra(VersionFactura, NombreDeUsuario, {})
                    clsAVI5.clsCFDI.Muestra(CFDI.XML, RutaDeReportes, Prefijo)
                Catch ex As Exception
                    MsgBox("No se timbró la nota de crédito. " & ex.Message, MsgBoxStyle.Critical, "NOTA DE CREDITO")
                End Try
            End If
        End Sub
    End Class
End Namespace
