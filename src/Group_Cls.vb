' Keeps a named group of pipes and junctions, stored as their tags in sorted lists keyed by each
' object's registry index, along with subgroup names, scenario membership, per-cost-type junction
' slots and a fluid type. BuildData writes the group as one comma-separated string and ParseData
' reads it back. UpdateGroupItemsWithChanges replays such a string as additions (positive tags)
' and removals (negative tags). Every add or remove sets Changed, which also raises
' WkspGroups.Changed. The NFPA routines walk upstream from each spray junction through the group's
' pipes, then emit an ordered pipe list starting from the farthest spray.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Text

Friend Class Group_Cls
    Friend Enum grouptypeEnum
        grouptypeGeneral = 0
        grouptypeFluid_Dead = 1
        grouptypeCommonSize = 2
        grouptypeMaxCostPumpMaterial = 3
        grouptypeMaxCostPumpInstall = 4
        grouptypeMaxCostPumpMaint = 5
        grouptypeMaxCostCVMaterial = 6
        grouptypeMaxCostCVInstall = 7
        grouptypeMaxCostCVMaint = 8
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        grouptypeHeatLossNodes = 9
        grouptypeSourceNodes = 10
        grouptypeSinkNodes = 11
        grouptypePressureNodes = 12
        grouptypeDeadEndNodes = 13
        None = 14
    End Enum

    Friend GroupName As String
    Friend GroupType As grouptypeEnum

    ''' <summary>
    ''' Key is the pipe's registry index when PipeIndexFromTag gives a positive one, otherwise the
    ''' tag itself; the value is always the tag. Enumeration and the 1-based positions used by
    ''' PipeIndex and PipeTag therefore follow key order, not insertion order. For example, tag 57
    ''' at registry index 3 is stored as key 3, value 57.
    ''' </summary>
    Private mvarPipes As New SortedList(Of Integer, Integer)
    Private mvarJcts As New SortedList(Of Integer, Integer)
    ''' <summary>
    ''' Tags removed with StoreInDeletedList set, kept so UnDeleteObj can restore them; only
    ''' positive tags are recorded, each at most once.
    ''' </summary>
    Private mvarDeletedPipes As New List(Of Integer)
    Private mvarDeletedJcts As New List(Of Integer)

    Private mvarSubGroups As New List(Of String)

    Private mvarNumCostTypeJctIndex As Integer
    ''' <summary>
    ''' Slots 1 to mvarNumCostTypeJctIndex hold a junction index per cost type;
    ''' ResetCostTypeJctIndex fills them with -1 and slot 0 is not written there.
    ''' </summary>
    Private mvarCostTypeJctIndex() As Integer
    ''' <summary>
    ''' -1 until ParseData sets it from the stored string or from FwCodeCode.
    ''' </summary>
    Private mvarFluidType As Integer

    Friend SizeGroupPipeLinkTag As Integer

    Friend Apply As Boolean
    '
    Private mvarChanged As Boolean
    Friend FarthestOnLeft As Single
    Friend FarthestOnRight As Single
    Friend FarthestOnTop As Single
    Friend FarthestOnBottom As Single
    '
    Friend IsUsedInAllScenarios As Boolean = True
    ''' <summary>
    ''' Scenario numbers counted from 1, as AddAllScenariosToList fills 1 to
    ''' ScenarioMgr.NumScenarios.
    ''' </summary>
    Private mvarScenarios As New List(Of Integer)

    Friend Sub New()
        '
        MyBase.New()
        Class_Initialize_Renamed()

    End Sub

    Private Sub Class_Initialize_Renamed()
        '
        GroupType = grouptypeEnum.grouptypeGeneral
        '
        mvarNumCostTypeJctIndex = 0
        mvarChanged = False
        mvarFluidType = -1
        Apply = False
        '
    End Sub

#Region "Pipes"

    ''' <summary>
    ''' Index is a 1-based position in the sorted list. It returns the stored key when that key is
    ''' within MaxPipeIndex and the pipe object there still carries the stored tag. It returns 0
    ''' when the key no longer matches the registry (a stale entry) and -1 when the position is out
    ''' of range.
    ''' </summary>
    Friend Function PipeIndex(ByVal Index As Integer) As Integer
        '//takes integer in the synthetic list and converts it to Pipe index

        Dim Arg As Integer

        Index = Index - 1
        If (Index > -1) And (Index < NumPipes()) Then
            Arg = mvarPipes.Keys(Index)

            ' AndAlso keeps PipeObj from being read with a key beyond MaxPipeIndex, which happens
            ' when the tag itself was used as the key.
            If (MaxPipeIndex >= Arg) AndAlso (PipeObj(Arg).Number = mvarPipes.Values(Index)) Then
                PipeIndex = Arg
            Else
                PipeIndex = 0
            End If
        Else
            PipeIndex = -1
        End If

    End Function

    ''' <summary>
    ''' Same 1-based position as PipeIndex, but it returns the stored tag without checking the
    ''' registry; -1 means out of range.
    ''' </summary>
    Friend Function PipeTag(ByVal Index As Integer) As Integer

        Index = Index - 1
        If (Index > -1) And (Index < NumPipes()) Then
            PipeTag = mvarPipes.Values(Index)
        Else
            PipeTag = -1
        End If

    End Function

    Friend Function NumPipes() As Integer

        NumPipes = mvarPipes.Count

    End Function

    Friend Function IsPipeInGroup(ByVal PipeTag As Integer) As Boolean
        ' Searches the values (tags), not the keys, so this is a linear scan.
        Return mvarPipes.Values.Contains(PipeTag)
    End Function

    Friend Sub AddPipe(ByRef NewTag As Integer)

        ' In EXE_Mode, runtime errors skip to the next statement instead of being raised.
        If EXE_Mode Then On Error Resume Next

        Dim Datum As Integer = PipeIndexFromTag(NewTag)
        ' Rejects the tag if its key slot is taken or the tag is already present under another
        ' key, so each tag appears at most once.
        If mvarPipes.ContainsKey(If(Datum > 0, Datum, NewTag)) Or mvarPipes.ContainsValue(NewTag) Then Exit Sub

        mvarPipes.Add(If(Datum > 0, Datum, NewTag), NewTag)
        Changed = True
    End Sub

    ''' <summary>
    ''' A negative RemoveTag is a 1-based position, so -2 removes the second entry in key order; a
    ''' positive one is matched against stored tags. Changed is set even when nothing was found.
    ''' </summary>
    Friend Sub RemovePipe(ByRef RemoveTag As Integer, Optional ByVal StoreInDeletedList As Boolean = False)
        Dim Index, PipeTag As Integer

        PipeTag = -1
        If EXE_Mode Then On Error Resume Next

        If RemoveTag < 0 Then
            ' A position past the end leaves PipeTag at -1, so nothing is removed or recorded.
            Index = Math.Abs(RemoveTag) - 1
            If Index < NumPipes() Then
                PipeTag = mvarPipes.Values(Index)
                mvarPipes.RemoveAt(Index)
            End If
        Else
            If mvarPipes.ContainsValue(RemoveTag) Then
                PipeTag = RemoveTag
                ' Looks up the key that holds the tag, because SortedList.Remove works by key.
                Index = mvarPipes.Keys((mvarPipes.IndexOfValue(RemoveTag)))
                mvarPipes.Remove(Index)
            End If
        End If

        If StoreInDeletedList Then
            If PipeTag > 0 Then
                If Not mvarDeletedPipes.Contains(PipeTag) Then mvarDeletedPipes.Add(PipeTag)
            End If
        End If

        Changed = True
    End Sub

#End Region

#Region "Junctions"

    ''' <summary>
    ''' Junction counterpart of PipeIndex: it returns the key when it is within MaxJctIndex and
    ''' JctObj still carries the stored tag, 0 for a stale entry and -1 for an out-of-range
    ''' position.
    ''' </summary>
    Friend Function JctIndex(ByVal Index As Integer) As Integer
        '//takes integer in the synthetic list and converts it to Jct index
        Dim Arg As Integer

        Index = Index - 1
        If (Index > -1) And (Index < NumJcts()) Then
            Arg = mvarJcts.Keys(Index)

            If (MaxJctIndex >= Arg) AndAlso (JctObj(Arg).Number = mvarJcts.Values(Index)) Then
                JctIndex = Arg
            Else
                JctIndex = 0
            End If
        Else
            JctIndex = -1
        End If

    End Function

    ''' <summary>
    ''' Returns the stored junction tag at a 1-based position without checking the registry; -1
    ''' means out of range.
    ''' </summary>
    Friend Function JctTag(ByVal Index As Integer) As Integer

        Index = Index - 1

        If (Index > -1) And (Index < NumJcts()) Then
            JctTag = mvarJcts.Values(Index)
        Else
            JctTag = -1
        End If

    End Function

    Friend Function NumJcts() As Integer

        NumJcts = mvarJcts.Count

    End Function

    Friend Function IsJctInGroup(ByVal JctTag As Integer) As Boolean
        Return mvarJcts.Values.Contains(JctTag)
    End Function

    ''' <summary>
    ''' Same keying as AddPipe: the key is the registry index when positive, otherwise the tag;
    ''' duplicates by key or by tag are ignored.
    ''' </summary>
    Friend Sub AddJct(ByRef NewTag As Integer)

        If EXE_Mode Then On Error Resume Next

        Dim Datum As Integer = JctIndexFromTag(NewTag)
        If mvarJcts.ContainsKey(If(Datum > 0, Datum, NewTag)) Or mvarJcts.Values.Contains(NewTag) Then Exit Sub

        mvarJcts.Add(If(Datum > 0, Datum, NewTag), NewTag)
        Changed = True
    End Sub

    ''' <summary>
    ''' Negative RemoveTag is a 1-based position and positive is a tag, as in RemovePipe; only
    ''' positive tags go to the deleted list.
    ''' </summary>
    Friend Sub RemoveJct(ByRef RemoveTag As Integer, Optional ByVal StoreInDeletedList As Boolean = False)
        Dim Index, JctTag As Integer

        JctTag = -1
        If EXE_Mode Then On Error Resume Next

        If RemoveTag < 0 Then
            Index = Math.Abs(RemoveTag) - 1
            If Index < NumJcts() Then
                JctTag = mvarJcts.Values(Index)
                mvarJcts.RemoveAt(Index)
            End If
        Else
            If mvarJcts.ContainsValue(RemoveTag) Then
                JctTag = RemoveTag
                Index = mvarJcts.Keys((mvarJcts.IndexOfValue(RemoveTag)))
                mvarJcts.Remove(Index)
            End If
        End If

        If StoreInDeletedList Then
            If JctTag > 0 Then
                If Not mvarDeletedJcts.Contains(JctTag) Then mvarDeletedJcts.Add(JctTag)
            End If
        End If

        Changed = True
    End Sub

