' Keeps a scenario's junction and pipe tag lists in step when objects are removed or renumbered,
' and moves transient control settings between input lines, an in-memory struct, a keyed string
' dictionary and the model file. Transient data flows one way for writing:
' BuildTransientControlData fills a struct from keyed input lines,
' UpdateCurrentScenarioTransientControl compares ScenarioTransientControlData with
' mvarParentTransientControlData and stores only changed values in mvarTransientControlData, and
' WriteScenarioTransientControl prints that dictionary under a heading that
' ReadScenarioTransientControl later finds to refill it. The tag methods work on two parallel sets
' of lists: per-scenario tag/data lists and "Total" tag/name/type lists, each kept aligned by
' index. The rest renames text inside database connection lines and reads or writes archived cost
' lines set by set.
Imports System.IO
Imports Microsoft.VisualBasic.FileIO
Imports DevExpress.XtraEditors.Mask.MaskSettings
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports System.Data.OleDb

Partial Class Scenario

    '1 - Is Base Scenario
    '2 - Is Revision to Parent

    Private Sub Class_Terminate_Renamed()
        ' Releases the fluid, fluid-group and GSC references held for this scenario; with zero
        ' project fluids the loop body never runs.
        Dim i As Integer

        'Delete project fluid objects
        For i = 1 To ScenarioSysProps.NumberOfProjectFluids
            ScenarioSysProps.ProjectFluid(i) = Nothing
        Next
        mvarParentFluidGroupApplied = Nothing
        ScenarioFluidGroupApplied = Nothing

        mvarParentGSCGoals = Nothing
        mvarParentGSCVariables = Nothing
        ScenarioGSCGoals = Nothing
        ScenarioGSCVariables = Nothing
    End Sub


    ''' <summary>
    ''' ObjType 1 is a junction and 2 is a pipe; any other value finds nothing to remove. Entries
    ''' are removed at the same index from each parallel list, which keeps tags paired with their
    ''' data strings, names and types.
    ''' </summary>
    Friend Sub RemoveScenarioJctPipe(ByRef ObjType As Integer, ByRef ObjTag As Integer)
        If EXE_Mode Then On Error Resume Next
        Dim ListIndex As Integer

        ' Search mode 0 looks in the per-scenario tag list whose entries carry data strings; mode
        ' 1 below looks in the Total lists.
        ListIndex = FindObjIndexInScenarioList(ObjType, ObjTag, 0, False)
        If ListIndex > -1 Then
            If ObjType = 1 Then
                mvarScenarioJctTagsList.RemoveAt(ListIndex)
                mvarScenarioJctDataList.RemoveAt(ListIndex)
            ElseIf ObjType = 2 Then
                mvarScenarioPipeTagsList.RemoveAt(ListIndex)
                mvarScenarioPipeDataList.RemoveAt(ListIndex)
            End If
        End If

        'This removes the entire scenario set of the ComponentData
        ListIndex = FindObjIndexInScenarioList(ObjType, ObjTag, 1, False)
        If ListIndex > -1 Then
            If ObjType = 1 Then
                mvarScenarioJctTagsTotal.RemoveAt(ListIndex)
                mvarScenarioJctNameTotal.RemoveAt(ListIndex)
                mvarScenarioJctTypeTotal.RemoveAt(ListIndex)
            ElseIf ObjType = 2 Then
                mvarScenarioPipeTagsTotal.RemoveAt(ListIndex)
                mvarScenarioPipeNameTotal.RemoveAt(ListIndex)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Renumbers an object from OldTag to NewTag in both list sets; ObjName and JctType are used
    ''' only when the object is new to the Total lists.
    ''' </summary>
    Friend Sub ChangeScenarioJctPipe(ByRef ObjType As objtypesEnum, ByRef OldTag As Integer, ByRef NewTag As Integer, ByRef ObjName As String, ByRef JctType As Integer)
        If EXE_Mode Then On Error Resume Next
        Dim ListIndex As Integer

        ListIndex = FindObjIndexInScenarioList(ObjType, OldTag, 0, False)
        If ListIndex > -1 Then
            If ObjType = objtypesEnum.objtypeJct Then
                ' Only the tag list is updated here; the data string also holds the tag, so it is
                ' rewritten next using the same index.
                mvarScenarioJctTagsList(ListIndex) = NewTag
            ElseIf ObjType = objtypesEnum.objtypePipe Then
                mvarScenarioPipeTagsList(ListIndex) = NewTag
            End If

            ' Must run after the tag list update and with the index from mode 0, because
            ' ChangeTagInDataString reads and writes the data list at that index.
            ChangeTagInDataString(ObjType, ListIndex, OldTag, NewTag)
        End If

        ListIndex = FindObjIndexInScenarioList(ObjType, OldTag, 1, False)
        ' An old tag of 0 with no Total entry means a newly created object, so it is appended to
        ' the Total lists instead of being renamed.
        If OldTag = 0 And ListIndex = -1 Then
            If ObjType = objtypesEnum.objtypeJct Then
                AddJctTagNameToList(NewTag, ObjName, JctType)
            ElseIf ObjType = objtypesEnum.objtypePipe Then
                AddPipeTagNameToList(NewTag, ObjName)
            End If
        ElseIf ListIndex > -1 Then
            If ObjType = objtypesEnum.objtypeJct Then
                ' Only the tag changes here; the stored name and junction type stay as they were.
                mvarScenarioJctTagsTotal(ListIndex) = NewTag
            ElseIf ObjType = objtypesEnum.objtypePipe Then
                mvarScenarioPipeTagsTotal(ListIndex) = NewTag
            End If
        End If
    End Sub
    ''' <summary>
    ''' Rewrites the tag field inside a data string and keeps the rest of the text. The tag is the
    ''' first comma-separated field for pipes and the second for junctions, after an optional
    ''' "DELETED," prefix.
    ''' </summary>
    Private Sub ChangeTagInDataString(ByRef ObjType As Integer, ByRef ObjIndex As Integer, ByRef OldTag As Integer, ByRef NewTag As Integer)
        If EXE_Mode Then On Error Resume Next
        Dim StringToChange As String
        If ObjType = 1 Then
            StringToChange = mvarScenarioJctDataList(ObjIndex)
        ElseIf ObjType = 2 Then
            StringToChange = mvarScenarioPipeDataList(ObjIndex)
        End If
        Dim Part2String As String
        Dim SubStringIndex As Integer
        ' A deleted entry starts with the 7-letter marker plus a separator, so the search starts
        ' at index 8. For example, for "DELETED,12,x" the pipe tag starts right after the prefix.
        If StringToChange.Substring(0, 7) = "DELETED" Then
            SubStringIndex = 8
        Else
            SubStringIndex = 0
        End If

        ' Here SubStringIndex is the start of the tag and SearchStringIndex is the comma that ends
        ' it.
        Dim SearchStringIndex As Integer = StringToChange.IndexOf(",", SubStringIndex)
        If ObjType = 1 Then 'junction
            ' For junctions the first field is skipped. In "A,12,rest" the first comma is at 1, so
            ' the tag starts at 2 and ends at the comma at 4.
            SubStringIndex = SearchStringIndex + 1
            SearchStringIndex = StringToChange.IndexOf(",", SubStringIndex)
        End If

        Part2String = ""
        ' Keeps everything before the tag, such as "A," or "DELETED,". With an index of 0 there is
        ' no prefix to keep.
        If SubStringIndex > 0 Then Part2String = StringToChange.Substring(0, SubStringIndex)

        ' Joins prefix, new tag and the text from the closing comma on. Renaming 12 to 40 turns
        ' "A,12,rest" into "A,40,rest" for a junction and "DELETED,12,x" into "DELETED,40,x" for a
        ' pipe.
        Part2String &= ToSTR(NewTag) & StringToChange.Substring(SearchStringIndex)
        If ObjType = 1 Then
            mvarScenarioJctDataList(ObjIndex) = Part2String
        ElseIf ObjType = 2 Then
            mvarScenarioPipeDataList(ObjIndex) = Part2String
        End If
    End Sub

