Namespace aviCancelarFactura

    ' Cancelacion multiple: las facturas vigentes del periodo en la cuadricula; las marcadas se
    ' cancelan de una vez con el mismo motivo, cada una con su resultado en su renglon.
    Public Class ucCancelacionMultiple
        Inherits ucCancelacionBase

        Private ReadOnly dtpDesde As DateTimePicker = Calendario(Today)
        Private ReadOnly dtpHasta As DateTimePicker = Calendario(Today)
        Private WithEvents btnMostrar As New Button With {.Text = "Mostrar"}
        Private ReadOnly dgvFacturas As DataGridView = clsProcGenerales.clsProcGenerales.Cuadricula("Cancelar")

        Public Sub New()
            MyBase.New("Cancelar marcadas")
        End Sub

        Public Overrides Sub InicializarControl()
            ' The date filters and the inherited cancellation controls share one panel docked at
            ' the top, 240 pixels high.
            Acomoda(DockStyle.Top, {"Desde", dtpDesde, "Hasta", dtpHasta, "", btnMostrar}.Concat(Cancelacion).ToArray).Height = 240
            Controls.Add(dgvFacturas)
            ' BringToFront puts the grid at the front of the z-order, so it is docked last and
            ' fills the space below the panel.
            dgvFacturas.BringToFront()
            Mostrar()
        End Sub

        Private Sub Mostrar()
            ' Only invoices that are not cancelled, for the almacen in nudAlmacen, are listed; @h
            ' is the day after Hasta, so Desde = Hasta = today covers today from 00:00 up to
            ' tomorrow 00:00.
            Dim Facturas = clsAVI5.clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT [Almacen], [Serie], [Folio], [UUID], [Fecha], [Nombre], [Total], [Global] FROM AVI036FAC " &
                "WHERE [Almacen] = @a AND [Cancelada] = 0 AND [Fecha] >= @d AND [Fecha] < @h ORDER BY [Fecha], [Serie], [Folio]", "@a", CInt(nudAlmacen.Value), "@d", dtpDesde.Value.Date, "@h", dtpHasta.Value.Date.AddDays(1))
            ' Cancelar becomes the first column, and every row is set to False, because a new
            ' column starts as DBNull and the "Cancelar = True" filter needs booleans.
            Facturas.Columns.Add("Cancelar", GetType(Boolean)).SetOrdinal(0)
            ' Resultado is filled per row with the text Cancela returns.
            Facturas.Columns.Add("Resultado", GetType(String))
            For Each Factura As DataRow In Facturas.Rows
                Factura("Cancelar") = False
            Next
            dgvFacturas.DataSource = Facturas
        End Sub

        Private Sub btnMostrar_Click(sender As Object, e As EventArgs) Handles btnMostrar.Click
            Mostrar()
        End Sub

        Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
            ' Commits a checkbox that is still being edited, so that the last click reaches the
            ' DataTable before the Select.
            dgvFacturas.EndEdit()
            Dim Marcadas = CType(dgvFacturas.DataSource, DataTable).Select("Cancelar = True")
            If Marcadas.Length = 0 Then
                MsgBox("Marque las facturas a cancelar.", MsgBoxStyle.Exclamation, "CANCELACION MULTIPLE")
            ElseIf MsgBox("¿Desea cancelar las " & Marcadas.Length & " facturas marcadas?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "CANCELACION MULTIPLE") = MsgBoxResult.Yes Then
                ' Cancela catches its own errors, so one failure does not stop the rest; each row
                ' is unmarked afterwards, so pressing the button again does not resend it.
                For Each Factura In Marcadas
                    Factura("Resultado") = Cancela(Factura)
                    Factura("Cancelar") = False
                Next
            End If
        End Sub
    End Class
End Namespace
