' Holds an ordered group of independent parameters, one per position in Children, each carrying
' its own distribution. Reordering and duplicating work by index on that list. CopyMeFrom makes
' deep copies of the children. IsEquivalentTo and GetDifferenceList compare against such a copy
' child by child, in position order, for undo/redo. IsDefined requires every child to be defined
' and, through ActualEvalCountMismatch, all children to yield the same number of values.
Namespace Parametric
<DebuggerDisplay("ParamIndependentCollection {Name}")>
Public Class ParamIndependentCollection
    Public Sub New()
        ' Children is created empty here, so the other members can use it without a null check.
        Children = New List(Of ParamIndependent)
        ShowExpanded = True
    End Sub

    Public Sub New(name As String)
        Me.New
        Me.Name = name
    End Sub

    Public Property Name As String
    Public Property Children As List(Of ParamIndependent)
    Public Property ShowOnlyFirstChild As Boolean
    Public Property ShowExpanded As Boolean


#Region "Functions related to child r params, and defined-ness of this collection"

    ''' <summary>
    ''' The target index applies to the list after removal. Moving index 0 to 2 in A, B, C, D
    ''' removes A to leave B, C, D, then inserts at 2, giving B, C, A, D. Both indexes must be in
    ''' range for the list at that step, or List throws ArgumentOutOfRangeException.
    ''' </summary>
    Friend Sub MoveChildParam(toMoveChildIndex As Integer, targetChildIndex As Integer)
        Dim toMoveParamIndependent = Children(toMoveChildIndex)
        Children.RemoveAt(toMoveChildIndex)
        Children.Insert(targetChildIndex, toMoveParamIndependent)
    End Sub

    ''' <summary>
    ''' Deep-copies the child through ParamIndependent.CopyMeFrom, appends " - Copy" to its name,
    ''' and places it right after the original, shifting later children up by one.
    ''' </summary>
    Friend Sub DuplicateChildParam(childIndex As Integer)
        Dim newlyCreatedParamIndependent = New ParamIndependent
        newlyCreatedParamIndependent.CopyMeFrom(Children(childIndex))
        newlyCreatedParamIndependent.Name &= " - Copy"
        Children.Insert(childIndex + 1, newlyCreatedParamIndependent)
    End Sub

    ''' <summary>
    ''' Clears this collection's children and refills it with new ParamIndependent copies, so later
    ''' edits to either collection's children do not reach the other.
    ''' </summary>
    Friend Sub CopyMeFrom(otherParamIndependentCollection As ParamIndependentCollection)
        Name = otherParamIndependentCollection.Name
        ShowOnlyFirstChild = otherParamIndependentCollection.ShowOnlyFirstChild
        ShowExpanded = otherParamIndependentCollection.ShowExpanded
        Children.Clear()
        For Each rParam In otherParamIndependentCollection.Children
            Dim newlyCreatedRParam = New ParamIndependent
            newlyCreatedRParam.CopyMeFrom(rParam)
            Children.Add(newlyCreatedRParam)
        Next

    End Sub

    ''' <summary>
    ''' ShowExpanded is left out here and in GetDifferenceList, so expanding or collapsing alone is
    ''' not treated as a change. Children must match in count and at each position, so reordering
    ''' counts as a difference.
    ''' </summary>
    Friend Function IsEquivalentTo(otherParamIndependentCollection As ParamIndependentCollection) As Boolean
        If Name <> otherParamIndependentCollection.Name Then Return False
        If ShowOnlyFirstChild <> otherParamIndependentCollection.ShowOnlyFirstChild Then Return False
        If Children.Count <> otherParamIndependentCollection.Children.Count Then Return False
        For childIndex = 0 To Children.Count - 1
            If Not Children(childIndex).IsEquivalentTo(otherParamIndependentCollection.Children(childIndex)) Then Return False
        Next childIndex
        Return True
    End Function

    Friend Shared Function GetDifferenceList(oldItem As ParamIndependentCollection, newItem As ParamIndependentCollection) As List(Of Tuple(Of String, String, String))
        Dim ret = New List(Of Tuple(Of String, String, String))
        'Name As String: x
        'Children As List(Of ParamIndependent): x
        'ShowOnlyFirstChild As Boolean = True: x
        If oldItem.Name <> newItem.Name Then
            ret.Add(New Tuple(Of String, String, String)("Parameter collection Name", oldItem.Name, newItem.Name))
        End If
        'Show only first child
        If oldItem.ShowOnlyFirstChild <> newItem.ShowOnlyFirstChild Then
            ret.Add(New Tuple(Of String, String, String)("Show Only First Child", oldItem.ShowOnlyFirstChild.ToString, newItem.ShowOnlyFirstChild.ToString))
        End If
        'Count of children
        If oldItem.Children.Count <> newItem.Children.Count Then
            ret.Add(New Tuple(Of String, String, String)("Count of child parameters", oldItem.Children.Count.ToString, newItem.Children.Count.ToString))
        End If
        'Children comparison
        Dim maxIndex = Math.Max(oldItem.Children.Count, newItem.Children.Count) - 1
        For i = 0 To maxIndex
            If i < oldItem.Children.Count AndAlso i < newItem.Children.Count Then
                For Each tup In ParamIndependent.GetDifferenceList(oldItem.Children(i), newItem.Children(i))
                    ret.Add(New Tuple(Of String, String, String)("Child parameter " & i.ToString & ": " & tup.Item1, tup.Item2, tup.Item3))
                Next
            ElseIf i < oldItem.Children.Count Then
                ret.Add(New Tuple(Of String, String, String)("Child parameter " & i.ToString & ": Existence", "Yes", "No"))
            ElseIf i < newItem.Children.Count Then
                ret.Add(New Tuple(Of String, String, String)("Child parameter " & i.ToString & ": Existence", "No", "Yes"))
            End If
        Next

        Return ret
    End Function

    ''' <summary>
    ''' Undefined when the collection is empty, when ShowOnlyFirstChild is set yet more than one
    ''' child exists, when any child is undefined, or when the children's value counts differ.
    ''' </summary>
    Friend Function IsDefined() As Boolean
        If Me.Children.Count = 0 Then Return False
        If ShowOnlyFirstChild AndAlso Children.Count > 1 Then Return False
        For Each rParam In Children
            If Not rParam.IsDefined Then Return False
        Next
        If ActualEvalCountMismatch Then Return False
        Return True
    End Function

    'For composite params, the count must be identical, so this simply checks that
    Friend ReadOnly Property ActualEvalCountMismatch As Boolean
        Get
            ' The first child's ActualEvalCount is the reference, and i only marks that first
            ' pass. Counts 4, 4, 5 return True at the third child, while zero or one child never
            ' mismatches.
            If Me.Children.Count > 1 Then
                Dim evalCount As Integer
                Dim i = 0
                For Each rParam In Children
                    If i = 0 Then evalCount = rParam.Distribution.ActualEvalCount
                    If rParam.Distribution.ActualEvalCount <> evalCount Then Return True
                    i += 1
                Next
                Return False
            Else
                Return False
            End If
        End Get
    End Property

#End Region


End Class
End Namespace
