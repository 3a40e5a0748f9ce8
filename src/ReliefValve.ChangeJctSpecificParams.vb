' Holds the relief valve's junction-specific settings: property accessors over backing fields, a
' check of variable Cv or Kv table data against the blowdown and overpressure inputs, and a
' dispatcher that edits single valve parameters. VariableCvKvOK reads the raw data set named by
' the parent junction and puts the valve pressures and the table pressures on one scale. It then
' reports the first mismatch it finds through msg. ChangeJctSpecificParams resolves units, applies
' a change code through ChangeSingleValue or ChangeIntegerValue, validates the result and writes
' the property only when it passes. The Add methods append constraint names, transient points and
' per-diameter loss multiplier rows to the class's shared storage.
Option Strict Off
Option Explicit On

Partial Friend Class ReliefValve

    Public Property FlowAreaSolver() As Single
        Get
            Return mvarFlowAreaSolver
        End Get
        Set(ByVal Value As Single)
            ' The equality guard means setting the same area again does not copy it into
            ' OrificeFlowAreaSqFt and does not trigger the loss factor update a second time.
            If mvarFlowAreaSolver <> Value Then
                mvarFlowAreaSolver = Value
                OrificeFlowAreaSqFt = mvarFlowAreaSolver

                ' Every real change of the solver area makes the loss factor recompute with the
                ' solver-reduced reason, so OrificeFlowAreaSqFt must already hold the new area
                ' when this runs.
                UpdateLossFactor(diaChangeEnum.diaSolverReduced, False)
            End If
        End Set
    End Property

    Public Property RepeatTransient(ByVal Index As Integer) As Boolean
        Get
            ' Flags are stored as integers, so any nonzero entry reads as True.
            Return mvarRepeatTransient(Index) <> 0
        End Get
        Set(ByVal Value As Boolean)
            ' CInt(True) is -1 in Visual Basic, so the array holds -1 or 0, which the getter's
            ' nonzero test reads back correctly.
            mvarRepeatTransient(Index) = CInt(Value)
        End Set
    End Property
    Public ReadOnly Property NumMDParams() As Integer
        Get
            Return mvarNumMDParameters
        End Get
    End Property
    Public ReadOnly Property MDParam(ByVal Index As Integer) As Integer
        Get
            If EXE_Mode Then On Error GoTo LocalError

            ' Parameters are 1-based, from 1 to mvarNumMDParameters; an index outside that range
            ' skips the assignment and the property returns the Integer default 0.
            If (Index > 0 And Index <= mvarNumMDParameters) Then
                MDParam = mvarMDParameters(Index)
            End If
            Exit Property
LocalError:
            MsgBox("Range Error in Method:MDParam")
        End Get
    End Property
    Public Property CurveFitConstant(ByVal Index As Integer) As Single
        Get
            ' The error handler is armed only when EXE_Mode is set; otherwise an error such as an
            ' unallocated array passes to the caller instead of showing the message box.
            If EXE_Mode Then On Error GoTo LocalError
            ' Constants are 0-based, below NumCurveFitConsts; a read outside the range returns 0.
            If Index >= 0 And Index < NumCurveFitConsts Then
                CurveFitConstant = mvarCurveFitConstant(Index)
            End If
            Exit Property
LocalError:
            MsgBox("Range Error in Method:CurveFitConstant")
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error GoTo LocalError
            ' A write outside the range is silently ignored and leaves the array unchanged.
            If Index >= 0 And Index < NumCurveFitConsts Then
                mvarCurveFitConstant(Index) = Value
            End If
            Exit Property
LocalError:
            MsgBox("Range Error in Property Let:CurveFitConstant")
        End Set
    End Property

    ReadOnly Property GetConstraintIndexForJunction(ByVal ConstraintName As String) As Integer
        Get
            If EXE_Mode Then On Error GoTo LocalError
            ' Zero is the "not found" result, because constraint names are stored from index 1.
            GetConstraintIndexForJunction = 0

            Dim i As Integer
            ' The search is linear and stops at the first match, so with duplicate names the
            ' lowest index wins. AddConstraint stores names trimmed, so a name passed here with
            ' surrounding spaces will not match.
            For i = 1 To mvarNumConstraints
                If mvarConstraintName(i) = ConstraintName Then
                    GetConstraintIndexForJunction = i
                    Exit For
                End If
            Next

            Exit Property
