Namespace clsProcGenerales

    ' Combo con los renglones de un catalogo (una tabla de la tienda o SAT.dbo.X): muestra su
    ' Nombre o su Descripcion y su Valor es la clave (la columna Clave); el primer renglon vacio
    ' es "ninguno" (DBNull). Con Padre muestra solo los renglones cuya columna de la clave del
    ' padre es la elegida en el (familias del departamento) y se vuelve a llenar cuando cambia.
    Public Class cboCatalogo
        Inherits ComboBox

        Private ReadOnly Catalogo As DataTable
        Public ReadOnly Clave As String
        Private ReadOnly Padre As cboCatalogo
        Private ReadOnly Claves As New List(Of Object)

        Public Sub New(ByVal Servidor As String, ByVal BaseDeDatos As String, ByVal Tabla As String, ByVal Clave As String, Optional ByVal Padre As cboCatalogo = Nothing)
            Me.DropDownStyle = ComboBoxStyle.DropDownList
            Me.Width = 280
            Me.Clave = Clave
            Me.Padre = Padre
            Catalogo = clsAVI5.clsAccesarBdD.Tabla(Servidor, BaseDeDatos, "SELECT * FROM " & Tabla & " ORDER BY [" & Clave & "]")
            If Padre IsNot Nothing Then AddHandler Padre.SelectedIndexChanged, Sub() Llena()
            Llena()
        End Sub

        Private Sub Llena()
            Dim Texto As String = If(Catalogo.Columns.Contains("Nombre"), "Nombre", "Descripcion")
            Items.Clear()
            Claves.Clear()
            Items.Add("")
            Claves.Add(DBNull.Value)
            For Each Renglon As DataRow In Catalogo.Rows
                If Padre IsNot Nothing AndAlso Not Renglon(Padre.Clave).Equals(Padre.Valor) Then Continue For
                Items.Add(Renglon(Texto).ToString.Trim)
                Claves.Add(Renglon(Clave))
            Next
        End Sub

        Public Property Valor As Object
            Get
                Return If(SelectedIndex < 0, DBNull.Value, Claves(SelectedIndex))
            End Get
            Set(value As Object)
                SelectedIndex = Math.Max(0, Claves.FindIndex(Function(c) c.ToString.Trim = value.ToString.Trim))
            End Set
        End Property
    End Class
End Namespace
