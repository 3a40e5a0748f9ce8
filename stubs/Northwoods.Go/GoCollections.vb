' Stand-in for Northwoods GoDiagram (Northwoods.Go): collections, enumerators and the small interfaces.

Namespace Northwoods.Go

    Public Interface IGoCollection
        Inherits IEnumerable(Of GoObject)
        Sub Add(obj As GoObject)
        Function Remove(obj As GoObject) As Boolean
        Function Contains(obj As GoObject) As Boolean
        ReadOnly Property Count As Integer
        ReadOnly Property IsEmpty As Boolean
        Function CopyArray() As GoObject()
    End Interface

    Public Interface IGoHandle
        ReadOnly Property GoObject As GoObject
        Property HandleID As Integer
        Property HandledObject As GoObject
        Property SelectedObject As GoObject
        Property CursorName As String
    End Interface

    Public Interface IGoNode
        ReadOnly Property GoObject As GoObject
        ReadOnly Property Links As GoNodeLinkEnumerator
        ReadOnly Property SourceLinks As GoNodeLinkEnumerator
        ReadOnly Property DestinationLinks As GoNodeLinkEnumerator
    End Interface

    Public Interface IGoPort
        ReadOnly Property GoObject As GoObject
        ReadOnly Property Node As IGoNode
        ReadOnly Property Links As GoNodeLinkEnumerator
        Sub AddSourceLink(l As IGoLink)
        Sub AddDestinationLink(l As IGoLink)
        Sub RemoveLink(l As IGoLink)
        Function ContainsLink(l As IGoLink) As Boolean
        Function GetLinkPoint(l As IGoLink, fromEnd As Boolean) As PointF
    End Interface

    Public Interface IGoLink
        ReadOnly Property GoObject As GoObject
        Property FromPort As IGoPort
        Property ToPort As IGoPort
        ReadOnly Property FromNode As IGoNode
        ReadOnly Property ToNode As IGoNode
        Sub OnPortChanged(port As IGoPort)
    End Interface

    ''' <summary>An ordered collection of objects without duplicates.</summary>
    <Serializable()> Public Class GoCollection
        Implements IGoCollection
        Private ReadOnly mItems As New List(Of GoObject)

        Public Overridable Sub Add(obj As GoObject) Implements IGoCollection.Add
            If obj Is Nothing OrElse mItems.Contains(obj) Then Return
            mItems.Add(obj)
        End Sub
        Public Sub AddRange(coll As IEnumerable(Of GoObject))
            If coll Is Nothing Then Return
            For Each o As GoObject In New List(Of GoObject)(coll)
                Add(o)
            Next
        End Sub
        Public Overridable Function Remove(obj As GoObject) As Boolean Implements IGoCollection.Remove
            Return mItems.Remove(obj)
        End Function
        Public Overridable Sub Clear()
            mItems.Clear()
        End Sub
        Public Function Contains(obj As GoObject) As Boolean Implements IGoCollection.Contains
            Return mItems.Contains(obj)
        End Function
        Public ReadOnly Property Count As Integer Implements IGoCollection.Count
            Get
                Return mItems.Count
            End Get
        End Property
        Public ReadOnly Property IsEmpty As Boolean Implements IGoCollection.IsEmpty
            Get
                Return mItems.Count = 0
            End Get
        End Property
        Public ReadOnly Property First As GoObject
            Get
                Return If(mItems.Count > 0, mItems(0), Nothing)
            End Get
        End Property
        Public ReadOnly Property Last As GoObject
            Get
                Return If(mItems.Count > 0, mItems(mItems.Count - 1), Nothing)
            End Get
        End Property
        Public Function CopyArray() As GoObject() Implements IGoCollection.CopyArray
            Return mItems.ToArray()
        End Function
        Public Function GetEnumerator() As GoCollectionEnumerator
            Return New GoCollectionEnumerator(mItems)
        End Function
        Private Function GetEnumerator1() As IEnumerator(Of GoObject) Implements IEnumerable(Of GoObject).GetEnumerator
            Return GetEnumerator()
        End Function
        Private Function GetEnumerator2() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ''' <summary>Walks a snapshot of a list of objects.</summary>
    Public Class GoCollectionEnumerator
        Implements IEnumerator(Of GoObject), IEnumerable(Of GoObject)
        Private ReadOnly mItems As GoObject()
        Private mIndex As Integer = -1
        Public Sub New(items As IEnumerable(Of GoObject))
            mItems = If(items Is Nothing, New GoObject() {}, items.ToArray())
        End Sub
        Public ReadOnly Property Current As GoObject Implements IEnumerator(Of GoObject).Current
            Get
                Return mItems(mIndex)
            End Get
        End Property
        Private ReadOnly Property Current1 As Object Implements IEnumerator.Current
            Get
                Return Current
            End Get
        End Property
        Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
            mIndex += 1
            Return mIndex < mItems.Length
        End Function
        Public Sub Reset() Implements IEnumerator.Reset
            mIndex = -1
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return mItems.Length
            End Get
        End Property
        Public Function GetEnumerator() As GoCollectionEnumerator
            Dim e As New GoCollectionEnumerator(mItems)
            Return e
        End Function
        Private Function GetEnumerator1() As IEnumerator(Of GoObject) Implements IEnumerable(Of GoObject).GetEnumerator
            Return GetEnumerator()
        End Function
        Private Function GetEnumerator2() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>Walks the top-level objects of all the layers of a document or view.</summary>
    Public Class GoLayerCollectionObjectEnumerator
        Inherits GoCollectionEnumerator
        Public Sub New(items As IEnumerable(Of GoObject))
            MyBase.New(items)
        End Sub
        Public Shadows Function GetEnumerator() As GoLayerCollectionObjectEnumerator
            Return Me
        End Function
    End Class

    ''' <summary>Walks the links of a node or port.</summary>
    Public Class GoNodeLinkEnumerator
        Implements IEnumerator(Of IGoLink), IEnumerable(Of IGoLink)
        Private ReadOnly mItems As IGoLink()
        Private mIndex As Integer = -1
        Public Sub New(items As IEnumerable(Of IGoLink))
            mItems = If(items Is Nothing, New IGoLink() {}, items.Distinct().ToArray())
        End Sub
        Public ReadOnly Property Current As IGoLink Implements IEnumerator(Of IGoLink).Current
            Get
                Return mItems(mIndex)
            End Get
        End Property
        Private ReadOnly Property Current1 As Object Implements IEnumerator.Current
            Get
                Return Current
            End Get
        End Property
        Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
            mIndex += 1
            Return mIndex < mItems.Length
        End Function
        Public Sub Reset() Implements IEnumerator.Reset
            mIndex = -1
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return mItems.Length
            End Get
        End Property
        Public Function GetEnumerator() As GoNodeLinkEnumerator
            Return New GoNodeLinkEnumerator(mItems)
        End Function
        Private Function GetEnumerator1() As IEnumerator(Of IGoLink) Implements IEnumerable(Of IGoLink).GetEnumerator
            Return GetEnumerator()
        End Function
        Private Function GetEnumerator2() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
