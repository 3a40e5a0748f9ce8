' Numerical and reporting routines for the flow solver, all working on the shared junction, pipe
' and solver-leg arrays (JctObj, PipeObj, SolverLegObj). FindUpPressure_KnownMdot runs the leg
' calculation LegCalcKnownMdot again and again for a fixed flow, adjusting the first junction's
' stagnation pressure until the calculation's result matches the last junction's pressure. It then
' sets the leg's choke status and hands the next start pipe back through StartPipe. DH_Jct sums
' per-pipe DH_Out/DH_In terms for a junction according to its type. The remaining routines write
' fluid data to the output list box or print debug values.
Option Strict Off
Option Explicit On
Imports EGIS.ShapeFileLib
Imports Northwoods.Go
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraCharts
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports Microsoft.VisualBasic.FileIO
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils
Imports C1.Win.C1FlexGrid

Partial Module SOLVMOD2

    ''' <summary>
    ''' Solves for the upstream stagnation pressure of a leg, or of the part of it after StartPipe,
    ''' for the given flow mdot1. It does this by bracketing, interpolating and bisecting trial
    ''' pressures on JctObj(FirstJct). On return, StartPipe holds the next choke-limiting pipe, or
    ''' 0.
    ''' </summary>
    Private Sub FindUpPressure_KnownMdot(ByVal mdot1 As Double, ByRef Leg As Integer, ByRef StartPipe As Integer)
        Dim RelError As Double
        Dim Pup, Pup1, Pup2 As Double
        Dim Perror1, Perror2 As Double
        Dim mdotTest As Double
        Dim Pup_Old As Double
        Dim PupMaxPressure As Double
        Dim PupStart As Double
        Dim FirstJct, LastJct As Integer
        Dim IterationNum As Integer
        Dim Iter As Long, LastGoodIter As Long
        Dim RelTol As Double
        Dim Adjust As Integer
        Dim LimFlowPipe, Limflag As Integer
        Dim ChokeFlag As Boolean
        Dim FirstPipe As Integer
        Dim relerror_observed As Double
        Const CGapFromChokeFlag As Double = 1.000001

        ' The sign of mdot1 decides which end of the leg counts as upstream, so a negative flow
        ' swaps the first and last junctions.
        If mdot1 >= 0.0# Then
            LastJct = SolverLegObj(Leg).LastJctIndex
            ' A nonzero StartPipe starts the search at that pipe's downstream junction in its own
            ' flow direction: end 2 for flow of zero or more, end 1 otherwise.
            If StartPipe = 0 Then
                FirstJct = SolverLegObj(Leg).FirstJctIndex
            Else
                With PipeObj(StartPipe)
                    If .OutputFlowPipe >= 0.0# Then
                        FirstJct = .JctIndexAtPipeEnd(2)
                    Else
                        FirstJct = .JctIndexAtPipeEnd(1)
                    End If
                End With
            End If
        Else
            LastJct = SolverLegObj(Leg).FirstJctIndex
            If StartPipe = 0 Then
                FirstJct = SolverLegObj(Leg).LastJctIndex
            Else
                With PipeObj(StartPipe)
                    If .OutputFlowPipe >= 0.0# Then
                        FirstJct = .JctIndexAtPipeEnd(2)
                    Else
                        FirstJct = .JctIndexAtPipeEnd(1)
                    End If
                End With
            End If
        End If
        ' When the start and end junctions coincide there is no segment to solve, so StartPipe is
        ' cleared and nothing else changes.
        If FirstJct = LastJct Then
            StartPipe = 0
            Exit Sub
        End If

        Iter = 0

        ' Default tolerance is 1e-5. For gauge-style pressure input a smaller RelPressure tightens
        ' it, but a larger one never loosens it.
        RelTol = 0.00001
        Adjust = -1
        If SolutionData.PressureType <> ZTEMDataType2.ABSOLUTE_P Then
            If SolutionData.RelPressure < RelTol Then RelTol = SolutionData.RelPressure
        End If

        Pup1 = 0.0#
        Pup2 = 0.0#
        Perror1 = 0.0#
        Perror2 = 0.0#
        PupMaxPressure = 0.0#
        ' The start pressure is kept so it can be restored at the end when the search began
        ' mid-leg.
        PupStart = JctObj(FirstJct).OutputPressureStag
        Dim PoLast As Double = JctObj(LastJct).OutputPressureStag

        ' Records how many local-iteration messages existed on entry, so entries added by later
        ' non-converged passes can be cut back.
        IterationNum = NumLocalIterationStored


        Dim ExitLoop As Integer = 0
        ' The trial must sit above the end pressure minus the leg's added pressure. For example,
        ' with PoLast=50 and dPAddLeg=10, a start of 35 is raised to 1.000001×40.
        If JctObj(FirstJct).OutputPressureStag <= PoLast - SolverLegObj(Leg).dPAddLeg() Then
            JctObj(FirstJct).OutputPressureStag = CGapFromChokeFlag * (PoLast - SolverLegObj(Leg).dPAddLeg())
        End If
        ' Iteration stops on convergence (ExitLoop=-1), on an Adjust of -2 from local-iteration
        ' detection, on a fatal error, on cancellation, or once Iter exceeds Max_Local_Iterations.
        Do Until ExitLoop = -1 Or Iter > SolutionData.Max_Local_Iterations

            Iter = Iter + 1
            LimFlowPipe = StartPipe
            ' The current JctObj(FirstJct) pressure is the trial. mdotTest comes back as the value
            ' that the code compares with PoLast. LimFlowPipe enters as StartPipe and may return a
            ' limiting pipe.
            LegCalcKnownMdot(Leg, mdot1, mdotTest, ChokeFlag, LimFlowPipe, 0.99, True, True)
            If FatalSolverErrorExists() Then Exit Sub
            'Set LimFlowPipe if choke flag set and something in between
            If LimFlowPipe <> 0 And ChokeFlag Then Limflag = LimFlowPipe
            ' A choked result at or above PoLast means the trial pressure was too low. The search
            ' raises the trial and skips the convergence test in this pass.
            If ChokeFlag And mdotTest > PoLast * 0.99999 Then                'Presssure too low
                ' PupMaxPressure tracks the highest trial pressure that produced this choked
                ' result.
                If PupMaxPressure = 0.0# Then 'Save last MaxPressure if first time through here
                    PupMaxPressure = JctObj(FirstJct).OutputPressureStag
                Else
                    If JctObj(FirstJct).OutputPressureStag > PupMaxPressure Then PupMaxPressure = JctObj(FirstJct).OutputPressureStag
                End If
                ' With a high-side bracket Pup1 known, the next trial is the midpoint with
                ' PupMaxPressure. Otherwise it is 20% above PupMaxPressure.
                If Pup1 > 0.0# Then
                    JctObj(FirstJct).OutputPressureStag = 0.5 * PupMaxPressure + 0.5 * Pup1
                Else
                    JctObj(FirstJct).OutputPressureStag = 1.2 * PupMaxPressure
                End If
            Else
                Pup_Old = JctObj(FirstJct).OutputPressureStag
                ' Pup1 is the lowest trial whose result exceeded PoLast (result in Perror1). Pup2
                ' is the highest trial whose result fell below it (result in Perror2). Both
                ' brackets and the current point go to Interpolate_Quadratic with PoLast as the
                ' target.
                If Pup1 > 0.0# And Pup2 > 0.0# Then					    'Have 2 points, so can interpolate
                    Pup = Interpolate_Quadratic(PoLast, Perror2, mdotTest, Perror1, Pup2, JctObj(FirstJct).OutputPressureStag, Pup1)
                    ' The brackets are tightened only after the interpolation, so the new estimate
                    ' uses the previous brackets plus the current trial.
                    If mdotTest > PoLast And JctObj(FirstJct).OutputPressureStag < Pup1 Then
                        Pup1 = JctObj(FirstJct).OutputPressureStag      'Need to keep this as lowest whose error is positive
                        Perror1 = mdotTest
                    ElseIf mdotTest < PoLast And JctObj(FirstJct).OutputPressureStag > Pup2 Then
                        Pup2 = JctObj(FirstJct).OutputPressureStag      'Need to keep this as highest whose error is negative
                        Perror2 = mdotTest
                    End If
                    JctObj(FirstJct).OutputPressureStag = Pup
                Else
                    ' Without two brackets, the current trial replaces Pup1 or Pup2 only when it
                    ' narrows that side.
                    If mdotTest > PoLast And Pup1 = 0.0# Then					'Flow too large and 1st trial
                        Pup1 = JctObj(FirstJct).OutputPressureStag
                        Perror1 = mdotTest
                    ElseIf mdotTest > PoLast And JctObj(FirstJct).OutputPressureStag < Pup1 Then		'Flow too large and lower than another high flow point
                        Pup1 = JctObj(FirstJct).OutputPressureStag
                        Perror1 = mdotTest
                    ElseIf mdotTest < PoLast And JctObj(FirstJct).OutputPressureStag > Pup2 Then		'Flow too small and higher than the other low flow point
                        Pup2 = JctObj(FirstJct).OutputPressureStag
                        Perror2 = mdotTest
                    End If
                    ' After an earlier choked pass, while the low side is still unbracketed, the
                    ' search bisects between PupMaxPressure and Pup1.
                    If PupMaxPressure > 0.0# And mdotTest > JctObj(LastJct).OutputPressureStag And Pup2 = 0.0# Then	'Pressure has been too low before
                        JctObj(FirstJct).OutputPressureStag = 0.5 * PupMaxPressure + 0.5 * Pup1
                    ElseIf mdotTest > 0.0# Then 'Flow too large
                        ' Shifts the trial by PoLast minus the result, but never below 90% of the
                        ' old trial. Example: old 100, result 70, PoLast 50 gives 80, which is
                        ' raised to 90.
                        JctObj(FirstJct).OutputPressureStag = JctObj(FirstJct).OutputPressureStag - mdotTest + JctObj(LastJct).OutputPressureStag
                        If JctObj(FirstJct).OutputPressureStag < 0.9 * Pup_Old Then JctObj(FirstJct).OutputPressureStag = 0.9 * Pup_Old
                    Else
                        JctObj(FirstJct).OutputPressureStag = 1.2 * JctObj(FirstJct).OutputPressureStag
                    End If

                    ' Once both brackets exist, any step outside [Pup2, Pup1] falls back to plain
                    ' bisection.
                    If Pup2 > 0.0# And Pup1 > 0.0# Then
                        If JctObj(FirstJct).OutputPressureStag > Pup1 Or JctObj(FirstJct).OutputPressureStag < Pup2 Then
                            JctObj(FirstJct).OutputPressureStag = 0.5 * (Pup1 + Pup2)
                        End If
                    ElseIf JctObj(FirstJct).OutputPressureStag <= JctObj(LastJct).OutputPressureStag - SolverLegObj(Leg).dPAddLeg() Then
                        ' Without two brackets, the step is kept just above the end pressure minus
                        ' dPAddLeg, as at the start.
                        JctObj(FirstJct).OutputPressureStag = CGapFromChokeFlag * (JctObj(LastJct).OutputPressureStag - SolverLegObj(Leg).dPAddLeg())
                    End If
                End If
                ' Convergence is measured as the relative change of the trial pressure between
                ' passes, not as the mismatch with PoLast.
                RelError = Math.Abs((Pup_Old - JctObj(FirstJct).OutputPressureStag) / JctObj(FirstJct).OutputPressureStag)

                ' Near convergence (within 100×RelTol), automatic local-iteration detection may
                ' adjust the tolerance. Exits if SolverError has reached -5 or lower.
                If RelError < RelTol * 100.0# And AutoDetectLocal = -1 Then
                    DetectLocalIteration(0 - FirstPipe, "Stagnation Pressure", 319, RelError, RelTol, Adjust, relerror_observed)
                    If Not (SolverError > -5) Then Exit Sub
                    If Adjust = -2 Then Exit Do
                End If

                If RelError < RelTol Then
                    ExitLoop = -1
                Else
                    ' A pass that has not converged discards message entries added since entry, by
                    ' resizing the arrays back to the stored count or erasing them when it was
                    ' zero.
                    NumLocalIterationStored = IterationNum
                    If NumLocalIterationStored > 0 Then
                        ReDim Preserve LocalIterationMsg(NumLocalIterationStored)
                        ReDim Preserve LocalIterationObj(NumLocalIterationStored)
                        ReDim Preserve LocalIterationCode(NumLocalIterationStored)
                        ReDim Preserve LocalIterationValue(NumLocalIterationStored)
                        ReDim Preserve LocalIterationTolerance(NumLocalIterationStored)
                    Else
                        Erase LocalIterationMsg
                        Erase LocalIterationObj
                        Erase LocalIterationCode
                        Erase LocalIterationValue
                        Erase LocalIterationTolerance
                    End If
                End If
            End If
            ' Cancellation is polled on the first pass and then every sixth pass (1, 7, 13, …).
            If Iter > LastGoodIter + 5 Or Iter = 1 Then
                LastGoodIter = Iter
                If CancelSolver() = TriState.True Then Exit Sub
            End If

        Loop

        With SolverLegObj(Leg)
            ' A choked result that ended close to PoLast without any too-low pass still counts as
            ' choked. Setting PupMaxPressure to 1 acts only as a marker for the test below.
            If PupMaxPressure = 0.0# And NearRealNumbers(mdotTest, PoLast, 0.999) And ChokeFlag Then
                PupMaxPressure = 1.0#
            End If

            ' No too-low pass means unchoked. Otherwise the final ChokeFlag decides, and without
            ' it a recorded below-target result (Perror2>0) means unchoked.
            If PupMaxPressure = 0.0# Then
                .ChokeStatus = ChokeParams.UNCHOKED
            Else
                If ChokeFlag Then
                    .ChokeStatus = ChokeParams.CHOKED_REGULAR
                Else
                    If (Perror2 > 0.0#) Then    'Was flow too small for choking
                        .ChokeStatus = ChokeParams.UNCHOKED
                    Else
                        .ChokeStatus = ChokeParams.CHOKED_REGULAR
                    End If
                End If
            End If
        End With

        ' A mid-leg search leaves the start junction's pressure as it was on entry, including any
        ' initial raise.
        If StartPipe <> 0 Then 'Restore Pressure
            JctObj(FirstJct).OutputPressureStag = PupStart
        End If

        ' A limiting pipe found while choked marks pipe choke status from that pipe. It also
        ' becomes the next StartPipe unless it is the leg's first pipe in the flow direction.
        If Limflag > 0 And SolverLegObj(Leg).ChokeStatus >= ChokeParams.CHOKED_REGULAR Then

            Call SetPipesChokeStatus(Leg, Limflag, 0)
            If (mdot1 > 0.0) Then      'Find FirstPipe
                FirstPipe = SolverLegObj(Leg).PipeIndex(1)
            Else
                FirstPipe = SolverLegObj(Leg).LastPipeIndex(False)
            End If
            If Limflag <> FirstPipe Then
                StartPipe = Limflag
            Else
                StartPipe = 0
            End If

            'reset if needed
            If Limflag <> SolverLegObj(Leg).LastPipeIndex(False) Then
                ' Unless the limiting pipe is last in the leg, its outlet stagnation pressure is
                ' copied to its downstream junction. The outlet is chosen by the sign of its flow.
                If PipeObj(Limflag).OutputFlowPipe > 0.0# Then
                    JctObj(PipeObj(Limflag).DownstreamJctIndex).OutputPressureStag = PipeObj(Limflag).OutputPressureStag(2)
                Else
                    JctObj(PipeObj(Limflag).UpstreamJctIndex).OutputPressureStag = PipeObj(Limflag).OutputPressureStag(1)
                End If
            End If
        Else
            ' Without a limiting pipe, choke status follows ChokedPipesInLegLeg and the search
            ' reports no further start pipe.
            If SolverLegObj(Leg).ChokedPipesInLegLeg Then
                Call SetPipesChokeStatus(Leg, StartPipe, 0)
                SolverLegObj(Leg).ChokeStatus = ChokeParams.CHOKED_REGULAR
            Else
                Call SetPipesChokeStatus(Leg, StartPipe, 0)
                SolverLegObj(Leg).ChokeStatus = ChokeParams.UNCHOKED
            End If
            StartPipe = 0
        End If

        ' Running out of iterations records a local-iteration warning against the start junction
        ' with the last relative error.
        If Iter > SolutionData.Max_Local_Iterations Then
            Call SetLocalIterationStrings(FirstJct, "Stagnation Pressure", 219, RelError, RelTol)
        End If
    End Sub

    ''' <summary>
    ''' Returns the junction's DH as a sum over its pipes. A pipe with a positive signed index
    ''' contributes DH_Out, and one with a negative index contributes DH_In. The result stays 0 when
    ''' no index has the tested sign.
    ''' </summary>
    Friend Function DH_Jct(ByRef JctIndex As Integer) As Single

        Dim Count As Integer
        Dim JctObjProperty As JunctionCommon = JctObj(JctIndex)
        ' For ordinary junction types, only the first pipe of ends 1–2 with a positive index is
        ' counted as outgoing. Likewise, only the first with a negative index is counted as
        ' incoming.
        If Not (JctObjProperty.JctType = JunctionTypeEnum.TANK) And Not (JctObjProperty.JctType = JunctionTypeEnum.BRANCH) And Not (JctObjProperty.JctType = JunctionTypeEnum.TEE_AND_WYE) And Not (JctObjProperty.JctType = JunctionTypeEnum.SPRAY) Then
            If JctObjProperty.PipeIndexSigned(1) > 0 Then
                Count = JctObjProperty.PipeIndex(1)
                DH_Jct = DH_Out(Count)
            ElseIf JctObjProperty.PipeIndexSigned(2) > 0 Then
                Count = JctObjProperty.PipeIndex(2)
                DH_Jct = DH_Out(Count)
            End If
            If JctObjProperty.PipeIndexSigned(1) < 0 Then
                Count = JctObjProperty.PipeIndex(1)
                DH_Jct = DH_Jct + DH_In(Count)
            ElseIf JctObjProperty.PipeIndexSigned(2) < 0 Then
                Count = JctObjProperty.PipeIndex(2)
                DH_Jct = DH_Jct + DH_In(Count)
            End If

        ElseIf JctObjProperty.JctType = JunctionTypeEnum.BRANCH And JctObjProperty.NumberOfPipes = 2 Then
            ' A two-pipe branch counts both pipes, each by its own sign.
            If JctObjProperty.PipeIndexSigned(1) > 0 Then			'Connected
                Count = JctObjProperty.PipeIndex(1)
                DH_Jct = DH_Out(Count)
            ElseIf JctObjProperty.PipeIndexSigned(1) < 0 Then			'Input Flow Pipe
                Count = JctObjProperty.PipeIndex(1)
                DH_Jct = DH_In(Count)
            End If
            If JctObjProperty.PipeIndexSigned(2) > 0 Then			'Output
                Count = JctObjProperty.PipeIndex(2)
                DH_Jct = DH_Jct + DH_Out(Count)
            ElseIf JctObjProperty.PipeIndexSigned(2) < 0 Then			'Input Control Pipe
                Count = JctObjProperty.PipeIndex(2)
                DH_Jct = DH_Jct + DH_In(Count)
            End If
        ElseIf JctObjProperty.JctType = JunctionTypeEnum.TANK And JctObjProperty.NumberOfPipes = 1 Then
            ' A single-pipe tank takes its one pipe's term.
            If JctObjProperty.PipeIndexSigned(1) > 0 Then 'Connected, so must be a pure branch to nowhere - Work done per mass
                Count = JctObjProperty.PipeIndex(1)
                DH_Jct = DH_Out(Count)
            ElseIf JctObjProperty.PipeIndexSigned(1) < 0 Then 'Connected, so must be a pure branch to nowhere - Work done per mass add
                Count = JctObjProperty.PipeIndex(1)
                DH_Jct = DH_In(Count)
            End If
        Else
            'We don't have a function for  DH at the moment.
            DH_Jct = GetSpecialOutputFlags(3, False)
        End If


    End Function


    ''' <summary>
    ''' Appends one line per pure fluid and per project mixture to the general output list box, with
    ''' molecular weight and gas constant in the preferred unit 16. Runs only when DatabaseSource
    ''' equals 2.
    ''' </summary>
    Friend Sub DispChempakFluidInfo()

        If EXE_Mode And ErrorTrap Then On Error Resume Next
        If SystemData.DatabaseSource <> 2 Then Exit Sub
        Dim FluidChar As String
        Dim Rg_str, Mw_str As String
        Dim Unit_Str As String = ParameterData.PreferredUnits(16)
        Dim Value As Single

        Dim ListBox As System.Windows.Forms.ListBox = FORMOutput.LST_GeneralOutput
        Dim i As Integer
        'First Pure Fluids
        For i = 1 To NumberOfPureFluids
            ' The alias is shown with the real name in brackets only when the two differ.
            If PureFluidNameAlias(i) = PureFluidNames(i) Then
                FluidChar = PureFluidNames(i)
            Else
                FluidChar = PureFluidNameAlias(i) & " (" & PureFluidNames(i) & ")"
            End If
            Unit_Str = ParameterData.PreferredUnits(16)
            Value = Mw_Prop(i)
            Mw_str = FormattedNumber(Value, Value, Value, OutputData.Digits)
            ' The gas constant is converted from Btu/lbm·R to the preferred unit before formatting
            ' to six digits.
            Value = Convert_From_Btu_p_lbm_R(Unit_Str) * Rg_Prop(i)
            Rg_str = FormattedNumber(Value, Value, Value, 6)
            FluidChar = FluidChar & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Molecular Weight", "", "", "", "", "", "") & " =" & Mw_str & " amu, " & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Gas Constant", "", "", "", "", "", "") & " =" & Rg_str & " " & GetCustomDisplayUnit(16, Unit_Str)
            ListBox.Items.Add(FluidChar)
        Next
        'Now Project Fluids
        Dim TempFluid As Fluid
        Dim num As Integer
        For i = 1 To SystemData.NumberOfProjectFluids
            FluidChar = ""
            TempFluid = SystemData.ProjectFluid(i)
            ' Only project fluids with mixture components are listed. The others leave FluidChar
            ' empty and are skipped below.
            If TempFluid.CPNumFluidsInMixture > 0 Then
                If TempFluid.FluidName = TempFluid.FluidNameAlias Or String.IsNullOrEmpty(TempFluid.FluidNameAlias) Then
                    FluidChar = TempFluid.FluidName
                Else
                    FluidChar = TempFluid.FluidNameAlias & " (" & TempFluid.FluidName & ")"
                End If
                ' Mixture values come from the computed OutputRg of any junction using the
                ' mixture. With no such junction, the line says it is not used.
                num = GetAnyJctWhichUsesMixture(TempFluid.FluidName)
                If num > 0 Then
                    ' Molecular weight is taken as the constant divided by the junction's
                    ' OutputRg.
                    Value = CSng(1.9858532979618 / JctObj(num).OutputRg)
                    Mw_str = FormattedNumber(Value, Value, Value, OutputData.Digits)
                    Value = CSng(Convert_From_Btu_p_lbm_R(Unit_Str) * JctObj(num).OutputRg)
                    Rg_str = FormattedNumber(Value, Value, Value, 6)
                    FluidChar = FluidChar & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Molecular Weight", "", "", "", "", "", "") & " =" & Mw_str & " amu, " & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Gas Constant", "", "", "", "", "", "") & " =" & Rg_str & " " & GetCustomDisplayUnit(16, Unit_Str)
                Else
                    FluidChar = FluidChar & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "not used in model", "", "", "", "", "", "")
                End If
            End If
            If Not String.IsNullOrEmpty(FluidChar) Then ListBox.Items.Add(FluidChar)
        Next
    End Sub

    ''' <summary>
    ''' Prints each leg whose type is below POWER and whose absolute flow is at most FlowVal. The
    ''' default of 0 lists only zero-flow legs.
    ''' </summary>
    Friend Sub DbgPrintOpenLegsWithSmallFlow(Optional ByRef FlowVal As Single = 0.0#)
        Dim i As Integer

        For i = 1 To NumSolverLegObjs
            If SolverLegObj(i).LegType < SolverLegTypes.POWER And Math.Abs(SolverLegObj(i).FlowLeg) <= FlowVal Then
                Debug.Print("Leg " & i & " flow = " & CStr(SolverLegObj(i).FlowLeg))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Prints fixed debug values outside EXE mode: junction index 70's stagnation pressure, then
    ''' inlet and outlet stagnation pressure and flow for pipe indices 82, 18 and 23.
    ''' </summary>
    Private Sub DbgPrintOutput()
        If EXE_Mode Then Exit Sub
        Dim i As Integer
        Dim PipeObjProperty As Pipe_Cls
        Debug.Print("Jct 699")
        Debug.Print("Po=" & JctObj(70).OutputPressureStag)

        i = 82
        PipeObjProperty = PipeObj(i)
        Debug.Print("Pipe " & PipeObjProperty.Number)
        Debug.Print("Po In=" & PipeObjProperty.OutputPressureStag(1))
        Debug.Print("Po Out=" & PipeObjProperty.OutputPressureStag(2))
        Debug.Print("Flow=" & PipeObjProperty.OutputFlowPipe)

        i = 18
        PipeObjProperty = PipeObj(i)
        Debug.Print("Pipe " & PipeObjProperty.Number)
        Debug.Print("Po In=" & PipeObjProperty.OutputPressureStag(1))
        Debug.Print("Po Out=" & PipeObjProperty.OutputPressureStag(2))
        Debug.Print("Flow=" & PipeObjProperty.OutputFlowPipe)

        i = 23
        PipeObjProperty = PipeObj(i)
        Debug.Print("Pipe " & PipeObjProperty.Number)
        Debug.Print("Po In=" & PipeObjProperty.OutputPressureStag(1))
        Debug.Print("Po Out=" & PipeObjProperty.OutputPressureStag(2))
        Debug.Print("Flow=" & PipeObjProperty.OutputFlowPipe)

    End Sub


End Module
