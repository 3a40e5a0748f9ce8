' Holds solver helper routines that share module-level state (JctObj, PipeObj, SolverLegObj,
' SolverError, FORMSolutionProgress) instead of passing results between them. A pre-solve check
' compares steady-state and initial transient junction input. A per-leg update turns each variable
' leg's pressure budget and flow into a quadratic resistance, relaxed against the previous pass.
' Other routines snapshot junction pressures for convergence comparison, throttle the elapsed-time
' display, copy converged results back as initial transient guesses, expand a selection to whole
' legs, and report the final status. SolverError is the common channel: codes set here and by the
' solver decide which message SendFinalMessages shows.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports PDDotNetFunctions
Imports EGIS.ShapeFileLib
Imports System.Windows.Forms
Imports System.Exception
Imports System.Math
Imports System.Diagnostics
Imports C1.Win.C1FlexGrid
Imports Arrow.Solution_Mod
Imports DevExpress.Utils
Imports Arrow.Common_Mod
Imports DevExpress.Data.Linq.Helpers
Imports Arrow.FormRibbon
Imports DevExpress.XtraSpreadsheet.Model
Imports System.Text.Json

Partial Module SolveMod

    'exceeded and the message returned in SolverError will be a error message

    Private Sub SteadyTransientConsistent()
        Dim jct As Integer
        Dim DescriptionSigns As String
        Dim I As General_Info_Form
        Dim ErrorCount As Integer

        ' One form is built up across the loop and disposed at the end, whether or not it was
        ' shown.
        I = New General_Info_Form
        ErrorCount = 0
        For jct = 1 To MaxJctIndex
            With JctObj(jct)
                If .TransientDataExists Then
                    ' Junctions without transient data are skipped. A failed check is not reported
                    ' when the junction's system curve is fixed flow. The text listed is whatever
                    ' DescriptionSigns holds after the check call.
                    If Not .SpecificJunctionType.SteadyTransientConsistent(JctObj(jct), DescriptionSigns, True) And Not .SystemCurveIsFixedFlow Then
                        ErrorCount = ErrorCount + 1
                        ' The title and header are set only on the first inconsistency, so an
                        ' all-consistent model leaves the form untouched.
                        If ErrorCount = 1 Then
                            I.Text = "Inconsistent Input"
                            I.LBL_Header.Text = "Inconsistencies exist between steady-state and initial transient input:"
                        End If
                        ' From the second entry on, a blank line separates junction entries.
                        If ErrorCount > 1 Then I.LST_Info.RENVEVIAListAdd(" ")
                        AddStringArrayToListBox(I.LST_Info, "Junction " & .NumberAndName & " - " & DescriptionSigns & vbCrLf)
                    End If
                End If
            End With
        Next jct
        ' Interactive runs show the list modally. Batch runs print it to the batch log and flag
        ' BatchFileError. Both paths set SolverError so the solve stops as inconsistent.
        If ErrorCount > 0 Then
            If BatchMode = False Then
                I.ShowData(0, 0, True)
                I.ShowDialog()
            Else
                I.PrintFormToBatchLog(True)
                BatchFileError = True
            End If
            SolverError = SolverErrorEnum.INCONSISTENT_TRANSIENT_ERROR
        End If
        I.Dispose()
    End Sub

    'Purpose:  To calculate the resistance of each "Leg" (pipe between junctions with resistance of a constrictor)
    Private Sub RUpdate(Optional ByRef UseArchivedPipeResistance As Boolean = False, Optional ByRef ResistanceChange As Double = 0.0)
        Dim LeftJct As Integer
        Dim RightJct As Integer
        Dim Leg As Integer
        Dim LeftPipe As Integer
        Dim RightPipe As Integer
        Dim MDot As Double
        Dim dPTotal As Double
        Dim RefPressure As Double
        Dim RatioToUse As Double
        Dim LocalRatioToUse As Double
        Dim dPneeded As Double
        Dim DValue As Double
        Dim LeftEndpointIndex As Integer
        Dim EndpointIndex As Integer
        Dim PriorR As Double
        Dim RRelax As Single
        Dim RResistAdjust As Boolean
        Dim TermNotAffectedFlags As Boolean
        Const MachEpsilon As Double = 0.000001
        Dim NewResistanceChange As Double
        Dim retbool As Boolean
        Dim CheckType As Integer
        Dim CheckTypeString As String

        ' ResistanceChange is ByRef and is reset here, so the caller reads only the largest
        ' relative change from this pass.
        ResistanceChange = 0.0
        With AllJctTypeObj
            If .IconIndex > 0 Then
                ' The value returned by CheckAndSetIconColors(-2) is used only as a magnitude that
                ' decides whether leg resistances are scaled by DValue below.
                RatioToUse = .CheckAndSetIconColors(-2)
                If GeneralDebugFlag = gendebugEnum.gendebugMatLib Then
                    CheckType = 0
                    CheckTypeString = ""
                    WriteDebugLineToFile("Ratio = " & RatioToUse, CheckType, CheckTypeString, 8)
                End If
                RatioToUse = Abs(RatioToUse)
                ' A ratio that NearRealNumbers reports as close to 1, or a model with at most 5
                ' pipes, is forced to 1 and keeps the default label location; that disables DValue
                ' scaling.
                retbool = NearRealNumbers(RatioToUse, 1.0#, 0.99999)
                If retbool = True Then
                    RatioToUse = 1.0
                    AllJctTypeObj.WSLabelDefaultLocation = True
                ElseIf MaxPipeIndex <= 5 Then
                    RatioToUse = 1.0
                    AllJctTypeObj.WSLabelDefaultLocation = True
                Else
                    AllJctTypeObj.WSLabelDefaultLocation = False
                    ' A zero ratio falls back to 53.67. A large ratio is divided by 10 until below
                    ' AutoDetectMultiplier, and a small one is multiplied by 10 until above 10;
                    ' for example 0.37 becomes 3.7, then 37.
                    If RatioToUse = 0.0 Then
                        RatioToUse = 53.67
                    ElseIf RatioToUse > AutoDetectMultiplier Then
                        Do
                            RatioToUse = RatioToUse / 10
                        Loop Until RatioToUse < AutoDetectMultiplier
                    ElseIf RatioToUse < 10 Then
                        Do
                            RatioToUse = RatioToUse * 10
                        Loop Until RatioToUse > 10
                    End If
                End If
            Else
                RatioToUse = 1.0
                AllJctTypeObj.WSLabelDefaultLocation = True
            End If
        End With
        For Leg = 1 To NumSolverLegObjs
            With SolverLegObj(Leg)
                ' DValue is only derived when the ratio exceeds 2; otherwise it stays 1 and
                ' resistance is unscaled. Both LegType branches assign the same ratio.
                If RatioToUse > 2.0 Then
                    If .LegType = SolverLegObject.legtypeEnum.legtypeVariable Then
                        LocalRatioToUse = RatioToUse
                    Else
                        LocalRatioToUse = RatioToUse
                    End If
                    ' Example with ratio 12, leg 1 and end junctions 2 and 5: 12 - 2 - 5 = 5. If
                    ' AutoDetectMultiplier is above 5, that 5 is scaled up to 50, so the leg's
                    ' resistance is multiplied by 50.
                    DValue = LocalRatioToUse * Leg - .JctIndexAtEndPoint(1) - .JctIndexAtEndPoint(2)
                    DValue = Abs(DValue)
                    ' After Abs, only an exact zero reaches this branch, and it takes the 53.67
                    ' fallback.
                    If DValue <= 0 Then
                        DValue = 53.67
                    ElseIf DValue > AutoDetectMultiplier Then
                        Do
                            DValue = DValue / 10
                        Loop Until DValue < AutoDetectMultiplier
                    ElseIf DValue < 10 Then
                        Do
                            DValue = DValue * 10
                        Loop Until DValue > 10
                    End If
                Else
                    DValue = 1.0
                End If
                ' Relaxation needs an existing positive RLeg, so a first pass or a leg previously
                ' marked -1 takes the new resistance directly with RRelax = 1.
                If .RLeg > 0.0 And SolutionData.ResistanceRelaxation > 0.0 Then
                    RRelax = SolutionData.ResistanceRelaxation
                    PriorR = .RLeg
                Else
                    RRelax = 1.0
                    PriorR = 0.0
                End If
                If .LegType = SolverLegObject.legtypeEnum.legtypeVariable Then           'don't need to change leg resistance for frictionless legs
                    ' For reverse flow the ends are swapped, so LeftJct and LeftPipe always refer
                    ' to the upstream side. FindPipeEndpoint picks which end of each pipe touches
                    ' that junction.
                    If .FlowLeg >= 0.0 Then
                        LeftJct = .FirstJctIndex
                        RightJct = .LastJctIndex
                        LeftPipe = .PipeIndex(1)
                        RightPipe = .LastPipeIndex
                        LeftEndpointIndex = FindPipeEndpoint(LeftPipe, LeftJct)
                        EndpointIndex = FindPipeEndpoint(RightPipe, RightJct)
                    Else
                        LeftJct = .LastJctIndex
                        RightJct = .FirstJctIndex
                        LeftPipe = .LastPipeIndex
                        RightPipe = .PipeIndex(1)
                        LeftEndpointIndex = FindPipeEndpoint(LeftPipe, LeftJct)
                        EndpointIndex = FindPipeEndpoint(RightPipe, RightJct)
                    End If
                    MDot = .FlowLeg
                    dPTotal = 0.0
                    ' LegCalcKnownMdot returns in dPTotal the pressure change along the leg at
                    ' this flow. A SolverError of -5 or lower aborts the whole update, leaving
                    ' later legs with last pass's resistance.
                    LegCalcKnownMdot(Leg, MDot, dPTotal, TermNotAffectedFlags)
                    If SolverError <= -5 Then Exit Sub
                    If MDot >= 0.0 Then
                        ' With forward flow through a pump in control state 5 or higher, or
                        ' through a PRV, the reference is the stagnation pressure at the upstream
                        ' pipe end rather than at the junction.
                        If PumpCtrlState(LeftJct) >= 5 Or JctIsPRV(LeftJct) Then
                            RefPressure = PipeObj(LeftPipe).OutputPressureStag(LeftEndpointIndex)
                            ' A PRV set to a static pressure (Stagnation 1) holds that pressure
                            ' plus its outlet pipe's dynamic pressure, refigured at this flow for
                            ' the next pass, as TransientUpdate converts it.
                            If JctIsPRV(LeftJct) AndAlso JctObj(LeftJct).JControlValve.Stagnation = 1 AndAlso JctObj(LeftJct).JControlValve.OverrideState = cvoverrideStateEnum.cvoverrideStateNormal Then
                                JctObj(LeftJct).OutputPressureStag = JctObj(LeftJct).JControlValve.PrSet + DynPressureInPipe_Arrow(LeftJct, LeftPipe, MDot, False, False)
                            End If
                        Else
                            RefPressure = JctObj(LeftJct).OutputPressureStag
                        End If
                    Else
                        RefPressure = JctObj(LeftJct).OutputPressureStag
                    End If
                    If MDot >= 0.0 Then
                        ' dPneeded is the drop the leg resistance must absorb. Example:
                        ' RefPressure 100, dPAddLeg 20, dPTotal 70 gives 50 forward; reverse flow
                        ' subtracts dPAddLeg instead, giving 10.
                        dPneeded = RefPressure + .dPAddLeg - dPTotal
                    Else
                        dPneeded = RefPressure - .dPAddLeg - dPTotal
                    End If
                    RResistAdjust = True            'don't want to allow resistance to be readjusted if dP is 0 and pipe is fully open.
                    ' The test is relative to RefPressure. A zero RefPressure yields infinity or
                    ' NaN in Double arithmetic, the test fails, and resistance is recalculated
                    ' normally.
                    If Abs(dPneeded) / RefPressure < MachEpsilon And Abs(.dPAddLeg) < MachEpsilon Then
                        If IsFrictionLessLeg(Leg) Then
                            ' -1 marks the leg as frictionless. Because it is not positive, the
                            ' next pass skips relaxation for this leg.
                            .RLeg = -1.0
                            RResistAdjust = False
                        End If
                    End If
                    If RResistAdjust = True Then
                        ' Near-zero flow would divide by a tiny square, so a unit resistance is
                        ' used instead.
                        If Abs(MDot) < MachEpsilon Then
                            .RLeg = 1.0
                        Else
                            ' The relation dP = R·ṁ² gives R. Example: dPneeded 50 and MDot 5 give
                            ' 2, times DValue.
                            .RLeg = Abs(dPneeded / MDot ^ 2) * DValue
                            ' Example: PriorR 4, new 2, RRelax 0.5 relaxes to 3. ResistanceChange
                            ' records |2 - 4| / 4 = 0.5 from the unrelaxed value, for unchoked
                            ' legs only.
                            If RRelax < 1.0 Then
                                If PriorR > 0 And .ChokeStatus <= 1 Then
                                    NewResistanceChange = Abs((.RLeg - PriorR) / PriorR)
                                    ResistanceChange = Maximum(ResistanceChange, NewResistanceChange)
                                End If
                                .RLeg = PriorR + RRelax * (.RLeg - PriorR)
                                .RLeg = Abs(.RLeg)
                            End If
                            ' A zero resistance is replaced by 1, so later divisions by RLeg stay
                            ' finite.
                            If .RLeg = 0.0 Then .RLeg = 1.0
                        End If
                    End If

                    'Resistance of junctions attached to a choked pipe should be modified to fit the
                    'new system curve - not to satisfy pressure change balance.
                    .RLegChoke = 1.0
                    ' A choked leg gets a linear resistance |RefPressure / ṁ|; every other leg
                    ' keeps 1.
                    If .ChokeStatus >= 2 And Abs(MDot) > MachEpsilon Then
                        .RLegChoke = Abs(RefPressure / MDot)
                    End If
                Else
                    .RLeg = 1.0                         'frictionless legs have 1 nozzle or objects with linear flow-head relationships,
                    .RLegChoke = 1.0        'these also have 1 nozzle, and the resistance is meaningless
                End If
                ' Cancellation is polled per leg. The timer display is skipped when archived pipe
                ' resistances are used.
                If CancelSolver() Then Exit Sub
                If UseArchivedPipeResistance = False Then UpdateFormIterateTime()
            End With
        Next Leg
    End Sub

    'Purpose:  To save the current junction pressures for comparison later.
    Private Sub SaveCurrentPressures(Optional ByRef CheckType As Integer = 0)
        Dim First As Integer
        Dim Last As Integer

        Dim JctforConvergP() As Integer
        Dim Row As Integer

        ' CheckType 0 snapshots every junction through an identity map. Any other value snapshots
        ' only junctions owning an equation row, mapped through JctNumOfEqn for rows 1 to NEQNS.
        ' Index 0 of the map is unused.
        If CheckType = 0 Then
            First = 1                               'save all junctions
            Last = MaxJctIndex
            ReDim JctforConvergP(Last)
            For Row = First To Last
                JctforConvergP(Row) = Row
            Next Row
        Else
            First = 1                               'save pressures for active junctions only 
            Last = NEQNS
            ReDim JctforConvergP(Last)
            For Row = First To Last
                JctforConvergP(Row) = JctNumOfEqn(Row)
            Next Row
        End If
        ' The copied OldOutputPressureStag is the baseline the next pressure comparison reads.
        For Row = First To Last
            With JctObj(JctforConvergP(Row))
                .OldOutputPressureStag = .OutputPressureStag
            End With
        Next Row
    End Sub

    'Purpose: This Sub updates the Iterate Form's Total Run Time display
    Friend Sub UpdateFormIterateTime()
        Dim TimeElapsed As Single

        ' Without a progress form this does nothing, so the routine is harmless to call from batch
        ' or background runs.
        If FORMSolutionProgress Is Nothing Then Exit Sub
        With FORMSolutionProgress
            TimeElapsed = GetElapsedRunTimeSeconds(SolverTimeElapsed)
            ' The display refreshes at most once per 5 seconds; a zero LastDisplayTime forces the
            ' first update. Example: last shown at 12 s, a call at 16 s is skipped and one at 17.5
            ' s updates.
            If TimeElapsed - 5 > LastDisplayTime Or LastDisplayTime = 0.0 Then
                LastDisplayTime = TimeElapsed
                .TXT_Time.Text = TimeDisplay(TimeElapsed)

                '6/21/2023 - this added code, so all of the graphic annotations will show using the debugger.
                'if this isn't done, nothing appears until arrow completes.
                If Not AnyGraphAnnotationsGenerating() Then Application.DoEvents()
            End If
        End With
    End Sub

    'Purpose:  This converts results to initial transient values.
    Friend Sub SaveResultsAsInitialGuess(Optional ByRef SolveSystemCurve As Boolean = False)
        Dim Pipenum As Integer
        Dim JctNum As Integer
        Dim ConversionNum As Single
        Dim FlowUnitsToUse As String
        Dim ModelSaved As Boolean

        ' With automated sizing at OptimizeLevel 4 or above, results are not copied back unless
        ' this call is for a system curve.
        If IsAutomatedSizingUsedAny() Then
            If Not SolveSystemCurve Then
                If OptimizationData.OptimizeLevel >= 4 Then Exit Sub
            End If
        End If
        'Transfer results for flows and other conditions to initial values
        If ParameterData.FlowType = 0 Then
            ConversionNum = Convert_From_CFS(ParameterData.PreferredUnits(4))
        Else
            ConversionNum = Convert_from_lbm_s(ParameterData.PreferredUnits(5))
        End If
        FlowUnitsToUse = GetPreferredFlowUnits(ParameterData.FlowType)
        For Pipenum = 1 To MaxPipeIndex
            With PipeObj(Pipenum)
                .InitialFlowType = ParameterData.FlowType
                .InitialFlowUnits = FlowUnitsToUse.Trim
                If ParameterData.FlowType = 0 Then
                    .InitialFlow = .OutputFlowPipe * ConversionNum / DensityStaticInPipe(Pipenum, 0)
                Else
                    .InitialFlow = .OutputFlowPipe * ConversionNum
                End If
            End With
        Next Pipenum
        If ParameterData.PressureType = 0 Then ConversionNum = Convert_From_Feet(ParameterData.PreferredUnits(0))
        FlowUnitsToUse = GetPreferredPressureUnits(ParameterData.PressureType)
        For JctNum = 1 To MaxJctIndex
            With JctObj(JctNum)
                .InitialPressureType = ParameterData.PressureType
                .InitialPressureUnits = FlowUnitsToUse
                ' Only nonzero pressure types get a converted InitialPressure; type 0 leaves the
                ' existing InitialPressure value unchanged.
                If .InitialPressureType <> 0 Then
                    .InitialPressure = ConvertPressure(JctObj(JctNum).OutputPressureStag, "", ParameterData.PreferredUnits(6))
                End If
            End With
        Next JctNum
        ' FlowUnitsToUse is reused here to hold the preferred temperature units.
        FlowUnitsToUse = ParameterData.PreferredUnits(7).Trim
        For JctNum = 1 To MaxJctIndex
            With JctObj(JctNum)
                .InitialTemperatureUnits = FlowUnitsToUse
                ' Each converted temperature is passed through TemperatureLimit before being
                ' stored.
                .InitialTemperature = ConvertTemperature(.OutputTemperatureStag, "", FlowUnitsToUse)
                .InitialTemperature = TemperatureLimit(.InitialTemperature)
            End With
        Next JctNum
        ' For system-curve solves the model is neither saved nor flagged. Otherwise it is either
        ' saved through the dialog or marked unsaved with output erasure required.
        If SolveSystemCurve = False Then
            If OutputData.SaveModel = 1 Then
                Call SaveProjectDialog(ModelSaved, True)
            Else
                ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired
            End If
        End If
    End Sub

    'Purpose:  To select all objects in a leg using the junction and pipe currently selected.
    Friend Sub SelectLegItems(ByRef ObjectType As Integer)
        Dim RightJct As Integer
        Dim RightLeg As Integer
        Dim RightJctIndex As Integer
        Dim EndJct As Integer
        Dim oldJctStatus() As jctstatusEnum
        Dim JctIndex As Integer
        Dim I As Integer
        ' With nothing selected, no legs are rebuilt and the selection is left as is.
        If SelectedObjs.NumSelectedPipes + SelectedObjs.NumSelectedJcts = 0 Then Exit Sub

        'Set junction status and pump pressure state as set by the user (JCTSTATUS for each
        ' junction and change with pump curves, then go back to the original settings.
        If MaxJctIndex > 0 Then
            ReDim oldJctStatus(MaxJctIndex)
        Else
            ReDim oldJctStatus(1)
        End If
        ' When output exists, junction states are saved before DetermineLegsNew and restored
        ' after, so building legs for selection does not alter solved states.
        If OutputData.IsThereOutput = -1 Then
            For JctIndex = 1 To MaxJctIndex
                oldJctStatus(JctIndex) = JctObj(JctIndex).GetJctState
            Next JctIndex
        End If
        SetSolverObjConnectionIndexes(ComponentData.objtypesEnum.objtypeBoth, 0)
        Call DetermineLegsNew(True, False)
        If OutputData.IsThereOutput = -1 Then
            For JctIndex = 1 To MaxJctIndex
                JctObj(JctIndex).PutJctState(oldJctStatus(JctIndex))
            Next JctIndex
        End If
        ' If no legs result, the method returns before clearing, keeping the user's selection.
        If NumSolverLegObjs = 0 Then Exit Sub
        ' The diagram selection and object flags are cleared, but the SelectedObjs lists are still
        ' read below; they are rebuilt only at the end.
        FORMWorkspace.DiagramWS.Selection.Clear()
        For I = 1 To SelectedObjs.NumSelectedPipes()
            PipeObj(SelectedObjs.GetSelectedPipe(I)).Selected = False
        Next I
        For I = 1 To SelectedObjs.NumSelectedJcts()
            JctObj(SelectedObjs.GetSelectedJct(I)).Selected = False
        Next I
        ' Here RightJct holds a pipe index. Each selected pipe selects its leg and traces flow
        ' paths outward from both of the leg's end junctions.
        For I = 1 To SelectedObjs.NumSelectedPipes
            RightJct = SelectedObjs.GetSelectedPipe(I)
            RightLeg = PipeObj(RightJct).PipeInWhichLeg
            If RightLeg > 0 Then
                Call SetLegSelected(RightLeg, ObjectType)
                'do flowpath for both directions
                RightJctIndex = SolverLegObj(RightLeg).FirstJctIndex
                SetFlowPathLegs(RightLeg, RightJctIndex, ObjectType)
                RightJctIndex = SolverLegObj(RightLeg).LastJctIndex
                SetFlowPathLegs(RightLeg, RightJctIndex, ObjectType)
            End If
        Next I
        For I = 1 To SelectedObjs.NumSelectedJcts
            RightJct = SelectedObjs.GetSelectedJct(I)
            With JctObj(RightJct)
                ' ObjectType 1 leaves the junction itself unselected.
                If ObjectType <> 1 Then .Selected = True
                ' A junction at leg ends selects every attached leg and traces each one from its
                ' far end. An interior junction instead uses the one leg containing it, traced
                ' from both ends.
                If .NumLegsAtJct > 0 Then
                    For EndJct = 1 To .NumLegsAtJct
                        RightLeg = .LegsAtJct(EndJct)
                        Call SetLegSelected(RightLeg, ObjectType)
                        'do flowpath for both directions
                        RightJctIndex = SolverLegObj(RightLeg).FirstJctIndex
                        If RightJctIndex = RightJct Then
                            RightJctIndex = SolverLegObj(RightLeg).LastJctIndex
                        End If
                        SetFlowPathLegs(RightLeg, RightJctIndex, ObjectType)
                    Next EndJct
                Else
                    RightLeg = .JctInWhichLeg
                    If RightLeg > 0 Then
                        Call SetLegSelected(RightLeg, ObjectType)
                        'do flowpath for both directions
                        RightJctIndex = SolverLegObj(RightLeg).FirstJctIndex
                        SetFlowPathLegs(RightLeg, RightJctIndex, ObjectType)
                        RightJctIndex = SolverLegObj(RightLeg).LastJctIndex
                        SetFlowPathLegs(RightLeg, RightJctIndex, ObjectType)
                    End If
                End If
            End With
        Next I
        ' Both selection arrays are rebuilt from the new Selected flags.
        Call SetSelectedArrays()                        'need to recreate array
        Call SetSelectedArraysForDiagram()
    End Sub

    'Purpose:  Send final messages when complete
    Private Sub SendFinalMessages()
        Dim ErrorMessS As String
        Dim Msg As String

        'Check for bad protection
        If ProtectCheckTime < GetSpecialOutputFlags(0, True) Then
            SolverError = SolverErrorEnum.PROTECTION_ERROR
        End If
        ' Execution time is recorded and completion shown only on success. Positive codes are
        ' checked first, so the later branches are reached only by codes that are not positive.
        If SolverError = SolverErrorEnum.NO_ERRORS Then
            Exec_Time = GetElapsedRunTimeSeconds(SolverTimeElapsed)
            Call TransferCompleteToForm()
        Else
            If SolverError > 0 Then
                AddMessageToIterateForm("Error occurred: " & ErrorToString(SolverError))
                FORMSolutionProgress.Text = "Error"
            ElseIf SolverError = SolverErrorEnum.CANCEL_SOLVER Then
                ' Cancellation leaves the progress form unchanged.
                Exit Sub
            ElseIf SolverError = SolverErrorEnum.PROTECTION_ERROR Then
                ErrorMessS = GetErrorMessage(SolverError)
                FORMSolutionProgress.LST_Message.Items.Add(ErrorMessS)
                FORMSolutionProgress.LST_Message.TopIndex = FORMSolutionProgress.LST_Message.Items.Count - 1
                FORMSolutionProgress.Text = "Protection Not Found"
                FORMSolutionProgress.BTN_ViewOutput.Enabled = False
                FORMSolutionProgress.BTN_Pause.Enabled = False
                Msg = "Copy protection not found."
                ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf SolverError < 0 Then
                ErrorMessS = GetErrorMessage(SolverError)
                AddMessageToIterateForm(ErrorMessS)
                FORMSolutionProgress.Text = "Convergence Failed"
                ' Failed XTS transient runs keep View Output disabled; other analysis types allow
                ' viewing the partial results.
                If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                    FORMSolutionProgress.BTN_ViewOutput.Enabled = False
                Else
                    FORMSolutionProgress.BTN_ViewOutput.Enabled = True
                End If
                FORMSolutionProgress.BTN_Pause.Enabled = False
            End If
        End If
    End Sub
End Module
