Namespace clsProcGenerales

    ' Base de los editores de registro que abren los catalogos (frmCatalogoGenerico*): muestran
    ' los campos de un renglon de la tabla y lo dan de alta (ProcesoDeOperacion 2, la clave es la
    ' siguiente), lo cambian (3) o lo borran (4, con confirmacion). Al grabar se escriben Usuario
    ' (NombreDeUsuario) y Fecha de actualizacion. CerrarElControl avisa que el editor termino.
    ' Cada editor solo nombra su tabla, su clave y sus campos; la marca al final del nombre del
    ' campo dice como se captura: * requerido, ? si/no, # entero, $ importe, @ fecha (opcional);
    ' "Campo=Tabla" se elige de ese catalogo (cboCatalogo) y "Campo=Tabla/Otro" solo entre los
    ' renglones del valor elegido en el campo Otro (familias del departamento).
    ' Una clave marcada con * la escribe el usuario en vez de ser la siguiente.
    Public Class ucEditorBase
        Inherits ucBase

        Public Event CerrarElControl(sender As Object, e As EventArgs)
        Public Property Registro As Integer
        Public Property ProcesoDeOperacion As Integer

        Protected ReadOnly Tabla, Llave As String
        Protected ReadOnly ClaveCapturada As Boolean
        Protected ReadOnly Campos() As String
        ' Columna y valor del nivel superior que tambien forma la clave (familias: Departamento).
        Protected LlaveFija As String = ""
        Protected ValorFijo As Object
        ' Las tablas del SAT y de EMCL no llevan Usuario ni Fecha de actualizacion.
        Protected Auditoria As Boolean = True
        Protected ReadOnly txtClave As New TextBox With {.ReadOnly = True, .Width = 100}
        Protected ReadOnly Cajas As New Dictionary(Of String, Control)
        Protected WithEvents btnAceptar As New Button With {.Text = "Aceptar"}
        Protected WithEvents btnCancelar As New Button With {.Text = "Cancelar"}

        Public Sub New(ByVal Tabla As String, ByVal Llave As String, ByVal ParamArray Campos() As String)
            Me.Tabla = Tabla
            Me.ClaveCapturada = Llave.EndsWith("*")
            Me.Llave = Columna(Llave)
            Me.Campos = Campos
            Me.Size = New Size(460, 120 + 28 * Campos.Length)
        End Sub

        Protected Shared Function Columna(ByVal Campo As String) As String
            Return Campo.Split("="c)(0).TrimEnd("*"c, "?"c, "#"c, "$"c, "@"c)
        End Function

        Public Overrides Sub InicializarControl()
            Me.Controls.Clear()
            Me.Controls.Add(Renglones(Llave, txtClave, btnAceptar, btnCancelar))
            If ProcesoDeOperacion = 2 Then
                Limpia()
            Else
                CargaRegistro(Registro)
                If ProcesoDeOperacion = 4 Then
                    btnAceptar.Text = "Borrar"
                    For Each Caja As Control In Cajas.Values
                        Caja.Enabled = False
                    Next
                End If
            End If
        End Sub

        ' Los controles de los campos, con la clave al principio y los elementos dados al final.
        Protected Function Renglones(ByVal ParamArray Adicionales() As Object) As TableLayoutPanel
            Dim Elementos As New List(Of Object)({Adicionales(0), Adicionales(1)})
            Cajas.Clear()
            For Each Campo As String In Campos
                Dim Caja As Control, Catalogo() As String = (Campo & "=").Split("="c, "/"c)
                Select Case If(Catalogo(1) > "", "="c, Campo.Last)
                    Case "="c : Caja = New cboCatalogo(Servidor, BaseDeDatos, Catalogo(1), Columna(Campo), If(Catalogo(2) > "", Cajas(Catalogo(2)), Nothing))
                    Case "?"c : Caja = New CheckBox
                    Case "#"c : Caja = New NumericUpDown With {.Maximum = Integer.MaxValue, .Minimum = 0}
                    Case "$"c : Caja = New NumericUpDown With {.Maximum = 999999999, .DecimalPlaces = 2}
                    Case "@"c : Caja = New DateTimePicker With {.ShowCheckBox = True, .Format = DateTimePickerFormat.Short}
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

        ' Deja los campos vacios para un registro nuevo, con la siguiente clave.
        Protected Sub Limpia()
            ProcesoDeOperacion = 2
            txtClave.ReadOnly = Not ClaveCapturada
            txtClave.Text = If(ClaveCapturada, "", CStr(clsAVI5.clsAccesarBdD.SiguienteClave(Servidor, BaseDeDatos, Tabla, Llave, LlaveFija, ValorFijo)))
            For Each Caja As Control In Cajas.Values
                Muestra(Caja, DBNull.Value)
            Next
            Mostrado()
        End Sub

        ' Pone en los controles los valores del renglon con esa clave.
        Protected Sub CargaRegistro(ByVal Clave As Object)
            txtClave.ReadOnly = True
            txtClave.Text = CStr(Clave).Trim
            Dim Renglon As DataRow = clsAVI5.clsAccesarBdD.ConsultaRegistro(Servidor, BaseDeDatos, Tabla, Llave, Clave, LlaveFija, ValorFijo)
            For Each Par In Cajas
                Muestra(Par.Value, Renglon(Par.Key))
            Next
            Mostrado()
        End Sub

        ' Los editores con datos fuera de su tabla los muestran (Mostrado, con el registro ya en
        ' los campos) y los graban (Grabado, despues de dar de alta, cambiar o borrar el registro).
        Protected Overridable Sub Mostrado()
        End Sub

        Protected Overridable Sub Grabado()
        End Sub

        Private Shared Sub Muestra(ByVal Caja As Control, ByVal Valor As Object)
            Select Case True
                Case TypeOf Caja Is cboCatalogo : CType(Caja, cboCatalogo).Valor = Valor
                Case TypeOf Caja Is CheckBox : CType(Caja, CheckBox).Checked = Not IsDBNull(Valor) AndAlso CBool(Valor)
                Case TypeOf Caja Is NumericUpDown : CType(Caja, NumericUpDown).Value = If(IsDBNull(Valor), 0, CDec(Valor))
                Case TypeOf Caja Is DateTimePicker
                    CType(Caja, DateTimePicker).Checked = Not IsDBNull(Valor)
                    If Not IsDBNull(Valor) Then CType(Caja, DateTimePicker).Value = CDate(Valor)
                Case Else : Caja.Text = Valor.ToString.Trim
            End Select
        End Sub

        Private Shared Function ValorDe(ByVal Caja As Control) As Object
            Select Case True
                Case TypeOf Caja Is cboCatalogo : Return CType(Caja, cboCatalogo).Valor
                Case TypeOf Caja Is CheckBox : Return CType(Caja, CheckBox).Checked
                Case TypeOf Caja Is NumericUpDown : Return CType(Caja, NumericUpDown).Value
                Case TypeOf Caja Is DateTimePicker : Return If(CType(Caja, DateTimePicker).Checked, CObj(CType(Caja, DateTimePicker).Value.Date), DBNull.Value)
                Case Else : Return Caja.Text.Trim
            End Select
        End Function

        ' Da de alta (2), cambia (3) o borra (4) el registro de la clave mostrada. Regresa True si
        ' lo hizo; un campo requerido vacio, un borrado no confirmado o un error lo impiden.
        Protected Function Graba() As Boolean
            Dim Requeridos As New List(Of String)(From Campo In Campos Where Campo.Split("="c)(0).EndsWith("*") Select Columna(Campo))
            If ClaveCapturada Then Requeridos.Insert(0, Llave)
            For Each Requerido As String In Requeridos
                Dim Caja As Control = If(Requerido = Llave, txtClave, Cajas(Requerido))
                If Caja.Text.Trim = "" Then
                    MsgBox("Especifique " & Requerido & ".", MsgBoxStyle.Exclamation, "DATOS INCOMPLETOS")
                    Caja.Focus()
                    Return False
                End If
            Next
            If ProcesoDeOperacion = 4 AndAlso MsgBox("¿Desea borrar el registro " & txtClave.Text & "?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "BORRAR REGISTRO") <> MsgBoxResult.Yes Then Return False
            Dim Valores As New Dictionary(Of String, Object)
            For Each Par In Cajas
                Valores(Par.Key) = ValorDe(Par.Value)
            Next
            If Auditoria Then
                Valores("Usuario") = NombreDeUsuario
                Valores("Fecha de actualizacion") = Now
            End If
            Try
                clsAVI5.clsAccesarBdD.GrabaRegistro(Servidor, BaseDeDatos, Tabla, Llave, If(ClaveCapturada, CObj(txtClave.Text.Trim), CInt(txtClave.Text)), LlaveFija, ValorFijo, Valores, ProcesoDeOperacion)
                Grabado()
                Return True
            Catch ex As Exception
                MsgBox("No se grabó el registro. " & ex.Message, MsgBoxStyle.Critical, "ERROR AL GRABAR")
                Return False
            End Try
        End Function

        Protected Overridable Sub Aceptar()
            If Graba() Then Termina()
        End Sub

        Protected Overridable Sub Cancelar()
            Termina()
        End Sub

        Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
            Aceptar()
        End Sub

        Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
            Cancelar()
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
