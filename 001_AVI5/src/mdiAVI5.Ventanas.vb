' Arranges and closes the child windows of this MDI parent form. Each layout handler passes one
' MdiLayout value to LayoutMdi, and the close handler closes every open child.
Imports aviCXCDiaria
Imports aviCuentasPorPagar
Imports aviColonias
Imports aviEstadisticaProdMasVentas
Imports aviEstadisticaVtasPorFecha
Imports aviFacturaGlobal
Imports aviFacturarVenta
Imports aviCerrarCaja
Imports aviNotaDeCredito
Imports clsEstadoDeCuenta
Imports aviLeyendas
Imports aviMembretes
Imports aviMantPorcGenerales
Imports aviMantProductos33
Imports clsVentas
Imports aviValeDeCaja
Imports aviPaginaWeb
Imports aviCXPDiaria
Imports aviRptProductos
Imports aviRptVentasDiarias
Imports aviRptDeCompras
Imports aviReimprimirTickets
Imports clsRevisionDeVentas
Imports aviReimprimirFactura
Imports aviAbrirCaja
Imports aviActualizaDsdExcel
Imports aviInventarios
Imports aviAutGruposYUsuarios
Imports aviRptCorteDeCaja
Imports aviBorraInformacion
Imports aviCancTickets
Imports aviCancelarFactura
Imports aviReimprimirVentas
Imports clsAVI5
Partial Public Class mdiAVI5
    Inherits System.Windows.Forms.Form

    Private Sub CascadeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.LayoutMdi(MdiLayout.Cascade)
    End Sub

    ''' <summary>
    ''' TileVertical places the children side by side, each taking the full height of the client
    ''' area.
    ''' </summary>
    Private Sub TileVerticalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub TileHorizontalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    ''' <summary>
    ''' ArrangeIcons only lines up the icons of minimized children; windows that are not minimized
    ''' keep their place.
    ''' </summary>
    Private Sub ArrangeIconsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.LayoutMdi(MdiLayout.ArrangeIcons)
    End Sub

    Private Sub CloseAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim ChildForm As Form
        ' MdiChildren returns a new array, so closing children inside this loop does not disturb
        ' the enumeration.
        For Each ChildForm In Me.MdiChildren
            ' A child whose FormClosing handler cancels stays open, and the loop moves on to the
            ' next one.
            ChildForm.Close()
        Next
    End Sub

End Class
