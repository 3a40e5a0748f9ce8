' Groups diagnostic results by main source node and tracks the highest impact seen for each node.
' SourceList creates an empty result list and a None impact for every node when it is built, so
' later lookups by node never miss. Adding an entry that already exists merges it into the stored
' one instead of storing a duplicate. Most IList members only throw outside EXE_Mode; in EXE_Mode
' they do nothing or return the type's default value.
Option Compare Text

Friend Class SourceList
    Implements IList
    ''' <summary>
    ''' Keyed by every source node; each list holds the distinct DiagnosticInfo entries for that
    ''' node.
    ''' </summary>
    Private SourceInfoList As New SortedList(Of ModelDiagnostics_Form.MainSourceNodesEnum, List(Of DiagnosticInfo))
    ''' <summary>
    ''' Holds the highest impact per node. Only UpdateHighestImpact raises it, and only Clear lowers
    ''' it back to None.
    ''' </summary>
    Private HighestImpactList As New SortedList(Of ModelDiagnostics_Form.MainSourceNodesEnum, ModelDiagnostics_Form.ImpactEnum)

    Friend Sub New()

        ' The Integer loop variable is converted to the enum key by Add.
        For Each SourceNodeNum As Integer In [Enum].GetValues(GetType(ModelDiagnostics_Form.MainSourceNodesEnum))
            SourceInfoList.Add(SourceNodeNum, New List(Of DiagnosticInfo))
            HighestImpactList.Add(SourceNodeNum, ModelDiagnostics_Form.ImpactEnum.None)
        Next
    End Sub

    Default Public Property Item(ByVal index As Integer) As Object Implements IList.Item
        Get
            ' The integer is used as a source node key, not as a position, and the result is that
            ' node's List(Of DiagnosticInfo).
            Return SourceInfoList(index)

        End Get
        Set(ByVal value As Object)
            If Not EXE_Mode Then
                Debug.Assert(False)
                Throw New NotImplementedException
            End If
        End Set
    End Property

    Public ReadOnly Property IsReadOnly() As Boolean Implements IList.IsReadOnly
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property IsFixedSize() As Boolean Implements IList.IsFixedSize
        Get
            Return False
        End Get
    End Property


    Public ReadOnly Property Count() As Integer Implements ICollection.Count
        Get
            ' Gives the number of source nodes, not the number of diagnostics. Clear does not
            ' change it.
            Return SourceInfoList.Count
        End Get
    End Property

    Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
        Get
            If Not EXE_Mode Then
                Debug.Assert(True)
                Throw New NotImplementedException
            End If
        End Get
    End Property

    Public ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
        Get
            If Not EXE_Mode Then
                Debug.Assert(True)
                Throw New NotImplementedException
            End If

        End Get
    End Property

    Friend Function Add(ByVal value As Object) As Integer Implements IList.Add

        If Not EXE_Mode Then
            Debug.Assert(True)
            Throw New NotImplementedException
        End If

    End Function

    ''' <summary>
    ''' An entry is already present when its source and test name match an existing entry (see
    ''' DiagnosticInfo.Equals). A repeat never lowers stored values. The result can only go from
    ''' False to True and the impact only rises. Details are filled only when empty, and attached
    ''' objects are merged.
    ''' </summary>
    Friend Sub Add(ByVal SourceIn As ModelDiagnostics_Form.MainSourceNodesEnum, ByRef DiagnosticInfoIn As DiagnosticInfo)

        Dim Index As Integer
        Dim DiagnosticTestList As List(Of DiagnosticInfo) = SourceInfoList(SourceIn)

        'If It is not there then add it to the list, otherwise see if anything needs to be updated
        If Not DiagnosticTestList.Contains(DiagnosticInfoIn) Then
            DiagnosticTestList.Add(DiagnosticInfoIn)
            ' A new entry can raise the node's highest impact straight away.
            Call UpdateHighestImpact(SourceIn, DiagnosticInfoIn.Impact)
        Else

            'All we can make changes to if already entered is result, impact if higher or if results details is empty
            Index = DiagnosticTestList.IndexOf(DiagnosticInfoIn)

            If Not DiagnosticTestList(Index).DiagnosticResult Then
                If DiagnosticInfoIn.DiagnosticResult Then DiagnosticTestList(Index).DiagnosticResult = DiagnosticInfoIn.DiagnosticResult
            End If

            ' For example, if the stored entry is at the lowest impact and the incoming one is
            ' higher, both the entry and the node's highest impact take the incoming value. An
            ' equal or lower incoming impact changes nothing.
            If DiagnosticInfoIn.Impact > DiagnosticTestList(Index).Impact Then
                DiagnosticTestList(Index).Impact = DiagnosticInfoIn.Impact
                Call UpdateHighestImpact(SourceIn, DiagnosticInfoIn.Impact)
            End If

            If String.IsNullOrEmpty(DiagnosticTestList(Index).ResultsDetails) And Not String.IsNullOrEmpty(DiagnosticInfoIn.ResultsDetails) Then DiagnosticTestList(Index).ResultsDetails = DiagnosticInfoIn.ResultsDetails

            ' The check is needed because AttachedObjects stays Nothing when an entry was built
            ' with no attached object.
            If DiagnosticInfoIn.AttachedObjects IsNot Nothing AndAlso DiagnosticInfoIn.AttachedObjects.Count <> 0 Then
                For Each AttachedObject As String In DiagnosticInfoIn.AttachedObjects
                    DiagnosticTestList(Index).NewAttachedObject(AttachedObject)
                Next
            End If

        End If

    End Sub

    Friend Function GetHighestImpact(ByVal SourceIn As ModelDiagnostics_Form.MainSourceNodesEnum) As ModelDiagnostics_Form.ImpactEnum
        Return HighestImpactList(SourceIn)
    End Function

    Public Function Contains(ByVal value As Object) As Boolean Implements IList.Contains
        If Not EXE_Mode Then
            Debug.Assert(False)
            Throw New NotImplementedException
        End If
    End Function

    Public Sub Clear() Implements IList.Clear
        ' The lists are emptied rather than removed, so every node key stays available to Add and
        ' GetHighestImpact.
        For Each SourceNode As ModelDiagnostics_Form.MainSourceNodesEnum In SourceInfoList.Keys
            SourceInfoList(SourceNode).Clear()
            HighestImpactList(SourceNode) = ModelDiagnostics_Form.ImpactEnum.None
        Next
    End Sub

    Public Function IndexOf(ByVal value As Object) As Integer Implements IList.IndexOf
        If Not EXE_Mode Then
            Debug.Assert(False)
            Throw New NotImplementedException
        End If
    End Function

    Public Function IndexOf(ByVal value As ModelDiagnostics_Form.MainSourceNodesEnum) As Object
        ' Gives the node's position in the sorted key order, boxed as Object.
        Return SourceInfoList.IndexOfKey(value)
    End Function

    Public Sub Insert(ByVal index As Integer, ByVal value As Object) Implements IList.Insert
        If Not EXE_Mode Then
            Debug.Assert(False)
            Throw New NotImplementedException
        End If
    End Sub

    Public Sub Remove(ByVal value As Object) Implements IList.Remove
        If Not EXE_Mode Then
            Debug.Assert(False)
            Throw New NotImplementedException
        End If
    End Sub

    Public Sub RemoveAt(ByVal index As Integer) Implements IList.RemoveAt
        If Not EXE_Mode Then
            Debug.Assert(False)
            Throw New NotImplementedException
        End If
    End Sub

    Public Sub CopyTo(ByVal array As Array, ByVal index As Integer) Implements ICollection.CopyTo
        If Not EXE_Mode Then
            Debug.Assert(False)
            Throw New NotImplementedException
        End If
    End Sub

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements IEnumerable.GetEnumerator
        ' Yields one KeyValuePair per source node, pairing the node with its list, in key order.
        Return SourceInfoList.GetEnumerator
    End Function

    Friend Sub UpdateHighestImpact(ByVal SourceIn As ModelDiagnostics_Form.MainSourceNodesEnum, ByVal ImpactIn As ModelDiagnostics_Form.ImpactEnum)
        ' Raises the stored value only, so the result is the maximum of all impacts reported for
        ' the node since the last Clear.
        If ImpactIn > HighestImpactList(SourceIn) Then
            HighestImpactList(SourceIn) = ImpactIn
        End If
    End Sub

End Class

''' <summary>
''' Holds one diagnostic test outcome. Its identity is only the source plus the test name, which is
''' what lets SourceList merge repeated reports.
''' </summary>
Friend Class DiagnosticInfo
    Implements IEquatable(Of DiagnosticInfo)

    Friend Property DiagnosticSource As ModelDiagnostics_Form.DiagnosticSourceEnum
    Friend Property DiagnosticTest As String
    Friend Property DiagnosticResult As Boolean
    Friend Property Impact As ModelDiagnostics_Form.ImpactEnum
    Friend Property ResultsDetails As String
    Friend Property AttachedObjects As List(Of String)

    Friend Sub New(ByVal DiagnosticSourceIn As ModelDiagnostics_Form.DiagnosticSourceEnum, ByVal DiagnosticTestIn As String, ByVal DiagnosticResultin As Boolean,
                   ByVal ImpactIn As ModelDiagnostics_Form.ImpactEnum, ByVal DetailsIn As String, Optional ByVal AttachedObjectIn As String = "")
        DiagnosticSource = DiagnosticSourceIn
        DiagnosticTest = DiagnosticTestIn
        DiagnosticResult = DiagnosticResultin
        Impact = ImpactIn
        ResultsDetails = DetailsIn
        ' An empty or missing attached object leaves AttachedObjects as Nothing.
        NewAttachedObject(AttachedObjectIn)

    End Sub

    Friend Sub NewAttachedObject(ByVal AttachedObjectIn As String)
        If Not String.IsNullOrEmpty(AttachedObjectIn) Then
            If AttachedObjects Is Nothing Then AttachedObjects = New List(Of String)
            ' List.Contains uses the default string comparison, so names that differ only in case
            ' are kept as separate entries.
            If Not AttachedObjects.Contains(AttachedObjectIn) Then
                AttachedObjects.Add(AttachedObjectIn)
            End If
        End If
    End Sub

    ''' <summary>
    ''' List.Contains and IndexOf in SourceList rely on this method. Result, impact, details and
    ''' attached objects are ignored.
    ''' </summary>
    Friend Overloads Function Equals(DiagnosticInfo2 As DiagnosticInfo) As Boolean Implements IEquatable(Of DiagnosticInfo).Equals

        If DiagnosticInfo2 Is Nothing Then Return False

        If DiagnosticSource = DiagnosticInfo2.DiagnosticSource AndAlso
            DiagnosticTest = DiagnosticInfo2.DiagnosticTest Then
            Return True
        Else : Return False
        End If

    End Function

End Class
