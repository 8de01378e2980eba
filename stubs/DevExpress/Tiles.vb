' Stand-in for the DevExpress TileControl, TileGroup, TileItem and TileItemElement the main form
' uses, written on System.Windows.Forms: the control lays out the items of its groups as
' owner-drawn tiles, scrolls when they overflow, redraws when items change and raises ItemClick
' when a tile is clicked or TileItem.PerformItemClick is called.
Imports System.Collections.ObjectModel
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.Utils

Namespace DevExpress.XtraEditors

    Public Enum TileItemSize
        [Default]
        Small
        Medium
        Wide
        Large
    End Enum

    Public Enum TileItemContentAlignment
        [Default]
        TopLeft
        TopCenter
        TopRight
        MiddleLeft
        MiddleCenter
        MiddleRight
        BottomLeft
        BottomCenter
        BottomRight
    End Enum

    Public Class TileItemEventArgs
        Inherits EventArgs

        Public ReadOnly Property Item As TileItem

        Public Sub New(item As TileItem)
            Me.Item = item
        End Sub
    End Class

    Public Delegate Sub TileItemClickEventHandler(sender As Object, e As TileItemEventArgs)

    Public Class TileItemAppearances
        Public ReadOnly Property Normal As New AppearanceObject
    End Class

    ''' <summary>A text shown on a tile at its alignment.</summary>
    Public Class TileItemElement
        Friend Owner As TileItem
        Private _text As String = ""
        Private _align As TileItemContentAlignment

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = If(value, "")
                Owner?.OnChanged(False)
            End Set
        End Property

        Public Property TextAlignment As TileItemContentAlignment
            Get
                Return _align
            End Get
            Set(value As TileItemContentAlignment)
                _align = value
                Owner?.OnChanged(False)
            End Set
        End Property
    End Class

    ''' <summary>A list that tells its owner when it changes.</summary>
    Public MustInherit Class OwnedCollection(Of T)
        Inherits Collection(Of T)

        Protected MustOverride Sub Attach(item As T, attached As Boolean)

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            Attach(item, True)
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As T)
            Attach(Me(index), False)
            MyBase.SetItem(index, item)
            Attach(item, True)
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Dim old = Me(index)
            MyBase.RemoveItem(index)
            Attach(old, False)
        End Sub

        Protected Overrides Sub ClearItems()
            Dim old = Me.ToArray()
            MyBase.ClearItems()
            For Each o In old
                Attach(o, False)
            Next
        End Sub
    End Class

    Public Class TileItemElementCollection
        Inherits OwnedCollection(Of TileItemElement)

        Private ReadOnly _owner As TileItem

        Friend Sub New(owner As TileItem)
            _owner = owner
        End Sub

        Protected Overrides Sub Attach(item As TileItemElement, attached As Boolean)
            item.Owner = If(attached, _owner, Nothing)
            _owner.OnChanged(False)
        End Sub
    End Class

    Public Class TileItem
        Friend Group As TileGroup
        Private _checked As Boolean
        Private _size As TileItemSize

        Public ReadOnly Property Elements As TileItemElementCollection
        Public ReadOnly Property AppearanceItem As New TileItemAppearances
        Public Property Tag As Object

        Public Sub New()
            Elements = New TileItemElementCollection(Me)
            AddHandler AppearanceItem.Normal.Changed, Sub() OnChanged(False)
        End Sub

        ''' <summary>The first element's text.</summary>
        Public Property Text As String
            Get
                Return If(Elements.Count > 0, Elements(0).Text, "")
            End Get
            Set(value As String)
                If Elements.Count = 0 Then Elements.Add(New TileItemElement())
                Elements(0).Text = value
            End Set
        End Property

        Public Property Checked As Boolean
            Get
                Return _checked
            End Get
            Set(value As Boolean)
                _checked = value
                OnChanged(False)
            End Set
        End Property

        Public Property ItemSize As TileItemSize
            Get
                Return _size
            End Get
            Set(value As TileItemSize)
                _size = value
                OnChanged(True)
            End Set
        End Property

        ''' <summary>Raises the owning control's ItemClick for this tile.</summary>
        Public Sub PerformItemClick()
            Group?.Control?.RaiseItemClick(Me)
        End Sub

        Friend Sub OnChanged(relayout As Boolean)
            Group?.Control?.TilesChanged(relayout)
        End Sub
    End Class

    Public Class TileItemCollection
        Inherits OwnedCollection(Of TileItem)

        Private ReadOnly _owner As TileGroup

        Friend Sub New(owner As TileGroup)
            _owner = owner
        End Sub

        Protected Overrides Sub Attach(item As TileItem, attached As Boolean)
            item.Group = If(attached, _owner, Nothing)
            _owner.Control?.TilesChanged(True)
        End Sub
    End Class

    Public Class TileGroup
        Friend Control As TileControl

        Public Property Name As String
        Public Property Text As String
        Public ReadOnly Property Items As TileItemCollection

        Public Sub New()
            Items = New TileItemCollection(Me)
        End Sub
    End Class

    Public Class TileGroupCollection
        Inherits OwnedCollection(Of TileGroup)

        Private ReadOnly _owner As TileControl

        Friend Sub New(owner As TileControl)
            _owner = owner
        End Sub

        Protected Overrides Sub Attach(item As TileGroup, attached As Boolean)
            item.Control = If(attached, _owner, Nothing)
            _owner.TilesChanged(True)
        End Sub
    End Class

    Public Class TileControl
        Inherits ScrollableControl

        Private Const Unit As Integer = 120  ' side of a medium tile
        Private Const Gap As Integer = 8     ' space between tiles
        Private ReadOnly _rects As New Dictionary(Of TileItem, Rectangle)
        Private _hAlign As HorzAlignment
        Private _vAlign As VertAlignment
        Private _itemPadding As New Padding(8)

        Public Event ItemClick As TileItemClickEventHandler

        Public ReadOnly Property Groups As TileGroupCollection
        Public ReadOnly Property AppearanceItem As New TileItemAppearances
        Public Property AllowDrag As Boolean
        Public Property AllowDragTilesBetweenGroups As Boolean
        Public Property AllowSelectedItem As Boolean
        Public Property MaxId As Integer

        Public Sub New()
            Groups = New TileGroupCollection(Me)
            AutoScroll = True
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
            AddHandler AppearanceItem.Normal.Changed, Sub() Invalidate()
        End Sub

        Public Property HorizontalContentAlignment As HorzAlignment
            Get
                Return _hAlign
            End Get
            Set(value As HorzAlignment)
                _hAlign = value
                TilesChanged(True)
            End Set
        End Property

        Public Property VerticalContentAlignment As VertAlignment
            Get
                Return _vAlign
            End Get
            Set(value As VertAlignment)
                _vAlign = value
                TilesChanged(True)
            End Set
        End Property

        Public Property ItemPadding As Padding
            Get
                Return _itemPadding
            End Get
            Set(value As Padding)
                _itemPadding = value
                Invalidate()
            End Set
        End Property

        Public Overrides Sub Refresh()
            LayoutTiles()
            MyBase.Refresh()
        End Sub

        Friend Sub TilesChanged(relayout As Boolean)
            If relayout Then LayoutTiles()
            Invalidate()
        End Sub

        Friend Sub RaiseItemClick(item As TileItem)
            RaiseEvent ItemClick(Me, New TileItemEventArgs(item))
        End Sub

        Private Shared Function TileSize(s As TileItemSize) As Size
            Select Case s
                Case TileItemSize.Small : Return New Size((Unit - Gap) \ 2, (Unit - Gap) \ 2)
                Case TileItemSize.Medium : Return New Size(Unit, Unit)
                Case TileItemSize.Large : Return New Size(2 * Unit + Gap, 2 * Unit + Gap)
                Case Else : Return New Size(2 * Unit + Gap, Unit) ' Wide, the default
            End Select
        End Function

        ''' <summary>Places the tiles in rows, left to right, wrapping at the width; each group
        ''' starts a new row.</summary>
        Private Sub LayoutTiles()
            _rects.Clear()
            Dim left = Padding.Left, top = Padding.Top
            Dim avail = Math.Max(Unit, ClientSize.Width - Padding.Horizontal)
            Dim rows As New List(Of List(Of TileItem))
            Dim y = top, rowH = 0, x = left
            For Each g In Groups
                If rows.Count > 0 AndAlso rows(rows.Count - 1).Count > 0 Then
                    y += rowH + 2 * Gap : x = left : rowH = 0
                End If
                rows.Add(New List(Of TileItem))
                For Each it In g.Items
                    Dim sz = TileSize(it.ItemSize)
                    If x > left AndAlso x + sz.Width > left + avail Then
                        y += rowH + Gap : x = left : rowH = 0
                        rows.Add(New List(Of TileItem))
                    End If
                    _rects(it) = New Rectangle(New Point(x, y), sz)
                    rows(rows.Count - 1).Add(it)
                    x += sz.Width + Gap
                    rowH = Math.Max(rowH, sz.Height)
                Next
            Next
            Dim bottom = y + rowH
            ' Alignment: shift each row across, and the whole block down.
            Dim dy = 0
            Dim freeH = ClientSize.Height - Padding.Vertical - (bottom - top)
            If freeH > 0 AndAlso _vAlign = VertAlignment.Center Then dy = freeH \ 2
            If freeH > 0 AndAlso _vAlign = VertAlignment.Bottom Then dy = freeH
            For Each row In rows
                If row.Count = 0 Then Continue For
                Dim last = _rects(row(row.Count - 1))
                Dim free = left + avail - last.Right
                Dim dx = If(_hAlign = HorzAlignment.Center, free \ 2, If(_hAlign = HorzAlignment.Far, free, 0))
                For Each it In row
                    Dim r = _rects(it)
                    r.Offset(Math.Max(0, dx), dy)
                    _rects(it) = r
                Next
            Next
            AutoScrollMinSize = New Size(0, If(_rects.Count = 0, 0, bottom + Padding.Bottom))
        End Sub

        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            LayoutTiles()
        End Sub

        Private Shared Function Flags(a As TileItemContentAlignment) As TextFormatFlags
            Dim f = TextFormatFlags.WordBreak Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix
            Select Case a
                Case TileItemContentAlignment.TopCenter : f = f Or TextFormatFlags.HorizontalCenter
                Case TileItemContentAlignment.TopRight : f = f Or TextFormatFlags.Right
                Case TileItemContentAlignment.MiddleLeft : f = f Or TextFormatFlags.VerticalCenter
                Case TileItemContentAlignment.MiddleCenter : f = f Or TextFormatFlags.VerticalCenter Or TextFormatFlags.HorizontalCenter
                Case TileItemContentAlignment.MiddleRight : f = f Or TextFormatFlags.VerticalCenter Or TextFormatFlags.Right
                Case TileItemContentAlignment.BottomLeft : f = f Or TextFormatFlags.Bottom
                Case TileItemContentAlignment.BottomCenter : f = f Or TextFormatFlags.Bottom Or TextFormatFlags.HorizontalCenter
                Case TileItemContentAlignment.BottomRight : f = f Or TextFormatFlags.Bottom Or TextFormatFlags.Right
            End Select
            Return f
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g = e.Graphics
            Dim normal = AppearanceItem.Normal
            For Each kv In _rects
                Dim it = kv.Key, ap = it.AppearanceItem.Normal
                Dim r = kv.Value
                r.Offset(AutoScrollPosition)
                If Not r.IntersectsWith(e.ClipRectangle) Then Continue For
                Dim back = If(Not ap.BackColor.IsEmpty, ap.BackColor, If(Not normal.BackColor.IsEmpty, normal.BackColor, Color.SteelBlue))
                Dim fore = If(Not ap.ForeColor.IsEmpty, ap.ForeColor, If(Not normal.ForeColor.IsEmpty, normal.ForeColor, Color.White))
                Dim font = If(ap.Font, If(normal.Font, Me.Font))
                Using br As New SolidBrush(back)
                    g.FillRectangle(br, r)
                End Using
                Dim inner = New Rectangle(r.Left + _itemPadding.Left, r.Top + _itemPadding.Top,
                                          r.Width - _itemPadding.Horizontal, r.Height - _itemPadding.Vertical)
                For Each el In it.Elements
                    TextRenderer.DrawText(g, el.Text, font, inner, fore, Flags(el.TextAlignment))
                Next
                If it.Checked Then
                    ' Checked: a frame and a corner mark.
                    Using pen As New Pen(fore, 3)
                        g.DrawRectangle(pen, r.X + 1, r.Y + 1, r.Width - 3, r.Height - 3)
                    End Using
                    Using br As New SolidBrush(fore)
                        g.FillPolygon(br, {New Point(r.Right - 22, r.Top), New Point(r.Right, r.Top), New Point(r.Right, r.Top + 22)})
                    End Using
                End If
            Next
        End Sub

        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            If e.Button <> MouseButtons.Left Then Return
            Dim p = New Point(e.X - AutoScrollPosition.X, e.Y - AutoScrollPosition.Y)
            For Each kv In _rects
                If kv.Value.Contains(p) Then
                    RaiseItemClick(kv.Key)
                    Return
                End If
            Next
        End Sub
    End Class

End Namespace
