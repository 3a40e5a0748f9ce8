' Holds the solver-side and transient-data logic of a spray junction component.
' SetupInitialSolverData turns user inputs into solver values: it sets the reference density on
' the parent junction, and it sets the exit pressure, the steady CdA and the sparger hole count,
' then pushes the restricted area into the parent junction. SetupTransientData seeds the exit flow
' and junction pressure from the steady pipe results. GetSolverValueInUserUnits reads those solver
' fields back in user units, and TransferSolverValuesToUser uses it to overwrite FlowArea,
' SpargerHoles or RestrictedArea while keeping the prior value for a later reset.
' GetTransientTextData formats the transient tables as report text. SteadyTransientConsistent
' checks that the initial transient values agree with the steady inputs before a transient run.
Partial Friend Class Spray

    'solver values

    Public Sub TransferSolverValuesToUser(ByRef solverValueType As GlobalDeclarations.solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ResetFlag As Boolean = False)

        ' Only the All and GSC value types do anything. GSCParameter picks the input: 0 is flow
        ' area, 3 is sparger holes and 5 is restricted area; any other number is ignored. With
        ' ResetFlag False the current input is stashed and then replaced by the solver result;
        ' with True the stash is restored. Set and reset calls must alternate, because a second
        ' set call stashes the already-replaced value.
        If solverValueType = GlobalDeclarations.solverValueTypeEnum.solverValueTypeAll Or solverValueType = GlobalDeclarations.solverValueTypeEnum.solverValueTypeGSC Then
            Select Case GSCParameter
                Case 0
                    If ResetFlag = False Then
                        mvarStoredFlowArea = FlowArea
                        ' The GSC case 0 conversion is CdASolver / LossValue, expressed in
                        ' FlowAreaUnits. For example, CdASolver 0.02 ft² and LossValue 0.8 give
                        ' 0.025 ft² before unit conversion.
                        FlowArea = GetSolverValueInUserUnits(GlobalDeclarations.solverValueTypeEnum.solverValueTypeGSC, GSCParameter)
                    Else
                        FlowArea = mvarStoredFlowArea
                    End If
                Case 3
                    If ResetFlag = False Then
                        mvarStoredSpargerHoles = SpargerHoles
                        ' CInt rounds to the nearest integer, with halves going to the even
                        ' neighbour, so a solver value of 2.5 becomes 2 holes.
                        SpargerHoles = CInt(GetSolverValueInUserUnits(GlobalDeclarations.solverValueTypeEnum.solverValueTypeGSC, GSCParameter))
                    Else
                        SpargerHoles = CInt(mvarStoredSpargerHoles)
                    End If
                    ' The clamp runs on both the set path and the reset path, so a zero or
                    ' negative value from either source still leaves at least one hole.
                    If SpargerHoles < 1 Then SpargerHoles = 1
                Case 5 'restricted area
                    If ResetFlag = False Then
                        mvarStoredRestrictedArea = RestrictedArea
                        ' Assigning through the RestrictedArea property, not the field, recomputes
                        ' RestrictedAreaSqFt and calls UpdateLossFactor.
                        RestrictedArea = GetSolverValueInUserUnits(GlobalDeclarations.solverValueTypeEnum.solverValueTypeGSC, GSCParameter)
                    Else
                        RestrictedArea = mvarStoredRestrictedArea
                    End If
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Returns an empty string unless column 1 of at least one of the two transient data sets
    ''' varies.
    ''' </summary>
    Public Function GetTransientTextData() As String
        Dim sb As New System.Text.StringBuilder
        Dim StartIndex As Integer
        Dim EndIndex As Integer
        Dim Index As Integer
        Dim PointIndex As Integer


        If mvarTransientData(0).YDataVaries(1) Or mvarTransientData(1).YDataVaries(1) Then

            ' The header names the parent junction, so ParentJctIndex must point at a valid entry
            ' in JctObj.
            sb.Append(JctObj(ParentJctIndex).NumberAndName(True, 1, False)).Append(" Transient Data:")
            If TransientSpecialCondition = 1 Then
                sb.Append(ControlChars.NewLine).Append(ControlChars.Tab).Append("Transient Special Condition set - transient data will be ignored")
            End If
            If PctDependentValues = 1 Then
                sb.Append(ControlChars.NewLine).Append(ControlChars.Tab).Append("Dependent values are a percent of steady-state values")
            End If

            StartIndex = 0
            EndIndex = 0
            ' AbsoluteTime 0 is time-based and 1 is a single event; both print only data set 0.
            ' Values 2 and 3 are dual-event modes and raise EndIndex to 1 so data set 1 is printed
            ' as well.
            Select Case AbsoluteTime
                Case 0
                    sb.Append(ControlChars.NewLine).Append(ControlChars.Tab).Append("Time Data")
                Case 1
                    sb.Append(ControlChars.NewLine).Append(ControlChars.Tab).Append("Single Event Transient Data")
                Case 2
                    sb.Append(ControlChars.NewLine).Append(ControlChars.Tab).Append("First Event of Cyclic Dual Event Transient Data")
                    EndIndex = 1
                Case 3
                    sb.Append(ControlChars.NewLine).Append(ControlChars.Tab).Append("First Event of Sequential Dual Event Transient Data")
                    EndIndex = 1
            End Select

            For Index = StartIndex To EndIndex
                ' A set whose column 1 does not vary is skipped entirely, including its event
                ' description and its table.
                If Me.TransientData(Index).YDataVaries(1) Then
                    If Index = 1 Then
                        sb.Append(ControlChars.NewLine)
                        Select Case AbsoluteTime
                            Case 2
                                sb.Append(ControlChars.NewLine).Append(ControlChars.Tab).Append("Second Event of Cyclic Dual Event Transient Data")
                            Case 3
                                sb.Append(ControlChars.NewLine).Append(ControlChars.Tab).Append("Second Event of Sequential Dual Event Transient Data")
                        End Select
                    End If
                    ' Event details apply only to the event-based modes, where AbsoluteTime is 1
                    ' or more. Time-based data goes straight to the table.
                    If AbsoluteTime >= 1 Then
                        sb.Append(ControlChars.NewLine).Append(ControlChars.Tab).Append("Event Parameter: ").Append(GetEventText(mvarEventParameter(Index), False))

                        ' The parameter type selects the location text. -1 is one pipe end, -2 is
                        ' two pipe ends and 1 to 3 is a junction. For pipes, a location value of 1
                        ' prints inlet and any other value prints outlet.
                        Select Case EventParameterType(mvarEventParameter(Index))
                            Case -1
                                sb.Append(ControlChars.NewLine).Append(ControlChars.Tab).Append("Event Location: Pipe ").Append(ToSTR(mvarEventFirstObject(Index)))
                                If mvarEventFirstLocation(Index) = 1 Then
                                    sb.Append(" inlet")
                                Else
                                    sb.Append(" outlet")
                                End If
                            Case -2
                                sb.Append(ControlChars.NewLine).Append(ControlChars.Tab).Append("Event First Location: Pipe ").Append(ToSTR(mvarEventFirstObject(Index)))
                                If mvarEventFirstLocation(Index) = 1 Then
                                    sb.Append(" inlet")
                                Else
                                    sb.Append(" outlet")
                                End If
                                sb.Append(ControlChars.NewLine).Append(ControlChars.Tab).Append("Event Second Location: Pipe ").Append(ToSTR(mvarEventSecondObject(Index)))
                                If mvarEventSecondLocation(Index) = 1 Then
                                    sb.Append(" inlet")
                                Else
                                    sb.Append(" outlet")
                                End If
                            Case 1, 2, 3
                                sb.Append(ControlChars.NewLine).Append(ControlChars.Tab).Append("Event Location: Junction ").Append(ToSTR(mvarEventFirstObject(Index)))
                        End Select
                        ' Parameter 31 is a multi-condition event. For it, the operator field
                        ' holds a list number rather than a comparison, and the list key is "M"
                        ' plus that number padded to three digits, so operator 7 looks up "M007".
                        If mvarEventParameter(Index) <> 31 Then
                            sb.Append(ControlChars.NewLine).Append(ControlChars.Tab).Append("Event Criteria: ")

                            Select Case mvarEventParameter(Index)
                                ' Parameters 0 to 7 and 11 to 34 print as operator, value and
                                ' units. Valve parameters 8 and 9 print the state text with False,
                                ' and 10 prints it with True. 31 falls inside the numeric range
                                ' but never reaches here because of the outer test.
                                Case 0 To 7, 11 To 34
                                    sb.Append(GetOperatorText(mvarEventOperator(Index)) & " " & ToSTR(mvarEventValue(Index)) & " " & mvarEventValueUnits(Index))
                                Case 8, 9
                                    sb.Append(GetValveStateText(mvarEventOperator(Index), False))
                                Case 10
                                    sb.Append(GetValveStateText(mvarEventOperator(Index), True))
                            End Select
                        Else
                            sb.Append(TransientEventMod.GetMultiConditionEventInfo(TransientEventMod.TransientEventMultiConditionList("M" & Format(mvarEventOperator(Index), "000")), 5, TransientEventMod.TransientEventSimpleList, TransientEventMod.TransientEventMultiConditionList))
                        End If


                    End If

                    ' Loss type 0 labels two CdA columns, subsonic and sonic. The sonic column's
                    ' units are appended by the block below. Any other loss type labels a single K
                    ' Sprinkler column, with flow-per-root-pressure units.
                    If LossType = 0 Then
                        sb.Append(ControlChars.NewLine).Append(ControlChars.Tab).Append("Time").Append(ControlChars.Tab).Append(" Subsonic CdA ").Append(If(PctDependentValues = 0, AddParen(Me.FlowAreaUnits, False), AddParen("Percent of Steady Value", False))).Append(" Sonic CdA ")
                    Else
                        sb.Append(ControlChars.NewLine).Append(ControlChars.Tab).Append("Time").Append(ControlChars.Tab).Append(" K Sprinkler ")
                    End If

                    ' In percent mode every column is labelled as a percent of the steady value
                    ' instead of in user units.
                    If PctDependentValues = 0 Then
                        If LossType = 0 Then
                            sb.Append(AddParen(Me.FlowAreaUnits, False))
                        Else
                            sb.Append(AddParen(Me.FlowUnits & " per square root of " & Me.PressureUnits, False))
                        End If
                    Else
                        sb.Append(AddParen("Percent of Steady Value", False))
                    End If

                    ' Data points are 1-based. Each row prints the time followed by Y columns 1
                    ' and 2, tab separated.
                    For PointIndex = 1 To Me.TransientData(Index).NumDataPoints
                        sb.Append(ControlChars.NewLine).Append(ControlChars.Tab).Append(ToSTR(Me.TransientData(Index).XValue(PointIndex))).Append(ControlChars.Tab).Append(ToSTR(Me.TransientData(Index).YValue(PointIndex, 1)))
                        sb.Append(ControlChars.Tab).Append(ToSTR(Me.TransientData(Index).YValue(PointIndex, 2)))
                    Next

                    'repeat transient?
                    If Me.mvarRepeatTransient(Index) = -1 Then sb.Append(ControlChars.NewLine).Append(ControlChars.Tab).Append("Repeat data at end")

                End If
            Next
        End If

        ' Setting the function name rather than using Return is the older VB form; the result is
        ' the same.
        GetTransientTextData = sb.ToString

    End Function

	''' <summary>
	''' ReturnUnits and SolverValue are ByRef outputs that callers can read after the call. When no
	''' case matches, the result is 0, ReturnUnits is empty and SolverValue is left as passed.
	''' </summary>
	Public Function GetSolverValueInUserUnits(ByRef solverValueType As GlobalDeclarations.solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ReturnUnits As String = "", Optional ByRef SolverValue As Single = 0.0!) As Single

		' we'll assume that the output units are not normalized. This, of course, may not
        ' be true but it is what we are sending to the solver.

        ReturnUnits = ""

        Dim UserValue As Single

        ' The XTS branch only fills values when a transient exists and the loss type is 0. Loss
        ' type 1 and a missing transient both fall through and return 0.
        Select Case solverValueType
            Case GlobalDeclarations.solverValueTypeEnum.solverValueTypeXTS

                If Me.TransientExists Then
                    Select Case Me.LossType
                        Case 0 'CdA
                            SolverValue = Me.CdASolver
                            ' The result is a dimensionless ratio: solver CdA per hole divided by
                            ' flow area in ft². For example, 0.06 ft² over 3 holes, divided by
                            ' 0.025 ft², gives 0.8. SpargerHolesSolver is clamped to at least 1
                            ' during setup, which keeps this divisor nonzero.
                            UserValue = Me.CdASolver / Me.SpargerHolesSolver / (Me.FlowArea * Units_Mod.Convert_To_Feet_Squared(Me.FlowAreaUnits))
                            ReturnUnits = "None"
                        Case 1 'K
                    End Select
                End If

            Case GlobalDeclarations.solverValueTypeEnum.solverValueTypeGSC

                Select Case GSCParameter
                    Case 0 'FlowArea
                        ' Both operands are floating point, so a zero LossValue yields infinity or
                        ' NaN rather than raising an error.
                        SolverValue = Me.CdASolver / Me.LossValue
                        UserValue = SolverValue * Units_Mod.Convert_From_Feet_Squared(Me.FlowAreaUnits)
                        ReturnUnits = Me.FlowAreaUnits
                    Case 3 'SpargerHoles
                        SolverValue = Me.SpargerHolesSolver
                        UserValue = SolverValue
                        ReturnUnits = "None"
                    Case 5 'restricted area
                        ' This reads back the restricted area that SetupInitialSolverData pushed
                        ' into the parent junction with CdASolverSet.
                        SolverValue = CSng(JctObj(ParentJctIndex).CdASolver(False))
                        ' When the restricted area units are unknown, the user value stays 0, but
                        ' ReturnUnits still reports those units.
                        If UnitsExist(Me.RestrictedAreaUnits) Then
                            UserValue = SolverValue * Units_Mod.Convert_From_Feet_Squared(Me.RestrictedAreaUnits)
                        End If
                        ReturnUnits = Me.RestrictedAreaUnits
                End Select

        End Select

        Return UserValue

    End Function

    ''' <summary>
    ''' This must run before the solver values are read back, since it fills CdASolver,
    ''' SpargerHolesSolver, ExitPressureSolver and the junction's restricted area.
    ''' </summary>
    Public Sub SetupInitialSolverData(ByRef SolverType As GlobalDeclarations.analysisTypeEnum)

        Dim Index As Integer
        Dim CurrentJct As JunctionCommon

        If Me.ParentJctIndex > 0 Then
            CurrentJct = JctObj(Me.ParentJctIndex)
            ' The reference density is stored on the parent junction in lbm/ft³, with -1 used as
            ' the no-correction marker. A user value whose units are not recognised also falls
            ' back to -1.
            Select Case Me.RefDensityType
                Case GlobalDeclarations.refdensityEnum.NoCorrection
                    CurrentJct.CurveRefDensitySolver = -1.0!
                Case GlobalDeclarations.refdensityEnum.WaterAtSTP
                    CurrentJct.CurveRefDensitySolver = 62.375!
                Case GlobalDeclarations.refdensityEnum.UserSpecified
                    If UnitsExist(Me.RefDensityUserUnits) Then
                        CurrentJct.CurveRefDensitySolver = Me.RefDensityUserValue * Units_Mod.Convert_To_lbm_ft3(Me.RefDensityUserUnits)
                    Else
                        CurrentJct.CurveRefDensitySolver = -1.0!
                    End If
            End Select
            CurrentJct = Nothing
        End If

        'put the exit pressure into solver units
        Me.ExitPressureSolver = ConvertPressure(Me.ExitPressure, Me.ExitPressureUnits, "", -1.0!)

        Select Case Me.LossType
            Case 0 'cda
                ' SteadyCdA is flow area in ft² times LossValue. For example, 0.025 ft² times 0.8
                ' gives 0.02 ft². Loss type 1 leaves SteadyCdA unchanged.
                Me.SteadyCdA = Me.FlowArea * GetConversionFactor(FactorEnum.Length2, Me.FlowAreaUnits, "feet2") * Me.LossValue
            Case 1
        End Select

        ' Only an XTS transient run zeroes the CdA for a junction special condition of 1 and
        ' decides whether a transient exists. A transient special condition of 1 or more switches
        ' the transient off; otherwise the transient exists only when column 1 of data set 0
        ' varies.
        If SolverType = GlobalDeclarations.analysisTypeEnum.analysisTypeTransientXTS Then
            If JctObj(Me.ParentJctIndex).SpecialCondition = 1 Then
                Me.SteadyCdA = 0.0#
            End If
            If Me.TransientSpecialCondition >= 1 Then
                Me.TransientExists = False
            Else
                Me.TransientExists = Me.TransientData(0).YDataVaries(1)
            End If
            ' LastCdA starts at the steady value, so a transient begins from the steady CdA.
            LastCdA = SteadyCdA
        End If

        ' CdASolver is set for every analysis type, not just transient runs.
        CdASolver = CSng(Me.SteadyCdA)

        ' RestrictedAreaSqFt is -1 when its units are unknown, and that marker is passed on
        ' unchanged.
        JctObj(Me.ParentJctIndex).CdASolverSet(Me.RestrictedAreaSqFt)

        SpargerHolesSolver = CSng(Me.SpargerHoles)
        ' The clamp keeps the hole count usable as a divisor in the XTS conversion above.
        If Me.SpargerHolesSolver < 1.0# Then SpargerHolesSolver = 1.0#

    End Sub
	
	''' <summary>
	''' ClearMessagesFlag is not read in this body.
	''' </summary>
	Public Sub SetupTransientData(Optional ByRef ClearMessagesFlag As Boolean = True)

        'remember the steady flow condition in case we need this when we re-set (steady area may be reloaded)
        Me.RestrictedAreaSteady = Me.RestrictedAreaSqFt

        Dim SpaceDifference As Double
        Dim PipeIndex As Integer
        Dim CurrentJct As JunctionCommon

        CurrentJct = JctObj(Me.ParentJctIndex)
        ' A junction special condition of 1 forces zero exit flow, and in that case the junction
        ' pressure is left untouched.
        If CurrentJct.SpecialCondition = 1 Then
            Me.ExitFlowrate = 0.0#
        ElseIf CurrentJct.NumberOfPipes = 1 Then
            PipeIndex = CurrentJct.PipeIndex(1)
            ' A negative signed index means the pipe is oriented the other way relative to the
            ' junction. The pipe flow is then negated, so positive exit flow always means flow
            ' leaving through the spray.
            If CurrentJct.PipeIndexSigned(1) > 0 Then
                Me.ExitFlowrate = PipeObj(PipeIndex).OutputFlowPipe
            Else
                Me.ExitFlowrate = -PipeObj(PipeIndex).OutputFlowPipe
            End If
            'junction pressure = resistance * flow^2 + exit pressure, starting at the steady exit flow
            CurrentJct.TransientJctPressure = Me.RSpray * Me.ExitFlowrate ^ 2 + Me.ExitPressureSolver
        Else
            ' With several pipes, flow comes from the stagnation pressure excess over the exit
            ' pressure: Q = sign(ΔP)·√(|ΔP|/R). For example, ΔP = 50 and R = 2 give Q = 5, and ΔP
            ' = -50 gives -5.
            SpaceDifference = JctObj(Me.ParentJctIndex).OutputPressureStag - Me.ExitPressureSolver
            ' If RSpray is zero or negative, ExitFlowrate keeps its previous value, which avoids
            ' dividing by zero. In this branch the junction pressure is not set.
            If Me.RSpray > 0.0# Then
                Me.ExitFlowrate = System.Math.Sign(SpaceDifference) * System.Math.Sqrt(System.Math.Abs(SpaceDifference) / Me.RSpray)
            End If
        End If

        CurrentJct = Nothing


    End Sub

    ''' <summary>
    ''' Returns True when there is nothing to object to. ErrorMessage is only written once transient
    ''' features are shown and the analysis is not steady.
    ''' </summary>
    Public Function SteadyTransientConsistent(ByRef ParentObj As JunctionCommon, ByRef ErrorMessage As String, Optional ByVal ReturnIssuesOnly As Boolean = False) As Boolean
        Dim YUnits As String
        Dim YUnits2 As String
        Dim InitialTime As Single
        Dim FirstTime As Single
        Dim TimeUnits As String
        Dim Issues As Generic.List(Of String)
        Dim ComputedUnits As Boolean
        Dim SteadyValueExists As Boolean
        Dim ConsistencyCheckingRequired As Boolean
        Dim DoubleTransient As Boolean
        Dim SteadyLoss As Single
        Dim LossUnits As String, LossDescription As String
        Dim SteadyArea As Single, AreaUnits As String, Area2Description As String

        Dim FirstLoss As Single, InitialTransientLoss As Single, FinalLoss As Single
        Dim FirstArea2 As Single, InitialTransientArea2 As Single, FinalArea2 As Single
        Dim SecondFirstLoss As Single, SecondInitialLoss As Single, SecondFinalLoss As Single
        Dim SecondFirstArea2 As Single, SecondInitialArea2 As Single, SecondFinalArea2 As Single

        Dim InitialValueExistsMessage As String

        ' Steady-only analyses, or hidden transient features, pass without any checks and leave
        ' ErrorMessage exactly as the caller passed it.
        If ComponentData.ShowTransientFeatures() = False OrElse FORMMDI.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeSteady Then Return True

        ErrorMessage = ""

        Issues = New Generic.List(Of String)

        SteadyValueExists = Me(0).NumDataPoints > 0

        ' A transient special condition, or an empty data set 0, skips every check. The function
        ' then returns True with an empty ErrorMessage.
        If Me.TransientSpecialCondition <> 0 Then
        ElseIf SteadyValueExists = False Then
        Else


            '---OK, at this point we are committed to doing a test of consistency for this junction component


            ConsistencyCheckingRequired = Me.PctDependentValues = 1


            ' ComputedUnits enables the checks on column 2, the sonic CdA. Those checks run only
            ' for application number 20, or 6 with XTS enabled.
            If GetAppNumber("") = 20 OrElse (GetAppNumber("") = 6 AndAlso XTSEnabled) Then ComputedUnits = True

            ' Loss types 0 and 14 compare against the steady CdA, LossValue × FlowArea, using the
            ' units of data column 1. Type 1 compares against K, and its YUnits equals LossUnits,
            ' so the unit-mismatch check below never fires for K.
            Select Case Me.LossType
                Case 0, 14
                    SteadyLoss = Me.LossValue * Me.FlowArea
                    LossUnits = Me.FlowAreaUnits
                    LossDescription = "CdA"
                    YUnits = Me(0).YUnits(1)

                Case 1
                    SteadyLoss = Me.LossValue
                    LossUnits = Me.FlowUnits & " per square root of " & Me.PressureUnits
                    LossDescription = "Sprinkler K"
                    YUnits = LossUnits
            End Select

            SteadyArea = Me.RestrictedArea
            AreaUnits = Me.RestrictedAreaUnits
            Area2Description = "CdA Sonic"
            YUnits2 = Me(0).YUnits(2)

            InitialValueExistsMessage = ""

            DoubleTransient = Me.AbsoluteTime = 2 Or Me.AbsoluteTime = 3
            ' Make sure we have the start values (t0) for consistency.

            TimeUnits = ComponentData.ParameterData.PreferredUnits(24)

            ' Time-based data must start at the simulation start time, converted from seconds into
            ' preferred time unit 24. Event data must start at time 0, measured from the event.
            If Me.AbsoluteTime = 0 Then
                InitialTime = ComponentData.TransientControl.StartTimeSeconds * Convert_From_seconds(TimeUnits)
            Else
                InitialTime = 0.0!
            End If

            FirstTime = Me(0).XValue(1)
            ' When the first data point is not near the required start time, the initial value
            ' comes from extrapolation. Each message then carries a note saying so.
            If NearRealNumbers(FirstTime, InitialTime, 0.999) = False Then
                InitialValueExistsMessage = " Note: Initial value was determined by extrapolation to " & InitialTime.ToString() & " " & TimeUnits
                If Me.AbsoluteTime = 0 Then
                    InitialValueExistsMessage = InitialValueExistsMessage & " (Simulation Start Time)."
                Else
                    InitialValueExistsMessage = InitialValueExistsMessage & "."
                End If
            End If

            'find the first, initial and final transient values
            FirstLoss = Me(0).YValue(1, 1)
            InitialTransientLoss = Me(0).GetInterpolatedValue(InitialTime, 1, True, False, 0)
            FinalLoss = Me(0).YValue(Me(0).NumDataPoints, 1)

            FirstArea2 = Me(0).YValue(1, 2)
            InitialTransientArea2 = Me(0).GetInterpolatedValue(InitialTime, 2, True, False, 0)
            FinalArea2 = Me(0).YValue(Me(0).NumDataPoints, 2)

            ' The second set is read even for single transients. That requires index 1 to exist,
            ' but its values are only checked when DoubleTransient is true.
            SecondFirstLoss = Me(1).YValue(1, 1)
            SecondInitialLoss = Me(1).GetInterpolatedValue(InitialTime, 1, True, False, 0)
            SecondFinalLoss = Me(1).YValue(Me(1).NumDataPoints, 1)

            SecondFirstArea2 = Me(1).YValue(1, 2)
            SecondInitialArea2 = Me(1).GetInterpolatedValue(InitialTime, 2, True, False, 0)
            SecondFinalArea2 = Me(1).YValue(Me(1).NumDataPoints, 2)

            ' A junction special condition of 1 is the Flow Off case. Relative-to-steady input is
            ' an error outright there. Absolute input must start at a loss of exactly 0, and, when
            ' computed units apply, at the steady sonic area.
            If ParentObj.SpecialCondition = 1 Then
                'special condition - no flow
                If ConsistencyCheckingRequired Then
                    Issues.Add("The transient is specified as Relative to Steady-State, but the special condition is set to Flow Off.")
                Else
                    'the loss must be zero
                    If InitialTransientLoss <> 0.0! Then
                        Issues.Add("The special condition is set to Flow Off, but the initial transient " & LossDescription _
                                    & " (" & FormatStandard(InitialTransientLoss, True) _
                                    & " " & YUnits & ") is not zero." & InitialValueExistsMessage)
                    End If
                    If ComputedUnits = True AndAlso NearRealNumbers(InitialTransientArea2, SteadyArea, 0.999) = False Then
                        Issues.Add("The initial transient " & Area2Description & " (" & FormatStandard(InitialTransientArea2, True) _
                                    & " " & YUnits2 & ") must equal the steady " & Area2Description & " (" & FormatStandard(SteadyArea, True) & " " & AreaUnits & ")." & InitialValueExistsMessage)
                    End If
                End If
            Else
                'normal condition
                If ConsistencyCheckingRequired Then
                    'relative = 1 values must be 100%
                    If InitialTransientLoss <> 100.0! Then
                        Issues.Add("The transient is specified as Relative to Steady-State, so the initial transient " & LossDescription _
                                    & " (" & FormatStandard(InitialTransientLoss, True) _
                                    & "%) must equal 100%." & InitialValueExistsMessage)
                    End If
                    If ComputedUnits = True AndAlso InitialTransientArea2 <> 100.0! Then
                        Issues.Add("The transient is specified as Relative to Steady-State, so the initial transient " & Area2Description & " (" & FormatStandard(InitialTransientArea2, True) _
                                    & "%) must equal 100%." & InitialValueExistsMessage)
                    End If
                Else
                    'absolute value consistency
                    If NearRealNumbers(InitialTransientLoss, SteadyLoss, 0.999) = False Then
                        Issues.Add("The initial transient " & LossDescription _
                                    & " (" & FormatStandard(InitialTransientLoss, True) _
                                    & " " & YUnits & ") must equal the steady " & LossDescription & " (" & FormatStandard(SteadyLoss, True) & " " & LossUnits & ")." & InitialValueExistsMessage)
                    End If
                    If ComputedUnits = True AndAlso NearRealNumbers(InitialTransientArea2, SteadyArea, 0.999) = False Then
                        Issues.Add("The initial transient " & Area2Description & " (" & FormatStandard(InitialTransientArea2, True) _
                                    & " " & YUnits2 & ") must equal the steady " & Area2Description & " (" & FormatStandard(SteadyArea, True) & " " & AreaUnits & ")." & InitialValueExistsMessage)
                    End If
                End If
            End If

            ' Unit mismatches are checked only for absolute input. In percent mode the columns are
            ' percentages, and comparing their units would be meaningless.
            If ConsistencyCheckingRequired = False AndAlso LossUnits <> YUnits Then
                Issues.Add("The transient " & LossDescription & " units (" & YUnits & ") are not the same as the steady " & LossDescription & " units (" & LossUnits & ").")

            End If
            If ConsistencyCheckingRequired = False Then
                If ComputedUnits = True AndAlso AreaUnits <> YUnits2 Then
                    Issues.Add("The transient " & Area2Description & " units (" & YUnits2 & ") are not the same as the steady " & Area2Description & " units (" & AreaUnits & ").")
                End If
            End If




            'Final value check. This is applied at the end of all, if repeating.

            If Me.RepeatTransient(0) = True Then
                If NearRealNumbers(FirstLoss, FinalLoss, 0.999) = False Then
                    Issues.Add("The first transient is set to repeat. The first " & LossDescription _
                                & " value (" & FormatStandard(FirstLoss, True) _
                                & " " & YUnits & ") must equal the final " & LossDescription & " value (" & FormatStandard(FinalLoss, True) & " " & YUnits & ").")
                End If
                If ComputedUnits = True AndAlso NearRealNumbers(FirstArea2, FinalArea2, 0.999) = False Then
                    Issues.Add("The first transient is set to repeat. The first " & Area2Description & " value (" & FormatStandard(FirstArea2, True) _
                                & " " & YUnits2 & ") must equal the final " & Area2Description & " value (" & FormatStandard(FinalArea2, True) & " " & YUnits2 & ").")
                End If
            End If

            ' The second set's repeat check applies only in the dual-event modes, 2 and 3.
            If DoubleTransient = True AndAlso Me.RepeatTransient(1) = True Then
                If NearRealNumbers(SecondFirstLoss, SecondFinalLoss, 0.999) = False Then
                    Issues.Add("The second transient is set to repeat. The first " & LossDescription _
                                & " value (" & FormatStandard(SecondFirstLoss, True) _
                                & " " & YUnits & ") must equal the final " & LossDescription & " value (" & FormatStandard(SecondFinalLoss, True) & " " & YUnits & ").")
                End If
                If ComputedUnits = True AndAlso NearRealNumbers(SecondFirstArea2, SecondFinalArea2, 0.999) = False Then
                    Issues.Add("The second transient is set to repeat. The first " & Area2Description & " value (" & FormatStandard(SecondFirstArea2, True) _
                                & " " & YUnits2 & ") must equal the final " & Area2Description & " value (" & FormatStandard(SecondFinalArea2, True) & " " & YUnits2 & ").")
                End If
            End If

        End If

        If Issues.Count = 0 Then Return True

        ' With ReturnIssuesOnly set, the heading and closing question are left out, so the text is
        ' just a blank line followed by the issue lines, ready to embed in another message.
        If ReturnIssuesOnly = False Then ErrorMessage = "Transient input has one or more inconsistencies:" & ControlChars.NewLine

        ErrorMessage = ErrorMessage & ControlChars.NewLine

        For Each Issue As String In Issues
            ' Each issue goes on its own line, prefixed by Chr(149) and a space.
            ErrorMessage = ErrorMessage & Chr(149) & " " & Issue & ControlChars.NewLine
        Next

        If ReturnIssuesOnly = False Then ErrorMessage = ErrorMessage & ControlChars.NewLine & "The transient cannot run until these problems are addressed." & ControlChars.NewLine & "Would you like to return to the property window?"

        Return False

    End Function

    ''' <summary>
    ''' Being the default property, it lets Me(0) and Me(1) stand for the first and second transient
    ''' data sets. The index is not checked here, so only the array's own bounds apply.
    ''' </summary>
    Default Public Property TransientData(ByVal Index As Integer) As RawDataSet
        Get
            TransientData = mvarTransientData(Index)
        End Get
        Set(ByVal Value As RawDataSet)
            mvarTransientData(Index) = Value
        End Set
    End Property

	Public Property TransientSpecialCondition() As Integer
		Get
            TransientSpecialCondition = mvarTransientSpecialCondition
        End Get
		Set(ByVal Value As Integer)
            mvarTransientSpecialCondition = Value
            ' The value is mirrored onto the parent junction only when a parent index is set,
            ' keeping the junction's copy in step with this component.
            If Me.ParentJctIndex > 0 Then JctObj(Me.ParentJctIndex).TransientSpecialCondition = mvarTransientSpecialCondition
        End Set
	End Property

    ''' <summary>
    ''' Setting either the area or its units recomputes RestrictedAreaSqFt, so the two can be
    ''' assigned in either order and still end consistent. For example, 144 square inches gives 1.0.
    ''' Unknown units store -1 instead.
    ''' </summary>
    Public Property RestrictedArea() As Single
        Get
            RestrictedArea = mvarRestrictedArea
        End Get
        Set(ByVal Value As Single)
            mvarRestrictedArea = Value
            If UnitsExist(mvarRestrictedAreaUnits) Then
                Me.RestrictedAreaSqFt = mvarRestrictedArea * Units_Mod.Convert_To_Feet_Squared(mvarRestrictedAreaUnits)
            Else
                Me.RestrictedAreaSqFt = -1
            End If
            ' The loss factor is refreshed after every area change, so dependent values track the
            ' new restricted area.
            UpdateLossFactor(GlobalDeclarations.diaChangeEnum.diaInput)
        End Set
    End Property

    Public Property RestrictedAreaUnits() As String
        Get
            RestrictedAreaUnits = mvarRestrictedAreaUnits
        End Get
        Set(ByVal Value As String)
            mvarRestrictedAreaUnits = Value
            If UnitsExist(mvarRestrictedAreaUnits) Then
                Me.RestrictedAreaSqFt = mvarRestrictedArea * Units_Mod.Convert_To_Feet_Squared(mvarRestrictedAreaUnits)
            Else
                Me.RestrictedAreaSqFt = -1
            End If
            UpdateLossFactor(GlobalDeclarations.diaChangeEnum.diaInput)
        End Set
    End Property


    ''' <summary>
    ''' The multiplier is a fixed 1, so scaling a CdA by it leaves the value unchanged.
    ''' </summary>
    Public ReadOnly Property CdAMultiplier() As Single
        Get
            CdAMultiplier = 1.0!
        End Get
    End Property

End Class
