Namespace aviCancelarFactura

    ' Cancelar factura: la factura buscada (no global) se cancela con el motivo dado despues de
    ' confirmarlo; su venta se puede facturar otra vez. Una factura ya cancelada se rechaza.
    Public Class ucCancelarFactura
        Inherits ucCancelacionBase

        Protected Overridable ReadOnly Property Titulo As String = "CANCELAR FACTURA"
        Protected Overridable ReadOnly Property Condicion As String = "[Global] = 0"

        Public Sub New()
            MyBase.New("Cancelar factura")
        End Sub

        Public Overrides Sub InicializarControl()
            Acomoda(DockStyle.Fill, Busqueda.Concat(Cancelacion).ToArray)
        End Sub

        Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
            Dim Factura = Busca(Titulo, Condicion)
            If Factura Is Nothing Then Exit Sub
            If Not CBool(Factura("Cancelada")) AndAlso MsgBox("¿Desea cancelar la factura " & Factura("Serie").ToString.Trim & "-" & Factura("Folio").ToString & " de " & Factura("Nombre").ToString.Trim & " por " & Format(Factura("Total"), "#,##0.00") & "?",
                                                             MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, Titulo) <> MsgBoxResult.Yes Then Exit Sub
            MsgBox(Cancela(Factura), MsgBoxStyle.Information, Titulo)
        End Sub
    End Class
End Namespace