LocalError:
            MsgBox("Range Error in Method:GetConstraintIndexForJunction")
        End Get

    End Property
    Public Property OptimizeFlag() As Integer
        Get
            Return mvarOptimizeFlag
        End Get
        Set(ByVal Value As Integer)
            ' The setter does no range check of its own; callers such as the prmPipeOptLevel
            ' branch restrict the value before storing it.
            If EXE_Mode Then On Error GoTo LocalError

            mvarOptimizeFlag = Value
            Exit Property
LocalError:
            MsgBox("Range Error in Property Let:OptimizeFlag")
        End Set
    End Property

    Public Property TransientData(ByVal Index As Integer) As RawDataSet  ' - Access Array
        Get
            ' No bounds check is made here; Index must refer to an existing element of
            ' mvarTransientData, otherwise an array error reaches the caller.
            Return mvarTransientData(Index)
        End Get
        Set(ByVal value As RawDataSet)
            mvarTransientData(Index) = value
        End Set
    End Property

    Public ReadOnly Property CdAMultiplier As Single
        Get
            ' The stored multiplier applies only while automated sizing is in use and only if it
            ' is positive. For example, a stored 0 or -2 yields 1, and so does 1.5 when sizing is
            ' off.
            If IsAutomatedSizingUsedAny() Then
                Return If(mvarCdAMultiplierValue > 0, mvarCdAMultiplierValue, 1)
            Else
                Return 1
            End If
        End Get
    End Property

    Public Property IDMultiplier As Single
        Get
            ' Follows the same rule as CdAMultiplier, returning 1 unless sizing is used and the
            ' stored value is positive. The setter stores nothing.
            If IsAutomatedSizingUsedAny() Then
                Return If(mvarIDMultiplierValue > 0, mvarIDMultiplierValue, 1)
            Else
                Return 1
            End If
        End Get
        Set
        End Set
    End Property

    Public Sub SetLoadFlagForObj(ByRef LoadFlagValue As Integer)
        ' Any nonzero integer sets LoadFlag to True; only 0 clears it.
        LoadFlag = LoadFlagValue <> 0
    End Sub


    ''' <summary>
    ''' Returns True only when the variable Cv or Kv table agrees with the valve's blowdown
    ''' pressure, overpressure and unit choices. On failure it puts a user-readable reason in msg,
    ''' except for a non-variable loss type, which returns False without setting msg.
    ''' </summary>
    Public Function VariableCvKvOK(ByRef Parent As JunctionCommon, ByRef msg As String) As Boolean
        Dim CvKvName As String
        Dim i As Integer
        Dim IndexFirst As Integer
        Dim ExitPressureAbs As Single
        Dim firstPositivevalueIndex As Integer
        Dim PipeIndex As Integer
        Dim BlowdownPressureAbs As Single
        Dim OverPressureAbs As Single
        Dim rho As Single
        Dim OrgCrackPressureType As Integer
        Dim FinalPressureDiff As Single

        ' Only loss types 5 and 8 have a variable table to check, and the type picks the wording
        ' used in every message below.
        If LossType = 5 Then
            CvKvName = "Cv"
        ElseIf LossType = 8 Then
            CvKvName = "Kv"
        Else
            VariableCvKvOK = False
            Exit Function
        End If

        ' A return of 0 means the parent's raw data file name is not registered with
        ' RawDataManager.
        IndexFirst = RawDataManager.GetDataSetIndex(Parent.RawDataFileName)
        If IndexFirst = 0 Then
            msg = "Variable " & CvKvName & " data not entered."
            Return False
        End If


        ' The cracking pressure is only required when remote sensing is off. When the check
        ' passes, the data set must also hold points, or the YValue(1, 1) read below would have
        ' nothing to test.
        If (Not UnitsExist(CrackPressureUnits)) And (Not UseRemoteSensing) Then
            msg = "Cracking pressure not entered."
            Return False
        Else
            If RawDataManager(IndexFirst).NumDataPoints = 0 Then
                msg = "Variable " & CvKvName & " data not entered."
                Return False
            End If
        End If

        ' A rho of -1 marks "no density found". It only causes a failure later if the crack and
        ' table pressure types differ and a conversion is needed.
        rho = -1
        ' With constant properties, the system density is used directly. Otherwise the first
        ' connected pipe's fluid density is tried, with the system density as fallback. With no
        ' connected pipes and variable properties, rho stays -1.
        If ((SystemData.VariableProperties = 0) Or SystemData.ConstantDensity) And UnitsExist(SystemData.DensityUnits) Then
            rho = SystemData.Density * Convert_To_lbm_ft3(SystemData.DensityUnits)
        Else
            If Parent.NumberOfPipes > 0 Then
                PipeIndex = Parent.PipeIndex(1)
                If PipeIndex > 0 Then
                    If UnitsExist(PipeObj(PipeIndex).FluidDensityUnits) Then
                        rho = PipeObj(PipeIndex).FluidDensity * Convert_To_lbm_ft3(PipeObj(PipeIndex).FluidDensityUnits)
                    End If
                End If
                If (rho < 0) And UnitsExist(SystemData.DensityUnits) Then
                    rho = SystemData.Density * Convert_To_lbm_ft3(SystemData.DensityUnits)
                End If
            End If
        End If



        ' The original type is saved because the comparison below needs to know which side of the
        ' check was given in differential units.
        OrgCrackPressureType = CrackPressureType
        ' Type 0 converts the entered pressures to feet, and type 1 converts them to psia for a
        ' balanced valve or to psid otherwise. Any other type leaves both values at 0.
        Select Case CrackPressureType
            Case 0
                BlowdownPressureAbs = BlowdownPressure * Convert_To_Feet(BlowdownPressureUnits)
                OverPressureAbs = OverPressure * Convert_To_Feet(OverPressureUnits)
            Case 1
                If Balanced Then
                    BlowdownPressureAbs = ConvertPressure(BlowdownPressure, BlowdownPressureUnits, "psia", -1)
                    OverPressureAbs = ConvertPressure(OverPressure, OverPressureUnits, "psia", -1)
                Else
                    BlowdownPressureAbs = ConvertPressure(BlowdownPressure, BlowdownPressureUnits, "psid", -1)
                    OverPressureAbs = ConvertPressure(OverPressure, OverPressureUnits, "psid", -1)
                End If
        End Select

        Dim LastPointIndex As Integer
        With RawDataManager(IndexFirst)
            ' The table must start at exactly zero flow coefficient, so the first point marks the
            ' closed valve.
            If .YValue(1, 1) <> 0.0# Then
                msg = "First " & CvKvName & " data point must be zero, but is set to: " & ToSTR(.YValue(1, 1))
                Return False
            End If

            firstPositivevalueIndex = -1
            LastPointIndex = .NumDataPoints
            ' Finds the first positive coefficient and keeps the index of the point before it, the
            ' last zero point, whose pressure is where the valve starts to open. For Y = 0, 0, 5,
            ' 10 the loop stops at i = 3 and keeps index 2. Because the first Y is known to be
            ' zero, the kept index is at least 1.
            For i = 1 To .NumDataPoints()
                If .YValue(i, 1) > 0.0# Then
                    firstPositivevalueIndex = i - 1
                    Exit For
                End If
            Next

            ' An index still at -1 means no point is positive, which includes tables made only of
            ' zeros or negative values.
            If firstPositivevalueIndex < 0 Then
                msg = "No positive " & CvKvName & " data."
                Return False
            End If
            ' ExitPressureAbs is the table pressure where opening begins and FinalPressureDiff the
            ' pressure at the last point, taken as the maximum-coefficient point. Both are
            ' converted by the same rule as the valve pressures so that the two can be compared.
            Select Case PressureType
                Case 0
                    With RawDataManager(IndexFirst)
                        ExitPressureAbs = .XValue(firstPositivevalueIndex) * Convert_To_Feet(PressureUnits)
                        FinalPressureDiff = .XValue(LastPointIndex) * Convert_To_Feet(PressureUnits)
                    End With

                Case 1
                    With RawDataManager(IndexFirst)
                        ExitPressureAbs = ConvertPressure(.XValue(firstPositivevalueIndex), PressureUnits, "psid", -1)
                        FinalPressureDiff = ConvertPressure(.XValue(LastPointIndex), PressureUnits, "psid", -1)
                    End With
            End Select

            ' When the valve pressures and the table use different pressure types, a density is
            ' needed to bring them to one scale. Without one, the data cannot be compared and the
            ' check fails.
            If OrgCrackPressureType <> PressureType Then
                If rho < 0 Then
                    msg = "The blowdown pressure and overpressure difference and " & CvKvName & " vs. DH are not consistent."
                    VariableCvKvOK = False
                    Exit Function
                Else
                    ' Whichever side was given in type 1 is divided by rho and the fixed constant,
                    ' so both sides end up on the type 0 scale before they are compared.
                    If OrgCrackPressureType = 1 Then
                        BlowdownPressureAbs = BlowdownPressureAbs / rho / 0.0069444438888889
                        OverPressureAbs = OverPressureAbs / rho / 0.0069444438888889
                    ElseIf (PressureType = 1) Then
                        ExitPressureAbs = ExitPressureAbs / rho / 0.0069444438888889
                        FinalPressureDiff = FinalPressureDiff / rho / 0.0069444438888889
                    End If
                End If
            End If

            VariableCvKvOK = True
            ' The blowdown pressure must match the opening pressure of the table; NearRealNumbers
            ' is called with a tolerance argument of 0.999. The message quotes the raw entered
            ' values and units, not the converted ones.
            If Not NearRealNumbers(BlowdownPressureAbs, ExitPressureAbs, 0.999) Then
                VariableCvKvOK = False
                If Balanced = True Then
                    msg = "Inconsistent data."
                    msg = msg & " Blowdown pressure= " & ToSTR(BlowdownPressure) & " " & BlowdownPressureUnits & "."
                    msg = msg & " Pressure at " & CvKvName & "= 0 is " & ToSTR(RawDataManager(IndexFirst).XValue(firstPositivevalueIndex)) & " " & PressureUnits & "."
                    msg = msg & " These values must be equal."
                Else
                    msg = "Inconsistent data."
                    msg = msg & " Blowdown pressure difference= " & ToSTR(BlowdownPressure) & " " & BlowdownPressureUnits & "."
                    msg = msg & " Pressure difference at " & CvKvName & "= 0 is " & ToSTR(RawDataManager(IndexFirst).XValue(firstPositivevalueIndex)) & " " & PressureUnits & "."
                    msg = msg & " These values must be equal."
                End If
                Exit Function
            Else
                ' Only once blowdown matches is the overpressure compared with the table's last
                ' pressure.
                If Not NearRealNumbers(OverPressureAbs, FinalPressureDiff, 0.999) Then
                    VariableCvKvOK = False
                    If Balanced = True Then
                        msg = "Inconsistent data."
                        msg = msg & " Overpressure= " & ToSTR(OverPressure) & " " & OverPressureUnits & "."
                        msg = msg & " Pressure at Max " & CvKvName & " is " & ToSTR(RawDataManager(IndexFirst).XValue(LastPointIndex)) & " " & PressureUnits & "."
                        msg = msg & " These values must be equal."
                    Else
                        msg = "Inconsistent data."
                        msg = msg & " Overpressure difference= " & ToSTR(OverPressure) & " " & OverPressureUnits & "."
                        msg = msg & " Pressure difference at Max " & CvKvName & " is " & ToSTR(RawDataManager(IndexFirst).XValue(LastPointIndex)) & " " & PressureUnits & "."
                        msg = msg & " These values must be equal."
                    End If
                    Exit Function
                Else
                    ' And binds tighter than Or, so this reads as: no remote sensing and the
                    ' cracking pressure units share the table's unit family, or remote sensing and
                    ' the overpressure units share it. This keeps absolute and differential
                    ' pressure from being mixed.
                    If (Not UseRemoteSensing And GetUnitFamilyIndexFromUnitName(CrackPressureUnits) = GetUnitFamilyIndexFromUnitName(PressureUnits) Or (UseRemoteSensing And GetUnitFamilyIndexFromUnitName(OverPressureUnits) = GetUnitFamilyIndexFromUnitName(PressureUnits))) Then
                        VariableCvKvOK = True
                    Else
                        VariableCvKvOK = False
                        msg = "Inconsistent data."
                        msg = msg & " Set pressure units and variable loss data units are inconsistent."
                        msg = msg & " These units must be in the same unit families (i.e. pressure units, or differential pressure units)"
                        Exit Function
                    End If
                End If
            End If
        End With
    End Function


    ''' <summary>
    ''' Dispatches on PrameterID and returns a status rather than raising. Conflict means the
    ''' parameter does not apply to the valve's current configuration, ValueInvalid means the
    ''' computed value broke a rule, and InvalidParamID means the ID is not handled here.
    ''' </summary>
    Public Function ChangeJctSpecificParams(ByRef PrameterID As ChangeParamsEnum, ByRef ChangeCode As ChangeCodeEnum, ByRef NewSingleParam As Single, ByRef NewIntParam As Integer, ByRef NewStringParam As String, Optional ByVal SetInfo As APISetInfo = Nothing, Optional ByVal NewUnitsParam As String = Nothing) As ChangeObjErrorEnum
        ' When EXE_Mode is set, an error inside any branch shows a message box and the function
        ' returns the enum's default value, because the assignment at the end is skipped.
        If EXE_Mode Then On Error GoTo LocalError

        Dim TestVal As Single
        Dim InletVal As Single
        Dim TempVal As Integer
        Dim ChangeStatus As ChangeObjErrorEnum = ChangeObjErrorEnum.chngerrNone
        Select Case PrameterID
            Case ChangeParamsEnum.prmPipeSpecialCond
                '******************************************** PIPE SPECIFIC PROPERTIES ********************************************
                TempVal = NewIntParam
                ' Only the value is validated here, as 0, 2 or 5; nothing is stored on the object.
                If (TempVal = 0) Or (TempVal = 2) Or (TempVal = 5) Then
                    ChangeStatus = ChangeObjErrorEnum.chngerrNone
                Else
                    ChangeStatus = ChangeObjErrorEnum.chngerrParamValueInvalid
                End If

            Case ChangeParamsEnum.prmPipeOptLevel
                '******************************************** PIPE OPTIMIZATION LEVEL PROPERTIES ********************************************
                If OptimizeFlag <> -1 Then
                    TempVal = OptimizeFlag
                    ChangeIntegerValue(ChangeCode, NewIntParam, TempVal, ChangeStatus)
                    If ChangeStatus = ChangeObjErrorEnum.chngerrNone Then
                        If TempVal = 0 Or _
                        TempVal = 2 Or _
                        TempVal = 3 Then
                            OptimizeFlag = TempVal
                        Else
                            ChangeStatus = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If
                    End If
                Else
                    ' This command is not allowed for the component type
                    ChangeStatus = ChangeObjErrorEnum.chngerrParamValueInvalid
                End If


            Case ChangeParamsEnum.prmJctReliefVlvLossValue
                ' The user loss value applies to loss types 0, 1, 5 and 7. Type 5 is allowed only
                ' when VariableDataType is 0, since a variable table supplies the loss in the
                ' other case.
                Select Case LossType
                    Case 0, 1, 5, 7
                        If (LossType = 5) And VariableDataType <> 0 Then
                            ChangeStatus = ChangeObjErrorEnum.chngerrParamConflict
                        Else
                            ' TestVal is seeded with the current value so that ChangeSingleValue
                            ' can apply ChangeCode and NewSingleParam to it. TestVal is then read
                            ' back as the candidate.
                            TestVal = LossValueUser
                            ChangeSingleValue(ChangeCode, NewSingleParam, TestVal, ChangeStatus)
                            If ChangeStatus = ChangeObjErrorEnum.chngerrNone Then
                                ' Positive values are always accepted. Zero is accepted only for
                                ' loss type 1, and negative values are always rejected.
                                If TestVal > 0 Then
                                    LossValueUser = TestVal
                                Else
                                    If TestVal = 0 And LossType = 1 Then
                                        LossValueUser = TestVal
                                    Else
                                        ChangeStatus = ChangeObjErrorEnum.chngerrParamValueInvalid
                                    End If
                                End If
                            End If
                        End If
                    Case Else
                        ChangeStatus = ChangeObjErrorEnum.chngerrParamConflict
                End Select

            Case ChangeParamsEnum.prmJctReliefVlvSetPres

                ' A set pressure only applies without remote sensing; with remote sensing, the
                ' high and low remote setpoints are used instead.
                If (UseRemoteSensing = False) Then
                    '******************************************** ARROW RELIEF VALVE:  Set Pressure DATA ********************************************
                    If (NewUnitsParam Is Nothing) Or (NewUnitsParam = "None") Then
                        If UnitsExist(CrackPressureUnits) = False Then
                            CrackPressureUnits = SolverUnits(6)
                        End If
                    Else
                        CrackPressureUnits = NewUnitsParam
                    End If


                    TestVal = CrackPressure
                    ChangeSingleValue(ChangeCode, NewSingleParam, TestVal, ChangeStatus)
                    If ChangeStatus = ChangeObjErrorEnum.chngerrNone Then
                        ' A positive value is accepted as entered. A zero or negative value is
                        ' accepted only if it converts to a positive absolute pressure in its
                        ' units, so the acceptance of a non-positive number depends on the unit
                        ' chosen.
                        If TestVal > 0 Then
                            CrackPressure = TestVal
                        Else
                            InletVal = ConvertPressure(TestVal, CrackPressureUnits, "psia", -1)
                            If InletVal > 0 Then
                                CrackPressure = TestVal
                            Else
                                ChangeStatus = ChangeObjErrorEnum.chngerrParamValueInvalid
                            End If
                        End If
                    End If

                Else
                    ChangeStatus = ChangeObjErrorEnum.chngerrParamConflict
                End If

            Case ChangeParamsEnum.prmJctReliefVlvBlowdownPres

                ' Blowdown pressure is refused only for closing type 3.
                If ClosingType <> 3 Then
                    '******************************************** ARROW RELIEF VALVE:  Blowdown pressure DATA ********************************************
                    If (NewUnitsParam Is Nothing) Or (NewUnitsParam = "None") Then
                        If UnitsExist(BlowdownPressureUnits) = False Then
                            BlowdownPressureUnits = SolverUnits(6)
                        End If
                    Else
                        BlowdownPressureUnits = NewUnitsParam
                    End If


                    TestVal = BlowdownPressure
                    ChangeSingleValue(ChangeCode, NewSingleParam, TestVal, ChangeStatus)
                    If ChangeStatus = ChangeObjErrorEnum.chngerrNone Then
                        If TestVal > 0 Then
                            BlowdownPressure = TestVal
                        Else
                            InletVal = ConvertPressure(TestVal, BlowdownPressureUnits, "psia", -1)
                            If InletVal > 0 Then
                                BlowdownPressure = TestVal
                            Else
                                ChangeStatus = ChangeObjErrorEnum.chngerrParamValueInvalid
                            End If
                        End If
                    End If

                Else
                    ChangeStatus = ChangeObjErrorEnum.chngerrParamConflict
                End If

            Case ChangeParamsEnum.prmJctReliefVlvOverPres

                ' Overpressure is accepted only for closing type 2.
                If ClosingType = 2 Then
                    '******************************************** ARROW RELIEF VALVE:  Over pressure DATA ********************************************
                    If (NewUnitsParam Is Nothing) Or (NewUnitsParam = "None") Then
                        If UnitsExist(OverPressureUnits) = False Then
                            OverPressureUnits = SolverUnits(6)
                        End If
                    Else
                        OverPressureUnits = NewUnitsParam
                    End If


                    TestVal = OverPressure
                    ChangeSingleValue(ChangeCode, NewSingleParam, TestVal, ChangeStatus)
                    If ChangeStatus = ChangeObjErrorEnum.chngerrNone Then
                        If TestVal > 0 Then
                            OverPressure = TestVal
                        Else
                            InletVal = ConvertPressure(TestVal, OverPressureUnits, "psia", -1)
                            If InletVal > 0 Then
                                OverPressure = TestVal
                            Else
                                ChangeStatus = ChangeObjErrorEnum.chngerrParamValueInvalid
                            End If
                        End If
                    End If

                Else
                    ChangeStatus = ChangeObjErrorEnum.chngerrParamConflict
                End If

            Case ChangeParamsEnum.prmJctReliefVlvRemoteHighPres

                ' The high remote setpoint needs remote sensing; its validation matches the set
                ' pressure branch.
                If UseRemoteSensing = True Then
                    '******************************************** ARROW RELIEF VALVE:  High cracking pressure DATA ********************************************
                    If (NewUnitsParam Is Nothing) Or (NewUnitsParam = "None") Then
                        If UnitsExist(RemoteSetpointHighUnits) = False Then
                            RemoteSetpointHighUnits = SolverUnits(6)
                        End If
                    Else
                        RemoteSetpointHighUnits = NewUnitsParam
                    End If


                    TestVal = RemoteSetpointHigh
                    ChangeSingleValue(ChangeCode, NewSingleParam, TestVal, ChangeStatus)
                    If ChangeStatus = ChangeObjErrorEnum.chngerrNone Then
                        If TestVal > 0 Then
                            RemoteSetpointHigh = TestVal
                        Else
                            InletVal = ConvertPressure(TestVal, RemoteSetpointHighUnits, "psia", -1)
                            If InletVal > 0 Then
                                RemoteSetpointHigh = TestVal
                            Else
                                ChangeStatus = ChangeObjErrorEnum.chngerrParamValueInvalid
                            End If
                        End If
                    End If

                Else
                    ChangeStatus = ChangeObjErrorEnum.chngerrParamConflict
                End If

            Case ChangeParamsEnum.prmJctReliefVlvRemoteLowPres

                '******************************************** ARROW RELIEF VALVE:  Low cracking pressure DATA ********************************************
                If (NewUnitsParam Is Nothing) Or (NewUnitsParam = "None") Then
                    If UnitsExist(RemoteSetpointLowUnits) = False Then
                        RemoteSetpointLowUnits = SolverUnits(6)
                    End If
                Else
                    RemoteSetpointLowUnits = NewUnitsParam
                End If

                ' The low remote setpoint needs both remote sensing and surge anticipation.
                If (UseRemoteSensing = True) And (UseSurgeAnticipation = True) Then
                    TestVal = RemoteSetpointLow
                    ChangeSingleValue(ChangeCode, NewSingleParam, TestVal, ChangeStatus)
                    If ChangeStatus = ChangeObjErrorEnum.chngerrNone Then
                        If TestVal > 0 Then
                            RemoteSetpointLow = TestVal
                        Else
                            InletVal = ConvertPressure(TestVal, RemoteSetpointLowUnits, "psia", -1)
                            If InletVal > 0 Then
                                RemoteSetpointLow = TestVal
                            Else
                                ChangeStatus = ChangeObjErrorEnum.chngerrParamValueInvalid
                            End If
                        End If
                    End If

                Else
                    ChangeStatus = ChangeObjErrorEnum.chngerrParamConflict
                End If

            Case ChangeParamsEnum.prmJctReliefVlvBackPres
                If (NewUnitsParam Is Nothing) Or (NewUnitsParam = "None") Then
                    If UnitsExist(BackPressureUnits) = False Then
                        BackPressureUnits = SolverUnits(6)
                    End If
                Else
                    BackPressureUnits = NewUnitsParam
                End If

                ' Back pressure applies only to valve type 2, and uses the same
                ' positive-absolute-pressure rule as the other pressures.
                If ValveType = 2 Then
                    TestVal = BackPressure
                    ChangeSingleValue(ChangeCode, NewSingleParam, TestVal, ChangeStatus)
                    If ChangeStatus = ChangeObjErrorEnum.chngerrNone Then
                        If TestVal > 0 Then
                            BackPressure = TestVal
                        Else
                            InletVal = ConvertPressure(TestVal, BackPressureUnits, "psia", -1)
                            If InletVal > 0 Then
                                BackPressure = TestVal
                            Else
                                ChangeStatus = ChangeObjErrorEnum.chngerrParamValueInvalid
                            End If
                        End If
                    End If
                Else
                    ChangeStatus = ChangeObjErrorEnum.chngerrParamConflict
                End If

            Case ChangeParamsEnum.prmJctReliefVlvExitTemp
                '******************************************** ARROW RELIEF VALVE:  Exit temperature DATA ********************************************
                If ValveType = 2 Then
                    If (NewUnitsParam Is Nothing) Or (NewUnitsParam = "None") Then
                        If UnitsExist(ExitTemperatureUnits) = False Then
                            ExitTemperatureUnits = SolverUnits(7)
                        End If
                    Else
                        ExitTemperatureUnits = NewUnitsParam
                    End If

                    TestVal = ExitTemperature
                    ChangeSingleValue(ChangeCode, NewSingleParam, TestVal, ChangeStatus)
                    If ChangeStatus = ChangeObjErrorEnum.chngerrNone Then
                        If TestVal > 0 Then
                            ExitTemperature = TestVal
                        Else
                            InletVal = ConvertTemperature(TestVal, ExitTemperatureUnits, "deg. R")
                            If InletVal > 0 Then
                                ExitTemperature = TestVal
                            Else
                                ChangeStatus = ChangeObjErrorEnum.chngerrParamValueInvalid
                            End If
                        End If
                    End If
                Else
                    ChangeStatus = ChangeObjErrorEnum.chngerrParamConflict
                End If

            Case ChangeParamsEnum.prmJctReliefVlvXt
                ' The Xt parameter and the CdA parameter below both write RestrictedArea; the loss
                ' type decides which parameter ID may set it. Xt takes no units and must be
                ' strictly positive.
                Select Case LossType
                    Case 0, 5, 7, 8
                        TestVal = RestrictedArea
                        ChangeSingleValue(ChangeCode, NewSingleParam, TestVal, ChangeStatus)
                        If ChangeStatus = ChangeObjErrorEnum.chngerrNone Then
                            If TestVal > 0 Then
                                RestrictedArea = TestVal
                            Else
                                ChangeStatus = ChangeObjErrorEnum.chngerrParamValueInvalid
                            End If
                        End If
                    Case Else
                        ChangeStatus = ChangeObjErrorEnum.chngerrParamConflict
                End Select

            Case ChangeParamsEnum.prmJctReliefVlvCdA
                ' Unresolved units default to SolverUnits(1), unlike the pressures, which default
                ' to SolverUnits(6).
                If (NewUnitsParam Is Nothing) Or (NewUnitsParam = "None") Then
                    If UnitsExist(RestrictedAreaUnits) = False Then
                        RestrictedAreaUnits = SolverUnits(1)
                    End If
                Else
                    RestrictedAreaUnits = NewUnitsParam
                End If

                Select Case LossType
                    ' CdA is accepted only for loss types 1, 3 and 12, and zero or negative areas
                    ' are rejected.
                    Case 1, 3, 12
                        TestVal = RestrictedArea
                        ChangeSingleValue(ChangeCode, NewSingleParam, TestVal, ChangeStatus)
                        If ChangeStatus = ChangeObjErrorEnum.chngerrNone Then
                            If TestVal > 0 Then
                                RestrictedArea = TestVal
                            Else
                                ChangeStatus = ChangeObjErrorEnum.chngerrParamValueInvalid
                            End If
                        End If
                    Case Else
                        ChangeStatus = ChangeObjErrorEnum.chngerrParamConflict
                End Select
            Case Else
                ChangeStatus = ChangeObjErrorEnum.chngerrInvalidParamID
        End Select

        ' The status is returned for every handled branch, including those that stored nothing.
        ChangeJctSpecificParams = ChangeStatus
        Exit Function

