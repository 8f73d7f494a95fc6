Imports System.Data.SqlClient

Namespace clsProcGenerales

    ' Base de los editores de registro que abren los catalogos (frmCatalogoGenerico*): muestran
    ' los campos de un renglon de la tabla y lo dan de alta (ProcesoDeOperacion 2, la clave es la
    ' siguiente), lo cambian (3) o lo borran (4, con confirmacion). Al grabar se escriben Usuario
    ' (NombreDeUsuario) y Fecha de actualizacion. CerrarElControl avisa que el editor termino.
    ' Cada editor solo nombra su tabla, su clave y sus campos; la marca al final del nombre del
    ' campo dice como se captura: * requerido, ? si/no, # entero, $ importe, @ fecha (opcional).
    Public Class ucEditorBase
        Inherits ucBase

        Public Event CerrarElControl(sender As Object, e As EventArgs)
        Public Property Registro As Integer
        Public Property ProcesoDeOperacion As Integer

        Protected ReadOnly Tabla, Llave As String
        Protected ReadOnly Campos() As String
        ' Columna y valor del nivel superior que tambien forma la clave (familias: Departamento).
        Protected LlaveFija As String = ""
        Protected ValorFijo As Object
        Protected ReadOnly txtClave As New TextBox With {.ReadOnly = True, .Width = 100}
        Protected ReadOnly Cajas As New Dictionary(Of String, Control)
        Protected WithEvents btnAceptar As New Button With {.Text = "Aceptar"}
        Protected WithEvents btnCancelar As New Button With {.Text = "Cancelar"}

        Protected Sub New(ByVal Tabla As String, ByVal Llave As String, ByVal ParamArray Campos() As String)
            Me.Tabla = Tabla
            Me.Llave = Llave
            Me.Campos = Campos
            Me.Size = New Size(460, 120 + 28 * Campos.Length)
        End Sub

        Protected Shared Function Columna(ByVal Campo As String) As String
            Return Campo.TrimEnd("*"c, "?"c, "#"c, "$"c, "@"c)
        End Function

        Public Overrides Sub InicializarControl()
            Me.Controls.Clear()
            Me.Controls.Add(Renglones(Llave, txtClave, btnAceptar, btnCancelar))
            Select Case ProcesoDeOperacion
                Case 2
                    txtClave.Text = SiguienteClave()
                Case 3, 4
                    CargaRegistro(Registro)
                    If ProcesoDeOperacion = 4 Then
                        btnAceptar.Text = "Borrar"
                        For Each Caja As Control In Cajas.Values
                            Caja.Enabled = False
                        Next
                    End If
            End Select
        End Sub

        ' Los controles de los campos, con la clave al principio y los elementos dados al final.
        Protected Function Renglones(ByVal ParamArray Adicionales() As Object) As TableLayoutPanel
            Dim Elementos As New List(Of Object)({Adicionales(0), Adicionales(1)})
            Cajas.Clear()
            For Each Campo As String In Campos
                Dim Caja As Control
                Select Case Campo.Last
                    Case "?"c : Caja = New CheckBox
                    Case "#"c : Caja = New NumericUpDown With {.Maximum = Integer.MaxValue, .Minimum = 0}
                    Case "$"c : Caja = New NumericUpDown With {.Maximum = 999999999, .DecimalPlaces = 2}
                    Case "@"c : Caja = New DateTimePicker With {.ShowCheckBox = True, .Checked = False, .Format = DateTimePickerFormat.Short}
                    Case Else : Caja = New TextBox With {.Width = 280}
                End Select
                Cajas(Columna(Campo)) = Caja
                Elementos.AddRange({Columna(Campo), Caja})
            Next
            For i As Integer = 2 To Adicionales.Length - 1
                Elementos.Add(Adicionales(i))
            Next
            Return clsProcGenerales.Renglones(Elementos.ToArray)
        End Function

        ' Condicion de la clave (y del nivel superior) sobre @Llave y @Fijo.
        Private Function Donde() As String
            Return " WHERE [" & Llave & "] = @Llave" & If(LlaveFija = "", "", " AND [" & LlaveFija & "] = @Fijo")
        End Function

        Protected Function SiguienteClave() As Integer
            Using rs As SqlDataReader = clsAVI5.clsAccesarBdD.Consulta(Servidor, BaseDeDatos, "SELECT COALESCE(MAX([" & Llave & "]), 0) + 1 AS Siguiente FROM " & Tabla & If(LlaveFija = "", "", " WHERE [" & LlaveFija & "] = @Fijo"), "@Fijo", ValorFijo)
                rs.Read()
                Return CInt(rs(0))
            End Using
        End Function

        ' Pone en los controles los valores del renglon con esa clave.
        Protected Sub CargaRegistro(ByVal Clave As Object)
            txtClave.Text = CStr(Clave)
            Using rs As SqlDataReader = clsAVI5.clsAccesarBdD.Consulta(Servidor, BaseDeDatos, "SELECT * FROM " & Tabla & Donde(), "@Llave", Clave, "@Fijo", ValorFijo)
                rs.Read()
                For Each Par In Cajas
                    Dim Valor As Object = rs(Par.Key)
                    Select Case True
                        Case TypeOf Par.Value Is CheckBox : CType(Par.Value, CheckBox).Checked = Not IsDBNull(Valor) AndAlso CBool(Valor)
                        Case TypeOf Par.Value Is NumericUpDown : CType(Par.Value, NumericUpDown).Value = If(IsDBNull(Valor), 0, CDec(Valor))
                        Case TypeOf Par.Value Is DateTimePicker
                            CType(Par.Value, DateTimePicker).Checked = Not IsDBNull(Valor)
                            If Not IsDBNull(Valor) Then CType(Par.Value, DateTimePicker).Value = CDate(Valor)
                        Case Else : Par.Value.Text = Valor.ToString.Trim
                    End Select
                Next
            End Using
        End Sub

        Private Function ValorDe(ByVal Caja As Control) As Object
            Select Case True
                Case TypeOf Caja Is CheckBox : Return CType(Caja, CheckBox).Checked
                Case TypeOf Caja Is NumericUpDown : Return CType(Caja, NumericUpDown).Value
                Case TypeOf Caja Is DateTimePicker : Return If(CType(Caja, DateTimePicker).Checked, CObj(CType(Caja, DateTimePicker).Value.Date), DBNull.Value)
                Case Else : Return Caja.Text.Trim
            End Select
        End Function

        ' Da de alta (2), cambia (3) o borra (4) el registro de la clave mostrada. Regresa True si
        ' lo hizo; un campo requerido vacio, un borrado no confirmado o un error lo impiden.
        Protected Function Graba() As Boolean
            For Each Campo As String In Campos
                If Campo.EndsWith("*") AndAlso Cajas(Columna(Campo)).Text.Trim = "" Then
                    MsgBox("Especifique " & Columna(Campo) & ".", MsgBoxStyle.Exclamation, "DATOS INCOMPLETOS")
                    Cajas(Columna(Campo)).Focus()
                    Return False
                End If
            Next
            Dim Parametros As New List(Of Object)({"@Llave", CInt(txtClave.Text), "@Fijo", ValorFijo, "@Usuario", NombreDeUsuario, "@Fecha", Now})
            Dim Nombres As New List(Of String)
            For Each Columna As String In Cajas.Keys
                Parametros.AddRange({"@p" & Nombres.Count, ValorDe(Cajas(Columna))})
                Nombres.Add("[" & Columna & "]")
            Next
            Dim Sql As String
            Select Case ProcesoDeOperacion
                Case 2
                    Dim Valores As New List(Of String)
                    For i As Integer = 0 To Nombres.Count - 1
                        Valores.Add("@p" & i)
                    Next
                    Sql = "INSERT INTO " & Tabla & " ([" & Llave & "], " & If(LlaveFija = "", "", "[" & LlaveFija & "], ") & String.Join(", ", Nombres) & ", [Usuario], [Fecha de actualizacion]) VALUES (@Llave, " & If(LlaveFija = "", "", "@Fijo, ") & String.Join(", ", Valores) & ", @Usuario, @Fecha)"
                Case 4
                    If MsgBox("¿Desea borrar el registro " & txtClave.Text & "?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "BORRAR REGISTRO") <> MsgBoxResult.Yes Then Return False
                    Sql = "DELETE FROM " & Tabla & Donde()
                Case Else
                    For i As Integer = 0 To Nombres.Count - 1
                        Nombres(i) &= " = @p" & i
                    Next
                    Sql = "UPDATE " & Tabla & " SET " & String.Join(", ", Nombres) & ", [Usuario] = @Usuario, [Fecha de actualizacion] = @Fecha" & Donde()
            End Select
            Try
                clsAVI5.clsAccesarBdD.Ejecuta(Servidor, BaseDeDatos, Sql, Parametros.ToArray)
                Return True
            Catch ex As Exception
                MsgBox("No se grabó el registro. " & ex.Message, MsgBoxStyle.Critical, "ERROR AL GRABAR")
                Return False
            End Try
        End Function

        Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
            If Graba() Then Termina()
        End Sub

        Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
            Termina()
        End Sub

        ' Cierra la ventana del editor antes de avisar: asi el dialogo termina normalmente aunque
        ' quien lo hospeda lo deseche al recibir CerrarElControl (Mono no rehabilita la ventana
        ' duena de un dialogo desechado sin cerrarse).
        Private Sub Termina()
            If FindForm() IsNot Nothing Then FindForm().Close()
            RaiseEvent CerrarElControl(Me, EventArgs.Empty)
        End Sub
    End Class
End Namespace
