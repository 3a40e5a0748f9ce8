' Stand-in for Northwoods GoDiagram (Northwoods.Go): GoObject, the base of everything drawn in a diagram, and GoGroup.

Namespace Northwoods.Go

    ''' <summary>
    ''' A diagram object with bounds in document coordinates, a parent group, a layer, flags for
    ''' what the user may do with it, and the hooks the views and tools call.
    ''' </summary>
    <Serializable()> Public Class GoObject

        ' Spots: points on an object's bounds, also used as text alignments and resize handle ids.
        Public Const NoSpot As Integer = 0
        Public Const Middle As Integer = 1
        Public Const MiddleCenter As Integer = 1
        Public Const TopLeft As Integer = 2
        Public Const TopRight As Integer = 4
        Public Const BottomRight As Integer = 8
        Public Const BottomLeft As Integer = 16
        Public Const MiddleTop As Integer = 32
        Public Const TopCenter As Integer = 32
        Public Const MiddleRight As Integer = 64
        Public Const RightCenter As Integer = 64
        Public Const MiddleBottom As Integer = 128
        Public Const BottomCenter As Integer = 128
        Public Const MiddleLeft As Integer = 256
        Public Const LeftCenter As Integer = 256
        Public Const LastHandle As Integer = 8192

        ' Change hints passed to Changed.
        Public Const RepaintAll As Integer = 1000
        Public Const ChangedBounds As Integer = 1001
        Public Const ChangedVisible As Integer = 1003
        Public Const ChangedSelectable As Integer = 1004
        Public Const ChangedMovable As Integer = 1005
        Public Const ChangedPrintable As Integer = 1017
        Public Const LastChangedHint As Integer = 10000

        Public Shared ReadOnly NullRect As New RectangleF(0, 0, 0, 0)

        Private mBounds As New RectangleF(0, 0, 10, 10)
        Friend mParent As GoGroup
        Friend mLayer As GoLayer
        Private mVisible As Boolean = True
        Private mPrintable As Boolean = True
        Private mSelectable As Boolean = True
        Private mMovable As Boolean = True
        Private mResizable As Boolean = True
        Private mReshapable As Boolean = True
        Private mDeletable As Boolean = True
        Private mCopyable As Boolean = True
        Private mEditable As Boolean = False
        Private mAutoRescales As Boolean = True
        Private mResizesRealtime As Boolean = False
        Private mShadowed As Boolean = False
        Private mDragsNode As Boolean = False
        Private mSkipsUndoManager As Boolean = False
        Private mInitializing As Boolean = False
        Private mUserObject As Object

        Public Sub New()
        End Sub

