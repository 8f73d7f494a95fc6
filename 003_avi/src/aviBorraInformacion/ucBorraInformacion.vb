Namespace aviBorraInformacion

    ' Borra las ventas del almacen hasta la fecha dada, con sus renglones y sus domicilios de entrega.
    Public Class ucBorraInformacion
        Inherits clsProcGenerales.ucBase

        ''' <summary>
        ''' The almacen whose sales are deleted is set from outside this control; the deletes do not
        ''' use the inherited Almacen.
        ''' </summary>
        Public Property KAlmacen As Integer
        Private ReadOnly dtpFecha As DateTimePicker = Calendario(Today)
        Private WithEvents btnBorrar As New Button With {.Text = "Borrar"}

        Public Sub New()
            Me.Controls.Add(clsProcGenerales.clsProcGenerales.Renglones("Borrar las ventas hasta el", dtpFecha, btnBorrar))
        End Sub

        Public Sub IniciarControl()
            ' Each start brings the date back to today.
            dtpFecha.Value = Today
        End Sub

        Private Sub btnBorrar_Click(sender As Object, e As EventArgs) Handles btnBorrar.Click
            ' DefaultButton2 makes No the default answer, so pressing Enter does not delete
            ' anything.
            If MsgBox("Se borrarán las ventas del almacén hasta el " & dtpFecha.Value.ToShortDateString & ". ¿Desea continuar?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "BORRA INFORMACION") <> MsgBoxResult.Yes Then Exit Sub
            ' @Siguiente is the day after the chosen date, so "< @Siguiente" takes in the whole
            ' chosen day: choosing the 15th deletes everything before the 16th at 00:00.
            Dim Parametros() As Object = {"@Almacen", KAlmacen, "@Siguiente", dtpFecha.Value.Date.AddDays(1)}
            ' Primero los renglones y domicilios de esas ventas, luego las ventas.
            For Each Tabla As String In {"AVI029DVT", "AVI033DOM"}
                ' Detail and address rows go first, because the EXISTS test finds them through
                ' their sales in AVI028VTA; once those sales are deleted the test could no longer
                ' match them.
                clsAVI5.clsAccesarBdD.Ejecuta(Servidor, BaseDeDatos, "DELETE FROM " & Tabla & " WHERE [Almacen] = @Almacen AND EXISTS (SELECT 1 FROM AVI028VTA v WHERE v.[Almacen] = " & Tabla & ".[Almacen] AND v.[Caja] = " & Tabla & ".[Caja] AND v.[Operacion] = " & Tabla & ".[Operacion] AND v.[Fecha] < @Siguiente)", Parametros)
            Next
            ' Only sales are counted in the message, not their detail or address rows.
            Dim Borradas As Integer = clsAVI5.clsAccesarBdD.Ejecuta(Servidor, BaseDeDatos, "DELETE FROM AVI028VTA WHERE [Almacen] = @Almacen AND [Fecha] < @Siguiente", Parametros)
            MsgBox("Se borraron " & Borradas & " ventas.", MsgBoxStyle.Information, "BORRA INFORMACION")
        End Sub
    End Class
End Namespace
