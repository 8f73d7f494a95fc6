''' <summary>
''' Descarga la nueva version: guarda el archivo de LinkDeDescarga como ArchivoDeDescarga en la
''' carpeta que elige el usuario. ArchivoDescargado dice si se logro.
''' </summary>
Public Class frmActualizarSoftware
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set by whoever opens the window before the user clicks Descargar: LinkDeDescarga is the
    ''' source passed to DownloadFile, and ArchivoDeDescarga is the file name inside the chosen
    ''' folder.
    ''' </summary>
    Public LinkDeDescarga As String = ""
    Public ArchivoDeDescarga As String = ""
    ''' <summary>
    ''' Becomes True only after DownloadFile returns without an exception, so it stays False on
    ''' cancel or failure.
    ''' </summary>
    Public ArchivoDescargado As Boolean = False
    ''' <summary>
    ''' Starts at the user's Personal folder; the text is trimmed before use, so spaces around a
    ''' typed path do no harm.
    ''' </summary>
    Private txtCarpeta As New TextBox With {.Width = 300, .Text = Environment.GetFolderPath(Environment.SpecialFolder.Personal)}
    Private WithEvents btnCarpeta As New Button With {.Text = "Elegir carpeta..."}
    Private WithEvents btnDescargar As New Button With {.Text = "Descargar"}
    Private WithEvents btnCancelar As New Button With {.Text = "Cancelar"}

    Public Sub New()
        Me.Text = "Actualizar AVI5"
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ClientSize = New Size(460, 130)
        Me.Controls.Add(clsProcGenerales.clsProcGenerales.Renglones("Hay una nueva versión de AVI5.", New Label, "Carpeta", txtCarpeta, "", btnCarpeta, btnDescargar, btnCancelar))
    End Sub

    Private Sub btnCarpeta_Click(sender As Object, e As EventArgs) Handles btnCarpeta.Click
        Using fbd As New FolderBrowserDialog With {.SelectedPath = txtCarpeta.Text}
            If fbd.ShowDialog() = DialogResult.OK Then txtCarpeta.Text = fbd.SelectedPath
        End Using
    End Sub

    Private Sub btnDescargar_Click(sender As Object, e As EventArgs) Handles btnDescargar.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            Using Cliente As New Net.WebClient
                ' Path.Combine joins the trimmed folder with ArchivoDeDescarga, and
                ' WebClient.DownloadFile overwrites a file that already has that name.
                Cliente.DownloadFile(LinkDeDescarga, IO.Path.Combine(txtCarpeta.Text.Trim, ArchivoDeDescarga))
            End Using
            ArchivoDescargado = True
            ' The window closes only on success; on any exception the message shows and the window
            ' stays open for another folder or a retry.
            Me.Close()
        Catch ex As Exception
            MsgBox("No fue posible descargar el archivo. " & ex.Message, MsgBoxStyle.Critical, "ACTUALIZAR AVI5")
        Finally
            ' Runs on both success and failure, so the wait cursor never stays on.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub
End Class
