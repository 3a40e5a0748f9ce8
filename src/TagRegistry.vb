''' <summary>
''' RegisterType picks which objects this register serves: 2 selects pipes (PipeObj, MaxPipeIndex)
''' and 1 selects junctions (JctObj, MaxJctIndex). The debug headers label anything other than 2 as
''' junctions.
''' </summary>
Friend Class TagRegistry
    '
    '       This class module handles the Tag Registry for objects and junctions which is
    '       how the program keeps track of which tag is associated to each object from
    '       scenario to scenario.  In order to stay compatible with past workspaces where
    '       several objects may share a tag number, this tag registry can have a node for
    '       a single tag and that one tag may be registered in multiple scenarios with separate
    '       children in each scenario.
    '       
    '       Note that this registry can't handle a single tag registered in one scenario
    '       multiple times (two or more pipes with the same tag number in the same scenario).
    '
    '       Each node has the tag tag number along with a "TagRegistryNodeScenario" object
    '       and each "TagRegistryNodeScenario" object has the scenario and a collection
    '       of all children (only if it's registered in more than one scenario)
    '       
    '       If only one scenario has a given tag, each node only holds one "TagRegistryNodeScenario"
    '       object but when say, a second scenario is added with the same tag registered then
    '       the single "TagRegistryNodeScenario" object is converted to a collection with a
    '       "TagRegistryNodeScenario" object for each scenario - this makes it easy to process
    '       them all with simple collection loops - as opposed to having one scenario processed
    '       with a simple variable and the rest with a collection.
    '
    '       Note also that the node is registered in all scenarios where the node info hasn't
    '       changed since the branching point.  For example, if node/object #5 is in scenarios
    '       1, 3 and 5 and we create scenario 6 by branching from scenario 3 it will then be
    '       in scenarios 1, 3, 5 and 6.
    '
    '       As in all cases when Attributes, Pipes, Junctions, Layers, LabelBoxes, Text, etc. are
    '       modified in any way a scenario branch is triggered on the first modicitation for any object/
    '       rawdata/scenariedifferences in the current scenario . . . This code is triggered by the
    '       scenario branch event handler in frmMain.
    '       
    '       The node object includes tag number, a collection of scenarios, each with a
    '       collection of children.
    '
    Friend RegisterType As Integer
    ''' <summary>
    ''' Keyed and sorted by tag number, so Values(Count - 1) is always the highest registered tag. A
    ''' position (index) here is not a tag, and every Add or Remove shifts the positions of all
    ''' later tags.
    ''' </summary>
    Private TagNodeList As SortedList(Of Integer, TagNode)

    'Tag-to-Index map handling
    'this array is sparse -- maxtag in recommended release(s) is less than 1000
    'Note: Raw data processed in 2019.  This seems to indicate max tag is less than 1000 (1 thousand)
    'this array has the capacity for 100,000 (100 thousand) array slots but most will be empty.
    'Perhaps that can be changed in future releases with little problem
    Private mvarThereAreMarkedTags As Boolean
    ''' <summary>
    ''' Declared with upper bound 100000, so slots 0 to 100000 exist. A value of 0 in a slot means
    ''' no object index is mapped to that tag.
    ''' </summary>
    Private mvarTagIndexMap(100000) As Integer
    ''' <summary>
    ''' Clears tags 1 to 100000. Slot 0 keeps whatever it held.
    ''' </summary>
    Friend Sub ClearTagIndexMap()
        Dim n As Integer
        For n = 1 To 100000
            mvarTagIndexMap(n) = 0
        Next
    End Sub

    ''' <summary>
    ''' FileNum 0 opens and later closes TagIndexMap.txt. The default -1 writes to the Debug window.
    ''' Any positive number is taken as a file the caller already opened and will close. AppendFile
    ''' only matters when FileNum is 0.
    ''' </summary>
    Friend Sub dbgPrintTagIndexMap(Optional ByVal FileNum As Integer = -1, _
                                   Optional ByRef AppendFile As Boolean = False)
        '
        Dim IsFileOpen As Boolean = False
        Dim s As String
        Dim n As Integer
        '
        If FileNum = 0 Then
            FileNum = FreeFile()
            If AppendFile Then
                FileOpen(FileNum, BuildFilePath("TagIndexMap.txt", 1, 0), OpenMode.Append)
            Else
                FileOpen(FileNum, BuildFilePath("TagIndexMap.txt", 1, 0), OpenMode.Output)
            End If
            IsFileOpen = True
        End If
        'Print a header
        If RegisterType = 2 Then
            s = "===== Pipe Tag/Index Map ====="
        Else
            s = "===== Junction Tag/Index Map ====="
        End If
        If FileNum > 0 Then
            PrintLine(FileNum, s)
        Else
            Debug.Print(s)
        End If
        ' Only mapped tags (index > 0) are listed. Each one is checked against the object array,
        ' so a stale map entry shows up as Mismatch or Error.
        For n = 1 To 99999
            If mvarTagIndexMap(n) > 0 Then
                'check the index
                If RegisterType = 2 Then
                    If mvarTagIndexMap(n) > MaxPipeIndex Then
                        s = "Error, PipeIndex doesn't exist"
                    Else
                        If PipeObj(mvarTagIndexMap(n)).Number = n Then
                            s = "OK"
                        Else
                            s = "Mismatch, PipeObj(n).Number = " & ToSTR(PipeObj(mvarTagIndexMap(n)).Number)
                        End If
                    End If
                Else
                    If mvarTagIndexMap(n) > MaxJctIndex Then
                        s = "Error, JctIndex doesn't exist"
                    Else
                        If JctObj(mvarTagIndexMap(n)).Number = n Then
                            s = "OK"
                        Else
                            s = "Mismatch, JctObj(n).Number = " & ToSTR(JctObj(mvarTagIndexMap(n)).Number)
                        End If
                    End If
                End If
                s = "Tag: " & ToSTR(n) & " is index " & ToSTR(mvarTagIndexMap(n)) & ", " & s
                'print this tag
                If FileNum > 0 Then
                    PrintLine(FileNum, s)
                Else
                    Debug.Print(s)
                End If
            End If
        Next
        'print footer with double bar == ==
        If FileNum > 0 Then
            PrintLine(FileNum, "==============================")
        Else
            Debug.Print("==============================")
        End If
        If IsFileOpen Then FileClose(FileNum)
    End Sub


    Friend Function GetObjIndexFromTag(ByRef TagNumber As Integer) As Integer

        ' Tags 1 to 100000 are looked up, and anything else returns 0 (no object). Tag 100000 is
        ' accepted here although IsTagOKToUse rejects it.
        If TagNumber > 0 And TagNumber <= 99999 Then
            Return mvarTagIndexMap(TagNumber)
        ElseIf TagNumber = 100000 Then
            Return mvarTagIndexMap(TagNumber)
        Else
            Return 0
        End If

    End Function


    Friend Sub dbgPrintTagsInCurrentScenario(Optional ByVal FileNum As Integer = -1)
        '
        If EXE_Mode Then
            On Error Resume Next
        End If
        '
        'List which tags are in the current scenario and verify they are properly indexed
        '
        Dim n As Integer
        Dim TagIndex As Integer
        Dim IsFileOpen As Boolean = False
        Dim IndexOK As Boolean
        Dim s As String
        Dim wkStr As String

        If FileNum = 0 Then
            FileNum = FreeFile()
            ' This always overwrites TagIndexMap.txt, even if dbgPrintTagIndexMap wrote it with
            ' append.
            FileOpen(FileNum, BuildFilePath("TagIndexMap.txt", 1, 0), OpenMode.Output)
            IsFileOpen = True
        End If
        s = "===== Tag Index Map for: " & ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).FullPath & " ====="
        If FileNum > 0 Then
            PrintLine(FileNum, s)
        Else
            Debug.Print(s)
        End If

        For n = 0 To TagNodeList.Count - 1
            With TagNodeList.Values(n)
                If .IsTagInCurrentScenario Then
                    IndexOK = True
                    Select Case RegisterType
                        Case 2
                            wkStr = "P"
                            TagIndex = PipeIndexFromTag(.TagNumber)
                            If TagIndex <= 0 Or TagIndex > MaxPipeIndex Then
                                IndexOK = False
                            Else
                                If PipeObj(TagIndex).Number <> .TagNumber Then IndexOK = False
                            End If
                        Case 1
                            wkStr = "J"
                            TagIndex = JctIndexFromTag(.TagNumber)
                            If TagIndex <= 0 Or TagIndex > MaxJctIndex Then
                                IndexOK = False
                            Else
                                If JctObj(TagIndex).Number <> .TagNumber Then IndexOK = False
                            End If
                    End Select
                    s = wkStr & ToSTR(.TagNumber) & " index = " & ToSTR(TagIndex)
                    If Not IndexOK Then
                        s = s & " INDEX ERROR"
                    Else
                        s = s & " OK"
                    End If
                    If FileNum > 0 Then
                        PrintLine(FileNum, s)
                    Else
                        Debug.Print(s)
                    End If
                End If
            End With
        Next
        If IsFileOpen Then FileClose(FileNum)
    End Sub

    ''' <summary>
    ''' This only delegates to each node, so no register positions change and the loop needs no
    ''' special order.
    ''' </summary>
    Friend Sub DuplicateScenarioTags(ByRef OriginalPathScenario As String, ByRef NewPathScenario As String)
        '
        'this sub needs to replicate each register entry from the original to the new
        'scenario path provided (parent scenario to the current scenario)
        '
        If EXE_Mode Then
            On Error Resume Next
        End If
        '
        Dim i As Integer
        '
        'Go through to every tag in the register and add the new scenario
        For i = 0 To TagNodeList.Count - 1
            TagNodeList.Values(i).DuplicateScenarioTags(OriginalPathScenario, NewPathScenario)
        Next
    End Sub

    ''' <summary>
    ''' Returns the position in the sorted list, or -1 when the tag is not registered. The position
    ''' is only valid until the next tag is added or removed.
    ''' </summary>
    Friend Function GetTagRegIndex(ByRef TagNumber As Integer) As Integer
        If TagNodeList.ContainsKey(TagNumber) Then
            Return TagNodeList.IndexOfKey(TagNumber)
        Else
            Return -1
        End If
    End Function


    Friend Function IsTagOKToUse(ByRef CheckTag As Integer) As Boolean
        '
        If EXE_Mode Then
            On Error Resume Next
        End If
        '
        'returns true if the tag is not-used -- some times referred to as available
        'CheckTag is only able to check standard length tags -- not zAjR (length = 100000)
        '
        'added cleanup to verify to remove deleted tags from register
        '
        If CheckTag < 1 Or CheckTag > 99999 Then
            ' Only tags 1 to 99999 can be handed out, so 0, negatives and 100000 are never
            ' available.
            Return False
        ElseIf Not TagNodeList.ContainsKey(CheckTag) Then
            Return True
        Else
            'see if the only reason it's in the register is because it was deleted but
            'has not been completely cleaned-up (removed from the tag register)
            Dim TrueFlag As Boolean = True
            ' A registered tag may only be waiting for cleanup after being marked deleted. The
            ' fast cleanup does nothing unless some tag was marked since the last cleanup, and it
            ' can remove nodes, so the key is tested again afterwards.
            CleanUpDeletedTags(TrueFlag) 'Do a fast Cleanup
            If Not TagNodeList.ContainsKey(CheckTag) Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

    Friend Sub DeleteTag(ByRef TagNumber As Integer, ByRef ScenarioPathName As String, ByRef MarkOnly As Boolean)
        If EXE_Mode Then
            On Error Resume Next
        End If
        '
        Dim Index As Integer
        '
        'tagnumber will typically be the current tag -- the program doesn't let
        'many tags be deleted.  Other tags may be automatically deleted in this way
        'when two pipes are merged.
        '
        'do nothing if this tag is not in the register
        Index = GetTagRegIndex(TagNumber)
        ' An unregistered tag returns here, before its index-map slot is cleared.
        If Index < 0 Then Exit Sub
        '
        If MarkOnly Then
            'add or update this scenario for this tag to indicate it is deleted
            TagNodeList(TagNumber).SetAsDeleted(ScenarioPathName)
            ' This flag is what lets a later fast CleanUpDeletedTags do real work. Without it,
            ' marked tags would stay registered and their numbers could not be reused.
            mvarThereAreMarkedTags = True
        Else
            ' we're permanently removing this tag from the register -- this shouldn't
            ' happen unless no scenario is using this tag -- it is up to the calling sub
            ' to determine if this tag is not used by any scenario and in that case to remove
            ' it from the register permanently.
            TagNodeList(TagNumber).RemoveScenario(ScenarioPathName)
        End If
        '
        If TagNodeList(TagNumber).NumScenarios = 0 Then
            'safe to remove this node -- if all scenarios have removed or marked this
            'tag as deleted then this node need not be kept
            TagNodeList.Remove(TagNumber)
        End If
        'clear mapped index for consistency
        mvarTagIndexMap(TagNumber) = 0
    End Sub

    ''' <summary>
    ''' Returns the sorted-list position of the tag, not the tag number. ObjJctType is stored only
    ''' when the node is first created, so a tag that is already registered keeps its original type.
    ''' </summary>
    Friend Function AddTag(ByVal AddTagNumber As Integer, _
            ByVal ScenarioPathName As String, _
            Optional ByVal ObjJctType As Integer = 0) As Integer
        '
        'ObjJctType is optional (0 = not an object or junction)
        'In order to KISS we should only concern ourselves with the case where it's optional
        '
        If EXE_Mode Then
            On Error Resume Next
        End If
        '
        Dim Index As Integer
        Dim NewTagRegItem As TagNode
        '
        'handles the addition of a tag number from the current scenario
        'usually used when the scenarios have diverged and object with the same
        'tag need to be added

        ' first check to see if the tag exists -- if it does just add the scenario
        Index = TagNodeList.IndexOfKey(AddTagNumber)

        If Index >= 0 Then
            'add the scenario too
            TagNodeList.Values(Index).AddScenario(ScenarioPathName)
            Return Index
        Else
            'create new registration item
            NewTagRegItem = New TagNode
            With NewTagRegItem
                .TagNumber = AddTagNumber
                .ObjJctType = ObjJctType
                .AddScenario(ScenarioPathName)
            End With
            'add item to the register
            TagNodeList.Add(AddTagNumber, NewTagRegItem)
            ' The position is looked up again after Add because insertion keeps the list sorted.
            ' For example, adding tag 7 to tags 5 and 9 puts 7 at position 1 and moves 9 to
            ' position 2.
            Index = TagNodeList.IndexOfKey(AddTagNumber)
            Return Index
        End If
    End Function


    Friend Function FindNextTag(Optional ByRef SuggestedTag As Integer = -1) As Integer
        'THIS ROUTINE WILL CHECK IF SUGGESTED TAG# (IF AVAILABLE) OTHERWISE FIND LAST TAG#
        'USED & RETURN THE NEXT SEQUENTIAL TAG#
        'THIS ROUTINE WILL NEVER RETURN A 0 UNLESS TAGGED OUT OF AVAIL. TAGS
        'NOTE THAT IF FindNextTag DOES NOT return a valid tag
        'this function should handle the reuse of tags much better then
        'we have in the past
        '
        If EXE_Mode Then
            On Error Resume Next
        End If
        '
        Dim NextTag As Integer
        '
        'clean up the register to ensure deleted tags (which technically aren't
        'deleted yet according to the register are actually deleted now
        Dim TrueFlag As Boolean = True
        ' Runs before choosing a tag, so numbers freed by marked deletions can be handed out
        ' again.
        CleanUpDeletedTags(TrueFlag) 'Fast Cleanup
        '
        'use the last used tags or specific increments - whichever is greater
        'we make an initial pass here and then the "Do Until" loop below makes
        'sure we have a tag that isn't used make not flagged as deleted
        'it also handles any reused or not-availabe tags.
        '
        If SuggestedTag > 0 Then
            ' A suggested tag is used only if it is unregistered. SuggestedTag itself is never
            ' changed.
            If TagNodeList.ContainsKey(SuggestedTag) Then
                NextTag = -1
            Else
                NextTag = SuggestedTag
            End If
        Else
            NextTag = -1
        End If
        Do
            If TagNodeList.Count = 0 Then
                ' An empty register always yields 1, even when a free SuggestedTag was given.
                NextTag = 1
            Else
                If NextTag < 0 Then
                    If RegisterType = 2 Then
                        ' Candidate is the highest registered tag plus the workspace increment.
                        ' For example, with a highest tag of 40 and an increment of 10 the result
                        ' is 50.
                        NextTag = TagNodeList.Values(TagNodeList.Count - 1).TagNumber + ComponentData.WorkspacePref.AutoIncPipeLabel
                    Else
                        NextTag = TagNodeList.Values(TagNodeList.Count - 1).TagNumber + ComponentData.WorkspacePref.AutoIncJctLabel
                    End If
                End If
            End If
        Loop While TagNodeList.ContainsKey(NextTag) ' repeat if tag exists or is not free
        '
        If NextTag > 99999 Then  'we need to find first tag returned
            NextTag = 1          'when tagged out
            Do While TagNodeList.ContainsKey(NextTag)
                NextTag = NextTag + 1
            Loop
            If NextTag > 99999 Then   'now tagged out
                ' 0 means every tag from 1 to 99999 is registered.
                NextTag = 0
            End If
        End If
        Return NextTag
    End Function

    Friend Function IsTagInCurrentScenario(ByRef CheckTag As Integer) As Boolean
        '
        If EXE_Mode Then
            On Error Resume Next
        End If
        '
        Dim Index As Integer
        '
        'returns true if the indicated tag is used in the current scenario and is 
        'not deleted in the current scenario
        'this function is used to display the object symbols
        '
        'the routine will first check to see if this tag is in the current
        'scenario.  If not the object is likely already part of a parent and has
        'not been modified or even possibly deleted with only the possibility of
        'it being modified in this scenario

        Index = GetTagRegIndex(CheckTag)
        If Index < 0 Then Return False
        Return TagNodeList.Values(Index).IsTagInCurrentScenario
    End Function

    Friend Function IsTagUsedInAParentScenario(ByRef CheckTag As Integer) As Boolean
        '
        If EXE_Mode Then
            On Error Resume Next
        End If
        '
        'returns true if the indicated tag is used in a scenario but not current scenario
        '
        Dim Index As Integer
        Dim ScenPath As String
        '
        Index = GetTagRegIndex(CheckTag)
        If Index < 0 Then Return False
        '
        ScenPath = ComponentData.ScenarioMgr.CurrentPathName
        Return TagNodeList.Values(Index).IsTagUsedInAParentScenario(ScenPath)
    End Function

    ''' <summary>
    ''' Scenario indexes run from 1 to NumScenarios, and anything outside that range is False. Any
    ''' exception also returns False.
    ''' </summary>
    Friend Function IsTagUsedInSceanrioIndex(CheckTag As Integer, ByVal CheckScenarioIndex As Integer) As Boolean
        Dim Index As Integer
        Dim CheckScenarioFullPath As String

        Try
            'validate scenario Index -- also true if current path
            If CheckScenarioIndex <= 0 Or CheckScenarioIndex > ComponentData.ScenarioMgr.NumScenarios Then Return False

            Index = GetTagRegIndex(CheckTag)
            If Index < 0 Then Return False
            CheckScenarioFullPath = ComponentData.ScenarioMgr.Scenario(CheckScenarioIndex).FullPath
            If TagNodeList.Values(Index).IsTagInScenario(CheckScenarioFullPath) Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try
    End Function

    Friend Function IsTagUsedInSceanrioFullName(ByVal CheckTag As Integer, ByVal CheckScenarioFullPath As String) As Boolean
        Dim Index As Integer

        Try
            ' A path unknown to the scenario manager gives index 0 here, and the answer is False.
            If ComponentData.ScenarioMgr.GetScenarioIndex(CheckScenarioFullPath) = 0 Then Return False

            Index = GetTagRegIndex(CheckTag)
            If Index < 0 Then Return False
            If TagNodeList.Values(Index).IsTagInScenario(CheckScenarioFullPath) Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try
    End Function

    Friend Function IsTagUsedInAnyScenario(ByVal CheckTag As Integer, ByVal IgnoreCurrnetScenario As Boolean) As Boolean
        If EXE_Mode Then
            On Error Resume Next
        End If
        '
        Dim Index As Integer
        '
        'returns true if the tag is used in the current scenario OR
        'in any parent scenario depending upon flag value
        '
        Index = GetTagRegIndex(CheckTag)
        If Index < 0 Then Return False
        '
        If TagNodeList(CheckTag).NumScenarios = 1 And IgnoreCurrnetScenario Then
            '
            'check if it's a tag only used in the current scenario
            If TagNodeList.Values(Index).IsTagInCurrentScenario Then
                Return False
            Else
                Return True
            End If
        ElseIf TagNodeList(CheckTag).NumScenarios = 0 Then
            '
            'tag not used or registered --> ought to be available for use
            Return False
        Else
            ' More than one scenario always counts as used, whether or not any of them has the tag
            ' marked deleted.
            Return True
        End If
    End Function

    Friend Function GetJctTypeFromTag(ByVal CheckTag As Integer) As Integer
        Dim Index As Integer

        Index = GetTagRegIndex(CheckTag)
        If Index < 0 Then Return -1

        ' Me(Index) goes through the default property, which works by register position, so the
        ' position from GetTagRegIndex is the right argument.
        Return Me(Index).ObjJctType
    End Function

    Friend ReadOnly Property NumTagsUsed() As Integer
        Get
            'equal to the actual number of tags stored in the tag register
            Return TagNodeList.Count
        End Get
    End Property

    Friend Default ReadOnly Property TagNode(Index As Integer) As TagNode
        Get
            If EXE_Mode Then
                On Error Resume Next
            End If
            '
            If Index >= 0 And Index <= TagNodeList.Count - 1 Then Return TagNodeList.Values(Index)
        End Get
    End Property


    ''' <summary>
    ''' Rebuilds the map from the object array. If two objects carry the same tag, the higher index
    ''' wins. An object numbered 0 writes to slot 0.
    ''' </summary>
    Friend Sub ResetTagIndexMap()
        Dim n As Integer

        ClearTagIndexMap()
        If RegisterType = 2 Then
            For n = 1 To MaxPipeIndex
                mvarTagIndexMap(PipeObj(n).Number) = n
            Next
        ElseIf RegisterType = 1 Then
            For n = 1 To MaxJctIndex
                mvarTagIndexMap(JctObj(n).Number) = n
            Next
        End If
    End Sub

    Friend Sub UpdateTagIndexMap(ByRef TagNumber As Integer, ByRef NewObjIndex As Integer)
        If TagNumber > 0 And TagNumber <= 99999 Then
            mvarTagIndexMap(TagNumber) = NewObjIndex
        ElseIf TagNumber = 100000 Then
            ' Tags outside 1 to 100000 are ignored, so no map entry is written for them.
            mvarTagIndexMap(TagNumber) = NewObjIndex
        End If
    End Sub


    Friend Sub dbgPrintTagRegister(Optional FileNum As Integer = -1)
        Dim TagIndex As Integer
        Dim Cntr As Integer
        Dim Scenario As String
        Dim s As String
        Dim IsFileOpen As Boolean = False

        If FileNum = 0 Then
            FileNum = FreeFile()
            FileOpen(FileNum, BuildFilePath("TagRegister.txt", 1, 0), OpenMode.Output)
            IsFileOpen = True
        End If
        s = "There are " & TagNodeList.Count.ToString & " tags registered."
        If FileNum > 0 Then
            PrintLine(FileNum, s)
        Else
            Debug.Print(s)
        End If

        For TagIndex = 0 To TagNodeList.Count - 1
            With TagNodeList.Values(TagIndex)
                s = "Tag #" & ToSTR(.TagNumber) & " (index =" & ToSTR(TagIndex) & _
                    ") is registered in " & ToSTR(.NumScenarios) & " scenarios."
                If FileNum > 0 Then
                    PrintLine(FileNum, s)
                Else
                    Debug.Print(s)
                End If
                s = ""
                ' TagNodeScenarios is listed with a 0-based scenario position, which is not the
                ' scenario manager's 1-based index.
                For ScenNum As Integer = 0 To .NumScenarios - 1
                    If ScenNum = 0 Then
                        s = "   (#" & ToSTR(ScenNum) & ") " & .ScenarioListItem(ScenNum)
                    Else
                        s = s & ", (#" & ToSTR(ScenNum) & ") " & .ScenarioListItem(ScenNum)
                    End If
                Next
                If Not String.IsNullOrEmpty(s) Then
                    If FileNum > 0 Then
                        PrintLine(FileNum, s)
                    Else
                        Debug.Print(s)
                    End If
                End If
            End With
        Next
        'now list by scenario
        If FileNum > 0 Then
            PrintLine(FileNum, "========================")
        Else
            Debug.Print("========================")
        End If

        For ScenNum As Integer = 1 To ScenarioMgr.NumScenarios
            Scenario = ScenarioMgr.Scenario(ScenNum).FullPath
            s = "*** Scenario: " & Scenario & " ***"
            If FileNum > 0 Then
                PrintLine(FileNum, s)
            Else
                Debug.Print(s)
            End If
            s = ""
            Cntr = 0
            For TagIndex = 0 To TagNodeList.Count - 1
                If TagNodeList.Values(TagIndex).IsTagInScenario(Scenario) Then
                    Cntr = Cntr + 1
                    s = s & " " & ToSTR(TagNodeList.Values(TagIndex).TagNumber)
                End If
                ' Wraps the per-scenario tag list every 25 tags. The block after the loop prints
                ' any remainder.
                If Cntr = 25 Then
                    If FileNum > 0 Then
                        PrintLine(FileNum, s)
                    Else
                        Debug.Print(s)
                    End If
                    s = ""
                    Cntr = 0
                End If
            Next
            If Cntr > 0 Then
                If FileNum > 0 Then
                    PrintLine(FileNum, s)
                Else
                    Debug.Print(s)
                End If
                s = ""
                Cntr = 0
            End If
        Next
        If IsFileOpen Then FileClose(FileNum)
    End Sub

    Friend Function GetTagDictionary(ByVal ReturnOnlyNotInScenario As Boolean, ByVal ExcludeDeletedTags As Boolean) As Dictionary(Of Integer, Boolean)
        Dim Map As New Dictionary(Of Integer, Boolean)
        Dim IsInSCenario As Boolean
        Dim IsDeleted As Boolean

        For idx As Integer = 0 To TagNodeList.Count - 1
            IsInSCenario = TagNodeList.Values(idx).IsTagInCurrentScenario
            ' A tag that has a deleted mark is left out only when no parent of the current
            ' scenario still uses it.
            If ExcludeDeletedTags AndAlso TagNodeList.Values(idx).NumDeleted > 0 Then
                IsDeleted = Not TagNodeList.Values(idx).IsTagUsedInAParentScenario(ComponentData.ScenarioMgr.CurrentPathName)
            Else : IsDeleted = False
            End If

            If Not IsDeleted Then
                If Not ReturnOnlyNotInScenario Then
                    ' Tag numbers are unique keys in the register, so Add cannot throw on a
                    ' duplicate here.
                    Map.Add(TagNodeList.Keys(idx), IsInSCenario)
                Else
                    If Not IsInSCenario Then
                        Map.Add(TagNodeList.Keys(idx), IsInSCenario)
                    End If
                End If
            End If
        Next

        Return Map
    End Function


    Friend Sub RemoveAllTagsForScenario(ByRef ScenarioPathName As String)
        'this sub searches through all the tags in the tag register
        'and removes any references to this scenario in the register
        'this sub is called by the scenario manager when one or
        'more scenarios are deleted from the workspace
        'if the tag no longer exists in any scenario then the entire tag
        'node is removed from the register.

        'NOTE - it appears to be rare that this sub is meant to physically remove a tag
        '       out of the tag registery, however it handles that and ought to be able
        '       to handle it without a problem.

        If EXE_Mode Then
            On Error Resume Next
        End If
        '
        'Go through to every tag in the register and remove them from the specific scenario that has been deleted
        Dim Tag As Integer
        ' Nothing is removed here, so a forward loop is sound. A node left with no scenarios stays
        ' registered until CleanUpOneDeletedTagIndex removes it, because that routine treats
        ' NumScenarios = 0 as removable.
        For Tag = 0 To TagNodeList.Count - 1
            'should remove this scenario but leave the tag in the register
            '  if it's used in other scenarios
            TagNodeList.Values(Tag).RemoveScenario(ScenarioPathName)
        Next
    End Sub

    Private Sub Class_Initialize_Renamed()
        'this sets up the registery -- the register itself will be
        'initialized when the first tag is added.
        TagNodeList = New SortedList(Of Integer, TagNode)
    End Sub

    Friend Sub New()
        Class_Initialize_Renamed()
    End Sub
    Private Sub Class_Terminate_Renamed()
        'relases all tag nodes from the sorted list
        TagNodeList = Nothing
    End Sub
    Protected Overrides Sub Finalize()
        Class_Terminate_Renamed()
        MyBase.Finalize()
    End Sub

    Friend Sub UnDeleteTag(ByRef TagNumber As Integer, ByRef ScenarioPathName As String)
        '
        If EXE_Mode Then
            On Error Resume Next
        End If
        '
        'used when undoing a DeleteTag action -- also clears Marked as Deleted
        '
        Dim Index As Integer
        '
        Index = GetTagRegIndex(TagNumber)
        If Index < 0 Then Exit Sub
        TagNodeList(TagNumber).UnmarkTagDeletion(ScenarioPathName)
        'deletion tag should be removed -- sent to another module
        ' to handle each of the states where the tag is used or if not used
        ' in any scenario or node
    End Sub

    Friend Sub CleanUpDeletedTags(Optional ByRef FastCleanUp As Boolean = False)

        'cleans up all deleted tags in all scenarios

        'this sub may best be used before any major function that requires an unused tag
        'to be returned which will not be part of any existing scenario -- like adding 
        'an object or modifing one with a new tag.

        If EXE_Mode Then
            On Error Resume Next
        End If
        '
        If LoadingSCDifferences Then
            ' While scenario differences are loading, nothing is cleaned and
            ' mvarThereAreMarkedTags is kept. Marked tags therefore stay pending for the next
            ' cleanup.
            Exit Sub
        End If
        'first FastCleanUp will check a flag which will be set by the DeletedTag sub
        'if this flag is false then we know no tags have been marked during the
        'current program update, so we don't need to run a full cleanup.
        If FastCleanUp Then
            ' The fast path skips the full pass when nothing has been marked since the last
            ' cleanup.
            If Not mvarThereAreMarkedTags Then Exit Sub
        End If

        Dim Index As Integer
        'start at the last item and go back to make it easier to remove
        For Index = TagNodeList.Count - 1 To 0 Step -1
            CleanUpOneDeletedTagIndex(Index)
        Next
        'reset flag
        mvarThereAreMarkedTags = False
    End Sub

    Friend Sub CleanUpOneDeletedTagIndex(ByVal TagIndex As Integer)
        Dim TagNumber As Integer
        Dim CurrentPathName As String

        'removes tag from index at TagIndex
        If TagNodeList.Values(TagIndex).NumDeleted > 0 Or TagNodeList.Values(TagIndex).NumScenarios = 0 Then
            ' The tag number is captured first because DeleteTag may remove the node, after which
            ' TagIndex no longer points to it.
            TagNumber = TagNodeList.Keys(TagIndex)
            'remove this scenario from the chidren in the scenario node
            CurrentPathName = ComponentData.ScenarioMgr.CurrentPathName
            'Remove any children for all Deleted tag nodes
            TagNodeList.Values(TagIndex).ClearDeletedChildren(RegisterType, CurrentPathName)

            'now remove all references from all rawdatascenariodifferences
            '   RawData.Dif files in all scenarios for this registertype and tagnumber
            ComponentData.RawDataManager.RemoveAllReferencesOfTag(TagNumber, RegisterType, ComponentData.ScenarioMgr.CurrentNumber)

            'remove this scenario and the node from the register
            DeleteTag(TagNumber, CurrentPathName, False)
        End If
    End Sub

    Friend Sub CleanUpOneDeletedTagNumber(ByVal TagNumber As Integer)

        'removes tag from index at TagIndex
        Dim TagIndex As Integer

        ' Converts the number to a position first. An unregistered tag is a no-op.
        TagIndex = GetTagRegIndex(TagNumber)
        If TagIndex < 0 Then Exit Sub
        CleanUpOneDeletedTagIndex(TagIndex)
    End Sub

    Friend Sub ChangeTag(ByRef OldTag As Integer, ByRef NewTag As Integer, _
                                ByRef ScenarioPathName As String, ByRef ObjIndex As Integer, _
                                Optional ByRef ObjJctType As Integer = 0)
        '
        If EXE_Mode Then
            On Error Resume Next
        End If
        '
        'Changes the OldTag currently registered to a NewTag in the ScenarioPathName scenario
        'used by frmPropLine to change an undefined pipe (OldTag = 0) to it's true tag and also
        'used anytime a pipe tag is renumbered *this is not currently streamlined* (2 steps, not 1)
        'Changes the NewTagMap() to the ObjIndex provided as well
        '
        'also handles when special junction types or NOT are entered (ObjJctType = 0 and OldTag = 0
        'shouldn't be added to the tag registry
        Dim NewTagIndex As Integer
        Dim OldTagIndex As Integer
        'ObjJctType will be 0 for pipes and will be Normal, Surge, etc. for junctions
        '
        'have an option for old tag = 0.  In this case it's a new tag label (no
        'oldtag to be deleted)
        If OldTag = 0 Then
            ' OldTag 0 means nothing was registered before, so the only work is registering the
            ' new tag and its children.
            NewTagIndex = AddTag(NewTag, ScenarioPathName, ObjJctType)
            TagNodeList.Values(NewTagIndex).AddChildren(RegisterType, ScenarioPathName)
            'update index
            mvarTagIndexMap(NewTag) = ObjIndex
        Else
            'add the NEWtag to the register
            NewTagIndex = AddTag(NewTag, ScenarioPathName, ObjJctType)

            'update the node's scenario and children to reflect the change
            OldTagIndex = GetTagRegIndex(OldTag)
            If OldTagIndex >= 0 Then
                ' NewTagIndex must be used before DeleteTag runs. Removing the old node could
                ' shift the new tag's position.
                TagNodeList.Values(OldTagIndex).ChangeChildren(RegisterType, ScenarioPathName, NewTag, NewTagIndex)
            End If

            'and remove the OLD TAG from this scenario in the tag registery
            DeleteTag(OldTag, ScenarioPathName, False)
            'update index
            mvarTagIndexMap(NewTag) = ObjIndex
        End If
    End Sub

    Friend Sub ChangeScenarioName(ByRef OldName As String, ByRef NewName As String)
        '
        'changes the ScenarioPathName from the Old name to the New name
        '
        If EXE_Mode Then
            On Error Resume Next
        End If
        '
        Dim Tag As Integer
        '
        For Tag = 0 To TagNodeList.Count - 1
            ' Renaming does not add or remove nodes, so register positions stay valid through the
            ' loop.
            TagNodeList.Values(Tag).ChangeScenarioName(OldName, NewName)
        Next
    End Sub

End Class
