' Sustituto (stand-in) de C1.Win.C1Ribbon de ComponentOne (RibbonItem y sus colecciones): cinta hecha
' con controles de WinForms. Ver README.
Namespace C1.Win.C1Ribbon

    Public Enum VisualStyle
        Office2010Blue
    End Enum

    ' Base de pestañas, grupos y elementos: nombre, texto, visible y habilitado. Cada cambio vuelve a
    ' acomodar la cinta que lo contiene.
    Public MustInherit Class RibbonItem
        Inherits System.ComponentModel.Component

        Private mTexto As String = ""
        Private mVisible As Boolean = True
        Private mEnabled As Boolean = True
        Friend Dueno As Object       ' contenedor: C1Ribbon, pestaña, grupo, combo o barra
        Friend Ctl As Control        ' control que lo muestra (Nothing en pestañas y grupos)
        Friend Rect As Rectangle     ' cabecera de la pestaña o marco del grupo

        Public Property Name As String = ""

        Public Property Text As String
            Get
                Return mTexto
            End Get
            Set(value As String)
                mTexto = If(value, "")
                If Ctl IsNot Nothing Then Ctl.Text = mTexto
                Cambio()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return mVisible
            End Get
            Set(value As Boolean)
                mVisible = value
                Cambio()
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return mEnabled
            End Get
            Set(value As Boolean)
                mEnabled = value
                Cambio()
            End Set
        End Property

        Friend Function Cinta() As C1Ribbon
            Dim o As Object = Dueno
            Do While TypeOf o Is RibbonItem
                o = DirectCast(o, RibbonItem).Dueno
            Loop
            Return TryCast(o, C1Ribbon)
        End Function

        Friend Sub Cambio()
            Dim r = Cinta()
            If r IsNot Nothing Then r.Acomodar()
        End Sub

        ' Tamaño dentro del grupo; un alto mayor que una fila ocupa la columna entera (alto).
        Friend Overridable Function Medida(alto As Integer) As Size
            Return New Size(TextRenderer.MeasureText(mTexto, Ctl.Font).Width + 12, 22)
        End Function
    End Class

    ' Pestañas, grupos o elementos. Un nombre que no existe: IndexOf da -1 y Item(nombre) lanza
    ' ArgumentOutOfRangeException, igual que Item(-1). Los nombres distinguen mayúsculas.
    Public Class RibbonCollection(Of T As RibbonItem)
        Inherits System.Collections.ObjectModel.Collection(Of T)

        Private ReadOnly mDueno As Object

        Friend Sub New(dueno As Object)
            mDueno = dueno
        End Sub

        Public Overloads Function IndexOf(name As String) As Integer
            For i As Integer = 0 To Count - 1
                If String.Equals(Me(i).Name, name, StringComparison.Ordinal) Then Return i
            Next
            Return -1
        End Function

        Default Public Overloads ReadOnly Property Item(name As String) As T
            Get
                Dim i As Integer = IndexOf(name)
                If i < 0 Then Throw New ArgumentOutOfRangeException("name", name, "No existe un elemento con ese nombre.")
                Return Me(i)
            End Get
        End Property

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            item.Dueno = mDueno
            item.Cambio()
        End Sub
    End Class

End Namespace
