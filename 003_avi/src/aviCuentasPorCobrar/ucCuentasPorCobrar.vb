Namespace aviCuentasPorCobrar

    ' Cuentas por cobrar: los creditos del cliente (de sus ventas a credito) y sus abonos,
    ' numerados por credito, con fecha, importe y forma de pago.
    Public Class ucCuentasPorCobrar
        Inherits clsProcGenerales.ucCuentasBase

        Public Property VersionDeDemostracion As Boolean
        Private ReadOnly cboFormaDePago As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}

        Public Sub New()
            MyBase.New("Cliente", "AVI017CLI", "Nombre", "abono", "Abonar")
            cboFormaDePago.Items.AddRange({"EFECTIVO", "CHEQUE", "TRANSFERENCIA", "TARJETA"})
            cboFormaDePago.SelectedIndex = 0
            CapturaDePago.AddRange({"Forma de pago", cboFormaDePago})
            Documentos = Function(Cliente) clsAVI5.clsMantCXC.Creditos(Servidor, BaseDeDatos, Cliente)
            Pagos = Function(Credito) clsAVI5.clsMantCXC.Abonos(Servidor, BaseDeDatos, CInt(Credito("Credito")))
            Paga = Function(Credito, Fecha, Importe) clsAVI5.clsMantCXC.Abona(Servidor, BaseDeDatos, CInt(Credito("Credito")), Fecha, Importe, cboFormaDePago.Text, NombreDeUsuario)
        End Sub
    End Class
End Namespace
