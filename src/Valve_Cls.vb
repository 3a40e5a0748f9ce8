' Keeps a valve's solver-side state and moves values between the user-entered fields, the parent
' junction and the GSC manager. SetupInitialSolverData runs before a solve. It derives the steady
' Cv/Kv/K/CdA baselines for transient runs, sets the junction's curve reference density, sets the
' solver loss value and rescales GSC bounds. During a solve, TransferXTSAndGSCValuesToSolver
' writes solver values and GetSolverValueInUserUnits reads them back. TransferSolverValuesToUser
' copies those values into the user fields and saves the old user value so that a call with
' ResetFlag can restore it. Constraint names sit in a 1-based array counted by mvarNumConstraints,
' and several property setters recompute derived solver values as a side effect.
Partial Class Valve
    'Special Properties Needed for CalcEngine - Efficiency

    'MODNOTE:  Need to insure the correct ID supplied to the solver Object
    'MODNOTE:  What is portability of above variables if used directly


    Public Function FindConstraint(ByRef ConstraintName As String, Optional ByRef ConstraintIndex As Integer = 0) As Boolean
        'renamed from GetConstraintIndexForJunction
        If EXE_Mode Then On Error Resume Next

        Dim i As Integer

        ' Searches slots 1 through mvarNumConstraints in order, and the first exact match wins. If
        ' there is no match it returns False and leaves the caller's ConstraintIndex unchanged.
        ' When the optional argument is omitted, that value is 0.
        FindConstraint = False
        With Me
            For i = 1 To mvarNumConstraints
                If mvarConstraintName(i) = ConstraintName Then
                    FindConstraint = True
                    ConstraintIndex = i
                    Exit For
                End If
            Next i
        End With
    End Function
    Public Function RemoveConstraint(ByRef ConstraintName As String, ByRef ConstraintIndex As Integer) As Boolean
        If EXE_Mode Then On Error Resume Next

        Dim i As Integer

        With Me
            ' Expects ConstraintIndex to be a valid 1-based slot, such as the one FindConstraint
            ' returns. Example: with 3 names and index 1, slot 1 takes slot 2 and slot 2 takes
            ' slot 3. The loop then leaves i at 3, so slot 3 is blanked and the count drops to 2.
            If ConstraintIndex < .mvarNumConstraints Then
                For i = ConstraintIndex To .mvarNumConstraints - 1
                    .mvarConstraintName(i) = .mvarConstraintName(i + 1)
                Next i
            End If
            .mvarConstraintName(i) = ""
            .mvarNumConstraints -= 1
            ' Shrinks the array so its upper bound equals the new count. Slot 0 is never used by
            ' the 1-based lookups.
            ReDim Preserve .mvarConstraintName(.mvarNumConstraints)
        End With

    End Function
    ''' <summary>
    ''' Only the All and GSC value types are acted on, and GSCParameter selects which single field
    ''' moves. Without ResetFlag, the current user value is saved before it is overwritten with the
    ''' solver value, so the save must come first. A later call with ResetFlag restores only that
    ''' last saved value, because each non-reset call replaces it.
    ''' </summary>
    Public Sub TransferSolverValuesToUser(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ResetFlag As Boolean = False)
        If solverValueType = solverValueTypeEnum.solverValueTypeAll Or solverValueType = solverValueTypeEnum.solverValueTypeGSC Then
            Select Case GSCParameter
                Case gscElementEnum.gscElementLoss
                    If Not ResetFlag Then
                        ' Assigning LossValueUser also resets mvarSolverLossValue through its
                        ' setter. The solver value and the user value therefore end up equal after
                        ' the copy.
                        mvarStoredLossValueUser = LossValueUser
                        LossValueUser = GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, GSCParameter)
                    Else
                        LossValueUser = mvarStoredLossValueUser
                    End If
                Case gscElementEnum.gscElementRestrictedArea
                    If Not ResetFlag Then
                        ' Setting RestrictedArea also recomputes RestrictedAreaSqFt when its units
                        ' are valid.
                        mvarStoredRestrictedArea = RestrictedArea
                        RestrictedArea = GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, GSCParameter)
                    Else
                        RestrictedArea = mvarStoredRestrictedArea
                    End If
                Case gscElementEnum.gscElementPctOpen
                    If Not ResetFlag Then
                        mvarStoredPctOpen = PctOpen
                        PctOpen = GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, GSCParameter)
                        PctOpen = GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, GSCParameter)
                    Else
                        PctOpen = mvarStoredPctOpen
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Only GSC parameters are handled, and only when the type is All or GSC. Loss is stored
    ''' directly, without unit conversion. Restricted area is handed to the parent junction's solver
    ''' CdA, so that value lives on the junction rather than on the valve. Percent open goes through
    ''' OpenPctSolver. For example, setting the loss to 3.5 here makes GetSolverValueInUserUnits
    ''' return 3.5 for gscElementLoss.
    ''' </summary>
    Public Sub TransferXTSAndGSCValuesToSolver(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ValueToSet As Single = 0.0!)

        If solverValueType = solverValueTypeEnum.solverValueTypeAll Or solverValueType = solverValueTypeEnum.solverValueTypeGSC Then
            Select Case GSCParameter
                Case gscElementEnum.gscElementLoss
                    mvarSolverLossValue = ValueToSet
                Case gscElementEnum.gscElementRestrictedArea
                    JctObj(ParentJctIndex).CdASolverSet(ValueToSet)
                Case gscElementEnum.gscElementPctOpen
                    OpenPctSolver = ValueToSet
            End Select
        End If
    End Sub
    Public Function GetSolverValueInUserUnits(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ReturnUnits As String = "", Optional ByRef SolverValue As Single = 0.0!) As Single
        ' ReturnUnits is cleared first, so any type or parameter that no branch handles returns 0
        ' with empty units. An XTS request also returns that when TransientExists is False.
        ReturnUnits = ""
        Select Case solverValueType
            Case solverValueTypeEnum.solverValueTypeXTS
                If TransientExists Then
                    SolverValue = mvarSolverLossValue
                    GetSolverValueInUserUnits = SolverValue
                    ReturnUnits = "None"
                End If
            Case solverValueTypeEnum.solverValueTypeGSC
                Select Case GSCParameter
                    Case gscElementEnum.gscElementLoss
                        SolverValue = mvarSolverLossValue
                        GetSolverValueInUserUnits = SolverValue
                        ReturnUnits = "None"
                    Case gscElementEnum.gscElementRestrictedArea
                        ' The junction's solver CdA is taken as square feet and scaled by
                        ' Convert_From_Feet_Squared. If that factor were 144, a solver value of
                        ' 0.5 would return 72. When the units are not valid, the function returns
                        ' 0, but SolverValue still holds the raw value and ReturnUnits is still
                        ' set.
                        SolverValue = JctObj(ParentJctIndex).CdASolver(False)
                        If UnitsExist(RestrictedAreaUnits) Then
                            GetSolverValueInUserUnits = SolverValue * Convert_From_Feet_Squared(RestrictedAreaUnits)
                        End If
                        ReturnUnits = RestrictedAreaUnits
                    Case gscElementEnum.gscElementPctOpen
                        ' Percent open is returned as the raw solver value, with no conversion,
                        ' and only the display unit label is looked up.
                        SolverValue = mvarOpenPctSolver
                        GetSolverValueInUserUnits = SolverValue
                        ReturnUnits = GetCustomDisplayUnit(22, "Percent")
                End Select
        End Select
    End Function
    Public Sub SetupInitialSolverData(ByRef SolverType As analysisTypeEnum)
        Dim PipeIndex As Integer
        Dim VarIndex As Integer
        Dim ignore1 As Single
        Dim EquivLengthTemp As Single

        ' The steady baselines and the Last* values are set up only for the two transient analysis
        ' types. Steady analyses skip straight to the density and loss setup below.
        If SolverType = analysisTypeEnum.analysisTypeTransientXTS Or SolverType = analysisTypeEnum.analysisTypeTransientWH Then

            ' A TransientSpecialCondition of 1 or more turns the transient off. Otherwise the
            ' transient exists only if Y group 1 or Y group 2 of transient data set 0 varies.
            ' OrElse skips the second check once the first is True.
            If TransientSpecialCondition >= 1 Then
                TransientExists = False
            Else
                TransientExists = mvarTransientData(0).YDataVaries(1) OrElse mvarTransientData(0).YDataVaries(2)
            End If
            PipeIndex = GlobalDeclarations.JctObj(ParentJctIndex).PipeIndex(1)
            ' Squared ratio of the first connected pipe's solver area to the valve's base area,
            ' which requires BaseAreaSqFt to be positive. Example: a pipe area of 0.2 and a base
            ' area of 0.1 give (2)^2 = 4, so a user K of 2 becomes SteadyK 8.
            LossAreaMultiplier = (PipeObj(PipeIndex).Area(diaChangeEnum.diaSolver) / BaseAreaSqFt) ^ 2
            ' With no junction special condition, Cv and Kv inputs are converted to fill both
            ' baselines and XT is copied. Other loss types get an area-scaled K, plus a CdA in
            ' square feet when a positive restricted area is given. With a special condition, Cv
            ' and Kv are 0 and K is set to -1.
            If (GlobalDeclarations.JctObj(ParentJctIndex).SpecialCondition = JctSpecialConditionEnum.JctSpecialConditionNone) Then
                If LossType = valveLossTypeEnum.valveLossTypeCv Then
                    SteadyCv = mvarUserLossValue
                    SteadyKv = Cv_To_Kv(SteadyCv)
                    SteadyXt = mvarXTUser
                ElseIf LossType = valveLossTypeEnum.valveLossTypeKv Then
                    SteadyCv = Kv_To_Cv(mvarUserLossValue)
                    SteadyKv = mvarUserLossValue
                    SteadyXt = mvarXTUser
                Else
                    SteadyK = mvarUserLossValue * LossAreaMultiplier
                    If mvarRestrictedArea > 0.0! Then SteadyCdA = Convert_To_Feet_Squared(mvarRestrictedAreaUnits) * mvarRestrictedArea
                End If
            Else
                SteadyCv = 0.0!
                SteadyKv = 0.0!
                SteadyK = -1.0!
            End If
            ' The Last* values start equal to the steady baselines, so they hold steady-state
            ' values before transient stepping changes them.
            LastCv = SteadyCv
            LastKv = SteadyKv
            LastXt = SteadyXt
            LastCdA = SteadyCdA
            StartIndex = 0
        End If

        ' 02/10/2023 EN-914
        If ParentJctIndex > 0 Then
            ' Sets the junction's curve reference density on the same lbm/ft3 basis that the
            ' UserSpecified branch converts to. No correction, or user units that are not valid,
            ' give -1.
            With JctObj(ParentJctIndex)
                Select Case RefDensityType
                    Case Is = refdensityEnum.NoCorrection
                        .CurveRefDensitySolver = -1.0!
                    Case Is = refdensityEnum.WaterAtSTP
                        .CurveRefDensitySolver = 62.375!
                    Case Is = refdensityEnum.UserSpecified
                        If UnitsExist(Me.RefDensityUserUnits) Then
                            .CurveRefDensitySolver = RefDensityUserValue * Convert_To_lbm_ft3(Me.RefDensityUserUnits)
                        Else
                            .CurveRefDensitySolver = -1.0!
                        End If
                End Select
            End With
        End If

        'Modnote: shouldn't need loss value or xt reference for hw analysis
        If JctObj(ParentJctIndex).SpecialCondition = normalJctSpecialConditionEnum.OpenValve Then
            ' A junction already flagged as an open valve gets zero solver loss whatever loss
            ' value the user entered.
            SetSolverLossValue(0.0#)
        ElseIf (LossValueUser <= 0.0! AndAlso (LossType = valveLossTypeEnum.valveLossTypeCv Or LossType = valveLossTypeEnum.valveLossTypeKv)) Then
            ' A Cv or Kv of zero or less is treated as an open valve. The solver loss becomes 0
            ' and only the junction's solver-side special condition is changed, not the user's
            ' one.
            SetSolverLossValue(0.0#)
            JctObj(ParentJctIndex).SpecialConditionSolver = normalJctSpecialConditionEnum.OpenValve
        Else
            ' SetSolverLossValue assigns only for Cv, Kv and user-sourced curve fits. For other
            ' loss types the solver loss keeps whatever the LossValueUser setter last stored.
            SetSolverLossValue(LossValueUser)
        End If

        If LossType = valveLossTypeEnum.valveLossTypeEquivLength Then
            'MODNOTE:  Equivalent length may be vanishing from the model
            Dim UpstreamPipeIndex As Integer = JctObj(ParentJctIndex).GetUpstreamPipeIndex(False)
            ' For CalculateFromPipeData, the solver length is the second user loss value converted
            ' to feet. Every other type gets its length from EquivLengthLossTypeValues_Valves, fed
            ' the upstream pipe's reduced solver ID in inches (feet times 12). That pipe's own
            ' roughness is passed only for the ADIP roughness type, and the first output is
            ' discarded.
            If EquivLengthLossType = equivLengthLossTypeValveEnum.equivLengthLossTypeValveCalculateFromPipeData Then
                EquivLengthSolver = mvarUserLossValue2 * Convert_To_Feet(EquivLengthUnits)
            Else
                If GlobalDeclarations.PipeObj(UpstreamPipeIndex).RoughnessType = roughnessTypeEnum.roughnessTypeADIP Then
                    Junction_Mod.EquivLengthLossTypeValues_Valves(EquivLengthLossType, GlobalDeclarations.PipeObj(UpstreamPipeIndex).IDFeet(diaChangeEnum.diaSolverReduced) * 12, ignore1, EquivLengthTemp, PipeObj(UpstreamPipeIndex).Roughness)
                Else
                    Junction_Mod.EquivLengthLossTypeValues_Valves(EquivLengthLossType, GlobalDeclarations.PipeObj(UpstreamPipeIndex).IDFeet(diaChangeEnum.diaSolverReduced) * 12, ignore1, EquivLengthTemp, 120)
                End If
                EquivLengthSolver = EquivLengthTemp
            End If
        End If


        ' Seeds the solver percent open from the user value before any GSC transfer can change it.
        mvarOpenPctSolver = PctOpen
        'Cd-A Solver value set with UpdateLossFactor
        If ParentJctIndex > 0 And FORMMDI.gscAccess = gscAccessEnum.gscAccessUse Then
            ' For a Cv/Kv table valve whose loss is a GSC variable, a solver bound is scaled by
            ' 100 in place when its user bound exceeds the special output flag value. For example,
            ' 0.5 becomes 50. Since the scaling is applied to the stored bound, this step expects
            ' the bounds to be fresh each time setup runs.
            If JctObj(ParentJctIndex).IsGSCVariableTypeUsed(gscElementEnum.gscElementLoss) And (LossType = valveLossTypeEnum.valveLossTypeCv Or LossType = valveLossTypeEnum.valveLossTypeKv) And CvKvFromTable = 1 Then
                VarIndex = GSCManager.GetVarIndexForJunction((JctObj(ParentJctIndex).Number), gscElementEnum.gscElementLoss)
                With GSCManager.VariableObj(VarIndex)
                    'MODNOTE 2 limits need to be corrected if the valve control variable is not the Cv, Kv etc.  Here, potential inconsistency, as the limits may not represent variable being used.
                    If .BoundLower > GetSpecialOutputFlags(0, False) Then .BoundLowerSolver = .BoundLowerSolver * 100.0!
                    If .BoundUpper > GetSpecialOutputFlags(0, False) Then .BoundUpperSolver = .BoundUpperSolver * 100.0!
                End With
            End If
            If JctObj(ParentJctIndex).IsGSCVariableTypeUsed(gscElementEnum.gscElementPctOpen) And (LossType = valveLossTypeEnum.valveLossTypeCv Or LossType = valveLossTypeEnum.valveLossTypeKv) And CvKvFromTable = 1 Then
                VarIndex = GSCManager.GetVarIndexForJunction(JctObj(ParentJctIndex).Number, gscElementEnum.gscElementPctOpen)
                With GSCManager.VariableObj(VarIndex)
                    'MODNOTE 2 limits need to be corrected if the valve control variable is not the Cv, Kv etc.  Here, potential inconsistency, as the limits may not represent variable being used.
                    If .BoundLower > GetSpecialOutputFlags(0, False) Then
                    End If
                    If .BoundUpper > GetSpecialOutputFlags(0, False) Then
                    End If
                End With
            End If
        End If
    End Sub
    Public Sub SetupTransientData(Optional ByRef ClearMessagesFlag As Boolean = True)
    End Sub
    ''' <summary>
    ''' Equivalent-length and system-head loss types, and curve fits from a non-user source, leave
    ''' mvarSolverLossValue untouched.
    ''' </summary>
    Public Sub SetSolverLossValue(ByRef NewValue As Double)
        Select Case LossType
            Case valveLossTypeEnum.valveLossTypeCv   're EN-798:  For automated sizing this should go the same way as Kv
                mvarSolverLossValue = NewValue
            Case valveLossTypeEnum.valveLossTypeKv
                mvarSolverLossValue = NewValue
            Case valveLossTypeEnum.valveLossTypeEquivLength
            Case valveLossTypeEnum.valveLossTypeCvCurveFit
                If ValveSource = valveSourceEnum.valveSourceUser Then
                    mvarSolverLossValue = NewValue
                End If
            Case valveLossTypeEnum.valveLossTypeSystemHead    're EN-638 this might not be used
        End Select
    End Sub

    ''' <summary>
    ''' With TerminateObject set, the slot is left holding Nothing and must be reassigned through
    ''' TransientData before it is used again. Otherwise the data set is emptied, resized to
    ''' NumYGroups, and given the preferred X units, and Y groups 1 through NumYGroups are set to
    ''' "None".
    ''' </summary>
    Public Sub ClearAllTransientData(ByRef Index As Integer, Optional ByRef TerminateObject As Boolean = False, Optional ByVal NumYGroups As Integer = 1)
        If TerminateObject Then
            mvarTransientData(Index) = Nothing
        Else
            With mvarTransientData(Index)
                .ClearAllXYData()
                .ResetNumYGroups(NumYGroups)
                .XUnits = ParameterData.PreferredUnits(24)
                For i As Integer = 1 To NumYGroups
                    .YUnits(i) = "None"
                Next i
            End With
        End If
    End Sub
    ''' <summary>
    ''' Appends one (Time, Trans) point to Y group 1 of the chosen data set and discards the return
    ''' code. In EXE_Mode, any error here is suppressed by On Error Resume Next, so a failed add is
    ''' silent.
    ''' </summary>
    Public Sub AddTransientData(ByRef Index As Integer, ByRef Time As Single, ByRef Trans As Single)

        If EXE_Mode Then On Error Resume Next

        Dim retVal As Integer
        With mvarTransientData(Index)
            retVal = .AddXYData(Time, Trans, 1, -2, False)
        End With
    End Sub
    ''' <summary>
    ''' As the default property, it lets callers write valve(i) for the transient data set at index
    ''' i.
    ''' </summary>
    Default Public Property TransientData(ByVal Index As Integer) As RawDataSet
        Get
            TransientData = mvarTransientData(Index)
        End Get
        Set(ByVal Value As RawDataSet)
            mvarTransientData(Index) = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter stores the new set first, so that SetLossMultDiamUnitFactor recalculates from it.
    ''' </summary>
    Public Property LossMultipliers() As RawDataSet
        Get
            LossMultipliers = mvarLossMultipliers
        End Get
        Set(ByVal Value As RawDataSet)
            mvarLossMultipliers = Value
            SetLossMultDiamUnitFactor()
        End Set
    End Property
    Public Property BaseAreaSqFt() As Single
        Get
            BaseAreaSqFt = mvarBaseAreaSqFt
        End Get
        Set(ByVal Value As Single)
            ' An unchanged value exits early and skips the loss-factor update. A new value
            ' triggers UpdateLossFactor on the input diameter basis. SetupInitialSolverData
            ' divides by this value.
            If mvarBaseAreaSqFt = Value Then Exit Property

            mvarBaseAreaSqFt = Value
            UpdateLossFactor(diaChangeEnum.diaInput)
        End Set
    End Property
    Public Property BaseAreaType() As Integer
        Get
            BaseAreaType = mvarBaseAreaType
        End Get
        Set(ByVal Value As Integer)
            ' Each of the type, value and units setters calls CalcBaseArea after storing, so the
            ' three can be set in any order and the last call leaves a consistent base area.
            mvarBaseAreaType = Value
            CalcBaseArea()
        End Set
    End Property
    Public Property BaseAreaValue() As Single
        Get
            BaseAreaValue = mvarBaseAreaValue
        End Get
        Set(ByVal Value As Single)
            mvarBaseAreaValue = Value
            CalcBaseArea()
        End Set
    End Property
    Public Property BaseAreaUnits() As String
        Get
            BaseAreaUnits = mvarBaseAreaUnits
        End Get
        Set(ByVal Value As String)
            mvarBaseAreaUnits = Value
            CalcBaseArea()
        End Set
    End Property

    Public Property OptimizeFlag() As Integer
        Get
            OptimizeFlag = mvarOptimizeFlag
        End Get
        Set(ByVal Value As Integer)

            If EXE_Mode Then On Error Resume Next

            mvarOptimizeFlag = Value
        End Set
    End Property

    Public ReadOnly Property NumConstraints() As Integer
        Get
            NumConstraints = mvarNumConstraints
        End Get
    End Property

    Public ReadOnly Property ConstraintName(ByVal Index As Integer) As String
        Get

            If EXE_Mode Then On Error Resume Next

            ' Valid indexes are 1 through NumConstraints. Anything else, including 0, returns an
            ' empty string.
            If Index <= 0 Or Index > mvarNumConstraints Then
                ConstraintName = ""
            Else
                ConstraintName = mvarConstraintName(Index)
            End If
        End Get
    End Property

    Public ReadOnly Property NumMDParams() As Integer
        Get
            NumMDParams = mvarNumMDParameters
        End Get
    End Property
    Public ReadOnly Property MDParam(ByVal Index As Integer) As Integer
        Get

            If EXE_Mode Then On Error Resume Next

            ' Indexes are 1-based, and an index outside 1 through NumMDParams returns the default
            ' 0.
            If Index > 0 And Index <= mvarNumMDParameters Then
                MDParam = mvarMDParameters(Index)
            End If
        End Get
    End Property
    Public Property CurveFitConstant(ByVal Index As Integer) As Single
        Get

            If EXE_Mode Then On Error Resume Next

            ' This array is 0-based, with valid indexes 0 through NumCurveFitConsts - 1. An
            ' out-of-range get returns 0 and an out-of-range set is ignored.
            If Index >= 0 And Index < Me.NumCurveFitConsts Then
                CurveFitConstant = mvarCurveFitConstant(Index)
            End If
        End Get
        Set(ByVal Value As Single)

            If EXE_Mode Then On Error Resume Next

            If Index >= 0 And Index < Me.NumCurveFitConsts Then
                mvarCurveFitConstant(Index) = Value
            End If
        End Set
    End Property
    Public Property ExitType() As Integer
        'indexes into [valve exit geometery] component table
        Get
            ExitType = mvarExitType
        End Get
        Set(ByVal Value As Integer)
            mvarExitType = Value
        End Set
    End Property
    Public Property TransientSpecialCondition() As Integer
        Get
            TransientSpecialCondition = mvarTransientSpecialCondition
        End Get
        Set(ByVal Value As Integer)
            mvarTransientSpecialCondition = Value
            ' The value is mirrored onto the parent junction when one exists.
            ' SetupInitialSolverData treats 1 or more as "no transient".
            If ParentJctIndex > 0 Then JctObj(ParentJctIndex).TransientSpecialCondition = mvarTransientSpecialCondition
        End Set
    End Property


    ''' <summary>
    ''' Uses the same first-match search as FindConstraint, but returns 0 instead of False when the
    ''' name is absent.
    ''' </summary>
    Public ReadOnly Property GetConstraintIndexForJunction(ByVal ConstraintName As String) As Integer
        Get
            Dim i As Integer

            If EXE_Mode Then On Error Resume Next

            GetConstraintIndexForJunction = 0
            With Me
                For i = 1 To mvarNumConstraints
                    If mvarConstraintName(i) = ConstraintName Then
                        GetConstraintIndexForJunction = i
                        Exit For
                    End If
                Next i
            End With

        End Get
    End Property

    ''' <summary>
    ''' The event accessors from here down read and write their arrays directly, with no range
    ''' check, so an index outside an array's bounds raises an index exception.
    ''' </summary>
    Public Property EventParameter(ByVal Index As Integer) As Integer
        Get
            EventParameter = mvarEventParameter(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventParameter(Index) = Value
        End Set
    End Property
    Public Property EventFirstLocation(ByVal Index As Integer) As Integer
        Get
            EventFirstLocation = mvarEventFirstLocation(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventFirstLocation(Index) = Value
        End Set
    End Property
    Public Property EventFirstObject(ByVal Index As Integer) As Integer
        Get
            EventFirstObject = mvarEventFirstObject(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventFirstObject(Index) = Value
        End Set
    End Property
    Public Property EventFirstObjectIndex(ByVal Index As Integer) As Integer
        Get
            EventFirstObjectIndex = mvarEventFirstObjectIndex(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventFirstObjectIndex(Index) = Value
        End Set
    End Property
    Public Property EventOperator(ByVal Index As Integer) As Integer
        Get
            EventOperator = mvarEventOperator(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventOperator(Index) = Value
        End Set
    End Property
    Public Property EventSecondLocation(ByVal Index As Integer) As Integer
        Get
            EventSecondLocation = mvarEventSecondLocation(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventSecondLocation(Index) = Value
        End Set
    End Property
    Public Property EventSecondObject(ByVal Index As Integer) As Integer
        Get
            EventSecondObject = mvarEventSecondObject(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventSecondObject(Index) = Value
        End Set
    End Property
    Public Property EventSecondObjectIndex(ByVal Index As Integer) As Integer
        Get
            EventSecondObjectIndex = mvarEventSecondObjectIndex(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventSecondObjectIndex(Index) = Value
        End Set
    End Property
    Public Property EventValue(ByVal Index As Integer) As Single
        Get
            EventValue = mvarEventValue(Index)
        End Get
        Set(ByVal Value As Single)
            mvarEventValue(Index) = Value
        End Set
    End Property
    Public Property EventValueUnits(ByVal Index As Integer) As String
        Get
            EventValueUnits = mvarEventValueUnits(Index)
        End Get
        Set(ByVal Value As String)
            mvarEventValueUnits(Index) = Value
        End Set
    End Property
    Public Property RepeatTransient(ByVal Index As Integer) As Boolean
        Get
            RepeatTransient = mvarRepeatTransient(Index)
        End Get
        Set(ByVal Value As Boolean)
            mvarRepeatTransient(Index) = Value
        End Set
    End Property
    Public Property OpenPctInfo() As RawDataSet
        Get
            OpenPctInfo = mvarOpenPctInfo
        End Get
        Set(ByVal Value As RawDataSet)
            mvarOpenPctInfo = Value
        End Set
    End Property

    Public ReadOnly Property LossValue(Optional ByVal diaChangeType As diaChangeEnum = diaChangeEnum.diaInput) As Single
        Get
            ' Both input bases return the user value and both solver bases return the solver
            ' value. Any other diaChangeType returns 0. LossValue2 and LossValue3 follow the same
            ' rule.
            Select Case diaChangeType
                Case Is = diaChangeEnum.diaInput, diaChangeEnum.diaInputReduced
                    LossValue = mvarUserLossValue
                Case Is = diaChangeEnum.diaSolver, diaChangeEnum.diaSolverReduced
                    LossValue = mvarSolverLossValue
            End Select
        End Get
    End Property
    Public ReadOnly Property LossValue2(Optional ByVal diaChangeType As diaChangeEnum = diaChangeEnum.diaInput) As Single
        Get
            Select Case diaChangeType
                Case Is = diaChangeEnum.diaInput, diaChangeEnum.diaInputReduced
                    LossValue2 = mvarUserLossValue2
                Case Is = diaChangeEnum.diaSolver, diaChangeEnum.diaSolverReduced
                    LossValue2 = mvarSolverLossValue2
            End Select
        End Get
    End Property
    Public ReadOnly Property LossValue3(Optional ByVal diaChangeType As diaChangeEnum = diaChangeEnum.diaInput) As Single
        Get
            Select Case diaChangeType
                Case Is = diaChangeEnum.diaInput, diaChangeEnum.diaInputReduced
                    LossValue3 = mvarUserLossValue3
                Case Is = diaChangeEnum.diaSolver, diaChangeEnum.diaSolverReduced
                    LossValue3 = mvarSolverLossValue3
            End Select
        End Get
    End Property
    Public Property LossType() As Integer
        Get
            LossType = mvarLossType
        End Get
        Set(ByVal Value As Integer)
            mvarLossType = Value
        End Set
    End Property
    Public Property LossValueUser() As Single
        Get
            LossValueUser = mvarUserLossValue
        End Get
        Set(ByVal Value As Single)
            ' Writing the user value also overwrites the solver value, which discards any value
            ' that TransferXTSAndGSCValuesToSolver stored earlier.
            mvarUserLossValue = Value
            mvarSolverLossValue = mvarUserLossValue
        End Set
    End Property
    Public Property LossValueUser2() As Single
        Get
            LossValueUser2 = mvarUserLossValue2
        End Get
        Set(ByVal Value As Single)
            ' As with LossValueUser, the solver copy is overwritten so that both start equal.
            mvarUserLossValue2 = Value
            mvarSolverLossValue2 = mvarUserLossValue2
        End Set
    End Property
    Public Property LossValueUser3() As Single
        Get
            LossValueUser3 = mvarUserLossValue3
        End Get
        Set(ByVal Value As Single)
            mvarUserLossValue3 = Value
            mvarSolverLossValue3 = mvarUserLossValue3
        End Set
    End Property
    Public Property CharRangeability() As Single
        Get
            CharRangeability = mvarCharRangeability
        End Get
        Set(ByVal Value As Single)
            mvarCharRangeability = Value
        End Set
    End Property
    Public ReadOnly Property LossMultiplierValue() As Single
        'MODNOMDI No multiplier unless automated sizing is used
        Get
            ' The result is 1 unless automated sizing is in use and a positive multiplier is
            ' stored. For example, a stored 0 or -2 still gives 1.
            If IsAutomatedSizingUsedAny() Then
                If mvarLossMultiplierValue > 0.0! Then
                    LossMultiplierValue = mvarLossMultiplierValue
                Else
                    LossMultiplierValue = 1.0!
                End If
            Else
                LossMultiplierValue = 1.0!
            End If
        End Get
    End Property
    Public Property RestrictedArea() As Single
        Get
            RestrictedArea = mvarRestrictedArea
        End Get
        Set(ByVal Value As Single)
            mvarRestrictedArea = Value
            ' RestrictedAreaSqFt is recomputed only when the units are valid, and otherwise keeps
            ' its old value. The units setter does the same, so area and units can be set in
            ' either order.
            If UnitsExist(mvarRestrictedAreaUnits) Then
                RestrictedAreaSqFt = mvarRestrictedArea * Convert_To_Feet_Squared(mvarRestrictedAreaUnits)
            End If
        End Set
    End Property

    Public Property RestrictedAreaUnits() As String
        Get
            RestrictedAreaUnits = mvarRestrictedAreaUnits
        End Get
        Set(ByVal Value As String)
            mvarRestrictedAreaUnits = Value
            If UnitsExist(mvarRestrictedAreaUnits) Then
                RestrictedAreaSqFt = mvarRestrictedArea * Convert_To_Feet_Squared(mvarRestrictedAreaUnits)
            End If
        End Set
    End Property

    Public Property ID() As Single
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Single)
            mvarID = Value
            ' When the units are valid, IDSolver is the ID in feet and the loss factor is
            ' refreshed. Otherwise IDSolver is 0 and the loss factor is not updated.
            If UnitsExist(IDUnits) Then
                IDSolver = mvarID * Convert_To_Feet(IDUnits)
                UpdateLossFactor(diaChangeEnum.diaInput)
            Else
                IDSolver = 0.0!
            End If
        End Set
    End Property

    Public Property IDUnits() As String
        Get
            IDUnits = mvarIDUnits
        End Get
        Set(ByVal Value As String)
            mvarIDUnits = Value
            ' Mirrors the ID setter, so that setting the ID and its units in either order ends
            ' with the same IDSolver.
            If UnitsExist(mvarIDUnits) Then
                IDSolver = mvarID * Convert_To_Feet(IDUnits)
                UpdateLossFactor(diaChangeEnum.diaInput)
            Else
                IDSolver = 0.0!
            End If
        End Set
    End Property
End Class