#Region " Geometry "

        Public Overridable Property Bounds As RectangleF
            Get
                Return mBounds
            End Get
            Set(value As RectangleF)
                If value.Width < 0 Then value.Width = 0
                If value.Height < 0 Then value.Height = 0
                Dim old As RectangleF = mBounds
                If old = value Then Return
                Changing(ChangedBounds)
                mBounds = value
                OnBoundsChanged(old)
                Changed(ChangedBounds, 0, Nothing, old, 0, Nothing, value)
                If mParent IsNot Nothing Then mParent.OnChildBoundsChanged(Me, old)
            End Set
        End Property

        ''' <summary>Shifts the object by an offset (strokes shift their points, groups their children).</summary>
        Protected Friend Overridable Sub MoveBy(dx As Single, dy As Single)
            Dim r As RectangleF = Bounds
            Bounds = New RectangleF(r.X + dx, r.Y + dy, r.Width, r.Height)
        End Sub

        ''' <summary>Sets the stored bounds without moving children or telling the parent (used by groups and strokes).</summary>
        Friend Sub SetBoundsQuiet(value As RectangleF)
            mBounds = value
        End Sub

        Friend ReadOnly Property RawBounds As RectangleF
            Get
                Return mBounds
            End Get
        End Property

        Public Overridable Property Position As PointF
            Get
                Return Bounds.Location
            End Get
            Set(value As PointF)
                Dim r As RectangleF = Bounds
                Bounds = New RectangleF(value, r.Size)
            End Set
        End Property

        Public Overridable Property Location As PointF
            Get
                Return Position
            End Get
            Set(value As PointF)
                Position = value
            End Set
        End Property

        Public Overridable Property Center As PointF
            Get
                Return GetSpotLocation(Middle)
            End Get
            Set(value As PointF)
                SetSpotLocation(Middle, value)
            End Set
        End Property

        Public Property Size As SizeF
            Get
                Return Bounds.Size
            End Get
            Set(value As SizeF)
                Dim r As RectangleF = Bounds
                Bounds = New RectangleF(r.Location, value)
            End Set
        End Property

        Public Property Width As Single
            Get
                Return Bounds.Width
            End Get
            Set(value As Single)
                Dim r As RectangleF = Bounds
                Bounds = New RectangleF(r.X, r.Y, value, r.Height)
            End Set
        End Property

        Public Property Height As Single
            Get
                Return Bounds.Height
            End Get
            Set(value As Single)
                Dim r As RectangleF = Bounds
                Bounds = New RectangleF(r.X, r.Y, r.Width, value)
            End Set
        End Property

        Public Property Left As Single
            Get
                Return Bounds.X
            End Get
            Set(value As Single)
                Dim r As RectangleF = Bounds
                Bounds = New RectangleF(value, r.Y, r.Width, r.Height)
            End Set
        End Property

        Public Property Top As Single
            Get
                Return Bounds.Y
            End Get
            Set(value As Single)
                Dim r As RectangleF = Bounds
                Bounds = New RectangleF(r.X, value, r.Width, r.Height)
            End Set
        End Property

        Public ReadOnly Property Right As Single
            Get
                Return Bounds.Right
            End Get
        End Property

        Public ReadOnly Property Bottom As Single
            Get
                Return Bounds.Bottom
            End Get
        End Property

        Public Overridable Function GetSpotLocation(spot As Integer) As PointF
            Return SpotOf(Bounds, spot)
        End Function

        ''' <summary>Where the handle with this id sits on the object.</summary>
        Protected Friend Overridable Function HandlePoint(handleId As Integer) As PointF
            Return GetSpotLocation(handleId)
        End Function

        Public Overridable Sub SetSpotLocation(spot As Integer, newp As PointF)
            Dim p As PointF = GetSpotLocation(spot)
            Dim r As RectangleF = Bounds
            Bounds = New RectangleF(r.X + newp.X - p.X, r.Y + newp.Y - p.Y, r.Width, r.Height)
        End Sub

        Public Sub SetSpotLocation(spot As Integer, obj As GoObject, otherSpot As Integer)
            SetSpotLocation(spot, obj.GetSpotLocation(otherSpot))
        End Sub

        ''' <summary>The point of a rectangle at a spot (see the spot constants).</summary>
        Public Shared Function SpotOf(r As RectangleF, spot As Integer) As PointF
            Select Case spot
                Case TopLeft : Return New PointF(r.X, r.Y)
                Case TopRight : Return New PointF(r.Right, r.Y)
                Case BottomRight : Return New PointF(r.Right, r.Bottom)
                Case BottomLeft : Return New PointF(r.X, r.Bottom)
                Case MiddleTop : Return New PointF(r.X + r.Width / 2, r.Y)
                Case MiddleRight : Return New PointF(r.Right, r.Y + r.Height / 2)
                Case MiddleBottom : Return New PointF(r.X + r.Width / 2, r.Bottom)
                Case MiddleLeft : Return New PointF(r.X, r.Y + r.Height / 2)
                Case Else : Return New PointF(r.X + r.Width / 2, r.Y + r.Height / 2)
            End Select
        End Function

        Public Shared Function MakeRect(v As Single) As RectangleF
            Return New RectangleF(v, 0, 0, 0)
        End Function
        Public Shared Function MakeRect(p As PointF) As RectangleF
            Return New RectangleF(p.X, p.Y, 0, 0)
        End Function
        Public Shared Function MakeRect(s As SizeF) As RectangleF
            Return New RectangleF(0, 0, s.Width, s.Height)
        End Function

        ''' <summary>The bounds an object would have from its own parts; plain objects keep what they were given.</summary>
        Protected Overridable Function ComputeBounds() As RectangleF
            Return mBounds
        End Function

        Protected Overridable Sub OnBoundsChanged(old As RectangleF)
        End Sub

        ''' <summary>The area painted, which may reach beyond the bounds (pen widths, shadows).</summary>
        Public Overridable Function ExpandPaintBounds(rect As RectangleF, view As GoView) As RectangleF
            Return rect
        End Function

        Public Overridable Function ContainsPoint(p As PointF) As Boolean
            Dim r As RectangleF = Bounds
            Return p.X >= r.X AndAlso p.X <= r.Right AndAlso p.Y >= r.Y AndAlso p.Y <= r.Bottom
        End Function

        Public Overridable Function ContainedByRectangle(r As RectangleF) As Boolean
            Dim b As RectangleF = Bounds
            Return b.X >= r.X AndAlso b.Y >= r.Y AndAlso b.Right <= r.Right AndAlso b.Bottom <= r.Bottom
        End Function

        ''' <summary>Whether the object's drawn shape touches the rectangle; plain objects use their bounds.</summary>
        Public Overridable Function IntersectsRectangle(r As RectangleF) As Boolean
            Dim b As RectangleF = Bounds
            Return b.X <= r.Right AndAlso b.Right >= r.X AndAlso b.Y <= r.Bottom AndAlso b.Bottom >= r.Y
        End Function

#End Region

#Region " Flags "

        Public Overridable Property Visible As Boolean
            Get
                Return mVisible
            End Get
            Set(value As Boolean)
                If mVisible = value Then Return
                mVisible = value
                Changed(ChangedVisible, If(value, 0, 1), Nothing, NullRect, If(value, 1, 0), Nothing, NullRect)
            End Set
        End Property

        Public Overridable Property Printable As Boolean
            Get
                Return mPrintable
            End Get
            Set(value As Boolean)
                ' Like the other flag setters here (all but Visible), this only stores the value
                ' and raises no Changed, although a ChangedPrintable hint is declared. In
                ' GoDiagram, changes to these properties are reported to the document, so views
                ' and the undo manager see them.
                mPrintable = value
            End Set
        End Property

        Public Overridable Property Selectable As Boolean
            Get
                Return mSelectable
            End Get
            Set(value As Boolean)
                mSelectable = value
            End Set
        End Property

        Public Overridable Property Movable As Boolean
            Get
                Return mMovable
            End Get
            Set(value As Boolean)
                mMovable = value
            End Set
        End Property

        Public Overridable Property Resizable As Boolean
            Get
                Return mResizable
            End Get
            Set(value As Boolean)
                mResizable = value
            End Set
        End Property

        Public Overridable Property Reshapable As Boolean
            Get
                Return mReshapable
            End Get
            Set(value As Boolean)
                mReshapable = value
            End Set
        End Property

        Public Overridable Property Deletable As Boolean
            Get
                Return mDeletable
            End Get
            Set(value As Boolean)
                mDeletable = value
            End Set
        End Property

        Public Overridable Property Copyable As Boolean
            Get
                Return mCopyable
            End Get
            Set(value As Boolean)
                mCopyable = value
            End Set
        End Property

        Public Overridable Property Editable As Boolean
            Get
                Return mEditable
            End Get
            Set(value As Boolean)
                mEditable = value
            End Set
        End Property

        Public Overridable Property AutoRescales As Boolean
            Get
                Return mAutoRescales
            End Get
            Set(value As Boolean)
                mAutoRescales = value
            End Set
        End Property

        Public Overridable Property ResizesRealtime As Boolean
            Get
                Return mResizesRealtime
            End Get
            Set(value As Boolean)
                mResizesRealtime = value
            End Set
        End Property

        Public Overridable Property Shadowed As Boolean
            Get
                Return mShadowed
            End Get
            Set(value As Boolean)
                mShadowed = value
                InvalidateViews()
            End Set
        End Property

        Public Overridable Property DragsNode As Boolean
            Get
                Return mDragsNode
            End Get
            Set(value As Boolean)
                mDragsNode = value
            End Set
        End Property

        Public Property SkipsUndoManager As Boolean
            Get
                Return mSkipsUndoManager
            End Get
            Set(value As Boolean)
                mSkipsUndoManager = value
            End Set
        End Property

        Public Property Initializing As Boolean
            Get
                Return mInitializing
            End Get
            Set(value As Boolean)
                mInitializing = value
            End Set
        End Property

        Public Property UserObject As Object
            Get
                Return mUserObject
            End Get
            Set(value As Object)
                mUserObject = value
            End Set
        End Property

        ''' <summary>Visible here and in every parent, and in a visible layer.</summary>
        Public Overridable Function CanView() As Boolean
            Dim o As GoObject = Me
            While o IsNot Nothing
                If Not o.Visible Then Return False
                If o.mParent Is Nothing AndAlso o.mLayer IsNot Nothing AndAlso Not o.mLayer.AllowView Then Return False
                o = o.mParent
            End While
            Return True
        End Function

        Public Overridable Function CanPrint() As Boolean
            Dim o As GoObject = Me
            While o IsNot Nothing
                If Not o.Visible OrElse Not o.Printable Then Return False
                If o.mParent Is Nothing AndAlso o.mLayer IsNot Nothing AndAlso Not o.mLayer.AllowPrint Then Return False
                o = o.mParent
            End While
            Return True
        End Function

        Public Overridable Function CanSelect() As Boolean
            If Not Selectable Then Return False
            Dim l As GoLayer = Layer
            If l IsNot Nothing AndAlso Not l.AllowSelect Then Return False
            Return True
        End Function

        Public Overridable Function CanMove() As Boolean
            If Not Movable Then Return False
            Dim l As GoLayer = Layer
            If l IsNot Nothing AndAlso Not l.AllowMove Then Return False
            Return True
        End Function

        Public Overridable Function CanResize() As Boolean
            Return Resizable
        End Function

        Public Overridable Function CanReshape() As Boolean
            Return Reshapable
        End Function

        Public Overridable Function CanDelete() As Boolean
            Return Deletable
        End Function