#End Region

    ''' <summary>
    ''' Moves an existing tag to a new registry-index key. If ObjRegistryIndex is already used by
    ''' another entry, the tag is left out of the list. A tag not in the group is ignored.
    ''' </summary>
    Friend Sub UpdateGroupObjIndex(ByVal ObjType As ComponentData.objtypesEnum, ByVal ObjTag As Integer, ByVal ObjRegistryIndex As Integer)
        Select Case ObjType
            Case ComponentData.objtypesEnum.objtypePipe
                If mvarPipes.ContainsValue(ObjTag) Then
                    mvarPipes.RemoveAt(mvarPipes.IndexOfValue(ObjTag))
                    If Not mvarPipes.ContainsKey(ObjRegistryIndex) Then mvarPipes.Add(ObjRegistryIndex, ObjTag)
                End If
            Case ComponentData.objtypesEnum.objtypeJct
                If mvarJcts.ContainsValue(ObjTag) Then
                    mvarJcts.RemoveAt(mvarJcts.IndexOfValue(ObjTag))
                    If Not mvarJcts.ContainsKey(ObjRegistryIndex) Then mvarJcts.Add(ObjRegistryIndex, ObjTag)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds every key from the current registry while keeping the tags. The tags are copied out
    ''' first because the list is cleared before re-adding. Tags with no positive registry index
    ''' fall back to being their own key.
    ''' </summary>
    Friend Sub SetObjectIndices()
        Dim unsortedJctList As New List(Of Integer)
        For Each ObjTag As Integer In mvarJcts.Values
            unsortedJctList.Add(ObjTag)
        Next

        mvarJcts.Clear()
        For Each ObjTag As Integer In unsortedJctList
            Dim ObjIndex As Integer = JctIndexFromTag(ObjTag)
            mvarJcts.Add(If(ObjIndex > 0, ObjIndex, ObjTag), ObjTag)
        Next

        Dim unsortedPipeList As New List(Of Integer)
        For Each ObjTag As Integer In mvarPipes.Values
            unsortedPipeList.Add(ObjTag)
        Next

        mvarPipes.Clear()
        For Each ObjTag As Integer In unsortedPipeList
            Dim ObjIndex As Integer = PipeIndexFromTag(ObjTag)
            mvarPipes.Add(If(ObjIndex > 0, ObjIndex, ObjTag), ObjTag)
        Next
    End Sub

    ''' <summary>
    ''' The definition is parsed into a temporary group, and its stored tags are applied here as
    ''' edits: positive tags are added if missing and negative tags have their absolute value
    ''' removed. Parsing the temporary group also goes through AddPipe and AddJct, so
    ''' WkspGroups.Changed is raised even if this group ends up unchanged.
    ''' </summary>
    Friend Sub UpdateGroupItemsWithChanges(ByVal NewGroupDefinition As String)


        Dim NewGroup As New Group_Cls
        NewGroup.ParseData(NewGroupDefinition)

        Dim Index As Integer
        Dim newObjTag As Integer
        Dim Count As Integer

        Count = NewGroup.NumPipes
        For Index = 1 To Count
            newObjTag = NewGroup.PipeTag(Index)

            If newObjTag > 0 Then
                If Not IsPipeInGroup(newObjTag) Then AddPipe(newObjTag)
            ElseIf newObjTag < 0 Then
                newObjTag = Math.Abs(newObjTag)
                If IsPipeInGroup(newObjTag) Then RemovePipe(newObjTag)
            End If
        Next

        Count = NewGroup.NumJcts
        For Index = 1 To Count
            newObjTag = NewGroup.JctTag(Index)

            If newObjTag > 0 Then
                If Not IsJctInGroup(newObjTag) Then AddJct(newObjTag)
            ElseIf newObjTag < 0 Then
                newObjTag = Math.Abs(newObjTag)
                If IsJctInGroup(newObjTag) Then RemoveJct(newObjTag)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Leaves the deleted lists, scenarios and Changed flag alone; subgroups are kept only when
    ''' PipesAndJctsOnly is True.
    ''' </summary>
    Friend Sub ClearAllObjs(Optional ByVal PipesAndJctsOnly As Boolean = False)
        mvarPipes.Clear()
        mvarJcts.Clear()
        If Not PipesAndJctsOnly Then mvarSubGroups.Clear()
    End Sub

#Region "Sub Groups"

    ''' <summary>
    ''' 1-based position into the subgroup names. Out of range yields the text "-1", because the
    ''' integer is converted to String under Option Strict Off.
    ''' </summary>
    Friend Function SubGroupName(ByVal Index As Integer) As String

        Index = Index - 1
        If (Index > -1) And (Index < NumSubGroups()) Then
            SubGroupName = mvarSubGroups(Index)
        Else
            SubGroupName = -1
        End If

    End Function

    Friend Function NumSubGroups() As Integer

        NumSubGroups = mvarSubGroups.Count

    End Function

    Friend Sub AddSubGroup(ByRef NewSubGroupName As String)

        If EXE_Mode Then On Error Resume Next

        If mvarSubGroups.Contains(NewSubGroupName) Then Exit Sub

        mvarSubGroups.Add(NewSubGroupName)
        Changed = True
    End Sub

    Friend Sub RemoveSubGroup(ByRef RemoveName As String)

        If EXE_Mode Then On Error Resume Next

        If mvarSubGroups.Contains(RemoveName) Then
            mvarSubGroups.Remove(RemoveName)

        Else
            Exit Sub
        End If
        Changed = True
    End Sub

    ''' <summary>
    ''' Replaces every matching entry. Unlike the other edits, it does not set Changed.
    ''' </summary>
    Friend Sub RenameSubGroups(ByRef OldName As String, ByRef NewName As String)
        Dim Index As Integer

        If EXE_Mode Then On Error Resume Next

        For Index = 0 To NumSubGroups() - 1
            If mvarSubGroups(Index) = OldName Then
                mvarSubGroups(Index) = NewName
            End If
        Next

    End Sub

