Namespace aviCancelarFactura

    ' Base de las ventanas de cancelacion de facturas: el motivo del SAT (01 a 04) y, para el 01, el
    ' UUID de la factura que la sustituye; Cancela obra con ellos sobre cada factura (clsAVI5.clsCFDI)
    ' y regresa su resultado.
    Public MustInherit Class ucCancelacionBase
        Inherits clsProcGenerales.ucBuscaFacturaBase

        Private ReadOnly cbMotivo As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 400}
        Private ReadOnly txtSustitucion As New TextBox With {.Width = 300}
        Protected WithEvents btnCancelar As New Button With {.AutoSize = True}
        ' El motivo, el UUID que la sustituye y el boton, para acomodarlos con Acomoda.
        Protected ReadOnly Cancelacion As Object() = {"Motivo", cbMotivo, "UUID que la sustituye", txtSustitucion, "", btnCancelar}

        Public Sub New(ByVal Accion As String)
            btnCancelar.Text = Accion
            cbMotivo.Items.AddRange({"01 Comprobante emitido con errores con relación", "02 Comprobante emitido con errores sin relación", "03 No se llevó a cabo la operación", "04 Operación nominativa relacionada en una factura global"})
            cbMotivo.SelectedIndex = 1
        End Sub

        Protected Function Cancela(ByVal Factura As DataRow) As String
            Dim Nombre = "La factura " & Factura("Serie").ToString.Trim & "-" & Factura("Folio").ToString
            Try
                Dim CFDI As New clsAVI5.clsCFDI(Servidor, BaseDeDatos, CInt(Factura("Almacen")))
                CFDI.Cancela(Factura("UUID"), cbMotivo.Text.Substring(0, 2), txtSustitucion.Text, NombreDeUsuario)
                Return Nombre & " quedó cancelada."
            Catch ex As Exception
                Return Nombre & " no se canceló. " & ex.Message
            End Try
        End Function
    End Class
End Namespace
