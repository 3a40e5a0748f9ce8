' Reads pump and relief valve settings from a delimited data string into a junction's component
' objects, and builds scenario data strings for relief valves and reservoirs by walking a scenario
' string and its parent string token by token. Every routine treats IPos (and ParentPos) as a
' shared cursor passed by reference, so each Get call consumes the next field and the fixed order
' of reads is the record layout. The parse routines bracket their work with
' SetLoadFlagForObj(True) and SetLoadFlagForObj(False) on the component. The build routines append
' each compared token to their own function result, so their output keeps the input's token order.
' When EXE_Mode is set, errors inside these routines are skipped and execution continues with the
' next statement.
Imports CodeBase.ComponentData
Imports CodeBase.CommonConstants
Imports CodeBase.GlobalMethods
Imports CodeBase.ProjectStatus
Imports CodeBase.CommonCommandAndEvents
Imports CodeBase.DataGlobal
Imports CodeBase.StringDB
Imports CodeBase.MathUtilities
Imports CodeBase.clsDataTableRW
Imports CodeBase.ModelFileRead_Mod
Imports CodeBase.GlobalDeclarations
Imports CodeBase.DemoVersion
Imports CodeBase.MenuAndToolbarCommandEvents
Imports CodeBase.ScenarioComponentData
Imports CodeBase.CommonStrings
Partial Module ImpulseImport

