' Reads junction-type fields from delimited data strings into Tank, Spray and Tee Wye junction
' records, and builds scenario data strings for Spray, Tee Wye and Valve junctions by comparing a
' scenario string with its parent string field by field. The parsers read fields strictly in
' sequence through GetIntegerData, GetSingleData and GetStringData, which move the shared IPos
' forward, so the input must list its fields in exactly the order read here. The builders advance
' IPos and ParentPos together through both strings and append each compared field to a running
' result. That result is returned as one concatenated string.
Partial Module ImpulseImport

    'Parse Tank junction type (data from tank.txt)
    Private Sub ParseJctTypeDataReservoir(ByRef LocalJctObj As JunctionCommon, ByRef DataString As String, _
                                    ByRef IPos As Integer, ByRef SepType As Integer, ByRef CustomJctDataOnly As Boolean, _
                                    ByRef DataStringVersion As Integer, ByRef ErrFlag As Integer)

        ' In EXE_Mode a runtime error does not stop the parse; execution resumes at the next
        ' statement, so the remaining fields are still read from the current position.
        If EXE_Mode Then On Error Resume Next

        Dim ReadString As String, ReadInt As Integer, ReadSngl As Single

        ' Every field read below is taken from DataString at IPos in turn, so the order of these
        ' reads is the record layout; inserting or removing a read shifts every later field.
        With LocalJctObj.JTank

            Dim I As Integer
            ' The per-pipe block is skipped when only custom junction data is present, so the
            ' string then starts directly at the field read after the loop. NumJctTypePipes must
            ' already be set, because it alone decides how many fields are consumed here.
            If Not CustomJctDataOnly Then
                ' Each pipe takes five consecutive fields, and the arrays are indexed from 1. For
                ' example, with two pipes this loop consumes ten fields: pipe 1's K_In, K_Out,
                ' LossType, R_D and PipeDepthElev, then the same five for pipe 2.
                For I = 1 To .NumJctTypePipes
                    GetSingleData(DataString, IPos, SepType, ReadSngl, ErrFlag)
                    .K_In(I) = ReadSngl
                    GetSingleData(DataString, IPos, SepType, ReadSngl, ErrFlag)
                    .K_Out(I) = ReadSngl
                    GetIntegerData(DataString, IPos, SepType, ReadInt, ErrFlag)
                    .LossType(I) = ReadInt
                    GetSingleData(DataString, IPos, SepType, ReadSngl, ErrFlag)
                    .R_D(I) = ReadSngl
                    GetSingleData(DataString, IPos, SepType, ReadSngl, ErrFlag)
                    .PipeDepthElev(I) = ReadSngl
                Next I
            End If

            ' The value read here is not stored anywhere. The read is still needed because it
            ' moves IPos past this field, which keeps DepthUnits and every later field aligned.
            GetSingleData(DataString, IPos, SepType, ReadSngl, ErrFlag)
            GetStringData(DataString, IPos, SepType, ReadString, ErrFlag, True)
            .DepthUnits = ReadString
            GetSingleData(DataString, IPos, SepType, ReadSngl, ErrFlag)
            .SurfacePressure = ReadSngl
            GetStringData(DataString, IPos, SepType, ReadString, ErrFlag, True)
            .SurfacePressureUnits = ReadString

            GetSingleData(DataString, IPos, SepType, ReadSngl, ErrFlag)
            .Density = ReadSngl
            GetStringData(DataString, IPos, SepType, ReadString, ErrFlag, True)
            .DensityUnits = ReadString
            GetSingleData(DataString, IPos, SepType, ReadSngl, ErrFlag)
            .Temperature = ReadSngl
            GetStringData(DataString, IPos, SepType, ReadString, ErrFlag, True)
            .TemperatureUnits = ReadString

            GetIntegerData(DataString, IPos, SepType, ReadInt, ErrFlag)
            .BalanceEnergy = ReadInt
            GetIntegerData(DataString, IPos, SepType, ReadInt, ErrFlag)
            .BalanceConcentration = ReadInt
            GetIntegerData(DataString, IPos, SepType, ReadInt, ErrFlag)
            .UsePipeElevation = ReadInt
            GetIntegerData(DataString, IPos, SepType, ReadInt, ErrFlag)
            .PctDependentValues = ReadInt
            GetIntegerData(DataString, IPos, SepType, ReadInt, ErrFlag)
            .TransientSpecialCondition = ReadInt

            'Transient Repeat Flags
            GetIntegerData(DataString, IPos, SepType, ReadInt, ErrFlag)
            ' Any nonzero integer counts as True: 0 gives False, while 1 or 2 give True.
            .RepeatTransient(0) = ReadInt <> 0
            GetIntegerData(DataString, IPos, SepType, ReadInt, ErrFlag)
            .RepeatTransient(1) = ReadInt <> 0

            GetIntegerData(DataString, IPos, SepType, ReadInt, ErrFlag)
            .AbsoluteTime = ReadInt

            'Events
            For I = 0 To 1
                GetIntegerData(DataString, IPos, SepType, ReadInt, ErrFlag)
                ' Parameter code 20 is stored as 26 and code 21 as 27, and every other code is
                ' kept as read. For example, an input of 20 sets EventParameter to 26.
                If ReadInt = 20 Then
                    ReadInt = 26
                ElseIf ReadInt = 21 Then
                    ReadInt = 27
                End If
                .EventParameter(I) = ReadInt
                GetIntegerData(DataString, IPos, SepType, ReadInt, ErrFlag)
                .EventOperator(I) = ReadInt
                GetSingleData(DataString, IPos, SepType, ReadSngl, ErrFlag)
                .EventValue(I) = ReadSngl
                GetStringData(DataString, IPos, SepType, ReadString, ErrFlag, True)
                .EventValueUnits(I) = ReadString
                GetIntegerData(DataString, IPos, SepType, ReadInt, ErrFlag)
                .EventFirstLocation(I) = ReadInt
                GetIntegerData(DataString, IPos, SepType, ReadInt, ErrFlag)
                .EventFirstObject(I) = ReadInt
                GetIntegerData(DataString, IPos, SepType, ReadInt, ErrFlag)
                .EventSecondLocation(I) = ReadInt
                GetIntegerData(DataString, IPos, SepType, ReadInt, ErrFlag)
                .EventSecondObject(I) = ReadInt
            Next I

            ' Each transient set is cleared before its data is parsed. Set 1 is read only after
            ' set 0, from the same running position, so swapping these pairs would load each set
            ' with the other's data.
            .ClearAllTransientData(0, False, 1)
            .TransientData(0).ParseDataSetData(DataString, IPos, True)
            .ClearAllTransientData(1, False, 1)
            .TransientData(1).ParseDataSetData(DataString, IPos, True)

        End With

        ' These assignments come after the parse and ignore DataString. TankType is always reset
        ' to 0, and the liquid elevation and its units are copied from the junction's own
        ' Elevation and ElevationUnits.
        With LocalJctObj
            .JTank.TankType = 0
            .JTank.LiquidElevationUnits = .ElevationUnits
            .JTank.LiquidElevation = .Elevation
        End With


    End Sub

    'Build Spray junction type scenario data
    Private Function BuildJctTypeScenarioDataSpray(ByRef ActionType As Integer, ByRef IPos As Integer, _
                                   ByRef ScenarioString As String, ByRef NumScenarioPipes As Integer, _
                                   ByRef ParentPos As Integer, ByRef ParentString As String, _
                                   ByRef NumParentPipes As Integer, ByRef SepType As Integer, _
                                   ByRef JctTypeDataSource As datasourceEnum, _
                                   Optional ByRef ScenarioName As String = "", _
                                   Optional ByRef ScenarioAppNum As Integer = -1, _
                                   Optional ByRef ScenarioDataVer As Integer = 0, _
                                   Optional ByRef ParentAppNum As Integer = 0, _
                                   Optional ByRef ParentDataVer As Integer = 0 _
                                   ) As String

        ' In EXE_Mode a runtime error skips to the next statement, so the remaining fields are
        ' still compared and whatever has been built is returned.
        If EXE_Mode Then On Error Resume Next

        ' Each compare call below appends to this string, so the result is the compared fields in
        ' the order the calls run.
        Dim TotalString As String = ""

        Dim ScenarioField As String, ParentField As String
        Dim ScenarioFieldPos As Integer, ParentFieldPos As Integer
        Dim ScenarioFieldLength As Integer, ParentFieldLength As Integer
        Dim ScenarioFieldSource As datasourceEnum

        Dim PipeCtr As Integer
        Dim TempCtr As Integer
        Dim CurrentNumberOfParentPipes As Integer
        ' PipeCtr counts fields, not pipes. Each pass reads one field from the scenario string and
        ' the matching field from the parent string, so IPos and ParentPos stay in step.
        For PipeCtr = 1 To 9
            GetStringData(ScenarioString, IPos, SepType, ScenarioField, ScenarioFieldLength, True)
            GetStringData(ParentString, ParentPos, SepType, ParentField, ParentFieldLength, True)
            ' Only field 9 goes through SetCounterFieldInfo, which supplies
            ' CurrentNumberOfParentPipes and the field positions used next. Fields 1 to 8 pass a
            ' count of 0 to CompareDataString.
            If PipeCtr = 9 Then
                SetCounterFieldInfo(ActionType, 1, ScenarioFieldPos, IPos, ScenarioString, ParentFieldPos, _
                    ParentPos, ParentString, SepType, ScenarioField, ParentField, ScenarioFieldLength, CurrentNumberOfParentPipes, 0)
            Else
                CurrentNumberOfParentPipes = 0
            End If

            CompareDataString(ActionType, TotalString, ScenarioField, ParentField, _
                    ScenarioFieldSource, JctTypeDataSource, ScenarioFieldLength, ParentFieldLength, _
                    CurrentNumberOfParentPipes)
        Next PipeCtr

        'u = 1610
        TempCtr = 1610
        ' Field 10 is handled here rather than in either loop, using the positions and
        ' CurrentNumberOfParentPipes set at field 9. If the field-9 call were skipped, this call
        ' would get stale positions and a zero count.
        CompareVariableDataString(ActionType, 1, TempCtr, 1, TotalString, ScenarioFieldPos, IPos, _
                ScenarioString, ParentFieldPos, ParentPos, ParentString, SepType, _
                JctTypeDataSource, ScenarioName, CurrentNumberOfParentPipes, False, -999)

        ' The numbering resumes at 11 because field 10 was consumed by the call above. Fields 11
        ' to 38 are compared one pair at a time with a count of 0.
        For PipeCtr = 11 To 38
            GetStringData(ScenarioString, IPos, SepType, ScenarioField, ScenarioFieldLength, True)
            GetStringData(ParentString, ParentPos, SepType, ParentField, ParentFieldLength, True)

            CompareDataString(ActionType, TotalString, ScenarioField, ParentField, _
                    ScenarioFieldSource, JctTypeDataSource, ScenarioFieldLength, ParentFieldLength, 0)
        Next PipeCtr

        'y = 39
        TempCtr = 39
        ' The scenario manager reads field 39 from both strings itself and advances both
        ' positions, and it returns text that is appended like any compared field.
        ScenarioField = ComponentData.ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, _
            ParentString, SepType, ScenarioFieldSource, JctTypeDataSource, _
            ScenarioName)
        TotalString = TotalString & ScenarioField

        'Start of transient data (event properties for model: Spray (v40))
        TempCtr = 40
        ' Uses the same call as field 39 and relies on both positions having been moved past field
        ' 39 first.
        ScenarioField = ComponentData.ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, _
                ParentString, SepType, ScenarioFieldSource, JctTypeDataSource, _
                ScenarioName)
        TotalString = TotalString & ScenarioField

        'Return constructed string
        BuildJctTypeScenarioDataSpray = TotalString

    End Function

    'Parse Spray junction type (data from spray.txt)
    Private Sub ParseJctTypeDataSpray(ByRef LocalJctObj As JunctionCommon, ByRef DataString As String, _
                                    ByRef IPos As Integer, ByRef SepType As Integer, ByRef CustomJctDataOnly As Boolean, _
                                    ByRef DataStringVersion As Integer, ByRef ErrFlag As Integer)

        ' In EXE_Mode a runtime error skips to the next statement instead of ending the parse.
        If EXE_Mode Then On Error Resume Next

        Dim ReadString As String, ReadInt As Integer, ReadSngl As Single

        ' The Spray record is read field by field in this fixed order, and there is no block for
        ' CustomJctDataOnly, so every field is always read.
        With LocalJctObj.JSpray

            Dim I As Integer
            GetIntegerData(DataString, IPos, SepType, ReadInt, ErrFlag)
            .SprayType = ReadInt
            GetIntegerData(DataString, IPos, SepType, ReadInt, ErrFlag)
            ' LossType is capped at 1. For example, 3 is stored as 1, while 0, 1 and negative
            ' values are kept as read.
            If ReadInt > 1 Then
                ReadInt = 1
            End If
            .LossType = ReadInt
            GetIntegerData(DataString, IPos, SepType, ReadInt, ErrFlag)
            .PressureType = ReadInt
            GetStringData(DataString, IPos, SepType, ReadString, ErrFlag, True)
            .PressureUnits = ReadString
            GetIntegerData(DataString, IPos, SepType, ReadInt, ErrFlag)
            .FlowType = ReadInt
            GetStringData(DataString, IPos, SepType, ReadString, ErrFlag, True)
            .FlowUnits = ReadString
            GetSingleData(DataString, IPos, SepType, ReadSngl, ErrFlag)
            .MaxGraphX = ReadSngl
            GetIntegerData(DataString, IPos, SepType, ReadInt, ErrFlag)
            .CurveFitType = ReadInt
            GetIntegerData(DataString, IPos, SepType, ReadInt, ErrFlag)
            ' NumCurveFitConsts is read first because it alone decides how many constants follow.
            ' For example, 4 consumes four more fields into indices 0 to 3, and 0 or a negative
            ' count consumes none.
            .NumCurveFitConsts = ReadInt
            For I = 0 To .NumCurveFitConsts - 1
                GetSingleData(DataString, IPos, SepType, ReadSngl, ErrFlag)
                .CurveFitConstant(I) = ReadSngl
            Next I
            GetSingleData(DataString, IPos, SepType, ReadSngl, ErrFlag)
            .FlowArea = ReadSngl
            GetStringData(DataString, IPos, SepType, ReadString, ErrFlag, True)
            .FlowAreaUnits = ReadString
            GetIntegerData(DataString, IPos, SepType, ReadInt, ErrFlag)
            .SpargerHoles = ReadInt
            GetSingleData(DataString, IPos, SepType, ReadSngl, ErrFlag)
            .LossValue = ReadSngl
            GetIntegerData(DataString, IPos, SepType, ReadInt, ErrFlag)
            .ExitPressureType = ReadInt
            GetSingleData(DataString, IPos, SepType, ReadSngl, ErrFlag)
            .ExitPressure = ReadSngl
            GetStringData(DataString, IPos, SepType, ReadString, ErrFlag, True)
            .ExitPressureUnits = ReadString
            GetIntegerData(DataString, IPos, SepType, ReadInt, ErrFlag)
            .PctDependentValues = ReadInt
            GetIntegerData(DataString, IPos, SepType, ReadInt, ErrFlag)
            .TransientSpecialCondition = ReadInt

            'Transient Repeat Flags
            GetIntegerData(DataString, IPos, SepType, ReadInt, ErrFlag)
            ' Any nonzero integer counts as True.
            .RepeatTransient(0) = ReadInt <> 0
            GetIntegerData(DataString, IPos, SepType, ReadInt, ErrFlag)
            .RepeatTransient(1) = ReadInt <> 0

            GetIntegerData(DataString, IPos, SepType, ReadInt, ErrFlag)
            .AbsoluteTime = ReadInt

            'Events
            For I = 0 To 1
                GetIntegerData(DataString, IPos, SepType, ReadInt, ErrFlag)
                ' Code 20 becomes 26 and 21 becomes 27, and any other parameter code is kept
                ' unchanged.
                If ReadInt = 20 Then
                    ReadInt = 26
                ElseIf ReadInt = 21 Then
                    ReadInt = 27
                End If
                .EventParameter(I) = ReadInt
                GetIntegerData(DataString, IPos, SepType, ReadInt, ErrFlag)
                .EventOperator(I) = ReadInt
                GetSingleData(DataString, IPos, SepType, ReadSngl, ErrFlag)
                .EventValue(I) = ReadSngl
                GetStringData(DataString, IPos, SepType, ReadString, ErrFlag, True)
                .EventValueUnits(I) = ReadString
                GetIntegerData(DataString, IPos, SepType, ReadInt, ErrFlag)
                .EventFirstLocation(I) = ReadInt
                GetIntegerData(DataString, IPos, SepType, ReadInt, ErrFlag)
                .EventFirstObject(I) = ReadInt
                GetIntegerData(DataString, IPos, SepType, ReadInt, ErrFlag)
                .EventSecondLocation(I) = ReadInt
                GetIntegerData(DataString, IPos, SepType, ReadInt, ErrFlag)
                .EventSecondObject(I) = ReadInt
            Next I

            ' Called without the third argument that the Tank parser passes. Each set is still
            ' cleared before its data is parsed, and set 0 is read before set 1.
            .ClearAllTransientData(0, False)
            .TransientData(0).ParseDataSetData(DataString, IPos, True)
            .ClearAllTransientData(1, False)
            .TransientData(1).ParseDataSetData(DataString, IPos, True)

        End With

    End Sub

    'Build Tee Wye junction type scenario data
    Private Function BuildJctTypeScenarioDataTeeWye(ByRef ActionType As Integer, ByRef IPos As Integer, _
                                   ByRef ScenarioString As String, ByRef NumScenarioPipes As Integer, _
                                   ByRef ParentPos As Integer, ByRef ParentString As String, _
                                   ByRef NumParentPipes As Integer, ByRef SepType As Integer, _
                                   ByRef JctTypeDataSource As datasourceEnum, _
                                   Optional ByRef ScenarioName As String = "", _
                                   Optional ByRef ScenarioAppNum As Integer = -1, _
                                   Optional ByRef ScenarioDataVer As Integer = 0, _
                                   Optional ByRef ParentAppNum As Integer = 0, _
                                   Optional ByRef ParentDataVer As Integer = 0 _
                                   ) As String

        ' In EXE_Mode a runtime error skips to the next statement, and whatever text has been
        ' built is still returned.
        If EXE_Mode Then On Error Resume Next

        Dim TotalString As String = ""

        Dim ScenarioField As String, ParentField As String
        Dim ScenarioFieldLength As Integer, ParentFieldLength As Integer
        Dim ScenarioFieldSource As datasourceEnum

        Dim PipeCtr As Integer
        ' Four field pairs are compared, the same number of fields ParseJctTypeDataTeeWye reads.
        ' No field here uses a count, so 0 is always passed.
        For PipeCtr = 1 To 4
            GetStringData(ScenarioString, IPos, SepType, ScenarioField, ScenarioFieldLength, True)
            GetStringData(ParentString, ParentPos, SepType, ParentField, ParentFieldLength, True)

            CompareDataString(ActionType, TotalString, ScenarioField, ParentField, _
                    ScenarioFieldSource, JctTypeDataSource, ScenarioFieldLength, ParentFieldLength, 0)
        Next PipeCtr

        'Return constructed string
        BuildJctTypeScenarioDataTeeWye = TotalString

    End Function

    'Parse Tee Wye junction type (data from tee wye.txt)
    Private Sub ParseJctTypeDataTeeWye(ByRef LocalJctObj As JunctionCommon, ByRef DataString As String, _
                                    ByRef IPos As Integer, ByRef SepType As Integer, ByRef CustomJctDataOnly As Boolean, _
                                    ByRef DataStringVersion As Integer, ByRef ErrFlag As Integer)

        ' In EXE_Mode a runtime error skips to the next statement instead of ending the parse.
        If EXE_Mode Then On Error Resume Next

        Dim ReadInt As Integer

        With LocalJctObj.JTeeWye

            ' Exactly four integers are read, in this order, and nothing past the fourth field is
            ' consumed.
            GetIntegerData(DataString, IPos, SepType, ReadInt, ErrFlag)
            .TYType = ReadInt
            GetIntegerData(DataString, IPos, SepType, ReadInt, ErrFlag)
            .Angle = ReadInt
            GetIntegerData(DataString, IPos, SepType, ReadInt, ErrFlag)
            .Rotation = ReadInt
            GetIntegerData(DataString, IPos, SepType, ReadInt, ErrFlag)
            .LossType = ReadInt

        End With

    End Sub

    'Build Valve junction type scenario data
    Private Function BuildJctTypeScenarioDataValve(ByRef ActionType As Integer, ByRef IPos As Integer, _
                                   ByRef ScenarioString As String, ByRef NumScenarioPipes As Integer, _
                                   ByRef ParentPos As Integer, ByRef ParentString As String, _
                                   ByRef NumParentPipes As Integer, ByRef SepType As Integer, _
                                   ByRef JctTypeDataSource As datasourceEnum, _
                                   Optional ByRef ScenarioName As String = "", _
                                   Optional ByRef ScenarioAppNum As Integer = -1, _
                                   Optional ByRef ScenarioDataVer As Integer = 0, _
                                   Optional ByRef ParentAppNum As Integer = 0, _
                                   Optional ByRef ParentDataVer As Integer = 0 _
                                   ) As String

        ' In EXE_Mode a runtime error skips to the next statement, and the partial result is still
        ' returned.
        If EXE_Mode Then On Error Resume Next

        Dim TotalString As String = ""

        Dim ScenarioField As String, ParentField As String
        Dim ScenarioFieldPos As Integer, ParentFieldPos As Integer
        Dim ScenarioFieldLength As Integer, ParentFieldLength As Integer
        Dim ScenarioFieldSource As datasourceEnum

        Dim PipeCtr As Integer, TempCtr As Integer
        Dim CurrentNumberOfParentPipes As Integer
        ' As in the Spray builder, only field 9 goes through SetCounterFieldInfo, and fields 1 to
        ' 8 pass a count of 0.
        For PipeCtr = 1 To 9
            GetStringData(ScenarioString, IPos, SepType, ScenarioField, ScenarioFieldLength, True)
            GetStringData(ParentString, ParentPos, SepType, ParentField, ParentFieldLength, True)
            If PipeCtr = 9 Then
                SetCounterFieldInfo(ActionType, 1, ScenarioFieldPos, IPos, ScenarioString, ParentFieldPos, _
                    ParentPos, ParentString, SepType, ScenarioField, ParentField, ScenarioFieldLength, CurrentNumberOfParentPipes, 0)
            Else
                CurrentNumberOfParentPipes = 0
            End If

            CompareDataString(ActionType, TotalString, ScenarioField, ParentField, _
                    ScenarioFieldSource, JctTypeDataSource, ScenarioFieldLength, ParentFieldLength, _
                    CurrentNumberOfParentPipes)
        Next PipeCtr

        'u = 810
        TempCtr = 810
        ' Field 10 is compared here using the positions and count set at field 9, so this call
        ' must come right after the first loop.
        CompareVariableDataString(ActionType, 1, TempCtr, 1, TotalString, ScenarioFieldPos, IPos, _
                ScenarioString, ParentFieldPos, ParentPos, ParentString, SepType, _
                JctTypeDataSource, ScenarioName, CurrentNumberOfParentPipes, False, -999)

        ' Fields 11 to 40 are compared pairwise, two more than the Spray builder covers, so the
        ' raw-data calls below start at field 41 instead of 39.
        For PipeCtr = 11 To 40
            GetStringData(ScenarioString, IPos, SepType, ScenarioField, ScenarioFieldLength, True)
            GetStringData(ParentString, ParentPos, SepType, ParentField, ParentFieldLength, True)

            CompareDataString(ActionType, TotalString, ScenarioField, ParentField, _
                    ScenarioFieldSource, JctTypeDataSource, ScenarioFieldLength, ParentFieldLength, 0)
        Next PipeCtr

        'y = 41
        TempCtr = 41
        ' The scenario manager consumes field 41 from both strings and returns text for the
        ' result.
        ScenarioField = ComponentData.ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, _
                    ParentString, SepType, ScenarioFieldSource, JctTypeDataSource, _
                    ScenarioName)
        TotalString = TotalString & ScenarioField

        'Start of transient data (event properties for model: Valve (v42))
        TempCtr = 42
        ' Consumes the next raw-data field from both strings after field 41.
        ScenarioField = ComponentData.ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, _
                    ParentString, SepType, ScenarioFieldSource, JctTypeDataSource, _
                    ScenarioName)
        TotalString = TotalString & ScenarioField
        'v = 43 to 45
        For PipeCtr = 43 To 45
            GetStringData(ScenarioString, IPos, SepType, ScenarioField, ScenarioFieldLength, True)
            GetStringData(ParentString, ParentPos, SepType, ParentField, ParentFieldLength, True)

            CompareDataString(ActionType, TotalString, ScenarioField, ParentField, _
                    ScenarioFieldSource, JctTypeDataSource, ScenarioFieldLength, ParentFieldLength, 0)
        Next PipeCtr
        'y = 46
        TempCtr = 46
        ' The final raw-data field, read after the three plain fields above.
        ScenarioField = ComponentData.ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, _
                    ParentString, SepType, ScenarioFieldSource, JctTypeDataSource, _
                    ScenarioName)
        TotalString = TotalString & ScenarioField

        'Return constructed string
        BuildJctTypeScenarioDataValve = TotalString

    End Function

End Module
