Option Strict Off
Option Explicit On

Partial Module ImpulseImport

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Build Scenario Data String - JunctionType
    '
    '     NOTE: If anything is changed in this procedure, then changes should probably
    '           also be made to "CreateParentScenarioData_WriteData_JctType(...)" function
    '           in file ComponentScenarios (sub ParseNumberStringData(...))
    '
    Private Function BuildJctTypeScenarioDataFlowKnown(ByRef ActionType As Integer, ByRef IPos As Integer, ByRef ScenarioString As String, ByRef NumScenarioPipes As Integer, ByRef ParentPos As Integer, ByRef ParentString As String, _
                                                       ByRef NumParentPipes As Integer, ByRef SepType As Integer, ByRef JctTypeDataSource As datasourceEnum, _
                                                       Optional ByRef ScenarioName As String = "", Optional ByRef ScenarioAppNum As Integer = -1, Optional ByRef ScenarioDataVer As Integer = 0, Optional ByRef ParentAppNum As Integer = 0, Optional ByRef ParentDataVer As Integer = 0) As String
        ' With EXE_Mode set, a runtime error in any later statement resumes at the next one, so a
        ' bad field leaves partial data and the build goes on. Without it, errors go to the
        ' caller.
        If EXE_Mode Then On Error Resume Next


        ' The result is built by appending each compared field in file order, and holds only what
        ' this function adds.
        Dim ScenarioData As String = ""

        ' Variables for Integer data strings and numbers
        Dim IStr1 As String, IStr2 As String, ICtr As Integer, ISCtr As Integer, IPCtr As Integer, IDataSource As datasourceEnum


        ' -------------------------------------------------------------------------------
        ' Junction Type -- First part of Junction Type data (same data for all Junction types)
        ' -------------------------------------------------------------------------------

        ' FlowType, PressureType, Pressure
        For ICtr = 1 To 31
            ' These 31 fields match what ParseJctTypeDataFlowKnown reads before the transient data
            ' sets: three flow fields, Position and LossValue, ten transient settings and two
            ' event slots of eight (3 + 2 + 10 + 16 = 31). Each pass reads one field from each
            ' string, so IPos and ParentPos must move in step.
            Call GetStringData(ScenarioString, IPos, SepType, IStr1, ISCtr, True)
            Call GetStringData(ParentString, ParentPos, SepType, IStr2, IPCtr, True)
            Call CompareDataString(ActionType, ScenarioData, IStr1, IStr2, IDataSource, JctTypeDataSource, ISCtr, IPCtr, 0)
        Next ICtr

        ' IGateValve -- note: this is a parent junction property (set in pipe network properties)
        ICtr = 32

        ' JElev -- note: this is stored as a parent junction property (set in junction transient dialog)
        IStr1 = ComponentData.ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, IDataSource, JctTypeDataSource, ScenarioName)
        ' In field order this call sits where the parse reads TransientData(0), and the next raw
        ' call sits where it reads TransientData(1).
        ScenarioData = ScenarioData & IStr1
        ICtr = 33

        ' JAreaType -- note: this is a junction display purposes only property
        IStr1 = ComponentData.ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, IDataSource, JctTypeDataSource, ScenarioName)
        ScenarioData = ScenarioData & IStr1

        ' PctDependentValues, TransientSpecialCondition,  RepeatTransientAmplitu(0), RepeatTransientAmplitu(1), AbsoluteTime, Periodic, ChoppedSine, Frequency, Amplitude, AmplitudeUnits, ...
        '     EventParameter(0), EventOperator(0), EventValue(0), EventValueUnits(0), _
        '     EventFirstLocation(0), EventFirstObject(0), EventSecondLocation(0), EventSecondObject(0), _
        '     EventParameter(1), EventOperator(1), EventValue(1), EventValueUnits(1), _
        '     EventFirstLocation(1), EventFirstObject(1), EventSecondLocation(1), EventSecondObject(1), ...
        ' TransientData(0) (Array), TransientData(1) (Array), etc ...
        For ICtr = 34 To 37
            ' These four fields line up with UseReferencePressure, ReferencePressureType,
            ' ReferencePressure and ReferencePressureUnits, the last fields the parse reads.
            Call GetStringData(ScenarioString, IPos, SepType, IStr1, ISCtr, True)
            Call GetStringData(ParentString, ParentPos, SepType, IStr2, IPCtr, True)
            Call CompareDataString(ActionType, ScenarioData, IStr1, IStr2, IDataSource, JctTypeDataSource, ISCtr, IPCtr, 0)
        Next ICtr

        Return ScenarioData

    End Function
    ''' <summary>
    ''' Reads the known-flow junction fields from DataString at IPos into JFlowKnown, in the same
    ''' order BuildJctTypeScenarioDataFlowKnown walks them.
    ''' </summary>
    Private Sub ParseJctTypeDataFlowKnown(ByRef LocalJctObj As JunctionCommon, ByRef DataString As String, ByRef IPos As Integer, ByRef SepType As Integer, _
                                          ByRef CustomJctDataOnly As Boolean, ByRef DataStringVersion As Integer, ByRef ErrFlag As Integer)
        If EXE_Mode Then On Error Resume Next


        ' Variables for Integer data strings and numbers
        Dim IStr As Integer, ICtr As Integer
        ' Variables for Single data strings and numbers
        Dim SStr As Single
        Dim Str As String


        ' Every Get call moves IPos past one field, so the assignments must follow the written
        ' field order exactly. Adding or moving a field also means changing the matching build
        ' function.
        With LocalJctObj.JFlowKnown
            ' FlowType, Flow, FlowUnits
            Call GetIntegerData(DataString, IPos, SepType, IStr, ErrFlag)
            .FlowType = IStr
            Call GetSingleData(DataString, IPos, SepType, SStr, ErrFlag)
            .Flow = SStr
            Call GetStringData(DataString, IPos, SepType, Str, ErrFlag, True)
            .FlowUnits = Str

            ' PrevPositionState, etc... obsolete
            Call GetIntegerData(DataString, IPos, SepType, IStr, ErrFlag)
            ' The field is still read so that every field after it stays at the right position.
            .Position = IStr
            Call GetSingleData(DataString, IPos, SepType, SStr, ErrFlag)
            .LossValue = SStr

            ' PctDependentValues, TransientSpecialCondition,  RepeatTransientAmplitu(0), RepeatTransientAmplitu(1), AbsoluteTime, Periodic, ChoppedSine, Frequency, Amplitude, AmplitudeUnits, ...
            '     EventParameter(0), EventOperator(0), EventValue(0), EventValueUnits(0), _
            '     EventFirstLocation(0), EventFirstObject(0), EventSecondLocation(0), EventSecondObject(0), _
            '     EventParameter(1), EventOperator(1), EventValue(1), EventValueUnits(1), _
            '     EventFirstLocation(1), EventFirstObject(1), EventSecondLocation(1), EventSecondObject(1), ...
            Call GetIntegerData(DataString, IPos, SepType, IStr, ErrFlag)
            .PctDependentValues = IStr
            Call GetIntegerData(DataString, IPos, SepType, IStr, ErrFlag)
            .TransientSpecialCondition = IStr
            Call GetIntegerData(DataString, IPos, SepType, IStr, ErrFlag)
            .RepeatTransient(0) = IStr
            Call GetIntegerData(DataString, IPos, SepType, IStr, ErrFlag)
            .RepeatTransient(1) = IStr
            Call GetIntegerData(DataString, IPos, SepType, IStr, ErrFlag)
            .AbsoluteTime = IStr
            Call GetIntegerData(DataString, IPos, SepType, IStr, ErrFlag)
            .Periodic = IStr
            Call GetIntegerData(DataString, IPos, SepType, IStr, ErrFlag)
            .ChoppedSine = IStr
            Call GetSingleData(DataString, IPos, SepType, SStr, ErrFlag)
            .Frequency = SStr
            Call GetSingleData(DataString, IPos, SepType, SStr, ErrFlag)
            .Amplitude = SStr
            Call GetStringData(DataString, IPos, SepType, Str, ErrFlag, True)
            .AmplitudeUnits = Str

            ' There are two event slots of eight fields each, read in the same order, 16 fields in
            ' all.
            For ICtr = 0 To 1
                Call GetIntegerData(DataString, IPos, SepType, IStr, ErrFlag)
                ' custom fix for special generated conditions
                If IStr = 20 Then
                    IStr = 26
                ElseIf IStr = 21 Then
                    IStr = 27
                End If
                .EventParameter(ICtr) = IStr
                Call GetIntegerData(DataString, IPos, SepType, IStr, ErrFlag)
                .EventOperator(ICtr) = IStr
                Call GetSingleData(DataString, IPos, SepType, SStr, ErrFlag)
                .EventValue(ICtr) = SStr
                Call GetStringData(DataString, IPos, SepType, Str, ErrFlag, True)
                .EventValueUnits(ICtr) = Str
                Call GetIntegerData(DataString, IPos, SepType, IStr, ErrFlag)
                .EventFirstLocation(ICtr) = IStr
                Call GetIntegerData(DataString, IPos, SepType, IStr, ErrFlag)
                .EventFirstObject(ICtr) = IStr
                Call GetIntegerData(DataString, IPos, SepType, IStr, ErrFlag)
                .EventSecondLocation(ICtr) = IStr
                Call GetIntegerData(DataString, IPos, SepType, IStr, ErrFlag)
                .EventSecondObject(ICtr) = IStr
            Next ICtr

            ' TransientData(0) (Array), TransientData(1) (Array), etc ...
            Call .ClearAllTransientData(0, False, 1)
            Call .TransientData(0).ParseDataSetData(DataString, IPos, True)
            Call .ClearAllTransientData(1, False, 1)
            Call .TransientData(1).ParseDataSetData(DataString, IPos, True)

            ' UseReferencePressure, ReferencePressureType, ReferencePressure, ReferencePressureUnits
            Call GetIntegerData(DataString, IPos, SepType, IStr, ErrFlag)
            ' These fields are read last, after both transient data sets.
            .UseReferencePressure = IStr
            Call GetIntegerData(DataString, IPos, SepType, IStr, ErrFlag)
            .ReferencePressureType = IStr
            Call GetSingleData(DataString, IPos, SepType, SStr, ErrFlag)
            .ReferencePressure = SStr
            Call GetStringData(DataString, IPos, SepType, Str, ErrFlag, True)
            .ReferencePressureUnits = Str

        End With

    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Build Scenario Data String - JunctionType
    '
    '     NOTE: If anything is changed in this procedure, then changes should probably
    '           also be made to "CreateParentScenarioData_WriteData_JctType(...)" function
    '           in file ComponentScenarios (sub ParseNumberStringData(...))
    '
    Private Function BuildJctTypeScenarioDataGenComp(ByRef ActionType As Integer, ByRef IPos As Integer, ByRef ScenarioString As String, ByRef NumScenarioPipes As Integer, ByRef ParentPos As Integer, ByRef ParentString As String, _
                                                     ByRef NumParentPipes As Integer, ByRef SepType As Integer, ByRef JctTypeDataSource As datasourceEnum, _
                                                     Optional ByRef ScenarioName As String = "", Optional ByRef ScenarioAppNum As Integer = -1, Optional ByRef ScenarioDataVer As Integer = 0, Optional ByRef ParentAppNum As Integer = 0, Optional ByRef ParentDataVer As Integer = 0) As String
        ' The same error handling applies as in the known-flow build. A failed read resumes at the
        ' next statement only in EXE_Mode.
        If EXE_Mode Then On Error Resume Next


        Dim ScenarioData As String = ""

        ' If counter field wasn't found, then set one here
        Dim BegNumState As Integer, EndNumState As Integer, TotChars As Integer
        ' If Scenario had pipe count data, but model state changed after scenario creation, then adjust scenario data to match the model state
        Dim NextDataStringPos As Integer
        ' Variables for Integer data strings and numbers
        Dim IStr1 As String, IStr2 As String, ICtr As Integer, ISCtr As Integer, IDataSource As datasourceEnum


        ' -------------------------------------------------------------------------------
        ' Junction Type -- First part of Junction Type data (same data for all Junction types)
        ' -------------------------------------------------------------------------------

        ' GenCompType, LossType, PressureType, PressureUnits, FlowType, FlowUnits, MaxGraphX, CurveFitType, NumCurveFitConsts, CurveFitConstant(0), CurveFitConstant(n), LossValueUser(front here only), BaseAreaType, BaseAreaValue, BaseAreaUnits
        For ICtr = 1 To 9
            Call GetStringData(ScenarioString, IPos, SepType, IStr1, BegNumState, True)
            Call GetStringData(ParentString, ParentPos, SepType, IStr2, EndNumState, True)
            ' Field 9 is NumCurveFitConsts. SetCounterFieldInfo sets ISCtr, NextDataStringPos and
            ' TotChars for it, and the constant block after the loop uses those values, so this
            ' must run before CompareVariableDataString.
            If ICtr = 9 Then
                ' Used to set the Counter field text here for NumCurveFitConsts because the old version of the data pieces is OLD and
                ' could have a different value for NumCurveFitConstants and therefore varied the program build of the data, after the user
                ' updated the scenario file using the Parent model....we need to ensure that the correct number of constant fields are added or
                ' deleted from the parent and/or scenario files, so that data can be added or removed correctly.
                Call SetCounterFieldInfo(ActionType, 1, ISCtr, IPos, ScenarioString, NextDataStringPos, ParentPos, ParentString, SepType, IStr1, IStr2, BegNumState, TotChars, 0)
            Else
                ' Every field other than the count is compared with a character total of zero.
                TotChars = 0
            End If
            Call CompareDataString(ActionType, ScenarioData, IStr1, IStr2, IDataSource, JctTypeDataSource, BegNumState, EndNumState, TotChars)
        Next ICtr

        ' Loop through building data strings for all of the Curve Fit Constants
        ICtr = 2010
        ' The constants form a block whose length is set by the count at field 9, so this one call
        ' stands between fields 9 and 11. It is passed ISCtr and NextDataStringPos as
        ' SetCounterFieldInfo left them.
        Call CompareVariableDataString(ActionType, 1, ICtr, 1, ScenarioData, ISCtr, IPos, ScenarioString, NextDataStringPos, ParentPos, ParentString, SepType, JctTypeDataSource, ScenarioName, TotChars, False, -999)

        ' LossValueUser
        For ICtr = 11 To 14
            ' Fields 11 to 14 are the four fields the parse reads after the constants:
            ' LossValueUser, BaseAreaType, BaseAreaValue and BaseAreaUnits. With fields 1 to 9
            ' before the constants, that makes 13 fixed fields.
            Call GetStringData(ScenarioString, IPos, SepType, IStr1, BegNumState, True)
            Call GetStringData(ParentString, ParentPos, SepType, IStr2, EndNumState, True)
            Call CompareDataString(ActionType, ScenarioData, IStr1, IStr2, IDataSource, JctTypeDataSource, BegNumState, EndNumState, 0)
        Next ICtr

        Return ScenarioData
    End Function
    ''' <summary>
    ''' Reads the general component fields into JGenComp. The layout is fixed except for the curve
    ''' fit constants, whose count is stored in the string.
    ''' </summary>
    Private Sub ParseJctTypeDataGenComp(ByRef LocalJctObj As JunctionCommon, ByRef DataString As String, ByRef IPos As Integer, ByRef SepType As Integer, _
                                        ByRef CustomJctDataOnly As Boolean, ByRef DataStringVersion As Integer, ByRef OrigJctType As Integer, ByRef ErrFlag As Integer)
        If EXE_Mode Then On Error Resume Next


        ' Variables for Integer data strings and numbers
        Dim IStr As Integer, ICtr As Integer
        ' Variables for Single data strings and numbers
        Dim SStr As Single
        Dim Str As String


        With LocalJctObj.JGenComp
            ' The load flag is set with -1 (True) before reading and cleared after the With block.
            ' Under On Error Resume Next a failing read does not skip the clear.
            Call .SetLoadFlagForObj(-1)
            ' GenCompType, LossType, PressureType, PressureUnits, FlowType, FlowUnits, MaxGraphX, CurveFitType, NumCurveFitConsts, CurveFitConstant(0), CurveFitConstant(n), LossValueUser(front here only), BaseAreaType, BaseAreaValue, BaseAreaUnits
            Select Case OrigJctType
                Case 20
                    Call GetIntegerData(DataString, IPos, SepType, IStr, ErrFlag)
                    .GenCompType = IStr
                    Call GetIntegerData(DataString, IPos, SepType, IStr, ErrFlag)
                    .LossType = IStr
                    Call GetIntegerData(DataString, IPos, SepType, IStr, ErrFlag)
                    .PressureType = IStr
                    Call GetStringData(DataString, IPos, SepType, Str, ErrFlag, True)
                    .PressureUnits = Str
                    Call GetIntegerData(DataString, IPos, SepType, IStr, ErrFlag)
                    .FlowType = IStr
                    Call GetStringData(DataString, IPos, SepType, Str, ErrFlag, True)
                    .FlowUnits = Str
                    Call GetSingleData(DataString, IPos, SepType, SStr, ErrFlag)
                    .MaxGraphX = SStr
                    Call GetIntegerData(DataString, IPos, SepType, IStr, ErrFlag)
                    .CurveFitType = IStr
                    Call GetIntegerData(DataString, IPos, SepType, IStr, ErrFlag)
                    .NumCurveFitConsts = IStr
                    ' The count comes from the field just read, so the number of constants taken
                    ' follows the data. A count of 3 reads CurveFitConstant(0) to (2), and a count
                    ' of 0 or less reads none.
                    For ICtr = 0 To .NumCurveFitConsts - 1
                        Call GetSingleData(DataString, IPos, SepType, SStr, ErrFlag)
                        .CurveFitConstant(ICtr) = SStr
                    Next ICtr
                    Call GetSingleData(DataString, IPos, SepType, SStr, ErrFlag)
                    .LossValueUser = SStr
                    Call GetIntegerData(DataString, IPos, SepType, IStr, ErrFlag)
                    .BaseAreaType = IStr
                    Call GetSingleData(DataString, IPos, SepType, SStr, ErrFlag)
                    .BaseAreaValue = SStr
                    Call GetStringData(DataString, IPos, SepType, Str, ErrFlag, True)
                    .BaseAreaUnits = Str
            End Select

        End With
        Call LocalJctObj.JGenComp.SetLoadFlagForObj(False)

    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Build Scenario Data String - JunctionType
    '
    '     NOTE: If anything is changed in this procedure, then changes should probably
    '           also be made to "CreateParentScenarioData_WriteData_JctType(...)" function
    '           in file ComponentScenarios (sub ParseNumberStringData(...))
    '
    Private Function BuildJctTypeScenarioDataPressureKnown(ByRef ActionType As Integer, ByRef IPos As Integer, ByRef ScenarioString As String, ByRef NumScenarioPipes As Integer, ByRef ParentPos As Integer, ByRef ParentString As String, _
                                                         ByRef NumParentPipes As Integer, ByRef SepType As Integer, ByRef JctTypeDataSource As datasourceEnum, _
                                                         Optional ByRef ScenarioName As String = "", Optional ByRef ScenarioAppNum As Integer = -1, Optional ByRef ScenarioDataVer As Integer = 0, Optional ByRef ParentAppNum As Integer = 0, Optional ByRef ParentDataVer As Integer = 0) As String
        ' The same error handling applies as in the known-flow build.
        If EXE_Mode Then On Error Resume Next


        Dim ScenarioData As String = ""

        Dim BegNumState As Integer, EndNumState As Integer
        ' Variables for Integer data strings and numbers
        Dim IStr1 As String, IStr2 As String, ICtr As Integer, IDataSource As datasourceEnum, AdjCtr As Integer


        ' -------------------------------------------------------------------------------
        ' Junction Type -- First part of Junction Type data (same data for all Junction types)
        ' -------------------------------------------------------------------------------

        If Not (ActionType = 3) Then
            ' K_In(1), K_Out(1), Elevation Delta (1) ... (ELe(1)-EleMe(0))
            ICtr = 401
            ' Set pipe number for current model state to the value of the pipe count found in the Scenario, because this is a study group item
            If (NumScenarioPipes < 0 And Math.Abs(NumScenarioPipes) = NumParentPipes) Then
                ' When the scenario count is negative and its size equals the parent count, the
                ' parent's positive count is used. For example, -3 with 3 parent pipes gives 3.
                ' Any other value is passed as it is, so -3 with 4 parent pipes stays -3.
                AdjCtr = NumParentPipes
            Else
                AdjCtr = NumScenarioPipes
            End If
            ' The argument 3 is the number of fields per pipe, matching K_In, K_Out and
            ' ElevationDelta in ParseJctTypeDataPressureKnown, so 2 pipes make a 6-field block.
            ' This block is field 1 of this type, which is why the fixed loop below starts at 2.
            ' When ActionType is 3 the block is not compared at all and reading starts at field 2.
            Call CompareVariableDataString(ActionType, 1, ICtr, 3, ScenarioData, AdjCtr, IPos, ScenarioString, NumParentPipes, ParentPos, ParentString, SepType, JctTypeDataSource, ScenarioName, 0, False, -999)
        End If

        ' StagType, Pressure, PresUnits
        For ICtr = 2 To 31
            ' Fields 2 to 31 are 30 fields, matching the parse. These are Stagnation, Pressure,
            ' PressureUnits and ElevationDeltaUnits (4), ten transient settings (10), and two
            ' event slots of eight fields (16).
            Call GetStringData(ScenarioString, IPos, SepType, IStr1, BegNumState, True)
            Call GetStringData(ParentString, ParentPos, SepType, IStr2, EndNumState, True)
            Call CompareDataString(ActionType, ScenarioData, IStr1, IStr2, IDataSource, JctTypeDataSource, BegNumState, EndNumState, 0)
        Next ICtr

        ' IGATEVALVE -- note: this is a parent junction property (set in pipe network properties)
        ICtr = 32

        ' JElev -- note: this is stored as a parent junction property (set in junction transient dialog)
        IStr1 = ComponentData.ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, IDataSource, JctTypeDataSource, ScenarioName)
        ' As in the known-flow build, this raw call and the next one line up with TransientData(0)
        ' and TransientData(1), which end the known-pressure parse.
        ScenarioData = ScenarioData & IStr1
        ICtr = 33

        ' JAreaType -- note: this is stored as a parent junction property (set in junction transient dialog)
        IStr1 = ComponentData.ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, IDataSource, JctTypeDataSource, ScenarioName)
        ScenarioData = ScenarioData & IStr1

        Return ScenarioData

    End Function
    ''' <summary>
    ''' Reads the known-pressure junction fields into JPresKnown, starting with the per-pipe block
    ''' unless CustomJctDataOnly is set.
    ''' </summary>
    Private Sub ParseJctTypeDataPressureKnown(ByRef LocalJctObj As JunctionCommon, ByRef DataString As String, ByRef IPos As Integer, ByRef SepType As Integer, _
                                              ByRef CustomJctDataOnly As Boolean, ByRef DataStringVersion As Integer, ByRef ErrFlag As Integer)
        If EXE_Mode Then On Error Resume Next


        ' Variables for Integer data strings and numbers
        Dim IStr As Integer, ICtr As Integer
        ' Variables for Single data strings and numbers
        Dim SStr As Single
        Dim Str As String


        With LocalJctObj.JPresKnown
            ' With CustomJctDataOnly set, the per-pipe block is skipped, so the string must start
            ' at the stagnation field.
            If Not (CustomJctDataOnly) Then
                ' K_In(1), K_Out(1), Elevation Delta ... (ELe(1)-EleMe(0))
                For ICtr = 1 To .NumJctTypePipes
                    Call GetSingleData(DataString, IPos, SepType, SStr, ErrFlag)
                    .K_In(ICtr) = SStr
                    Call GetSingleData(DataString, IPos, SepType, SStr, ErrFlag)
                    .K_Out(ICtr) = SStr
                    Call GetSingleData(DataString, IPos, SepType, SStr, ErrFlag)
                    .ElevationDelta(ICtr) = SStr
                Next ICtr
            End If

            ' StagType, Pressure, PresUnits
            Call GetIntegerData(DataString, IPos, SepType, IStr, ErrFlag)
            .Stagnation = IStr
            Call GetSingleData(DataString, IPos, SepType, SStr, ErrFlag)
            .Pressure = SStr
            Call GetStringData(DataString, IPos, SepType, Str, ErrFlag, True)
            .PressureUnits = Str
            Call GetStringData(DataString, IPos, SepType, Str, ErrFlag, True)
            .ElevationDeltaUnits = Str

            ' PctDependentValues, TransientSpecialCondition,  RepeatTransientAmplitu(0), RepeatTransientAmplitu(1), AbsoluteTime, Periodic, ChoppedSine, Frequency, Amplitude, AmplitudeUnits, ...
            '     EventParameter(0), EventOperator(0), EventValue(0), EventValueUnits(0), _
            '     EventFirstLocation(0), EventFirstObject(0), EventSecondLocation(0), EventSecondObject(0), _
            '     EventParameter(1), EventOperator(1), EventValue(1), EventValueUnits(1), _
            '     EventFirstLocation(1), EventFirstObject(1), EventSecondLocation(1), EventSecondObject(1), ...
            Call GetIntegerData(DataString, IPos, SepType, IStr, ErrFlag)
            .PctDependentValues = IStr
            Call GetIntegerData(DataString, IPos, SepType, IStr, ErrFlag)
            .TransientSpecialCondition = IStr
            Call GetIntegerData(DataString, IPos, SepType, IStr, ErrFlag)
            .RepeatTransient(0) = IStr
            Call GetIntegerData(DataString, IPos, SepType, IStr, ErrFlag)
            .RepeatTransient(1) = IStr
            Call GetIntegerData(DataString, IPos, SepType, IStr, ErrFlag)
            .AbsoluteTime = IStr
            Call GetIntegerData(DataString, IPos, SepType, IStr, ErrFlag)
            .Periodic = IStr
            Call GetIntegerData(DataString, IPos, SepType, IStr, ErrFlag)
            .ChoppedSine = IStr
            Call GetSingleData(DataString, IPos, SepType, SStr, ErrFlag)
            .Frequency = SStr
            Call GetSingleData(DataString, IPos, SepType, SStr, ErrFlag)
            .Amplitude = SStr
            Call GetStringData(DataString, IPos, SepType, Str, ErrFlag, True)
            .AmplitudeUnits = Str

            For ICtr = 0 To 1
                Call GetIntegerData(DataString, IPos, SepType, IStr, ErrFlag)
                ' custom fix for special generated conditions
                If IStr = 20 Then
                    IStr = 26
                ElseIf IStr = 21 Then
                    IStr = 27
                End If
                .EventParameter(ICtr) = IStr
                Call GetIntegerData(DataString, IPos, SepType, IStr, ErrFlag)
                .EventOperator(ICtr) = IStr
                Call GetSingleData(DataString, IPos, SepType, SStr, ErrFlag)
                .EventValue(ICtr) = SStr
                Call GetStringData(DataString, IPos, SepType, Str, ErrFlag, True)
                .EventValueUnits(ICtr) = Str
                Call GetIntegerData(DataString, IPos, SepType, IStr, ErrFlag)
                .EventFirstLocation(ICtr) = IStr
                Call GetIntegerData(DataString, IPos, SepType, IStr, ErrFlag)
                .EventFirstObject(ICtr) = IStr
                Call GetIntegerData(DataString, IPos, SepType, IStr, ErrFlag)
                .EventSecondLocation(ICtr) = IStr
                Call GetIntegerData(DataString, IPos, SepType, IStr, ErrFlag)
                .EventSecondObject(ICtr) = IStr
            Next ICtr

            ' TransientData(0) (Array), TransientData(1) (Array), etc ...
            Call .ClearAllTransientData(0, False, 1)
            ' Both sets are parsed from the shared IPos, so set 0 must be read before set 1.
            Call .TransientData(0).ParseDataSetData(DataString, IPos, True)
            Call .ClearAllTransientData(1, False, 1)
            Call .TransientData(1).ParseDataSetData(DataString, IPos, True)

        End With

    End Sub

End Module
