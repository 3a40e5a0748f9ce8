' Copies each junction's solver-side design-variable values into the quantities the network solver
' reads: junction flows, stagnation and static pressures, temperatures, loss constants in
' JctConstant, and the solver special condition. It does this for one junction or for all of them.
' Only junctions flagged dirty are recomputed, but the flags of every visited junction are
' cleared. The changes seen in the loop are gathered into Boolean flags. After the loop, those
' flags choose between a full rebuild of model status, leg status and flow groups, and a lighter
' refresh of known flows and flow-group mapping. When FromUnArchive is True, both are skipped and
' only the spray update can run.
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraBars
Imports Arrow.clsCustomEvents
Imports DevExpress.XtraCharts
Imports DevExpress.Utils
Imports DevExpress.Data.Helpers
Imports DevExpress.XtraSpreadsheet.Commands
Imports DevExpress.XtraSpreadsheet.Menu

Partial Module SolveMod

    ''' <summary>
    ''' LocalJctIndex greater than zero limits the scan to that one junction, and zero scans 1 to
    ''' MaxJctIndex. SpecialJctChange is only read here. When it is True, each visited junction's
    ''' solver special condition is reset from its input condition, and the full rebuild is forced.
    ''' FromUnArchive suppresses both the full and the light post-loop refresh.
    ''' </summary>
    Friend Sub UpdateSolverDataAffectedByDesignVariables(
                       Optional ByVal LocalJctIndex As Integer = 0,
                       Optional ByRef SpecialJctChange As Boolean = False,
                       Optional ByRef FromUnArchive As Boolean = False)

        Dim LegIndex, PipeIndex As Integer
        Dim PrevSpecialJctCond, JctIndex, UpJctNum As Integer
        Dim i As Integer, JctEnd, Jct As Integer
        Dim ConfigStatus As Integer

        Dim CFactor, FlowArea, Aray, UpJctTemp, TempValue As Single
        Dim SpecialStatusChange, SpeedJctChange, FlowJctChange, PresJctChange, SpecialJctExists As Boolean
        Dim SprayJctExists, SpecialControlPoint As Boolean
        Dim SpecialValveChange, TanksExist, Found As Boolean

        Dim JctDVCounted(MaxJctIndex) As Boolean

        ' These flags gather results across all junctions in the loop. Each starts False and is
        ' only ever raised, so one changed junction is enough to trigger the post-loop work for
        ' the whole model.
        SpecialStatusChange = False
        TanksExist = False
        FlowJctChange = False
        PresJctChange = False
        SpecialJctExists = False

        SpecialControlPoint = False
        SpecialValveChange = False
        SprayJctExists = False

        ' For example, LocalJctIndex = 5 gives a loop from 5 to 5, while the default 0 gives a
        ' loop from 1 to MaxJctIndex.
        If LocalJctIndex > 0 Then
            JctIndex = LocalJctIndex
            JctEnd = LocalJctIndex
        Else
            JctIndex = 1
            JctEnd = MaxJctIndex
        End If

        Dim SprayHoleArea, TempFlowRatio As Single

        For Jct = JctIndex To JctEnd
            With JctObj(Jct)


                ' The elevation flag is read before the dirty check, so it counts for every
                ' junction in range, dirty or not. It is cleared further down regardless.
                If .GSCDesignVariableElevation Then SpecialControlPoint = True

                ' Non-dirty junctions skip all recomputation but still have their flags cleared
                ' and, when SpecialJctChange is set, their special condition reset.
                If JctObj(Jct).GSCDesignVariableDirty Then

                    Select Case JctObj(Jct).JctType
                        Case JunctionTypeEnum.BRANCH
                            With .JBranch
                                ' The previous flow is kept so that a change can be detected after
                                ' FlowJct is overwritten with the boundary flow. The overwrite
                                ' happens only while the junction is in the design-variable
                                ' special condition.
                                TempValue = JctObj(Jct).FlowJct

                                If JctObj(Jct).SpecialConditionSolver = specConSolverDesignVariable Then
                                    JctObj(Jct).FlowJct = .BoundaryFlowSolver
                                End If

                                SpeedJctChange = False

                                ' A flow change at a junction touching any variable-type leg is
                                ' counted only locally in SpeedJctChange, so it does not raise
                                ' FlowJctChange. In that case the light path does not re-read
                                ' known leg flows.
                                If Not NearRealNumbers(TempValue, JctObj(Jct).FlowJct, 0.99999) Then
                                    For i = 1 To JctObj(Jct).NumLegsAtJct
                                        If SolverLegObj(JctObj(Jct).LegsAtJct(i)).LegType = SolverLegObject.legtypeEnum.legtypeVariable Then
                                            SpeedJctChange = True
                                            Exit For
                                        End If
                                    Next i
                                    If Not SpeedJctChange Then FlowJctChange = True
                                End If
                            End With
                        Case JunctionTypeEnum.TANK
                            With .JTank
                                ' Marks that a tank was processed; the loop below walks the tank's
                                ' pipes using their signed indexes and output flow direction.
                                TanksExist = True
                                Found = False
                                For i = 1 To JctObj(Jct).NumberOfPipes
                                    PipeIndex = JctObj(Jct).PipeIndex(i)

                                    If Found Then PipeObj(PipeIndex).SetEndElevationsToJcts()

                                    If (PipeObj(PipeIndex).SpecialConditionSolver = specConClosedBranch) _
                                    And (PipeObj(PipeIndex).SpecialCondition = specConSolverDesignVariable) Then
                                        UpJctNum = FindPipeEndpoint(PipeIndex, Jct)
                                    Else
                                        If (JctObj(Jct).PipeIndexSigned(i) > 0 And PipeObj(PipeIndex).OutputFlowPipe > 0) _
                                        Or (JctObj(Jct).PipeIndexSigned(i) < 0 And PipeObj(PipeIndex).OutputFlowPipe < 0) Then
                                            Continue For
                                        End If
                                    End If
                                Next i

                                ' The tank surface pressure becomes the junction stagnation
                                ' pressure. Temperature is copied, and clipped through
                                ' TemperatureLimit, only when heat transfer is modeled.
                                JctObj(Jct).OutputPressureStag = .SurfacePressureSolver
                                If IsHeatTransferModeled() Then
                                    JctObj(Jct).OutputTemperatureStag = .TemperatureSolver
                                    JctObj(Jct).OutputTemperatureStag = TemperatureLimit(JctObj(Jct).OutputTemperatureStag)
                                End If
                            End With
                        Case JunctionTypeEnum.FLOW_KNOWN
                            With .JFlowKnown
                                ' Position 0 takes FlowSolver with its sign, and Position 1
                                ' negates it. For example, FlowSolver 2.5 at Position 1 gives
                                ' FlowJct -2.5. The flag is raised only when NearRealNumbers
                                ' reports the old and new values as not close at tolerance
                                ' 0.99999.
                                Select Case .Position
                                    Case 0
                                        If Not NearRealNumbers(JctObj(Jct).FlowJct, .FlowSolver, 0.99999) Then
                                            JctObj(Jct).FlowJct = .FlowSolver
                                            FlowJctChange = True
                                        End If
                                    Case 1
                                        If Not NearRealNumbers(JctObj(Jct).FlowJct, -.FlowSolver, 0.99999) Then
                                            JctObj(Jct).FlowJct = -.FlowSolver
                                            FlowJctChange = True
                                        End If
                                End Select
                                ' An exactly zero flow switches the junction from design variable
                                ' to closed branch, and any nonzero flow switches it back. Because
                                ' the comparison is exact, a tiny nonzero flow keeps the branch
                                ' open. Each switch raises SpecialStatusChange and so forces the
                                ' full rebuild.
                                If (JctObj(Jct).FlowJct = 0) And _
                                (JctObj(Jct).SpecialConditionSolver = specConSolverDesignVariable) Then
                                    JctObj(Jct).SpecialConditionSolver = specConClosedBranch
                                    SpecialStatusChange = True
                                ElseIf (JctObj(Jct).FlowJct <> 0) And _
                                (JctObj(Jct).SpecialConditionSolver = specConClosedBranch) Then
                                    JctObj(Jct).SpecialConditionSolver = specConSolverDesignVariable
                                    SpecialStatusChange = True
                                End If

                                If IsHeatTransferModeled() Then
                                    ' Temperature_InFlowPipe is indexed by junction. The limited
                                    ' inflow temperature is written to both the stagnation and the
                                    ' static outputs.
                                    Temperature_InFlowPipe(Jct) = .TemperatureSolver
                                    JctObj(Jct).OutputTemperatureStag = TemperatureLimit(Temperature_InFlowPipe(Jct))
                                    JctObj(Jct).OutputTemperatureStatic = TemperatureLimit(Temperature_InFlowPipe(Jct))
                                End If
                            End With
                        Case JunctionTypeEnum.PRESSURE_KNOWN
                            With .JPresKnown
                                ' Static pressure receives the same value only when the source is
                                ' not defined as a stagnation source; otherwise only stagnation
                                ' pressure is set.
                                JctObj(Jct).OutputPressureStag = .PressureSolver
                                If Not IsSourceJctStagnation(Jct) Then JctObj(Jct).OutputPressureStatic = .PressureSolver
                                If IsHeatTransferModeled() Then
                                    Temperature_InFlowPipe(Jct) = .TemperatureSolver
                                    JctObj(Jct).OutputTemperatureStag = TemperatureLimit(Temperature_InFlowPipe(Jct))
                                End If
                            End With
                        ' These types, and the other empty cases below, have nothing recomputed
                        ' here, though their dirty and elevation flags are still cleared after the
                        ' Select.
                        Case jtypHGL, jtypEGL, jtypBPV
                        Case JunctionTypeEnum.VALVE
                            With .JValve
                                ' Loss types 0 and 7 derive K from Cv or Kv through
                                ' K_From_Cv_Or_Kv_Arrow at the current output flow of the chosen
                                ' pipe. Loss type 1 takes the loss value directly. In all three
                                ' cases the multiplier is applied afterward, below the Select.
                                Select Case .LossType
                                    Case 0
                                        ' The pipe is chosen by the sign of the junction's first
                                        ' signed pipe index: pipe 1 if that index is positive,
                                        ' otherwise pipe 2.
                                        If JctObj(Jct).PipeIndexSigned(1) > 0 Then
                                            PipeIndex = JctObj(Jct).PipeIndex(1)
                                        Else
                                            PipeIndex = JctObj(Jct).PipeIndex(2)
                                        End If
                                        CFactor = .LossValue(diaChangeEnum.diaSolver)
                                        JctConstant(Jct, 0) = K_From_Cv_Or_Kv_Arrow(Jct, PipeObj(PipeIndex).OutputFlowPipe)

                                    Case 1
                                        JctConstant(Jct, 0) = .LossValue(diaChangeEnum.diaSolver)

                                    Case 7
                                        If JctObj(Jct).PipeIndexSigned(1) > 0 Then
                                            PipeIndex = JctObj(Jct).PipeIndex(1)
                                        Else
                                            PipeIndex = JctObj(Jct).PipeIndex(2)
                                        End If

                                        Aray = .LossValue(diaChangeEnum.diaSolver)
                                        JctConstant(Jct, 0) = K_From_Cv_Or_Kv_Arrow(Jct, PipeObj(PipeIndex).OutputFlowPipe)
                                End Select

                                JctConstant(Jct, 0) = JctConstant(Jct, 0) * .LossMultiplierValue

                                ' A negative constant after the multiplier closes the branch. For
                                ' example, K = -1 in the design-variable condition becomes closed
                                ' branch, and any K of 0 or more reopens a closed one. Either
                                ' switch forces the full rebuild.
                                If (JctConstant(Jct, 0) < 0) And (JctObj(Jct).SpecialConditionSolver = specConSolverDesignVariable) Then
                                    JctObj(Jct).SpecialConditionSolver = specConClosedBranch
                                    SpecialStatusChange = True
                                ElseIf (JctConstant(Jct, 0) >= 0) And (JctObj(Jct).SpecialConditionSolver = specConClosedBranch) Then
                                    JctObj(Jct).SpecialConditionSolver = specConSolverDesignVariable
                                    SpecialStatusChange = True
                                End If
                            End With
                        Case JunctionTypeEnum.CONTROL_VALVE
                            With .JControlValve
                                ' Types 0 and 1 take the pressure set point from
                                ' PressureControlSolver. When Stagnation is 1, they add the
                                ' dynamic pressure of pipe 2 (type 0) or pipe 1 (type 1) at that
                                ' pipe's current output flow. Only type 0 raises PresJctChange,
                                ' which leads the light path to call
                                ' ResetControlledDischargePressureJcts.
                                Select Case .ValveType
                                    Case 0
                                        .PrSet = .PressureControlSolver
                                        If .Stagnation = 1 Then
                                            PipeIndex = JctObj(Jct).PipeIndex(2)
                                            .PrSet = .PrSet + DynPressureInPipe_Arrow(Jct, PipeIndex, PipeObj(PipeIndex).OutputFlowPipe, False, False)
                                        End If
                                        PresJctChange = True
                                        JctObj(Jct).OutputPressureStag = .PrSet
                                    Case 1
                                        .PrSet = .PressureControlSolver
                                        If .Stagnation = 1 Then
                                            PipeIndex = JctObj(Jct).PipeIndex(1)
                                            .PrSet = .PrSet + DynPressureInPipe_Arrow(Jct, PipeIndex, PipeObj(PipeIndex).OutputFlowPipe, False, False)
                                        End If
                                        JctObj(Jct).OutputPressureStag = .PrSet

                                    Case 2
                                        ' With ControlType 1 the already stored FlowControlSolver
                                        ' is used as is. With ControlType 0 the volumetric set
                                        ' flow is turned into mass flow with getDensity(1); for
                                        ' example, 0.1 × 1000 gives 100.
                                        If .ControlType = 1 Then
                                        ElseIf .ControlType = 0 Then
                                            .FlowControlSolver = .FlowControlVolFlow(diaChangeEnum.diaSolver) * .getDensity(1)
                                        End If

                                        If Not NearRealNumbers(JctObj(Jct).FlowJct, .FlowControlSolver, 0.99999) Then
                                            JctObj(Jct).FlowJct = .FlowControlSolver
                                            FlowJctChange = True
                                        End If

                                        If (JctObj(Jct).FlowJct = 0) And (JctObj(Jct).SpecialConditionSolver = specConSolverDesignVariable) Then
                                            JctObj(Jct).SpecialConditionSolver = specConClosedBranch
                                            SpecialStatusChange = True
                                        ElseIf (JctObj(Jct).FlowJct <> 0) And (JctObj(Jct).SpecialConditionSolver = specConClosedBranch) Then
                                            JctObj(Jct).SpecialConditionSolver = specConSolverDesignVariable
                                            SpecialStatusChange = True
                                        End If
                                    Case 3
                                        ' Type 3 stores the pressure control value itself as the
                                        ' junction constant, with no multiplier.
                                        JctConstant(Jct, 0) = .PressureControlSolver
                                End Select
                            End With
                        Case JunctionTypeEnum.CHECK_VALVE
                            With .JCheckValve
                                ' Here the multiplier is applied inline for every loss type. For
                                ' type 1 the formula is LossValue / BaseAreaRatio ^ 2 ×
                                ' multiplier, where ^ binds first. For example, loss 2, ratio 0.5
                                ' and multiplier 1.5 give 2 / 0.25 × 1.5 = 12.
                                Select Case .LossType
                                    Case 0
                                        If JctObj(Jct).PipeIndexSigned(1) > 0 Then
                                            PipeIndex = JctObj(Jct).PipeIndex(1)
                                        Else
                                            PipeIndex = JctObj(Jct).PipeIndex(2)
                                        End If
                                        JctConstant(Jct, 0) = K_From_Cv_Or_Kv_Arrow(Jct, PipeObj(PipeIndex).OutputFlowPipe) * .LossMultiplierValue
                                    Case 1
                                        JctConstant(Jct, 0) = (.LossValue(diaChangeEnum.diaSolver) / JctObj(Jct).BaseAreaRatio() ^ 2 * .LossMultiplierValue)
                                    Case 7
                                        If JctObj(Jct).PipeIndexSigned(1) > 0 Then
                                            PipeIndex = JctObj(Jct).PipeIndex(1)
                                        Else
                                            PipeIndex = JctObj(Jct).PipeIndex(2)
                                        End If
                                        JctConstant(Jct, 0) = K_From_Cv_Or_Kv_Arrow(Jct, PipeObj(PipeIndex).OutputFlowPipe) * .LossMultiplierValue
                                End Select
                            End With
                        Case jtypRegen
                        Case JunctionTypeEnum.ORIFICE
                            With .JOrifice
                                ' Orifice types 0 and 1 use the area-ratio formula. Other types
                                ' depend on LossType, and for loss types other than 0, 1 and 14
                                ' JctConstant keeps its previous value.
                                If .OrificeType <= 1 Then
                                    JctConstant(Jct, 0) = (.LossValue(diaChangeEnum.diaSolver) / JctObj(Jct).BaseAreaRatio() ^ 2 * .LossMultiplierValue)
                                Else
                                    Select Case .LossType
                                        Case 0
                                            ' The flow-area ratio multiplied by pipe 1's reduced
                                            ' area reduces algebraically to FlowAreaSolver, giving
                                            ' LossValue × FlowAreaSolver × multiplier. A loss
                                            ' value of 0 or less leaves JctConstant unchanged.
                                            TempFlowRatio = .FlowAreaSolver / PipeObj(JctObj(Jct).PipeIndex(1)).Area(diaChangeEnum.diaSolverReduced)
                                            If .LossValue(diaChangeEnum.diaSolverReduced) > 0 Then
                                                JctConstant(Jct, 0) = .LossValue(diaChangeEnum.diaSolverReduced) * TempFlowRatio * PipeObj(JctObj(Jct).PipeIndex(1)).Area(diaChangeEnum.diaSolverReduced) * .LossMultiplierValue
                                            End If
                                        Case 1
                                            JctConstant(Jct, 0) = (.LossValue(diaChangeEnum.diaSolver) / JctObj(Jct).BaseAreaRatio() ^ 2 * .LossMultiplierValue)
                                        Case 14
                                            TempFlowRatio = .FlowAreaSolver / PipeObj(JctObj(Jct).PipeIndex(1)).Area(diaChangeEnum.diaSolverReduced)
                                            If .LossValue(diaChangeEnum.diaSolverReduced) > 0 Then
                                                JctConstant(Jct, 0) = .LossValue(diaChangeEnum.diaSolverReduced) * TempFlowRatio * PipeObj(JctObj(Jct).PipeIndex(1)).Area(diaChangeEnum.diaSolverReduced) * .LossMultiplierValue
                                            End If
                                    End Select
                                End If
                            End With
                        Case jtypVenturi
                            With .JVenturi
                                JctConstant(Jct, 0) = (.LossValue(diaChangeEnum.diaSolver) / JctObj(Jct).BaseAreaRatio() ^ 2 * .LossMultiplierValue)
                            End With
                        Case jtypScreen
                            With .JScreen
                                ' Only LossType 1 updates the screen constant. Both ScreenType
                                ' branches compute the same area-ratio formula.
                                If .LossType = 1 Then
                                    If .ScreenType < 4 Then

                                        JctConstant(Jct, 0) = (.LossValue(diaChangeEnum.diaSolver) / JctObj(Jct).BaseAreaRatio() ^ 2 * .LossMultiplierValue)

                                    Else
                                        JctConstant(Jct, 0) = (.LossValue(diaChangeEnum.diaSolver) / JctObj(Jct).BaseAreaRatio() ^ 2 * .LossMultiplierValue)
                                    End If
                                End If
                            End With
                        Case jtypHeatExch
                            With .JHeatExch
                                JctConstant(Jct, 0) = .LossValue(diaChangeEnum.diaSolver) / JctObj(Jct).BaseAreaRatio() ^ 2 * .LossMultiplierValue
                            End With
                        Case JunctionTypeEnum.SPRAY
                            With .JSpray
                                ' For loss type 0 the constant is the discharge area of all holes,
                                ' CdA times hole count; for example, 0.01 × 20 = 0.2.
                                ' SprayJctExists is raised for every dirty spray junction,
                                ' whatever its LossType, so UpdateSprayJcts runs after the loop.
                                If .LossType = 0 Then
                                    SprayHoleArea = .CdASolver
                                    SprayHoleArea *= .SpargerHolesSolver
                                    JctConstant(Jct, 0) = SprayHoleArea
                                End If
                            End With
                            SprayJctExists = True
                        Case jtypPump
                            With .JPump
                                Select Case .PumpType
                                    Case PumpTypeCentrifugal
                                        ' Only centrifugal pumps branch on ControlType.
                                        ' Compressors and positive displacement pumps set a fixed
                                        ' flow below.
                                        Select Case .ControlType
                                            Case diaPumpCtrl.Speed
                                                ' Speed control toggles only between the
                                                ' design-variable and pump-stalled conditions. Zero
                                                ' speed stalls the pump, and a nonzero speed
                                                ' releases a stalled pump.
                                                If (.SpeedSolver = 0) And (JctObj(Jct).SpecialConditionSolver = specConSolverDesignVariable) Then
                                                    JctObj(Jct).SpecialConditionSolver = specConPumpStalled
                                                    SpecialStatusChange = True
                                                ElseIf .SpeedSolver <> 0 And JctObj(Jct).SpecialConditionSolver = specConPumpStalled Then
                                                    JctObj(Jct).SpecialConditionSolver = specConSolverDesignVariable
                                                    SpecialStatusChange = True
                                                End If
                                            Case diaPumpCtrl.FlowVol
                                                ' Volumetric control is converted to mass flow with
                                                ' getDensity(1) and becomes the pump flow.
                                                ' UpdateSolverControlPoint is called before the
                                                ' zero-flow test, which closes the branch at exactly
                                                ' zero flow and reopens it otherwise.
                                                .ControlValueSolver = .CompressorControlFlowVol * .getDensity(1)
                                                .PumpFlowSolver = .ControlValueSolver
                                                If Not NearRealNumbers(JctObj(Jct).FlowJct, .PumpFlowSolver, 0.99999) Then
                                                    JctObj(Jct).FlowJct = .PumpFlowSolver
                                                    FlowJctChange = True
                                                End If
                                                ' Reset the local flow control point to be static from whatever user sees in the drop down.
                                                .UpdateSolverControlPoint()

                                                If (.PumpFlowSolver = 0) And (JctObj(Jct).SpecialConditionSolver = specConSolverDesignVariable) Then
                                                    JctObj(Jct).SpecialConditionSolver = specConClosedBranch
                                                    SpecialStatusChange = True
                                                ElseIf (.PumpFlowSolver <> 0) And (JctObj(Jct).SpecialConditionSolver = specConClosedBranch) Then
                                                    JctObj(Jct).SpecialConditionSolver = specConSolverDesignVariable
                                                    SpecialStatusChange = True
                                                End If
                                            Case diaPumpCtrl.Qcm
                                                ' In this mode ControlValueSolver is used directly
                                                ' as pump flow, with no density conversion.
                                                .PumpFlowSolver = .ControlValueSolver
                                                If Not NearRealNumbers(JctObj(Jct).FlowJct, .PumpFlowSolver, 0.99999) Then
                                                    JctObj(Jct).FlowJct = .PumpFlowSolver
                                                    FlowJctChange = True
                                                End If
                                                ' Reset the local flow control point to be static from whatever user sees in the drop down.
                                                .UpdateSolverControlPoint()

                                                If (.PumpFlowSolver = 0) And (JctObj(Jct).SpecialConditionSolver = specConSolverDesignVariable) Then
                                                    JctObj(Jct).SpecialConditionSolver = specConClosedBranch
                                                    SpecialStatusChange = True
                                                ElseIf (.PumpFlowSolver <> 0) And (JctObj(Jct).SpecialConditionSolver = specConClosedBranch) Then
                                                    JctObj(Jct).SpecialConditionSolver = specConSolverDesignVariable
                                                    SpecialStatusChange = True
                                                End If
                                            Case diaPumpCtrl.PD
                                                ' The control value is compared against the previous
                                                ' discharge pressure before it is overwritten, so
                                                ' PresJctChange reflects an actual change rather
                                                ' than every visit.
                                                TempValue = .ControlValueSolver
                                                If Not NearRealNumbers(TempValue, .DischargePressureSolver, 0.99999) Then
                                                    PresJctChange = True
                                                End If
                                                .DischargePressureSolver = TempValue
                                                ' Reset the local flow control point to be static from whatever user sees in the drop down.
                                                .UpdateSolverControlPoint()

                                            Case diaPumpCtrl.PctRPM
                                                TempValue = .ControlValueSolver
                                                If Not NearRealNumbers(TempValue, .DischargePressureSolver, 0.99999) Then
                                                    PresJctChange = True
                                                End If
                                                .DischargePressureSolver = TempValue
                                                ' Reset the local flow control point to be static from whatever user sees in the drop down.
                                                .UpdateSolverControlPoint()

                                            Case diaPumpCtrl.Spd_DPQ
                                                ' Suction-pressure control modes copy the value into
                                                ' the junction stagnation pressure without raising
                                                ' any change flag, so on their own they cause only
                                                ' the light refresh.
                                                .SuctionPressureSolver = .ControlValueSolver
                                                JctObj(Jct).OutputPressureStag = .SuctionPressureSolver
                                                ' Reset the local flow control point to be static from whatever user sees in the drop down.
                                                .UpdateSolverControlPoint()

                                            Case diaPumpCtrl.Spd_Q_Psi
                                                .SuctionPressureSolver = .ControlValueSolver
                                                JctObj(Jct).OutputPressureStag = .SuctionPressureSolver
                                                ' Reset the local flow control point to be static from whatever user sees in the drop down.
                                                .UpdateSolverControlPoint()
                                        End Select
                                    Case PumpTypeCompressor
                                        ' The compressor's design volumetric flow is converted to
                                        ' mass flow, and the closed-branch toggle follows the same
                                        ' rule used for flow-controlled pumps.
                                        .PumpFlowSolver = .CompressorDesignFlowVol(diaChangeEnum.diaSolver) * .getDensity(1)
                                        If Not NearRealNumbers(JctObj(Jct).FlowJct, .PumpFlowSolver, 0.99999) Then
                                            JctObj(Jct).FlowJct = .PumpFlowSolver
                                            FlowJctChange = True
                                        End If
                                        If (.PumpFlowSolver = 0) And (JctObj(Jct).SpecialConditionSolver = specConSolverDesignVariable) Then
                                            JctObj(Jct).SpecialConditionSolver = specConClosedBranch
                                            SpecialStatusChange = True
                                        ElseIf (.PumpFlowSolver <> 0) And (JctObj(Jct).SpecialConditionSolver = specConClosedBranch) Then
                                            JctObj(Jct).SpecialConditionSolver = specConSolverDesignVariable
                                            SpecialStatusChange = True
                                        End If
                                    Case PumpTypePositiveDisp
                                        ' The positive displacement pump uses the PumpFlowSolver
                                        ' already stored on the pump, with no conversion.
                                        If Not NearRealNumbers(JctObj(Jct).FlowJct, .PumpFlowSolver, 0.99999) Then
                                            JctObj(Jct).FlowJct = .PumpFlowSolver
                                            FlowJctChange = True
                                        End If

                                        If .PumpFlowSolver = 0 And JctObj(Jct).SpecialConditionSolver = specConSolverDesignVariable Then
                                            JctObj(Jct).SpecialConditionSolver = specConClosedBranch
                                            SpecialStatusChange = True
                                        ElseIf .PumpFlowSolver <> 0 And JctObj(Jct).SpecialConditionSolver = specConClosedBranch Then
                                            JctObj(Jct).SpecialConditionSolver = specConSolverDesignVariable
                                            SpecialStatusChange = True
                                        End If
                                End Select
                            End With
                        Case jtypMOV
                        Case jtypXXX
                        Case jtypGenComp
                            ' This is the same area-ratio loss formula used for check valves,
                            ' venturis and heat exchangers.
                            With .JGenComp
                                JctConstant(Jct, 0) = .LossValue(diaChangeEnum.diaSolver) / JctObj(Jct).BaseAreaRatio() ^ 2 * .LossMultiplierValue
                            End With
                        Case jtypReliefValve
                            With .JReliefValve
                                ' Loss types 0, 1, 7 and 12 set the relief valve constant, each
                                ' from the pipe chosen by the sign of the first signed pipe index.
                                Select Case .LossType
                                    Case 0
                                        If JctObj(Jct).PipeIndexSigned(1) > 0 Then
                                            PipeIndex = JctObj(Jct).PipeIndex(1)
                                        Else
                                            PipeIndex = JctObj(Jct).PipeIndex(2)
                                        End If
                                        CFactor = .LossValue(diaChangeEnum.diaSolver)
                                        JctConstant(Jct, 0) = K_From_Cv_Or_Kv_Arrow(Jct, PipeObj(PipeIndex).OutputFlowPipe)
                                    Case 1
                                        If JctObj(Jct).PipeIndexSigned(1) > 0 Then
                                            PipeIndex = JctObj(Jct).PipeIndex(1)
                                        Else
                                            PipeIndex = JctObj(Jct).PipeIndex(2)
                                        End If
                                        JctConstant(Jct, 0) = (.LossValue(diaChangeEnum.diaSolver) / JctObj(Jct).BaseAreaRatio() ^ 2 * .LossMultiplierValue)

                                    Case 7
                                        If JctObj(Jct).PipeIndexSigned(1) > 0 Then
                                            PipeIndex = JctObj(Jct).PipeIndex(1)
                                        Else
                                            PipeIndex = JctObj(Jct).PipeIndex(2)
                                        End If
                                        CFactor = .LossValue(diaChangeEnum.diaSolver)
                                        JctConstant(Jct, 0) = K_From_Cv_Or_Kv_Arrow(Jct, PipeObj(PipeIndex).OutputFlowPipe)

                                    Case 12
                                        If JctObj(Jct).PipeIndexSigned(1) > 0 Then
                                            PipeIndex = JctObj(Jct).PipeIndex(1)
                                        Else
                                            PipeIndex = JctObj(Jct).PipeIndex(2)
                                        End If
                                        ' When the flow area has units, the area ratio to pipe 1's
                                        ' reduced area is used; otherwise the ratio is 1. This
                                        ' branch reads the input-side loss value, not the solver
                                        ' one. With ratio 1 the constant is LossValue × pipe 1
                                        ' area × multiplier.
                                        If UnitsExist(.FlowAreaUnits) Then
                                            TempFlowRatio = .FlowAreaSolver / PipeObj(JctObj(Jct).PipeIndex(1)).Area(diaChangeEnum.diaSolverReduced)
                                        Else
                                            TempFlowRatio = 1
                                        End If
                                        JctConstant(Jct, 0) = .LossValue(diaChangeEnum.diaInput) * TempFlowRatio * _
                                        PipeObj(JctObj(Jct).PipeIndex(1)).Area(diaChangeEnum.diaSolverReduced) * .LossMultiplierValue

                                        If (.ValveType = 3) Then
                                            If JctObj(Jct).PipeIndexSigned(1) > 0 Then
                                                PipeIndex = JctObj(Jct).PipeIndex(1)
                                            Else
                                                PipeIndex = JctObj(Jct).PipeIndex(2)
                                            End If
                                            ' The constant is converted back to Cv. RSpray is then
                                            ' set to 1 over Cv squared times average junction
                                            ' density and fixed factors, so doubling Cv quarters
                                            ' RSpray. MDotSpray takes the summed flow at the
                                            ' junction.
                                            TempValue = Cv_From_K_Arrow(PipeIndex, JctConstant(Jct, 0), True, -1)
                                            .RSpray = 1 / (TempValue ^ 2 * AvgRhoAtJct(Jct) * 62.375 * 4.964028560100001E-06)
                                            .MDotSpray = SumFlowAtJct(Jct)
                                        End If

                                End Select
                                ' Raised for every dirty relief valve whatever its loss type, so
                                ' UpdateSprayJcts also runs for them.
                                SprayJctExists = True
                            End With
                        Case jtypMultiJct
                        Case jtypMultiPath
                        Case jtypRCV_FV
                        Case jtypCustomComp
                        Case jtypSurgeTank

                        Case jtypThreeWayValve
                            With .JThreeWayValve
                                ' The condition before this update is saved so that only a real
                                ' change of state raises SpecialStatusChange. Loss types other
                                ' than 0 and 7 leave the condition untouched.
                                PrevSpecialJctCond = JctObj(Jct).SpecialConditionSolver

                                Select Case .LossType
                                    Case 0
                                        ' Both coefficients zero closes the whole branch, one zero
                                        ' closes that outlet only, and both nonzero restores the
                                        ' design-variable condition. For example, Cv1 = 0 and Cv2
                                        ' = 5 gives ThreeWayValveClose1.
                                        If ((.Cv1Solver = 0) And (.Cv2Solver = 0)) Then
                                            JctObj(Jct).SpecialConditionSolver = specConClosedBranch

                                        ElseIf .Cv1Solver = 0 Then
                                            JctObj(Jct).SpecialConditionSolver = specConThreeWayValveClose1
                                        ElseIf .Cv2Solver = 0 Then
                                            JctObj(Jct).SpecialConditionSolver = specConThreeWayValveClose2
                                        Else
                                            JctObj(Jct).SpecialConditionSolver = specConSolverDesignVariable
                                        End If
                                    Case 7
                                        If ((.Kv1Solver = 0) And (.Kv2Solver = 0)) Then
                                            JctObj(Jct).SpecialConditionSolver = specConClosedBranch
                                        ElseIf .Kv1Solver = 0 Then
                                            JctObj(Jct).SpecialConditionSolver = specConThreeWayValveClose1
                                        ElseIf .Kv2Solver = 0 Then
                                            JctObj(Jct).SpecialConditionSolver = specConThreeWayValveClose2
                                        Else
                                            JctObj(Jct).SpecialConditionSolver = specConSolverDesignVariable
                                        End If
                                End Select

                                If JctObj(Jct).SpecialConditionSolver <> PrevSpecialJctCond Then
                                    SpecialStatusChange = True
                                End If

                            End With

                    End Select
                    ' reset dirty flags
                End If
                ' Flags are cleared for every junction in range, dirty or not, so a later call
                ' does not recompute values that have already been pushed.
                JctObj(Jct).GSCDesignVariableElevation = False

                JctObj(Jct).GSCDesignVariableDirty = False
                ' The reset replaces any condition chosen in the Select above. The transient XTS
                ' analysis takes the per-time-step condition, and other analyses take the input
                ' condition.
                If SpecialJctChange Then
                    If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                        JctObj(Jct).SpecialConditionSolver = JctObj(Jct).SpecialConditionForTimeStep
                    Else
                        JctObj(Jct).SpecialConditionSolver = JctObj(Jct).SpecialCondition
                    End If
                End If

                ' A control valve with ModelStatus 11 forces the full rebuild even when no other
                ' flag changed.
                If JctObj(Jct).JctType = JunctionTypeEnum.CONTROL_VALVE Then
                    If JctObj(Jct).ModelStatus = 11 Then SpecialValveChange = True
                End If
            End With

        Next Jct

        ' Full rebuild path. Model status is cleared and set again, then leg status and
        ' configuration are re-derived, before known flows for set legs, choke status, known-flow
        ' mapping and flow groups are rebuilt in that order. Each step reads what the earlier
        ' steps produced.
        If (SpecialStatusChange Or SpecialJctChange Or SpecialValveChange) _
        And Not FromUnArchive Then
            ClearModelStatus(True)
            ClearModelStatus(True)
            NumSpecialValveChange = 0
            SetModelStatus(False, False, False) ' need 2 calls
            SetModelStatus(True, False, True)
            DetermineLegStatus(False)
            ConfigStatus = ChkConfig(False)
            ResetControlledDischargePressureJcts()
            ' This path re-reads known flows only for set and set-external legs.
            For LegIndex = 1 To NumSolverLegObjs
                With SolverLegObj(LegIndex)
                    If .LegType = SolverLegObject.legtypeEnum.legtypeSet Or .LegType = SolverLegObject.legtypeEnum.legtypeSetExternal Then
                        .FlowLeg = FindKnownFlowInLeg(LegIndex)
                    End If
                End With
            Next LegIndex
            ClearChokeStatus()
            MapKnownFlows(False)
            MapFlowGroups()
            CheckFlowGroupsForPressures()
        ElseIf Not FromUnArchive Then
            If TanksExist Or SpecialControlPoint Then
            End If

            ' Known leg flows are re-read, here also for set-internal legs, only when some
            ' junction flow actually changed. Choke status is cleared after them.
            If FlowJctChange Then
                For LegIndex = 1 To NumSolverLegObjs
                    With SolverLegObj(LegIndex)
                        If .LegType = SolverLegObject.legtypeEnum.legtypeSet Or .LegType = SolverLegObject.legtypeEnum.legtypeSetExternal _
                        Or .LegType = SolverLegObject.legtypeEnum.legtypeSetInternal Then
                            .FlowLeg = FindKnownFlowInLeg(LegIndex)
                        End If
                    End With
                Next LegIndex
                ClearChokeStatus()
            End If
            DetermineLegStatus(False)
            MapKnownFlows(False)
            MapFlowGroups()
            CheckFlowGroupsForPressures()
            ' This is raised by a type 0 control valve or by the PD and PctRPM pump modes when
            ' their pressure changed.
            If PresJctChange Then
                ResetControlledDischargePressureJcts()
            End If


        End If

        ' This runs after either path and also when FromUnArchive skipped both.
        If SprayJctExists Then UpdateSprayJcts()
        ' For spray junctions that have an equation number, a positive RSpray is scaled by the
        ' junction's DesignFactor. Spray junctions without one get their stagnation pressure set
        ' to the solver exit pressure instead.
        If SpecialJctExists Then
            For Jct = 1 To MaxJctIndex

                If JctObj(Jct).JctType = JunctionTypeEnum.SPRAY And JctDVCounted(Jct) Then

                    With JctObj(Jct).JSpray
                        If JctObj(Jct).JctEqnNumber Then
                            If .RSpray > 0 Then
                                .RSpray = .RSpray * JctObj(Jct).DesignFactor
                            End If
                        Else
                            JctObj(Jct).OutputPressureStag = .ExitPressureSolver
                        End If
                    End With
                End If
            Next Jct
        End If

    End Sub


End Module