#End Region

#Region "Scenarios"

    ''' <summary>
    ''' Returns -2 when the group is in all scenarios, otherwise the 0-based position of
    ''' ScenarioIndex in the list, or -1 if it is absent.
    ''' </summary>
    Friend Function GetScenarioListIndex(ByVal ScenarioIndex As Integer) As Integer
        If IsUsedInAllScenarios Then
            Return -2 'all
        Else
            If mvarScenarios.Contains(ScenarioIndex) Then
                Return mvarScenarios.IndexOf(ScenarioIndex)
            Else
                Return -1 'Not Found
            End If
        End If
    End Function

    Friend Function NumScenarios() As Integer
        Return mvarScenarios.Count
    End Function

    ''' <summary>
    ''' Both -2 (all scenarios) and any position of 0 or more count as membership; only -1 does not.
    ''' </summary>
    Friend Function IsGroupInCurrentScenario() As Boolean
        If GetScenarioListIndex(ScenarioMgr.CurrentNumber) = -1 Then
            IsGroupInCurrentScenario = False
        Else
            IsGroupInCurrentScenario = True
        End If
    End Function

    ''' <summary>
    ''' Has no effect while the group is in all scenarios, and it never sets IsUsedInAllScenarios
    ''' back to True, even when the list becomes complete.
    ''' </summary>
    Friend Sub AddScenario(ByVal ScenarioIndex As Integer)
        If IsUsedInAllScenarios Then
            'already true, do nothing
        Else
            If mvarScenarios.Contains(ScenarioIndex) Then Exit Sub
            mvarScenarios.Add(ScenarioIndex)
        End If
    End Sub

    ''' <summary>
    ''' From the all-scenarios state, this fills 1 to NumScenarios explicitly and then calls itself
    ''' once; the flag is now False, so that call takes the Else branch and removes the number.
    ''' </summary>
    Friend Sub RemoveScenario(ByVal ScenarioIndex As Integer)
        If IsUsedInAllScenarios Then
            'case change because not all
            IsUsedInAllScenarios = False
            AddAllScenariosToList()
            RemoveScenario(ScenarioIndex)
        Else
            mvarScenarios.Remove(ScenarioIndex)
        End If
    End Sub

    Friend Sub AddAllScenariosToList()
        Dim Index As Integer

        mvarScenarios.Clear()
        For Index = 1 To ScenarioMgr.NumScenarios
            mvarScenarios.Add(Index)
        Next
    End Sub

    ''' <summary>
    ''' Leaves the group in no scenario at all, since the flag is also cleared.
    ''' </summary>
    Friend Sub ClearAllScenarios()
        mvarScenarios.Clear()
        IsUsedInAllScenarios = False
    End Sub

    ''' <summary>
    ''' Removes a deleted scenario and renumbers the later ones to close the gap. For example, the
    ''' list {1, 3, 4} with scenario 3 deleted becomes {1, 3}, because 4 shifts down to 3.
    ''' </summary>
    Friend Sub DeleteAndShiftScenario(ByVal ScenarioIndex As Integer)
        Dim Index As Integer

        If IsUsedInAllScenarios Then
            'unaffected
        Else
            If mvarScenarios.Contains(ScenarioIndex) Then mvarScenarios.Remove(ScenarioIndex)
            For Index = NumScenarios() - 1 To 0 Step -1
                If mvarScenarios(Index) > ScenarioIndex Then
                    mvarScenarios(Index) = mvarScenarios(Index) - 1
                End If
            Next Index
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Both get and set ignore a CostType above the current count, so a read then returns 0. Slots
    ''' run from 1 after ResetCostTypeJctIndex.
    ''' </summary>
    Default Friend Property CostTypeJctIndex(ByVal CostType As Integer) As Integer
        Get
            If CostType <= mvarNumCostTypeJctIndex Then
                CostTypeJctIndex = mvarCostTypeJctIndex(CostType)
            End If
        End Get
        Set(ByVal Value As Integer)
            If CostType <= mvarNumCostTypeJctIndex Then
                mvarCostTypeJctIndex(CostType) = Value
            End If
        End Set
    End Property

    Friend ReadOnly Property NumCostTypeJctIndex() As Integer
        Get
            NumCostTypeJctIndex = mvarNumCostTypeJctIndex
        End Get
    End Property

    ''' <summary>
    ''' Stores the new count even when it is 0, in which case it returns before resizing or marking
    ''' the group changed. Otherwise slots 1 to NumCostTypes are reset to -1, and ReDim Preserve
    ''' keeps slot 0.
    ''' </summary>
    Friend Sub ResetCostTypeJctIndex(ByRef NumCostTypes As Integer)
        Dim Index As Integer

        If EXE_Mode Then On Error Resume Next

        mvarNumCostTypeJctIndex = NumCostTypes
        If NumCostTypes = 0 Then Exit Sub

        ReDim Preserve mvarCostTypeJctIndex(NumCostTypes)

        For Index = 1 To NumCostTypes
            mvarCostTypeJctIndex(Index) = -1
        Next Index

        Changed = True

    End Sub

    ''' <summary>
    ''' Setting True also raises the workspace-level flag; setting False clears only this group's
    ''' flag.
    ''' </summary>
    Friend Property Changed() As Boolean
        Get
            Changed = mvarChanged
        End Get
        Set(ByVal Flag As Boolean)

            mvarChanged = Flag
            If mvarChanged Then WkspGroups.Changed = True
        End Set
    End Property

    ''' <summary>
    ''' Field order is name, pipe count, pipe tags, junction count, junction tags, subgroup count,
    ''' subgroup names, fluid type, group type. ParseData reads them back in exactly this order.
    ''' Tags are written in key (registry index) order. Scenarios, cost-type slots, Apply and the
    ''' deleted lists are not written.
    ''' </summary>
    Friend Function BuildData() As String
        Dim Index, Arg As Integer
        Dim GroupData As New StringBuilder

        If EXE_Mode Then On Error Resume Next

        'save the name
        GroupData.Append(RemoveFluidComma(GroupName)) '//this prevent TreeString from inadvertently seeing it as a fluid name
        Arg = NumPipes()
        GroupData.Append("," & CDecimalWrite(ToSTR(Arg)))

        For Index = 0 To NumPipes() - 1
            GroupData.Append("," & CDecimalWrite(ToSTR(mvarPipes.Values(Index))))
        Next

        Arg = NumJcts()
        GroupData.Append("," & CDecimalWrite(ToSTR(Arg)))
        For Index = 0 To NumJcts() - 1
            GroupData.Append("," & CDecimalWrite(ToSTR(mvarJcts.Values(Index))))
        Next Index

        Arg = NumSubGroups()
        GroupData.Append("," & CDecimalWrite(ToSTR(Arg)))
        For Index = 0 To NumSubGroups() - 1
            GroupData.Append("," & RemoveFluidComma(mvarSubGroups(Index)))
        Next Index

        GroupData.Append("," & CDecimalWrite(ToSTR(mvarFluidType)))
        GroupData.Append("," & CDecimalWrite(GroupType))
        BuildData = GroupData.ToString()
    End Function

    ''' <summary>
    ''' Reads the BuildData layout, with Index as the running position in DataString. Items are
    ''' added to whatever the group already holds, using the current registry to key them, and each
    ''' add sets Changed.
    ''' </summary>
    Friend Sub ParseData(ByRef DataString As String)
        Dim StringData As String
        Dim IntegerData, Index, Count, Scratch, Dummy As Integer

        If EXE_Mode Then On Error Resume Next

        'get the name
        Index = 1
        GetStringData(DataString, Index, sepTypeEnum.SepTypeComma, StringData, Dummy)
        GroupName = AddFluidComma(StringData)

        'get and add pipes
        GetIntegerData(DataString, Index, sepTypeEnum.SepTypeComma, IntegerData, Dummy)
        For Count = 1 To IntegerData
            GetIntegerData(DataString, Index, sepTypeEnum.SepTypeComma, Scratch, Dummy)
            AddPipe(Scratch)
        Next

        'get and add jcts
        GetIntegerData(DataString, Index, sepTypeEnum.SepTypeComma, IntegerData, Dummy)
        For Count = 1 To IntegerData
            GetIntegerData(DataString, Index, sepTypeEnum.SepTypeComma, Scratch, Dummy)
            AddJct(Scratch)
        Next

        'get an add sub groups
        GetIntegerData(DataString, Index, sepTypeEnum.SepTypeComma, IntegerData, Dummy)
        For Count = 1 To IntegerData
            GetStringData(DataString, Index, sepTypeEnum.SepTypeComma, StringData, Dummy)
            StringData = AddFluidComma(StringData)
            AddSubGroup(StringData)
        Next Count

        IntegerData = 0
        GetIntegerData(DataString, Index, sepTypeEnum.SepTypeComma, IntegerData, Dummy)
        ' The fluid type is taken only when it is positive and the read reports Dummy as 0;
        ' otherwise FwCodeCode is used, including when the field is missing.
        If IntegerData > 0 And Dummy = 0 Then
            'enumGroupFluidType fluid_dead
            mvarFluidType = IntegerData
        Else
            mvarFluidType = FwCodeCode
        End If

        GetIntegerData(DataString, Index, sepTypeEnum.SepTypeComma, IntegerData, Dummy)
        ' A group type that is negative, or whose read sets Dummy, leaves GroupType unchanged.
        If IntegerData >= 0 And Dummy = 0 Then GroupType = IntegerData
        ' A stored Fluid_Dead type is loaded as General.
        If GroupType = grouptypeEnum.grouptypeFluid_Dead Then GroupType = grouptypeEnum.grouptypeGeneral

    End Sub

