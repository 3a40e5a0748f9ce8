Option Strict Off
Option Explicit On

Imports System.Math
Imports CodeArchitecture.VBConversions

Partial Module ImpulseImport

    Private Sub ParseJctTypeDataValve(ByRef LocalJctObj As JunctionCommon, ByRef DataString As String, ByRef IPos As Integer, ByRef SepType As Integer, ByRef CustomJctDataOnly As Boolean, ByRef DataStringVersion As Integer, ByRef ErrFlag As Integer)
        ' In EXE_Mode a failing statement is skipped and parsing goes on. A bad field then leaves
        ' the last value in the temporary variable and the next assignment uses it. Outside
        ' EXE_Mode the error goes back to the caller.
        If EXE_Mode Then On Error Resume Next

        With LocalJctObj.JValve

            Dim StringData As String
            Dim IntegerData As Integer
            Dim SingleData As Single
            Dim BooleanData As Boolean
            Dim ii As Integer, jj As Integer

            'always want a new valve then parse it
            .SetLoadFlagForObj(-1)

            ' Every read advances IPos, so these reads must keep the exact field order of the
            ' stored string.
            GetIntegerData(DataString, IPos, SepType, IntegerData, ErrFlag)
            .ExitType = IntegerData
            GetIntegerData(DataString, IPos, SepType, IntegerData, ErrFlag)
            ' LossType is capped at 1, so a stored 3 becomes 1. Values of 1 or less are kept as
            ' they are.
            If IntegerData > 1 Then
                IntegerData = 1
            End If
            .LossType = IntegerData
            GetIntegerData(DataString, IPos, SepType, IntegerData, ErrFlag)
            .PressureType = IntegerData
            GetStringData(DataString, IPos, SepType, StringData, ErrFlag)
            .PressureUnits = StringData
            GetIntegerData(DataString, IPos, SepType, IntegerData, ErrFlag)
            .FlowType = IntegerData
            GetStringData(DataString, IPos, SepType, StringData, ErrFlag)
            .FlowUnits = StringData
            GetSingleData(DataString, IPos, SepType, SingleData, ErrFlag)
            .MaxGraphX = SingleData
            GetIntegerData(DataString, IPos, SepType, IntegerData, ErrFlag)
            .CurveFitType = IntegerData
            GetIntegerData(DataString, IPos, SepType, IntegerData, ErrFlag)
            .NumCurveFitConsts = IntegerData
            ' The loop reads exactly NumCurveFitConsts values. A count of zero or less reads none.
            For ii = 0 To .NumCurveFitConsts - 1
                GetSingleData(DataString, IPos, SepType, SingleData, ErrFlag)
                .CurveFitConstant(ii) = SingleData
            Next ii
            GetIntegerData(DataString, IPos, SepType, IntegerData, ErrFlag)
            .BackPressureType = IntegerData
            GetSingleData(DataString, IPos, SepType, SingleData, ErrFlag)
            .BackPressure = SingleData
            GetStringData(DataString, IPos, SepType, StringData, ErrFlag)
            .BackPressureUnits = StringData
            GetSingleData(DataString, IPos, SepType, SingleData, ErrFlag)
            .LossValueUser = SingleData
            GetIntegerData(DataString, IPos, SepType, IntegerData, ErrFlag)
            .BaseAreaType = IntegerData
            GetSingleData(DataString, IPos, SepType, SingleData, ErrFlag)
            .BaseAreaValue = SingleData
            GetStringData(DataString, IPos, SepType, StringData, ErrFlag)
            .BaseAreaUnits = StringData
            GetIntegerData(DataString, IPos, SepType, IntegerData, ErrFlag)
            .ValveSource = IntegerData
            GetIntegerData(DataString, IPos, SepType, IntegerData, ErrFlag)
            .AddLossID = IntegerData
            ' Strings of version 1 or lower with a handbook source hold an index, which is
            ' converted to an ID here. Version 0 strings with any other source are reset to user
            ' with no loss ID. Version 2 and later are kept as read.
            If DataStringVersion <= 1 And .ValveSource = valveSourceEnum.valveSourceHandbook Then
                .AddLossID = GetIDFromF5AddLossIndex(.AddLossID)
                If .ParentJctIndex > 0 Then
                    JctObj(.ParentJctIndex).CustomName = "None"
                End If
            Else
                If DataStringVersion = 0 Then
                    .ValveSource = valveSourceEnum.valveSourceUser
                    .AddLossID = 0
                End If
            End If
            ' If no pattern matches the ID, the valve falls back to a user source so that no loss
            ' ID is left without an index.
            If .AddLossID > 0 Then
                .AddLossIndex = AddLossMgr.GetAddLossIndex(.AddLossID)
                If .AddLossIndex = 0 Then 'couldn't find a pattern for it, actually shouldn't ever happen, but do it anyway
                    .ValveSource = valveSourceEnum.valveSourceUser
                    .AddLossID = 0
                End If
            Else
                .AddLossIndex = 0
            End If
            GetIntegerData(DataString, IPos, SepType, IntegerData, ErrFlag)
            .PctDependentValues = IntegerData
            GetIntegerData(DataString, IPos, SepType, IntegerData, ErrFlag)
            .TransientSpecialCondition = IntegerData
            GetIntegerData(DataString, IPos, SepType, IntegerData, ErrFlag)
            .RepeatTransient(0) = IntegerData
            GetIntegerData(DataString, IPos, SepType, IntegerData, ErrFlag)
            .RepeatTransient(1) = IntegerData
            GetIntegerData(DataString, IPos, SepType, IntegerData, ErrFlag)
            .AbsoluteTime = IntegerData
            For jj = 0 To 1
                GetIntegerData(DataString, IPos, SepType, IntegerData, ErrFlag)
                ' Event parameter codes 20 and 21 are renumbered to 26 and 27 for every string
                ' version. All other codes pass through unchanged.
                If IntegerData = 20 Then
                    IntegerData = 26
                ElseIf IntegerData = 21 Then
                    IntegerData = 27
                End If
                .EventParameter(jj) = IntegerData
                GetIntegerData(DataString, IPos, SepType, IntegerData, ErrFlag)
                .EventOperator(jj) = IntegerData
                GetSingleData(DataString, IPos, SepType, SingleData, ErrFlag)
                .EventValue(jj) = SingleData
                GetStringData(DataString, IPos, SepType, StringData, ErrFlag)
                .EventValueUnits(jj) = StringData
                GetIntegerData(DataString, IPos, SepType, IntegerData, ErrFlag)
                .EventFirstLocation(jj) = IntegerData
                GetIntegerData(DataString, IPos, SepType, IntegerData, ErrFlag)
                .EventFirstObject(jj) = IntegerData
                GetIntegerData(DataString, IPos, SepType, IntegerData, ErrFlag)
                .EventSecondLocation(jj) = IntegerData
                GetIntegerData(DataString, IPos, SepType, IntegerData, ErrFlag)
                .EventSecondObject(jj) = IntegerData
            Next jj
            ' Slot 0 is cleared and filled before slot 1, so the two data sets must appear in that
            ' order in the string.
            .ClearAllTransientData(0, False, 1)
            .TransientData(0).ParseDataSetData(DataString, IPos, True)
            .ClearAllTransientData(1, False, 1)
            .TransientData(1).ParseDataSetData(DataString, IPos, True)
            ' These two reads only move IPos past fields this record does not store, so that
            ' PctOpen is read from its own position.
            GetBooleanData(DataString, IPos, SepType, BooleanData, ErrFlag)
            GetIntegerData(DataString, IPos, SepType, IntegerData, ErrFlag)
            GetSingleData(DataString, IPos, SepType, SingleData, ErrFlag)
            .PctOpen = SingleData
            .ClearAllOpenPctData(False)
            .OpenPctInfo.ParseDataSetData(DataString, IPos, True)
            .GroveFlexflowUsed = False
            BooleanData = False
            GetBooleanData(DataString, IPos, SepType, BooleanData, ErrFlag)
            ' The global GroveFlexFlo is only ever set to True here, never back to False. Once any
            ' valve carries the flag, the global stays set.
            If BooleanData Then
                GroveFlexFlo = True
            End If
        End With
        LocalJctObj.JValve.SetLoadFlagForObj(0)

    End Sub

    ''' <summary>
    ''' Merges one pump junction's scenario record with its parent's record field by field and
    ''' returns the merged string. IPos and ParentPos advance in lockstep, so a field added to the
    ''' format must be read from both strings at the same point. JctTypeDataSource is set to
    ''' scenario whenever the pump configs or the count come from the scenario.
    ''' </summary>
    Private Function BuildJctTypeScenarioDataPump(ByRef ActionType As Integer, ByRef IPos As Integer, ByRef ScenarioString As String, ByRef NumScenarioPipes As Integer, ByRef ParentPos As Integer, ByRef ParentString As String, ByRef NumParentPipes As Integer, ByRef SepType As Integer, ByRef JctTypeDataSource As datasourceEnum, Optional ByRef ScenarioName As String = "", Optional ByRef ScenarioAppNum As Integer = -1, Optional ByRef ScenarioDataVer As Integer = 0, Optional ByRef ParentAppNum As Integer = 0, Optional ByRef ParentDataVer As Integer = 0) As String

        If EXE_Mode Then On Error Resume Next

        BuildJctTypeScenarioDataPump = ""

        Dim ScStringData1 As String
        Dim PrStringData1 As String
        Dim ScIntegerData1 As Integer
        Dim PrIntegerData1 As Integer
        Dim BuildData As Integer
        Dim ScNumPumpConfigs As Integer = 0
        Dim PrNumPumpConfigs As Integer
        Dim ScIntegerDataTmp As Integer
        Dim PrIntegerDataTmp As Integer
        Dim ii As Integer
        Dim DataItem As Integer
        Dim StartEntryPos As Integer
        Dim ConfigValue As Integer
        Dim LocalJctTypeDataSource As datasourceEnum
        Dim PumpConfigDataSource As datasourceEnum
        Dim ScenarioPumpsDifferFromParent As Boolean
        Dim ScenarioNumDifferFromParentNum As Boolean
        Dim SaveIniParentPos As Integer
        Dim SaveIniScenPos As Integer
        Dim PumpConfig As PumpConfig
        Dim AddlErr As Boolean

        ScenarioNumDifferFromParentNum = False
        'first get # pumps each and set scStringData1 to the scenario data if different, else
        'set to parent data
        '
        'read thru the scenario and parent data to build the scenario data
        ScenarioPumpsDifferFromParent = False
        For ii = 1 To 12
            GetStringData(ScenarioString, IPos, SepType, ScStringData1, ScIntegerData1)
            GetStringData(ParentString, ParentPos, SepType, PrStringData1, PrIntegerData1)

            If ii = 12 Then 'the number of pumps data item
                ' This position is used later to cut the string back to the pump count when the
                ' scenario pump data replaces the parent's.
                StartEntryPos = BuildJctTypeScenarioDataPump.Length + 1 'so we know where to go back to to edit the NumPumps value
                ' For a copy to scenario, the flag passed to CompareDataString starts at 0. For
                ' any other action it starts at 1.
                If ActionType = ScenarioActionTypeEnum.scenarioActionTypeCopyToScenario Then
                    ScIntegerDataTmp = 0 'the value in this case will depend upon whether the scenario is different from the parent
                Else
                    ScIntegerDataTmp = 1 'start by assuming they differ so we copy out the values
                End If
                ' A nonzero flag from the scenario read means the scenario holds no count of its
                ' own, so the parent's count is used.
                If ScIntegerData1 <> 0 Then
                    ScNumPumpConfigs = CInteger(PrStringData1)
                Else
                    ScNumPumpConfigs = CInteger(ScStringData1)
                End If
                PrNumPumpConfigs = CInteger(PrStringData1)
            Else
                If ii = 1 Then 'junction name
                    If ScIntegerData1 = -1 And PrStringData1 = "0" Then
                        'there is no name of the scenario in scenario string probably bec. they differ only by the pump #s
                        ScenarioNumDifferFromParentNum = True
                    End If
                Else
                    ScIntegerDataTmp = 0
                End If
            End If
            CompareDataString(ActionType, BuildJctTypeScenarioDataPump, ScStringData1, PrStringData1, LocalJctTypeDataSource, JctTypeDataSource, ScIntegerData1, PrIntegerData1, ScIntegerDataTmp)
        Next ii

        'pump config data
        '-----------------
        PumpConfig = New PumpConfig

        ' Counts are compared by magnitude because the scenario count may be stored as a negative
        ' number.
        If Math.Abs(ScNumPumpConfigs) <> PrNumPumpConfigs Then
            If ScenarioNumDifferFromParentNum Then
                ' The flag is kept only when the scenario has no pump configs and the parent has
                ' some. In that case the parent configs are written instead.
                If ScNumPumpConfigs = 0 And PrNumPumpConfigs > 0 Then
                    'ok, just keep going, this case can occur if user changed the pump nums to get one diff. bec. of the date-time for the file and this is a spot where there is no scenario data but there is a parent data
                Else
                    'This looks like something went wrong,
                    'let us not follow this branch but save the data from the scenario
                    ScenarioNumDifferFromParentNum = False
                End If
            End If

            ' Both config lists are always parsed, even when only one is written, so that both
            ' positions end up past the pump data. Exactly one list is written, chosen by
            ' ScenarioNumDifferFromParentNum.
            For ii = 1 To Math.Abs(ScNumPumpConfigs)
                'gather pump config data in pump config object
                PumpConfig.ParseData(ScenarioString, IPos, SepType, ScenarioDataVer, ScIntegerData1)
                If Not ScenarioNumDifferFromParentNum Then BuildJctTypeScenarioDataPump = BuildJctTypeScenarioDataPump & PumpConfig.BuildData(9999)
            Next ii
            For ii = 1 To PrNumPumpConfigs
                PumpConfig.ParseData(ParentString, ParentPos, SepType, ParentDataVer, ScIntegerData1)
                If ScenarioNumDifferFromParentNum Then 'insert the parent #s but move the parent pos forward to skip these values
                    BuildJctTypeScenarioDataPump = BuildJctTypeScenarioDataPump & PumpConfig.BuildData(9999)
                End If
            Next ii
            JctTypeDataSource = datasourceEnum.datasourceScenario

        Else
            'ok, this is case where the scenarioString is one that got written with the correct number of pumps 
            'and response string as the parent, however the pumps differ
            '
            PumpConfigDataSource = datasourceEnum.datasourceParent 'will get the parent #s so we know # lines to read for scenario and parent
            'hmm, this takes a new approach.
            '
            '(apparently the scenario pump data does not need to be in the same order as the parent pump data
            'for this junction, so if we see the parent pump config data in the scenario, then we need to
            'go looking for it in the scenario string while building this scenario pump config data.)
            'We try to keep the scenario pump config data in the same order as the parent data.
            'we will allow the scenario to have any # of pumps you want for any # of parent pumps,
            '(if there are more scenario pumps, some must hog a parent pump position as they will
            'parse their data, compare to the parent data for all the parent pump config data,
            'and when they find their pump config data then we write their pump config data
            'and continue checking the parent pump config data once they have order their pump config
            'data continuous with the correct pump layout of the parent.  Once the parent data is
            'exhausted we continue reading the scenario pump config data as is, no longer checking it
            'it could be restored to its former glory
            'as there will be the same # of pumps if the pumps have a different ordering in the scenario string.
            '
            'changed the number of pumps on the file so the ScenarioString needs to have the same data
            SaveIniParentPos = ParentPos 'need to reset so we can parse the data while doing the # of pump config data
            ' Both start positions are saved so the pump data can be read a second time if the
            ' scenario configs turn out to differ.
            SaveIniScenPos = IPos
            For ii = 1 To PrNumPumpConfigs
                ' This call advances both positions and may switch PumpConfigDataSource to
                ' scenario. For the two copy actions, the loop stops as soon as that happens.
                BuildJctTypeScenarioDataPump = BuildJctTypeScenarioDataPump & PumpConfig.BuildConfigScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, PumpConfigDataSource, ScenarioName, ScenarioAppNum, ScenarioDataVer, ParentAppNum, ParentDataVer)
                If PumpConfigDataSource = datasourceEnum.datasourceScenario And (ActionType = ScenarioActionTypeEnum.scenarioActionTypeCopyToParent Or ActionType = ScenarioActionTypeEnum.scenarioActionTypeCopyToScenario) Then Exit For 'the scenario pump data never got written
            Next ii
            If PumpConfigDataSource = datasourceEnum.datasourceScenario And (ActionType = ScenarioActionTypeEnum.scenarioActionTypeCopyToParent Or ActionType = ScenarioActionTypeEnum.scenarioActionTypeCopyToScenario) Then
                JctTypeDataSource = datasourceEnum.datasourceScenario 'scenario pump data overwrote the parent data
                'need to set the # pumps on the file
                BuildJctTypeScenarioDataPump = BuildJctTypeScenarioDataPump.Substring(0, StartEntryPos) & ToSTR(ScNumPumpConfigs)
                'now need to reset the scenario and parent data positions to skip over these data again
                IPos = SaveIniScenPos
                For ii = 1 To Math.Abs(ScNumPumpConfigs)
                    PumpConfig.ParseData(ScenarioString, IPos, SepType, ScenarioDataVer, ScIntegerData1)
                    BuildJctTypeScenarioDataPump = BuildJctTypeScenarioDataPump & PumpConfig.BuildData(9999)
                Next ii
                ParentPos = SaveIniParentPos
                For ii = 1 To PrNumPumpConfigs
                    PumpConfig.ParseData(ParentString, ParentPos, SepType, ParentDataVer, ScIntegerData1)
                Next ii
            End If
        End If
        PumpConfig = Nothing

        'get the rest of the non open % event data
        For ii = 14 To 56 'work up to the first special % event parameter
            GetStringData(ScenarioString, IPos, SepType, ScStringData1, ScIntegerData1)
            GetStringData(ParentString, ParentPos, SepType, PrStringData1, PrIntegerData1)
            CompareDataString(ActionType, BuildJctTypeScenarioDataPump, ScStringData1, PrStringData1, LocalJctTypeDataSource, JctTypeDataSource, ScIntegerData1, PrIntegerData1)
        Next ii

        'special % event parameter
        'general % change event data
        '
        'there are 2 special % open events (1 is for timed events, 2 is for normal events)
        '
        '56 to 64
        DataItem = 57
        ' This reads a whole raw data block from both strings at once. It must come at this point
        ' in the field order, between items 56 and 59.
        ScStringData1 = ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, LocalJctTypeDataSource, JctTypeDataSource, ScenarioName)
        BuildJctTypeScenarioDataPump = BuildJctTypeScenarioDataPump & ScStringData1
        '65 to 73
        DataItem = 58
        ScStringData1 = ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, LocalJctTypeDataSource, JctTypeDataSource, ScenarioName)
        BuildJctTypeScenarioDataPump = BuildJctTypeScenarioDataPump & ScStringData1

        For ii = 59 To 67 'get rest of special % event parm
            GetStringData(ScenarioString, IPos, SepType, ScStringData1, ScIntegerData1)
            GetStringData(ParentString, ParentPos, SepType, PrStringData1, PrIntegerData1)
            CompareDataString(ActionType, BuildJctTypeScenarioDataPump, ScStringData1, PrStringData1, LocalJctTypeDataSource, JctTypeDataSource, ScIntegerData1, PrIntegerData1)
        Next ii

        'normal % event parameter
        'general % change event data
        '
        '68 to 74
        DataItem = 68
        ScStringData1 = ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, LocalJctTypeDataSource, JctTypeDataSource, ScenarioName)
        BuildJctTypeScenarioDataPump = BuildJctTypeScenarioDataPump & ScStringData1

        'loss type
        For ii = 69 To 74
            GetStringData(ScenarioString, IPos, SepType, ScStringData1, ScIntegerData1)
            GetStringData(ParentString, ParentPos, SepType, PrStringData1, PrIntegerData1)
            CompareDataString(ActionType, BuildJctTypeScenarioDataPump, ScStringData1, PrStringData1, LocalJctTypeDataSource, JctTypeDataSource, ScIntegerData1, PrIntegerData1)
        Next ii

    End Function

    Private Sub ParseJctTypeDataBranch(ByRef LocalJctObj As JunctionCommon, ByRef DataString As String, ByRef IPos As Integer, ByRef SepType As Integer, ByRef CustomJctDataOnly As Boolean, ByRef DataStringVersion As Integer, ByRef ErrFlag As Integer, Optional ByRef ConvertFromVer As Single = 0)

        If EXE_Mode Then On Error Resume Next

        With LocalJctObj.JBranch

            Dim StringData As String
            Dim IntegerData As Integer
            Dim SingleData As Single
            Dim ii As Integer, jj As Integer

            ' When only custom junction data is wanted, the per-pipe losses and the transient
            ' block are not read. The boundary flow fields are always read.
            If Not CustomJctDataOnly Then
                ' Pipes are read 1-based, with three values each (K in, K out, elevation change).
                For ii = 1 To .NumJctTypePipes
                    GetSingleData(DataString, IPos, SepType, SingleData, ErrFlag)
                    .K_In(ii) = SingleData
                    GetSingleData(DataString, IPos, SepType, SingleData, ErrFlag)
                    .K_Out(ii) = SingleData
                    GetSingleData(DataString, IPos, SepType, SingleData, ErrFlag)
                    .ElevationDelta(ii) = SingleData
                Next ii
            End If
            GetIntegerData(DataString, IPos, SepType, IntegerData, ErrFlag)
            .BoundaryFlowType = IntegerData
            GetSingleData(DataString, IPos, SepType, SingleData, ErrFlag)
            .BoundaryFlow = SingleData
            GetStringData(DataString, IPos, SepType, StringData, ErrFlag)
            .BoundaryFlowUnits = StringData
            GetStringData(DataString, IPos, SepType, StringData, ErrFlag)
            .ElevationDeltaUnits = StringData
            If Not CustomJctDataOnly Then
                GetIntegerData(DataString, IPos, SepType, IntegerData, ErrFlag)
                .PctDependentValues = IntegerData
                ' IntegerData is preset to the current value so that, if the read does not assign
                ' it, the setting keeps its own value instead of the previous field's value.
                IntegerData = .TransientSpecialCondition
                GetIntegerData(DataString, IPos, SepType, IntegerData, ErrFlag)
                .TransientSpecialCondition = IntegerData
                GetIntegerData(DataString, IPos, SepType, IntegerData, ErrFlag)
                .RepeatTransient(0) = IntegerData
                GetIntegerData(DataString, IPos, SepType, IntegerData, ErrFlag)
                .RepeatTransient(1) = IntegerData
                IntegerData = .AbsoluteTime
                GetIntegerData(DataString, IPos, SepType, IntegerData, ErrFlag)
                .AbsoluteTime = IntegerData
                For jj = 0 To 1
                    GetIntegerData(DataString, IPos, SepType, IntegerData, ErrFlag)
                    ' This uses the same renumbering of event codes 20 and 21 as the valve reader.
                    If IntegerData = 20 Then
                        IntegerData = 26
                    ElseIf IntegerData = 21 Then
                        IntegerData = 27
                    End If
                    .EventParameter(jj) = IntegerData
                    GetIntegerData(DataString, IPos, SepType, IntegerData, ErrFlag)
                    .EventOperator(jj) = IntegerData
                    GetSingleData(DataString, IPos, SepType, SingleData, ErrFlag)
                    .EventValue(jj) = SingleData
                    GetStringData(DataString, IPos, SepType, StringData, ErrFlag)
                    .EventValueUnits(jj) = StringData
                    GetIntegerData(DataString, IPos, SepType, IntegerData, ErrFlag)
                    .EventFirstLocation(jj) = IntegerData
                    GetIntegerData(DataString, IPos, SepType, IntegerData, ErrFlag)
                    .EventFirstObject(jj) = IntegerData
                    GetIntegerData(DataString, IPos, SepType, IntegerData, ErrFlag)
                    .EventSecondLocation(jj) = IntegerData
                    GetIntegerData(DataString, IPos, SepType, IntegerData, ErrFlag)
                    .EventSecondObject(jj) = IntegerData
                Next jj
                .ClearAllTransientData(0, False)
                .TransientData(0).ParseDataSetData(DataString, IPos, True)
                .ClearAllTransientData(1, False)
                .TransientData(1).ParseDataSetData(DataString, IPos, True)
            End If

        End With

    End Sub

End Module