LocalError:
        MsgBox("Range Error in Method:ChangeJctSpecificParams")

    End Function

    Function RemoveNonCustomData(ByRef InString As String) As String
        If EXE_Mode Then On Error GoTo LocalError

        ' The input is returned unchanged.
        RemoveNonCustomData = InString
        Exit Function

LocalError:
        MsgBox("Range Error in Method:RemoveNonCustomData")

    End Function

    Sub AddConstraint(ByRef Name As String)

        ' PURPOSE: Appends a constraint name to the array mvarConstraintName
        If EXE_Mode Then On Error GoTo LocalError

        ' Null or empty names are dropped without growing the array, but a name of only spaces is
        ' stored as an empty string after trimming.
        If String.IsNullOrEmpty(Name) Then
            Exit Sub
        End If

        ' increment the counter variables
        mvarNumConstraints = mvarNumConstraints + 1

        ' re-dimension the array
        ReDim Preserve mvarConstraintName(mvarNumConstraints)

        ' set the new info
        mvarConstraintName(mvarNumConstraints) = Name.Trim

        ' The array grows by one slot on each call with ReDim Preserve, leaving index 0 unused so
        ' that indices match the 1-based lookup in GetConstraintIndexForJunction.
        Exit Sub

LocalError:
        MsgBox("Range Error in Method:AddConstraint")

    End Sub

    Sub AddTransientData(ByRef Index As Integer, ByRef Time As Single, ByRef Trans As Single)
        If EXE_Mode Then On Error GoTo LocalError

        ' Index must name an existing element. The point goes to column 1 with parent -2, the same
        ' form AddLossMultiplier_Arrow uses for its parent row, and the returned index is not
        ' used.
        With mvarTransientData(Index)
            Dim t As Integer = .AddXYData(Time, Trans, 1, -2, False)
        End With

        Exit Sub

