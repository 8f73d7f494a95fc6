Namespace aviCerrarCaja

    ' Muestra la apertura de hoy de la caja con su fondo y los totales de sus ventas, y la cierra.
    Public Class ucCerrarCaja
        Inherits clsProcGenerales.ucAperturaBase

        Private WithEvents btnCerrar As New Button With {.Text = "Cerrar"}

        Public Sub ControlesInicioOperacion()
            Muestra(True, "", btnCerrar)
            dgvRenglones.DataSource = clsAVI5.clsMantOpCaja.Corte(Servidor, BaseDeDatos, Almacen, Caja, Today)
            Abierta()
        End Sub

        Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
            If Not Abierta() Then Exit Sub
            clsAVI5.clsMantOpCaja.CierraCaja(Servidor, BaseDeDatos, Almacen, Caja, Today, NombreDeUsuario)
            Lee()
        End Sub
    End Class
End Namespace
