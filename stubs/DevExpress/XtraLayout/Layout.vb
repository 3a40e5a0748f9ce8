' Stand-in for DevExpress.XtraLayout: a layout control that places its controls in the
' rectangles of its layout items (designed positions, stretched to the control's size with
' fixed-size rows and columns kept), the root group and the items' visibility and spacing.

Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraLayout.Utils

Namespace DevExpress.XtraLayout.Utils

    Public Enum LayoutVisibility
        Always = 0
        Never
        OnlyInCustomization
        OnlyInRuntime
    End Enum

    ''' <summary>Space around an item's control: left, right, top, bottom.</summary>
    Public Structure Padding
        Public Sub New(left As Integer, right As Integer, top As Integer, bottom As Integer)
            Me.Left = left
            Me.Right = right
            Me.Top = top
            Me.Bottom = bottom
        End Sub
        Public Sub New(all As Integer)
            Me.New(all, all, all, all)
        End Sub
        Public Property Left As Integer
        Public Property Right As Integer
        Public Property Top As Integer
        Public Property Bottom As Integer
    End Structure

End Namespace

Namespace DevExpress.XtraLayout

    Public Enum SizeConstraintsType
        [Default] = 0
        SupportHorzAlignment
        Custom
    End Enum

    Public Class LayoutOptionsPrint
        Public ReadOnly Property AppearanceGroupCaption As New AppearanceObject()
        Public ReadOnly Property AppearanceItemCaption As New AppearanceObject()
    End Class

    ''' <summary>An element of a layout: a rectangle in the designed layout.</summary>
    <DesignTimeVisible(False), ToolboxItem(False)>
    Public MustInherit Class BaseLayoutItem
        Inherits Component
        Implements ISupportInitialize

        Private _visibility As LayoutVisibility = LayoutVisibility.Always
        Friend Owner As LayoutControl

        Public Property Name As String = ""
        Public Property Text As String = ""
        Public Property TextVisible As Boolean = True
        Public Property TextSize As Size
        Public Property Location As Point
        Public Property Size As Size
        Public Property Spacing As Padding
        Public Property Padding As Padding

        Public Property Visibility As LayoutVisibility
            Get
                Return _visibility
            End Get
            Set(value As LayoutVisibility)
                _visibility = value
                Owner?.PerformItemLayout()
            End Set
        End Property

        Friend ReadOnly Property Shown As Boolean
            Get
                Return _visibility = LayoutVisibility.Always OrElse _visibility = LayoutVisibility.OnlyInRuntime
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Owner?.PerformItemLayout()
        End Sub
    End Class

    ''' <summary>An item that holds one control.</summary>
    Public Class LayoutControlItem
        Inherits BaseLayoutItem

        Public Property Control As Control
        ''' <summary>The largest size; 0 in a dimension means no limit.</summary>
        Public Property MaxSize As Size
        Public Property MinSize As Size
        ''' <summary>
        ''' This stub never reads SizeConstraintsType, so MinSize and MaxSize act whatever its
        ''' value. In XtraLayout they take effect only when it is Custom.
        ''' </summary>
        Public Property SizeConstraintsType As SizeConstraintsType = SizeConstraintsType.Default
    End Class

    Public Class LayoutGroupItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of BaseLayoutItem)
        Public Sub AddRange(items As BaseLayoutItem())
            For Each i As BaseLayoutItem In items
                Add(i)
            Next
        End Sub
    End Class

    ''' <summary>A group of items; the root group spans the whole layout.</summary>
    Public Class LayoutControlGroup
        Inherits BaseLayoutItem

        Public ReadOnly Property Items As New LayoutGroupItemCollection()
        ''' <summary>
        ''' Group borders, captions and indents are neither drawn nor given space here, whatever
        ''' these properties say. XtraLayout draws a bordered, captioned group when
        ''' GroupBordersVisible is True.
        ''' </summary>
        Public Property GroupBordersVisible As Boolean = True
        Public Property EnableIndentsWithoutBorders As DefaultBoolean = DefaultBoolean.Default
    End Class

    ''' <summary>A panel that places its controls where its layout items say.</summary>
    Public Class LayoutControl
        Inherits Panel
        Implements ISupportInitialize

        Private _root As LayoutControlGroup
        Private _initCount As Integer

        ''' <summary>
        ''' Print appearances are only stored, because this stub has no printing.
        ''' </summary>
        Public ReadOnly Property OptionsPrint As New LayoutOptionsPrint()

        Public Property Root As LayoutControlGroup
            Get
                Return _root
            End Get
            Set(value As LayoutControlGroup)
                _root = value
                If value IsNot Nothing Then value.Owner = Me
                PerformItemLayout()
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initCount += 1
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If _initCount > 0 Then _initCount -= 1
            PerformItemLayout()
        End Sub

        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            PerformItemLayout()
        End Sub

        Private Function AllItems() As List(Of LayoutControlItem)
            Dim list As New List(Of LayoutControlItem)()
            If _root IsNot Nothing Then Collect(_root, list)
            Return list
        End Function

        Private Sub Collect(g As LayoutControlGroup, list As List(Of LayoutControlItem))
            For Each it As BaseLayoutItem In g.Items
                it.Owner = Me
                If TypeOf it Is LayoutControlItem Then list.Add(DirectCast(it, LayoutControlItem))
                If TypeOf it Is LayoutControlGroup Then Collect(DirectCast(it, LayoutControlGroup), list)
            Next
        End Sub

        ''' <summary>
        ''' Places each item's control. The designed layout is cut into rows and columns at the item
        ''' edges; rows and columns held by an item of fixed size keep their size, the others share
        ''' what is left in proportion.
        ''' </summary>
        Friend Sub PerformItemLayout()
            If _initCount > 0 OrElse _root Is Nothing Then Return
            Dim all As List(Of LayoutControlItem) = AllItems()
            For Each it As LayoutControlItem In all
                If Not it.Shown AndAlso it.Control IsNot Nothing Then it.Control.Visible = False
            Next
            Dim rects As Dictionary(Of LayoutControlItem, Rectangle) = EffectiveRects(all)
            Dim items As List(Of LayoutControlItem) = rects.Keys.ToList()
            If items.Count = 0 Then Return
            Dim xs As Dictionary(Of Integer, Integer) = MapEdges(items, rects, True, ClientSize.Width)
            Dim ys As Dictionary(Of Integer, Integer) = MapEdges(items, rects, False, ClientSize.Height)
            For Each it As LayoutControlItem In items
                If it.Control Is Nothing Then Continue For
                Dim rc As Rectangle = rects(it)
                Dim l As Integer = xs(rc.Left), r As Integer = xs(rc.Right)
                Dim t As Integer = ys(rc.Top), b As Integer = ys(rc.Bottom)
                ' The caption width is kept free on the left, but the item's Text is never painted
                ' there. XtraLayout draws the item's label in that space.
                Dim textW As Integer = If(it.TextVisible, it.TextSize.Width, 0)
                Dim bounds As New Rectangle(l + it.Spacing.Left + it.Padding.Left + textW, t + it.Spacing.Top + it.Padding.Top,
                                            Math.Max(0, r - l - it.Spacing.Left - it.Spacing.Right - it.Padding.Left - it.Padding.Right - textW),
                                            Math.Max(0, b - t - it.Spacing.Top - it.Spacing.Bottom - it.Padding.Top - it.Padding.Bottom))
                If it.Control.Parent IsNot Me Then Controls.Add(it.Control)
                it.Control.Dock = DockStyle.None
                it.Control.Bounds = bounds
                it.Control.Visible = True
            Next
        End Sub

        ''' <summary>
        ''' The designed rectangles of the shown items. The space of hidden items (hidden neighbours
        ''' joined first) goes to the shown items that line one whole side of it: above, below, left
        ''' or right, in that order.
        ''' </summary>
        Private Shared Function EffectiveRects(all As List(Of LayoutControlItem)) As Dictionary(Of LayoutControlItem, Rectangle)
            Dim rects As New Dictionary(Of LayoutControlItem, Rectangle)()
            Dim hidden As New List(Of Rectangle)()
            For Each it As LayoutControlItem In all
                Dim r As New Rectangle(it.Location, it.Size)
                If it.Shown Then rects(it) = r Else hidden.Add(r)
            Next
            Dim merged As Boolean = True
            While merged
                merged = False
                For i As Integer = 0 To hidden.Count - 1
                    For j As Integer = i + 1 To hidden.Count - 1
                        Dim a As Rectangle = hidden(i), b As Rectangle = hidden(j)
                        If (a.Left = b.Left AndAlso a.Width = b.Width AndAlso (a.Bottom = b.Top OrElse b.Bottom = a.Top)) OrElse
                           (a.Top = b.Top AndAlso a.Height = b.Height AndAlso (a.Right = b.Left OrElse b.Right = a.Left)) Then
                            hidden(i) = Rectangle.Union(a, b)
                            hidden.RemoveAt(j)
                            merged = True
                            Exit For
                        End If
                    Next
                    If merged Then Exit For
                Next
            End While
            For Each hiddenRect As Rectangle In hidden
                Dim h As Rectangle = hiddenRect
                Dim sides As New List(Of Func(Of Rectangle, Boolean)) From {
                    Function(r) r.Bottom = h.Top AndAlso r.Left >= h.Left AndAlso r.Right <= h.Right,
                    Function(r) r.Top = h.Bottom AndAlso r.Left >= h.Left AndAlso r.Right <= h.Right,
                    Function(r) r.Right = h.Left AndAlso r.Top >= h.Top AndAlso r.Bottom <= h.Bottom,
                    Function(r) r.Left = h.Right AndAlso r.Top >= h.Top AndAlso r.Bottom <= h.Bottom}
                For k As Integer = 0 To 3
                    Dim side As Func(Of Rectangle, Boolean) = sides(k)
                    Dim found As List(Of LayoutControlItem) = rects.Keys.Where(Function(it) side(rects(it))).ToList()
                    Dim horizontalSide As Boolean = k < 2
                    Dim covered As Integer = found.Sum(Function(it) If(horizontalSide, rects(it).Width, rects(it).Height))
                    If found.Count = 0 OrElse covered <> If(k < 2, h.Width, h.Height) Then Continue For
                    For Each it As LayoutControlItem In found
                        Dim r As Rectangle = rects(it)
                        Select Case k
                            Case 0 : r.Height = h.Bottom - r.Top
                            Case 1 : r = Rectangle.FromLTRB(r.Left, h.Top, r.Right, r.Bottom)
                            Case 2 : r.Width = h.Right - r.Left
                            Case 3 : r = Rectangle.FromLTRB(h.Left, r.Top, r.Right, r.Bottom)
                        End Select
                        rects(it) = r
                    Next
                    Exit For
                Next
            Next
            Return rects
        End Function

        Private Function MapEdges(items As List(Of LayoutControlItem), rects As Dictionary(Of LayoutControlItem, Rectangle), horizontal As Boolean, total As Integer) As Dictionary(Of Integer, Integer)
            Dim edges As New SortedSet(Of Integer)()
            For Each it As LayoutControlItem In items
                Dim rc As Rectangle = rects(it)
                edges.Add(If(horizontal, rc.Left, rc.Top))
                edges.Add(If(horizontal, rc.Right, rc.Bottom))
            Next
            Dim e As List(Of Integer) = edges.ToList()
            Dim fixedSeg(e.Count - 1) As Boolean
            For Each it As LayoutControlItem In items
                Dim a As Integer = If(horizontal, rects(it).Left, rects(it).Top)
                Dim len As Integer = If(horizontal, rects(it).Width, rects(it).Height)
                Dim mn As Integer = If(horizontal, it.MinSize.Width, it.MinSize.Height)
                Dim mx As Integer = If(horizontal, it.MaxSize.Width, it.MaxSize.Height)
                If mx > 0 AndAlso mx <= mn Then
                    Dim i As Integer = e.IndexOf(a)
                    Dim j As Integer = e.IndexOf(a + len)
                    For k As Integer = i To j - 1
                        fixedSeg(k) = True
                    Next
                End If
            Next
            Dim designed As Integer = e(e.Count - 1) - e(0)
            Dim fixedTotal As Integer = 0, freeTotal As Integer = 0
            For k As Integer = 0 To e.Count - 2
                If fixedSeg(k) Then fixedTotal += e(k + 1) - e(k) Else freeTotal += e(k + 1) - e(k)
            Next
            Dim room As Integer = Math.Max(0, total - fixedTotal)
            Dim map As New Dictionary(Of Integer, Integer)()
            Dim pos As Double = 0
            map(e(0)) = 0
            For k As Integer = 0 To e.Count - 2
                Dim seg As Integer = e(k + 1) - e(k)
                If fixedSeg(k) OrElse freeTotal = 0 Then
                    pos += seg
                Else
                    pos += seg * CDbl(room) / freeTotal
                End If
                map(e(k + 1)) = CInt(Math.Round(pos))
            Next
            Return map
        End Function
    End Class

End Namespace
