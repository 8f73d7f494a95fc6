' Lets the user view and change which database server the program connects to, kept as
' machine-wide registry values. Load reads the server, instance, port and database name from
' HKEY_LOCAL_MACHINE\Software\BELTAVEL into the text boxes and the shared BaseDeDatos, then builds
' the shared Server string. Accepting rebuilds Server from the boxes and runs a connection test.
' Only when the test returns "OK" does it write server, instance and port back and close the form.
' Cancel puts back the Server value captured at load, and the Cargando flag spans the load so that
' text filled in there is not counted as a user edit.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms
Imports Microsoft.Win32

Public Class frmBaseDeDatos
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Server as it stood at the end of Load, and the only value Cancel restores.
    ''' </summary>
    Dim ServerAnterior As String = ""
    ''' <summary>
    ''' True only while Load fills the controls, and read by the TextChanged handler.
    ''' </summary>
    Dim Cargando As Boolean
    Dim ValorModificado As Boolean = False
    Public KeyAscii As Int16
    ''' <summary>
    ''' Relative to HKEY_LOCAL_MACHINE; the Load handler uses the same path written out in full.
    ''' </summary>
    Dim KeyPath As String = "Software\BELTAVEL"
    Dim ValorNDP As String = "NDP"
    Dim ValorSVR As String = "SVR"
    Dim ValorINS As String = "INS"
    Dim ValorPTO As String = "PTO"
    Dim ValorBDD As String = "BDD"
    Dim ValorTDA As String = "TDA"
    Dim ValorFL As String = "FL"

    Private Sub frmBaseDeDatos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim TipoDeError As Integer = 0
        Dim ValorDelRegistro As Object = Nothing

        Cargando = True

        '   Poner el Formulario en el Centro de la Pantalla
        Me.CenterToParent()

        '   Determina donde esta el servidor de computadoras.
        ValorDelRegistro = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BELTAVEL", "SVR", Nothing)
        '   Para mostrarlo en la pantalla.
        If IsNothing(ValorDelRegistro) Then
            ' A missing value leaves its box empty, so that part is simply dropped when Server is
            ' built below.
            TipoDeError = 1
        Else
            txtServidor.Text = CStr(ValorDelRegistro)
        End If

        '   Determina donde esta el Nombre de la Instancia.
        ValorDelRegistro = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BELTAVEL", "INS", Nothing)
        '   Para mostrarlo en la pantalla.
        If IsNothing(ValorDelRegistro) Then
            TipoDeError = 2
        Else
            txtInstancia.Text = CStr(ValorDelRegistro)
        End If

        '   Determina donde esta el Puerto del Servidor.
        ValorDelRegistro = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BELTAVEL", "PTO", Nothing)
        '   Para mostrarlo en la pantalla.
        If IsNothing(ValorDelRegistro) Then
            TipoDeError = 3
        Else
            txtPuerto.Text = CStr(ValorDelRegistro)
        End If

        '   Que Base de Datos se va a usar.
        ValorDelRegistro = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BELTAVEL", "BDD", Nothing)
        If IsNothing(ValorDelRegistro) Then
            TipoDeError = 4
        Else
            ' BaseDeDatos is set only here. The accept path passes it to the test but never writes
            ' it back.
            BaseDeDatos = CStr(ValorDelRegistro)
        End If

        ' Each missing value overwrites TipoDeError, so it ends holding the last one missing, and
        ' any nonzero value gives the same single message.
        If TipoDeError > 0 Then
            MessageBox.Show("No se encontró la clave 'HKEY_LOCAL_MACHINE\Software\BELTAVEL'.")
        End If

        '   Formar la ruta del Servidor
        ' As in btnSeleccionar_Click, each empty part drops its separator: empty instance and
        ' port give "PC1".
        Server = txtServidor.Text.Trim & If(txtInstancia.Text.Trim = "", "", "\" & txtInstancia.Text.Trim) & If(txtPuerto.Text.Trim = "", "", "," & txtPuerto.Text.Trim)
        ' Kept so Cancel can restore Server.
        ServerAnterior = Server

        '   Poner el Formulario al FRENTE
        Me.BringToFront()
        Cargando = False
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        ' Undoes any Server change left by a failed test in btnSeleccionar_Click. The form is not
        ' closed here.
        Server = ServerAnterior
        MsgBox("El proceso de cambio de servidor ha sido cancelado." & vbNewLine & vbNewLine & "El Servidor continua siendo: " & Server, MsgBoxStyle.OkOnly)
    End Sub

    Private Sub btnSeleccionar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSeleccionar.Click
        Dim ReturnStr As String = ""
        Dim oAccesarBdD As New clsAVI5.clsAccesarBdD

        Me.Cursor = Cursors.AppStarting

        ' The server name is the one required part; instance and port are optional.
        If Me.txtServidor.Text.Trim = "" Then
            MsgBox("No ha especificado el nombre del servidor.", vbExclamation, "NOMBRE DEL SERVIDOR")
            Me.Cursor = Cursors.Default
            Return
        End If

        If Len(txtPuerto.Text.Trim()) > 0 Then
            If Me.txtServidor.Text.Trim = "" Then
                MsgBox("No ha especificado el nombre del servidor.", vbExclamation, "NOMBRE DEL SERVIDOR")
                Me.txtServidor.Focus()
                Me.Cursor = Cursors.Default
                Return
            End If
        End If

        ' For example, server PC1, instance SQL and port 1433 give PC1\SQL,1433, and with only the
        ' port it gives PC1,1433. Server is changed before the test, so it keeps the new value
        ' even if the test fails.
        If Len(txtInstancia.Text.Trim()) > 0 Then
            If Len(txtPuerto.Text.Trim()) > 0 Then
                Server = txtServidor.Text.Trim & "\" & txtInstancia.Text.Trim & "," & txtPuerto.Text.Trim
            Else
                Server = txtServidor.Text.Trim & "\" & txtInstancia.Text.Trim
            End If
        Else
            If Len(txtPuerto.Text.Trim()) > 0 Then
                Server = txtServidor.Text.Trim & "," & txtPuerto.Text.Trim
            Else
                Server = txtServidor.Text.Trim
            End If
        End If

        Try
            ' Only the exact string OK counts as success. Anything else, or an exception, leaves
            ' the registry untouched and the form open.
            ReturnStr = oAccesarBdD.PruebaDeComunicacion(BaseDeDatos, Server)
            If ReturnStr = "OK" Then
                MsgBox("Prueba de comunicaciones correcta.", MsgBoxStyle.Information, "PRUEBA DE COMUNICACIONES")

                Dim regKey As Microsoft.Win32.RegistryKey
                ' Opened writable. If the key does not exist, OpenSubKey returns Nothing, the
                ' writes are skipped without a message and the form still closes.
                regKey = Registry.LocalMachine.OpenSubKey(KeyPath, True)
                If Not regKey Is Nothing Then
                    ' The trimmed parts are stored separately, matching what Load reads back. The
                    ' database name is not rewritten.
                    regKey.SetValue(ValorSVR, Me.txtServidor.Text.Trim, RegistryValueKind.String)
                    regKey.SetValue(ValorINS, Me.txtInstancia.Text.Trim, RegistryValueKind.String)
                    regKey.SetValue(ValorPTO, Me.txtPuerto.Text.Trim, RegistryValueKind.String)
                    regKey.Close()
                End If
                Me.Close()
            Else
                MsgBox("Prueba de comunicaciones incorrecta. Intente de nuevo", MsgBoxStyle.Critical, "PRUEBA DE COMUNICACIONES")
                Me.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            ' The cursor is reset in each failure path so the busy cursor set above does not stay.
            MsgBox("Prueba de comunicaciones incorrecta " & ex.Message, MsgBoxStyle.Critical, "PRUEBA DE COMUNICACIONES")
            Me.Cursor = Cursors.Default
        End Try
    End Sub


    Private Sub txtServidor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtServidor.GotFocus
        ' Highlights the box while it has focus; the matching LostFocus handler sets it back to
        ' white.
        oProcGrales.PintaFondoDelObjeto(Me.txtServidor, Color.Yellow)
    End Sub

    Private Sub txtServidor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtServidor.LostFocus
        oProcGrales.PintaFondoDelObjeto(Me.txtServidor, Color.White)
    End Sub

    ''' <summary>
    ''' Records an edit only after Load finishes, since filling the boxes there also raises this
    ''' event.
    ''' </summary>
    Private Sub txtServidor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtServidor.TextChanged
        '   Por cuestiones de que al Cargar el Formulario se generaba este EVENTO
        '   el va a existir una Bandera para armar el STRING
        If Not Cargando Then
            ValorModificado = True  'Ya se esta haciendo válido.
        End If
    End Sub

    Private Sub txtInstancia_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInstancia.GotFocus
        oProcGrales.PintaFondoDelObjeto(Me.txtInstancia, Color.Yellow)
    End Sub

    Private Sub txtInstancia_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInstancia.LostFocus
        oProcGrales.PintaFondoDelObjeto(Me.txtInstancia, Color.White)
    End Sub


    Private Sub txtPuerto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPuerto.GotFocus
        oProcGrales.PintaFondoDelObjeto(Me.txtPuerto, Color.Yellow)
    End Sub

    Private Sub txtPuerto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPuerto.LostFocus
        oProcGrales.PintaFondoDelObjeto(Me.txtPuerto, Color.White)
    End Sub

    Private Sub txtPuerto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPuerto.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        KeyAscii = oProcGrales.SoloNumeros(KeyAscii, False)
        ' A zero from SoloNumeros means the key is rejected, and setting Handled keeps the
        ' character out of the box.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
