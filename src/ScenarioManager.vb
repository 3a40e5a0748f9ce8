' Keeps the program's scenarios in a 1-based array, tracks the current and previous scenario by
' full path, and maps full paths to array indexes through a dictionary that must be updated
' whenever entries move. Parent and child links are expressed through full paths, so methods that
' act on "children" scan every scenario and test IsScenarioADescendantOf against a path. The class
' also holds a selection list, an ordering of scenarios for MSOutput display with an error code
' per position, and cleanup routines that close the shared TransOutFile before deleting files from
' disk. SetAllJctDataObj merges a junction's data along the scenario's ancestor path, and
' BuildRawDataScenarioData merges one record of parent and scenario data field by field. Many
' members turn on On Error Resume Next when EXE_Mode is set, so a failing statement in them is
' skipped rather than raised.
Option Strict Off
Option Explicit On

Imports System.Collections.Generic

Partial Friend Class ScenarioManager

    Private mvarCurrentPathName As String 'Name of current scenario (full pathname)
    ''' <summary>
    ''' Stays 0 when CurrentPathName matches no scenario, which makes ActiveScenario return Nothing.
    ''' </summary>
    Private mvarCurrentNumber As Integer 'Index number of current scenario

    Private mvarNumScenarios As Integer 'Number of scenarios
    ''' <summary>
    ''' Filled and read from index 1 to mvarNumScenarios; the loops in this class never read slot 0.
    ''' </summary>
    Private mvarScenario() As Scenario 'Array of scenarios

    ''' <summary>
    ''' Full path to array index. SwitchScenarioOrder rewrites both swapped entries, so the
    ''' dictionary keeps matching the array order.
    ''' </summary>
    Private mvarScenarioNameIndexDictionary As Dictionary(Of String, Integer)
    Private mvarScenarioHierarchyDictionary As Dictionary(Of String, List(Of String))
    ''' <summary>
    ''' Hands out the field itself, not a copy, so a caller that edits it changes the manager's
    ''' hierarchy.
    ''' </summary>
    Friend ReadOnly Property GetScenarioHierarchyDictionary() As Dictionary(Of String, List(Of String))
        Get
            Return mvarScenarioHierarchyDictionary
        End Get
    End Property

    Friend NumParentJcts As Integer
    Private mvarParentJctTags() As Integer
    Private mvarParentJctData() As String
    Friend NumParentPipes As Integer
    Private mvarParentPipeTags() As Integer
    Private mvarParentPipeData() As String
    Private mvarParentSysProps As ComponentData.SystemProperties

    ''' <summary>
    ''' Used by SetAllJctDataObj to join path segments when it rebuilds each ancestor's full path.
    ''' </summary>
    Friend ScenarioPathSeparator As String 'Newly added (5/24/05)
    Friend InitialScenarioNum As Integer 'Newly added (5/20/05)

    ''' <summary>
    ''' Previous current path, saved by the CurrentPathName setter when the path changes and moved
    ''' by SwitchScenarioOrder when its slot is swapped.
    ''' </summary>
    Private mvarLastScenario As String
    Private mvarGeneration As Integer

    ''' <summary>
    ''' Advanced by GetNextKBaseFileName on every name it tries, including names rejected because
    ''' the file already exists.
    ''' </summary>
    Friend NextKBaseFileID As Integer 'Newly added (12/14/11)
    Friend ProcessingUnarchive As Boolean 'Newly added (7/28/06)

    Private mvarNumberOfSelectedScenarios As Integer
    ''' <summary>
    ''' 1-based; AddToSelectedScenarios grows it one slot at a time, so its upper bound equals
    ''' mvarNumberOfSelectedScenarios.
    ''' </summary>
    Private mvarSelectedScenarios() As Integer

    ''' <summary>
    ''' Suffix that marks a disconnected scenario's name; FindDisconnectTagInName accepts it only at
    ''' the very end of a name.
    ''' </summary>
    Private Const DisconnectedScenarioTag As String = " (*)"

    Private mvarNumMSOutputScenarios As Integer
    ''' <summary>
    ''' Maps an MSOutput order position (1 to mvarNumMSOutputScenarios) to an index into
    ''' mvarScenario; the order-based properties below read through it.
    ''' </summary>
    Private mvarMSOutputScenarioOrder() As Integer
    ''' <summary>
    ''' Parallel to mvarMSOutputScenarioOrder: position N holds the error code for the scenario
    ''' shown at order position N.
    ''' </summary>
    Private mvarMSOutputScenarioError() As GlobalDeclarations.MultiScenErrorEnum

    Friend MSOutputNameFormat As outscenNameEnum
    Friend MSOutputDispCurrent As outscenDispCurrentEnum
    Friend DisplayInterval As Integer

    Private PipesWithWSName As List(Of Integer)
    Private PipesWithWSNumber As List(Of Integer)
    Private PipesWithWSSize As List(Of Integer)
    Private PipesWithWSSchedule As List(Of Integer)

    Private JctsWithWSName As List(Of Integer)
    Private JctsWithWSNumber As List(Of Integer)

    Private PipesWithWSColor As List(Of Integer)
    Private PipeWSColorList As List(Of System.Drawing.Color)

    Private JctsWithWSColor As List(Of Integer)
    Private JctWSColorList As List(Of System.Drawing.Color)

    Private PipesWithWSImageSize As Dictionary(Of Integer, Integer)
    Private JctsWithWSImageSize As Dictionary(Of Integer, Single)

    Private AllPipes As List(Of Integer)
    Private AllJcts As List(Of Integer)


    Friend SettingScenario As Boolean
    Friend NeedToUpdateLayerInfo As Boolean

    ''' <summary>
    ''' Larger scenario sets get a coarser interval: 9 scenarios give 2, 10 to 19 give 5, 20 to 49
    ''' give 10, and 50 or more give 50.
    ''' </summary>
    Friend Sub UpdateDisplayInterval()
        If mvarNumScenarios < 10 Then
            DisplayInterval = 2
        ElseIf mvarNumScenarios < 20 Then
            DisplayInterval = 5
        ElseIf mvarNumScenarios < 50 Then
            DisplayInterval = 10
        Else
            DisplayInterval = 50
        End If
    End Sub

    Friend Sub ClearDuplicateOutFiles()
        If EXE_Mode Then On Error Resume Next

        Dim ThisOutFile As String
        Dim FileAlreadyDeleted As Boolean
        Dim I, J As Integer

        'Emergency.
        If TransOutFile IsNot Nothing Then
            ' The shared output file is closed first so Kill below does not hit a file this
            ' program still holds open.
            TransOutFile.CloseFile(False)
        End If

        For I = 1 To mvarNumScenarios
            ' Both sides of the comparison pass through ToUpperAFT, so names that differ only in
            ' what it normalises count as duplicates.
            ThisOutFile = ToUpperAFT(mvarScenario(I).TransientOutputFileName)
            If Not String.IsNullOrEmpty(ThisOutFile) Then
                FileAlreadyDeleted = False
                For J = I + 1 To mvarNumScenarios
                    If ToUpperAFT(mvarScenario(J).TransientOutputFileName) = ThisOutFile Then
                        FileAlreadyDeleted = True
                        mvarScenario(J).TransientOutputFileName = ""
                    End If
                Next J
                If FileAlreadyDeleted Then
                    With mvarScenario(I)
                        ' The existence check keeps Kill from raising on a missing file when
                        ' EXE_Mode is off and errors are not suppressed.
                        If FileExists(.TransientOutputFileNameFullPath) Then 'Newly added (2/3/11)
                            Kill(.TransientOutputFileNameFullPath)
                        End If
                        .TransientOutputFileName = ""
                    End With
                End If
            End If
        Next I

    End Sub

    ''' <summary>
    ''' Reads the shared ComponentData.ScenarioMgr instead of Me, and clears the flag on every
    ''' scenario that IsScenarioADescendantOf places under that manager's current path.
    ''' </summary>
    Friend Sub ClearChecklistFlagForAllChildren(ByRef LocalChecklistFlag As ChecklistEnum, ByRef ClearOutput As Boolean)
        With ComponentData.ScenarioMgr
            For I As Integer = 1 To .NumScenarios
                If IsScenarioADescendantOf(.Scenario(I).FullPath, .CurrentPathName) Then
                    .Scenario(I).ClearChecklistFlag(LocalChecklistFlag, ClearOutput)
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Scenarios whose data was saved keep their transient file; every other scenario's file is
    ''' deleted if it exists. Unlike ClearDuplicateOutFiles, the stored file names are left
    ''' unchanged.
    ''' </summary>
    Friend Sub DeleteAllUnSavedOutFiles()
        If EXE_Mode Then On Error Resume Next
        'deletes the transient output file for any NON-SAVEDDATA scenario
        Dim I As Integer
        If TransOutFile IsNot Nothing Then
            TransOutFile.CloseFile(False)
        End If
        For I = 1 To mvarNumScenarios
            With mvarScenario(I)
                If Not .ScenarioDataSavedFlag Then
                    If Not String.IsNullOrEmpty(.TransientOutputFileNameFullPath) Then
                        If FileExists(.TransientOutputFileNameFullPath) Then
                            Kill(.TransientOutputFileNameFullPath)
                        End If
                    End If
                End If
            End With
        Next I
    End Sub

    ''' <summary>
    ''' Swaps two array slots and keeps the other index-based state in step. The dictionary is
    ''' updated for both paths, mvarLastScenario is redirected and mvarCurrentNumber is looked up
    ''' again from the unchanged current path.
    ''' </summary>
    Friend Sub SwitchScenarioOrder(ByRef Scenario1Index As Integer, ByRef Scenario2Index As Integer)
        If EXE_Mode Then On Error Resume Next
        Dim TempScenario As Scenario
        TempScenario = mvarScenario(Scenario1Index)
        mvarScenario(Scenario1Index) = mvarScenario(Scenario2Index)
        mvarScenario(Scenario2Index) = TempScenario
        mvarScenarioNameIndexDictionary(mvarScenario(Scenario1Index).FullPath) = Scenario1Index
        mvarScenarioNameIndexDictionary(mvarScenario(Scenario2Index).FullPath) = Scenario2Index
        TempScenario = Nothing

        ' After the swap and dictionary update, if the last scenario's index is one of the two
        ' slots, mvarLastScenario is set to the full path now held in the other slot.
        Select Case GetScenarioIndex(mvarLastScenario)
            Case Scenario1Index
                mvarLastScenario = mvarScenario(Scenario2Index).FullPath
            Case Scenario2Index
                mvarLastScenario = mvarScenario(Scenario1Index).FullPath
        End Select

        ' The current path did not change, so looking it up again makes the current number follow
        ' that scenario to its new slot.
        mvarCurrentNumber = GetScenarioIndex(mvarCurrentPathName)
    End Sub

    ''' <summary>
    ''' Tries names built from FileNameWithoutExtension("") plus "_", the counter and ".kbc",
    ''' storing each on the scenario, until the scenario's full path for that name does not exist.
    ''' For example, with the counter at 3 and the file for 3 present, 4 is tried; the result ends
    ''' in "_4.kbc" and the counter is left at 5.
    ''' </summary>
    Friend Function GetNextKBaseFileName(ByRef ScenarioIndex As Integer) As String
        If EXE_Mode Then On Error Resume Next
        'Returns the next available K-Base output file name for the scenario
        'Modified (12/14/11)
        Dim Scenario As Scenario
        Scenario = mvarScenario(ScenarioIndex)
        Do
            ' The function result is assigned through its own name; the value from the last loop
            ' pass is what the caller receives.
            GetNextKBaseFileName = FileNameWithoutExtension("") & "_" & ToSTR(NextKBaseFileID) & ".kbc"
            Scenario.KBaseOutputFileName = GetNextKBaseFileName
            NextKBaseFileID += 1
        Loop While FileExists(Scenario.KBaseOutputFileNameFullPath)
        Scenario = Nothing
    End Function

    Friend ReadOnly Property NumberOfSelectedScenarios() As Integer
        Get
            If EXE_Mode Then On Error Resume Next
            Return mvarNumberOfSelectedScenarios
        End Get
    End Property

    ''' <summary>
    ''' Valid indexes are 1 to NumberOfSelectedScenarios; any other index returns 0, the default for
    ''' an Integer result with no Return.
    ''' </summary>
    Default Friend ReadOnly Property SelectedScenarios(ByVal Index As Integer) As Integer
        Get
            If EXE_Mode Then On Error Resume Next
            If (Index > 0) And (Index <= mvarNumberOfSelectedScenarios) Then
                Return mvarSelectedScenarios(Index)
            End If
        End Get
    End Property

    Friend ReadOnly Property Generation() As Integer
        Get
            Return mvarGeneration
        End Get
    End Property

    Friend ReadOnly Property CurrentNumber() As Integer
        Get
            Return mvarCurrentNumber
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing for an index outside 1 to NumScenarios.
    ''' </summary>
    Friend ReadOnly Property Scenario(ByVal Index As Integer) As Scenario
        Get
            If EXE_Mode Then On Error Resume Next
            If (Index > 0) And (Index <= mvarNumScenarios) Then
                Return mvarScenario(Index)
            End If
        End Get
    End Property

    Friend ReadOnly Property NumScenarios() As Integer
        Get
            Return mvarNumScenarios
        End Get
    End Property

    Friend Property CurrentPathName() As String
        Get
            Return mvarCurrentPathName
        End Get
        Set(ByVal Value As String)
            If EXE_Mode Then On Error Resume Next
            ' The old path is recorded as the last scenario only on a real change, so setting the
            ' same path twice keeps the earlier history.
            If mvarCurrentPathName <> Value Then
                mvarLastScenario = mvarCurrentPathName
            End If
            mvarCurrentPathName = Value
            'Set mvarCurrentNumber (Modified 5/23/02)
            mvarCurrentNumber = 0
            ' Linear search over the array rather than the dictionary; the first matching full
            ' path wins, and no match leaves the number at 0.
            For I As Integer = 1 To mvarNumScenarios
                If mvarScenario(I).FullPath = mvarCurrentPathName Then
                    mvarCurrentNumber = I
                    Exit For
                End If
            Next
        End Set
    End Property

    Friend ReadOnly Property ActiveScenario() As Scenario
        Get
            If EXE_Mode Then On Error Resume Next
            If (mvarCurrentNumber > 0) And (mvarCurrentNumber <= mvarNumScenarios) Then
                Return mvarScenario(mvarCurrentNumber)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Resolves an order position through mvarMSOutputScenarioOrder; White is returned when the
    ''' position or the mapped scenario index is out of range.
    ''' </summary>
    Friend ReadOnly Property MSOutputScenarioColor(ByVal OrderIndex As Integer) As System.Drawing.Color
        Get
            Dim TempIndex As Integer
            MSOutputScenarioColor = System.Drawing.Color.White
            If OrderIndex > 0 And OrderIndex <= mvarNumMSOutputScenarios Then
                TempIndex = mvarMSOutputScenarioOrder(OrderIndex)
                If TempIndex > 0 And TempIndex <= mvarNumScenarios Then
                    Return mvarScenario(TempIndex).OutputDisplayColor
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Out-of-range positions read as the enum's zero value and writes to them are ignored.
    ''' </summary>
    Friend Property MSOutputScenarioError(ByVal OrderIndex As Integer) As GlobalDeclarations.MultiScenErrorEnum
        Get
            If OrderIndex > 0 And OrderIndex <= mvarNumMSOutputScenarios Then
                Return mvarMSOutputScenarioError(OrderIndex)
            End If
        End Get
        Set(ByVal Value As GlobalDeclarations.MultiScenErrorEnum)
            If OrderIndex > 0 And OrderIndex <= mvarNumMSOutputScenarios Then
                mvarMSOutputScenarioError(OrderIndex) = Value
            End If
        End Set
    End Property

    Friend ReadOnly Property NumMSOutputScenarios() As Integer
        Get
            Return mvarNumMSOutputScenarios
        End Get
    End Property

    ''' <summary>
    ''' Returns 0 for a position outside 1 to NumMSOutputScenarios.
    ''' </summary>
    Friend ReadOnly Property MSOutputScenarioIndex(ByVal OrderIndex As Integer) As Integer
        Get
            If OrderIndex > 0 And OrderIndex <= mvarNumMSOutputScenarios Then
                Return mvarMSOutputScenarioOrder(OrderIndex)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Resolves the order position to a scenario and returns its FullPath or its Name depending on
    ''' ReturnFullPath; "" when either index is out of range.
    ''' </summary>
    Friend ReadOnly Property MSOutputScenarioName(ByVal OrderIndex As Integer, ByVal ReturnFullPath As Boolean) As String
        Get
            Dim TempIndex As Integer
            MSOutputScenarioName = ""
            If OrderIndex > 0 And OrderIndex <= mvarNumMSOutputScenarios Then
                TempIndex = mvarMSOutputScenarioOrder(OrderIndex)
                If TempIndex > 0 And TempIndex <= mvarNumScenarios Then
                    If ReturnFullPath Then
                        Return mvarScenario(TempIndex).FullPath
                    Else
                        Return mvarScenario(TempIndex).Name
                    End If
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' No duplicate check: adding the same scenario index twice stores it twice.
    ''' </summary>
    Friend Sub AddToSelectedScenarios(ByRef Index As Integer)
        If EXE_Mode Then On Error Resume Next
        mvarNumberOfSelectedScenarios = mvarNumberOfSelectedScenarios + 1
        ReDim Preserve mvarSelectedScenarios(mvarNumberOfSelectedScenarios)
        mvarSelectedScenarios(mvarNumberOfSelectedScenarios) = Index
    End Sub

    Friend Sub ClearSelectedScenarios()
        If EXE_Mode Then On Error Resume Next
        mvarNumberOfSelectedScenarios = 0
        ' Leaves a one-element array whose slot 0 is never read, ready for AddToSelectedScenarios
        ' to grow.
        ReDim mvarSelectedScenarios(0)
    End Sub

    Friend Sub ClearBatchFlag()
        For I As Integer = 1 To mvarNumScenarios
            With mvarScenario(I)
                .IncludeInBatchFile = False
            End With
        Next I
    End Sub

    ''' <summary>
    ''' Returns the start of the tag when the name ends with it, -1 when the tag is absent or its
    ''' first occurrence is not at the end, and 0 for a null or empty name. For "Base (*)" (length
    ''' 8, tag length 4) IndexOf gives 4 = 8 - 4, so 4 is returned. For "A (*) B" it gives 1, not 3,
    ''' so -1. A name that is only the tag also returns 0.
    ''' </summary>
    Friend Function FindDisconnectTagInName(ByVal CheckName As String) As Integer
        If EXE_Mode Then On Error Resume Next
        If String.IsNullOrEmpty(CheckName) Then Return 0
        Dim TempIndex As Integer = CheckName.IndexOf(DisconnectedScenarioTag)
        If TempIndex = -1 Then Return -1
        If TempIndex <> CheckName.Length - DisconnectedScenarioTag.Length Then Return -1
        Return TempIndex
    End Function


    ''' <summary>
    ''' Reads fields in step from the scenario and parent strings; GetStringData moves IPos and
    ''' ParentPos forward through ByRef. CompareDataString appends the chosen field to TempOutput
    ''' and updates RawDataOrigin. The first two fields are plain; the second also gives the
    ''' scenario counter position. The third is the counter field, and the remaining variable-length
    ''' fields go through CompareVariableDataString. Callers continue from the positions the reads
    ''' leave behind.
    ''' </summary>
    Friend Function BuildRawDataScenarioData(ByRef ActionType As Integer, ByRef IPos As Integer, ByRef ScenarioString As String, ByRef ParentPos As Integer, ByRef ParentString As String, ByRef SepType As Integer, ByRef RawDataOrigin As datasourceEnum, ByRef OverallDataSource As datasourceEnum, Optional ByRef ScenarioName As String = "") As String

        'Purpose: compares data from the parent with that from a scenario
        '         to determine which data (parent or scenario) to use
        '         for building the scenario data for comparisons later
        'Inputs:  action type, scenario data, current scenario data,
        '               parent data, current parent data
        '              action type, field sep type
        'Outputs: variable string, parent or scenario
        'Returns: scenario data string

        'Note: this function is delicate and will fail if one or more counters
        '      to be read in the string changes
        'Note: this function could be further customized to handle variable
        '      input and output fields (currently it only handles one
        '      variable field)

        If EXE_Mode Then On Error Resume Next

        Dim TempOutput As String = ""
        Dim TempScenarioData As String
        Dim TempParentData As String
        Dim CounterCount As Integer
        Dim StartScenarioCounterPos As Integer
        Dim StartParentCounterPos As Integer
        Dim CurrentScenarioCounterValue As Integer
        Dim CurrentParentCounterValue As Integer
        Dim TempRawDataOrigin As datasourceEnum
        Dim CurrentScenarioDataLength As Integer
        Dim CurrentParentDataLength As Integer
        Dim CurrentCounterLength As Integer
        Dim VariableLengthFlag As Boolean
        Dim RecountPos As Integer

        ' Each call starts from parent origin; only CompareDataString or CompareVariableDataString
        ' can move it to scenario.
        RawDataOrigin = datasourceEnum.datasourceParent
        VariableLengthFlag = False
        CurrentCounterLength = 0

        'Set counters
        For CounterCount = 1 To 2
            'Get data for first two fields (action type and pos no)
            GetStringData(ScenarioString, IPos, SepType, TempScenarioData, CurrentScenarioDataLength, True)
            GetStringData(ParentString, ParentPos, SepType, TempParentData, CurrentParentDataLength, True)

            'On the second loop, set the counter positions
            If CounterCount = 2 Then
                ' On the second field SetCounterFieldInfo sets StartScenarioCounterPos and
                ' CurrentScenarioCounterValue. The sign of StartScenarioCounterPos selects the
                ' branches used further down.
                SetCounterFieldInfo(ActionType, 1, StartScenarioCounterPos, IPos, ScenarioString, CurrentScenarioCounterValue, ParentPos, ParentString, SepType, TempScenarioData, TempParentData, CurrentScenarioDataLength, CurrentCounterLength, 1)
            Else
                CurrentCounterLength = 0
            End If

            'Call subroutine to determine which data to use
            CompareDataString(ActionType, TempOutput, TempScenarioData, TempParentData, TempRawDataOrigin, RawDataOrigin, CurrentScenarioDataLength, CurrentParentDataLength, CurrentCounterLength)

        Next CounterCount

        'Get counters
        For CounterCount = 3 To 3

            'Get data for the counter field
            GetStringData(ScenarioString, IPos, SepType, TempScenarioData, CurrentScenarioDataLength, True)
            GetStringData(ParentString, ParentPos, SepType, TempParentData, CurrentParentDataLength, True)

            'Set the counter positions
            If CounterCount = 3 Then
                ' A negative scenario counter position is used by its absolute value to find the
                ' parent counter field.
                If StartScenarioCounterPos >= 0 Then
                    SetCounterFieldInfo(ActionType, StartScenarioCounterPos + 1, StartParentCounterPos, IPos, ScenarioString, CurrentParentCounterValue, ParentPos, ParentString, SepType, TempScenarioData, TempParentData, CurrentScenarioDataLength, CurrentCounterLength, 1)
                Else
                    SetCounterFieldInfo(ActionType, Math.Abs(StartScenarioCounterPos) + 1, StartParentCounterPos, IPos, ScenarioString, CurrentParentCounterValue, ParentPos, ParentString, SepType, TempScenarioData, TempParentData, CurrentScenarioDataLength, CurrentCounterLength, 1)
                End If
                'Set the variable length flag
                If ActionType = 3 And Val(TempScenarioData) = 0.0# And Val(TempParentData) = 0.0# Then
                    VariableLengthFlag = True
                End If
            Else
                CurrentCounterLength = 0
            End If

            'Call subroutine to determine which data to use
            CompareDataString(ActionType, TempOutput, TempScenarioData, TempParentData, TempRawDataOrigin, RawDataOrigin, CurrentScenarioDataLength, CurrentParentDataLength, CurrentCounterLength)

            'Update variable string counter if necessary
            If CounterCount = 3 Then
                'Maybe we have to adjust the number of variable fields
                If RawDataOrigin = datasourceEnum.datasourceScenario And StartScenarioCounterPos < 0 And StartScenarioCounterPos > -9999 And Math.Abs(StartScenarioCounterPos) <> CurrentScenarioCounterValue Then
                    RecountPos = FindNthCharacterOccurrence(TempOutput, ",", 2) 'Locate N in counter
                    TempScenarioData = TempOutput.Substring(0, RecountPos)
                    'Include sep char in search for value char (temp value can't be fixed)
                    RecountPos = FindNthCharacterOccurrence(TempOutput, ",", 3) 'Locate N in counter
                    TempScenarioData = TempScenarioData & ToSTR(Math.Abs(StartScenarioCounterPos)) & "," & RightX(TempOutput, RecountPos + 1)
                    TempOutput = TempScenarioData
                End If
            End If

        Next CounterCount

        'Get other data types
        If StartScenarioCounterPos >= 0 Then
            CompareVariableDataString(ActionType, 6, 0, 1, TempOutput, StartScenarioCounterPos + 1, IPos, ScenarioString, CurrentScenarioCounterValue + 1, ParentPos, ParentString, SepType, RawDataOrigin, ScenarioName, CurrentCounterLength, False, -999)
            CompareVariableDataString(ActionType, 6, 0, StartScenarioCounterPos + 1, TempOutput, StartParentCounterPos, IPos, ScenarioString, CurrentParentCounterValue, ParentPos, ParentString, SepType, RawDataOrigin, ScenarioName, CurrentCounterLength, False, CurrentScenarioCounterValue + 1)
        Else
            If StartParentCounterPos > 0 Then
                CompareVariableDataString(ActionType, 6, 0, 1, TempOutput, Math.Abs(StartScenarioCounterPos) + 1, IPos, ScenarioString, CurrentScenarioCounterValue + 1, ParentPos, ParentString, SepType, RawDataOrigin, ScenarioName, CurrentCounterLength, False, -999)
                CompareVariableDataString(ActionType, 6, 0, Math.Abs(StartScenarioCounterPos) + 1, TempOutput, StartParentCounterPos, IPos, ScenarioString, CurrentParentCounterValue, ParentPos, ParentString, SepType, RawDataOrigin, ScenarioName, CurrentCounterLength, False, CurrentScenarioCounterValue + 1)
            Else
                CompareVariableDataString(ActionType, 6, 0, 1, TempOutput, StartScenarioCounterPos - 1, IPos, ScenarioString, CurrentScenarioCounterValue + 1, ParentPos, ParentString, SepType, RawDataOrigin, ScenarioName, CurrentCounterLength, False, -999)
                CompareVariableDataString(ActionType, 6, 0, CurrentScenarioCounterValue + 1, TempOutput, StartParentCounterPos, IPos, ScenarioString, CurrentParentCounterValue, ParentPos, ParentString, SepType, RawDataOrigin, ScenarioName, CurrentCounterLength, False, -999)
            End If
        End If

        'Reset sep characters if all variable fields no longer exist
        If VariableLengthFlag Then
            ' Keeps the field count but drops every value. For example, "3,7,0,1.5,2" holds four
            ' commas and becomes ",,,,", reported as parent data.
            RecountPos = CInt(CountCharacterOccurence(TempOutput, ","))
            TempOutput = "".PadRight(RecountPos, ","c)
            RawDataOrigin = datasourceEnum.datasourceParent
        End If

        ' OverallDataSource is only ever raised to scenario here, never reset, so across repeated
        ' calls it records whether any record came from the scenario.
        If RawDataOrigin = datasourceEnum.datasourceScenario Then
            OverallDataSource = datasourceEnum.datasourceScenario
        End If

        BuildRawDataScenarioData = TempOutput

    End Function

    ''' <summary>
    ''' Archive and unarchive calls act on the current scenario only, so a current scenario must be
    ''' set before calling them.
    ''' </summary>
    Friend Sub ArchiveOutput(ByRef CreateNewSet As Boolean)
        If EXE_Mode Then On Error Resume Next
        mvarScenario(mvarCurrentNumber).ArchiveData(CreateNewSet)
    End Sub

    Friend Sub ArchiveMsgMgrOutput()
        If EXE_Mode Then On Error Resume Next
        mvarScenario(mvarCurrentNumber).ArchiveMsgMgrData()
    End Sub
    Friend Sub ClearCurrentArchive(ByRef ClearChildren As Boolean, Optional ByRef CalledFromStart As Boolean = False)
        If EXE_Mode Then On Error Resume Next
        Dim CurrentScenarioName As String
        If mvarCurrentNumber > 0 Then
            ' ClearCurrentArchive does nothing when no scenario is current; otherwise the current
            ' scenario is cleared first and its descendants afterwards when ClearChildren is set.
            mvarScenario(mvarCurrentNumber).ClearAllArchives(CalledFromStart)
            CurrentScenarioName = mvarScenario(mvarCurrentNumber).FullPath
            If ClearChildren Then
                For I As Integer = 1 To mvarNumScenarios
                    With mvarScenario(I)
                        If IsScenarioADescendantOf(.FullPath, CurrentScenarioName) Then
                            .ClearAllArchives(CalledFromStart)
                        End If
                    End With
                Next
            End If
        End If
    End Sub

    Friend Sub DeleteAllDisconnectedScenarios()
        'Purpose: deletes all scenarios which have been designated as disconnected from the parent
        'Inputs: none
        'Outputs: none
        'Calls: DeleteScenarioRecursive()
        'Assumptions: none
        'Dependencies: none
        'Returns: none
        'Source: new code (2/5/10)

        Dim CurrentScenarioName As String
        Dim ThisScenarioIndex As Integer
        Dim ThisScenario As Scenario
        Dim ScenarioList As New ArrayList
        Dim NameList As New ArrayList

        ' Requires a valid current scenario; only disconnected scenarios under its path are
        ' considered.
        CurrentScenarioName = mvarScenario(mvarCurrentNumber).FullPath

        For ThisScenarioIndex = 1 To mvarNumScenarios
            ThisScenario = mvarScenario(ThisScenarioIndex)
            If IsScenarioADescendantOf(ThisScenario.FullPath, CurrentScenarioName) And ThisScenario.DisconnectedFlag Then
                ' Paths are collected before any deletion, and each is turned back into an index
                ' just before it is deleted, because deleting shifts the array.
                ScenarioList.Add(ThisScenario.FullPath)
            End If
            ThisScenario = Nothing
        Next

        For Each Item As String In ScenarioList
            FORMMDI.ScenarioMgrControl1.DeleteScenarioRecursive(GetScenarioIndex(Item), False, False) 'Modified 5/4/07
        Next

        ' The tree view is reloaded once, after all deletions, rather than once per deleted
        ' scenario.
        FORMMDI.ScenarioMgrControl1.LoadScenarioTreeView(False)

    End Sub

    ''' <summary>
    ''' Fills the list starting from array slot 1 and leaves the traversal to that Scenario's
    ''' LoadScenarioIntoList; BindStart and BindEnd bracket the whole fill.
    ''' </summary>
    Friend Sub LoadScenariosIntoList(ByRef LocalList As RENVEVIAListBox, ByRef FillStyle As Integer)
        If EXE_Mode Then On Error Resume Next
        LocalList.BindStart()
        mvarScenario(1).LoadScenarioIntoList(LocalList, FillStyle)
        LocalList.BindEnd()
    End Sub

    Friend Sub LoadScenariosIntoList(ByRef LocalList As RENVEVIACheckedListBox, ByRef FillStyle As Integer)
        If EXE_Mode Then On Error Resume Next
        LocalList.BindStart()
        mvarScenario(1).LoadScenarioIntoList(LocalList, FillStyle)
        LocalList.BindEnd()
    End Sub

    ''' <summary>
    ''' An index of 0 processes every scenario; any other value processes just that one. Each
    ''' junction whose type is in the handled set is loaded into AllJctTypeObj, and its raw data
    ''' file name, unless "None", is registered with RawDataManager against the junction tag and
    ''' scenario.
    ''' </summary>
    Friend Sub SetRawDataRefForScenarios(ByVal ScenarioIndex As Integer)

        If EXE_Mode Then On Error Resume Next

        Dim K, I, J, JctTag As Integer
        Dim TempStartScenario, TempEndScenario As Integer

        If ScenarioIndex = 0 Then
            TempStartScenario = 1
            TempEndScenario = mvarNumScenarios
        Else
            TempStartScenario = ScenarioIndex
            TempEndScenario = ScenarioIndex
        End If

        For I = TempStartScenario To TempEndScenario

            With mvarScenario(I)

                'run through all junctions

                For J = 0 To .NumScenarioJctsTotal - 1

                    ' Column 3 of the scenario's junction list holds the type code and column 1
                    ' the tag. Type 17 is read through AllJctTypeObj.JPump, and each pump config
                    ' can name its own file.
                    Select Case CInteger(.GetJctTagAndNameFromList(J, 3), False)
                        Case 17
                            JctTag = CInteger(.GetJctTagAndNameFromList(J, 1), False)
                            ' Must run before AllJctTypeObj is read, since it loads the merged
                            ' data for this tag into that shared object.
                            SetAllJctDataObj(I, JctTag)
                            Dim TempPump As Pump = AllJctTypeObj.JPump
                            For K = 1 To TempPump.NumConfigs
                                If TempPump.PumpConfig(K).RawDataFileName <> "None" Then
                                    'Connect pumpconfig to scenario data
                                    ComponentData.RawDataManager.AddRawDataReference(TempPump.PumpConfig(K).RawDataFileName, JctTag, I, 1)
                                End If
                            Next
                            TempPump = Nothing

                        Case 8, 10, 12, 13, 14, 15, 16, 20, 21
                            JctTag = CInteger(.GetJctTagAndNameFromList(J, 1), False)
                            SetAllJctDataObj(I, JctTag)

                            If AllJctTypeObj.RawDataFileName <> "None" Then
                                'Connect junction to scenario data
                                ComponentData.RawDataManager.AddRawDataReference(AllJctTypeObj.RawDataFileName, JctTag, I, 1)
                            End If
                    End Select

                Next J

            End With

        Next I

    End Sub

    ''' <summary>
    ''' Builds the junction's data for a scenario by walking its full path from the root. Each
    ''' ancestor that lists the junction has its data merged onto the running result by
    ''' BuildJctScenarioData, and the merged string is then parsed into AllJctTypeObj.
    ''' </summary>
    Friend Sub SetAllJctDataObj(ByVal CurrentScenarioIndex As Integer, ByVal JctTag As Integer)

        If EXE_Mode Then On Error Resume Next

        'Purpose: construct the appropriate junction object
        'Inputs: junction data from a scenario
        'Outputs: junction data object for the specified junction
        'Calls: ParseData
        'Assumptions: need to create the junction type object from the component manager
        'Dependencies: none
        'Returns: none
        'Trace data: v4 passing in the model file data, created new routine, added comments, added code to reference this for raw data files (11/13/08)

        Dim LocalScenarioName, TempAncestor, NextAncestor As String
        Dim CurrentPosition, TempScenarioIndex, TempJctIndex As Integer
        Dim TempJctData, NewJctData, TempJctTitle As String
        Dim TempJctType As Integer
        Dim LocalPos As Long
        Dim LocalSepType As Integer

        LocalPos = 1
        LocalSepType = 5

        LocalScenarioName = Scenario(CurrentScenarioIndex).FullPath

        ' Separator type 5 splits the full path into segments; the first read gives the root name
        ' and CurrentPosition decides whether the loop runs.
        GetStringData(LocalScenarioName, LocalPos, LocalSepType, TempAncestor, CurrentPosition, True)
        NextAncestor = TempAncestor
        TempJctData = ""

        Do While CurrentPosition = 0
            TempScenarioIndex = GetScenarioIndex(NextAncestor)
            ' The walk stops as soon as a rebuilt ancestor path has no index in the manager.
            If TempScenarioIndex = 0 Then Exit Do
            With Scenario(TempScenarioIndex)
                TempJctIndex = .FindObjIndexInScenarioList(1, JctTag, 0, False)
                If TempJctIndex > -1 Then
                    TempJctTitle = .ScenarioJctListData(TempJctIndex, False)
                    NewJctData = BuildJctScenarioData(4, TempJctData, TempJctTitle, .Name)
                    TempJctData = NewJctData
                End If
            End With
            'Get next descendant
            GetStringData(LocalScenarioName, LocalPos, LocalSepType, TempAncestor, CurrentPosition, True)
            ' Ancestor paths grow one segment at a time, such as "Base", then "Base", separator,
            ' "A", and so on, matching the FullPath form that GetScenarioIndex looks up.
            NextAncestor = NextAncestor & ScenarioPathSeparator & TempAncestor
        Loop

        ' When no ancestor holds the junction, AllJctTypeObj is not touched and keeps whatever it
        ' held before.
        If String.IsNullOrEmpty(TempJctData) Then Return

        LocalPos = 1
        LocalSepType = 0 '5 originally - Modified 7/26/02

        ' The first field of the merged data, read with separator type 0, is the junction type,
        ' which switches AllJctTypeObj to that type before ParseData loads the rest.
        GetIntegerData(TempJctData, LocalPos, LocalSepType, TempJctType, CurrentPosition)
        CurrentPosition = AllJctTypeObj.SetInternalToJctType(TempJctType, True)
        AllJctTypeObj.ParseData(TempJctData, False, appNumbers.appNumberCurrent, 0.0F, -1) 'Modified (6/3/11)

    End Sub
    Friend Sub UnarchiveOutput(ByRef SetNumber As Integer, Optional ByRef UnarchiveLegsOnly As Boolean = False)
        If EXE_Mode Then On Error Resume Next
        mvarScenario(mvarCurrentNumber).UnarchiveData(SetNumber, UnarchiveLegsOnly)
    End Sub

    ''' <summary>
    ''' Applies the tag and name change to every scenario that IsScenarioADescendantOf places under
    ''' ScenarioPathName, so the change spreads through that branch of the hierarchy.
    ''' </summary>
    Friend Sub ChangeChildrenTags(ByRef ObjType As Integer, ByRef ScenarioPathName As String, ByRef OldTag As Integer, ByRef NewTag As Integer, ByRef ObjName As String, ByRef JctType As Integer)
        If EXE_Mode Then On Error Resume Next
        For I As Integer = 1 To mvarNumScenarios
            With mvarScenario(I)
                If IsScenarioADescendantOf(.FullPath, ScenarioPathName) Then
                    .ChangeScenarioJctPipe(ObjType, OldTag, NewTag, ObjName, JctType)
                End If
            End With
        Next
    End Sub

End Class