#Region "NFPA"
    ''' <summary>
    ''' Fills PipeArray from position 1 and sets NumPipes. ErrFlag is assigned only on failure: 1
    ''' when there is no usable spray, 2 when a junction has more than one qualifying group pipe, 3
    ''' when sprays reach different top junctions, and 4 when a spray has no qualifying pipe at all.
    ''' </summary>
    Friend Sub BuildNFPAFlowPipeList(ByRef NumPipes As Integer, ByRef PipeArray() As Integer, ByRef ErrFlag As Integer)
        'Initializes lists of pipes for NFPA spray flow analysis
        '    ErrFlag indicates specific error which results in method not creating list of pipes.

        Dim jct As Integer
        Dim SprayListUB As Integer
        Dim LastUpstreamJctIndex As Integer

        Dim SprayListJctIndex() As Integer
        Dim SprayListDistance() As Single
        Dim SprayListDone() As Boolean
        ' For each pipe index, the spray list IDs whose upstream walk passes through that pipe.
        Dim SprayListIDFlowingTroughPipe(MaxPipeIndex) As List(Of Integer)
        ' Despite its name, this maps a junction index to the pipe index of its qualifying group
        ' pipe, and it is later passed on as UpPipeIndex.
        Dim JctIndexToSprayListIDMap(MaxJctIndex) As Integer


        Dim Index As Integer
        Dim Pipes As Integer
        Dim PipeIndex As Integer
        Dim PipeCount As Integer
        Dim KeepGoing As Boolean
        Dim JctPipeLinkTag As Integer
        Dim Index2 As Integer
        Dim SprayListID As Integer


        Dim SprayListTotalDist As Single
        Dim SprayListFarthestFromPump As Integer

        NumPipes = 0
        SprayListUB = 0
        'build list of sprays in the group
        ReDim PipeArray(0)
        ' Only spray junctions that are not atmospheric boundary conditions and are not closed by
        ' a valve are collected, with IDs counted from 1.
        For jct = 1 To MaxJctIndex
            If JctObj(jct).JctType = enumJunctionTypes.JctTypeSpray And
                    Not JctObj(jct).SpecialCondition = enumSpecialJctConditions.specialJctTypeAtmosBC And IsJctClosedByValve(jct) = 0 Then
                SprayListUB += 1
                ReDim Preserve SprayListJctIndex(SprayListUB)
                ReDim Preserve SprayListDistance(SprayListUB)
                ReDim Preserve SprayListDone(SprayListUB)

                SprayListJctIndex(SprayListUB) = jct
                SprayListDistance(SprayListUB) = 0
                SprayListDone(SprayListUB) = False
            End If
        Next
        If SprayListUB = 0 Then
            ErrFlag = 1
            Return
        End If

        'construct a temporary list of the sprays that each each pipe has flow from that spray
        For PipeCount = 1 To MaxPipeIndex
            SprayListIDFlowingTroughPipe(PipeCount) = New List(Of Integer)
        Next
        For Index = 1 To SprayListUB
            jct = SprayListJctIndex(Index)
            PipeIndex = 0
            KeepGoing = False
            ' Walks upstream one junction at a time. At each junction it counts the links with a
            ' positive signed index whose pipe is in the group. Each such pipe records this spray
            ' ID, and the running distance is the sum of the walked pipes' LengthTotalFeet.
            Do Until KeepGoing
                Pipes = 0
                For Index2 = 1 To JctObj(jct).NumberOfPipes
                    JctPipeLinkTag = JctObj(jct).PipeIndexSigned(Index2)
                    If JctPipeLinkTag > 0 AndAlso IsPipeInGroup(Math.Abs(JctObj(jct).PipeNumber(Index2))) Then
                        Pipes += 1
                        PipeIndex = JctObj(jct).PipeIndex(Index2)
                        SprayListIDFlowingTroughPipe(PipeIndex).Add(Index)
                        JctIndexToSprayListIDMap(jct) = PipeIndex
                    End If
                Next
                ' With no qualifying pipe, the walk has reached the top: that junction is the
                ' upstream end of the last pipe taken, and it must be the same for every spray.
                If Pipes = 0 Then
                    KeepGoing = True
                    If PipeIndex > 0 Then
                        'ck that spray only flows to at most one junction
                        jct = PipeObj(PipeIndex).UpstreamJctIndex
                        If jct <> LastUpstreamJctIndex And LastUpstreamJctIndex > 0 Then
                            ErrFlag = 3
                            Return
                        Else
                            LastUpstreamJctIndex = jct
                        End If
                    Else
                        'pipe index < 0, error has occured  - this should never happen
                        ErrFlag = 4
                        Return
                    End If
                ElseIf Pipes > 1 Then
                    ErrFlag = 2
                    Return
                End If
                If Not KeepGoing Then
                    SprayListDistance(Index) = SprayListDistance(Index) + PipeObj(PipeIndex).LengthTotalFeet
                    jct = PipeObj(PipeIndex).UpstreamJctIndex
                End If
            Loop
        Next

        'now, does the system have a common spray distance
        SprayListTotalDist = 0
        ' Picks the spray with the greatest distance; on a tie the lower ID wins, because the
        ' comparison is strict.
        For SprayListID = 1 To SprayListUB
            If SprayListDistance(SprayListID) > SprayListTotalDist Then
                SprayListFarthestFromPump = SprayListID
                SprayListTotalDist = SprayListDistance(SprayListID)
            End If
        Next
        Call AddSprayPipesToListRecursive(NumPipes, PipeArray, SprayListUB, SprayListJctIndex, SprayListDistance,
                SprayListDone, SprayListIDFlowingTroughPipe, JctIndexToSprayListIDMap, SprayListFarthestFromPump, LastUpstreamJctIndex)
    End Sub
    ''' <summary>
    ''' Marks the starting spray done and appends pipes walking upstream from it until
    ''' EndingJunctionIndex. At a junction where the next pipe carries more sprays than the current
    ''' one, the joining sprays that are not yet done are handled first. They are taken farthest
    ''' first by recursion ending at that junction, and then the joining pipe is appended. Side
    ''' branches therefore appear depth-first before their merge pipe.
    ''' </summary>
    Private Sub AddSprayPipesToListRecursive(ByRef NumPipes As Integer, ByRef PipeArray() As Integer, ByVal NumSpraysInList As Integer, ByVal SprayListJctIndex() As Integer,
                ByRef SprayListDistance() As Single, ByRef SprayListDone() As Boolean, ByRef SprayListIDFlowingTroughPipe() As List(Of Integer),
                  ByVal UpPipeIndex() As Integer, ByVal StartingSprayListID As Integer, ByVal EndingJunctionIndex As Integer)

        Dim CurrentJctIndex As Integer
        Dim FlowingChildSprayList As New List(Of Integer)
        Dim KeepGoing As Boolean
        Dim ChilderenListSortedByDistFromCurrent() As Integer
        Dim ChilderenSortedByListDistance() As Single

        Dim NumChildern As Integer
        Dim SortedIndex As Integer
        Dim ListIndex As Integer
        Dim ListIDChild As Integer
        Dim Index1 As Integer

        CurrentJctIndex = SprayListJctIndex(StartingSprayListID)
        'set the flag for this spray ID
        SprayListDone(StartingSprayListID) = True
        ' A spray located at the end junction itself adds no pipes.
        If CurrentJctIndex = EndingJunctionIndex Then Exit Sub

        NumPipes += 1
        ReDim Preserve PipeArray(NumPipes)
        PipeArray(NumPipes) = UpPipeIndex(CurrentJctIndex) 'Add the pipe leading into the junction
        FlowingChildSprayList = SprayListIDFlowingTroughPipe(UpPipeIndex(CurrentJctIndex))

        'set up current block to search for larger distances downstream
        KeepGoing = False
        Do Until KeepGoing
            'set current JctIndex to the upstream end of the pipe
            CurrentJctIndex = PipeObj(UpPipeIndex(CurrentJctIndex)).UpstreamJctIndex
            If CurrentJctIndex = EndingJunctionIndex Then
                Exit Sub
            End If

            ' Spray sets only grow going upstream, so an equal count means no other spray joins at
            ' this junction.
            If FlowingChildSprayList.Count = SprayListIDFlowingTroughPipe(UpPipeIndex(CurrentJctIndex)).Count Then
                'continue with current block
                '  add to pipe list
                NumPipes += 1
                ReDim Preserve PipeArray(NumPipes)
                PipeArray(NumPipes) = UpPipeIndex(CurrentJctIndex)
            Else
                'more than one possible block to choose from
                'sort the possible choices based on distance in feet from the current jct index being passed
                'sort based on the distance from the starting junction
                NumChildern = 0
                For ListIndex = 0 To SprayListIDFlowingTroughPipe(UpPipeIndex(CurrentJctIndex)).Count - 1
                    ListIDChild = SprayListIDFlowingTroughPipe(UpPipeIndex(CurrentJctIndex))(ListIndex)
                    'first chk if this child path already has been done, if so, skip
                    If Not FlowingChildSprayList.Contains(ListIDChild) Then
                        'if this branch is already done, there is no need to expand on the search
                        If Not SprayListDone(ListIDChild) Then
                            'chk if this child has already been used as a parent
                            'only add those children havent been done before

                            NumChildern += 1
                            ReDim Preserve ChilderenListSortedByDistFromCurrent(NumChildern)
                            ReDim Preserve ChilderenSortedByListDistance(NumChildern)
                            SortedIndex = 1
                            ' Insertion into an array kept in descending distance: entries with a
                            ' smaller distance shift up one place. For example, distances [30, 10]
                            ' plus a new 20 give [30, 20, 10], with the new entry in slot 2.
                            For Index1 = NumChildern - 1 To 1 Step -1
                                If ChilderenSortedByListDistance(Index1) < SprayListDistance(ListIDChild) Then
                                    ChilderenListSortedByDistFromCurrent(Index1 + 1) = ChilderenListSortedByDistFromCurrent(Index1)
                                    ChilderenSortedByListDistance(Index1 + 1) = ChilderenSortedByListDistance(Index1)
                                Else
                                    SortedIndex = Index1 + 1
                                    Exit For
                                End If
                            Next
                            ChilderenListSortedByDistFromCurrent(SortedIndex) = ListIDChild
                            ChilderenSortedByListDistance(SortedIndex) = SprayListDistance(ListIDChild)
                        End If
                    End If
                Next
                For Index1 = 1 To NumChildern
                    ' An earlier sibling's recursion may already have completed this spray, so it
                    ' is skipped.
                    If SprayListDone(ChilderenListSortedByDistFromCurrent(Index1)) = True Then Continue For

                    Call AddSprayPipesToListRecursive(NumPipes, PipeArray, NumSpraysInList, SprayListJctIndex, SprayListDistance,
                        SprayListDone, SprayListIDFlowingTroughPipe, UpPipeIndex, ChilderenListSortedByDistFromCurrent(Index1), CurrentJctIndex)


                Next
                ' The joining pipe is appended only after all side branches, so it follows them in
                ' the list.
                NumPipes += 1
                ReDim Preserve PipeArray(NumPipes)
                PipeArray(NumPipes) = UpPipeIndex(CurrentJctIndex)
            End If
            'chk if done - ie, there were no further paths to follow
            If UpPipeIndex(CurrentJctIndex) = 0 Then
                KeepGoing = True
            Else
                FlowingChildSprayList = SprayListIDFlowingTroughPipe(UpPipeIndex(CurrentJctIndex))
            End If
        Loop

    End Sub

#End Region

    Friend Sub ClearDeletedObjs()
        mvarDeletedPipes.Clear()
        mvarDeletedJcts.Clear()
    End Sub

    ''' <summary>
    ''' Restores a tag only if it was recorded in the deleted list, through the normal add path, and
    ''' then drops it from that list.
    ''' </summary>
    Friend Sub UnDeleteObj(ByVal ObjType As ComponentData.objtypesEnum, ByVal UnDeletedTag As Integer)

        Select Case ObjType
            Case ComponentData.objtypesEnum.objtypePipe
                If mvarDeletedPipes.Contains(UnDeletedTag) Then
                    AddPipe(UnDeletedTag)
                    mvarDeletedPipes.Remove(UnDeletedTag)
                End If
            Case ComponentData.objtypesEnum.objtypeJct
                If mvarDeletedJcts.Contains(UnDeletedTag) Then
                    AddJct(UnDeletedTag)
                    mvarDeletedJcts.Remove(UnDeletedTag)
                End If
        End Select

    End Sub
End Class
