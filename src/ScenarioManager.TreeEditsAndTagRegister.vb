Imports System.Text
Partial Friend Class ScenarioManager

    'Index of the topmost new scenario while CloneScenario copies children; 0 at all other times.
    Private mvarCloneRootIndex As Int32

    'KEY: ParentScenarioPathName VALUE: List of ScenarioPathNames where the Parent is first in the list (the Parent is a descendant of itself)


    Friend Sub RemoveChildrenTags(ByRef ObjType As Int32, ByRef ScenarioPathName As String, ByRef ObjTag As Int32)
        If EXE_Mode Then On Error Resume Next
        Dim i As Int32
        ' Every scenario is tested, since descendants can sit anywhere in the array.
        For i = 1 To mvarNumScenarios
            With mvarScenario(i)
                If IsScenarioADescendantOf(.FullPath, ScenarioPathName) Then
                    .RemoveScenarioJctPipe(ObjType, ObjTag)
                End If
            End With
        Next
    End Sub
    Private Sub ChangePathsOnRename(ByRef OldPath As String, ByRef NewPath As String, ByRef CalledFromScenarioManagerForm As Boolean, ByVal IgnoreScenIndex As Integer)

        If EXE_Mode Then On Error Resume Next

        Dim ScenPath As String
        Dim i As Int32

        ' Grandchildren are matched on Parent = this child's old FullPath. For that reason the
        ' recursive call and the registry, annotation and dictionary renames must all run before
        ' FullPath is overwritten at the end. IgnoreScenIndex is passed through the recursion; 0
        ' skips nothing, since indices start at 1.
        For i = 1 To mvarNumScenarios
            If mvarScenario(i).Parent = OldPath And Not i = IgnoreScenIndex Then
                With mvarScenario(i)
                    .Parent = NewPath
                    ScenPath = NewPath & ScenarioPathSeparator & .Name

                    UpdateCurrentName(.FullPath, ScenPath, CalledFromScenarioManagerForm)
                    ChangePathsOnRename(.FullPath, ScenPath, CalledFromScenarioManagerForm, IgnoreScenIndex)
                    JctTagRegister.ChangeScenarioName(.FullPath, ScenPath)
                    PipeTagRegister.ChangeScenarioName(.FullPath, ScenPath)
                    AnnotationMgr.ChangeScenarioName(.FullPath, ScenPath)

                    RenameScenarioDictionaryName(i, .FullPath, ScenPath)

                    .FullPath = ScenPath
                    If mvarCurrentPathName = ScenPath Then mvarCurrentNumber = i
                End With
            End If
        Next i
    End Sub
    Friend Function CloneScenario(ByVal ChildScenarioIndex As Int32, ByRef NewParentPathName As String,
                                  ByRef IncludeChildren As Boolean, Optional ByRef NewCloneName As String = "") As Int32

        'Creates a copy of the scenario specified by ChildScenarioIndex as a child of the scenario NewParentPathName.
        'The copy is named NewCloneName (or, if NewCloneName is empty, after the copied scenario); GetNonDupName
        'makes this name unique among the scenarios with the same parent.

        'AddScenario is called to create a scenario with this name.
        'Then the data sructure of the new scenario is copied from the 
        'scenario specified by ChildScenarioIndex.

        If EXE_Mode Then On Error Resume Next

        Dim SimpleScenName As String
        Dim VeryNewScenarioName As String
        Dim NewScenarioIndex As Int32
        Dim ErrCode As Int32
        Dim CopyEntireRootNode As Boolean

        If ChildScenarioIndex > 0 Then
            If NewCloneName.Length = 0 Then
                SimpleScenName = mvarScenario(ChildScenarioIndex).Name
            Else
                SimpleScenName = NewCloneName
            End If
            CopyEntireRootNode = True
        Else
            ' A negative index flags a partial copy. CopyEntireRootNode is False, and NewCloneName
            ' is used as given, with no fallback to the source name.
            ChildScenarioIndex = -ChildScenarioIndex
            SimpleScenName = NewCloneName
            CopyEntireRootNode = False
        End If

        SimpleScenName = GetNonDupName(SimpleScenName, NewParentPathName) 'get unique name, in case there are other scens with same name and parent
        If Not String.IsNullOrEmpty(NewParentPathName) Then
            VeryNewScenarioName = NewParentPathName & ScenarioPathSeparator & SimpleScenName
        Else
            VeryNewScenarioName = SimpleScenName
        End If

        ErrCode = AddScenario(SimpleScenName, VeryNewScenarioName, NewParentPathName)
        NewScenarioIndex = GetScenarioIndex(VeryNewScenarioName)

        ' Either a non-zero error code or a missing index means the add failed. No data is copied
        ' and 0 is returned.
        If ErrCode <> 0 Or NewScenarioIndex = 0 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Return 0
        End If

        mvarScenario(NewScenarioIndex).CopyMeFrom(mvarScenario(ChildScenarioIndex), CopyEntireRootNode)
        mvarScenario(NewScenarioIndex).CopyArchiveDataFrom(ChildScenarioIndex)
        SetRawDataRefForScenarios(NewScenarioIndex)

        If IncludeChildren Then
            Dim IsCloneRoot As Boolean = (mvarCloneRootIndex = 0)
            If IsCloneRoot Then mvarCloneRootIndex = NewScenarioIndex
            Dim ChildIndexList As New List(Of Integer)
            ' Children are cloned in ascending TreeNodeIndex order. Two children with the same
            ' TreeNodeIndex would make Add throw.
            Dim ChildrenTreeNodeDict As New SortedDictionary(Of Integer, Integer)  'Key = TreeNodeIndex of child, Value = Index for this child in mvarScenario()
            For i = 1 To mvarNumScenarios
                If mvarScenario(i).Parent = mvarScenario(ChildScenarioIndex).FullPath And i <> mvarCloneRootIndex Then ChildIndexList.Add(i)
            Next i
            For i = 0 To (ChildIndexList.Count - 1)
                ChildrenTreeNodeDict.Add(mvarScenario(ChildIndexList.Item(i)).TreeNodeIndex, ChildIndexList.Item(i))
            Next i
            For Each kvp As KeyValuePair(Of Integer, Integer) In ChildrenTreeNodeDict
                Dim ScenToCloneFrom = kvp.Value
                ' Recursive clones pass a positive index and no name. Each child therefore copies
                ' its entire root node and keeps its own simple name, made unique under the new
                ' clone. The value returned here is an index, not an error code.
                ErrCode = CloneScenario(ScenToCloneFrom, VeryNewScenarioName, IncludeChildren:=IncludeChildren)
            Next
            If IsCloneRoot Then mvarCloneRootIndex = 0
        End If

        Return NewScenarioIndex
    End Function

    Friend Function GetNonDupName(ByRef NewName As String, ByRef ParentPath As String, Optional ByRef ScenarioIndex As Integer = 0) As String
        If EXE_Mode Then On Error Resume Next

        'returns a scenario name, based on the suggested name NewName, that does
        'not duplicate the name of any other existing scenario with the same parent.
        'the suggested name is only accepted if it is not a duplicate; otherwise, an 
        'ordinal number is appended to the suggestd name in parentheses  to make it unique: "       (2)"
        'additional ordinals may be added if necesary to make the name unique: "       (3)"

        'in appending ordinals, if the suggested name has a disconnectd scenario tag (" (*)") on it 
        'the ordinal is inserted before the disconnected scenario tag."

        Dim SimpleScenName As String
        Dim ScenarioPathName As String
        Dim iDisconTag As Integer, IsDisconnectedSimpleName As Boolean

        iDisconTag = FindDisconnectTagInName(NewName)
        ' A tagged suggestion keeps the tag on every candidate; an untagged one never gains it.
        If iDisconTag >= 0 Then
            SimpleScenName = NewName.Substring(0, iDisconTag)
            IsDisconnectedSimpleName = True
        Else
            SimpleScenName = NewName
            IsDisconnectedSimpleName = False
        End If

        Dim n As Integer = 1
        Dim TestName = SimpleScenName
        If IsDisconnectedSimpleName Then
            'This is a disconnected scenario
            TestName &= DisconnectedScenarioTag
        End If

        Dim NameIsGood As Boolean
        Do
            If Not String.IsNullOrEmpty(ParentPath) Then
                ScenarioPathName = ParentPath & ScenarioPathSeparator & TestName
            Else
                ScenarioPathName = TestName
            End If

            NameIsGood = True
            ' iDisconTag is reused here as the scenario counter. ScenarioIndex excludes the
            ' scenario being renamed, so its own current path never counts as a clash. Only full
            ' paths are compared, so a name need only be unique among siblings.
            For iDisconTag = 1 To mvarNumScenarios
                If (mvarScenario(iDisconTag).FullPath = ScenarioPathName) And (iDisconTag <> ScenarioIndex) Then
                    'name duplicates another name; increment the ordinal and create a new, updated candidate name
                    NameIsGood = False
                    n = n + 1
                    ' Ordinals start at 2 and are appended with no space, before any tag. If "Run"
                    ' is taken the candidates are "Run(2)", then "Run(3)"; with the tag, the
                    ' second try is "Run(2) (*)". The scan restarts from index 1 after each
                    ' change, so every candidate is checked against all scenarios.
                    TestName = SimpleScenName & "(" & ToSTR(n) & ")"
                    If IsDisconnectedSimpleName Then
                        'This is a disconnected scenario
                        TestName &= DisconnectedScenarioTag
                    End If
                    Exit For
                End If
            Next
        Loop Until NameIsGood

        Return TestName

    End Function

    Friend Function DoesCurrentHaveDataAvailable() As Boolean
        If EXE_Mode Then On Error Resume Next

        DoesCurrentHaveDataAvailable = mvarScenario(mvarCurrentNumber).IsThereOutputDataAvailable
    End Function
    Private Sub UpdateCurrentName(ByRef OldPath As String, ByRef NewPath As String, ByRef CalledFromScenarioManagerForm As Boolean)
        If EXE_Mode Then On Error Resume Next

        ' Only a rename of the current scenario reaches the loaded junction and pipe objects,
        ' whose ScenarioName must follow the new path.
        If mvarCurrentPathName = OldPath Then
            Dim i As Int32
            For i = 1 To MaxJctIndex
                If JctObj(i).ScenarioName = OldPath Then JctObj(i).ScenarioName = NewPath
            Next i
            For i = 1 To MaxPipeIndex
                If PipeObj(i).ScenarioName = OldPath Then PipeObj(i).ScenarioName = NewPath
            Next i

            CurrentPathName = NewPath
            If CalledFromScenarioManagerForm Then
                FORMMDI.displayStatus(GetTrimmedScenarioName(mvarCurrentPathName, "Scenario: "))
            End If
        End If

    End Sub
    Friend Sub GetParentJctInfo(ByRef Index As Int32, ByRef Tag As Int32, ByRef DataString As String)
        If EXE_Mode Then On Error Resume Next

        ' Indices run from 1 to NumParentJcts. Outside that range, Tag and DataString keep the
        ' caller's values.
        If Index > 0 And Index <= NumParentJcts Then
            Tag = mvarParentJctTags(Index)
            DataString = mvarParentJctData(Index)
        End If
    End Sub
    Friend Sub GetParentPipeInfo(ByRef Index As Int32, ByRef Tag As Int32, ByRef DataString As String)
        If EXE_Mode Then On Error Resume Next

        ' Same range rule as the junction version, bounded by NumParentPipes.
        If Index > 0 And Index <= NumParentPipes Then
            Tag = mvarParentPipeTags(Index)
            DataString = mvarParentPipeData(Index)
        End If
    End Sub
    ''' <summary>
    ''' AncestorPosition 1 is the parent and 2 is the grandparent. If the chain ends, or a parent
    ''' path is not in the index dictionary, this returns "" and 0. With AncestorPosition 0 or less
    ''' the loop is skipped, AncestorIndex becomes RefScenarioIndex and AncestorPath is Nothing.
    ''' </summary>
    Friend Sub GetScenarioAncestor(ByRef RefScenarioIndex As Integer, ByRef AncestorPosition As Integer,
                                   ByRef AncestorPath As String, ByRef AncestorIndex As Integer)
        If EXE_Mode Then On Error Resume Next

        Dim TestIndex As Integer = RefScenarioIndex
        Dim ParentPath As String
        Dim Generation As Integer = 0
        While Generation < AncestorPosition
            ParentPath = mvarScenario(TestIndex).Parent
            If String.IsNullOrWhiteSpace(ParentPath) Then
                AncestorPath = ""
                AncestorIndex = 0
                Exit Sub
            Else
                TestIndex = GetScenarioIndex(ParentPath)
                Generation += 1
                If TestIndex <= 0 Then
                    AncestorPath = ""
                    AncestorIndex = 0
                    Exit Sub
                End If
            End If
        End While
        AncestorPath = ParentPath
        AncestorIndex = TestIndex
    End Sub
    ''' <summary>
    ''' Returns 0 for an unknown path; scenarios are numbered from 1, so 0 is never a valid index.
    ''' </summary>
    Friend Function GetScenarioIndex(ByRef ScenarioPathName As String) As Int32
        If EXE_Mode Then On Error Resume Next

        If mvarScenarioNameIndexDictionary.ContainsKey(ScenarioPathName) Then
            GetScenarioIndex = mvarScenarioNameIndexDictionary(ScenarioPathName)
        Else
            GetScenarioIndex = 0
        End If
    End Function
    ''' <summary>
    ''' Returns the index when exactly one scenario has this simple name, 0 when none does, and -1
    ''' when several do; the same name can repeat under different parents.
    ''' </summary>
    Friend Function GetScenarioIndexFromSimpleName(ByVal ScenarioNameOnly As String) As Int32
        Dim i As Int32
        Dim FirstMatch As Int32 = 0
        For i = 1 To mvarNumScenarios
            If mvarScenario(i).Name = ScenarioNameOnly Then
                If FirstMatch = 0 Then
                    FirstMatch = i
                Else
                    Return -1
                End If
            End If
        Next i
        Return FirstMatch
    End Function
    Friend Function GetScnearioGeneration(ByVal ScenarioPathName As String) As Integer
        ' Example: "Base/Alt/Run" gives 2; a path with no "/" gives 0.
        Return ScenarioPathName.Split("/"c).Length - 1
    End Function
    Friend Sub PromoteChild(ByRef ChildScenarioIndex As Int32, Optional ByRef CalledFromScenarioManagerForm As Boolean = False)
        If EXE_Mode Then On Error Resume Next

        Dim GrandParentPath As String
        Dim GrandParentIndex As Int32
        ' Position 2 is the grandparent. A scenario without one returns here with nothing changed.
        Me.GetScenarioAncestor(ChildScenarioIndex, 2, GrandParentPath, GrandParentIndex)
        If GrandParentIndex = 0 Then Exit Sub

        ' The child and all its descendants leave only the old parent's descendant list. The
        ' grandparent and higher ancestors still contain them after the move.
        mvarScenarioHierarchyDictionary.Item(mvarScenario(ChildScenarioIndex).Parent).Remove(mvarScenario(ChildScenarioIndex).FullPath)
        For Each ScenPath As String In mvarScenarioHierarchyDictionary.Item(mvarScenario(ChildScenarioIndex).FullPath)
            mvarScenarioHierarchyDictionary.Item(mvarScenario(ChildScenarioIndex).Parent).Remove(ScenPath)
        Next

        Cursor.Current = Cursors.WaitCursor
        mvarScenario(ChildScenarioIndex).ResetDataAsChildOf(GrandParentIndex, CalledFromScenarioManagerForm, False)
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' The selected index keeps its slot but is renamed to NewScenarioName and becomes the inserted
    ''' level. A new scenario takes the original simple name, data, notes and flags one level down,
    ''' and the original children move under it. Returns the new index, or 0 on a bad index or a
    ''' failed add.
    ''' </summary>
    Friend Function InsertScenaroAbove(ByRef SelectedScenarioIndex As Integer, NewScenarioName As String) As Int32
        Dim ErrNum As Int32
        Dim ChildScenarioIndex As Int32
        Dim ChildScenarioName As String
        Dim ChildScenarioOldPath As String
        Dim ChildScenarioNewPath As String
        Dim SelectedScenarioName As String

        If SelectedScenarioIndex < 1 Or SelectedScenarioIndex > mvarNumScenarios Then Return 0

        SelectedScenarioName = Me.Scenario(SelectedScenarioIndex).Name
        ChildScenarioOldPath = Me.Scenario(SelectedScenarioIndex).FullPath

        ' ForceRename makes the name unique among siblings, so this rename cannot be refused.
        ' UpdateChildren:=False leaves the children's Parent at the old path, so
        ' ChangePathsOnRename below can move them under the new child instead.
        Me.RenameScenario(SelectedScenarioIndex, NewScenarioName, CalledFromScenarioManagerForm:=False, ForceRename:=True, UpdateChildren:=False)
        ChildScenarioNewPath = Me.Scenario(SelectedScenarioIndex).FullPath  'Presumably (hopefully) the path will have changed from old parent path
        'to new name given by NewScenarioName if there is no conflicting name with another scenario 
        '(in any case, new path reflects whatever name that had to be applied to preserve the integity of the scenario hierarchy).

        ChildScenarioName = ChildScenarioNewPath & ScenarioPathSeparator & SelectedScenarioName
        ErrNum = AddScenario(SelectedScenarioName, ChildScenarioName, ChildScenarioNewPath, Me.Scenario(SelectedScenarioIndex).Notes, Me.Scenario(SelectedScenarioIndex).DisconnectedFlag, Me.Scenario(SelectedScenarioIndex).IncludeInBatchFile, True)
        ChildScenarioIndex = GetScenarioIndex(ChildScenarioName)
        If ErrNum <> 0 Or ChildScenarioIndex = 0 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Return 0
        End If

        mvarScenario(ChildScenarioIndex).CopyMeFrom(mvarScenario(SelectedScenarioIndex), False)
        mvarScenario(ChildScenarioIndex).CopyArchiveDataFrom(SelectedScenarioIndex)
        SetRawDataRefForScenarios(ChildScenarioIndex)

        ' The rename above used UpdateChildren:=False, so the original children still have Parent
        ' = ChildScenarioOldPath. This call moves them under the new child. The new child is
        ' skipped by index because when NewScenarioName equals the old simple name the renamed
        ' path equals the old path, and the new child would otherwise be re-parented onto itself.
        ChangePathsOnRename(ChildScenarioOldPath, ChildScenarioName, CalledFromScenarioManagerForm:=True, ChildScenarioIndex)
        For Each ScenPath As String In mvarScenarioHierarchyDictionary.Item(ChildScenarioNewPath)
            If ScenPath <> ChildScenarioName And ScenPath <> ChildScenarioNewPath Then AddDescendantsToHeirarchyDictionary(ChildScenarioName, ScenPath)
        Next

        If SelectedScenarioIndex = 1 And mvarScenario(ChildScenarioIndex).Name = "Base Scenario" Then
            Dim MsgResult As System.Windows.Forms.DialogResult
            MsgResult = ShowMessage("A new scenario was inserted above the original Base Scenario. Would you like to change the name of the original Base Scenario?", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, System.Windows.Forms.MessageBoxDefaultButton.Button2)
            If MsgResult = Windows.Forms.DialogResult.Yes Then
                Dim RenameScenForm As New General_Textbox_Form
                With RenameScenForm
                    .Text = "Rename Original Base Scenario"
                    .LBL_Header.Text = "New Name for Original Base Scenario"
                    .CharsNotAllowed = ComponentData.ScenarioMgr.ScenarioPathSeparator
                    If SelectedScenarioIndex = 1 Then .DontAllowOnlyNumericNames = True
                    Dim DialogResult = .ShowDialog()
                    If DialogResult = Windows.Forms.DialogResult.OK Then
                        Dim NewName As String = .TXT_Name.Text.Trim
                        Me.RenameScenario(ChildScenarioIndex, NewName, CalledFromScenarioManagerForm:=False, ForceRename:=False, UpdateChildren:=True)
                    End If
                End With
            End If
        End If
        Return ChildScenarioIndex
    End Function
    ''' <summary>
    ''' Returns 0 on success. Returns -1 on a bad index, a refused name, or a clash with an existing
    ''' path (the clash also shows a message).
    ''' </summary>
    Friend Function RenameScenario(ByRef Index As Int32, ByVal NewName As String, ByRef CalledFromScenarioManagerForm As Boolean,
                                   Optional ByRef ForceRename As Boolean = False, Optional ByRef UpdateChildren As Boolean = True) As Int32

        If EXE_Mode Then On Error Resume Next

        Dim NewScenarioName As String
        Dim OldScenarioName As String

        RenameScenario = 0
        If Index < 1 Or Index > mvarNumScenarios Then
            RenameScenario = -1
            Exit Function
        End If

        ' Without ForceRename, an empty name or the current name is refused with -1. ForceRename
        ' skips this check and the duplicate scan below, relying on GetNonDupName for uniqueness.
        If (mvarScenario(Index).Name = NewName Or String.IsNullOrEmpty(NewName)) And (Not ForceRename) Then
            RenameScenario = -1
            Exit Function
        End If

        'Rules/Logic for renaming disconnected scenarios.
        'A disconnected scenario is a scenario that is physically disconnected from its parent scenario.  For example,
        'in the Scenario Mgr, the parent scenario, which contains diverging pipes in its submodel, can have its data fixed and saved, while
        'the data in the child scenario remains unfixed.  In this case the child scenario is considered disconnected from the parent.
        'To account for this, the child scenario must have a slightly different name than its parent.  This is accomplished by attaching a 
        'class constant tag to the name ( const DisconnectedScenarioTag= " (*)" , the space+open paren+asterisk+closed paraen).  Thus the 
        '"disconnected name" is the reguar name + the tag.

        If (mvarScenario(Index).DisconnectedFlag) Then
            ' The tag is appended before the full path is built, so the duplicate scan and
            ' GetNonDupName compare the tagged name.
            If FindDisconnectTagInName(NewName) = -1 Then NewName &= DisconnectedScenarioTag
        End If

        If ForceRename Then
            NewName = Me.GetNonDupName(NewName, mvarScenario(Index).Parent, Index)
        End If

        Dim i As Int32
        With mvarScenario(Index)
            If Not String.IsNullOrEmpty(.Parent) Then
                NewScenarioName = .Parent & ScenarioPathSeparator & NewName   'was made pathsafe by ScenarioMgrForm
            Else
                NewScenarioName = NewName
            End If

            If Not ForceRename Then
                For i = 1 To mvarNumScenarios
                    If mvarScenario(i).FullPath = NewScenarioName Then
                        If ForceRename Then
                        Else
                            Dim sb = New StringBuilder
                            sb.Append("The scenario name: ").Append(NewName).AppendLine(" is already in use.")
                            sb.AppendLine("Please choose another name.")
                            ShowMessage(sb)
                            RenameScenario = -1
                            Exit Function
                        End If
                    End If
                Next
            End If

            OldScenarioName = .FullPath

            .Name = NewName
            .FullPath = NewScenarioName

        End With

        RenameScenarioDictionaryName(Index, OldScenarioName, NewScenarioName)

        UpdateCurrentName(OldScenarioName, NewScenarioName, CalledFromScenarioManagerForm)

        If UpdateChildren Then
            ChangePathsOnRename(OldScenarioName, NewScenarioName, CalledFromScenarioManagerForm, 0)
        End If

        ComponentData.JctTagRegister.ChangeScenarioName(OldScenarioName, NewScenarioName)
        ComponentData.PipeTagRegister.ChangeScenarioName(OldScenarioName, NewScenarioName)

        ComponentData.AnnotationMgr.ChangeScenarioName(OldScenarioName, NewScenarioName)

        RenameScenario = 0
    End Function
    Private Sub SetTagRegisterOnReadIn(ByRef ScenarioNum As Int32, ByRef ParentPipeTagInfo As Dictionary(Of Integer, String))
        If EXE_Mode Then On Error Resume Next

        Dim ActivePipeTagInfo As New Dictionary(Of Integer, String)
        Dim DeletedPipeTags As New List(Of Integer)

        FORMMDI.displayStatus("Setting Up Pipe Tag Registries - Scenario #" & ScenarioNum.ToString & " (recursive and not in numerical order)")
        SetPipeTagRegisterOnReadIn(ScenarioNum, mvarScenario(ScenarioNum).NumScenarioPipes, ActivePipeTagInfo, DeletedPipeTags, ParentPipeTagInfo)
    End Sub
    Private Sub SetTagRegisterOnReadIn(ByRef ScenarioNum As Int32, ParentJctTagInfo As Dictionary(Of Integer, Tuple(Of String, Integer)))
        If EXE_Mode Then On Error Resume Next

        Dim ActiveJctTagInfo As New Dictionary(Of Integer, Tuple(Of String, Integer))
        Dim DeletedJctTags As New List(Of Integer)

        FORMMDI.displayStatus("Setting Up Junction Tag Registries - Scenario #" & ScenarioNum.ToString & " (recursive and not in numerical order)")
        SetJctTagRegisterOnReadIn(ScenarioNum, mvarScenario(ScenarioNum).NumScenarioJcts, ActiveJctTagInfo, DeletedJctTags, ParentJctTagInfo)

    End Sub
    Private Sub SetPipeTagRegisterOnReadIn(ScenarioNum As Integer, NumScenarioPipes As Integer, ByRef ActivePipeTagInfo As Dictionary(Of Integer, String),
                                           ByRef DeletedPipeTags As List(Of Integer), ParentPipeTagInfo As Dictionary(Of Integer, String))

        Dim s As Scenario = mvarScenario(ScenarioNum)
        Dim j, t As Integer
        Dim JctData, jctName As String
        Dim DupObjNames As New List(Of String)

        ' Within one scenario the first record for a tag wins. Later records with the same tag go
        ' to DupObjNames and are not added.
        For j = 0 To (NumScenarioPipes - 1)
            JctData = s.ScenarioPipeListData(j, False)
            If JctData.StartsWith("DELETED") Then
                DeletedPipeTags.Add(GetObjTag(2, JctData))
            Else
                If IgnoreDuplicateOjects Then
                    'NOTE: ActivePipeTagInfo contains only info for jcts from prior to the current scenario, of course.
                    'So, the only case we will have an export file open and TagOrderChanged is True is in the batch model
                    'where we are reading the files in the proper order (preserving recurence and maintaing the heiracy of scenario 
                    'within a base branch)
                    t = GetObjTag(2, JctData)
                    If ActivePipeTagInfo.ContainsKey(t) Then
                        DupObjNames.Add(CStr(t))
                    Else
                        ActivePipeTagInfo.Add(GetObjTag(2, JctData), GetObjName(2, JctData))
                    End If
                Else
                    jctName = GetObjTag(2, JctData)
                    If ActivePipeTagInfo.ContainsKey(jctName) Then
                        DupObjNames.Add(jctName)
                    Else
                        ActivePipeTagInfo.Add(GetObjTag(2, JctData), GetObjName(2, JctData))
                    End If
                End If
            End If
        Next

        ' With IgnoreDuplicateOjects set, duplicates are dropped without notice in EXE_Mode;
        ' otherwise execution breaks into the debugger.
        If IgnoreDuplicateOjects Then
            If DupObjNames.Count > 0 Then
                If Not EXE_Mode Then Stop
            End If
        Else
            'here, we need to keep the older ScenarioTagRegister records  by keeping
            'ActivePipeTagInfo as is (that is, by NOT adding those items back into ActivePipeTagInfo) and if DupObjNames.count>0, we
            'report the problem to the user.

            If DupObjNames.Count > 0 Then
                Dim GenInfoForm = New General_Info_Form
                With GenInfoForm
                    .HideHelp()
                    .Text = "The following pipes had duplicate numbers."
                    .LBL_Header.Text = "Duplicate Pipe Numbers:"
                    .ShowDataWithList(0, 0, DupObjNames, True, True)
                    .StartPosition = FormStartPosition.CenterParent
                    .ShowDialog(FORMWorkspace)
                End With
            End If
        End If

        ' The merged set keeps this scenario's own records first, then adds each parent tag that
        ' this scenario neither deleted nor redefined. Example: the parent has tags 5 and 7, and
        ' this scenario holds a record for 7, a DELETED record for 5 and a new record for 9. The
        ' result is 7 (with this scenario's data) and 9; tag 5 is dropped.
        For Each PipeTag In ParentPipeTagInfo.Keys
            If Not (DeletedPipeTags.Contains(PipeTag)) Then
                If Not ActivePipeTagInfo.ContainsKey(PipeTag) Then ActivePipeTagInfo.Add(PipeTag, ParentPipeTagInfo(PipeTag))
            End If
        Next

        For Each pTag In ActivePipeTagInfo.Keys
            PipeTagRegister.AddTag(pTag, s.FullPath, ObjJctType:=0)
            s.AddPipeTagNameToList(pTag, ActivePipeTagInfo(pTag))
        Next

        ' The hierarchy list holds every descendant, so the Parent test picks out direct children
        ' only. Grandchildren are reached by the recursive call, each starting from its own
        ' parent's merged set. Each child gets a fresh active dictionary, so siblings never see
        ' each other's tags. Deleted tags are absent from the merged set, so no descendant can
        ' inherit them.
        For Each ChildScenPath As String In mvarScenarioHierarchyDictionary.Item(s.FullPath)
            'search list for paths where child's parent is pat of the tag list (s.ParentPath)

            If mvarScenario(GetScenarioIndex(ChildScenPath)).Parent = s.FullPath Then
                SetTagRegisterOnReadIn(GetScenarioIndex(ChildScenPath), ActivePipeTagInfo)
            End If
        Next

        s = Nothing
    End Sub
    ''' <summary>
    ''' This is the junction counterpart of SetPipeTagRegisterOnReadIn, with the same merge and
    ''' recursion rules. Each entry also carries the junction type, which is passed to
    ''' JctTagRegister and to the scenario's list.
    ''' </summary>
    Private Sub SetJctTagRegisterOnReadIn(ScenarioNum As Integer, NumScenarioJcts As Integer,
                                          ByRef ActiveJctTagInfo As Dictionary(Of Integer, Tuple(Of String, Integer)),
                                          ByRef DeletedJctTags As List(Of Integer),
                                          ParentJctTagInfo As Dictionary(Of Integer, Tuple(Of String, Integer)))

        Dim s As Scenario = mvarScenario(ScenarioNum)
        Dim j, t As Integer
        Dim JctData, jctName As String
        Dim DupObjNames As New List(Of String)

        For j = 0 To (NumScenarioJcts - 1)
            JctData = s.ScenarioJctListData(j, False)
            If JctData.StartsWith("DELETED") Then
                DeletedJctTags.Add(GetObjTag(1, JctData))
            Else
                If IgnoreDuplicateOjects Then
                    'NOTE: ActivePipeTagInfo contains only info for jcts from prior to the current scenario, of course.
                    'So, the only case we will have an export file open and TagOrderChanged is True is in the batch model
                    'where we are reading the files in the proper order (preserving recurence and maintaing the heiracy of scenario 
                    'within a base branch)
                    t = GetObjTag(1, JctData)
                    If ActiveJctTagInfo.ContainsKey(t) Then
                        DupObjNames.Add(CStr(t))
                    Else
                        ActiveJctTagInfo.Add(GetObjTag(1, JctData), Tuple.Create(GetObjName(1, JctData), GetObjJctType(JctData)))
                    End If
                Else
                    jctName = GetObjTag(1, JctData)
                    If ActiveJctTagInfo.ContainsKey(jctName) Then
                        DupObjNames.Add(jctName)
                    Else
                        ActiveJctTagInfo.Add(GetObjTag(1, JctData), Tuple.Create(GetObjName(1, JctData), GetObjJctType(JctData)))
                    End If
                End If
            End If
        Next

        If IgnoreDuplicateOjects Then
            If DupObjNames.Count > 0 Then
                If Not EXE_Mode Then Stop
            End If
        Else
            'here, we need to keep the older ScenarioTagRegister records  by keeping
            'ActivePipeTagInfo as is (that is, by NOT adding those items back into ActivePipeTagInfo) and if DupObjNames.count>0, we
            'report the problem to the user.

            If DupObjNames.Count > 0 Then
                Dim GenInfoForm = New General_Info_Form
                With GenInfoForm
                    .HideHelp()
                    .Text = "The following junctions had duplicate numbers."
                    .LBL_Header.Text = "Duplicate Junction Numbers:"
                    .ShowDataWithList(0, 0, DupObjNames, True, True)
                    .StartPosition = FormStartPosition.CenterParent
                    .ShowDialog(FORMWorkspace)
                End With
            End If
        End If

        For Each JctTag In ParentJctTagInfo.Keys
            If Not (DeletedJctTags.Contains(JctTag)) Then
                If Not ActiveJctTagInfo.ContainsKey(JctTag) Then ActiveJctTagInfo.Add(JctTag, Tuple.Create(ParentJctTagInfo(JctTag).Item1, ParentJctTagInfo(JctTag).Item2))
            End If
        Next

        'the JctTagRegister is only updated once per new scenario.
        For Each jTag In ActiveJctTagInfo.Keys
            JctTagRegister.AddTag(jTag, s.FullPath, ObjJctType:=ActiveJctTagInfo(jTag).Item2)
            s.AddJctTagNameToList(CType(jTag, Int32), ActiveJctTagInfo(jTag).Item1, ActiveJctTagInfo(jTag).Item2)
        Next

        For Each ChildScenPath As String In mvarScenarioHierarchyDictionary.Item(s.FullPath)
            'search list for paths where child's parent is pat of the tag list (s.ParentPath)
            If mvarScenario(GetScenarioIndex(ChildScenPath)).Parent = s.FullPath Then
                SetTagRegisterOnReadIn(GetScenarioIndex(ChildScenPath), ActiveJctTagInfo)
            End If
        Next

        s = Nothing
    End Sub

    Friend Sub UpdateCurrentScenario(Optional ByRef UpdateChildren As Boolean = True, Optional ByVal UpdateStatus As Boolean = True, Optional ByVal Threaded As Boolean = False)
        If EXE_Mode Then On Error Resume Next

        ' mvarCurrentNumber 0 means no scenario is current, and nothing is updated.
        If mvarCurrentNumber > 0 Then
            Scenario(mvarCurrentNumber).UpdateScenario(True, UpdateStatus, Threaded)
            'Assume that any scenario ever saved, is saved after first update.
            Scenario(mvarCurrentNumber).ScenarioDataSavedFlag = ModelSavedFlag


            If ComponentData.OutputData.IsThereOutput <> 0 AndAlso FORMMDI.gscAccess = gscAccessEnum.gscAccessUse Then
                'following sets the current scenario data in the GSC output data in the current form
                ActiveScenario.UnarchiveGSCVariableData(1)
            End If

        End If
    End Sub
    Private Sub UpdateScenariosRecursive(ByRef StartScenarioIndex As Int32)
        'used in BatchModel

        If EXE_Mode Then On Error Resume Next

        Dim i As Int32

        Scenario(StartScenarioIndex).UpdateScenario(True)

        ' Each parent is updated before its children, depth first; the whole array is scanned at
        ' every level.
        For i = 1 To mvarNumScenarios
            If mvarScenario(i).Parent = mvarScenario(StartScenarioIndex).FullPath Then
                UpdateScenariosRecursive(i)
            End If
        Next i
    End Sub

End Class
