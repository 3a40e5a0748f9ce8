' Records one flow path as an ordered list of pipes and an ordered list of junctions, each entry
' kept as a pair of a tag and the index that tag resolved to when it was added. AddPipe and the
' PipeTagCommon setter look indexes up through Workspace_Mod. AddPipe also adds the pipe's
' LengthTotalFeet from PipeObj to a running path length, so a pipe must resolve to an index when
' it is added for its length to count. Entries are read back by 1-based position, and
' ReverseObjects flips both lists in place while the summed length stays unchanged.
Option Strict Off
Option Explicit On

Friend Class FlowPath
    Friend Selected As Boolean
    Friend GroupName As String
    ''' <summary>
    ''' Each entry stores the index found for the tag at the moment of adding; later changes to pipe
    ''' indexes elsewhere are not picked up by this list.
    ''' </summary>
    Private Pipes As New List(Of Tuple(Of Integer, Integer)) 'Item1=pipe tag, Item2=pipe index
    Private Junctions As New List(Of Tuple(Of Integer, Integer)) 'Item1=jct tag, Item2=jct index
    ''' <summary>
    ''' Sum of LengthTotalFeet over the added pipes whose index resolved above 0. Only AddPipe
    ''' increases it, and only Clear and the constructor reset it.
    ''' </summary>
    Private mvarPathLengthFeet As Single
    Friend FlowPathLengthFeetOffSet As Single
    Private mvarPipeTagCommon As Integer
    Private mvarPipeIndexCommon As Integer
    Private Sub Class_Initialize_Renamed()
        Pipes.Clear()
        Junctions.Clear()
        mvarPipeTagCommon = 0
        mvarPipeIndexCommon = 0
        mvarPathLengthFeet = 0
        Selected = False
    End Sub
    Friend Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Friend ReadOnly Property NumPipes() As Integer
        Get
            Return Pipes.Count
        End Get
    End Property

    'Item1=pipe tag
    Default Friend ReadOnly Property PipeTag(ByVal Index As Integer) As Integer
        Get
            ' Positions are 1-based over a 0-based list, and position 0 or anything past NumPipes
            ' returns 0 instead of raising. For a two-pipe path, PipeTag(2) reads Pipes(1) and
            ' PipeTag(3) gives 0.
            If Index >= 1 And Index <= NumPipes Then Return Pipes(Index - 1).Item1
            Return 0
        End Get
    End Property

    'Item2=pipe index
    Friend ReadOnly Property PipeIndex(ByVal Index As Integer) As Integer
        Get
            If Index >= 1 And Index <= NumPipes Then Return Pipes(Index - 1).Item2
            Return 0
        End Get
    End Property

    Friend ReadOnly Property PipeTagFirst() As Integer
        Get
            ' An empty path gives 0 here and in the other first and last accessors, which is the
            ' same value an out-of-range position gives.
            If NumPipes >= 1 Then Return Me.PipeTag(1)
            Return 0
        End Get
    End Property

    Friend ReadOnly Property PipeIndexFirst() As Integer
        Get
            If NumPipes >= 1 Then Return Me.PipeIndex(1)
            Return 0
        End Get
    End Property

    Friend ReadOnly Property PipeTagLast() As Integer
        Get
            If NumPipes >= 1 Then Return Me.PipeTag(NumPipes)
            Return 0
        End Get
    End Property

    Friend ReadOnly Property PipeIndexLast() As Integer
        Get
            If NumPipes >= 1 Then Return Me.PipeIndex(NumPipes)
            Return 0
        End Get
    End Property

    Friend Sub AddPipe(ByRef PipeTag As Integer)
        Dim PipeIndex As Integer
        ' The pair is stored even when no index is found, so NumPipes counts it, but only an index
        ' above 0 adds length. Adding pipes of 10 and 25 feet gives a PathLengthFeet of 35.
        PipeIndex = Workspace_Mod.PipeIndexFromTag(PipeTag)
        Pipes.Add(Tuple.Create(PipeTag, PipeIndex))
        If PipeIndex > 0 Then
            With PipeObj(PipeIndex)
                mvarPathLengthFeet = mvarPathLengthFeet + .LengthTotalFeet
            End With
        End If
    End Sub

    Friend ReadOnly Property NumJcts() As Integer
        Get
            Return Junctions.Count
        End Get
    End Property

    'Item1=jct tag
    Friend ReadOnly Property JctTag(ByVal Index As Integer) As Integer
        Get
            If Index >= 1 And Index <= NumJcts Then Return Junctions(Index - 1).Item1
            Return 0
        End Get
    End Property

    'Item2=jct index
    Friend ReadOnly Property JctIndex(ByVal Index As Integer) As Integer
        Get
            If Index >= 1 And Index <= NumJcts Then Return Junctions(Index - 1).Item2
            Return 0
        End Get
    End Property

    Friend Sub AddJct(ByRef JctTag As Integer)
        ' Junctions are stored the same way as pipes, as a tag paired with its resolved index, but
        ' they add nothing to the path length.
        Dim JctIndex As Integer = Workspace_Mod.JctIndexFromTag(JctTag)
        Junctions.Add(Tuple.Create(JctTag, JctIndex))
    End Sub

    ''' <summary>
    ''' Returns every field except Selected and GroupName to its starting value, including the
    ''' length offset.
    ''' </summary>
    Friend Sub Clear()
        Me.Pipes.Clear()
        Me.Junctions.Clear()
        Me.mvarPathLengthFeet = 0
        FlowPathLengthFeetOffSet = 0
        Me.mvarPipeTagCommon = 0
        Me.mvarPipeIndexCommon = 0
    End Sub

    Friend ReadOnly Property PathLengthFeet() As Single
        Get
            PathLengthFeet = mvarPathLengthFeet
        End Get
    End Property

    'legacy data using tags
    'Tag of one of the pipes to help identify a link when there is a bifurcation
    Friend Property PipeTagCommon() As Integer
        Get
            PipeTagCommon = mvarPipeTagCommon
        End Get
        Set
            mvarPipeTagCommon = Value
            ' Setting the tag resolves the index at once. Because PipeIndexCommon has no setter,
            ' it always matches the tag that was last set.
            mvarPipeIndexCommon = Workspace_Mod.PipeIndexFromTag(mvarPipeTagCommon)
        End Set
    End Property

    'index of one of the pipes to help identify a link when there is a bifurcation
    Friend ReadOnly Property PipeIndexCommon() As Integer
        Get
            PipeIndexCommon = mvarPipeIndexCommon
        End Get
    End Property

    Friend Sub ReverseObjects()
        Dim N, M As Integer, C As New List(Of Tuple(Of Integer, Integer))
        ' A path with no pipes returns here, so its junctions are not reversed either.
        If NumPipes = 0 Then Return
        ' The entries are copied out first and then written back from the far end, so no entry is
        ' overwritten before it is read. Pipes A, B, C become C, B, A.
        For N = 0 To NumPipes - 1
            C.Add(Tuple.Create(Pipes(N).Item1, Pipes(N).Item2))
        Next N
        M = NumPipes - 1
        For N = 0 To NumPipes - 1
            Pipes(M) = Tuple.Create(C(N).Item1, C(N).Item2)
            M = M - 1
        Next N

        C.Clear()
        ' Junctions are reversed by the same copy-then-write-back steps, reusing the emptied copy
        ' list.
        For N = 0 To NumJcts - 1
            C.Add(Tuple.Create(Junctions(N).Item1, Junctions(N).Item2))
        Next N
        M = NumJcts - 1
        For N = 0 To NumJcts - 1
            Junctions(M) = Tuple.Create(C(N).Item1, C(N).Item2)
            M = M - 1
        Next N
    End Sub

End Class
