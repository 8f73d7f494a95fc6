Namespace aviValeDeCaja

    ' Los vales de caja (importe y concepto) de la apertura de hoy: lista, alta y baja.
    Public Class ucValeDeCaja
        Inherits clsProcGenerales.ucAperturaBase

        Private ReadOnly txtConcepto As New TextBox With {.Width = 280}
        Private ReadOnly txtImporte As New TextBox With {.Width = 120}
        Private WithEvents btnAgregar As New Button With {.Text = "Agregar"}
        Private WithEvents btnBorrar As New Button With {.Text = "Borrar"}

        Public Overrides Sub InicializarControl()
            ' Recarga fills the grid as soon as the form is set up.
            Muestra(True, "Concepto", txtConcepto, "Importe", txtImporte, btnAgregar, btnBorrar)
            Recarga()
        End Sub

        Private Sub Recarga()
            ' Today is read on every call, so after midnight the list moves to the new day's
            ' vales.
            dgvRenglones.DataSource = clsAVI5.clsMantOpCaja.Vales(Servidor, BaseDeDatos, Almacen, Caja, Today)
            txtConcepto.Text = ""
            txtImporte.Text = ""
        End Sub

        Private Sub btnAgregar_Click(sender As Object, e As EventArgs) Handles btnAgregar.Click
            ' The checks run in order and show only the first failure.
            If txtConcepto.Text.Trim = "" Then
                MsgBox("Especifique el concepto del vale.", MsgBoxStyle.Exclamation, "DATOS INCOMPLETOS")
            ElseIf Not IsNumeric(txtImporte.Text) OrElse CDec(txtImporte.Text) <= 0 Then
                MsgBox("El importe del vale debe ser un numero mayor que cero.", MsgBoxStyle.Exclamation, "DATOS INCORRECTOS")
            ElseIf Abierta() Then
                clsAVI5.clsMantOpCaja.AgregaVale(Servidor, BaseDeDatos, Almacen, Caja, Today, txtConcepto.Text.Trim, CDec(txtImporte.Text), NombreDeUsuario)
                Recarga()
            End If
        End Sub

        Private Sub btnBorrar_Click(sender As Object, e As EventArgs) Handles btnBorrar.Click
            If dgvRenglones.CurrentRow Is Nothing OrElse Not Abierta() Then Exit Sub
            ' This reads the "Vale" column of the Vales result; the column must keep that name.
            clsAVI5.clsMantOpCaja.BorraVale(Servidor, BaseDeDatos, Almacen, Caja, Today, CInt(dgvRenglones.CurrentRow.Cells("Vale").Value))
            Recarga()
        End Sub
    End Class
End Namespace