#End Region

#Region " Place in the diagram "

        Public ReadOnly Property Parent As GoGroup
            Get
                Return mParent
            End Get
        End Property

        ''' <summary>The nearest enclosing node, or the top-level object when there is none.</summary>
        Public ReadOnly Property ParentNode As GoObject
            Get
                Dim o As GoObject = Me
                While o IsNot Nothing
                    If TypeOf o Is IGoNode Then Return o
                    If o.mParent Is Nothing Then Return o
                    o = o.mParent
                End While
                Return Me
            End Get
        End Property

        Public ReadOnly Property TopLevelObject As GoObject
            Get
                Dim o As GoObject = Me
                While o.mParent IsNot Nothing
                    o = o.mParent
                End While
                Return o
            End Get
        End Property

        Public ReadOnly Property IsTopLevel As Boolean
            Get
                Return mParent Is Nothing
            End Get
        End Property

        Public ReadOnly Property Layer As GoLayer
            Get
                Return TopLevelObject.mLayer
            End Get
        End Property

        Public ReadOnly Property Document As GoDocument
            Get
                Dim l As GoLayer = Layer
                If l Is Nothing Then Return Nothing
                Return l.Document
            End Get
        End Property

        Public ReadOnly Property View As GoView
            Get
                Dim l As GoLayer = Layer
                If l Is Nothing Then Return Nothing
                Return l.View
            End Get
        End Property

        Public ReadOnly Property IsInDocument As Boolean
            Get
                Dim l As GoLayer = Layer
                Return l IsNot Nothing AndAlso l.IsInDocument
            End Get
        End Property

        Public ReadOnly Property IsInView As Boolean
            Get
                Dim l As GoLayer = Layer
                Return l IsNot Nothing AndAlso l.IsInView
            End Get
        End Property

        Public Function IsChildOf(grp As GoObject) As Boolean
            Dim o As GoGroup = mParent
            While o IsNot Nothing
                If o Is grp Then Return True
                o = o.mParent
            End While
            Return False
        End Function

        ''' <summary>Takes the object out of its group or layer.</summary>
        Public Sub Remove()
            If mParent IsNot Nothing Then
                mParent.Remove(Me)
            ElseIf mLayer IsNot Nothing Then
                mLayer.Remove(Me)
            End If
        End Sub

        ''' <summary>A copy of this object, not in any layer or group.</summary>
        Public Overridable Function Copy() As GoObject
            Dim c As GoObject = CType(MemberwiseClone(), GoObject)
            c.mParent = Nothing
            c.mLayer = Nothing
            c.CopyChildren(Me)
            Return c
        End Function

        Protected Friend Overridable Sub CopyChildren(source As GoObject)
        End Sub

        Public Sub InvalidateViews()
            Dim l As GoLayer = Layer
            If l Is Nothing Then Return
            If l.IsInDocument Then
                l.Document.InvalidateViews()
            ElseIf l.View IsNot Nothing Then
                l.View.Invalidate()
            End If
        End Sub

#End Region

#Region " Change notification and undo "

        Public Overridable Sub Changing(subhint As Integer)
        End Sub

        ''' <summary>Reports a change to the document (and through it to views and the undo manager).</summary>
        Public Overridable Sub Changed(subhint As Integer, oldI As Integer, oldVal As Object, oldRect As RectangleF, newI As Integer, newVal As Object, newRect As RectangleF)
            If mInitializing Then Return
            Dim l As GoLayer = Layer
            If l Is Nothing Then Return
            If l.IsInDocument Then
                Dim e As New GoChangedEventArgs With {.Hint = GoDocument.ChangedObject, .SubHint = subhint, .Object = Me,
                    .OldInt = oldI, .OldValue = oldVal, .OldRect = oldRect, .NewInt = newI, .NewValue = newVal, .NewRect = newRect}
                l.Document.RaiseChanged(e, SkipsUndoManagerHere())
            ElseIf l.View IsNot Nothing Then
                l.View.Invalidate()
            End If
        End Sub

        Friend Function SkipsUndoManagerHere() As Boolean
            Dim o As GoObject = Me
            While o IsNot Nothing
                If o.mSkipsUndoManager Then Return True
                o = o.mParent
            End While
            Return False
        End Function

        ''' <summary>Puts back the old (undo) or new (redo) value of a recorded change.</summary>
        Public Overridable Sub ChangeValue(e As GoChangedEventArgs, undo As Boolean)
            ' In this stub only bounds and visibility can be undone or redone, and any other
            ' subhint is ignored. GoDiagram's GoObject also restores the other property changes it
            ' records.
            Select Case e.SubHint
                Case ChangedBounds
                    Bounds = e.GetRect(undo)
                Case ChangedVisible
                    Visible = (e.GetInt(undo) <> 0)
            End Select
        End Sub

#End Region

#Region " Painting, selection and user input "

        Public Overridable Sub Paint(g As Graphics, view As GoView)
        End Sub

        Public Overridable ReadOnly Property SelectionObject As GoObject
            Get
                Return Me
            End Get
        End Property

        Public Overridable Sub OnGotSelection(sel As GoSelection)
            Dim so As GoObject = SelectionObject
            If so Is Nothing Then Return
            so.AddSelectionHandles(sel, Me)
        End Sub

        Public Overridable Sub OnLostSelection(sel As GoSelection)
            Dim so As GoObject = SelectionObject
            If so Is Nothing Then Return
            so.RemoveSelectionHandles(sel)
        End Sub

        ''' <summary>Eight resize handles when resizable, else one bounding handle.</summary>
        Public Overridable Sub AddSelectionHandles(sel As GoSelection, selectedObj As GoObject)
            RemoveSelectionHandles(sel)
            If CanResize() AndAlso selectedObj IsNot Nothing AndAlso selectedObj.CanResize() Then
                For Each spot As Integer In New Integer() {TopLeft, MiddleTop, TopRight, MiddleRight, BottomRight, MiddleBottom, BottomLeft, MiddleLeft}
                    sel.CreateResizeHandle(Me, selectedObj, GetSpotLocation(spot), spot, True)
                Next
            Else
                sel.CreateBoundingHandle(Me, selectedObj)
            End If
        End Sub

        Public Overridable Sub RemoveSelectionHandles(sel As GoSelection)
            If sel IsNot Nothing Then sel.RemoveHandles(Me)
        End Sub

        Public Overridable Function OnSingleClick(evt As GoInputEventArgs, view As GoView) As Boolean
            Return False
        End Function

        Public Overridable Function OnDoubleClick(evt As GoInputEventArgs, view As GoView) As Boolean
            Return False
        End Function

        Public Overridable Function OnSelectionDropped(evt As GoObjectEventArgs, view As GoView) As Boolean
            Return False
        End Function

        Public Overridable Function OnEnterLeave(from As GoObject, [to] As GoObject, view As GoView) As Boolean
            Return False
        End Function

        Public Overridable Function GetToolTip(view As GoView) As String
            Return Nothing
        End Function

        Public Overridable Function GetCursorName(view As GoView) As String
            Return Nothing
        End Function

        Public Overridable Function GetContextMenu(view As GoView) As GoContextMenu
            Return Nothing
        End Function

        Public Overridable Function GetContextMenuStrip(view As GoView) As ContextMenuStrip
            Return Nothing
        End Function

        ''' <summary>The deepest visible object here at the point (selectable only when asked).</summary>
        Public Overridable Function PickObject(p As PointF, selectableOnly As Boolean) As GoObject
            If Not Visible Then Return Nothing
            If Not ContainsPoint(p) Then Return Nothing
            If selectableOnly AndAlso Not CanSelect() Then Return Nothing
            Return Me
        End Function

        Public Overridable Function ComputeMove(origLoc As PointF, newLoc As PointF) As PointF
            Return newLoc
        End Function

        ''' <summary>Moves the object by the distance from origLoc to (the allowed) newLoc.</summary>
        Public Overridable Sub DoMove(view As GoView, origLoc As PointF, newLoc As PointF)
            Dim p As PointF = ComputeMove(origLoc, newLoc)
            Dim loc As PointF = Location
            Location = New PointF(loc.X + p.X - origLoc.X, loc.Y + p.Y - origLoc.Y)
        End Sub

        ''' <summary>The new bounds for dragging resize handle handle to newPoint.</summary>
        Public Overridable Function ComputeResize(origRect As RectangleF, newPoint As PointF, handle As Integer, min As SizeF, max As SizeF, reshape As Boolean) As RectangleF
            ' The reshape argument is ignored in this stub, so a corner handle can change the
            ' aspect ratio. In GoDiagram, passing false for reshape keeps the original
            ' proportions.
            Dim x1 As Single = origRect.X, y1 As Single = origRect.Y, x2 As Single = origRect.Right, y2 As Single = origRect.Bottom
            Select Case handle
                Case TopLeft : x1 = newPoint.X : y1 = newPoint.Y
                Case TopRight : x2 = newPoint.X : y1 = newPoint.Y
                Case BottomRight : x2 = newPoint.X : y2 = newPoint.Y
                Case BottomLeft : x1 = newPoint.X : y2 = newPoint.Y
                Case MiddleTop : y1 = newPoint.Y
                Case MiddleRight : x2 = newPoint.X
                Case MiddleBottom : y2 = newPoint.Y
                Case MiddleLeft : x1 = newPoint.X
                Case Else : Return origRect
            End Select
            Dim w As Single = Math.Max(min.Width, Math.Min(max.Width, x2 - x1))
            Dim h As Single = Math.Max(min.Height, Math.Min(max.Height, y2 - y1))
            If x1 <> origRect.X Then x1 = x2 - w
            If y1 <> origRect.Y Then y1 = y2 - h
            Return New RectangleF(x1, y1, w, h)
        End Function

        ''' <summary>Resizes the object while the user drags one of its handles.</summary>
        Public Overridable Sub DoResize(view As GoView, origRect As RectangleF, newPoint As PointF, whichHandle As Integer, evttype As GoInputState, min As SizeF, max As SizeF)
            If evttype = GoInputState.Cancel Then
                Bounds = origRect
            ElseIf evttype = GoInputState.Finish OrElse ResizesRealtime OrElse evttype = GoInputState.[Continue] Then
                Bounds = ComputeResize(origRect, newPoint, whichHandle, min, max, CanReshape())
            End If
        End Sub

