' Stand-in for Northwoods GoDiagram (Northwoods.Go): GoLayer, GoLayerCollection, GoDocument, GoSelection and GoUndoManager.

Namespace Northwoods.Go

    ''' <summary>An ordered list of top-level objects, belonging either to a document or to one view.</summary>
    <Serializable()> Public Class GoLayer
        Implements IEnumerable(Of GoObject)

        Private ReadOnly mObjects As New List(Of GoObject)
        Private mDocument As GoDocument
        Private mView As GoView

        Public Property Identifier As Object
        Public Property AllowView As Boolean = True
        Public Property AllowPrint As Boolean = True
        Public Property AllowSelect As Boolean = True
        Public Property AllowMove As Boolean = True
        Public Property AllowCopy As Boolean = True
        Public Property AllowResize As Boolean = True
        Public Property AllowReshape As Boolean = True
        Public Property AllowDelete As Boolean = True
        Public Property AllowInsert As Boolean = True
        Public Property AllowLink As Boolean = True
        Public Property AllowEdit As Boolean = True

        Friend Sub New(doc As GoDocument, view As GoView)
            mDocument = doc
            mView = view
        End Sub

        Public ReadOnly Property Document As GoDocument
            Get
                Return mDocument
            End Get
        End Property

        Public ReadOnly Property View As GoView
            Get
                Return mView
            End Get
        End Property

        Public ReadOnly Property IsInDocument As Boolean
            Get
                Return mDocument IsNot Nothing
            End Get
        End Property

        Public ReadOnly Property IsInView As Boolean
            Get
                Return mView IsNot Nothing
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return mObjects.Count
            End Get
        End Property

        Friend ReadOnly Property Objects As List(Of GoObject)
            Get
                Return mObjects
            End Get
        End Property

        Public Overridable Sub Add(obj As GoObject)
            If obj Is Nothing Then Return
            If obj.mLayer Is Me AndAlso obj.mParent Is Nothing Then Return
            Detach(obj)
            mObjects.Add(obj)
            Attached(obj)
        End Sub

        Private Sub Detach(obj As GoObject)
            If obj.mParent IsNot Nothing Then
                obj.mParent.Remove(obj)
            ElseIf obj.mLayer IsNot Nothing Then
                obj.mLayer.Remove(obj)
            End If
        End Sub

        Private Shared Sub SetLinksDetached(obj As GoObject, detached As Boolean)
            If TypeOf obj Is GoLink Then
                CType(obj, GoLink).SetDetached(detached)
            ElseIf TypeOf obj Is GoLabeledLink Then
                CType(obj, GoLabeledLink).RealLink.SetDetached(detached)
            End If
        End Sub

        Private Sub Attached(obj As GoObject)
            obj.mLayer = Me
            If mDocument IsNot Nothing Then SetLinksDetached(obj, False)
            If mDocument IsNot Nothing Then
                mDocument.ObjectInserted(obj)
            ElseIf mView IsNot Nothing Then
                mView.Invalidate()
            End If
        End Sub

        Public Overridable Function Remove(obj As GoObject) As Boolean
            If obj Is Nothing OrElse obj.mLayer IsNot Me OrElse obj.mParent IsNot Nothing Then Return False
            If mDocument IsNot Nothing Then
                For Each v As GoView In mDocument.Views.ToArray()
                    v.Selection.RemoveWithChildren(obj)
                Next
            End If
            mObjects.Remove(obj)
            obj.mLayer = Nothing
            If mDocument IsNot Nothing Then
                SetLinksDetached(obj, True)
                mDocument.ObjectRemoved(obj, Me)
            ElseIf mView IsNot Nothing Then
                mView.Invalidate()
            End If
            Return True
        End Function

        Public Function Contains(obj As GoObject) As Boolean
            Return obj IsNot Nothing AndAlso obj.mParent Is Nothing AndAlso obj.mLayer Is Me
        End Function

        Public Sub Clear()
            For Each o As GoObject In mObjects.ToArray()
                Remove(o)
            Next
        End Sub

        ''' <summary>Moves obj (into this layer if needed) to just after dest; with no dest, to the bottom (painted first).</summary>
        Public Sub MoveAfter(dest As GoObject, obj As GoObject)
            MoveTo(obj, dest, True)
        End Sub

        ''' <summary>Moves obj (into this layer if needed) to just before dest; with no dest, to the top (painted last).</summary>
        Public Sub MoveBefore(dest As GoObject, obj As GoObject)
            MoveTo(obj, dest, False)
        End Sub

        Private Sub MoveTo(obj As GoObject, dest As GoObject, after As Boolean)
            If obj Is Nothing OrElse obj Is dest Then Return
            If obj.mLayer IsNot Me OrElse obj.mParent IsNot Nothing Then Add(obj)
            Dim cur As Integer = mObjects.IndexOf(obj)
            mObjects.RemoveAt(cur)
            Dim i As Integer = If(dest Is Nothing, -1, mObjects.IndexOf(dest))
            Dim target As Integer
            If i < 0 Then
                target = If(after, 0, mObjects.Count)
            Else
                target = If(after, i + 1, i)
            End If
            mObjects.Insert(target, obj)
            If target <> cur Then obj.InvalidateViews()
        End Sub

        Public Function GetEnumerator() As GoCollectionEnumerator
            Return New GoCollectionEnumerator(mObjects)
        End Function
        Private Function GetEnumerator1() As IEnumerator(Of GoObject) Implements IEnumerable(Of GoObject).GetEnumerator
            Return GetEnumerator()
        End Function
        Private Function GetEnumerator2() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function

        Public ReadOnly Property Backwards As IEnumerable(Of GoObject)
            Get
                Dim l As New List(Of GoObject)(mObjects)
                l.Reverse()
                Return l
            End Get
        End Property

        Public Function PickObject(p As PointF, selectableOnly As Boolean) As GoObject
            If Not AllowView Then Return Nothing
            If selectableOnly AndAlso Not AllowSelect Then Return Nothing
            For i As Integer = mObjects.Count - 1 To 0 Step -1
                Dim o As GoObject = mObjects(i).PickObject(p, selectableOnly)
                If o IsNot Nothing Then Return o
            Next
            Return Nothing
        End Function

        Public Function PickObjects(p As PointF, selectableOnly As Boolean, coll As IGoCollection, max As Integer) As IGoCollection
            If coll Is Nothing Then coll = New GoCollection()
            If Not AllowView Then Return coll
            For i As Integer = mObjects.Count - 1 To 0 Step -1
                If coll.Count >= max Then Exit For
                Dim o As GoObject = mObjects(i).PickObject(p, selectableOnly)
                If o IsNot Nothing Then coll.Add(o)
            Next
            Return coll
        End Function

        ''' <summary>Adds the top-level objects that meet the rectangle test to coll, up to max.</summary>
        Public Function PickObjectsInRectangle(rect As RectangleF, style As GoPickInRectangleStyle, coll As IGoCollection, max As Integer) As IGoCollection
            If coll Is Nothing Then coll = New GoCollection()
            If Not AllowView Then Return coll
            Dim selOnly As Boolean = (style And GoPickInRectangleStyle.SelectableOnly) <> 0
            If selOnly AndAlso Not AllowSelect Then Return coll
            For Each o As GoObject In mObjects.ToArray()
                If coll.Count >= max Then Exit For
                PickInRectangle(o, rect, style, selOnly, coll, max)
            Next
            Return coll
        End Function

        ''' <summary>Tests one object; when only selectable objects count, an unselectable group offers its selectable parts.</summary>
        Private Shared Sub PickInRectangle(o As GoObject, rect As RectangleF, style As GoPickInRectangleStyle, selOnly As Boolean, coll As IGoCollection, max As Integer)
            If coll.Count >= max OrElse Not o.Visible Then Return
            If o.IsTopLevel AndAlso Not o.CanView() Then Return
            If Not selOnly OrElse o.CanSelect() Then
                If PassesRectangleTest(o, rect, style) Then coll.Add(o)
                Return
            End If
            Dim g As GoGroup = TryCast(o, GoGroup)
            If g Is Nothing Then Return
            For Each c As GoObject In g.Children.ToArray()
                PickInRectangle(c, rect, style, selOnly, coll, max)
            Next
        End Sub

        Friend Shared Function PassesRectangleTest(o As GoObject, rect As RectangleF, style As GoPickInRectangleStyle) As Boolean
            If (style And GoPickInRectangleStyle.Contained) <> 0 Then Return o.ContainedByRectangle(rect)
            If (style And GoPickInRectangleStyle.IntersectsBounds) <> 0 Then
                Dim b As RectangleF = o.Bounds
                Return b.X <= rect.Right AndAlso b.Right >= rect.X AndAlso b.Y <= rect.Bottom AndAlso b.Bottom >= rect.Y
            End If
            Return o.IntersectsRectangle(rect)
        End Function

        ''' <summary>Paints the visible objects that meet the clip rectangle.</summary>
        Public Overridable Sub Paint(g As Graphics, view As GoView, clipRect As RectangleF)
            If Not AllowView Then Return
            Dim printing As Boolean = view IsNot Nothing AndAlso view.IsPrinting
            If printing AndAlso Not AllowPrint Then Return
            For Each o As GoObject In mObjects.ToArray()
                If Not o.Visible Then Continue For
                If printing AndAlso Not o.Printable Then Continue For
                Dim pb As RectangleF = o.ExpandPaintBounds(o.Bounds, view)
                ' Objects may draw marks a little outside their bounds (labels, lock and eye icons).
                Dim margin As Single = 64 / If(view Is Nothing, 1, Math.Max(view.DocScale, 0.0001F))
                pb.Inflate(margin, margin)
                If Not pb.IntersectsWith(clipRect) AndAlso Not (pb.Width = 0 OrElse pb.Height = 0) Then Continue For
                Try
                    o.Paint(g, view)
                Catch ex As Exception
                    ' A failing object is skipped so the rest of the diagram still draws.
                End Try
            Next
        End Sub
    End Class

    ''' <summary>The layers of a document, bottom first; a view's collection also holds its own layers around the document's.</summary>
    <Serializable()> Public Class GoLayerCollection
        Implements IEnumerable(Of GoLayer)

        Private ReadOnly mLayers As New List(Of GoLayer)
        Private ReadOnly mDocument As GoDocument
        Private ReadOnly mView As GoView

        Friend Sub New(doc As GoDocument, view As GoView)
            mDocument = doc
            mView = view
        End Sub

        Friend ReadOnly Property OwnLayers As List(Of GoLayer)
            Get
                Return mLayers
            End Get
        End Property

        ''' <summary>All layers in paint order.</summary>
        Friend Function AllLayers() As List(Of GoLayer)
            If mView Is Nothing Then Return New List(Of GoLayer)(mLayers)
            Dim l As New List(Of GoLayer)
            l.Add(mView.BackgroundLayer)
            If mView.Document IsNot Nothing Then l.AddRange(mView.Document.Layers.OwnLayers)
            For Each x As GoLayer In mLayers
                If x IsNot mView.BackgroundLayer Then l.Add(x)
            Next
            Return l
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return AllLayers().Count
            End Get
        End Property

        Public ReadOnly Property Top As GoLayer
            Get
                Dim l As List(Of GoLayer) = AllLayers()
                Return If(l.Count > 0, l(l.Count - 1), Nothing)
            End Get
        End Property

        Public ReadOnly Property Bottom As GoLayer
            Get
                Dim l As List(Of GoLayer) = AllLayers()
                Return If(l.Count > 0, l(0), Nothing)
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As GoLayer
            Get
                Return AllLayers()(index)
            End Get
        End Property

        Public Function IndexOf(layer As GoLayer) As Integer
            Return AllLayers().IndexOf(layer)
        End Function

        Public Function Contains(layer As GoLayer) As Boolean
            Return AllLayers().Contains(layer)
        End Function

        Public Function Find(identifier As Object) As GoLayer
            For Each l As GoLayer In AllLayers()
                If Object.Equals(l.Identifier, identifier) Then Return l
            Next
            Return Nothing
        End Function

        Public Function CreateNewLayerAfter(dest As GoLayer) As GoLayer
            Dim l As New GoLayer(mDocument, If(mDocument Is Nothing, mView, Nothing))
            Dim i As Integer = If(dest Is Nothing, -1, mLayers.IndexOf(dest))
            If i < 0 Then mLayers.Add(l) Else mLayers.Insert(i + 1, l)
            Return l
        End Function

        Public Function CreateNewLayerBefore(dest As GoLayer) As GoLayer
            Dim l As New GoLayer(mDocument, If(mDocument Is Nothing, mView, Nothing))
            Dim i As Integer = If(dest Is Nothing, -1, mLayers.IndexOf(dest))
            If i < 0 Then mLayers.Insert(0, l) Else mLayers.Insert(i, l)
            Return l
        End Function

        Public Sub Remove(layer As GoLayer)
            If layer Is Nothing OrElse Not mLayers.Contains(layer) Then Return
            layer.Clear()
            mLayers.Remove(layer)
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of GoLayer) Implements IEnumerable(Of GoLayer).GetEnumerator
            Return AllLayers().GetEnumerator()
        End Function
        Private Function GetEnumerator2() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function

        Public ReadOnly Property Backwards As IEnumerable(Of GoLayer)
            Get
                Dim l As List(Of GoLayer) = AllLayers()
                l.Reverse()
                Return l
            End Get
        End Property
    End Class

    ''' <summary>The model shown by views: layers of objects, document bounds, and the undo manager.</summary>
    <Serializable()> Public Class GoDocument
        Implements IGoCollection

        Public Const ChangedObject As Integer = 901
        Public Const InsertedObject As Integer = 902
        Public Const RemovedObject As Integer = 903
        Public Const RepaintAll As Integer = 900

        Private mLayers As GoLayerCollection
        Private mDefaultLayer As GoLayer
        Private mLinksLayer As GoLayer
        Private mBounds As New RectangleF(0, 0, 0, 0)
        Private mUndoManager As GoUndoManager
        <NonSerialized()> Private mViews As New List(Of GoView)

        Public Event Changed As GoChangedEventHandler

        Public Property Name As String = ""
        Public Property PaperColor As Color = Color.Empty
        Public Property SkipsUndoManager As Boolean
        Public Property SuspendsUpdates As Boolean
        Public Property IsModified As Boolean
        Public Property AllowSelect As Boolean = True
        Public Property AllowMove As Boolean = True
        Public Property AllowCopy As Boolean = True
        Public Property AllowResize As Boolean = True
        Public Property AllowReshape As Boolean = True
        Public Property AllowDelete As Boolean = True
        Public Property AllowInsert As Boolean = True
        Public Property AllowLink As Boolean = True
        Public Property AllowEdit As Boolean = True

        Public Sub New()
            mLayers = New GoLayerCollection(Me, Nothing)
            mDefaultLayer = mLayers.CreateNewLayerAfter(Nothing)
            mLinksLayer = mDefaultLayer
        End Sub

        ''' <summary>A copy of the document with copies of all its objects in matching layers, not shown in any view.</summary>
        Public Overridable Function Copy() As GoDocument
            Dim d As GoDocument = CType(MemberwiseClone(), GoDocument)
            d.ChangedEvent = Nothing
            d.mViews = New List(Of GoView)
            d.mUndoManager = Nothing
            d.mLayers = New GoLayerCollection(d, Nothing)
            d.mDefaultLayer = Nothing
            d.mLinksLayer = Nothing
            For Each l As GoLayer In mLayers.OwnLayers
                Dim nl As GoLayer = d.mLayers.CreateNewLayerAfter(Nothing)
                nl.Identifier = l.Identifier : nl.AllowView = l.AllowView : nl.AllowPrint = l.AllowPrint : nl.AllowSelect = l.AllowSelect
                nl.AllowMove = l.AllowMove : nl.AllowCopy = l.AllowCopy : nl.AllowResize = l.AllowResize : nl.AllowReshape = l.AllowReshape
                nl.AllowDelete = l.AllowDelete : nl.AllowInsert = l.AllowInsert : nl.AllowLink = l.AllowLink : nl.AllowEdit = l.AllowEdit
                If l Is mDefaultLayer Then d.mDefaultLayer = nl
                If l Is mLinksLayer Then d.mLinksLayer = nl
                For Each o As GoObject In l.Objects.ToArray()
                    nl.Add(o.Copy())
                Next
            Next
            If d.mDefaultLayer Is Nothing Then d.mDefaultLayer = d.mLayers.CreateNewLayerAfter(Nothing)
            If d.mLinksLayer Is Nothing Then d.mLinksLayer = d.mDefaultLayer
            d.mBounds = mBounds
            Return d
        End Function

        Friend ReadOnly Property Views As List(Of GoView)
            Get
                Return mViews
            End Get
        End Property

        Public ReadOnly Property Layers As GoLayerCollection
            Get
                Return mLayers
            End Get
        End Property

        Public Property DefaultLayer As GoLayer
            Get
                Return mDefaultLayer
            End Get
            Set(value As GoLayer)
                If value IsNot Nothing AndAlso value.Document Is Me Then mDefaultLayer = value
            End Set
        End Property

        Public Property LinksLayer As GoLayer
            Get
                Return mLinksLayer
            End Get
            Set(value As GoLayer)
                If value IsNot Nothing AndAlso value.Document Is Me Then mLinksLayer = value
            End Set
        End Property

        Public Property UndoManager As GoUndoManager
            Get
                Return mUndoManager
            End Get
            Set(value As GoUndoManager)
                mUndoManager = value
                If value IsNot Nothing Then value.Document = Me
            End Set
        End Property

        Public Property Bounds As RectangleF
            Get
                Return mBounds
            End Get
            Set(value As RectangleF)
                mBounds = value
                RaiseDocumentChanged(RepaintAll)
            End Set
        End Property

        Public Property TopLeft As PointF
            Get
                Return mBounds.Location
            End Get
            Set(value As PointF)
                Bounds = New RectangleF(value, mBounds.Size)
            End Set
        End Property

        Public Property Size As SizeF
            Get
                Return mBounds.Size
            End Get
            Set(value As SizeF)
                Bounds = New RectangleF(mBounds.Location, value)
            End Set
        End Property

        ''' <summary>Adds an object to the links layer when it is a link, else to the default layer.</summary>
        Public Overridable Sub Add(obj As GoObject) Implements IGoCollection.Add
            If obj Is Nothing Then Return
            If TypeOf obj Is IGoLink Then mLinksLayer.Add(obj) Else mDefaultLayer.Add(obj)
        End Sub

        Public Overridable Function Remove(obj As GoObject) As Boolean Implements IGoCollection.Remove
            If obj Is Nothing Then Return False
            If obj.mParent IsNot Nothing Then
                If obj.Document IsNot Me Then Return False
                Return obj.mParent.Remove(obj)
            End If
            If obj.mLayer Is Nothing OrElse obj.mLayer.Document IsNot Me Then Return False
            Return obj.mLayer.Remove(obj)
        End Function

        Public Function Contains(obj As GoObject) As Boolean Implements IGoCollection.Contains
            Return obj IsNot Nothing AndAlso obj.mParent Is Nothing AndAlso obj.mLayer IsNot Nothing AndAlso obj.mLayer.Document Is Me
        End Function

        Public Overridable Sub Clear()
            For Each l As GoLayer In mLayers.OwnLayers.ToArray()
                l.Clear()
            Next
        End Sub

        Public ReadOnly Property Count As Integer Implements IGoCollection.Count
            Get
                Dim n As Integer
                For Each l As GoLayer In mLayers.OwnLayers
                    n += l.Count
                Next
                Return n
            End Get
        End Property

        Public ReadOnly Property IsEmpty As Boolean Implements IGoCollection.IsEmpty
            Get
                Return Count = 0
            End Get
        End Property

        Public Function CopyArray() As GoObject() Implements IGoCollection.CopyArray
            Return AllObjects().ToArray()
        End Function

        Friend Function AllObjects() As List(Of GoObject)
            Dim l As New List(Of GoObject)
            For Each ly As GoLayer In mLayers.OwnLayers
                l.AddRange(ly.Objects)
            Next
            Return l
        End Function

        Public Function GetEnumerator() As GoLayerCollectionObjectEnumerator
            Return New GoLayerCollectionObjectEnumerator(AllObjects())
        End Function
        Private Function GetEnumerator1() As IEnumerator(Of GoObject) Implements IEnumerable(Of GoObject).GetEnumerator
            Return GetEnumerator()
        End Function
        Private Function GetEnumerator2() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function

        ''' <summary>The union of the bounds of all objects.</summary>
        Public Function ComputeBounds() As RectangleF
            Return ComputeBounds(Me, Nothing)
        End Function

        ''' <summary>The union of the bounds of the objects in a collection, as painted in view.</summary>
        Public Shared Function ComputeBounds(coll As IEnumerable(Of GoObject), view As GoView) As RectangleF
            Dim r As New RectangleF(0, 0, 0, 0)
            Dim first As Boolean = True
            If coll Is Nothing Then Return r
            For Each o As GoObject In coll
                If o Is Nothing Then Continue For
                Dim b As RectangleF = o.Bounds
                If view IsNot Nothing Then b = o.ExpandPaintBounds(b, view)
                If first Then
                    r = b : first = False
                Else
                    r = RectangleF.Union(r, b)
                End If
            Next
            Return r
        End Function

        ''' <summary>Grows the document bounds to hold all its objects.</summary>
        Public Sub UpdateDocumentBounds()
            If Count = 0 Then Return
            Dim r As RectangleF = ComputeBounds()
            If mBounds.Width = 0 AndAlso mBounds.Height = 0 Then
                Bounds = r
            Else
                Dim u As RectangleF = RectangleF.Union(mBounds, r)
                If u <> mBounds Then Bounds = u
            End If
        End Sub

        Public Sub UpdateDocumentBounds(obj As GoObject)
            If obj Is Nothing Then
                UpdateDocumentBounds()
                Return
            End If
            Dim u As RectangleF = RectangleF.Union(mBounds, obj.Bounds)
            If u <> mBounds Then Bounds = u
        End Sub

        Public Function PickObject(p As PointF, selectableOnly As Boolean) As GoObject
            Dim ls As List(Of GoLayer) = mLayers.AllLayers()
            For i As Integer = ls.Count - 1 To 0 Step -1
                Dim o As GoObject = ls(i).PickObject(p, selectableOnly)
                If o IsNot Nothing Then Return o
            Next
            Return Nothing
        End Function

        Public Function PickObjectsInRectangle(rect As RectangleF, style As GoPickInRectangleStyle, coll As IGoCollection, max As Integer) As IGoCollection
            If coll Is Nothing Then coll = New GoCollection()
            Dim ls As List(Of GoLayer) = mLayers.AllLayers()
            For i As Integer = ls.Count - 1 To 0 Step -1
                ls(i).PickObjectsInRectangle(rect, style, coll, max)
            Next
            Return coll
        End Function

        Public Sub InvalidateViews()
            For Each v As GoView In mViews.ToArray()
                v.Invalidate()
            Next
        End Sub

        Friend Sub ObjectInserted(obj As GoObject)
            UpdateDocumentBounds(obj)
            Dim e As New GoChangedEventArgs With {.Hint = InsertedObject, .Object = obj, .NewValue = obj.mLayer}
            RaiseChanged(e, obj.SkipsUndoManagerHere())
        End Sub

        Friend Sub ObjectRemoved(obj As GoObject, layer As GoLayer)
            Dim e As New GoChangedEventArgs With {.Hint = RemovedObject, .Object = obj, .OldValue = layer}
            RaiseChanged(e, obj.SkipsUndoManagerHere())
        End Sub

        Private Sub RaiseDocumentChanged(hint As Integer)
            Dim e As New GoChangedEventArgs With {.Hint = hint, .Object = Me}
            RaiseChanged(e, True)
        End Sub

        ''' <summary>Tells the undo manager (unless skipped), the Changed handlers and the views.</summary>
        Friend Sub RaiseChanged(e As GoChangedEventArgs, skipUndo As Boolean)
            e.Document = Me
            If e.Hint <> RepaintAll Then IsModified = True
            If Not skipUndo AndAlso Not SkipsUndoManager AndAlso mUndoManager IsNot Nothing Then mUndoManager.DocumentChanged(Me, e)
            RaiseEvent Changed(Me, e)
            If Not SuspendsUpdates Then
                For Each v As GoView In mViews.ToArray()
                    v.OnDocumentChangedInternal(e)
                Next
            End If
        End Sub

        Public Function StartTransaction() As Boolean
            If mUndoManager Is Nothing Then Return False
            Return mUndoManager.StartTransaction()
        End Function

        Public Function FinishTransaction(tname As String) As Boolean
            If mUndoManager Is Nothing Then Return False
            Return mUndoManager.EndTransaction(True, tname, tname)
        End Function

        Public Function AbortTransaction() As Boolean
            If mUndoManager Is Nothing Then Return False
            Return mUndoManager.EndTransaction(False, Nothing, Nothing)
        End Function

        Public ReadOnly Property CanUndo As Boolean
            Get
                Return mUndoManager IsNot Nothing AndAlso mUndoManager.CanUndo
            End Get
        End Property

        Public ReadOnly Property CanRedo As Boolean
            Get
                Return mUndoManager IsNot Nothing AndAlso mUndoManager.CanRedo
            End Get
        End Property

        Public Sub Undo()
            If CanUndo Then mUndoManager.Undo()
        End Sub

        Public Sub Redo()
            If CanRedo Then mUndoManager.Redo()
        End Sub
    End Class

    ''' <summary>One committed transaction: the changes to undo or redo together.</summary>
    <Serializable()> Public Class GoUndoManagerCompoundEdit
        Public Property Name As String
        Public ReadOnly Property AllEdits As New List(Of GoChangedEventArgs)
    End Class

    ''' <summary>Records document changes made inside transactions, and undoes or redoes whole transactions.</summary>
    <Serializable()> Public Class GoUndoManager
        Private mLevel As Integer
        Private mCurrent As GoUndoManagerCompoundEdit
        Private ReadOnly mEdits As New List(Of GoUndoManagerCompoundEdit)
        Private mIndex As Integer = -1
        Private mUndoing As Boolean

        Public Property Document As GoDocument
        Public Property MaximumEditCount As Integer = 100

        Public ReadOnly Property TransactionLevel As Integer
            Get
                Return mLevel
            End Get
        End Property

        Public ReadOnly Property IsUndoing As Boolean
            Get
                Return mUndoing
            End Get
        End Property

        Public Overridable Function StartTransaction() As Boolean
            mLevel += 1
            If mLevel = 1 Then mCurrent = New GoUndoManagerCompoundEdit()
            Return True
        End Function

        ''' <summary>Ends the innermost transaction; the outermost one is kept for undo only when commit is True and something changed.</summary>
        Public Overridable Function EndTransaction(commit As Boolean, tname As String, pname As String) As Boolean
            If mLevel <= 0 Then Return False
            mLevel -= 1
            If mLevel > 0 Then Return commit
            Dim ce As GoUndoManagerCompoundEdit = mCurrent
            mCurrent = Nothing
            If Not commit OrElse ce Is Nothing OrElse ce.AllEdits.Count = 0 Then Return False
            ce.Name = If(pname, tname)
            ' Anything that had been undone can no longer be redone.
            If mIndex < mEdits.Count - 1 Then mEdits.RemoveRange(mIndex + 1, mEdits.Count - mIndex - 1)
            mEdits.Add(ce)
            If mEdits.Count > MaximumEditCount AndAlso MaximumEditCount > 0 Then mEdits.RemoveAt(0)
            mIndex = mEdits.Count - 1
            Return True
        End Function

        Public Overridable Sub DocumentChanged(sender As Object, e As GoChangedEventArgs)
            If mUndoing OrElse mCurrent Is Nothing Then Return
            If e.Hint = GoDocument.RepaintAll Then Return
            mCurrent.AllEdits.Add(e)
        End Sub

        Public Overridable ReadOnly Property CanUndo As Boolean
            Get
                Return mLevel = 0 AndAlso mIndex >= 0
            End Get
        End Property

        Public Overridable ReadOnly Property CanRedo As Boolean
            Get
                Return mLevel = 0 AndAlso mIndex < mEdits.Count - 1
            End Get
        End Property

        Public ReadOnly Property UndoPresentationName As String
            Get
                Return If(mIndex >= 0, mEdits(mIndex).Name, "")
            End Get
        End Property

        Public Overridable Sub Undo()
            If Not CanUndo Then Return
            Dim ce As GoUndoManagerCompoundEdit = mEdits(mIndex)
            mUndoing = True
            Try
                For i As Integer = ce.AllEdits.Count - 1 To 0 Step -1
                    Apply(ce.AllEdits(i), True)
                Next
            Finally
                mUndoing = False
            End Try
            mIndex -= 1
        End Sub

        Public Overridable Sub Redo()
            If Not CanRedo Then Return
            mIndex += 1
            Dim ce As GoUndoManagerCompoundEdit = mEdits(mIndex)
            mUndoing = True
            Try
                For Each e As GoChangedEventArgs In ce.AllEdits
                    Apply(e, False)
                Next
            Finally
                mUndoing = False
            End Try
        End Sub

        Private Shared Sub Apply(e As GoChangedEventArgs, undo As Boolean)
            Dim obj As GoObject = TryCast(e.Object, GoObject)
            Select Case e.Hint
                Case GoDocument.InsertedObject
                    If obj Is Nothing Then Return
                    If undo Then
                        obj.Remove()
                    Else
                        Dim l As GoLayer = TryCast(e.NewValue, GoLayer)
                        If l IsNot Nothing Then l.Add(obj)
                    End If
                Case GoDocument.RemovedObject
                    If obj Is Nothing Then Return
                    If undo Then
                        Dim l As GoLayer = TryCast(e.OldValue, GoLayer)
                        If l IsNot Nothing Then l.Add(obj)
                    Else
                        obj.Remove()
                    End If
                Case Else
                    If obj IsNot Nothing Then obj.ChangeValue(e, undo)
            End Select
        End Sub

        Public Sub Clear()
            mEdits.Clear()
            mIndex = -1
        End Sub
    End Class

    ''' <summary>The selected objects of a view, the primary one first, with their handles.</summary>
    Public Class GoSelection
        Inherits GoCollection

        Private ReadOnly mView As GoView
        Private ReadOnly mHandles As New Dictionary(Of GoObject, List(Of IGoHandle))

        Public Sub New(view As GoView)
            mView = view
        End Sub

        Public ReadOnly Property View As GoView
            Get
                Return mView
            End Get
        End Property

        Public ReadOnly Property Primary As GoObject
            Get
                Return First
            End Get
        End Property

        ''' <summary>Selects obj, which must be in a document or view.</summary>
        Public Overrides Sub Add(obj As GoObject)
            If obj Is Nothing OrElse Contains(obj) OrElse obj.Layer Is Nothing Then Return
            MyBase.Add(obj)
            obj.OnGotSelection(Me)
            If mView IsNot Nothing Then
                mView.RaiseObjectGotSelection(obj)
                mView.Invalidate()
            End If
        End Sub

        Public Overrides Function Remove(obj As GoObject) As Boolean
            If obj Is Nothing OrElse Not Contains(obj) Then Return False
            MyBase.Remove(obj)
            obj.OnLostSelection(Me)
            RemoveHandlesOwnedBy(obj)
            If mView IsNot Nothing Then
                mView.RaiseObjectLostSelection(obj)
                mView.Invalidate()
            End If
            Return True
        End Function

        Friend Sub RemoveWithChildren(obj As GoObject)
            For Each o As GoObject In CopyArray()
                If o Is obj OrElse o.IsChildOf(obj) Then Remove(o)
            Next
        End Sub

        Public Overrides Sub Clear()
            For Each o As GoObject In CopyArray()
                Remove(o)
            Next
        End Sub

        ''' <summary>Makes obj the only selected object.</summary>
        Public Sub [Select](obj As GoObject)
            For Each o As GoObject In CopyArray()
                If o IsNot obj Then Remove(o)
            Next
            Add(obj)
        End Sub

        Public Sub Toggle(obj As GoObject)
            If Contains(obj) Then Remove(obj) Else Add(obj)
        End Sub

        Public Sub AddAllSelectionHandles()
            For Each o As GoObject In CopyArray()
                o.OnGotSelection(Me)
            Next
            If mView IsNot Nothing Then mView.Invalidate()
        End Sub

        Public Sub RemoveAllSelectionHandles()
            For Each o As GoObject In CopyArray()
                o.OnLostSelection(Me)
            Next
            For Each k As GoObject In mHandles.Keys.ToArray()
                RemoveHandles(k)
            Next
            If mView IsNot Nothing Then mView.Invalidate()
        End Sub

        Public Sub AddHandle(obj As GoObject, handle As IGoHandle)
            If obj Is Nothing OrElse handle Is Nothing Then Return
            Dim l As List(Of IGoHandle) = Nothing
            If Not mHandles.TryGetValue(obj, l) Then
                l = New List(Of IGoHandle)
                mHandles(obj) = l
            End If
            If handle.HandledObject Is Nothing Then handle.HandledObject = obj
            l.Add(handle)
            Dim ho As GoObject = handle.GoObject
            If ho IsNot Nothing AndAlso mView IsNot Nothing Then mView.SelectionHandleLayer.Add(ho)
        End Sub

        Public Sub RemoveHandles(obj As GoObject)
            If obj Is Nothing Then Return
            Dim l As List(Of IGoHandle) = Nothing
            If Not mHandles.TryGetValue(obj, l) Then Return
            mHandles.Remove(obj)
            For Each h As IGoHandle In l
                Dim ho As GoObject = h.GoObject
                If ho IsNot Nothing Then ho.Remove()
            Next
        End Sub

        Private Sub RemoveHandlesOwnedBy(selected As GoObject)
            For Each kv As KeyValuePair(Of GoObject, List(Of IGoHandle)) In mHandles.ToArray()
                If kv.Value.Any(Function(h) h.SelectedObject Is selected) Then RemoveHandles(kv.Key)
            Next
        End Sub

        Public Function GetHandle(obj As GoObject) As IGoHandle
            Dim l As List(Of IGoHandle) = Nothing
            If obj IsNot Nothing AndAlso mHandles.TryGetValue(obj, l) AndAlso l.Count > 0 Then Return l(0)
            Return Nothing
        End Function

        Public Function FindHandleByID(obj As GoObject, id As Integer) As IGoHandle
            Dim l As List(Of IGoHandle) = Nothing
            If obj Is Nothing OrElse Not mHandles.TryGetValue(obj, l) Then Return Nothing
            For Each h As IGoHandle In l
                If h.HandleID = id Then Return h
            Next
            Return Nothing
        End Function

        Public Function GetHandleEnumerable(obj As GoObject) As IEnumerable(Of IGoHandle)
            Dim l As List(Of IGoHandle) = Nothing
            If obj Is Nothing OrElse Not mHandles.TryGetValue(obj, l) Then Return New List(Of IGoHandle)
            Return l.ToArray()
        End Function

        Friend Function AllHandles() As List(Of IGoHandle)
            Dim r As New List(Of IGoHandle)
            For Each l As List(Of IGoHandle) In mHandles.Values
                r.AddRange(l)
            Next
            Return r
        End Function

        ''' <summary>A small square handle at loc that resizes obj when dragged.</summary>
        Public Overridable Function CreateResizeHandle(obj As GoObject, selectedObj As GoObject, loc As PointF, handleid As Integer, filled As Boolean) As IGoHandle
            Dim h As New GoHandle()
            h.HandleID = handleid
            h.HandledObject = obj
            h.SelectedObject = selectedObj
            h.Filled = filled
            h.Style = GoHandleStyle.Rectangle
            h.PlaceAt(loc, mView)
            AddHandle(obj, h)
            Return h
        End Function

        ''' <summary>A frame around obj that shows it is selected.</summary>
        Public Overridable Function CreateBoundingHandle(obj As GoObject, selectedObj As GoObject) As IGoHandle
            Dim h As New GoHandle()
            h.HandleID = GoObject.NoSpot
            h.HandledObject = obj
            h.SelectedObject = selectedObj
            h.IsBoundingHandle = True
            h.Style = GoHandleStyle.Rectangle
            AddHandle(obj, h)
            Return h
        End Function
    End Class

End Namespace
