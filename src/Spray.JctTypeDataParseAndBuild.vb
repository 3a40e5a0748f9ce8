' Converts a spray junction type's settings to and from a comma-separated data string, and manages
' the defaults, constraint names, transient data sets and raw data references that go with them.
' InitializeJctType sizes the per-pipe and curve-fit arrays and creates the two transient data
' sets, so it must run before ParseJctTypeData or BuildJctTypeData touch them. ParseJctTypeData
' reads fields strictly by position, advancing IPos. BuildJctTypeData writes the same fields in
' the same order, and the CustomJctDataOnly flag skips the same groups on both sides.
' ClearAllTransientData empties a transient set before it is parsed, AddTransientData appends
' points to one, and UpdateRawDataRefs keeps the raw data manager's reference in step with
' LossType.
Partial Friend Class Spray

    ''' <summary>
    ''' Each Get*Data call consumes the next field and moves IPos past it, so the reads below must
    ''' stay in exactly the order BuildJctTypeData writes them. DataStringVersion only decides
    ''' whether the trailing filling/draining fields are present.
    ''' </summary>
    Public Sub ParseJctTypeData(ByRef DataString As String, ByRef IPos As Integer, ByRef SepType As Integer, ByRef CustomJctDataOnly As Boolean, ByRef DataStringVersion As Integer, ByRef ErrFlag As Integer, Optional ByRef OrigFileAppNum As GlobalDeclarations.appNumbers = GlobalDeclarations.appNumbers.appNumberCurrent, Optional ByRef ConvertFromVer As Single = 0.0!)
        'read jct type data from data string sent from controller, reading starts at ipos+1
        Dim i, x As Integer
        Dim ConstraintUnits As String
        Dim Temp As Single
        Dim FixZeroCurveFitReq As Boolean

        'Turn ON error trapping
        If EXE_Mode Then On Error Resume Next
        'Initialize function
        FixZeroCurveFitReq = False
        ' Per-pipe loss data is stored from index 1 up to NumJctTypePipes, three values per pipe
        ' in the order K in, K out, elevation change, so 2 pipes consume 6 fields. The arrays must
        ' already have been sized by InitializeJctType.
        If Not CustomJctDataOnly Then
            For i = 1 To NumJctTypePipes
                Call GetSingleData(DataString, IPos, SepType, mvarK_In(i), ErrFlag)
                Call GetSingleData(DataString, IPos, SepType, mvarK_Out(i), ErrFlag)
                Call GetSingleData(DataString, IPos, SepType, mvarElevationDelta(i), ErrFlag)
            Next i 'each pipe connected to junction defining loss data
        End If

        Call GetIntegerData(DataString, IPos, SepType, SprayType, ErrFlag)
        Call GetIntegerData(DataString, IPos, SepType, LossType, ErrFlag)
        Call GetIntegerData(DataString, IPos, SepType, PressureType, ErrFlag)
        Call GetStringData(DataString, IPos, SepType, PressureUnits, ErrFlag, True)
        ' A pressure type of 0 is only flagged here. The reset happens at the end, so the flow and
        ' curve-fit fields that follow are still consumed and IPos stays aligned.
        If (PressureType = 0) Then
            FixZeroCurveFitReq = True
        End If
        Call GetIntegerData(DataString, IPos, SepType, FlowType, ErrFlag)
        Call GetStringData(DataString, IPos, SepType, FlowUnits, ErrFlag, True)
        Call GetSingleData(DataString, IPos, SepType, MaxGraphX, ErrFlag)
        Call GetIntegerData(DataString, IPos, SepType, CurveFitType, ErrFlag)
        Call GetIntegerData(DataString, IPos, SepType, NumCurveFitConsts, ErrFlag)
        ' The count just read sets how many constants are consumed; after InitializeJctType the
        ' array holds entries 0 to 4.
        For i = 0 To (NumCurveFitConsts - 1)
            Call GetSingleData(DataString, IPos, SepType, mvarCurveFitConstant(i), ErrFlag)
        Next i
        Call GetSingleData(DataString, IPos, SepType, FlowArea, ErrFlag)
        Call GetStringData(DataString, IPos, SepType, FlowAreaUnits, ErrFlag, True)
        Call GetIntegerData(DataString, IPos, SepType, SpargerHoles, ErrFlag)
        Call GetSingleData(DataString, IPos, SepType, LossValue, ErrFlag)
        Call GetIntegerData(DataString, IPos, SepType, ExitPressureType, ErrFlag)
        Call GetSingleData(DataString, IPos, SepType, ExitPressure, ErrFlag)
        Call GetStringData(DataString, IPos, SepType, ExitPressureUnits, ErrFlag, True)
        ' An exit pressure type of 0 becomes type 1 with value 0 and units "None". The replacement
        ' comes after all three exit fields are read, so none of them is left unconsumed in the
        ' string.
        If (ExitPressureType = 0) Then
            ExitPressureType = 1
            ExitPressure = 0
            ExitPressureUnits = "None"
        End If
        Call GetSingleData(DataString, IPos, SepType, ExitTemperature, ErrFlag)
        Call GetStringData(DataString, IPos, SepType, ExitTemperatureUnits, ErrFlag, True)
        Call GetStringData(DataString, IPos, SepType, ElevationDeltaUnits, ErrFlag, True)
        ' The optimization flag, constraint list and cost description appear only in full junction
        ' data. The constraint count comes before the names, e.g. 2 followed by two names. Each
        ' name passes through AddFluidComma before AddConstraint appends it, reversing the
        ' RemoveFluidComma used when building.
        If Not CustomJctDataOnly Then
            Call GetIntegerData(DataString, IPos, SepType, mvarOptimizeFlag, ErrFlag)
            Call GetIntegerData(DataString, IPos, SepType, x, ErrFlag)
            For i = 1 To x
                Call GetStringData(DataString, IPos, SepType, ConstraintUnits, ErrFlag, True)
                ConstraintUnits = AddFluidComma(ConstraintUnits, True)
                Call AddConstraint(ConstraintUnits)
            Next i
            Call GetStringData(DataString, IPos, SepType, ConstraintUnits, ErrFlag, True)
            Me.JctCostDBDesc = AddFluidComma(ConstraintUnits, True)
        End If
        ' Temp and ConstraintUnits serve as scratch, so restricted area and its units are stored
        ' only when ErrFlag is 0 after the read; otherwise the previous values are kept.
        Call GetSingleData(DataString, IPos, SepType, Temp, ErrFlag)
        If ErrFlag = 0 Then RestrictedArea = Temp
        Call GetStringData(DataString, IPos, SepType, ConstraintUnits, ErrFlag, True)
        If ErrFlag = 0 Then RestrictedAreaUnits = ConstraintUnits
        If Not CustomJctDataOnly Then
            Call GetIntegerData(DataString, IPos, SepType, PctDependentValues, ErrFlag)
            Call GetIntegerData(DataString, IPos, SepType, TransientSpecialCondition, ErrFlag)
            Call GetIntegerData(DataString, IPos, SepType, mvarRepeatTransient(0), ErrFlag)
            Call GetIntegerData(DataString, IPos, SepType, mvarRepeatTransient(1), ErrFlag)
            Call GetIntegerData(DataString, IPos, SepType, AbsoluteTime, ErrFlag)
            For i = 0 To 1
                Call GetIntegerData(DataString, IPos, SepType, mvarEventParameter(i), ErrFlag)
                Call GetIntegerData(DataString, IPos, SepType, mvarEventOperator(i), ErrFlag)
                Call GetSingleData(DataString, IPos, SepType, mvarEventValue(i), ErrFlag)
                Call GetStringData(DataString, IPos, SepType, mvarEventValueUnits(i), ErrFlag, True)
                Call GetIntegerData(DataString, IPos, SepType, mvarEventFirstLocation(i), ErrFlag)
                Call GetIntegerData(DataString, IPos, SepType, mvarEventFirstObject(i), ErrFlag)
                Call GetIntegerData(DataString, IPos, SepType, mvarEventSecondLocation(i), ErrFlag)
                Call GetIntegerData(DataString, IPos, SepType, mvarEventSecondObject(i), ErrFlag)
            Next i 'jct type events
            'Do raw data parsing for both types
            Call ClearAllTransientData(0, False)
            Call mvarTransientData(0).ParseDataSetData(DataString, IPos, True)
            Call ClearAllTransientData(1, False)
            Call mvarTransientData(1).ParseDataSetData(DataString, IPos, True)
        End If 'Read raw data if this is NOT custom junction type data only
        ' The reference density type is read into x first. Only when ErrFlag is 0 are the type,
        ' user value and units taken; otherwise all three keep their previous values.
        Call GetIntegerData(DataString, IPos, SepType, x, ErrFlag)
        If ErrFlag = 0 Then
            RefDensityType = x
            Call GetSingleData(DataString, IPos, SepType, RefDensityUserValue, ErrFlag)
            Call GetStringData(DataString, IPos, SepType, RefDensityUserUnits, ErrFlag, True)
        End If
        ' The filling/draining fields exist only in data strings of version 9 or later; for older
        ' strings the current values are left as they are.
        If Not (DataStringVersion < 9) Then
            Call GetBooleanData(DataString, IPos, SepType, FillingDrainingVentable, ErrFlag)
            Call GetSingleData(DataString, IPos, SepType, FillingDrainingCdArea, ErrFlag)
            Call GetStringData(DataString, IPos, SepType, FillingDrainingCdAreaUnits, ErrFlag, True)
            Call GetSingleData(DataString, IPos, SepType, FillingDrainingExternalTemperature, ErrFlag)
            Call GetStringData(DataString, IPos, SepType, FillingDrainingExternalTemperatureUnits, ErrFlag, True)
        End If
        ' Applies the deferred reset: pressure and flow types become 1, their units "None", and
        ' every curve-fit constant read above is zeroed, e.g. constants 2.5 and 0.7 end as 0 and
        ' 0.
        If (FixZeroCurveFitReq) Then
            PressureType = 1
            PressureUnits = "None"
            FlowType = 1
            FlowUnits = "None"
            For i = 0 To (NumCurveFitConsts - 1)
                mvarCurveFitConstant(i) = 0
            Next i
        End If

    End Sub
    ''' <summary>
    ''' Either releases transient set Index (0 or 1) or resets it to an empty set with one Y group,
    ''' time X units and Y units "None". ParseJctTypeData uses the reset form before each parse,
    ''' while InitializeJctType builds the sets with two Y groups.
    ''' </summary>
    Public Sub ClearAllTransientData(ByRef Index As Integer, Optional ByRef TerminateObject As Boolean = False)

        'This procedure sets the raw data to zero or terminates the instance

        'If requested then terminate the raw data instance
        If TerminateObject Then
            ' Exit Sub is needed here because the With block below would use the released
            ' reference. The set can't be parsed, built or given points until InitializeJctType
            ' creates a new one.
            mvarTransientData(Index) = Nothing
            Exit Sub
        End If

        'If clearing all data in the raw data instance...
        With mvarTransientData(Index)
            .ClearAllXYData()
            .ResetNumYGroups(1)
            ' X units come from the preferred transient time units at the moment of clearing, not
            ' from the units the set held before.
            .XUnits = ComponentData.ParameterData.PreferredUnits(CurrencyParamNumbers.kTimeTransient)
            .YUnits(1) = "None"
        End With

    End Sub
    Public Sub AddTransientData(ByRef Index As Integer, ByRef Time As Single, ByRef Trans As Single)

        'This procedure adds a time/data point to a raw data set

        'Turn ON error trapping
        Dim status As Integer
        If EXE_Mode Then On Error Resume Next

        'Initialize function
        With mvarTransientData(Index)
            ' The status returned by AddXYData stays local and is not passed to the caller.
            status = .AddXYData(Time, Trans, 1, -2, False)
        End With

    End Sub
    ''' <summary>
    ''' Resets the junction type to defaults. It hands the current name and pipe limit back through
    ''' JctName and MaxNumPipes, and returns SpcCond as 0.
    ''' </summary>
    Public Sub InitializeJctType(ByRef JctName As String, ByRef MaxNumPipes As Integer, ByRef SpcCond As Integer)

        'Turn ON error trapping
        If EXE_Mode Then On Error Resume Next

        'Initialize function
        Dim pn As Integer
        Dim x As Integer

        'Initialize return variables
        JctName = Me.JctTypeName
        ' MaxNumPipes receives mvarMaxNumPipes and is then copied back, so the arrays below are
        ' sized from the class's current pipe limit, holding indexes 0 to that limit. ReDim
        ' discards any earlier loss values.
        MaxNumPipes = mvarMaxNumPipes
        SpcCond = 0
        FlowState = 0

        'Initialize class instance variables
        mvarMaxNumPipes = MaxNumPipes
        ReDim mvarK_In(mvarMaxNumPipes)
        ReDim mvarK_Out(mvarMaxNumPipes)
        ReDim mvarElevationDelta(mvarMaxNumPipes)
        LossType = 0
        PressureType = ComponentData.ParameterData.PressureType
        PressureUnits = "None"
        FlowType = ComponentData.ParameterData.FlowType
        FlowUnits = "None"
        MaxGraphX = -1
        CurveFitType = 1
        ' Five curve-fit constants, indexes 0 to 4, all zeroed; ParseJctTypeData and
        ' BuildJctTypeData loop over NumCurveFitConsts against this array.
        NumCurveFitConsts = 5
        ReDim mvarCurveFitConstant(NumCurveFitConsts - 1)
        For x = 0 To (NumCurveFitConsts - 1)
            mvarCurveFitConstant(x) = 0
        Next x
        FlowAreaUnits = "None"
        ExitPressureType = ComponentData.ParameterData.PressureType
        ExitPressure = 1
        ExitPressureUnits = "None"
        ExitTemperatureUnits = "None"
        ElevationDeltaUnits = "None"
        RestrictedAreaUnits = "None"
        mvarOptimizeFlag = 0
        Call ClearConstraints()
        JctCostDBDesc = "NA"
        LossValue = 1.0#
        RefDensityType = GlobalDeclarations.refdensityEnum.NoCorrection 'Dictates to routine how BF is mod
        RefDensityUserUnits = "None"
        ' Both transient sets are created new, with two Y groups and the preferred transient time
        ' units for X. The event fields for both slots are set to -1 and their units to "None".
        For pn = 0 To 1
            'Allocate and set default units
            mvarTransientData(pn) = New RawDataSet
            With mvarTransientData(pn)
                .ResetNumYGroups(2)
                .YUnits(2) = "None"
                .XUnits = ComponentData.ParameterData.PreferredUnits(CurrencyParamNumbers.kTimeTransient)
                .YUnits(1) = "None"
            End With
            mvarEventParameter(pn) = -1
            mvarEventOperator(pn) = -1
            mvarEventValueUnits(pn) = "None"
            mvarEventFirstLocation(pn) = -1
            mvarEventFirstObject(pn) = -1
            mvarEventSecondLocation(pn) = -1
            mvarEventSecondObject(pn) = -1
        Next pn 'Initialize transient data
        PctDependentValues = 1
        TransientSpecialCondition = 0
        mvarRepeatTransient(0) = 0
        mvarRepeatTransient(1) = 0
        AbsoluteTime = 0
        ' Capability flags for this junction type are fixed here. Pipe values, restricted area,
        ' constraints, events, cost data, special condition and transient data are on, while
        ' transient output, reference pressure and directional type are off.
        JctHasPipeValues = True
        JctHasRestrictedArea = True
        JctHasConstraints = True
        JctHasEvents = True
        JctHasCostData = True
        JctSupportsSpecialCondition = True
        JctSupportsTransientData = True
        JctSupportsTransientDataInOutfile = False
        JctSupportsReferencePressure = False
        JctDirectionalType = False
        NumTransientOutput = 0
        NumTransientDataTypes = 0
        FillingDrainingVentable = False
        FillingDrainingCdArea = 0
        FillingDrainingCdAreaUnits = "None"
        FillingDrainingExternalTemperature = 0
        FillingDrainingExternalTemperatureUnits = "None"

    End Sub
    ''' <summary>
    ''' Constraint indexes are 1-based: with 3 constraints, indexes 1 to 3 rename, and 0 or 4 are
    ''' ignored without error.
    ''' </summary>
    Public Sub RenameConstraint(ByRef Index As Integer, ByRef NewName As String)

        'Ensure index is within limits before making the name change
        If (Index > 0 And Index <= mvarNumConstraints) Then _
            mvarConstraintName(Index) = NewName

    End Sub
    ''' <summary>
    ''' Writes the fields ParseJctTypeData reads, in the same order and leaving out the same
    ''' CustomJctDataOnly groups. Each field is preceded by a comma, so the result starts with one,
    ''' e.g. ",&lt;SprayType&gt;,&lt;LossType&gt;,..." for custom data only.
    ''' </summary>
    Public Function BuildJctTypeData(Optional ByRef CustomJctDataOnly As Boolean = False) As String
        Dim ReturnString As New System.Text.StringBuilder
        Dim i As Integer

        'Turn ON error trapping
        If EXE_Mode Then On Error Resume Next

        'return the concatenated jct type data
        ReturnString.Append("")
        If Not CustomJctDataOnly Then
            For i = 1 To NumJctTypePipes
                ' Numbers go through ToSTR and then CDecimalWrite, while unit strings are only
                ' trimmed.
                ReturnString.Append("," & CDecimalWrite(ToSTR(mvarK_In(i))))
                ReturnString.Append("," & CDecimalWrite(ToSTR(mvarK_Out(i))))
                ReturnString.Append("," & CDecimalWrite(ToSTR(mvarElevationDelta(i))))
            Next i
        End If 'Not CustomJctDataOnly
        ReturnString.Append("," & CDecimalWrite(ToSTR(SprayType)))
        ReturnString.Append("," & CDecimalWrite(ToSTR(LossType)))
        ReturnString.Append("," & CDecimalWrite(ToSTR(PressureType)))
        ReturnString.Append("," & PressureUnits.Trim)
        ReturnString.Append("," & CDecimalWrite(ToSTR(FlowType)))
        ReturnString.Append("," & FlowUnits.Trim)
        ReturnString.Append("," & CDecimalWrite(ToSTR(MaxGraphX)))
        ReturnString.Append("," & CDecimalWrite(ToSTR(CurveFitType)))
        ReturnString.Append("," & CDecimalWrite(ToSTR(NumCurveFitConsts)))
        For i = 0 To (NumCurveFitConsts - 1)
            ReturnString.Append("," & CDecimalWrite(ToSTR(mvarCurveFitConstant(i))))
        Next i
        ReturnString.Append("," & CDecimalWrite(ToSTR(FlowArea)))
        ReturnString.Append("," & FlowAreaUnits.Trim)
        ReturnString.Append("," & CDecimalWrite(ToSTR(SpargerHoles)))
        ReturnString.Append("," & CDecimalWrite(ToSTR(LossValue)))
        ReturnString.Append("," & CDecimalWrite(ToSTR(ExitPressureType)))
        ReturnString.Append("," & CDecimalWrite(ToSTR(ExitPressure)))
        ReturnString.Append("," & ExitPressureUnits.Trim)
        ReturnString.Append("," & CDecimalWrite(ToSTR(ExitTemperature)))
        ReturnString.Append("," & ExitTemperatureUnits.Trim)
        ReturnString.Append("," & ElevationDeltaUnits.Trim)
        If Not CustomJctDataOnly Then
            ReturnString.Append("," & CDecimalWrite(ToSTR(mvarOptimizeFlag)))
            ReturnString.Append("," & CDecimalWrite(ToSTR(mvarNumConstraints)))
            For i = 1 To mvarNumConstraints
                ' Names pass through RemoveFluidComma so that ParseJctTypeData can restore them
                ' with AddFluidComma.
                ReturnString.Append("," & RemoveFluidComma(mvarConstraintName(i), "", True))
            Next i
            ReturnString.Append("," & RemoveFluidComma(JctCostDBDesc, "", True))
        End If
        ReturnString.Append("," & CDecimalWrite(ToSTR(RestrictedArea)))
        ReturnString.Append("," & RestrictedAreaUnits.Trim)
        If Not CustomJctDataOnly Then
            ReturnString.Append("," & CDecimalWrite(ToSTR(PctDependentValues)))
            ReturnString.Append("," & CDecimalWrite(ToSTR(TransientSpecialCondition)))
            ReturnString.Append("," & CDecimalWrite(ToSTR(mvarRepeatTransient(0))))
            ReturnString.Append("," & CDecimalWrite(ToSTR(mvarRepeatTransient(1))))
            ReturnString.Append("," & CDecimalWrite(ToSTR(AbsoluteTime)))
            For i = 0 To 1
                ReturnString.Append("," & CDecimalWrite(ToSTR(mvarEventParameter(i))))
                ReturnString.Append("," & CDecimalWrite(ToSTR(mvarEventOperator(i))))
                ReturnString.Append("," & CDecimalWrite(ToSTR(mvarEventValue(i))))
                ReturnString.Append("," & mvarEventValueUnits(i).Trim)
                ReturnString.Append("," & CDecimalWrite(ToSTR(mvarEventFirstLocation(i))))
                ReturnString.Append("," & CDecimalWrite(ToSTR(mvarEventFirstObject(i))))
                ReturnString.Append("," & CDecimalWrite(ToSTR(mvarEventSecondLocation(i))))
                ReturnString.Append("," & CDecimalWrite(ToSTR(mvarEventSecondObject(i))))
            Next i
            ' Transient sets are written with BuildDataSetData(True), set 0 first, matching the
            ' ParseDataSetData(..., True) calls used when reading.
            ReturnString.Append("," & mvarTransientData(0).BuildDataSetData(True))
            ReturnString.Append("," & mvarTransientData(1).BuildDataSetData(True))
        End If 'Not CustomJctDataOnly
        ' The reference density enum is written as its integer value, the form GetIntegerData
        ' reads back.
        ReturnString.Append("," & CDecimalWrite(ToSTR(CInt(RefDensityType))))
        ReturnString.Append("," & CDecimalWrite(ToSTR(RefDensityUserValue)))
        ReturnString.Append("," & RefDensityUserUnits.Trim)
        ' The filling/draining fields are always written, whereas ParseJctTypeData reads them only
        ' for data string version 9 or later. The Boolean is turned into text with ToSTR, back
        ' with CBool, then written by CBooleanWrite.
        ReturnString.Append("," & CBooleanWrite(CBool(ToSTR(FillingDrainingVentable))))
        ReturnString.Append("," & CDecimalWrite(ToSTR(FillingDrainingCdArea)))
        ReturnString.Append("," & FillingDrainingCdAreaUnits.Trim)
        ReturnString.Append("," & CDecimalWrite(ToSTR(FillingDrainingExternalTemperature)))
        ReturnString.Append("," & FillingDrainingExternalTemperatureUnits.Trim)
        'Return the string
        BuildJctTypeData = ReturnString.ToString

    End Function
    ''' <summary>
    ''' Keeps the raw data manager's reference for junction JctNumber in the current scenario in
    ''' step with LossType; an empty key leaves everything unchanged.
    ''' </summary>
    Public Sub UpdateRawDataRefs(ByRef RawDataKey As String, ByRef JctNumber As Integer)

        'Turn ON error trapping
        If EXE_Mode Then On Error Resume Next

        'Initialize function
        Dim ReturnStatus As Integer
        'Add the reference for file-based loss data, otherwise drop it
        If Not EmptyString(RawDataKey) Then
            ' Loss types 2 and 3 register a reference, and a return status of 0 from
            ' AddRawDataReference replaces the key with "None". Any other loss type removes the
            ' reference and sets the key to "None", e.g. LossType 0 with a stored key ends with
            ' "None".
            If (LossType = 2 Or LossType = 3) Then
                ReturnStatus = ComponentData.RawDataManager.AddRawDataReference(RawDataKey, JctNumber, ComponentData.ScenarioMgr.CurrentNumber, 1)
                If (ReturnStatus = 0) Then RawDataKey = "None"
            Else
                Call ComponentData.RawDataManager.RemoveRawDataReference(RawDataKey, JctNumber, ComponentData.ScenarioMgr.CurrentNumber)
                RawDataKey = "None"
            End If
        End If 'Not EmptyString(RawDataKey)

    End Sub
End Class
