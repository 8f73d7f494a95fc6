Imports System.Reflection

''' <summary>
''' Ayudas de las pruebas: contestan los dialogos modales que abre un trabajo (con un Timer del
''' mismo hilo, que corre dentro del ciclo del dialogo) y buscan controles por texto o por tipo.
''' </summary>
Module Ui

    ''' <summary>
    ''' Un paso por dialogo esperado: cuando la forma visible mas reciente tiene ese titulo, se
    ''' ejecuta su accion (despues del Tick, para que un dialogo que ella abra tambien se conteste).
    ''' Regresa los titulos contestados y, para los MsgBox, su texto ("TITULO: texto").
    ''' </summary>
    Function Responder(ParamArray Pasos() As KeyValuePair(Of String, Action(Of Form))) As List(Of String)
        Dim Pendientes As New Queue(Of KeyValuePair(Of String, Action(Of Form)))(Pasos)
        Dim Vistas As New List(Of String)
        Dim Reloj As New Timer With {.Interval = 150}
        AddHandler Reloj.Tick, Sub()
                                   If Pendientes.Count = 0 Then Reloj.Dispose() : Return
                                   Dim Abierta As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Visible)
                                   If Abierta Is Nothing OrElse Abierta.Text <> Pendientes.Peek().Key Then Return
                                   Dim Accion = Pendientes.Dequeue().Value
                                   Dim Texto = TextoDeMensaje(Abierta)
                                   Vistas.Add(Abierta.Text & If(Texto = "", "", ": " & Texto))
                                   Abierta.BeginInvoke(Sub() Accion(Abierta))
                               End Sub
        Reloj.Start()
        Return Vistas
    End Function

    ''' <summary>Paso para el dialogo de ese titulo; sin accion, contesta OK.</summary>
    Function Paso(Titulo As String, Optional Accion As Action(Of Form) = Nothing) As KeyValuePair(Of String, Action(Of Form))
        Return New KeyValuePair(Of String, Action(Of Form))(Titulo, If(Accion, Sub(f) Clic(f, "OK")))
    End Function

    ''' <summary>Contesta un dialogo de archivo de Mono: escribe la ruta y da Open (o Save).</summary>
    Function EligeArchivo(Ruta As String) As Action(Of Form)
        Return Sub(d)
                   Controles(Of ComboBox)(d).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = Ruta
                   If Not Clic(d, "Open") Then Clic(d, "Save")
               End Sub
    End Function

    ''' <summary>Contesta el dialogo de carpeta de Mono: le da la carpeta (su arbol la guarda en un campo privado) y OK.</summary>
    Function EligeCarpeta(Ruta As String) As Action(Of Form)
        Return Sub(d)
                   Dim Arbol = Controles(Of TreeView)(d)(0)
                   CType(Arbol.GetType().GetField("parentDialog", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Arbol), FolderBrowserDialog).SelectedPath = Ruta
                   Clic(d, "OK")
               End Sub
    End Function

    ''' <summary>Paso para el InputBox de ese titulo: escribe el valor y da OK.</summary>
    Function Escribe(Titulo As String, Valor As String) As KeyValuePair(Of String, Action(Of Form))
        Return Paso(Titulo, Sub(d)
                                Controles(Of TextBox)(d)(0).Text = Valor
                                Clic(d, "OK")
                            End Sub)
    End Function

    ''' <summary>Texto de un mensaje de MsgBox de Mono (lo guarda en un campo privado).</summary>
    Function TextoDeMensaje(f As Form) As String
        Dim Campo As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Return If(Campo Is Nothing, "", CStr(Campo.GetValue(f)))
    End Function

    ''' <summary>
    ''' Da clic en la opcion de la cinta, como el usuario, y regresa la ventana que abrio. La
    ''' ventana principal se muestra sin su Load (que es el arranque con licencia): las pruebas
    ''' empiezan detras de la licencia.
    ''' </summary>
    Function Abre(Opcion As C1.Win.C1Ribbon.RibbonButton) As Form
        Dim Ventana = Principal()
        Opcion.GetType().GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Opcion, Nothing)
        Return Ventana.ActiveMdiChild
    End Function

    ''' <summary>La ventana principal, mostrada sin su Load.</summary>
    Function Principal() As AVI5.mdiAVI5
        Dim Ventana = Global.AVI5.My.MyProject.Forms.mdiAVI5
        If Not Ventana.Visible Then
            Dim Eventos = CType(GetType(System.ComponentModel.Component).GetProperty("Events", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Ventana), System.ComponentModel.EventHandlerList)
            Eventos(GetType(Form).GetField("LoadEvent", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)) = Nothing
            Ventana.Show()
        End If
        Return Ventana
    End Function

    ''' <summary>El control que sigue a la etiqueta con ese texto (como los acomoda Renglones).</summary>
    Function Campo(Contenedor As Control, Etiqueta As String) As Control
        For Each Tabla In Controles(Of TableLayoutPanel)(Contenedor)
            For i As Integer = 0 To Tabla.Controls.Count - 2
                If TypeOf Tabla.Controls(i) Is Label AndAlso Tabla.Controls(i).Text = Etiqueta Then Return Tabla.Controls(i + 1)
            Next
        Next
        Throw New ArgumentException("No hay campo " & Etiqueta)
    End Function

    ''' <summary>Los valores de una columna del grid, como texto.</summary>
    Function Columna(Grid As DataGridView, Indice As Integer) As String()
        Return Grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(Indice).Value)).ToArray
    End Function

    Function Clic(Contenedor As Control, Texto As String) As Boolean
        Dim b As Button = Controles(Of Button)(Contenedor).FirstOrDefault(Function(x) x.Text = Texto OrElse x.Name = Texto)
        If b Is Nothing Then Return False
        b.PerformClick()
        Return True
    End Function

    ' Una tecla de verdad (XTEST) a la ventana que tiene el foco, atendiendo los mensajes mientras llega.
    Sub Teclea(Tecla As String)
        Dim p = Process.Start(New ProcessStartInfo("xdotool", "key --delay 50 " & Tecla) With {.UseShellExecute = False})
        While Not p.HasExited
            Application.DoEvents()
        End While
        For i As Integer = 1 To 20
            Threading.Thread.Sleep(10)
            Application.DoEvents()
        Next
    End Sub

    ''' <summary>Controles de ese tipo dentro del contenedor, en el orden en que se agregaron.</summary>
    Function Controles(Of T As Control)(Contenedor As Control) As List(Of T)
        Dim Lista As New List(Of T)
        For Each c As Control In Contenedor.Controls
            If TypeOf c Is T Then Lista.Add(CType(c, T))
            Lista.AddRange(Controles(Of T)(c))
        Next
        Return Lista
    End Function
End Module
