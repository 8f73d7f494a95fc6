' Sustituto (stand-in) de C1.Win.C1Ribbon de ComponentOne (pestañas, grupos y elementos de la cinta):
' cada elemento se muestra con un control de WinForms. Ver README.
Namespace C1.Win.C1Ribbon

    ''' <summary>
    ''' Builds ribbon tabs, groups and items, each item showing itself through a WinForms control
    ''' that its constructor assigns to Ctl. Tabs, groups, combos and the config toolbar create
    ''' their child collections with themselves as owner, so inserting a child sets its owner and
    ''' triggers a relayout. The image and label setters call Cambio to relayout the containing
    ''' ribbon. Medida supplies each item's size for that layout: a button with a large image takes
    ''' the full given height, and the others take a 22-pixel row.
    ''' </summary>
    Public Class RibbonTab
        Inherits RibbonItem

        Public ReadOnly Property Groups As RibbonCollection(Of RibbonGroup)

        Public Sub New()
            Groups = New RibbonCollection(Of RibbonGroup)(Me)
        End Sub
    End Class

    Public Class RibbonGroup
        Inherits RibbonItem

        Public ReadOnly Property Items As RibbonCollection(Of RibbonItem)

        Public Sub New()
            Items = New RibbonCollection(Of RibbonItem)(Me)
        End Sub
    End Class

    ' Botón: con LargeImage ocupa una columna (imagen arriba del texto); si no, una fila.
    Public Class RibbonButton
        Inherits RibbonItem

        Private mGrande As Image
        Private mChica As Image
        Private ReadOnly mBoton As New Button With {.FlatStyle = FlatStyle.Flat, .TabStop = False,
            .TextAlign = ContentAlignment.MiddleLeft, .TextImageRelation = TextImageRelation.ImageBeforeText}

        Public Event Click As EventHandler
        Public Property ShortcutKeys As Keys

        Public Sub New()
            mBoton.FlatAppearance.BorderSize = 0
            mBoton.FlatAppearance.MouseOverBackColor = Color.FromArgb(255, 232, 166)
            AddHandler mBoton.Click, Sub() OnClick()
            Ctl = mBoton
        End Sub

        Public Property LargeImage As Image
            Get
                Return mGrande
            End Get
            Set(value As Image)
                mGrande = value
                Imagen()
            End Set
        End Property

        Public Property SmallImage As Image
            Get
                Return mChica
            End Get
            Set(value As Image)
                mChica = value
                Imagen()
            End Set
        End Property

        Private Sub Imagen()
            mBoton.Image = If(mGrande, mChica)
            mBoton.TextImageRelation = If(mGrande Is Nothing, TextImageRelation.ImageBeforeText, TextImageRelation.ImageAboveText)
            mBoton.TextAlign = If(mGrande Is Nothing, ContentAlignment.MiddleLeft, ContentAlignment.BottomCenter)
            Cambio()
        End Sub

        Friend Sub OnClick()
            RaiseEvent Click(Me, EventArgs.Empty)
        End Sub

        Friend Overrides Function Medida(alto As Integer) As Size
            Dim w As Integer = TextRenderer.MeasureText(Text, mBoton.Font).Width + 12
            If mGrande IsNot Nothing Then Return New Size(Math.Max(w, mGrande.Width + 12), alto)
            Return New Size(w + If(mChica Is Nothing, 0, mChica.Width + 4), 22)
        End Function
    End Class

    Public Class RibbonCheckBox
        Inherits RibbonItem

        Public Sub New()
            Ctl = New CheckBox With {.TabStop = False}
        End Sub

        Friend Overrides Function Medida(alto As Integer) As Size
            Return New Size(TextRenderer.MeasureText(Text, Ctl.Font).Width + 24, 22)
        End Function
    End Class

    ' Combo con su etiqueta delante; la lista se llena, al abrirse, con el texto de los Items visibles.
    Public Class RibbonComboBox
        Inherits RibbonItem

        Private ReadOnly mEtiqueta As New Label With {.TextAlign = ContentAlignment.MiddleLeft}
        Private ReadOnly mCombo As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .TabStop = False, .Width = 130}

        Public ReadOnly Property Items As RibbonCollection(Of RibbonItem)

        Public Sub New()
            Items = New RibbonCollection(Of RibbonItem)(Me)
            Ctl = New Panel
            Ctl.Controls.Add(mEtiqueta)
            Ctl.Controls.Add(mCombo)
            AddHandler mCombo.DropDown, AddressOf Llenar
        End Sub

        Public Property Label As String
            Get
                Return mEtiqueta.Text
            End Get
            Set(value As String)
                mEtiqueta.Text = value
                Cambio()
            End Set
        End Property

        Private Sub Llenar(sender As Object, e As EventArgs)
            mCombo.Items.Clear()
            For Each it In Items
                If it.Visible AndAlso it.Enabled Then mCombo.Items.Add(it.Text)
            Next
        End Sub

        Friend Overrides Function Medida(alto As Integer) As Size
            Dim w As Integer = If(mEtiqueta.Text = "", 0, TextRenderer.MeasureText(mEtiqueta.Text, Ctl.Font).Width + 6)
            mEtiqueta.SetBounds(0, 0, w, 22)
            mCombo.Location = New Point(w, 0)
            Return New Size(w + mCombo.Width, 22)
        End Function
    End Class

    Public Class RibbonLabel
        Inherits RibbonItem

        Public Sub New()
            Ctl = New Label With {.TextAlign = ContentAlignment.MiddleLeft}
        End Sub
    End Class

    ' Menú de aplicación y barra de acceso rápido: solo se guardan (no se muestran).
    Public Class RibbonApplicationMenu
        Inherits RibbonItem

        Public Property LargeImage As Image
    End Class

    Public Class RibbonQat
        Inherits RibbonItem
    End Class

    ' Barra a la derecha de las cabeceras de las pestañas; muestra sus elementos visibles.
    Public Class RibbonConfigToolBar
        Inherits RibbonItem

        Public ReadOnly Property Items As RibbonCollection(Of RibbonItem)

        Public Sub New()
            Items = New RibbonCollection(Of RibbonItem)(Me)
        End Sub
    End Class

End Namespace
