' Stand-in for the DevExpress XtraTabControl/XtraTabPage the main form uses, written on
' System.Windows.Forms: pages are panels, only the selected page shows, and a plain tab header
' is drawn unless ShowTabHeader is False. Also DevExpress.XtraEditors.Controls.BorderStyles.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls

Namespace DevExpress.XtraEditors.Controls

    Public Enum BorderStyles
        [Default]
        NoBorder
        Simple
    End Enum

End Namespace

Namespace DevExpress.XtraTab

    ''' <summary>Appearance of a page's client area.</summary>
    Public Class PageAppearance
        Public ReadOnly Property PageClient As New AppearanceObject
    End Class

    Public Class XtraTabPage
        Inherits Panel

        Public ReadOnly Property Appearance As New PageAppearance

        Public Sub New()
            AddHandler Appearance.PageClient.Changed, Sub() TabControl?.ApplyPageLook(Me)
        End Sub

        Friend ReadOnly Property TabControl As XtraTabControl
            Get
                Return TryCast(Parent, XtraTabControl)
            End Get
        End Property

        <Browsable(True)>
        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(value As String)
                MyBase.Text = value
                TabControl?.Invalidate()
            End Set
        End Property
    End Class

    Public Class XtraTabPageCollection
        Inherits Collection(Of XtraTabPage)

        Private ReadOnly _owner As XtraTabControl

        Friend Sub New(owner As XtraTabControl)
            _owner = owner
        End Sub

        Public Sub AddRange(pages As XtraTabPage())
            For Each p In pages
                Add(p)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As XtraTabPage)
            MyBase.InsertItem(index, item)
            _owner.PageAdded(item)
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Dim p = Me(index)
            MyBase.RemoveItem(index)
            _owner.PageRemoved(p)
        End Sub

        Protected Overrides Sub ClearItems()
            Dim pages = Me.ToArray()
            MyBase.ClearItems()
            For Each p In pages
                _owner.PageRemoved(p)
            Next
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As XtraTabPage)
            RemoveItem(index)
            InsertItem(index, item)
        End Sub
    End Class

    Public Class XtraTabControl
        Inherits Control
        Implements ISupportInitialize

        Private _selected As XtraTabPage
        Private _showHeader As DefaultBoolean = DefaultBoolean.Default
        Private _border As BorderStyles = BorderStyles.Default
        Private _borderPage As BorderStyles = BorderStyles.Default

        Public ReadOnly Property TabPages As XtraTabPageCollection
        Public ReadOnly Property Appearance As New AppearanceObject
        Public ReadOnly Property AppearancePage As New PageAppearance
        Public ReadOnly Property LookAndFeel As New Global.DevExpress.LookAndFeel.UserLookAndFeel

        Public Sub New()
            TabPages = New XtraTabPageCollection(Me)
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint, True)
            AddHandler Appearance.Changed, Sub() ApplyLook()
            AddHandler AppearancePage.PageClient.Changed, Sub() ApplyLook()
        End Sub

        Public Property SelectedTabPage As XtraTabPage
            Get
                Return _selected
            End Get
            Set(value As XtraTabPage)
                _selected = value ' may be set before the page is added (designer order)
                For Each p In TabPages
                    p.Visible = p Is value
                Next
                Invalidate()
            End Set
        End Property

        Public Property ShowTabHeader As DefaultBoolean
            Get
                Return _showHeader
            End Get
            Set(value As DefaultBoolean)
                _showHeader = value
                PerformLayout()
                Invalidate()
            End Set
        End Property

        Public Shadows Property BorderStyle As BorderStyles
            Get
                Return _border
            End Get
            Set(value As BorderStyles)
                _border = value
                PerformLayout()
                Invalidate()
            End Set
        End Property

        Public Property BorderStylePage As BorderStyles
            Get
                Return _borderPage
            End Get
            Set(value As BorderStyles)
                _borderPage = value
                ApplyLook()
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            ApplyLook()
            PerformLayout()
        End Sub

        Friend Sub PageAdded(p As XtraTabPage)
            Controls.Add(p)
            ApplyPageLook(p)
            If _selected Is Nothing Then _selected = p
            p.Visible = p Is _selected
            PerformLayout()
            Invalidate()
        End Sub

        Friend Sub PageRemoved(p As XtraTabPage)
            Controls.Remove(p)
            If p Is _selected Then SelectedTabPage = If(TabPages.Count > 0, TabPages(0), Nothing)
            Invalidate()
        End Sub

        Private Sub ApplyLook()
            If Not Appearance.BackColor.IsEmpty Then BackColor = Appearance.BackColor
            For Each p In TabPages
                ApplyPageLook(p)
            Next
            Invalidate()
        End Sub

        Friend Sub ApplyPageLook(p As XtraTabPage)
            Dim c = p.Appearance.PageClient.BackColor
            If c.IsEmpty Then c = AppearancePage.PageClient.BackColor
            If c.IsEmpty Then c = BackColor
            p.BackColor = c
            p.BorderStyle = If(_borderPage = BorderStyles.NoBorder, System.Windows.Forms.BorderStyle.None, System.Windows.Forms.BorderStyle.FixedSingle)
        End Sub

        Private ReadOnly Property HeaderHeight As Integer
            Get
                Return If(_showHeader = DefaultBoolean.False, 0, Font.Height + 10)
            End Get
        End Property

        Private ReadOnly Property BorderWidth As Integer
            Get
                Return If(_border = BorderStyles.NoBorder, 0, 1)
            End Get
        End Property

        Private Function TabRects() As List(Of Rectangle)
            Dim rects As New List(Of Rectangle)
            Dim x = BorderWidth
            Using g = CreateGraphics()
                For Each p In TabPages
                    Dim w = CInt(g.MeasureString(p.Text, Font).Width) + 16
                    rects.Add(New Rectangle(x, BorderWidth, w, HeaderHeight))
                    x += w
                Next
            End Using
            Return rects
        End Function

        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            Dim b = BorderWidth
            Dim r As New Rectangle(b, b + HeaderHeight, Math.Max(0, Width - 2 * b), Math.Max(0, Height - 2 * b - HeaderHeight))
            For Each p In TabPages
                p.Bounds = r
            Next
        End Sub

        Protected Overrides Sub OnFontChanged(e As EventArgs)
            MyBase.OnFontChanged(e)
            PerformLayout()
        End Sub

        Protected Overrides Sub OnBackColorChanged(e As EventArgs)
            MyBase.OnBackColorChanged(e)
            For Each p In TabPages
                ApplyPageLook(p)
            Next
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If HeaderHeight > 0 Then
                Dim rects = TabRects()
                For i = 0 To TabPages.Count - 1
                    Dim p = TabPages(i)
                    Using br As New SolidBrush(If(p Is _selected, p.BackColor, SystemColors.ControlLight))
                        e.Graphics.FillRectangle(br, rects(i))
                    End Using
                    e.Graphics.DrawRectangle(SystemPens.ControlDark, rects(i).X, rects(i).Y, rects(i).Width - 1, rects(i).Height - 1)
                    TextRenderer.DrawText(e.Graphics, p.Text, Font, rects(i), ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
                Next
            End If
            If BorderWidth > 0 Then e.Graphics.DrawRectangle(SystemPens.ControlDark, 0, 0, Width - 1, Height - 1)
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If HeaderHeight = 0 Then Return
            Dim rects = TabRects()
            For i = 0 To rects.Count - 1
                If rects(i).Contains(e.Location) Then SelectedTabPage = TabPages(i)
            Next
        End Sub
    End Class

End Namespace