#Region "PARSE FEATURE"

    ''' <summary>
    ''' Fills the junction's pump from one record by reading fields strictly in file order, so
    ''' adding, dropping or reordering a read shifts every later field. After reading, it applies
    ''' several fix-ups: it remaps legacy codes, sets delta pressure defaults, clears values the
    ''' chosen transient model does not use, and fills a start-time event. It then refreshes the
    ''' best efficiency point, all while the component's load flag is set.
    ''' </summary>
    Private Sub ParseJctTypeDataPump(ByRef LocalJctObj As JunctionCommon, ByRef DataString As String, ByRef IPos As Int32, ByRef SepType As Int32, _
                                  ByRef CustomJctDataOnly As Boolean, ByRef DataStringVersion As Int32, ByRef ErrFlag As Int32)
        'low level sub - no error handler so error occurs higher in chain - program stops'
        If EXE_Mode Then On Error Resume Next
        Dim VarString As String
        Dim Temp2 As Int32
        Dim Temp1 As Single
        Dim Temp3 As Boolean
        Dim i, j As Int32
        ' LocalPump refers to LocalJctObj.JPump, so every assignment below changes the junction's
        ' pump directly.
        Dim LocalPump As Pump = LocalJctObj.JPump

        'Clear variables'
        LocalPump.SetLoadFlagForObj(True)


        Call GetIntegerData(DataString, IPos, SepType, Temp2, ErrFlag) : LocalPump.PumpType = Temp2
        ' This field is read only to advance IPos past it; its value is not stored.
        Call GetIntegerData(DataString, IPos, SepType, Temp2, ErrFlag)
        Call GetSingleData(DataString, IPos, SepType, Temp1, ErrFlag) : LocalPump.DesignFlowHead = Temp1
        Call GetStringData(DataString, IPos, SepType, VarString, ErrFlag, True) : LocalPump.DesignFlowHeadUnits = VarString
        Call GetIntegerData(DataString, IPos, SepType, Temp2, ErrFlag) : LocalPump.PressureType = Temp2
        Call GetStringData(DataString, IPos, SepType, VarString, ErrFlag, True) : LocalPump.PressureUnits = VarString
        Call GetIntegerData(DataString, IPos, SepType, Temp2, ErrFlag) : LocalPump.FlowType = Temp2
        Call GetStringData(DataString, IPos, SepType, VarString, ErrFlag, True) : LocalPump.FlowUnits = VarString
        Call GetIntegerData(DataString, IPos, SepType, Temp2, ErrFlag) : LocalPump.PowerType = Temp2
        Call GetStringData(DataString, IPos, SepType, VarString, ErrFlag, True) : LocalPump.PowerUnits = VarString
        ' Existing configurations are cleared before the count is read, so the loop below rebuilds
        ' the list from scratch instead of appending to old entries.
        LocalPump.ClearConfigs()
        Call GetIntegerData(DataString, IPos, SepType, Temp2, ErrFlag) : LocalPump.CurrentConfig = Temp2
        ' Temp2 now holds the number of pump configurations that follow in the string.
        Call GetIntegerData(DataString, IPos, SepType, Temp2, ErrFlag)
        ' Configurations are added and indexed from 1; a count of zero or less adds none and
        ' parses nothing.
        For i = 1 To Temp2
            LocalPump.AddPumpConfig()
            ' Each configuration parses its own block from the same string and moves IPos past it,
            ' so the next field read is the one after the last configuration.
            LocalPump.PumpConfig(i).ParseData(DataString, IPos, SepType, DataStringVersion, ErrFlag)
        Next

        Call GetSingleData(DataString, IPos, SepType, Temp1, ErrFlag) : LocalPump.Speed = Temp1
        Call GetIntegerData(DataString, IPos, SepType, Temp2, ErrFlag) : LocalPump.PumpState = Temp2
        ' This field is read and discarded just to keep IPos aligned.
        Call GetIntegerData(DataString, IPos, SepType, Temp2, ErrFlag)
        Call GetIntegerData(DataString, IPos, SepType, Temp2, ErrFlag) : LocalPump.ControlType = Temp2
        Call GetSingleData(DataString, IPos, SepType, Temp1, ErrFlag) : LocalPump.ControlValue = Temp1
        Call GetStringData(DataString, IPos, SepType, VarString, ErrFlag, True) : LocalPump.ControlUnits = VarString
        Call GetIntegerData(DataString, IPos, SepType, Temp2, ErrFlag) : LocalPump.ControlIfExceeded = Temp2
        ' A stored value of -1 is mapped to 1, so -1 is never kept in ControlIfExceeded after
        ' loading.
        If LocalPump.ControlIfExceeded = -1 Then LocalPump.ControlIfExceeded = 1
        Call GetIntegerData(DataString, IPos, SepType, Temp2, ErrFlag) : LocalPump.ViscosityCorrection = Temp2
        Call GetIntegerData(DataString, IPos, SepType, Temp2, ErrFlag) : LocalPump.MaxEfficiencyType = Temp2
        Call GetSingleData(DataString, IPos, SepType, Temp1, ErrFlag) : LocalPump.MaxEfficiencyFlow = Temp1
        Call GetStringData(DataString, IPos, SepType, VarString, ErrFlag, True) : LocalPump.MaxEfficiencyFlowUnits = VarString
        Call GetSingleData(DataString, IPos, SepType, Temp1, ErrFlag) : LocalPump.NPSHRefElevation = Temp1
        Call GetIntegerData(DataString, IPos, SepType, Temp2, ErrFlag) : LocalPump.ControlPressureStagnation = Temp2
        Call GetIntegerData(DataString, IPos, SepType, Temp2, ErrFlag) : LocalPump.SubmergedPump = Temp2
        Call GetIntegerData(DataString, IPos, SepType, Temp2, ErrFlag) : LocalPump.SubmergedPumpSurfaceType = Temp2
        Call GetSingleData(DataString, IPos, SepType, Temp1, ErrFlag) : LocalPump.SubmergedPumpPressure = Temp1
        Call GetStringData(DataString, IPos, SepType, VarString, ErrFlag, True) : LocalPump.SubmergedPumpPressureUnits = VarString
        Call GetIntegerData(DataString, IPos, SepType, Temp2, ErrFlag) : LocalPump.PctDependentValues = Temp2
        Call GetIntegerData(DataString, IPos, SepType, Temp2, ErrFlag) : LocalPump.TransientSpecialCondition = Temp2
        ' The two repeat flags are stored as integers; any nonzero value becomes True, so 0 reads
        ' as False and 1 or 2 read as True.
        Call GetIntegerData(DataString, IPos, SepType, Temp2, ErrFlag) : LocalPump.RepeatTransient(0) = (Temp2 <> 0)
        Call GetIntegerData(DataString, IPos, SepType, Temp2, ErrFlag) : LocalPump.RepeatTransient(1) = (Temp2 <> 0)

        Call GetIntegerData(DataString, IPos, SepType, Temp2, ErrFlag) : LocalPump.AbsoluteTime = Temp2
        Call GetIntegerData(DataString, IPos, SepType, Temp2, ErrFlag) : LocalPump.Periodic = Temp2
        Call GetIntegerData(DataString, IPos, SepType, Temp2, ErrFlag) : LocalPump.ChoppedSine = Temp2
        Call GetSingleData(DataString, IPos, SepType, Temp1, ErrFlag) : LocalPump.Frequency = Temp1
        Call GetSingleData(DataString, IPos, SepType, Temp1, ErrFlag) : LocalPump.Amplitude = Temp1
        Call GetStringData(DataString, IPos, SepType, VarString, ErrFlag, True) : LocalPump.AmplitudeUnits = VarString
        ' Two event definitions are read, index 0 and then index 1, each made of eight consecutive
        ' fields.
        For j = 0 To 1
            Call GetIntegerData(DataString, IPos, SepType, Temp2, ErrFlag)
            ' Event parameter codes 20 and 21 are renumbered to 26 and 27 (for example, a stored
            ' 21 becomes 27). All other codes are kept as they are.
            If Temp2 = 20 Then
                Temp2 = 26
            ElseIf Temp2 = 21 Then
                Temp2 = 27
            End If
            LocalPump.EventParameter(j) = Temp2
            Call GetIntegerData(DataString, IPos, SepType, Temp2, ErrFlag) : LocalPump.EventOperator(j) = Temp2
            Call GetSingleData(DataString, IPos, SepType, Temp1, ErrFlag) : LocalPump.EventValue(j) = Temp1
            Call GetStringData(DataString, IPos, SepType, VarString, ErrFlag, True) : LocalPump.EventValueUnits(j) = VarString
            Call GetIntegerData(DataString, IPos, SepType, Temp2, ErrFlag) : LocalPump.EventFirstLocation(j) = Temp2
            Call GetIntegerData(DataString, IPos, SepType, Temp2, ErrFlag) : LocalPump.EventFirstObject(j) = Temp2
            Call GetIntegerData(DataString, IPos, SepType, Temp2, ErrFlag) : LocalPump.EventSecondLocation(j) = Temp2
            Call GetIntegerData(DataString, IPos, SepType, Temp2, ErrFlag) : LocalPump.EventSecondObject(j) = Temp2
        Next
        ' Each transient data set is cleared before parsing, so a shorter data set in the file
        ' does not leave old points behind.
        LocalPump.ClearAllTransientData(0, False)
        LocalPump.TransientData(0).ParseDataSetData(DataString, IPos, True)
        LocalPump.ClearAllTransientData(1, False)
        LocalPump.TransientData(1).ParseDataSetData(DataString, IPos, True)

        Call GetBooleanData(DataString, IPos, SepType, Temp3, ErrFlag) : LocalPump.IntegralCheckValve = Temp3
        Call GetIntegerData(DataString, IPos, SepType, Temp2, ErrFlag) : LocalPump.TransientModel = Temp2
        Call GetSingleData(DataString, IPos, SepType, Temp1, ErrFlag) : LocalPump.Inertia = Temp1
        Call GetStringData(DataString, IPos, SepType, VarString, ErrFlag, True) : LocalPump.InertiaUnits = VarString
        Call GetSingleData(DataString, IPos, SepType, Temp1, ErrFlag) : LocalPump.RatedSpeed = Temp1
        Call GetIntegerData(DataString, IPos, SepType, Temp2, ErrFlag) : LocalPump.NumPumps = Temp2
        Call GetIntegerData(DataString, IPos, SepType, Temp2, ErrFlag) : LocalPump.FourQuadSource = Temp2
        Call GetIntegerData(DataString, IPos, SepType, Temp2, ErrFlag) : LocalPump.NumAngleIncr = Temp2
        Call GetIntegerData(DataString, IPos, SepType, Temp2, ErrFlag) : LocalPump.FourQuadDataAngleType = Temp2
        ' The four-quadrant table is emptied and set to two Y groups before parsing, so the parsed
        ' data fills a table with that shape.
        LocalPump.FourQuadData.ClearAllXYData()
        LocalPump.FourQuadData.ResetNumYGroups(2)
        LocalPump.FourQuadData.ParseDataSetData(DataString, IPos, True)
        ' The parsed source is assigned twice, first -1 and then the parsed value, so the final
        ' assignment always moves away from -1 even when the value read equals what was there
        ' before. This is done only when the source is positive.
        If LocalPump.FourQuadSource > 0 Then
            Temp2 = LocalPump.FourQuadSource
            LocalPump.FourQuadSource = -1
            LocalPump.FourQuadSource = Temp2
        End If
        Call GetSingleData(DataString, IPos, SepType, Temp1, ErrFlag) : LocalPump.CloseVelocity = Temp1
        Call GetStringData(DataString, IPos, SepType, VarString, ErrFlag, True) : LocalPump.CloseVelocityUnits = VarString
        Call GetBooleanData(DataString, IPos, SepType, Temp3, ErrFlag) : LocalPump.BackwardsRotationAllowed = Temp3

        'Set delta pressure default values'
        LocalPump.DeltaPressureType = ComponentData.ParameterData.PressureType
        ' Type 0 uses preferred unit index 0 and type 1 uses index 11; any other type leaves
        ' DeltaPressure and its units untouched here. The three fields read next then replace
        ' these defaults.
        If LocalPump.DeltaPressureType = 0 Then
            LocalPump.DeltaPressure = 0.0#
            LocalPump.DeltaPressureUnits = ComponentData.ParameterData.PreferredUnits(0)
        ElseIf LocalPump.DeltaPressureType = 1 Then
            LocalPump.DeltaPressure = 0.0#
            LocalPump.DeltaPressureUnits = ComponentData.ParameterData.PreferredUnits(11)
        End If

        'Set delta pressure if in input file'
        Call GetIntegerData(DataString, IPos, SepType, Temp2, ErrFlag) : LocalPump.DeltaPressureType = Temp2
        Call GetSingleData(DataString, IPos, SepType, Temp1, ErrFlag) : LocalPump.DeltaPressure = Temp1
        Call GetStringData(DataString, IPos, SepType, VarString, ErrFlag, True) : LocalPump.DeltaPressureUnits = VarString


        'Remove values not needed for reference/loss and closed pump'
        If LocalPump.TransientModel = 0 Then
            LocalPump.TransientSpecialCondition = 0
            LocalPump.ClearAllTransientData(0, False)
            LocalPump.ClearAllTransientData(1, False)
        End If

        'Remove values not needed for un-powered/variable head/extended manual'
        If LocalPump.TransientModel <= 1 Then
            If LocalPump.PumpCategory <> 4 Then LocalPump.InertiaUnits = "None"
            LocalPump.RatedSpeed = -1.0#
            LocalPump.FourQuadSource = 0
            LocalPump.NumAngleIncr = 0
        End If

        'Remove values not needed for variable head only w/ no transient'
        'in this case, the pressure is computed - flow and speed are zero'
        If LocalPump.PumpType = 0 And LocalPump.ControlType = 0 And LocalPump.TransientModel = 1 Then
            LocalPump.PctDependentValues = 0
        End If

        'Set event times if this is a periodic closed pump'
        'we can use start and stop times in final code'
        Select Case LocalPump.TransientModel
            ' For models 2 and 3, when AbsoluteTime is 0 the pump is switched to absolute time and
            ' event 0 is overwritten with parameter 0, operator 1, at the transient start time in
            ' its time units. The file's event 0 values are lost in that case.
            Case 2, 3
                If LocalPump.AbsoluteTime = 0 Then
                    LocalPump.AbsoluteTime = 1
                    LocalPump.EventParameter(0) = 0
                    LocalPump.EventOperator(0) = 1
                    LocalPump.EventValue(0) = TransientControl.StartTime
                    LocalPump.EventValueUnits(0) = TransientControl.TimeUnits
                End If
        End Select

        ' FourQuadRatedConditions is always set False on load, whatever the string held, and the
        ' best efficiency point is then recomputed for the configuration read earlier.
        LocalPump.FourQuadRatedConditions = False
        LocalPump.UpdateBEP(LocalPump.CurrentConfig, 0, -1, 0)


        ' The local reference is released and then taken again from the junction, so the load flag
        ' is cleared on whatever pump LocalJctObj.JPump returns at this point.
        LocalPump = Nothing

        'Set load flag false'
        'low level sub - no error handler so error occurs higher in chain - program stops'
        LocalPump = LocalJctObj.JPump
        LocalPump.SetLoadFlagForObj(False)
        LocalPump = Nothing

    End Sub

    ''' <summary>
    ''' Builds the relief valve's scenario data string by stepping through the scenario string and
    ''' the parent string in parallel, so IPos and ParentPos must begin at the same token. Each
    ''' compared token is appended to the function result, which starts empty.
    ''' </summary>
    Private Function BuildJctTypeScenarioDataReliefValve(ByRef ActionType As Int32, ByRef IPos As Int32, ByRef ScenarioString As String, _
                                ByRef NumScenarioPipes As Int32, ByRef ParentPos As Int32, ByRef ParentString As String, _
                                ByRef NumParentPipes As Int32, _
                                ByRef SepType As Int32, ByRef JctTypeDataSource As DataSourceEnum, _
                                Optional ByRef ScenarioName As String = "", Optional ByRef ScenarioAppNum As Int32 = -1, _
                               Optional ByRef ScenarioDataVer As Int32 = 0, Optional ByRef ParentAppNum As Int32 = 0, _
                               Optional ByRef ParentDataVer As Int32 = 0) As String
        'low level sub - no error handler so error occurs higher in chain - program stops'
        If EXE_Mode Then On Error Resume Next
        BuildJctTypeScenarioDataReliefValve = ""
        Dim ScenarioVar As String, ParentVar As String
        Dim ScenarioTokenPos As Int32, ParentTokenPos As Int32
        Dim ScenarioDataCount As Int32, ParentDataCount As Int32
        Dim ScenarioDataSource As DataSourceEnum
        Dim i, k, CounterField As Int32
        'Assume that input file is always promote to latest version '


        'Junction properties'

        For i = 1 To 9 'This is to skip enabled at 70420
            ' The scenario and parent reads must stay paired, because skipping one read leaves the
            ' two cursors on different tokens.
            Call GetStringData(ScenarioString, IPos, SepType, ScenarioVar, ScenarioDataCount, True)
            Call GetStringData(ParentString, ParentPos, SepType, ParentVar, ParentDataCount, True)
            If i = 9 Then
                ' ScenarioTokenPos and ParentTokenPos are passed here and reused by the variable
                ' data comparison that follows.
                Call SetCounterFieldInfo(ActionType, 1, ScenarioTokenPos, IPos, ScenarioString, ParentTokenPos, ParentPos, ParentString, SepType, _
                                         ScenarioVar, ParentVar, ScenarioDataCount, CounterField, 0)
            Else
                CounterField = 0
            End If
            Call CompareDataString(ActionType, BuildJctTypeScenarioDataReliefValve, ScenarioVar, ParentVar, ScenarioDataSource, JctTypeDataSource, ScenarioDataCount, ParentDataCount, CounterField)
        Next

        'Valve state depends on initial conditions'
        'Never override this variable'
        k = 2110
        ' The valve state token is handled as variable data rather than by a plain token
        ' comparison, using the counter field produced by token 9.
        Call CompareVariableDataString(ActionType, 1, k, 1, BuildJctTypeScenarioDataReliefValve, ScenarioTokenPos, IPos, ScenarioString, ParentTokenPos, ParentPos, ParentString, _
                                       SepType, JctTypeDataSource, ScenarioName, CounterField, False, -999)

        'set start with IPos to 10 instead of 20 since constants don't change in size - formatted output'
        For i = 11 To 22
            Call GetStringData(ScenarioString, IPos, SepType, ScenarioVar, ScenarioDataCount, True)
            Call GetStringData(ParentString, ParentPos, SepType, ParentVar, ParentDataCount, True)
            Call CompareDataString(ActionType, BuildJctTypeScenarioDataReliefValve, ScenarioVar, ParentVar, ScenarioDataSource, JctTypeDataSource, ScenarioDataCount, ParentDataCount, 0)
        Next
        'transient data tokens - contains field width specifier '
        'transient token 0 '
        k = 23
        ' Each transient block is built as a single unit by the scenario manager, which advances
        ' both cursors past it. The result is appended unchanged.
        ScenarioVar = ComponentData.ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, _
                                                                         ScenarioDataSource, JctTypeDataSource, ScenarioName)
        BuildJctTypeScenarioDataReliefValve = BuildJctTypeScenarioDataReliefValve & ScenarioVar
        'transient token 1 '
        k = 24
        ' The second transient block must follow the first, matching the order in which
        ' ParseJctTypeDataReliefValve reads TransientData(0) and then TransientData(1).
        ScenarioVar = ComponentData.ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, _
                                                                         ScenarioDataSource, JctTypeDataSource, ScenarioName)
        BuildJctTypeScenarioDataReliefValve = BuildJctTypeScenarioDataReliefValve & ScenarioVar
    End Function

    ''' <summary>
    ''' Fills the junction's relief valve from one record in strict field order, remapping one
    ''' legacy loss type. It reads a variable number of curve-fit constants and then two transient
    ''' data sets, while the component's load flag is set.
    ''' </summary>
    Private Sub ParseJctTypeDataReliefValve(ByRef LocalJctObj As JunctionCommon, ByRef DataString As String, ByRef IPos As Int32, ByRef SepType As Int32, _
                                  ByRef CustomJctDataOnly As Boolean, ByRef DataStringVersion As Int32, ByRef ErrFlag As Int32)
        'low level sub - no error handler so error occurs higher in chain - program stops'
        If EXE_Mode Then On Error Resume Next
        Dim VarString As String
        Dim Temp2 As Int32
        Dim Temp1 As Single
        Dim i As Int32
        ' LocalRV refers to LocalJctObj.JReliefValve, so every assignment below changes the
        ' junction's valve directly.
        Dim LocalRV As ReliefValve = LocalJctObj.JReliefValve

        'Clear variables'
        LocalRV.SetLoadFlagForObj(True)

        Call GetIntegerData(DataString, IPos, SepType, Temp2, ErrFlag) : LocalRV.ValveType = Temp2
        Call GetIntegerData(DataString, IPos, SepType, Temp2, ErrFlag) : LocalRV.LossType = Temp2
        ' A stored loss type of 3 is loaded as 5. All other loss types are kept as they are.
        If LocalRV.LossType = 3 Then
            'map inputs to new loss types'
            LocalRV.LossType = 5
        End If
        Call GetIntegerData(DataString, IPos, SepType, Temp2, ErrFlag) : LocalRV.PressureType = Temp2
        Call GetStringData(DataString, IPos, SepType, VarString, ErrFlag, True) : LocalRV.PressureUnits = VarString
        Call GetIntegerData(DataString, IPos, SepType, Temp2, ErrFlag) : LocalRV.FlowType = Temp2
        Call GetStringData(DataString, IPos, SepType, VarString, ErrFlag, True) : LocalRV.FlowUnits = VarString
        Call GetSingleData(DataString, IPos, SepType, Temp1, ErrFlag) : LocalRV.MaxGraphX = Temp1
        Call GetIntegerData(DataString, IPos, SepType, Temp2, ErrFlag) : LocalRV.CurveFitType = Temp2
        ' The count read here decides how many constants follow in the string.
        Call GetIntegerData(DataString, IPos, SepType, Temp2, ErrFlag) : LocalRV.NumCurveFitConsts = Temp2
        ' Constants are stored from index 0. A count of 3 reads indices 0, 1 and 2, and a count of
        ' zero or less reads none, leaving IPos on the valve state field.
        For i = 0 To LocalRV.NumCurveFitConsts - 1
            Call GetSingleData(DataString, IPos, SepType, Temp1, ErrFlag) : LocalRV.CurveFitConstant(i) = Temp1
        Next
        Call GetIntegerData(DataString, IPos, SepType, Temp2, ErrFlag) : LocalRV.ValveState = Temp2
        Call GetIntegerData(DataString, IPos, SepType, Temp2, ErrFlag) : LocalRV.CrackPressureType = Temp2
        Call GetSingleData(DataString, IPos, SepType, Temp1, ErrFlag) : LocalRV.CrackPressure = Temp1
        Call GetStringData(DataString, IPos, SepType, VarString, ErrFlag, True) : LocalRV.CrackPressureUnits = VarString
        Call GetSingleData(DataString, IPos, SepType, Temp1, ErrFlag) : LocalRV.BackPressure = Temp1
        Call GetStringData(DataString, IPos, SepType, VarString, ErrFlag, True) : LocalRV.BackPressureUnits = VarString
        Call GetSingleData(DataString, IPos, SepType, Temp1, ErrFlag) : LocalRV.LossValueUser = Temp1
        Call GetIntegerData(DataString, IPos, SepType, Temp2, ErrFlag) : LocalRV.BaseAreaType = Temp2
        Call GetSingleData(DataString, IPos, SepType, Temp1, ErrFlag) : LocalRV.BaseAreaValue = Temp1
        Call GetStringData(DataString, IPos, SepType, VarString, ErrFlag, True) : LocalRV.BaseAreaUnits = VarString
        Call GetIntegerData(DataString, IPos, SepType, Temp2, ErrFlag) : LocalRV.PctDependentValues = Temp2
        Call GetIntegerData(DataString, IPos, SepType, Temp2, ErrFlag) : LocalRV.TransientSpecialCondition = Temp2
        ' Both transient sets are cleared before parsing, so only the points present in this
        ' record remain.
        LocalRV.ClearAllTransientData(0, False)
        LocalRV.TransientData(0).ParseDataSetData(DataString, IPos, True)
        LocalRV.ClearAllTransientData(1, False)
        LocalRV.TransientData(1).ParseDataSetData(DataString, IPos, True)


        ' The valve reference is released and taken again from the junction before its load flag
        ' is cleared.
        LocalRV = Nothing

        'Set load flag false'
        'low level sub - no error handler so error occurs higher in chain - program stops'
        LocalRV = LocalJctObj.JReliefValve
        LocalRV.SetLoadFlagForObj(False)
        LocalRV = Nothing
    End Sub

    ''' <summary>
    ''' Builds the reservoir's scenario data string by comparing the scenario and parent strings
    ''' token by token and appending each result. An optional variable-data token comes first, then
    ''' 32 fixed tokens, then two transient blocks.
    ''' </summary>
    Private Function BuildJctTypeScenarioDataReservoir(ByRef ActionType As Int32, ByRef IPos As Int32, ByRef ScenarioString As String, _
                                ByRef NumScenarioPipes As Int32, ByRef ParentPos As Int32, ByRef ParentString As String, _
                                ByRef NumParentPipes As Int32, _
                                ByRef SepType As Int32, ByRef JctTypeDataSource As DataSourceEnum, _
                                Optional ByRef ScenarioName As String = "", Optional ByRef ScenarioAppNum As Int32 = -1, _
                               Optional ByRef ScenarioDataVer As Int32 = 0, Optional ByRef ParentAppNum As Int32 = 0, _
                               Optional ByRef ParentDataVer As Int32 = 0) As String
        'low level sub - no error handler so error occurs higher in chain - program stops'
        If EXE_Mode Then On Error Resume Next
        BuildJctTypeScenarioDataReservoir = ""
        Dim ScenarioVar As String, ParentVar As String
        Dim ScenarioDataCount As Int32, ParentDataCount As Int32
        Dim ScenarioDataSource As DataSourceEnum
        Dim i, k As Int32

        ' When ActionType is 3, the first variable-data comparison is skipped entirely and the
        ' loop starts at the current cursors.
        If ActionType <> 3 Then
            '1 - reservoir z elevation'
            k = 201
            Dim CompareSize As Int32
            ' A negative scenario count whose magnitude equals the parent count is replaced by the
            ' parent count. For example, -3 with a parent count of 3 gives 3, -3 with a parent
            ' count of 4 stays -3, and 2 stays 2.
            If (NumScenarioPipes < 0) And (Math.Abs(NumScenarioPipes) = NumParentPipes) Then
                CompareSize = NumParentPipes
            Else
                CompareSize = NumScenarioPipes
            End If
            Call CompareVariableDataString(ActionType, 1, k, 5, BuildJctTypeScenarioDataReservoir, CompareSize, IPos, ScenarioString, NumParentPipes, ParentPos, ParentString, SepType, _
                                           JctTypeDataSource, ScenarioName, 0, False, -999)
        End If

        'events or breaks'
        For i = 2 To 33
            Call GetStringData(ScenarioString, IPos, SepType, ScenarioVar, ScenarioDataCount, True)
            Call GetStringData(ParentString, ParentPos, SepType, ParentVar, ParentDataCount, True)
            Call CompareDataString(ActionType, BuildJctTypeScenarioDataReservoir, ScenarioVar, ParentVar, ScenarioDataSource, JctTypeDataSource, ScenarioDataCount, ParentDataCount, 0)
        Next

        'transient data tokens - contains field width specifier '
        'transient token 0 '
        k = 34
        ' The first transient block is built and appended as a single unit. Both cursors move past
        ' it, so the second block starts right after it.
        ScenarioVar = ComponentData.ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, _
                                                                         ScenarioDataSource, JctTypeDataSource, ScenarioName)
        BuildJctTypeScenarioDataReservoir = BuildJctTypeScenarioDataReservoir & ScenarioVar
        'transient token 1 '
        k = 35
        ' The second transient block is appended last, and it ends the reservoir's scenario
        ' string.
        ScenarioVar = ComponentData.ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, _
                                                                         ScenarioDataSource, JctTypeDataSource, ScenarioName)
        BuildJctTypeScenarioDataReservoir = BuildJctTypeScenarioDataReservoir & ScenarioVar
    End Function

#End Region


End Module
