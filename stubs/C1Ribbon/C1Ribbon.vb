' Sustituto (stand-in) de C1.Win.C1Ribbon.C1Ribbon de ComponentOne: cinta hecha con controles de
' WinForms. Dibuja las cabeceras de las pestañas y los marcos de los grupos de la pestaña elegida y
' acomoda los controles de sus elementos. Ver README.
Namespace C1.Win.C1Ribbon

    Public Class C1Ribbon
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize, IMessageFilter

        Private Const AltoCab As Integer = 24, AltoFila As Integer = 24, AltoPie As Integer = 18
        Private mIniciando As Boolean
        Private mMin As Boolean
        Private mAlto As Integer = 153     ' alto sin minimizar
        Private mSel As RibbonTab
        Private mForma As Form
        Private mBarra As RibbonConfigToolBar

        Public Event MinimizedChanged As EventHandler

        Public ReadOnly Property Tabs As RibbonCollection(Of RibbonTab)
        ''' <summary>
        ''' In this stub, ApplicationMenuHolder, QatHolder and VisualStyle are only stored: layout
        ''' and painting never read them, and the colors are fixed. ComponentOne's C1Ribbon, by
        ''' contrast, shows its application menu and quick access toolbar and draws in the chosen
        ''' visual style.
        ''' </summary>
        Public Property ApplicationMenuHolder As RibbonApplicationMenu
        Public Property QatHolder As RibbonQat
        Public Property VisualStyle As VisualStyle = VisualStyle.Office2010Blue

        Public Sub New()
            Tabs = New RibbonCollection(Of RibbonTab)(Me)
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            BackColor = Color.FromArgb(223, 233, 245)
            Dock = DockStyle.Top
            Height = mAlto
        End Sub

        Public Property ConfigToolBarHolder As RibbonConfigToolBar
            Get
                Return mBarra
            End Get
            Set(value As RibbonConfigToolBar)
                mBarra = value
                If value IsNot Nothing Then value.Dueno = Me
                Acomodar()
            End Set
        End Property

        ' Minimizada solo quedan las cabeceras; doble clic en una cabecera la alterna.
        Public Property Minimized As Boolean
            Get
                Return mMin
            End Get
            Set(value As Boolean)
                If value = mMin Then Return
                mMin = value
                Height = If(mMin, AltoCab + 1, mAlto)
                Acomodar()
                RaiseEvent MinimizedChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
            mIniciando = True
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            mIniciando = False
            Acomodar()
        End Sub

        ' Coloca cabeceras, grupos y elementos; oculta lo que no está en la pestaña elegida.
        Friend Sub Acomodar()
            If mIniciando Then Return
            If mSel Is Nothing OrElse Not mSel.Visible OrElse Not Tabs.Contains(mSel) Then
                mSel = Nothing
                For Each t In Tabs
                    If t.Visible Then mSel = t : Exit For
                Next
            End If
            Dim filas As Integer = Math.Max(1, (mAlto - AltoCab - AltoPie - 8) \ AltoFila)
            Dim area As Integer = filas * AltoFila - 2
            Dim x As Integer = 4, gx As Integer = 4
            SuspendLayout()
            For Each t In Tabs
                t.Rect = Rectangle.Empty
                If t.Visible Then
                    t.Rect = New Rectangle(x, 2, TextRenderer.MeasureText(t.Text, Font).Width + 16, AltoCab - 2)
                    x = t.Rect.Right + 2
                End If
                For Each g In t.Groups
                    Dim ver As Boolean = Not mMin AndAlso t Is mSel AndAlso g.Visible
                    Dim ix As Integer = gx + 4, fila As Integer = 0, col As Integer = 0
                    g.Rect = Rectangle.Empty
                    For Each it In g.Items
                        If Not Poner(it, ver AndAlso it.Visible) Then Continue For
                        it.Ctl.Enabled = it.Enabled AndAlso g.Enabled AndAlso t.Enabled
                        Dim sz As Size = it.Medida(area)
                        If sz.Height > AltoFila Then
                            If fila > 0 Then ix += col + 2 : fila = 0 : col = 0
                            it.Ctl.SetBounds(ix, AltoCab + 4, sz.Width, area)
                            ix += sz.Width + 2
                        Else
                            it.Ctl.SetBounds(ix, AltoCab + 4 + fila * AltoFila, sz.Width, AltoFila - 2)
                            col = Math.Max(col, sz.Width)
                            fila += 1
                            If fila = filas Then ix += col + 2 : fila = 0 : col = 0
                        End If
                    Next
                    If ver Then
                        If fila > 0 Then ix += col + 2
                        Dim w As Integer = Math.Max(ix - gx + 2, TextRenderer.MeasureText(g.Text, Font).Width + 12)
                        g.Rect = New Rectangle(gx, AltoCab + 2, w, Math.Max(area + AltoPie + 4, mAlto - AltoCab - 5))
                        gx = g.Rect.Right + 4
                    End If
                Next
            Next
            If mBarra IsNot Nothing Then
                Dim bx As Integer = Width - 4
                For Each it In mBarra.Items
                    If Not Poner(it, it.Visible) Then Continue For
                    Dim sz As Size = it.Medida(AltoCab)
                    bx -= sz.Width
                    it.Ctl.SetBounds(bx, 2, sz.Width, AltoCab - 3)
                Next
            End If
            ResumeLayout(False)
            Invalidate()
        End Sub

        ' Pone el control del elemento en la cinta y le da su visibilidad; True si se ve.
        Private Function Poner(it As RibbonItem, ver As Boolean) As Boolean
            If it.Ctl Is Nothing Then Return False
            If it.Ctl.Parent IsNot Me Then
                it.Ctl.BackColor = BackColor
                Controls.Add(it.Ctl)
            End If
            it.Ctl.Visible = ver
            Return ver
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim gr As Graphics = e.Graphics
            Dim letra As Color = If(Enabled, Color.FromArgb(21, 66, 139), SystemColors.GrayText)
            Dim centro As TextFormatFlags = TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter
            Using cab As New SolidBrush(Color.FromArgb(200, 218, 240)), fondo As New SolidBrush(BackColor), borde As New Pen(Color.FromArgb(150, 178, 212))
                gr.FillRectangle(cab, 0, 0, Width, AltoCab)
                gr.DrawLine(borde, 0, AltoCab, Width, AltoCab)
                For Each t In Tabs
                    If Not t.Visible Then Continue For
                    If t Is mSel AndAlso Not mMin Then
                        gr.FillRectangle(fondo, t.Rect.X, t.Rect.Y, t.Rect.Width, t.Rect.Height + 1)
                        gr.DrawLines(borde, {New Point(t.Rect.X, AltoCab), New Point(t.Rect.X, t.Rect.Y), New Point(t.Rect.Right, t.Rect.Y), New Point(t.Rect.Right, AltoCab)})
                    End If
                    TextRenderer.DrawText(gr, t.Text, Font, t.Rect, letra, centro)
                Next
                If mMin OrElse mSel Is Nothing Then Return
                For Each g In mSel.Groups
                    If Not g.Visible Then Continue For
                    gr.DrawRectangle(borde, g.Rect)
                    TextRenderer.DrawText(gr, g.Text, Font, New Rectangle(g.Rect.X, g.Rect.Bottom - AltoPie, g.Rect.Width, AltoPie), letra, centro)
                Next
            End Using
        End Sub

        Private Function Cabecera(p As Point) As RibbonTab
            For Each t In Tabs
                If t.Visible AndAlso t.Rect.Contains(p) Then Return t
            Next
            Return Nothing
        End Function

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Dim t = Cabecera(e.Location)
            If t Is Nothing Then Return
            mSel = t
            Acomodar()
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(e As MouseEventArgs)
            MyBase.OnMouseDoubleClick(e)
            If Cabecera(e.Location) IsNot Nothing Then Minimized = Not Minimized
        End Sub

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            If Not mMin AndAlso Height > AltoCab + 1 Then mAlto = Height
            Acomodar()
        End Sub

        ' Los controles de los elementos los acomoda la cinta; el escalado de la forma no los mueve.
        Protected Overrides ReadOnly Property ScaleChildren As Boolean
            Get
                Return False
            End Get
        End Property

        Protected Overrides Sub OnEnabledChanged(e As EventArgs)
            MyBase.OnEnabledChanged(e)
            Invalidate()
        End Sub

        ' Los atajos (ShortcutKeys) se toman al nivel de las teclas de comando, antes que el KeyDown
        ' de la forma, y consumen la tecla: un filtro de mensajes ve cada tecla que llega a la forma o
        ' a sus hijas MDI. Primero los de la pestaña elegida.
        Protected Overrides Sub OnParentChanged(e As EventArgs)
            MyBase.OnParentChanged(e)
            mForma = FindForm()
            If mForma IsNot Nothing Then Application.AddMessageFilter(Me) Else Application.RemoveMessageFilter(Me)
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            Application.RemoveMessageFilter(Me)
            MyBase.Dispose(disposing)
        End Sub

        Private Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
            Const WM_KEYDOWN As Integer = &H100, WM_SYSKEYDOWN As Integer = &H104
            If (m.Msg <> WM_KEYDOWN AndAlso m.Msg <> WM_SYSKEYDOWN) OrElse mForma Is Nothing OrElse Not Enabled Then Return False
            Dim c As Control = Control.FromChildHandle(m.HWnd)
            Dim f As Form = If(c Is Nothing, Nothing, c.FindForm())
            If f Is Nothing OrElse (f IsNot mForma AndAlso f.MdiParent IsNot mForma) Then Return False
            Dim k As Keys = CType(m.WParam.ToInt32 And Keys.KeyCode, Keys) Or Control.ModifierKeys
            Dim b As RibbonButton = Atajo(mSel, k)
            For Each t In Tabs
                If b Is Nothing Then b = Atajo(t, k)
            Next
            If b Is Nothing Then Return False
            b.OnClick()
            Return True
        End Function

        Private Function Atajo(t As RibbonTab, k As Keys) As RibbonButton
            If t Is Nothing OrElse Not (t.Visible AndAlso t.Enabled) Then Return Nothing
            For Each g In t.Groups
                If Not (g.Visible AndAlso g.Enabled) Then Continue For
                For Each it In g.Items
                    Dim b = TryCast(it, RibbonButton)
                    If b IsNot Nothing AndAlso b.ShortcutKeys <> Keys.None AndAlso b.ShortcutKeys = k AndAlso b.Visible AndAlso b.Enabled Then Return b
                Next
            Next
            Return Nothing
        End Function

    End Class

End Namespace