#Region "Transient Control Methods"

    ''' <summary>
    ''' Fills a transient control struct from the keyed lines of either this scenario (index 0) or
    ''' the scenario at ScenarioIndex in ScenarioMgr. Each key is looked up with GetInputLine, and a
    ''' field is assigned only when that call reports at least one line. A key that is absent
    ''' therefore leaves the struct's existing value in place.
    ''' </summary>
    Private Sub BuildTransientControlData(ByRef ScenarioIndex As Integer, ByRef LocalTransientControlUDT As TransientControlStyle, ByRef ErrLocation As String)

        If EXE_Mode Then On Error Resume Next
        Dim DataAvailable As Integer = 0
        Dim NumLinesToRead As Integer
        Dim ReturnString As String
        NumLinesToRead = 0
        ErrLocation = ""

        If ScenarioIndex = 0 Then 'Parent Scenario
            ' Readies the keyed input data for the GetInputLine calls that follow; the argument 5
            ' is passed to both the parent and revision paths.
            SendDataToReadMod(5)
        Else
            ScenarioMgr.Scenario(ScenarioIndex).SendDataToReadMod(5)
        End If

        GetInputLine("StartTime", NumLinesToRead, ReturnString, ErrLocation)
        If NumLinesToRead = 0 And DataAvailable Then Exit Sub

        If NumLinesToRead > 0 Then LocalTransientControlUDT.StartTime = CSingle(ReturnString, True, False)

        GetInputLine("StopTime", NumLinesToRead, ReturnString, ErrLocation)
        If NumLinesToRead = 0 And DataAvailable Then Exit Sub

        If NumLinesToRead > 0 Then LocalTransientControlUDT.StopTime = CSingle(ReturnString, True, False)

        GetInputLine("TimeStep", NumLinesToRead, ReturnString, ErrLocation)
        If NumLinesToRead = 0 And DataAvailable Then Exit Sub

        If NumLinesToRead > 0 Then LocalTransientControlUDT.TimeStep = CSingle(ReturnString, True, False)

        GetInputLine("TimeUnits", NumLinesToRead, ReturnString, ErrLocation)
        If NumLinesToRead = 0 And DataAvailable Then Exit Sub

        If NumLinesToRead > 0 Then
            LocalTransientControlUDT.TimeUnits = ReturnString
        End If

        GetInputLine("TimeStepUnits", NumLinesToRead, ReturnString, ErrLocation)
        If NumLinesToRead = 0 And DataAvailable Then Exit Sub

        If NumLinesToRead > 0 Then
            LocalTransientControlUDT.TimeStepUnits = ReturnString
        End If

        ' The seconds values are computed only after both unit strings are read. Start and stop
        ' share TimeUnits, while the step uses TimeStepUnits. If Convert_To_seconds returned 60
        ' for the units, a StartTime of 2 would give 120.
        LocalTransientControlUDT.StartTimeSeconds = LocalTransientControlUDT.StartTime * Convert_To_seconds(LocalTransientControlUDT.TimeUnits)
        LocalTransientControlUDT.StopTimeSeconds = LocalTransientControlUDT.StopTime * Convert_To_seconds(LocalTransientControlUDT.TimeUnits)
        LocalTransientControlUDT.TimeStepSeconds = LocalTransientControlUDT.TimeStep * Convert_To_seconds(LocalTransientControlUDT.TimeStepUnits)

        GetInputLine("Frequency", NumLinesToRead, ReturnString, ErrLocation)
        If NumLinesToRead = 0 And DataAvailable Then Exit Sub

        ' Any Frequency read from the input is overwritten with 1 below when the scenario being
        ' read is a base scenario.
        If NumLinesToRead > 0 Then LocalTransientControlUDT.Frequency = CInteger(ReturnString, False)
        If ScenarioIndex = 0 AndAlso ScenarioTypeFlag = 1 Then 'Parent Scenario Type flag
            'Base scenarios are always set to run at every time step.  Otherwise the the answers end up off from the time step before.
            LocalTransientControlUDT.Frequency = 1
        ElseIf ScenarioIndex > 0 Then
            ' For revisions, the flag of the scenario being read decides, not this object's own
            ' flag.
            If ScenarioMgr.Scenario(ScenarioIndex).ScenarioTypeFlag = 1 Then
                LocalTransientControlUDT.Frequency = 1
            End If
        End If

        GetInputLine("TotalSteps", NumLinesToRead, ReturnString, ErrLocation)
        If NumLinesToRead = 0 And DataAvailable Then Exit Sub

        If NumLinesToRead > 0 Then LocalTransientControlUDT.TotalTimeSteps = CInteger(ReturnString, False)

        GetInputLine("DifferenceMethod", NumLinesToRead, ReturnString, ErrLocation)
        If NumLinesToRead = 0 And DataAvailable Then Exit Sub

        If NumLinesToRead > 0 Then LocalTransientControlUDT.DifferenceMethod = CInteger(ReturnString, False)

        GetInputLine("RelativeTolerance", NumLinesToRead, ReturnString, ErrLocation)
        If NumLinesToRead = 0 And DataAvailable Then Exit Sub

        If NumLinesToRead > 0 Then LocalTransientControlUDT.RelativeTolerance = CSingle(ReturnString, True, False)

        GetInputLine("AbsoluteTolerance", NumLinesToRead, ReturnString, ErrLocation)
        If NumLinesToRead = 0 And DataAvailable Then Exit Sub

        If NumLinesToRead > 0 Then LocalTransientControlUDT.AbsoluteTolerance = CSingle(ReturnString, True, False)

        GetInputLine("AbsoluteToleranceUnits", NumLinesToRead, ReturnString, ErrLocation)
        If NumLinesToRead = 0 And DataAvailable Then Exit Sub
        If NumLinesToRead > 0 Then LocalTransientControlUDT.AbsoluteToleranceUnits = ReturnString

        GetInputLine("MaxIterations", NumLinesToRead, ReturnString, ErrLocation)
        If NumLinesToRead = 0 And DataAvailable Then Exit Sub

        If NumLinesToRead > 0 Then LocalTransientControlUDT.MaxIterations = CInteger(ReturnString, False)

        GetInputLine("Relaxation", NumLinesToRead, ReturnString, ErrLocation)
        If NumLinesToRead = 0 And DataAvailable Then Exit Sub

        If NumLinesToRead > 0 Then LocalTransientControlUDT.Relaxation = CSingle(ReturnString, True, False)

        GetInputLine("FillingATRPressureTolType", NumLinesToRead, ReturnString, ErrLocation)
        If NumLinesToRead = 0 And DataAvailable Then Exit Sub

        If NumLinesToRead > 0 Then LocalTransientControlUDT.FillingATRPressureTolType = CInteger(ReturnString, False)

        GetInputLine("FillingATRPressureAbsTol", NumLinesToRead, ReturnString, ErrLocation)
        If NumLinesToRead = 0 And DataAvailable Then Exit Sub

        If NumLinesToRead > 0 Then LocalTransientControlUDT.FillingATRPressureAbsTol = CSingle(ReturnString, False, False)

        GetInputLine("FillingATRPressureAbsTolUnits", NumLinesToRead, ReturnString, ErrLocation)
        If NumLinesToRead = 0 And DataAvailable Then Exit Sub
        If NumLinesToRead > 0 Then LocalTransientControlUDT.FillingATRPressureAbsTolUnits = ReturnString

        GetInputLine("FillingATRPressureRelTol", NumLinesToRead, ReturnString, ErrLocation)
        If NumLinesToRead = 0 And DataAvailable Then Exit Sub

        If NumLinesToRead > 0 Then LocalTransientControlUDT.FillingATRPressureRelTol = CSingle(ReturnString, False, False)

        GetInputLine("FillingATRMaxNumberBlocks", NumLinesToRead, ReturnString, ErrLocation)
        If NumLinesToRead = 0 And DataAvailable Then Exit Sub

        If NumLinesToRead > 0 Then LocalTransientControlUDT.FillingATRMaxNumberBlocks = CInteger(ReturnString, False)

        GetInputLine("FillingATRTimeStepsPerBlock", NumLinesToRead, ReturnString, ErrLocation)
        If NumLinesToRead = 0 And DataAvailable Then Exit Sub

        If NumLinesToRead > 0 Then LocalTransientControlUDT.FillingATRTimeStepsPerBlock = CInteger(ReturnString, False)

        GetInputLine("FillingATRSuccessiveBlocksRequired", NumLinesToRead, ReturnString, ErrLocation)
        If NumLinesToRead = 0 And DataAvailable Then Exit Sub

        If NumLinesToRead > 0 Then LocalTransientControlUDT.FillingATRSuccessiveBlocksRequired = CInteger(ReturnString, False)

        GetInputLine("FillingATRHaltIfNoSteadyFound", NumLinesToRead, ReturnString, ErrLocation)
        If NumLinesToRead = 0 And DataAvailable Then Exit Sub

        If NumLinesToRead > 0 Then LocalTransientControlUDT.FillingATRHaltIfNoSteadyFound = CBoolean(ReturnString)

        ' When nothing was found, the error location is reset so callers do not report a failure.
        If Not DataAvailable Then ErrLocation = ""

    End Sub

    Private Sub BuildPFAParameterData(ByRef ScenarioIndex As Integer, ByRef LocalPFAParametersUDT As PFAParamsStruct, ByRef ErrLocation As String)
    End Sub

    ''' <summary>
    ''' CopyLevel 0 copies every group from the parent; levels 1 to 5 copy one group each: start
    ''' time, stop time, time step, frequency, then the solver settings. No level copies
    ''' TotalTimeSteps or the FillingATR fields.
    ''' </summary>
    Friend Sub SetTransientControlSameAsParent(ByRef CopyLevel As Integer, ByRef TransientData As AnalysisSetup.TransientData)

        If EXE_Mode Then On Error Resume Next

        With TransientData.bhk

            If CopyLevel = 1 Or CopyLevel = 0 Then
                .StartTime = mvarParentTransientControlData.StartTime
                .TimeUnits = mvarParentTransientControlData.TimeUnits
                ' The seconds value is recomputed from the copied time and units so it matches
                ' them.
                .StartTimeSeconds = .StartTime * Convert_To_seconds(.TimeUnits)
            End If

            If CopyLevel = 2 Or CopyLevel = 0 Then
                .StopTime = mvarParentTransientControlData.StopTime
                .TimeUnits = mvarParentTransientControlData.TimeUnits
                .StopTimeSeconds = .StopTime * Convert_To_seconds(.TimeUnits)
            End If

            If CopyLevel = 3 Or CopyLevel = 0 Then
                .TimeStep = mvarParentTransientControlData.TimeStep
                .TimeStepUnits = mvarParentTransientControlData.TimeStepUnits
                .TimeStepSeconds = .TimeStep * Convert_To_seconds(.TimeStepUnits)
            End If

            If CopyLevel = 4 Or CopyLevel = 0 Then
                .Frequency = mvarParentTransientControlData.Frequency
            End If
            If CopyLevel = 5 Or CopyLevel = 0 Then
                .DifferenceMethod = mvarParentTransientControlData.DifferenceMethod
                .RelativeTolerance = mvarParentTransientControlData.RelativeTolerance
                .AbsoluteTolerance = mvarParentTransientControlData.AbsoluteTolerance
                .AbsoluteToleranceUnits = mvarParentTransientControlData.AbsoluteToleranceUnits
                .MaxIterations = mvarParentTransientControlData.MaxIterations
                .Relaxation = mvarParentTransientControlData.Relaxation
            End If
        End With

    End Sub

    Friend Sub SetPFAParametersSameAsParent(ByRef CopyLevel As Integer)


    End Sub

    Friend Sub SetGasTransientControlSameAsParent(ByVal Section As AnalysisSetup.Section, ByRef DataSection As AnalysisSetup.DataSection)


    End Sub

    ''' <summary>
    ''' Rebuilds mvarTransientControlData with the keys and text values that
    ''' WriteScenarioTransientControl will print. A field is stored only when it differs from the
    ''' parent's value, unless a full build is required.
    ''' </summary>
    Friend Sub UpdateCurrentScenarioTransientControl(Optional ByRef ForceFullBuild As Boolean = False)
        If EXE_Mode Then On Error Resume Next
        Dim BuildAllData As Boolean

        ' Clearing first makes each Add below the only one for its key; Dictionary.Add throws on a
        ' duplicate key.
        mvarTransientControlData.Clear()
        'Fill in the Project Merge Flags Data
        BuildAllData = False

        ' Scenario index 1 is the top scenario, which has no parent to differ from, so every field
        ' is written.
        If ScenarioMgr.GetScenarioIndex(FullPath) = 1 Then
            BuildAllData = True
        ElseIf ForceFullBuild Then 'closing a scenario revision
            BuildAllData = True
        End If

        With ScenarioTransientControlData
            If .StartTime <> mvarParentTransientControlData.StartTime Or BuildAllData Then mvarTransientControlData.Add("StartTime", CDecimalWrite(ToSTR(.StartTime)))
            If .StopTime <> mvarParentTransientControlData.StopTime Or BuildAllData Then mvarTransientControlData.Add("StopTime", CDecimalWrite(ToSTR(.StopTime)))
            If .TimeStep <> mvarParentTransientControlData.TimeStep Or BuildAllData Then mvarTransientControlData.Add("TimeStep", CDecimalWrite(ToSTR(.TimeStep)))
            If .TimeUnits <> mvarParentTransientControlData.TimeUnits Or BuildAllData Then mvarTransientControlData.Add("TimeUnits", .TimeUnits)
            If .TimeStepUnits <> mvarParentTransientControlData.TimeStepUnits Or BuildAllData Then mvarTransientControlData.Add("TimeStepUnits", .TimeStepUnits)
            ' Forced before the comparison, so a base scenario stores a frequency of 1 whenever
            ' the parent's value differs, and in its struct as well.
            If ScenarioTypeFlag = 1 Then .Frequency = 1
            If .Frequency <> mvarParentTransientControlData.Frequency Or BuildAllData Then mvarTransientControlData.Add("Frequency", CDecimalWrite(ToSTR(.Frequency)))
            ' The key is "TotalSteps", not the field name, to match the key
            ' BuildTransientControlData reads back.
            If .TotalTimeSteps <> mvarParentTransientControlData.TotalTimeSteps Or BuildAllData Then mvarTransientControlData.Add("TotalSteps", CDecimalWrite(ToSTR(.TotalTimeSteps)))
            If .DifferenceMethod <> mvarParentTransientControlData.DifferenceMethod Or BuildAllData Then mvarTransientControlData.Add("DifferenceMethod", CDecimalWrite(ToSTR(.DifferenceMethod)))
            If .RelativeTolerance <> mvarParentTransientControlData.RelativeTolerance Or BuildAllData Then mvarTransientControlData.Add("RelativeTolerance", CDecimalWrite(ToSTR(.RelativeTolerance)))
            If .AbsoluteTolerance <> mvarParentTransientControlData.AbsoluteTolerance Or BuildAllData Then mvarTransientControlData.Add("AbsoluteTolerance", CDecimalWrite(ToSTR(.AbsoluteTolerance)))
            If .AbsoluteToleranceUnits <> mvarParentTransientControlData.AbsoluteToleranceUnits Or BuildAllData Then mvarTransientControlData.Add("AbsoluteToleranceUnits", .AbsoluteToleranceUnits)
            If .MaxIterations <> mvarParentTransientControlData.MaxIterations Or BuildAllData Then mvarTransientControlData.Add("MaxIterations", ToSTR(.MaxIterations))
            If .Relaxation <> mvarParentTransientControlData.Relaxation Or BuildAllData Then mvarTransientControlData.Add("Relaxation", CDecimalWrite(ToSTR(.Relaxation)))
            ' The tolerance type is converted to an integer before formatting, so it is stored as
            ' a number like the other integer settings.
            If .FillingATRPressureTolType <> mvarParentTransientControlData.FillingATRPressureTolType Or BuildAllData Then mvarTransientControlData.Add("FillingATRPressureTolType", CDecimalWrite(ToSTR(CInt(.FillingATRPressureTolType))))
            If .FillingATRPressureAbsTol <> mvarParentTransientControlData.FillingATRPressureAbsTol Or BuildAllData Then mvarTransientControlData.Add("FillingATRPressureAbsTol", CDecimalWrite(ToSTR(.FillingATRPressureAbsTol)))
            If .FillingATRPressureAbsTolUnits <> mvarParentTransientControlData.FillingATRPressureAbsTolUnits Or BuildAllData Then mvarTransientControlData.Add("FillingATRPressureAbsTolUnits", .FillingATRPressureAbsTolUnits)
            If .FillingATRPressureRelTol <> mvarParentTransientControlData.FillingATRPressureRelTol Or BuildAllData Then mvarTransientControlData.Add("FillingATRPressureRelTol", CDecimalWrite(ToSTR(.FillingATRPressureRelTol)))
            If .FillingATRMaxNumberBlocks <> mvarParentTransientControlData.FillingATRMaxNumberBlocks Or BuildAllData Then mvarTransientControlData.Add("FillingATRMaxNumberBlocks", CDecimalWrite(ToSTR(.FillingATRMaxNumberBlocks)))
            If .FillingATRTimeStepsPerBlock <> mvarParentTransientControlData.FillingATRTimeStepsPerBlock Or BuildAllData Then mvarTransientControlData.Add("FillingATRTimeStepsPerBlock", CDecimalWrite(ToSTR(.FillingATRTimeStepsPerBlock)))
            If .FillingATRSuccessiveBlocksRequired <> mvarParentTransientControlData.FillingATRSuccessiveBlocksRequired Or BuildAllData Then mvarTransientControlData.Add("FillingATRSuccessiveBlocksRequired", CDecimalWrite(ToSTR(.FillingATRSuccessiveBlocksRequired)))
            If .FillingATRHaltIfNoSteadyFound <> mvarParentTransientControlData.FillingATRHaltIfNoSteadyFound Or BuildAllData Then mvarTransientControlData.Add("FillingATRHaltIfNoSteadyFound", CDecimalWrite(ToSTR(.FillingATRHaltIfNoSteadyFound)))
        End With

    End Sub

    Friend Sub UpdateCurrentScenarioPFAParameters(Optional ByVal ForceFullBuild As Boolean = False)

    End Sub

    ''' <summary>
    ''' Prints the dictionary built by UpdateCurrentScenarioTransientControl as "key = value" lines
    ''' after a blank line and a section heading.
    ''' </summary>
    Friend Sub WriteScenarioTransientControl(ByRef StreamWriter As StreamWriter, ByRef ScenarioNum As Integer)

        'This reads and writes the transient control data for this scenario
        'I am assuming that the file is already positioned correctly to write here.
        'The Transient Control data is written if it was read in from the file, OR
        'after the Model and/or Scenario Data has been read in.  There is no
        'requirement for a particular order of Scenario Data or Transient Control Data
        'in the file -- they can be mixed together.
        If EXE_Mode Then On Error Resume Next
        Dim Heading As String
        Dim DictionaryEnum As Dictionary(Of String, String).KeyCollection.Enumerator

        ' When the count is zero, nothing is written for this scenario, not even the heading.
        If NumTransientControlLines = 0 Then Exit Sub

        ' Scenario 1 uses the plain heading. Other scenarios add their number and Name, which
        ' ReadScenarioTransientControl rebuilds to find the same section.
        If ScenarioNum = 1 Then
            Heading = "[TRANSIENT CONTROL]"
        Else
            Heading = "[TRANSIENT CONTROL -- SCENARIO #" & ToSTR(ScenarioNum) & " -- " & Name & "]"
        End If
        StreamWriter.WriteLine()
        StreamWriter.WriteLine(Heading)

        ' Entries are written in the dictionary's enumeration order, one line each.
        DictionaryEnum = mvarTransientControlData.Keys.GetEnumerator
        Do While DictionaryEnum.MoveNext
            StreamWriter.WriteLine(DictionaryEnum.Current & " = " & mvarTransientControlData(DictionaryEnum.Current))
        Loop
        DictionaryEnum.Dispose()

    End Sub

    Friend Sub WriteScenarioPFAParameters(ByRef StreamWriter As StreamWriter, ByRef ScenarioNum As Integer)

    End Sub

    ''' <summary>
    ''' Locates this scenario's transient control section by heading and loads its lines into
    ''' mvarTransientControlData. ErrLocation names the section while reading and is cleared at the
    ''' end.
    ''' </summary>
    Friend Sub ReadScenarioTransientControl(ByRef FileNum As Integer, ByRef ScenarioNum As Integer, ByRef ErrLocation As String)

        'This reads and writes the transient control data for this scenario
        'I am assuming that the file is already positioned correctly to write here.
        'The Transient Control data is written if it was read in from the file, OR
        'after the Model and/or Scenario Data has been read in.  There is no
        'requirement for a particular order of Scenario Data or Transient Control Data
        'in the file -- they can be mixed together.
        If EXE_Mode Then On Error Resume Next
        Dim Heading As String
        Dim Found As Integer = 0

        ErrLocation = "Scenario Transient Control"

        If ScenarioNum = 1 Then
            Heading = "[TRANSIENT CONTROL]"
            ' Scenario 1 tries the plain heading first, then falls back to the numbered form built
            ' from its number and Name.
            NEWLoadHeadingData(FileNum, Heading, Found, False, False, True)
            If Found = 0 Then
                Heading = "[TRANSIENT CONTROL -- SCENARIO #" & ToSTR(ScenarioNum) & " -- " & Name & "]"
                NEWLoadHeadingData(FileNum, Heading, Found, False, False, True)
            End If
        Else
            Heading = "[TRANSIENT CONTROL -- SCENARIO #" & ToSTR(ScenarioNum) & " -- " & Name & "]"
            NEWLoadHeadingData(FileNum, Heading, Found, False, False, True)
        End If

        ' The dictionary is filled only when a heading was found; otherwise it keeps whatever it
        ' already held.
        If Found > 0 Then ReturnLinesStoredAsDictionary(mvarTransientControlData)
        ErrLocation = ""

    End Sub

    Friend Sub ReadScenarioPFAParameters(ByRef FileNum As Integer, ByRef ScenarioNum As Integer, ByVal OrigFileAppNum As appNumbers, ByVal OrigFileVer As Single, ByRef ErrLocation As String)

    End Sub

#End Region


    ''' <summary>
    ''' Replaces OldName with NewName in every database connection value that contains it.
    ''' </summary>
    Friend Sub ChangeDBConnectsLines(ByRef OldName As String, ByRef NewName As String)
        If EXE_Mode Then On Error Resume Next
        ' Iterates over a copy of the keys so values can be reassigned without enumerating the
        ' dictionary's own key collection while it changes.
        Dim keys As List(Of String).Enumerator = (New List(Of String)(mvarDBConnection.Keys)).GetEnumerator()
        Dim TempKey As String

        Do While keys.MoveNext
            TempKey = keys.Current
            If mvarDBConnection(TempKey).IndexOf(OldName) >= 0 Then
                mvarDBConnection(TempKey) = ReplaceStringWithString(mvarDBConnection(TempKey), OldName, NewName, False)
            End If
        Loop
        keys.Dispose()


    End Sub

    ''' <summary>
    ''' Reads archived cost lines for junctions into a 2-D array indexed by (junction, archive set),
    ''' both starting at 1. It returns 0 on the normal path and -1 when the count read reports a
    ''' non-zero NumItems, in which case no data lines are read.
    ''' </summary>
    Friend Function ReadScenarioArchiveCostJctData(ByRef FileNum As Integer) As Integer
        If EXE_Mode Then On Error Resume Next
        Dim i, J As Integer
        Dim NumItems As Integer
        Dim ReturnString As String

        ReadScenarioArchiveCostJctData = False

        'NOTE: the startup macro has already read the number of archive sets and their names
        NEWReadNumberOfItems(FileNum, "NumberOfArchiveCostJcts", mvarNumArchiveCostJcts, NumItems, False)
        If NumItems <> 0 Then
            ReadScenarioArchiveCostJctData = -1
            Exit Function
        End If

        ' Index 0 of each dimension is left unused because both loops start at 1.
        ReDim mvarCostJctArchiveData(mvarNumArchiveCostJcts, mvarNumArchiveSets)
        ' Lines are read set by set: with 2 sets and 3 junctions, the first three lines fill
        ' (1..3, 1) and the next three fill (1..3, 2).
        For i = 1 To mvarNumArchiveSets
            For J = 1 To mvarNumArchiveCostJcts
                ReturnString = NewLineInput(FileNum)
                ' Surrounding spaces are trimmed from each stored line.
                mvarCostJctArchiveData(J, i) = ReturnString.Trim
            Next J
        Next i

    End Function

    ''' <summary>
    ''' Writes the pipe archive count line, then each archived line set by set with all pipes of set
    ''' 1 first. This is the same order the junction reader uses.
    ''' </summary>
    Friend Sub WriteScenarioArchiveCostPipeData(ByRef StreamWriter As StreamWriter)
        If EXE_Mode Then On Error Resume Next
        Dim i, J As Integer

        StreamWriter.WriteLine("NumberOfArchiveCostPipes= " & ToSTR(mvarNumArchiveCostPipes))
        For i = 1 To mvarNumArchiveSets
            For J = 1 To mvarNumArchiveCostPipes
                StreamWriter.WriteLine(mvarCostPipeArchiveData(J, i))
            Next J
        Next i

    End Sub


End Class
