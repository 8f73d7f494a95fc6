Imports Microsoft.Win32

Namespace dllConfiguraEntorno

    ' Pide el almacen (tienda) que opera este equipo, su caja y el papel tapiz. Las tiendas se leen
    ' del servidor y la base de datos que guarda la ventana del servidor en el registro
    ' (HKEY_LOCAL_MACHINE\Software\BELTAVEL: SVR, INS, PTO y BDD).
    Public Class clsConfiguraEntorno
        ''' <summary>
        ''' _InformacionOK becomes True only when Aceptar succeeds with a store chosen. Closing with
        ''' Cancelar, Escape or the window box leaves it False and leaves the other fields at their
        ''' earlier values.
        ''' </summary>
        Public _InformacionOK As Boolean
        Public _Almacen As Integer
        Public _Caja As Integer
        Public _PapelTapiz As String = ""

        Private Const Clave As String = "HKEY_LOCAL_MACHINE\Software\BELTAVEL"

        Public Sub SolicitarInformacion()
            ' Aceptar reads the store key from Claves at the combo's selected index, so Claves
            ' must hold one key per combo item, in the same order.
            Dim Claves() As Integer = {}
            Dim cbAlmacen As New ComboBox With {.Width = 260, .DropDownStyle = ComboBoxStyle.DropDownList}
            ' The caja ranges from 0 to 999, and the value is saved as it stands, so an untouched
            ' optional caja is stored as 0.
            Dim nudCaja As New NumericUpDown With {.Maximum = 999}
            Dim txtPapelTapiz As New TextBox With {.Width = 260}
            Dim btnBuscar As New Button With {.Text = "Buscar papel tapiz..."}
            Dim btnAceptar As New Button With {.Text = "Aceptar"}
            Dim btnCancelar As New Button With {.Text = "Cancelar", .DialogResult = DialogResult.Cancel}
            Dim Forma As New Form With {.Text = "Configurar Entorno", .ClientSize = New Size(420, 190), .StartPosition = FormStartPosition.CenterScreen, .FormBorderStyle = FormBorderStyle.FixedDialog, .CancelButton = btnCancelar}
            Forma.Controls.Add(clsProcGenerales.clsProcGenerales.Renglones("Almacén", cbAlmacen, "Caja (opcional)", nudCaja, "Papel tapiz (opcional)", txtPapelTapiz, "", btnBuscar, btnAceptar, btnCancelar))

            Try
                ' Builds the SQL Server form server\instance,port and leaves out empty parts: SVR
                ' "SRV1", INS "INST" and PTO "1433" give "SRV1\INST,1433", while SVR alone gives
                ' "SRV1".
                Dim Servidor As String = Valor("SVR") & If(Valor("INS") = "", "", "\" & Valor("INS")) & If(Valor("PTO") = "", "", "," & Valor("PTO"))
                Dim rsAlmacenes = New clsAVI5.clsMantAlmacenes().ConsultaAlmacenes(Valor("BDD"), Servidor)
                Call New clsProcGenerales.clsProcGenerales().LlenarCombo(cbAlmacen, Claves, rsAlmacenes, "Almacen", "Nombre", Nothing, Nothing)
            Catch ex As Exception
                ' A failed query leaves the combo empty, but the dialog still opens; Aceptar can
                ' then only warn, because no item can be selected.
                MsgBox("No fue posible consultar los almacenes. " & ex.Message, MsgBoxStyle.Critical, "CONFIGURAR ENTORNO")
            End Try

            AddHandler btnBuscar.Click, Sub()
                                            Using ofd As New OpenFileDialog With {.Filter = "Imágenes|*.jpg;*.png;*.bmp"}
                                                If ofd.ShowDialog() = DialogResult.OK Then txtPapelTapiz.Text = ofd.FileName
                                            End Using
                                        End Sub
            AddHandler btnAceptar.Click, Sub()
                                             ' Only the store is required; the caja and the
                                             ' wallpaper path are accepted as they are.
                                             If cbAlmacen.SelectedIndex < 0 Then
                                                 MsgBox("Seleccione el almacén que opera este equipo.", MsgBoxStyle.Exclamation, "CONFIGURAR ENTORNO")
                                                 Exit Sub
                                             End If
                                             _Almacen = Claves(cbAlmacen.SelectedIndex)
                                             _Caja = CInt(nudCaja.Value)
                                             _PapelTapiz = txtPapelTapiz.Text.Trim
                                             _InformacionOK = True
                                             Forma.Close()
                                         End Sub
            ' ShowDialog blocks until Aceptar or a cancel closes the form. The handlers write the
            ' public fields, so callers read them after this method returns.
            Forma.ShowDialog()
            Forma.Dispose()
        End Sub

        Private Function Valor(ByVal Nombre As String) As String
            ' A missing value gives the default "", and a missing key gives Nothing, which If
            ' turns into "". Every absent setting therefore reads as an empty string.
            Return CStr(If(Registry.GetValue(Clave, Nombre, ""), "")).Trim
        End Function
    End Class
End Namespace
