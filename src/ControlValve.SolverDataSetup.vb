' Builds a control valve's solver-side values from its user inputs and converts solver values back
' to the user's units. Setup runs first: the control setpoint is converted per valve type and the
' fully open Cv is derived, then the transient state, the parent junction flow and the failure
' actions are set from the parent junction's ModelStatus. Before a steady-to-transient run, the
' transient table is checked against the steady inputs and the problems found are collected into
' one message. During a run, external values are written into the solver setpoints as given. Those
' setpoints are read back in ControlUnits, while the user's ControlValue is saved beforehand and
' restored afterwards.
Option Strict Off
Option Explicit On

Partial Friend Class ControlValve

    ''' <summary>
    ''' Fills the solver copies of the setpoint, FullyOpenCV and the failure fields from the user
    ''' inputs, and clears the valve failure flags. It finishes by calling UpdateLossFactor, so that
    ''' call sees the values set here.
    ''' </summary>
    Public Sub SetupInitialSolverData(ByRef SolverType As analysisTypeEnum)
        Dim Density As Single
        Dim loc_PAmbientat As Single
        Dim PipeIndex As Integer

        ' Each valve type writes either a pressure setpoint or a flow setpoint. A type not listed
        ' here leaves both untouched and only runs the Cv and transient steps below.
        Select Case ValveType
            Case VALVE_TYPE_PC
                Select Case ControlType
                    Case CONTROL_TYPE_PRESSURE_DROP
                        'This ensures that the pressure drop values are always negative
                        loc_PAmbientat = GetPAmbientAt(PressureAmbientLocationEnum.UseElevation, 0, 0, JctObj(ParentJctIndex).JctElevation(JUNC_SIDE_OUTLET), 0)
                        ' Converts ControlValue out of ControlUnits, passing the ambient pressure
                        ' at the outlet-side elevation of the parent junction.
                        ' GetSolverValueInUserUnits uses the same outlet elevation for the reverse
                        ' conversion.
                        PressureControlSteady = ConvertPressure(ControlValue, ControlUnits, "", loc_PAmbientat)
                End Select

                ' Copied even when ControlType is not a pressure drop. In that case the solver
                ' gets whatever PressureControlSteady already held.
                PressureControlSolver = PressureControlSteady

            Case VALVE_TYPE_PO
                Select Case ControlType
                    Case CONTROL_TYPE_PRESSURE_DROP
                        'This ensures that the pressure drop values are always negative
                        loc_PAmbientat = GetPAmbientAt(PressureAmbientLocationEnum.UseElevation, 0, 0, JctObj(ParentJctIndex).JctElevation(JUNC_SIDE_INLET), 0)
                        ' Same conversion as the PC branch, but the ambient pressure is taken at
                        ' the inlet-side elevation, which matches the PO reverse conversion.
                        PressureControlSteady = ConvertPressure(ControlValue, ControlUnits, "", loc_PAmbientat)
                End Select

                PressureControlSolver = PressureControlSteady

            ' Flow setpoint branch. The volumetric case stores a mass-type steady value (volume
            ' rate times density) and also keeps the raw volumetric rate for the solver.
            Case 2
                Select Case ControlType
                    Case CONTROL_TYPE_VOLFLOW
                        Density = getDensity(0)
                        ' If the density is not positive or the units are unknown,
                        ' FlowControlSteady keeps its previous value. For example, ControlValue 2
                        ' with a Convert_To_CFS factor of 0.5 and density 60 gives 2 × 0.5 × 60 =
                        ' 60.
                        If Density > 0 And UnitsExist(ControlUnits) = True Then
                            FlowControlSteady = ControlValue * Convert_To_CFS(ControlUnits) * Density
                        End If
                        ' Set unconditionally, even when the density check above fails, so the
                        ' volumetric solver value always follows ControlValue.
                        mvarFlowControlVolFlowSolver = ControlValue * Convert_To_CFS(ControlUnits)

                        'Mass flow units
                    Case CONTROL_TYPE_MASSFLOW
                        FlowControlSteady = ControlValue * Units_Mod.Convert_To_lbm_s(ControlUnits, -1, ParentJctIndex)
                End Select
                ' A closed parent junction overrides the converted setpoint with zero flow before
                ' it is copied to the solver.
                If JctObj(ParentJctIndex).SpecialConditionSolver = JunctionCommon.SpecialConditionEnum.isClosed Then
                    FlowControlSteady = 0
                End If
                FlowControlSolver = FlowControlSteady

            Case VALVE_TYPE_PCV
                Select Case ControlType
                    Case CONTROL_TYPE_PRESSURE_DROP
                        ' The PCV pressure drop is converted to psid with no ambient pressure
                        ' (-1). GetSolverValueInUserUnits reverses this with a plain
                        ' Convert_From_psid factor.
                        PressureControlSteady = ConvertPressure(ControlValue, ControlUnits, "psid", -1)
                End Select
                PressureControlSolver = PressureControlSteady
        End Select

        'Get the Cv from the Loss Factor and pipe properties (return -1 if the loss factor is 0)
        Select Case LossType
            Case 0
                ' With CvKvFromTable = 0 the user's FullOpenLoss is taken directly. Otherwise the
                ' table in OpenPctInfo is interpolated at 100.
                If CvKvFromTable = 0 Then
                    FullyOpenCV = FullOpenLoss
                Else
                    FullyOpenCV = OpenPctInfo.GetInterpolatedValue(100, 1, True, False, 0)
                End If
            Case 7
                If CvKvFromTable = 0 Then
                    'Convert from Kv
                    FullyOpenCV = Kv_To_Cv(FullOpenLoss)
                Else
                    ' LossType 7 values are treated as Kv and converted to Cv, whether they come
                    ' from the input or from the table.
                    FullyOpenCV = Kv_To_Cv(OpenPctInfo.GetInterpolatedValue(100, 1, True, False, 0))
                End If
            Case 1 'Arrow
                PipeIndex = JctObj(ParentJctIndex).PipeIndex(JUNC_SIDE_INLET)

                'When we create a new design point, this routine is called with FullOpenLoss equal to 0.
                'GetKFromCv( calls JctDesignPointInitial that calls InitializePipeDesignPoint that calls this routine before
                'FlowElevN is filled in.  In fact, FullOpenLoss isn't set to the "correct" system flow until the end of
                'WhatIfUdate.  Hence the following test for FullOpenLoss = 0.
                If FullOpenLoss = 0 Then
                    ' -1 marks "no Cv available". It skips the design factor adjustment below.
                    FullyOpenCV = -1
                Else
                    ' Only reached when FullOpenLoss is non-zero, which avoids the case described
                    ' in the note above.
                    FullyOpenCV = Cv_From_K_Arrow(ParentJctIndex, -1, True, -1)
                End If
            ' Any other loss type has no Cv, so it gets the -1 marker.
            Case Else
                FullyOpenCV = -1
        End Select

        'If the Cv is positive, adjust it for the design factor
        If FullyOpenCV > 0 Then
            ' Divides by the square root of DesignFactor. For example, Cv 100 with DesignFactor 4
            ' becomes 100 / 2 = 50. The -1 marker and zero are left as they are.
            FullyOpenCV = FullyOpenCV / System.Math.Pow(JctObj(ParentJctIndex).DesignFactor, 0.5)
        End If

        'Setup the transient data
        If SolverType = analysisTypeEnum.analysisTypeTransientXTS Then

            ' A special condition of 1 or more suppresses the transient. Otherwise TransientExists
            ' depends on whether column 1 of the first transient table varies.
            If TransientSpecialCondition >= 1 Then
                TransientExists = False
            Else
                TransientExists = mvarTransientData(0).YDataVaries(1)
            End If

            ' Disables the transient when a special condition is set or the first table has no
            ' points. The same rule appears again in SetupTransientData.
            Select Case JctObj(ParentJctIndex).ModelStatus
                Case JunctionCommon.ModelStatusEnum.modelStatusTransientOnly 'Just started
                    If TransientSpecialCondition >= 1 Or (mvarTransientData(0).NumDataPoints = 0) Then
                        TransientState = TRANSIENT_STATE_NOT_SET 'This disables the transient
                    End If
                Case JunctionCommon.ModelStatusEnum.modelStatusSteadyTransient 'Starting from steady state
                    If TransientSpecialCondition >= 1 Or (mvarTransientData(0).NumDataPoints = 0) Then
                        TransientState = 8 'This disables the transient
                    End If
            End Select

            ' Resets the lookup index into the transient table so the next run starts at the first
            ' point.
            StartIndex = 0

        End If

        ' Clears any failure state left over from a previous run.
        ValveFailed = False
        ValveAddedPressure = False
        ValveFailureTime = 0

        ' The sentinel is only written when the parent index is positive.
        If ParentJctIndex > 0 Then
            'Always make this value negative here as a flag to the pipe FrictionFactor function so that it is properly filled in
            JctObj(ParentJctIndex).CurveRefDensitySolver = -1
        End If

        'Setup the solver failure data
        SolverFailureState = 0
        ' The solver failure actions start as the user's choices. SetupTransientData replaces them
        ' for the PC, PO and FCV types.
        FailureActionInletSolver = FailureActionInlet
        FailureActionOutletSolver = FailureActionOutlet

        ' Called last, after the setpoints and FullyOpenCV have been set.
        UpdateLossFactor(diaChangeEnum.diaInputReduced)
    End Sub
    ''' <summary>
    ''' When OverrideUnits are not recognised, the solver override setpoint is cleared to 0.
    ''' Otherwise nothing is changed here.
    ''' </summary>
    Public Sub SetupOverrideData()

        If UnitsExist(OverrideUnits) = False Then
            OverrideControlSolver = 0
            Exit Sub
        End If

    End Sub

    Public Sub SetupTransientData(Optional ByRef ClearMessagesFlag As Boolean = True)

        '************************************************************************
        'This routine sets up the transient data and the steady state data.
        'This routine is called after loading all the data and at the start of
        'each transient run or a period using partial steady state in XTS.
        'This routine is also called when changing from steady to transient solver.
        '************************************************************************

        Dim PipeIndex As Integer
        ' The stagnation pressures are taken from the inlet pipe's OutputPressureStag(2) and the
        ' outlet pipe's OutputPressureStag(1).
        Dim PipePLast As Single
        Dim PipePNext As Single
        Dim PipeStagPressureDeltaSteady As Single

        'This calculates the difference of the stagnation pressure of the control valve's inlet and outlet pipes
        'This is used to calculate the desired flow for special conditions and the enum state
        PipeIndex = JctObj(ParentJctIndex).PipeIndex(JUNC_SIDE_INLET)
        PipePLast = PipeObj(PipeIndex).OutputPressureStag(2)
        PipeIndex = JctObj(ParentJctIndex).PipeIndex(JUNC_SIDE_OUTLET)
        PipePNext = PipeObj(PipeIndex).OutputPressureStag(1)
        PipeStagPressureDeltaSteady = PipePLast - PipePNext

        ' -1 is the default. It becomes 0 only for the transient-only, transient-restart,
        ' steady-only and steady-restart statuses.
        LastCv = -1

        ' The first pass sets TransientState and, for steady statuses, seeds the junction flow.
        ' The second Select below may then override TransientState, so their order matters.
        Select Case JctObj(ParentJctIndex).ModelStatus
            Case JunctionCommon.ModelStatusEnum.modelStatusUndefined
                TransientState = 0
            Case JunctionCommon.ModelStatusEnum.modelStatusTransientOnly, JunctionCommon.ModelStatusEnum.modelStatusTransientRestart
                TransientState = 2
                LastCv = 0
            Case JunctionCommon.ModelStatusEnum.modelStatusSteadyOnly, JunctionCommon.ModelStatusEnum.modelStatusSteadyRestart
                TransientState = 0
                LastCv = 0
                ' For FCV valves, any control type other than volumetric flow seeds FlowJct with
                ' ControlValue converted by Convert_To_lbm_s. Unknown ControlUnits zero FlowJct
                ' for every valve type.
                If UnitsExist(ControlUnits) Then
                    Select Case ValveType
                        Case VALVE_TYPE_FCV
                            Select Case ControlType
                                Case CONTROL_TYPE_VOLFLOW
                                Case Else
                                    JctObj(ParentJctIndex).FlowJct = ControlValue * Convert_To_lbm_s(ControlUnits, -1, ParentJctIndex)
                            End Select
                    End Select
                Else
                    JctObj(ParentJctIndex).FlowJct = 0
                End If
            Case JunctionCommon.ModelStatusEnum.modelStatusSteadyTransient, JunctionCommon.ModelStatusEnum.modelStatusSteadyAddedToTransient
                ' A steady start into a transient begins with the valve acting. It is the same
                ' flow seeding as the steady-only case, but LastCv stays at -1.
                TransientState = VALVE_ACTING
                If UnitsExist(ControlUnits) Then
                    Select Case ValveType
                        Case VALVE_TYPE_FCV
                            Select Case ControlType
                                Case CONTROL_TYPE_VOLFLOW
                                Case Else
                                    JctObj(ParentJctIndex).FlowJct = ControlValue * Convert_To_lbm_s(ControlUnits, -1, ParentJctIndex)
                            End Select
                    End Select
                Else
                    JctObj(ParentJctIndex).FlowJct = 0
                End If
            ' Initial-conditions status changes nothing here, so TransientState keeps its earlier
            ' value.
            Case JunctionCommon.ModelStatusEnum.modelStatusInitialConditions
        End Select

        TransientStartTime = 0

        Select Case JctObj(ParentJctIndex).ModelStatus
            Case JunctionCommon.ModelStatusEnum.modelStatusTransientOnly 'Just started
                ' Same disable rule as in SetupInitialSolverData, applied after the first Select
                ' has set TransientState to 2.
                If TransientSpecialCondition >= 1 Or (mvarTransientData(0).NumDataPoints = 0) Then
                    TransientState = TRANSIENT_STATE_NOT_SET 'This disables the transient
                End If
            Case JunctionCommon.ModelStatusEnum.modelStatusSteadyTransient 'Starting from steady state
                If TransientSpecialCondition >= 1 Or (mvarTransientData(0).NumDataPoints = 0) Then
                    ' When starting from steady state with no usable transient, an open junction
                    ' keeps the valve acting and a fixed junction uses state 8. Any other special
                    ' condition keeps VALVE_ACTING from the first Select.
                    If JctObj(ParentJctIndex).SpecialCondition = JunctionCommon.SpecialConditionEnum.isOpen Then
                        TransientState = VALVE_ACTING
                    ElseIf JctObj(ParentJctIndex).SpecialCondition = JunctionCommon.SpecialConditionEnum.isFixed Then
                        TransientState = 8
                    End If
                End If
        End Select

        'Setup the solver failure data
        Select Case ValveType
            ' PC valves allow leakage only on the outlet side and PO valves only on the inlet
            ' side. FCV valves allow neither. Other types keep the actions copied in
            ' SetupInitialSolverData.
            Case VALVE_TYPE_PC 'Allow downstream leakage
                FailureActionInletSolver = JunctionCommon.FailureActionInletEnum.failureNoLeakage
                FailureActionOutletSolver = JunctionCommon.FailureActionOutletEnum.failureAllowLeakage
            Case VALVE_TYPE_PO
                FailureActionInletSolver = JunctionCommon.FailureActionInletEnum.failureAllowLeakage
                FailureActionOutletSolver = JunctionCommon.FailureActionOutletEnum.failureNoLeakage
            Case VALVE_TYPE_FCV
                FailureActionInletSolver = JunctionCommon.FailureActionInletEnum.failureNoLeakage
                FailureActionOutletSolver = JunctionCommon.FailureActionOutletEnum.failureNoLeakage
        End Select

        ' All three table lookup indices restart at zero for the new run.
        StartIndexOpening = 0
        StartIndexClosing = 0
        StartIndex = 0

    End Sub

    ''' <summary>
    ''' Gathers every inconsistency into errMsg before building one bulleted message, so the user
    ''' sees all problems at once rather than the first.
    ''' </summary>
    Public Function SteadyTransientConsistent(ByRef ParentObj As JunctionCommon, ByRef ErrorMessage As String,
                                              Optional ByVal ReturnIssuesOnly As Boolean = False) As Boolean

        'Returns true if the steady state inputs are consistent with the transient data when
        'moving from a steady state to a transient run.

        'If called with ReturnIssuesOnly = True: return a list of inconsistencies
        'If false, also returns a description of the fix that is required to allow the user to run.

        Dim errMsg As List(Of String)
        Dim StartTransient As Boolean

        ' These early exits return True without touching ErrorMessage, so it keeps whatever the
        ' caller passed in.
        If ComponentData.ShowTransientFeatures() = False Then Return True
        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then Return True

        ErrorMessage = ""
        errMsg = New List(Of String)

        ' Open, closed and fixed junctions ignore the transient table, so nothing is checked.
        Select Case ParentObj.SpecialCondition
            Case JunctionCommon.SpecialConditionEnum.isClosed, JunctionCommon.SpecialConditionEnum.isOpen,
                 JunctionCommon.SpecialConditionEnum.isFixed
                'These all have no transient input
                Return True
        End Select

        ' Checks only run when there is no transient special condition and the first table has
        ' points.
        StartTransient = (TransientData(0).NumDataPoints > 0)

        If TransientSpecialCondition = 0 And StartTransient Then

            ' With PctDependentValues = 1, the table values are relative to the steady value, so
            ' the first value must be 100 rather than equal to ControlValue.
            Dim bRelative As Boolean = (PctDependentValues = 1)
            Dim unCV_PctOpenValue As Boolean
            ' The override setpoint columns are only checked when control valve overrides are
            ' enabled globally.
            If GlobalDeclarations.UseControlValveOverrides Then unCV_PctOpenValue = True
            Dim InitValue As Single = ControlValue
            Dim InitUnits As String = ControlUnits
            Dim FinalUnits As String
            Dim UnitsText As String
            ' In Cv/Kv mode, the initial value and unit checks are skipped further down. Only the
            ' repeat checks apply, labelled "Kv" for LossType 7 and "Cv" otherwise.
            Dim bUseKvCv As Boolean = (TransientParameter_Cv = 1)
            Dim UnitsValue As String
            Dim ExtrapolationNote As String

            'Setup the parameter title and the default units
            If bUseKvCv Then
                Select Case LossType
                    Case 7
                        UnitsValue = "Kv"
                    Case Else
                        UnitsValue = "Cv"
                End Select
                InitUnits = UnitsValue
                FinalUnits = UnitsValue
            Else
                Select Case ValveType
                    Case 0, 1
                        UnitsValue = "control pressure/head"
                    Case 2
                        UnitsValue = "control flow"
                    Case 3
                        UnitsValue = "control pressure/head drop"
                End Select
                ' Column 1 of the first table holds the controlled parameter and column 2 the
                ' override setpoint, each with its own units.
                FinalUnits = TransientData(0).YUnits(1)
                UnitsText = TransientData(0).YUnits(2)
            End If
            Dim ctlSetOverride As Single = OverrideValue
            Dim ctlSetOverrideUnits As String = OverrideUnits
            Dim ctlSetOverrideTitle As String = "override setpoint"

            ' The second transient's repeat check only applies when AbsoluteTime is 2 or 3.
            Dim bUseAbsoluteTime As Boolean = (AbsoluteTime = 2 Or
                                          AbsoluteTime = 3)
            Dim SimulationStartTime As Single

            Dim ReportInitTime As String = ComponentData.ParameterData.PreferredUnits(24)
            If AbsoluteTime = 0 Then
                ' With AbsoluteTime = 0, the run's start time is expressed in preferred unit 24.
                ' For example, 120 s with a Convert_From_seconds factor of 1/60 gives 2. Otherwise
                ' the table is compared at time 0.
                SimulationStartTime = ComponentData.TransientControl.StartTimeSeconds * Convert_From_seconds(ReportInitTime)
            Else
                SimulationStartTime = 0
            End If

            Dim InitTransientTime As Single = TransientData(0).XValue(1)
            ' When the first table time is not close to the start time, the initial value below is
            ' an extrapolated one, and every message says so.
            If NearRealNumbers(InitTransientTime, SimulationStartTime, 0.999) = False And bUseKvCv = False Then
                ExtrapolationNote = " Note: Initial value was determined by extrapolation to " & SimulationStartTime.ToString & " " & ReportInitTime

                If AbsoluteTime = 0 Then
                    ExtrapolationNote = ExtrapolationNote & " (Simulation Start Time)."
                Else
                    ExtrapolationNote = ExtrapolationNote & "."
                End If
            End If

            'Save the initial controlled parameter value from the first datapoint in the first transient
            Dim InitialTP As Single = TransientData(0).YValue(1, 1)
            ' The initial checks use values interpolated at the start time. The repeat checks use
            ' the raw first and last data points.
            Dim InitialTP_interp As Single = TransientData(0).GetInterpolatedValue(SimulationStartTime, 1, True, False, 0)

            'Save the final controlled parameter value from the last datapoint in the last transient
            Dim FinalTP As Single = TransientData(0).YValue(TransientData(0).NumDataPoints, 1)

            'Save the initial override control parameter value from the first datapoint in the first transient
            Dim ctlSetOverrideValue As Single = TransientData(0).YValue(1, 2)
            Dim ctlSetOverrideValue_interp As Single = TransientData(0).GetInterpolatedValue(SimulationStartTime, 2, True, False, 0)

            'Save the final controlled parameter value from the last datapoint in the last transient
            Dim ctlSetOverrideValueFinal As Single = TransientData(0).YValue(TransientData(0).NumDataPoints, 2)
            ' The same first, interpolated and last values are taken from the second transient
            ' table, for its repeat check.
            Dim InitialTime2P As Single = TransientData(1).YValue(1, 1)
            Dim InitialTime2P_interp As Single = TransientData(1).GetInterpolatedValue(SimulationStartTime, 1, True, False, 0)
            Dim FinalTime2P As Single = TransientData(1).YValue(TransientData(1).NumDataPoints, 1)
            Dim ctlSetOverrideValue2P As Single = TransientData(1).YValue(1, 2)
            Dim ctlSetOverrideValue2P_interp As Single = TransientData(1).GetInterpolatedValue(SimulationStartTime, 2, True, False, 0)
            Dim ctlSetOverrideValueFinal2P As Single = TransientData(1).YValue(TransientData(1).NumDataPoints, 2)

            If bUseKvCv = False Then
                If bRelative Then
                    ' An exact comparison with 100, unlike the other checks, which go through
                    ' NearRealNumbers with 0.999.
                    If InitialTP_interp <> 100 Then
                        errMsg.Add("The transient is specified as Relative to Steady-State, so the initial transient " & UnitsValue & " (" & FormatStandard(InitialTP_interp, True) _
                                   & "%) must equal 100%." & ExtrapolationNote)
                    End If

                    If unCV_PctOpenValue Then
                        If ctlSetOverrideValue_interp <> 100 Then
                            errMsg.Add("The transient is specified as Relative to Steady-State, so the initial transient " & ctlSetOverrideTitle & " (" _
                                       & FormatStandard(ctlSetOverrideValue_interp, True) _
                                       & "%) must equal 100%." & ExtrapolationNote)
                        End If
                    End If
                Else
                    ' In absolute mode, the interpolated initial value must match the steady
                    ' ControlValue. The message shows the table units next to the steady units.
                    If NearRealNumbers(InitialTP_interp, InitValue, 0.999) = False Then
                        errMsg.Add("The initial transient " & UnitsValue & " (" & FormatStandard(InitialTP_interp, True) & " " _
                                   & FinalUnits & ") must equal the steady " & UnitsValue & " (" _
                                   & FormatStandard(InitValue, True) & " " & InitUnits & ")." & ExtrapolationNote)
                    End If

                    If unCV_PctOpenValue Then
                        If NearRealNumbers(ctlSetOverrideValue_interp, ctlSetOverride, 0.999) = False Then
                            errMsg.Add("The initial transient " & ctlSetOverrideTitle & " (" & FormatStandard(ctlSetOverrideValue_interp, True) & " " _
                                       & UnitsText & ") must equal the steady " & ctlSetOverrideTitle & " (" _
                                       & FormatStandard(ctlSetOverride, True) & " " & ctlSetOverrideUnits & ")." & ExtrapolationNote)
                        End If
                    End If
                End If

                ' The unit checks only apply in absolute mode, because relative tables hold
                ' percentages.
                If bRelative = False Then
                    If InitUnits <> FinalUnits Then
                        errMsg.Add("The transient " & UnitsValue & " units (" _
                                   & FinalUnits & ") are not the same as the steady " & UnitsValue & " units (" _
                                   & InitUnits & ").")
                    End If

                    If unCV_PctOpenValue Then
                        If ctlSetOverrideUnits <> UnitsText Then
                            errMsg.Add("The transient " & ctlSetOverrideTitle & " units (" _
                                       & UnitsText & ") are not the same as the steady " & ctlSetOverrideTitle & " units (" _
                                       & ctlSetOverrideUnits & ").")
                        End If
                    End If
                End If
            End If

            ' A repeating table must end where it starts, or each repeat would jump. For example,
            ' a table running from 50 to 60 is rejected.
            If RepeatTransient(0) Then
                If NearRealNumbers(InitialTP, FinalTP, 0.999) = False Then
                    errMsg.Add("The first transient is set to repeat. The first " & UnitsValue & " value (" & FormatStandard(InitialTP, True) & " " _
                               & FinalUnits & ") must equal the final " & UnitsValue & " value (" _
                               & FormatStandard(FinalTP, True) & " " & FinalUnits & ").")
                End If

                If unCV_PctOpenValue Then
                    If NearRealNumbers(ctlSetOverrideValue, ctlSetOverrideValueFinal, 0.999) = False Then
                        errMsg.Add("The first transient is set to repeat. The first " & ctlSetOverrideTitle & " value (" & FormatStandard(ctlSetOverrideValue, True) _
                                  & " " & UnitsText & ") must equal the final " & ctlSetOverrideTitle & " value (" _
                                  & FormatStandard(ctlSetOverrideValueFinal, True) & " " & UnitsText & ").")
                    End If
                End If
            End If

            ' Same start-equals-end rule for the second table, checked only in absolute time
            ' modes.
            If bUseAbsoluteTime = True And RepeatTransient(1) = True Then
                If NearRealNumbers(InitialTime2P, FinalTime2P, 0.999) = False Then
                    errMsg.Add("The second transient is set to repeat. The first " & UnitsValue & " value (" & FormatStandard(InitialTime2P, True) & " " _
                               & FinalUnits & ") must equal the final " & UnitsValue & " value (" _
                               & FormatStandard(FinalTime2P, True) & " " & FinalUnits & ").")
                End If

                If unCV_PctOpenValue Then
                    If NearRealNumbers(ctlSetOverrideValue2P, ctlSetOverrideValueFinal2P, 0.999) = False Then
                        errMsg.Add("The second transient is set to repeat. The first " & ctlSetOverrideTitle & " value (" & FormatStandard(ctlSetOverrideValue2P, True) _
                                   & " " & UnitsText & ") must equal the final " & ctlSetOverrideTitle & " value (" _
                                   & FormatStandard(ctlSetOverrideValueFinal2P, True) & " " & UnitsText & ").")
                    End If
                End If
            End If
        End If

        ' Returns True only when no issue was recorded.
        If errMsg.Count = 0 Then
            Return True
        Else
            'List the issues and/or fix
            If ReturnIssuesOnly = False Then
                ErrorMessage = "Transient input has one or more inconsistencies:" & vbCrLf
            End If
            ErrorMessage = ErrorMessage & vbCrLf
            For Each itm As String In errMsg
                ' Chr(149) is used as the bullet before each issue.
                ErrorMessage = ErrorMessage & Chr(149) & " " & itm & vbCrLf
            Next

            'And add the generic fix for the consistency issues
            If ReturnIssuesOnly = False Then
                ErrorMessage = ErrorMessage & vbCrLf _
                               & "The transient cannot run until these problems are addressed." & vbCrLf _
                               & "Would you like to return to the property window?"
            End If

            Return False
        End If

    End Function

    ''' <summary>
    ''' Writes an externally supplied value straight into the solver setpoint without unit
    ''' conversion. Only GSCParameter 0 is handled, and only for the All and GSC value types.
    ''' </summary>
    Public Sub TransferXTSAndGSCValuesToSolver(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ValueToSet As Single = 0)

        If solverValueType = solverValueTypeEnum.solverValueTypeAll Or solverValueType = solverValueTypeEnum.solverValueTypeGSC Then
            Select Case GSCParameter
                Case 0

                    Select Case ValveType
                        Case VALVE_TYPE_FCV
                            Select Case ControlType
                                Case CONTROL_TYPE_MASSFLOW
                                    FlowControlSolver = ValueToSet
                                Case Else
                                    ' Non-mass flow control goes to the volumetric solver field
                                    ' through FlowControlVolFlowSet, leaving the user-side field
                                    ' alone.
                                    FlowControlVolFlowSet(ValueToSet, diaChangeEnum.diaSolver)
                            End Select
                        Case VALVE_TYPE_PC, VALVE_TYPE_PO, VALVE_TYPE_PCV
                            PressureControlSolver = ValueToSet 'This is the pressure drop value
                    End Select

            End Select
        End If

    End Sub

    ''' <summary>
    ''' Call with ResetFlag False before True. The first call saves ControlValue and replaces it
    ''' with the solver value in user units, and the second restores the saved value. Two False
    ''' calls in a row overwrite the saved original.
    ''' </summary>
    Public Sub TransferSolverValuesToUser(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ResetFlag As Boolean = False)

        If solverValueType = solverValueTypeEnum.solverValueTypeAll Or solverValueType = solverValueTypeEnum.solverValueTypeGSC Then
            Select Case GSCParameter
                Case 0
                    If ResetFlag = False Then
                        mvarStoredControlValue = ControlValue
                        ControlValue = GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, GSCParameter, "", 0)
                    Else
                        ControlValue = mvarStoredControlValue
                    End If
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Converts the current solver setpoint back into ControlUnits and also returns the raw solver
    ''' value through SolverValue. Combinations that are not handled return 0.
    ''' </summary>
    Public Function GetSolverValueInUserUnits(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ReturnUnits As String = "", Optional ByRef SolverValue As Single = 0) As Single

        ' Cleared first, so callers get empty units whenever no branch matches.
        ReturnUnits = ""

        Dim loc_PAmbientat As Single
        Dim ReturnValue As Single

        Select Case solverValueType
            Case solverValueTypeEnum.solverValueTypeXTS
                ' XTS values are only reported while a transient exists. Otherwise the result
                ' stays 0 with empty units.
                If TransientExists = True Then
                    ReturnUnits = ControlUnits

                    Select Case ValveType
                        Case VALVE_TYPE_FCV
                            Select Case ControlType
                                Case CONTROL_TYPE_MASSFLOW
                                    SolverValue = FlowControlSolver
                                    ReturnValue = SolverValue * Convert_from_lbm_s(ControlUnits, -1, -1, -1)
                                Case CONTROL_TYPE_VOLFLOW
                                    ' The XTS path divides the mass-type setpoint by
                                    ' getDensity(0), whereas the GSC path below uses
                                    ' getDensity(1).
                                    SolverValue = FlowControlSolver / getDensity(0)
                                    ReturnValue = SolverValue * Convert_From_CFS(ControlUnits)
                            End Select
                        Case VALVE_TYPE_PC
                            Select Case ControlType
                                Case CONTROL_TYPE_PRESSURE_DROP
                                    SolverValue = PressureControlSolver
                                    'This is negative
                                    loc_PAmbientat = GetPAmbientAt(PressureAmbientLocationEnum.UseElevation, 0, 0, JctObj(ParentJctIndex).JctElevation(JUNC_SIDE_OUTLET), 0)
                                    ' Reverses the PC setup conversion, using the ambient pressure
                                    ' at the same outlet elevation.
                                    ReturnValue = ConvertPressure(SolverValue, "", ControlUnits, loc_PAmbientat)
                            End Select
                        Case VALVE_TYPE_PO
                            Select Case ControlType
                                Case CONTROL_TYPE_PRESSURE_DROP
                                    SolverValue = PressureControlSolver
                                    'This is negative
                                    loc_PAmbientat = GetPAmbientAt(PressureAmbientLocationEnum.UseElevation, 0, 0, JctObj(ParentJctIndex).JctElevation(JUNC_SIDE_INLET), 0)
                                    ' Reverses the PO setup conversion, using the inlet elevation.
                                    ReturnValue = ConvertPressure(SolverValue, "", ControlUnits, loc_PAmbientat)
                            End Select
                        Case VALVE_TYPE_PCV
                            Select Case ControlType
                                Case CONTROL_TYPE_PRESSURE_DROP
                                    SolverValue = PressureControlSolver
                                    'This is positive
                                    ReturnValue = SolverValue * Convert_From_psid(ControlUnits)
                            End Select
                    End Select
                End If

            Case solverValueTypeEnum.solverValueTypeGSC
                Select Case GSCParameter
                    Case 0
                        ReturnUnits = ControlUnits

                        Select Case ValveType
                            Case VALVE_TYPE_FCV
                                Select Case ControlType
                                    Case CONTROL_TYPE_MASSFLOW
                                        SolverValue = FlowControlSolver
                                        ReturnValue = SolverValue * Convert_from_lbm_s(ControlUnits, -1, -1, -1)
                                    Case CONTROL_TYPE_VOLFLOW
                                        ' For example, a setpoint of 60 with getDensity(1) = 60
                                        ' gives 1, which is then scaled by Convert_From_CFS.
                                        SolverValue = FlowControlSolver / getDensity(1)
                                        ReturnValue = SolverValue * Convert_From_CFS(ControlUnits)
                                End Select
                            Case VALVE_TYPE_PC
                                Select Case ControlType
                                    Case CONTROL_TYPE_PRESSURE_DROP
                                        SolverValue = PressureControlSolver
                                        'This is negative
                                        loc_PAmbientat = GetPAmbientAt(PressureAmbientLocationEnum.UseElevation, 0, 0, JctObj(ParentJctIndex).JctElevation(JUNC_SIDE_OUTLET), 0)
                                        ReturnValue = ConvertPressure(SolverValue, "", ControlUnits, loc_PAmbientat)
                                End Select
                            Case VALVE_TYPE_PO
                                Select Case ControlType
                                    Case CONTROL_TYPE_PRESSURE_DROP
                                        SolverValue = PressureControlSolver
                                        'This is negative
                                        loc_PAmbientat = GetPAmbientAt(PressureAmbientLocationEnum.UseElevation, 0, 0, JctObj(ParentJctIndex).JctElevation(JUNC_SIDE_INLET), 0)
                                        ReturnValue = ConvertPressure(SolverValue, "", ControlUnits, loc_PAmbientat)
                                End Select
                            Case VALVE_TYPE_PCV
                                Select Case ControlType
                                    Case CONTROL_TYPE_PRESSURE_DROP
                                        SolverValue = PressureControlSolver
                                        'This is positive
                                        ReturnValue = SolverValue * Convert_From_psid(ControlUnits)
                                End Select
                        End Select
                End Select
        End Select

        Return ReturnValue

    End Function

    ''' <summary>
    ''' diaInput writes the user field and diaSolver writes the solver field. Any other change type
    ''' is ignored.
    ''' </summary>
    Public Sub FlowControlVolFlowSet(vdata As Double, Optional diaChangeType As diaChangeEnum = diaChangeEnum.diaInput)

        Select Case diaChangeType
            Case diaChangeEnum.diaInput
                mvarFlowControlVolFlow = vdata
            Case diaChangeEnum.diaSolver
                mvarFlowControlVolFlowSolver = vdata
        End Select

    End Sub

    ''' <summary>
    ''' Reads the solver field by default. Both reduced variants map to their full counterparts, and
    ''' any other type returns 0.
    ''' </summary>
    Public ReadOnly Property FlowControlVolFlow(Optional ByVal DataType As diaChangeEnum = diaChangeEnum.diaSolver) As Single

        Get
            Select Case DataType
                Case diaChangeEnum.diaInput, diaChangeEnum.diaInputReduced
                    Return (mvarFlowControlVolFlow)
                Case diaChangeEnum.diaSolver, diaChangeEnum.diaSolverReduced
                    Return (mvarFlowControlVolFlowSolver)
            End Select
        End Get

    End Property

End Class
