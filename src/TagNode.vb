''' <summary>
''' Tracks which scenarios one joint or pipe tag belongs to, as a list of scenario path strings. A
''' path prefixed with "*!" marks the tag as deleted in that scenario, and a counter records how
''' many such marks exist. Lookups use exact string matches, so a marked entry does not count as
''' membership. The hierarchy methods ask ScenarioMgr which scenarios descend from a given path, and
''' then add entries, hand them to another node in JctTagRegister or PipeTagRegister, or clear them
''' along with scenario and raw data references. When EXE_Mode is set, most methods run under On
''' Error Resume Next, so errors there are skipped silently.
''' </summary>
Friend Class TagNode

    Friend TagNumber As Integer '       Tag Number
    Friend ObjJctType As Integer '      1 = joint, 2 = pipe
    Friend NextTagIndex As Integer '    Index into either Joint or Pipe Array 
    Friend PreviousTagIndex As Integer ' Index into either Joint or Pipe Array 
    Friend WorkspaceSector As Integer 'Index into Scenario's Sector array 0 -5
    Friend WorksapceLabelSector As Integer 'Index into Scenario's Sector array 0 -5
    ''' <summary>
    ''' Counts the "*!" entries in the list. SetAsDeleted raises it, and UnmarkTagDeletion and
    ''' RemoveScenario lower it.
    ''' </summary>
    Private mvarNumDeleted As Integer
    ''' <summary>
    ''' Entries added through AddScenario are never duplicated, and both plain and "*!" paths are
    ''' stored here.
    ''' </summary>
    Private mvarScenarioList As List(Of String)

    '   ADDED WHEN TAGS CAN BE IMPORTED/COPIED FROM ANOTHER SCENARIO
    '   NEED TO PICKUP ANY TAG IN THAT SCENARIO AND ADD IT TO THIS SCENARIO

    Friend Sub DuplicateScenarioTags(ByRef OriginalScenarioPath As String, ByRef NewScenarioPath As String)
        If EXE_Mode Then On Error Resume Next

        Dim I As Integer
        ' For an empty list n is -1, so the loop body never runs.
        Dim n As Integer = mvarScenarioList.Count - 1

        For I = 0 To n
            'IF TAG IS IN ORIGINAL SCENARIO
            If mvarScenarioList(I) = OriginalScenarioPath Then
                'ADD TAG TO NEW SCENARIO
                AddScenario(NewScenarioPath)
                ' One add is enough because AddScenario ignores a path that is already present.
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' A tag marked "*!" in the current scenario reports False here, because only the plain path
    ''' matches.
    ''' </summary>
    Friend Function IsTagInCurrentScenario() As Boolean
        If EXE_Mode Then On Error Resume Next
        Dim ScenarioPathName As String
        ScenarioPathName = ScenarioMgr.CurrentPathName
        If IsTagInScenario(ScenarioPathName) Then
            Return True
        Else
            Return False
        End If
    End Function

    Friend Function IsTagInScenario(ByVal ScenarioPathName As String) As Boolean

        Dim I As Integer

        Dim n As Integer = mvarScenarioList.Count - 1

        For I = 0 To n
            If mvarScenarioList(I) = ScenarioPathName Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Returns False when the given scenario has no parent. Otherwise it returns True if the given
    ''' scenario descends from any listed scenario, deleted or not.
    ''' </summary>
    Friend Function IsTagUsedInAParentScenario(ByRef ScenarioPathName As String) As Boolean
        If EXE_Mode Then On Error Resume Next

        If ScenarioMgr.Scenario(ScenarioMgr.GetScenarioIndex(ScenarioPathName)).Parent = "" Then
            'Error: The active scenario has no parent scenario.
            Return False
        Else
            Dim I As Integer
            Dim pname As String

            Dim n As Integer = mvarScenarioList.Count - 1
            For I = 0 To n
                pname = mvarScenarioList(I)
                ' Strips the deletion mark so that deleted entries still count as ancestors, for
                ' example "*!Base" is checked as "Base".
                If pname.StartsWith("*!") Then
                    pname = pname.Substring(2)
                End If
                If ScenarioMgr.IsScenarioADescendantOf(ScenarioPathName, pname) Then
                    Return True
                End If
            Next
        End If
        Return False
    End Function
    ''' <summary>
    ''' With the list {"A"}, SetAsDeleted("A") gives {"*!A"} and NumDeleted 1. Calling it again
    ''' finds no plain "A", sees "*!A" is present and changes nothing. SetAsDeleted("B") appends
    ''' "*!B" and raises the count to 2.
    ''' </summary>
    Friend Sub SetAsDeleted(ByRef ScenarioPathName As String)

        If EXE_Mode Then On Error Resume Next
        Dim J As Integer
        Dim Found As Boolean = False

        Dim n As Integer = mvarScenarioList.Count - 1
        For J = 0 To n
            If mvarScenarioList(J) = ScenarioPathName Then
                If mvarScenarioList(J).StartsWith("*!") = False Then
                    'Marks the tag as deleted in the given scenario.
                    mvarScenarioList(J) = "*!" & mvarScenarioList(J)
                    mvarNumDeleted += 1
                    Found = True
                    Exit For
                End If
            End If
        Next
        If Found = False Then
            Dim sPath As String = String.Concat("*!", ScenarioPathName)
            If mvarScenarioList.Contains(sPath) = False Then
                AddScenario(sPath)
                mvarNumDeleted += 1
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reverses a mark by swapping "*!path" back to the plain path in place. If no mark exists,
    ''' nothing changes. An entry that SetAsDeleted appended for an unlisted scenario becomes a
    ''' plain membership here.
    ''' </summary>
    Friend Sub UnmarkTagDeletion(ByRef ScenarioPathName As String)
        If EXE_Mode Then On Error Resume Next
        Dim J As Integer
        'create path name with negative indicator '*!'
        Dim sPath As String = String.Concat("*!", ScenarioPathName)

        Dim n As Integer = mvarScenarioList.Count - 1

        For J = 0 To n
            If mvarScenarioList(J) = sPath Then
                'removes the deleted mark
                mvarScenarioList(J) = ScenarioPathName
                mvarNumDeleted -= 1
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Tries the plain path first, then the "*!" form. Only removing the marked form lowers the
    ''' deleted count, and the check keeps the count from going below zero.
    ''' </summary>
    Friend Sub RemoveScenario(ByRef ScenarioPathName As String)
        If EXE_Mode Then On Error Resume Next
        Dim J As Integer
        Dim sPathName As String = ScenarioPathName  'copy sPath in case a negative indicator
        Dim bNeedToDecreaseNum As Boolean
        J = mvarScenarioList.IndexOf(ScenarioPathName)
        If J < 0 Then         'try with negative indicator
            sPathName = String.Concat("*!", ScenarioPathName)
            J = mvarScenarioList.IndexOf(sPathName)
            If J >= 0 Then bNeedToDecreaseNum = True
        End If
        If J >= 0 Then
            ' List.Remove drops the first entry that matches sPathName, which is the same entry
            ' IndexOf found.
            mvarScenarioList.Remove(sPathName)
            If bNeedToDecreaseNum And mvarNumDeleted > 0 Then mvarNumDeleted -= 1
        End If
    End Sub

    Friend Sub AddScenario(ByRef ScenarioPathName As String)
        If EXE_Mode Then On Error Resume Next
        If mvarScenarioList.Contains(ScenarioPathName) = False Then
            mvarScenarioList.Add(ScenarioPathName)
        End If

    End Sub

    Friend ReadOnly Property NumDeleted() As Integer
        Get
            Return mvarNumDeleted
        End Get
    End Property
    Friend ReadOnly Property NumScenarios() As Integer
        Get
            Return mvarScenarioList.Count
        End Get
    End Property
    ''' <summary>
    ''' An index outside 0 to Count - 1 falls through without a Return, so the property yields
    ''' Nothing.
    ''' </summary>
    Default Friend ReadOnly Property ScenarioListItem(ByVal Index As Integer) As String
        Get
            If EXE_Mode Then On Error Resume Next
            If Index >= 0 And Index <= mvarScenarioList.Count - 1 Then
                Return mvarScenarioList.Item(Index)
            End If
        End Get
    End Property
    Private Sub Class_Initialize_Renamed()
        TagNumber = 0
        ObjJctType = 0
        NextTagIndex = 0
        PreviousTagIndex = 0
        mvarNumDeleted = 0
        ' The list is created here, so every other member can index it without a null check.
        mvarScenarioList = New List(Of String)
    End Sub
    Friend Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Visits ScenarioMgr scenarios 1 to NumScenarios. For each one that descends from
    ''' ScenarioPathName, it removes this tag from that scenario's joint or pipe set, drops the
    ''' scenario entry in plain or marked form, and purges raw data references by scenario position.
    ''' </summary>
    Friend Sub ClearDeletedChildren(ByRef ObjType As Integer, ByRef ScenarioPathName As String)
        If EXE_Mode Then On Error Resume Next
        Dim Count As Integer
        For Count = 1 To ScenarioMgr.NumScenarios

            Dim aScenario As Scenario = ScenarioMgr.Scenario(Count)
            'deletes a deleted tag and all descendants
            If ScenarioMgr.IsScenarioADescendantOf(aScenario.FullPath, ScenarioPathName) Then
                aScenario.RemoveScenarioJctPipe(ObjType, TagNumber)
                RemoveScenario(aScenario.FullPath)
                RawDataManager.RemoveAllReferencesOfTag(TagNumber, ObjType, Count)
            End If
            aScenario = Nothing
        Next

    End Sub
    ''' <summary>
    ''' Moves each listed scenario that descends from ScenarioPathName to the node at NewIndex in
    ''' the joint register (ObjType 1) or pipe register (ObjType 2), then removes it from this node.
    ''' </summary>
    Friend Sub ChangeChildren(ByRef ObjType As Integer, ByRef ScenarioPathName As String, ByRef NewTag As Integer, ByRef NewIndex As Integer)
        If EXE_Mode Then On Error Resume Next

        'must traverse tag scenario list backwards because
        ' we will be removing from it
        Dim Count As Integer
        Dim LocalN As Integer = mvarScenarioList.Count - 1
        For Count = LocalN To 0 Step -1
            If ScenarioMgr.IsScenarioADescendantOf(mvarScenarioList(Count), ScenarioPathName) Then
                If ObjType = 1 Then
                    JctTagRegister(NewIndex).AddScenario(mvarScenarioList(Count))
                ElseIf ObjType = 2 Then
                    PipeTagRegister(NewIndex).AddScenario(mvarScenarioList(Count))
                End If
                RemoveScenario((mvarScenarioList(Count)))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Adds the plain path of every scenario that descends from ScenarioPathName. Both branches add
    ''' the same path, and an ObjType other than 1 or 2 adds nothing.
    ''' </summary>
    Friend Sub AddChildren(ByRef ObjType As Integer, ByRef ScenarioPathName As String)
        If EXE_Mode Then On Error Resume Next
        Dim Count As Integer
        For Count = 1 To ScenarioMgr.NumScenarios
            Dim aScenario As Scenario = ScenarioMgr.Scenario(Count)
            If ScenarioMgr.IsScenarioADescendantOf(aScenario.FullPath, ScenarioPathName) Then
                If ObjType = 1 Then
                    AddScenario(aScenario.FullPath)
                ElseIf ObjType = 2 Then
                    AddScenario(aScenario.FullPath)
                End If
            End If
            aScenario = Nothing
        Next
    End Sub
    Friend Sub ChangeScenarioName(ByRef OldName As String, ByRef NewName As String)
        If EXE_Mode Then On Error Resume Next
        ' Only an exact match is renamed, so a "*!OldName" entry keeps its old name.
        Dim index As Integer = mvarScenarioList.IndexOf(OldName)
        If index >= 0 Then
            mvarScenarioList(index) = NewName
        End If
    End Sub


End Class
