Imports System.Data.SqlClient

Namespace clsProcGenerales

    ' Procedimientos generales de captura que comparten las formas.
    Public Class clsProcGenerales

        ' Regresa la tecla si es un digito o una tecla de control (retroceso, Enter...); si no, 0.
        ' Con PermitirPunto tambien acepta el punto decimal.
        Public Function SoloNumeros(ByVal Tecla As Short, ByVal PermitirPunto As Boolean) As Short
            If Tecla < 32 OrElse (Tecla >= 48 And Tecla <= 57) OrElse (PermitirPunto And Tecla = 46) Then Return Tecla
            Return 0
        End Function

        ' Pinta el fondo del control (amarillo al entrar, blanco al salir).
        Public Sub PintaFondoDelObjeto(ByVal Objeto As Object, ByVal Color As Color)
            Objeto.BackColor = Color
        End Sub

        ' Llena el combo con la columna CampoTexto y el arreglo con la columna CampoClave, en el
        ' mismo orden, para que Arreglo(combo.SelectedIndex) sea la clave elegida. Los dos ultimos
        ' parametros no se usan (el programa los envia en Nothing).
        Public Sub LlenarCombo(ByVal Combo As ComboBox, ByRef Arreglo() As Integer, ByVal Lector As SqlDataReader, ByVal CampoClave As String, ByVal CampoTexto As String, ByVal Parametro6 As Object, ByVal Parametro7 As Object)
            Dim Claves As New List(Of Integer)
            Do While Lector.Read()
                Claves.Add(CInt(Lector(CampoClave)))
                Combo.Items.Add(Lector(CampoTexto).ToString.Trim)
            Loop
            Lector.Close()
            Arreglo = Claves.ToArray()
        End Sub

        ' Acomoda controles en dos columnas: cada texto se vuelve la etiqueta del control que le
        ' sigue; un control sin texto antes (un boton) ocupa su propia celda.
        Public Shared Function Renglones(ByVal ParamArray Elementos() As Object) As TableLayoutPanel
            Dim Tabla As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2, .Padding = New Padding(10), .AutoScroll = True}
            For Each Elemento As Object In Elementos
                If TypeOf Elemento Is String Then Elemento = New Label With {.Text = Elemento, .AutoSize = True, .Anchor = AnchorStyles.Left}
                Tabla.Controls.Add(Elemento)
            Next
            Return Tabla
        End Function

        ' Cuadricula de solo lectura que elige un renglon completo a la vez.
        Public Shared Function Cuadricula() As DataGridView
            Return New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False}
        End Function

        ' Cuadricula en la que solo se escribe en la columna Editable (marcar renglones, cantidades).
        Public Shared Function Cuadricula(ByVal Editable As String) As DataGridView
            Dim Grid As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False}
            AddHandler Grid.DataBindingComplete, Sub()
                                                     For Each Columna As DataGridViewColumn In Grid.Columns
                                                         Columna.ReadOnly = Columna.Name <> Editable
                                                     Next
                                                 End Sub
            Return Grid
        End Function
    End Class
End Namespace