LocalError:
        MsgBox("Range Error in Method:AddTransientData")

    End Sub

    ''' <summary>
    ''' Records one diameter row of eight columns in mvarLossMultipliers. When the optional values
    ''' are omitted, they default to 1, except IDActual, which defaults to 0.
    ''' </summary>
    Sub AddLossMultiplier_Arrow(ByVal Diam As Single, ByVal Multiplier As Single, ByVal LossActual As Single, ByVal CdAMultiplier As Single, ByVal CdAActual As Single, Optional ByVal FLMultiplier As Single = 1, Optional ByVal FLActual As Single = 1, Optional ByVal IDMultiplier As Single = 1, Optional ByVal IDActual As Single = 0)
        ' With Resume Next under EXE_Mode, a failing AddXYData call is skipped and the remaining
        ' columns are still added, which can leave a row only partly filled.
        If EXE_Mode Then On Error Resume Next

        Dim LastDiameterParent As Integer
        Dim Temp2 As Integer
        With mvarLossMultipliers
            ' The first call creates the row with parent -2, and its returned index becomes the
            ' parent of columns 2 to 8, so it must come first.
            LastDiameterParent = .AddXYData(Diam, Multiplier, 1, -2, False)
            Temp2 = .AddXYData(Diam, LossActual, 2, LastDiameterParent, False)
            Temp2 = .AddXYData(Diam, CdAMultiplier, 3, LastDiameterParent, False)
            Temp2 = .AddXYData(Diam, CdAActual, 4, LastDiameterParent, False)
            Temp2 = .AddXYData(Diam, FLMultiplier, 5, LastDiameterParent, False)
            Temp2 = .AddXYData(Diam, FLActual, 6, LastDiameterParent, False)
            Temp2 = .AddXYData(Diam, IDMultiplier, 7, LastDiameterParent, False)
            Temp2 = .AddXYData(Diam, IDActual, 8, LastDiameterParent, False)
        End With
        Exit Sub
    End Sub

End Class