#End Region

    End Class

    ''' <summary>An object made of child objects; its bounds are the union of the visible children.</summary>
    <Serializable()> Public Class GoGroup
        Inherits GoObject
        Implements IEnumerable(Of GoObject)

        Private mChildren As New List(Of GoObject)
        Private mPickableBackground As Boolean = False
        Private mMovingChildren As Integer
        Private mComputing As Boolean
        Private mBoundsFromChildren As Boolean

        Public Sub New()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return mChildren.Count
            End Get
        End Property

        Public ReadOnly Property First As GoObject
            Get
                Return If(mChildren.Count > 0, mChildren(0), Nothing)
            End Get
        End Property

        Public ReadOnly Property Last As GoObject
            Get
                Return If(mChildren.Count > 0, mChildren(mChildren.Count - 1), Nothing)
            End Get
        End Property

        Public Property PickableBackground As Boolean
            Get
                Return mPickableBackground
            End Get
            Set(value As Boolean)
                mPickableBackground = value
            End Set
        End Property

        Public Overridable Sub Add(obj As GoObject)
            If obj Is Nothing OrElse obj Is Me Then Return
            If obj.mParent Is Me Then Return
            If obj.mParent IsNot Nothing Then
                obj.mParent.Remove(obj)
            ElseIf obj.mLayer IsNot Nothing Then
                obj.mLayer.Remove(obj)
            End If
            ' Adding a child raises no Changed event in this stub, so the insertion never reaches
            ' the document or its undo manager; Remove behaves the same way. GoDiagram records
            ' both insertions and removals as document changes.
            mChildren.Add(obj)
            obj.mParent = Me
            ChildrenChanged(obj)
        End Sub

        Public Overridable Function Remove(obj As GoObject) As Boolean
            If obj Is Nothing OrElse obj.mParent IsNot Me Then Return False
            Dim sel As List(Of GoSelection) = SelectionsHolding(obj)
            mChildren.Remove(obj)
            obj.mParent = Nothing
            For Each s As GoSelection In sel
                s.Remove(obj)
            Next
            ChildrenChanged(Nothing)
            Return True
        End Function

        Private Function SelectionsHolding(obj As GoObject) As List(Of GoSelection)
            Dim l As New List(Of GoSelection)
            Dim d As GoDocument = Document
            If d IsNot Nothing Then
                For Each v As GoView In d.Views
                    If v.Selection.Contains(obj) Then l.Add(v.Selection)
                Next
            End If
            Return l
        End Function

        Public Overridable Sub Clear()
            For Each o As GoObject In mChildren.ToArray()
                Remove(o)
            Next
        End Sub

        Public Function Contains(obj As GoObject) As Boolean
            Return mChildren.Contains(obj)
        End Function

        Public Function IndexOf(obj As GoObject) As Integer
            Return mChildren.IndexOf(obj)
        End Function

        Public Function GetEnumerator() As GoCollectionEnumerator
            Return New GoCollectionEnumerator(mChildren)
        End Function
        Private Function GetEnumerator1() As IEnumerator(Of GoObject) Implements IEnumerable(Of GoObject).GetEnumerator
            Return GetEnumerator()
        End Function
        Private Function GetEnumerator2() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function

        Friend ReadOnly Property Children As List(Of GoObject)
            Get
                Return mChildren
            End Get
        End Property

        Private Sub ChildrenChanged(child As GoObject)
            If Not Initializing Then
                mMovingChildren += 1
                Try
                    LayoutChildren(child)
                Finally
                    mMovingChildren -= 1
                End Try
            End If
            UpdateBoundsFromChildren()
            InvalidateViews()
        End Sub

        ''' <summary>Places the children after one of them has changed; plain groups leave them where they are.</summary>
        Public Overridable Sub LayoutChildren(childchanged As GoObject)
        End Sub

        Protected Overrides Function ComputeBounds() As RectangleF
            Dim first As Boolean = True
            Dim r As RectangleF = RawBounds
            For Each c As GoObject In mChildren
                If Not c.Visible AndAlso mChildren.Count > 1 Then Continue For
                Dim b As RectangleF = c.Bounds
                If first Then
                    r = b : first = False
                Else
                    r = RectangleF.Union(r, b)
                End If
            Next
            If first Then
                For Each c As GoObject In mChildren
                    Return c.Bounds
                Next
            End If
            Return r
        End Function

        ''' <summary>Recomputes the group's bounds from its children after one of them changed.</summary>
        Friend Sub UpdateBoundsFromChildren()
            If mComputing Then Return
            If mChildren.Count = 0 Then Return
            mComputing = True
            Dim r As RectangleF
            Try
                r = ComputeBounds()
            Finally
                mComputing = False
            End Try
            Dim old As RectangleF = RawBounds
            If old = r Then Return
            SetBoundsQuiet(r)
            mBoundsFromChildren = True
            Try
                OnBoundsChanged(old)
            Finally
                mBoundsFromChildren = False
            End Try
            Changed(ChangedBounds, 0, Nothing, old, 0, Nothing, r)
            If mParent IsNot Nothing Then mParent.OnChildBoundsChanged(Me, old)
        End Sub

        Friend Sub OnChildBoundsChanged(child As GoObject, old As RectangleF)
            If mMovingChildren > 0 OrElse mComputing Then Return
            If Not Initializing Then
                mMovingChildren += 1
                Try
                    LayoutChildren(child)
                Finally
                    mMovingChildren -= 1
                End Try
            End If
            UpdateBoundsFromChildren()
        End Sub

        ''' <summary>When the group itself is given new bounds, its children are moved or rescaled to fit.</summary>
        Protected Overrides Sub OnBoundsChanged(old As RectangleF)
            MyBase.OnBoundsChanged(old)
            If mBoundsFromChildren OrElse mChildren.Count = 0 Then Return
            Dim r As RectangleF = RawBounds
            mMovingChildren += 1
            Try
                If old.Width = r.Width AndAlso old.Height = r.Height Then
                    Dim dx As Single = r.X - old.X, dy As Single = r.Y - old.Y
                    For Each c As GoObject In mChildren.ToArray()
                        c.MoveBy(dx, dy)
                    Next
                Else
                    RescaleChildren(old)
                End If
            Finally
                mMovingChildren -= 1
            End Try
            Dim nr As RectangleF
            mComputing = True
            Try
                nr = ComputeBounds()
            Finally
                mComputing = False
            End Try
            SetBoundsQuiet(nr)
        End Sub

        Protected Overridable Sub RescaleChildren(old As RectangleF)
            Dim r As RectangleF = RawBounds
            Dim sx As Single = If(old.Width > 0, r.Width / old.Width, 1)
            Dim sy As Single = If(old.Height > 0, r.Height / old.Height, 1)
            For Each c As GoObject In mChildren.ToArray()
                Dim b As RectangleF = c.Bounds
                If c.AutoRescales Then
                    c.Bounds = New RectangleF(r.X + (b.X - old.X) * sx, r.Y + (b.Y - old.Y) * sy, b.Width * sx, b.Height * sy)
                Else
                    Dim cx As Single = r.X + (b.X + b.Width / 2 - old.X) * sx
                    Dim cy As Single = r.Y + (b.Y + b.Height / 2 - old.Y) * sy
                    c.Bounds = New RectangleF(cx - b.Width / 2, cy - b.Height / 2, b.Width, b.Height)
                End If
            Next
        End Sub

        Public Overrides Sub Paint(g As Graphics, view As GoView)
            For Each c As GoObject In mChildren.ToArray()
                If c.Visible Then
                    If view IsNot Nothing AndAlso view.IsPrinting AndAlso Not c.Printable Then Continue For
                    c.Paint(g, view)
                End If
            Next
        End Sub

        Public Overrides Function ExpandPaintBounds(rect As RectangleF, view As GoView) As RectangleF
            For Each c As GoObject In mChildren
                rect = RectangleF.Union(rect, c.ExpandPaintBounds(c.Bounds, view))
            Next
            Return rect
        End Function

        Public Overrides Function PickObject(p As PointF, selectableOnly As Boolean) As GoObject
            If Not Visible Then Return Nothing
            For i As Integer = mChildren.Count - 1 To 0 Step -1
                Dim c As GoObject = mChildren(i)
                Dim picked As GoObject = c.PickObject(p, False)
                If picked IsNot Nothing Then
                    If Not selectableOnly Then Return picked
                    Dim o As GoObject = picked
                    While o IsNot Nothing AndAlso o IsNot Me
                        If o.CanSelect() Then Return o
                        o = o.Parent
                    End While
                    If CanSelect() Then Return Me
                    Return Nothing
                End If
            Next
            If mPickableBackground AndAlso ContainsPoint(p) Then
                If selectableOnly AndAlso Not CanSelect() Then Return Nothing
                Return Me
            End If
            Return Nothing
        End Function

        Public Overrides Function IntersectsRectangle(r As RectangleF) As Boolean
            If Not MyBase.IntersectsRectangle(r) Then Return False
            If mPickableBackground Then Return True
            For Each c As GoObject In mChildren
                If c.Visible AndAlso c.IntersectsRectangle(r) Then Return True
            Next
            Return mChildren.Count = 0
        End Function

        Protected Friend Overrides Sub CopyChildren(source As GoObject)
            Dim src As GoGroup = CType(source, GoGroup)
            mChildren = New List(Of GoObject)
            For Each c As GoObject In src.mChildren
                Dim cc As GoObject = c.Copy()
                cc.mParent = Me
                mChildren.Add(cc)
                CopiedChild(c, cc)
            Next
        End Sub

        ''' <summary>Lets groups that keep named parts point them at the copies.</summary>
        Protected Friend Overridable Sub CopiedChild(original As GoObject, copy As GoObject)
        End Sub

    End Class

End Namespace
