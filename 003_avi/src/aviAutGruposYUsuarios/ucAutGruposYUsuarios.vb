Namespace aviAutGruposYUsuarios

    ' Control de ingreso: grupos (AVI004GRU), usuarios con su grupo y contraseña (AVI003USU) y las
    ' autorizaciones de cada grupo sobre las pestañas, grupos y opciones de la cinta de la ventana
    ' principal (AVI005AUT: Relationship 1 pestaña, 2 grupo, 3 opcion). Son las tablas que leen el
    ' login y Main2, asi que un cambio se ve en el siguiente ingreso.
    Public Class ucAutGruposYUsuarios
        Inherits clsProcGenerales.ucBase

        Private ReadOnly Grupos As New clsProcGenerales.ucMantenimientoBase("AVI004GRU", "Grupo", "Descripcion*")
        Private ReadOnly Usuarios As New clsProcGenerales.ucMantenimientoBase("AVI003USU", "Clave*", "Nombre*", "Password*", "Grupo#")
        Private WithEvents tcPaginas As New TabControl With {.Dock = DockStyle.Fill}
        Private WithEvents cbGrupo As New ComboBox With {.Dock = DockStyle.Top, .DropDownStyle = ComboBoxStyle.DropDownList}
        Private ReadOnly tvMenu As New TreeView With {.Dock = DockStyle.Fill, .CheckBoxes = True}
        Private WithEvents btnGrabar As New Button With {.Text = "Grabar autorizaciones", .Dock = DockStyle.Bottom}

        Public Sub New()
            For Each Pagina In {New TabPage("Grupos"), New TabPage("Usuarios"), New TabPage("Autorizaciones")}
                tcPaginas.TabPages.Add(Pagina)
            Next
            Grupos.Dock = DockStyle.Fill
            Usuarios.Dock = DockStyle.Fill
            tcPaginas.TabPages(0).Controls.Add(Grupos)
            tcPaginas.TabPages(1).Controls.Add(Usuarios)
            tcPaginas.TabPages(2).Controls.AddRange({tvMenu, cbGrupo, btnGrabar})
            Me.Controls.Add(tcPaginas)
        End Sub

        Public Overrides Sub InicializarControl()
            For Each Mantenimiento In {Grupos, Usuarios}
                Mantenimiento.Servidor = Servidor
                Mantenimiento.BaseDeDatos = BaseDeDatos
                Mantenimiento.NombreDeUsuario = NombreDeUsuario
                Mantenimiento.InicializarControl()
            Next
        End Sub

        ' Al entrar a las autorizaciones: los grupos vigentes y la cinta de la ventana principal.
        Private Sub tcPaginas_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tcPaginas.SelectedIndexChanged
            If tcPaginas.SelectedIndex <> 2 Then Exit Sub
            If tvMenu.Nodes.Count = 0 AndAlso FindForm()?.MdiParent IsNot Nothing Then
                For Each Control As Object In FindForm().MdiParent.Controls
                    If Control.GetType().Name = "C1Ribbon" Then Agrega(tvMenu.Nodes, Control.Tabs)
                Next
            End If
            cbGrupo.DisplayMember = "Descripcion"
            cbGrupo.ValueMember = "Grupo"
            cbGrupo.DataSource = clsAVI5.clsAccesarBdD.ConsultaRegistros(Servidor, BaseDeDatos, "AVI004GRU", "Grupo", "", Nothing)
        End Sub

        ' Un nodo por pestaña, grupo y opcion de la cinta, con su nombre como clave.
        Private Sub Agrega(ByVal Nodos As TreeNodeCollection, ByVal Elementos As Object)
            For Each Elemento As Object In Elementos
                Dim Nodo As TreeNode = Nodos.Add(Elemento.Name, If(Elemento.Text, Elemento.Name) & " (" & Elemento.Name & ")")
                If TypeOf Elemento Is C1.Win.C1Ribbon.RibbonTab Then Agrega(Nodo.Nodes, Elemento.Groups)
                If TypeOf Elemento Is C1.Win.C1Ribbon.RibbonGroup Then Agrega(Nodo.Nodes, Elemento.Items)
            Next
        End Sub

        Private Function Nodos(ByVal Coleccion As TreeNodeCollection) As IEnumerable(Of TreeNode)
            Return Coleccion.Cast(Of TreeNode).SelectMany(Function(n) {n}.Concat(Nodos(n.Nodes)))
        End Function

        ' Marca lo autorizado al grupo; lo que no tiene renglon queda como esta en la cinta (visible).
        Private Sub cbGrupo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbGrupo.SelectedIndexChanged
            If cbGrupo.SelectedIndex < 0 Then Exit Sub
            Dim Autorizaciones As New DataTable
            Autorizaciones.Load(New clsAVI5.clsConsAutorizaciones().ConsultaAutorizacionesPorGrupo(BaseDeDatos, Servidor, cbGrupo.SelectedValue))
            For Each Nodo In Nodos(tvMenu.Nodes)
                Dim Renglon = Autorizaciones.Select("Relationship = " & (Nodo.Level + 1) & " AND [Nombre en el menu] = '" & Nodo.Name & "'")
                Nodo.Checked = Renglon.Length = 0 OrElse CBool(Renglon(0)("Autorizado"))
            Next
        End Sub

        Private Sub btnGrabar_Click(sender As Object, e As EventArgs) Handles btnGrabar.Click
            If cbGrupo.SelectedIndex < 0 Then Exit Sub
            Dim Autorizaciones As New DataTable
            Autorizaciones.Columns.Add("Relationship", GetType(Integer))
            Autorizaciones.Columns.Add("Nombre en el menu")
            Autorizaciones.Columns.Add("Autorizado", GetType(Boolean))
            For Each Nodo In Nodos(tvMenu.Nodes)
                Autorizaciones.Rows.Add(Nodo.Level + 1, Nodo.Name, Nodo.Checked)
            Next
            Call New clsAVI5.clsConsAutorizaciones().GrabaAutorizaciones(BaseDeDatos, Servidor, CInt(cbGrupo.SelectedValue), Autorizaciones, NombreDeUsuario)
            MsgBox("Las autorizaciones del grupo " & cbGrupo.Text & " se grabaron.", MsgBoxStyle.Information, "CONTROL DE INGRESO")
        End Sub
    End Class
End Namespace
