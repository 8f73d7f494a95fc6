Namespace aviInventarios

    ' Inventarios fisicos del almacen (AVI040INV): numero, fecha, descripcion y departamento
    ' (0 = todos). No se abre uno nuevo mientras otro no se haya aplicado.
    Public Class ucRegInventarios
        Inherits clsProcGenerales.ucMantenimientoBase

        Public Sub New()
            MyBase.New("AVI040INV", "Inventario", "Fecha@", "Descripcion*", "Departamento#")
            ' Almacen is set as the fixed key for the base.
            LlaveFija = "Almacen"
        End Sub

        Protected Overrides Sub Aceptar()
            ' The Fecha field is a DateTimePicker; an unchecked date blocks saving.
            If Not CType(Cajas("Fecha"), DateTimePicker).Checked Then
                MsgBox("Especifique Fecha.", MsgBoxStyle.Exclamation, "DATOS INCOMPLETOS")
                Exit Sub
            End If
            ' Only in operation 2 is the one-open-inventory rule checked and the count cleared.
            If ProcesoDeOperacion = 2 Then
                Dim Abiertos As DataTable = clsAVI5.clsMantInventarios.Inventarios(Servidor, BaseDeDatos, Almacen, False)
                If Abiertos.Rows.Count > 0 Then
                    ' The message names the first open inventory returned.
                    MsgBox("El inventario " & Abiertos.Rows(0)("Inventario") & " no se ha aplicado; aplíquelo antes de abrir otro.", MsgBoxStyle.Exclamation, "INVENTARIO ABIERTO")
                    Exit Sub
                End If
                ' Any count stored under this number is deleted before saving, so the inventory
                ' starts with nothing counted.
                clsAVI5.clsMantInventarios.BorraConteo(Servidor, BaseDeDatos, Almacen, CInt(txtClave.Text))
            End If
            ' The base save runs only after every check above passes.
            MyBase.Aceptar()
        End Sub
    End Class
End Namespace
