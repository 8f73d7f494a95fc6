Namespace aviCuentasPorPagar

    ' Cuentas por pagar: los documentos del proveedor (compras a credito, que vencen segun su
    ' plazo del credito) y sus pagos; un documento no se repite para el mismo proveedor.
    Public Class ucCuentasPorPagar
        Inherits clsProcGenerales.ucCuentasBase

        ''' <summary>
        ''' Inputs for registering a new document of the chosen provider; they go into the header
        ''' beside the provider choice.
        ''' </summary>
        Private ReadOnly txtDocumento As New TextBox With {.Width = 150}
        Private ReadOnly dtpDocumento As DateTimePicker = Calendario(Today)
        Private ReadOnly txtImporteDocumento As New TextBox With {.Width = 110}
        ''' <summary>
        ''' WithEvents lets btnRegistrar_Click be wired with Handles.
        ''' </summary>
        Private WithEvents btnRegistrar As New Button With {.Text = "Registrar documento", .AutoSize = True}

        Public Sub New()
            MyBase.New("Proveedor", "AVI016PRV", "Empresa", "pago", "Pagar")
            Encabezado.AddRange({"Documento", txtDocumento, "Fecha del documento", dtpDocumento, "Importe del documento", txtImporteDocumento, btnRegistrar})
            Documentos = Function(Proveedor) clsAVI5.clsMantCXP.Documentos(Servidor, BaseDeDatos, Proveedor)
            ' Payments are looked up and made by provider key plus document number, because a
            ' document number is unique only within one provider.
            Pagos = Function(Documento) clsAVI5.clsMantCXP.Pagos(Servidor, BaseDeDatos, ClaveDelTercero(), CStr(Documento("Documento")))
            Paga = Function(Documento, Fecha, Importe) clsAVI5.clsMantCXP.Paga(Servidor, BaseDeDatos, ClaveDelTercero(), CStr(Documento("Documento")), Fecha, Importe, NombreDeUsuario)
        End Sub

        Private Sub btnRegistrar_Click(sender As Object, e As EventArgs) Handles btnRegistrar.Click
            ' With a negative ClaveDelTercero() the click ends here and this method shows no
            ' message.
            If ClaveDelTercero() < 0 Then Exit Sub
            If txtDocumento.Text.Trim = "" Then
                MsgBox("Especifique el documento.", MsgBoxStyle.Exclamation, "DATOS INCOMPLETOS")
                Exit Sub
            End If
            ' Importe reads the amount box; a result of 0 ends the click, and any warning for it
            ' comes from Importe itself.
            Dim Valor As Decimal = Importe(txtImporteDocumento)
            If Valor = 0 Then Exit Sub
            ' The date is cut to its day. A False result is taken as a duplicate for this
            ' provider. On success the inputs are emptied and CargaDocumentos reloads the list so
            ' the new document shows.
            If clsAVI5.clsMantCXP.RegistraDocumento(Servidor, BaseDeDatos, ClaveDelTercero(), txtDocumento.Text.Trim, dtpDocumento.Value.Date, Valor, NombreDeUsuario) Then
                txtDocumento.Text = ""
                txtImporteDocumento.Text = ""
                CargaDocumentos()
            Else
                ' The boxes were not cleared on this path, so the message repeats the number just
                ' typed.
                MsgBox("El documento " & txtDocumento.Text.Trim & " ya está registrado para este proveedor.", MsgBoxStyle.Exclamation, "DOCUMENTO DUPLICADO")
            End If
        End Sub
    End Class
End Namespace
