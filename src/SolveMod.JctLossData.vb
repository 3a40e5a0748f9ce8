' Fills JctConstant, the per-junction loss constants used by the solver, for one junction or for
' every junction from 1 to MaxJctIndex. The formula is chosen by JctType and then, within a type,
' by its LossType or subtype. Each junction is handled in a fixed order: concentrations are
' refreshed if asked, then the pipe area for loss, then the constants, so area-dependent values
' see the refreshed area. SetAll marks a full setup pass, and curve fits, raw-data conversions,
' pipe-specific K values, known-flow losses and spray-junction resistances are only rebuilt on it.
' Kinetic-energy and valve-coefficient constants are recomputed on every call, and several
' branches also write RSpray and MDotSpray on the junction's sub-object.
Option Compare Text
Option Explicit On

Imports CodeBase.GlobalDeclarations.diaChangeEnum

Partial Module SolveMod



    ''' <summary>
    ''' LocalJctIndex of zero or less processes every junction, and a positive value processes just
    ''' that one. SetAll False is the cheaper repeat call made during solution. UpdateSTP True
    ''' refreshes each junction's concentrations before its constants are set. Slot 0 of JctConstant
    ''' holds a single loss constant. Slots 0 to 4 can hold curve coefficients for the relief-valve
    ''' Cd curves below.
    ''' </summary>
    Friend Sub SetJctLossData(Optional ByVal LocalJctIndex As Integer = 0, Optional ByRef SetAll As Boolean = True, Optional ByRef UpdateSTP As Boolean = False)
        '************************************************************************************
        'This subroutine sets the constants used in the energy eqn (JctConstant)
        'depending on the type of loss at the junction.
        'These constants remain unchanged during the solution process unless special condition exists.

        Dim I, J, JI, Kq, Row, Col, Q, RawIndex As Integer
        Dim KFactor, CdA, Ksp, AreaRatio, VTSens, rhoG, rhoL, RhoArea, HEkProd, HEkSum, KRatio As Single
        ' Klosses(4) holds five entries, 0 to 4, one per curve-fit coefficient a through e. It is
        ' refilled before each SetupJctVarLoss call.
        Dim Klosses(4), CC As Single
        Dim VType As Integer
        Dim EndPipe As Integer
        Dim TempXt As Single
        Dim Kv9a As Single
        Dim TempKFull As Single
        Dim Sum, TempClass As Single
        Dim SfcTempIn, SfcArea, CC1 As Single
        Dim InvPsiAtVent, PsiAtVent As Single
        Dim AtVent, VentRate, K0, FlowToVent As Single
        Dim c1, c0, FA As Single
        Dim SeatArea As Single
        Dim xtmp As Single
        Dim Yair, Ywater As Single

        ' Working handle on the junction being processed. It is reassigned at the top of every
        ' loop pass.
        Dim JE As JunctionCommon

        Dim StartJct As Integer, EndJct As Integer

        ' With MaxJctIndex below 1 and no local index, StartJct exceeds EndJct and the loop body
        ' never runs.
        If LocalJctIndex > 0 Then
            StartJct = LocalJctIndex
            EndJct = LocalJctIndex
        Else
            StartJct = 1
            EndJct = MaxJctIndex
        End If

        For JI = StartJct To EndJct

            ' Concentrations are set before the area and loss steps so that anything they depend
            ' on is current for this junction.
            If UpdateSTP Then
                Call AFTSetConcentrations(NumberOfPureFluids, JI, objtypesEnum.objtypeJct, True)
            End If

            Dim JctArea As Single
            JE = JctObj(JI)

            'to save time if UpdateArea is set to false then check if some of the areas have
            'special input conditions which will change the area each time the solution is called
            'If they do, then they need to have the area updated. 
            If SetAll Then
                JE.UpdatePipeAreaForLoss(diaSolverReduced)
            Else
                If (JE.PipeAreaForLossSqFt > 0) Then
                    If JE.SpecificJunctionType.BaseAreaType <= BaseAreaTypeEnum.baseareaDownstream Then
                        JE.UpdatePipeAreaForLoss(diaSolverReduced)
                    End If
                End If
            End If


            ' Junction types with an empty Case, and any type not listed, leave JctConstant for
            ' this junction untouched.
            Select Case JE.JctType

                Case 25

                Case 5 'Area change
                    ' Dividing by the square of BaseAreaRatio rescales the loss to the base area.
                    ' For example, a loss of 2 with a ratio of 0.5 gives 2 / 0.25 = 8.
                    JctConstant(JI, 0) = CSng(JE.JAreaChange.LossValue(diaSolver) / JE.BaseAreaRatio ^ 2)

                ' Pipe-specific K values are only rebuilt on a full pass. Types 2 and 4 follow the
                ' same rule.
                Case 1
                    If SetAll Then Call SetPipeSpecificJctKValues(JI)


                Case 10 'Check valve
                    With JE.JCheckValve
                        Select Case .LossType
                            Case 0 'Specified Cv

                                ' The reference pipe is the first connected pipe when its signed
                                ' index is positive, otherwise the second one. Its OutputFlowPipe
                                ' is what gets passed on for the Cv or Kv conversion. The same
                                ' selection is repeated in every branch that sets Q.
                                If JctObj(JI).PipeIndexSigned(1) > 0 Then
                                    Q = JctObj(JI).PipeIndex(1)
                                Else
                                    Q = JctObj(JI).PipeIndex(2)
                                End If

                                JctConstant(JI, 0) = K_From_Cv_Or_Kv_Arrow(JI, PipeObj(Q).OutputFlowPipe)

                            Case 7 'specify Kv
                                If JctObj(JI).PipeIndexSigned(1) > 0 Then
                                    Q = JctObj(JI).PipeIndex(1)
                                Else
                                    Q = JctObj(JI).PipeIndex(2)
                                End If
                                JctConstant(JI, 0) = K_From_Cv_Or_Kv_Arrow(JI, PipeObj(Q).OutputFlowPipe)

                            Case 1 'Kinetic Energy

                                ' Recomputed on every call regardless of SetAll. For example, an
                                ' input loss of 1.2, a base area ratio of 1 and a multiplier of
                                ' 1.5 give 1.8.
                                JctConstant(JI, 0) = CSng((.LossValue(diaInput) / JctObj(JI).BaseAreaRatio ^ 2) * .LossMultiplierValue) ' No SetAll condition here. Just do it once.

                            Case 2, 3 'Curve Fit
                                ' A non-raw curve fit scales each of the five coefficients by the
                                ' loss multiplier before SetupJctVarLoss receives them. A
                                ' multiplier of 2 turns a = 3, b = 0.5 into 6 and 1. This only
                                ' happens on full passes, so later partial calls keep the curve
                                ' set up here.
                                If SetAll And (Not .CurveFitType = 2) Then
                                    For I = 0 To 4
                                        Klosses(I) = .CurveFitConstant(I) * .LossMultiplierValue
                                    Next I

                                    Call SetupJctVarLoss(JI, .LossType, .FlowType, .FlowUnits, .PressureType, .PressureUnits, Klosses)
                                ElseIf SetAll And (.CurveFitType = 2) Then      ' its a raw data type
                                    ' A raw-data curve is found by the junction's data file name.
                                    ' An index of zero or less means no matching set, and nothing
                                    ' is converted.
                                    RawIndex = RawDataManager.GetDataSetIndex(JctObj(JI).RawDataFileName)
                                    If RawIndex > 0 Then
                                        RawDataManager(RawIndex).SetupArraysInSolverUnits(-1.0!, -1.0!, -1.0!, False, -1) ' just do conversions.
                                    End If
                                End If
                        End Select
                    End With


                Case 9 'Control valve
                    With JE.JControlValve
                        ' Every valve type other than 3 needs a reference pipe for the coefficient
                        ' conversion, so Q is picked first.
                        If Not .ValveType = 3 Then
                            If JctObj(JI).PipeIndexSigned(1) > 0 Then
                                Q = JctObj(JI).PipeIndex(1)
                            Else
                                Q = JctObj(JI).PipeIndex(2)
                            End If

                            Select Case .LossType
                                Case 0 'specify Cv

                                    ' Full-open values come either from the scalar inputs or from
                                    ' the OpenPctInfo table interpolated at 100. Column 1 is read
                                    ' for the loss and column 3 for Xt. A table Xt of zero or less
                                    ' falls back to 1.
                                    If .CvKvFromTable = 0 Then 'CdA based
                                        KFactor = .FullOpenLoss
                                        TempXt = .FullOpenXt
                                    Else
                                        KFactor = .OpenPctInfo.GetInterpolatedValue(100, 1, True, False, 0)
                                        TempXt = .OpenPctInfo.GetInterpolatedValue(100, 3, True, False, 0)
                                        If TempXt <= 0 Then TempXt = 1.0#
                                    End If
                                    JctConstant(JI, 0) = K_From_Cv_Or_Kv_Arrow(JI, PipeObj(Q).OutputFlowPipe)

                                Case 7 'Specify Kv

                                    If .CvKvFromTable = 0 Then 'KvA based
                                        Kv9a = .FullOpenLoss
                                        TempXt = .FullOpenXt
                                    Else
                                        Kv9a = .OpenPctInfo.GetInterpolatedValue(100, 1, True, False, 0)
                                        TempXt = .OpenPctInfo.GetInterpolatedValue(100, 3, True, False, 0)
                                        If TempXt <= 0 Then TempXt = 1.0#
                                    End If

                                    JctConstant(JI, 0) = K_From_Cv_Or_Kv_Arrow(JI, PipeObj(Q).OutputFlowPipe)

                                ' A constant kinetic loss is copied straight from FullOpenLoss
                                ' with no area-ratio or multiplier scaling. Any other LossType
                                ' zeroes the constant.
                                Case 1 'constant Kinetic Loss
                                    JctConstant(JI, 0) = .FullOpenLoss
                                Case Else
                                    JctConstant(JI, 0) = 0
                            End Select

                        ' Valve type 3 is only set up on full passes. With control units present,
                        ' a flow-based control leaves JctConstant as it was. A pressure-based
                        ' control stores the control value converted through ConvertPressure.
                        ' Without units the constant is zeroed.
                        ElseIf .ValveType = 3 And SetAll Then
                            If UnitsExist(.ControlUnits) Then
                                If .ControlType = 0 Then 'Flow BAsed
                                Else ' Pressure Based
                                    JctConstant(JI, 0) = ConvertPressure(.ControlValue, .ControlUnits, "", -1.0!)
                                End If
                            Else
                                JctConstant(JI, 0) = 0.0
                            End If
                        End If
                    End With

                Case 11

                Case 6 'Elbow
                    With JE.JElbow
                        ' The bend routine applies only to type-0 elbows with R_D from 0.5 up to
                        ' but not including 1.0. For example, R_D 0.75 takes this branch, while
                        ' R_D 1.0 falls through to the solver-unit loss value below.
                        If (.ElbowType = 0) And (.R_D < 1.0) And (.R_D >= 0.5) Then 'Add Bend Routine
                            If JctObj(JI).PipeIndexSigned(1) > 0 Then
                                Q = JctObj(JI).PipeIndex(1)
                            Else
                                Q = JctObj(JI).PipeIndex(2)
                            End If
                            JctConstant(JI, 0) = CSng(K_Bend_Miller_Smooth(JI, Q, PipeObj(Q).OutputFlowPipe) / JctObj(JI).BaseAreaRatio ^ 2)

                        ElseIf (.ElbowType = 0) Or (.ElbowType = 1) Or (.ElbowType = 2) Then 'Kinetic Energy based elbows or std conn with area change

                            ' Types 0, 1 and 2 use the solver-unit loss value with no extra
                            ' multiplier. Every other elbow type uses the input-unit value times
                            ' LossMultiplierValue.
                            JctConstant(JI, 0) = CSng(.LossValue(diaSolver) / (JE.BaseAreaRatio ^ 2))
                        Else
                            JctConstant(JI, 0) = CSng(.LossValue(diaInput) / (JE.BaseAreaRatio ^ 2) * .LossMultiplierValue)
                        End If
                    End With

                Case 3 'Known flow
                    ' Only set on a full pass. On partial calls the value from the last full pass,
                    ' or whatever the solver stored since, is kept.
                    If SetAll Then ' It will be reset in the solver if temp dependent or if the flow is overridden as a timed event.
                        JctConstant(JI, 0) = CSng(JE.JFlowKnown.LossValue / (JE.BaseAreaRatio ^ 2))
                    End If

                Case 22

                Case 20 'General component
                    With JE.JGenComp
                        Select Case .LossType

                            ' Loss types not listed here leave the general component's constant
                            ' unchanged.
                            Case 1 'Kinetic Energy base Loss
                                JctConstant(JI, 0) = CSng((.LossValue(diaInput) / JctObj(JI).BaseAreaRatio ^ 2) * .LossMultiplierValue)

                            Case 2, 3 'User Defined Equation, or Head Rise vs. Flow HR = a + bQ + cQ^2 + dQ^3 + eQ^4 ....
                                '                                                                Flow Resist.    PDrop = a + bQ + cQ^2 + dQ^3 + eQ^4 ....
                                If SetAll And (Not .CurveFitType = 2) Then
                                    For I = 0 To 4
                                        Klosses(I) = .CurveFitConstant(I) * .LossMultiplierValue
                                    Next I

                                    Call SetupJctVarLoss(JI, .LossType, .FlowType, .FlowUnits, .PressureType, .PressureUnits, Klosses)

                                ElseIf SetAll And (.CurveFitType = 2) Then   ' raw data type
                                    RawIndex = RawDataManager.GetDataSetIndex(JctObj(JI).RawDataFileName)
                                    If RawIndex > 0 Then
                                        RawDataManager(RawIndex).SetupArraysInSolverUnits(-1.0!, -1.0!, -1.0!, False, -1) ' Just the conversions. Solver calls the interpolation.
                                    End If
                                End If

                        End Select
                    End With

                Case 15 'Heat exchanger
                    With JE.JHeatExch
                        Select Case .LossType
                            Case 1 ' Constant Loss Coefficient

                                ' Heat exchanger constant: the input loss over the squared base
                                ' area ratio, times the multiplier. Unlisted loss types leave it
                                ' untouched.
                                JctConstant(JI, 0) = CSng((.LossValue(diaInput) / JctObj(JI).BaseAreaRatio ^ 2) * .LossMultiplierValue)

                            Case 2, 3 'Curve Fit
                                If SetAll And (Not .CurveFitType = 2) Then
                                    For I = 0 To 4
                                        Klosses(I) = .CurveFitConstant(I) * .LossMultiplierValue
                                    Next I

                                    Call SetupJctVarLoss(JI, .LossType, .FlowType, .FlowUnits, .PressureType, .PressureUnits, Klosses)
                                ElseIf SetAll And (.CurveFitType = 2) Then      ' its a raw data type
                                    RawIndex = RawDataManager.GetDataSetIndex(JctObj(JI).RawDataFileName)
                                    If RawIndex > 0 Then
                                        RawDataManager(RawIndex).SetupArraysInSolverUnits(-1.0!, -1.0!, -1.0!, False, -1) ' just do conversions.
                                    End If
                                End If
                        End Select
                    End With

                Case 18

                Case 23


                Case 12 'Orifice
                    With JE.JOrifice
                        ' Orifice types 0 and 1 use the solver-unit loss value. Type 2 branches on
                        ' its own LossType. Higher types are not touched here.
                        If .OrificeType <= 1 Then
                            JctConstant(JI, 0) = CSng(.LossValue(diaSolver) / JctObj(JI).BaseAreaRatio ^ 2 * .LossMultiplierValue)
                        ElseIf .OrificeType = 2 Then
                            ' AreaRatio compares the orifice flow area with the first pipe's
                            ' reduced-unit area. Without flow-area units it is taken as 1, so the
                            ' pipe's own area is used.
                            If UnitsExist(.FlowAreaUnits) Then ' Ratio the Flow Areas
                                AreaRatio = (.FlowAreaSolver / PipeObj(JctObj(JI).PipeIndex(1)).Area(diaSolverReduced))
                            Else
                                AreaRatio = 1.0!
                            End If
                            Select Case .LossType
                                Case 0, 14 'Cd Area Based
                                    ' The pipe area cancels against AreaRatio when units exist,
                                    ' leaving LossValue times flow area times multiplier. For
                                    ' example, Cd 0.6, flow area 0.02 and pipe area 0.05 give
                                    ' ratio 0.4 and 0.6 × 0.4 × 0.05 = 0.012.
                                    JctConstant(JI, 0) = .LossValue(diaInput) * AreaRatio * PipeObj(JctObj(JI).PipeIndex(1)).Area(diaSolverReduced) * .LossMultiplierValue
                                Case 1 'Kinetic Loss
                                    JctConstant(JI, 0) = CSng(.LossValue(diaInput) / (JctObj(JI).BaseAreaRatio ^ 2) * .LossMultiplierValue)
                                Case 2, 3 'Curve Fit
                                    If SetAll And Not .CurveFitType = 2 Then
                                        For I = 0 To 4
                                            Klosses(I) = .CurveFitConstant(I) * .LossMultiplierValue
                                        Next I

                                        Call SetupJctVarLoss(JI, .LossType, .FlowType, .FlowUnits, .PressureType, .PressureUnits, Klosses)
                                    ElseIf SetAll And .CurveFitType = 2 Then
                                        RawIndex = RawDataManager.GetDataSetIndex(JctObj(JI).RawDataFileName)
                                        If RawIndex > 0 Then
                                            RawDataManager(RawIndex).SetupArraysInSolverUnits(-1.0!, -1.0!, -1.0!, False, -1) ' just do conversions.
                                        End If
                                    End If
                            End Select
                        End If
                    End With

                Case 4
                    If SetAll Then Call SetPipeSpecificJctKValues(JI)


                Case 17

                ' Relief-valve branches set JctConstant according to LossType. For valve type 3
                ' they also adjust the RSpray held on the relief-valve object.
                Case 21 'Relief valve
                    With JE.JReliefValve
                        Select Case .LossType
                            Case 0 ' specify Cd Area
                                If JctObj(JI).PipeIndexSigned(1) > 0 Then
                                    Q = JctObj(JI).PipeIndex(1)
                                Else ' must be a - value so Q = index 2
                                    Q = JctObj(JI).PipeIndex(2)
                                End If

                                ' When the junction has an equation number, RSpray is multiplied
                                ' in place by DesignFactor on a SetAll pass only, and a zero
                                ' result is replaced by 1.
                                If .ValveType = 3 Then ' Spray deluge so check that a link instantaneously occurs on event
                                    If SetAll And JctObj(JI).JctEqnNumber > 0 Then
                                        .RSpray = JctObj(JI).DesignFactor * .RSpray
                                    End If
                                    If .RSpray = 0 Then .RSpray = 1.0!
                                End If

                            ' Only Q and the type-3 RSpray adjustment are handled here.
                            ' JctConstant is left as it was.
                            Case 7 ' specify Kv
                                If JctObj(JI).PipeIndexSigned(1) > 0 Then
                                    Q = JctObj(JI).PipeIndex(1)
                                Else ' must be a - value so Q = index 2
                                    Q = JctObj(JI).PipeIndex(2)
                                End If

                                If .ValveType = 3 Then ' Spray deluge so check that a link instantaneously occurs on event SetAll is just one and only 1 time
                                    If SetAll And JctObj(JI).JctEqnNumber > 0 Then
                                        .RSpray = JctObj(JI).DesignFactor * .RSpray
                                    End If
                                    If .RSpray = 0 Then .RSpray = 1.0!
                                End If

                            ' The kinetic-energy constant is recomputed on every call. The RSpray
                            ' adjustment follows the same SetAll rule as the Cd-area case.
                            Case 1 ' Kinetic Energy Based Loss Coef (KvA or CvA))
                                JctConstant(JI, 0) = CSng(.LossValue(diaInput) / JctObj(JI).BaseAreaRatio ^ 2 * .LossMultiplierValue)

                                If .ValveType = 3 Then ' Spray deluge so check that a link instantaneously occurs on event SetAll is just one and only 1 time
                                    If SetAll And JctObj(JI).JctEqnNumber > 0 Then
                                        .RSpray = JctObj(JI).DesignFactor * .RSpray
                                    End If
                                    If .RSpray = 0 Then .RSpray = 1.0!
                                End If

                            Case 2, 3, 5, 8 'A Curve Fit of some sort

                                ' Loss types 2, 3, 5 and 8 all go through SetupJctVarLoss with
                                ' multiplier-scaled coefficients. This only happens on full
                                ' passes.
                                If SetAll And Not .CurveFitType = 2 Then

                                    For I = 0 To 4
                                        Klosses(I) = .CurveFitConstant(I) * .LossMultiplierValue
                                    Next
                                    Call SetupJctVarLoss(JI, .LossType, .FlowType, .FlowUnits, .PressureType, .PressureUnits, Klosses)
                                    ' For the Cd-only curves with PressureType 1, slots 0 to 4 of
                                    ' JctConstant are written after SetupJctVarLoss returns. They
                                    ' therefore end up holding the scaled coefficients times the
                                    ' factor for one pressure unit in psid. If that factor were 2,
                                    ' a coefficient of 3 would be stored as 6.
                                    If .LossType = 5 Or .LossType = 8 Then 'Cd only curve
                                        Select Case .PressureType ' Convert psi to psid
                                            Case 1
                                                CC = ConvertPressure(1.0!, .PressureUnits, "psid", -1.0!)

                                                For I = 0 To 4
                                                    JctConstant(JI, I) = CC * Klosses(I)
                                                Next
                                        End Select
                                    End If

                                    ' This branch already sits inside the SetAll test, so
                                    ' DesignFactor scaling happens once per full pass. MDotSpray
                                    ' is then refreshed from SumFlowAtJct.
                                    If .ValveType = 3 Then
                                        If JctObj(JI).JctEqnNumber > 0 Then
                                            .RSpray = JctObj(JI).DesignFactor * .RSpray
                                        End If
                                        If .RSpray = 0 Then .RSpray = 1.0!
                                        .MDotSpray = SumFlowAtJct(JI)
                                    End If

                                ElseIf SetAll And .CurveFitType = 2 Then
                                    RawIndex = RawDataManager.GetDataSetIndex(JctObj(JI).RawDataFileName)
                                    If RawIndex > 0 Then
                                        RawDataManager(RawIndex).SetupArraysInSolverUnits(-1.0!, -1.0!, -1.0!, False, -1) ' just do conversions
                                    End If
                                End If

                            Case 12 'Flow Area Based


                                ' Same area ratio construction as the type-2 orifice: flow area
                                ' over the first pipe's reduced-unit area, or 1 when flow-area
                                ' units are missing.
                                If UnitsExist(.FlowAreaUnits) Then ' Ratio the Flow Areas
                                    AreaRatio = (.FlowAreaSolver / PipeObj(JctObj(JI).PipeIndex(1)).Area(diaSolverReduced))
                                Else
                                    AreaRatio = 1.0!
                                End If

                                JctConstant(JI, 0) = .LossValue(diaInput) * AreaRatio * PipeObj(JctObj(JI).PipeIndex(1)).Area(diaSolverReduced) * .LossMultiplierValue

                                ' For valve type 3 the Cd·A constant just computed is passed to
                                ' Cv_From_K_Arrow along with the reference pipe. RSpray is then
                                ' set to the inverse of the squared result times the average
                                ' junction density and fixed factors. Doubling CdA cuts RSpray to
                                ' a quarter. This runs on every call and applies no DesignFactor.
                                If .ValveType = 3 Then  'Spray deluge so check that a link instantaneously occurs on event SetAll is just one and only 1 time
                                    If JctObj(JI).PipeIndexSigned(1) > 0 Then
                                        Q = JctObj(JI).PipeIndex(1)
                                    Else ' must be a - value so Q = index 2
                                        Q = JctObj(JI).PipeIndex(2)
                                    End If

                                    CdA = Cv_From_K_Arrow(Q, JctConstant(JI, 0), True, -1.0!)

                                    .RSpray = CSng(1.0 / ((CdA ^ 2) * AvgRhoAtJct(JI) * 62.375 * 0.0000049640285601))
                                    .MDotSpray = SumFlowAtJct(JI)
                                End If

                        End Select
                    End With

                Case 2
                    If SetAll Then Call SetPipeSpecificJctKValues(JI)



                Case 14 'Screen
                    With JE.JScreen
                        Dim MassFr As Double

                        Select Case .LossType
                            Case 1 'KE base


                                ' Screen types below 4 use the solver-unit loss value. Types 4 and
                                ' up use the input-unit value. Both are scaled by the area ratio
                                ' and multiplier.
                                If .ScreenType < 4 Then '2 part screens
                                    JctConstant(JI, 0) = CSng(.LossValue(diaSolver) / (JE.BaseAreaRatio ^ 2) * .LossMultiplierValue)
                                Else
                                    JctConstant(JI, 0) = CSng(.LossValue(diaInput) / (JE.BaseAreaRatio ^ 2) * .LossMultiplierValue)
                                End If

                            Case 2, 3 'Curve Fit
                                If SetAll And Not .CurveFitType = 2 Then
                                    For I = 0 To 4
                                        Klosses(I) = .CurveFitConstant(I) * .LossMultiplierValue
                                    Next I

                                    Call SetupJctVarLoss(JI, .LossType, .FlowType, .FlowUnits, .PressureType, .PressureUnits, Klosses)
                                ElseIf SetAll And .CurveFitType = 2 Then      ' its a raw data type
                                    RawIndex = RawDataManager.GetDataSetIndex(JctObj(JI).RawDataFileName)
                                    If RawIndex > 0 Then
                                        RawDataManager(RawIndex).SetupArraysInSolverUnits(-1.0!, -1.0!, -1.0!, False, -1) ' just do conversions.
                                    End If
                                End If

                        End Select
                    End With

                Case 16 'Spray
                    With JE.JSpray
                        ' Every spray-junction setting, RSpray included, is rebuilt only on a full
                        ' pass. Partial calls keep the previous values.
                        If SetAll Then
                            Call SetPipeSpecificJctKValues(JI)

                            ' LossType 0 needs flow-area units, and LossType 1 has no unit
                            ' condition. LossType 0 also stores SprayCdA as the junction constant.
                            If (.LossType = 0 And UnitsExist(.FlowAreaUnits)) Or (.LossType = 1) Then 'Flow Area or Sprinkler


                                Dim OutCdA As Single
                                If .LossType = 0 Then
                                    OutCdA = .SprayCdA
                                    JctConstant(JI, 0) = .SprayCdA
                                ElseIf .LossType = 1 Then
                                    OutCdA = .SprinklerCdA
                                End If


                                ' A junction with a ClosedBy entry gets RSpray -1. RSpray is also
                                ' set to -1 when the CdA is zero or less, or when
                                ' SpecialConditionSolver is 1.
                                If Not String.IsNullOrEmpty(JctObj(JI).JctClosedBy) Then
                                    .RSpray = -1.0!
                                ElseIf (OutCdA > 0) And (Not JctObj(JI).SpecialConditionSolver = 1) And String.IsNullOrEmpty(JctObj(JI).JctClosedBy) Then
                                    Dim RhoAtSpray As Double = GetRhoAtSprayJct(JI)
                                    ' RSpray is inversely proportional to CdA squared times
                                    ' density. When the density is not positive or a fatal solver
                                    ' error exists, RSpray falls back to 1. A pending
                                    ' STMCALC_ERROR is then cleared to NO_ERRORS so the run
                                    ' continues.
                                    If (RhoAtSpray > 0) And Not FatalSolverErrorExists() Then
                                        .RSpray = CSng(1.0 / (2.0 * (OutCdA ^ 2) * RhoAtSpray * 32.17404 / 0.0069444438888889))
                                    Else
                                        .RSpray = 1.0!
                                        If SolverError = SolverErrorEnum.STMCALC_ERROR Then SolverError = SolverErrorEnum.NO_ERRORS
                                    End If

                                    ' DesignFactor scales the computed or fallback RSpray for
                                    ' junctions that carry an equation number. The -1 closed
                                    ' markers are never scaled.
                                    If JctObj(JI).JctEqnNumber > 0 Then
                                        .RSpray = JctObj(JI).DesignFactor * .RSpray
                                    End If

                                Else
                                    .RSpray = -1.0! ' If initial guess vals remained than closedby must have been violated
                                End If

                            ElseIf UnitsExist(.FlowUnits) And .LossType = 3 Then 'Curve Fit
                                If SetAll And Not .CurveFitType = 2 Then
                                    For I = 0 To 4
                                        Klosses(I) = .CurveFitConstant(I) 'don't have a separate multiplier
                                    Next I
                                    Call SetupJctVarLoss(JI, .LossType, .FlowType, .FlowUnits, .PressureType, .PressureUnits, Klosses)
                                ElseIf SetAll And .CurveFitType = 2 Then      ' its a raw data type
                                    RawIndex = RawDataManager.GetDataSetIndex(JctObj(JI).RawDataFileName)
                                    If RawIndex > 0 Then
                                        RawDataManager(RawIndex).SetupArraysInSolverUnits(-1.0!, -1.0!, -1.0!, False, -1) ' just do conversions.
                                    End If
                                End If

                                ' The existing RSpray is scaled in place on each full pass. A zero
                                ' result is replaced by 1.
                                If JctObj(JI).JctEqnNumber > 0 Then
                                    .RSpray = JctObj(JI).DesignFactor * .RSpray
                                End If

                                If .RSpray = 0 Then .RSpray = 1.0!

                            Else
                                ' Any other spray setup, such as LossType 0 without flow-area
                                ' units, gets an RSpray of 1.
                                .RSpray = 1.0!
                            End If

                        End If 'setall
                    End With

                Case 7

                Case 27


                Case 8 'Valve
                    With JE.JValve
                        Select Case .LossType
                            Case 0 ' Specify CdVarea
                                If JctObj(JI).PipeIndexSigned(1) > 0 Then
                                    Q = JctObj(JI).PipeIndex(1)
                                Else ' must be a - value so Q = index 2
                                    Q = JctObj(JI).PipeIndex(2)
                                End If
                                ' Cv and Kv inputs are converted from the reference pipe's flow. A
                                ' nonzero SpecialLossType then overrides the result with zero.
                                JctConstant(JI, 0) = K_From_Cv_Or_Kv_Arrow(JI, PipeObj(Q).OutputFlowPipe)
                                If .SpecialLossType <> 0 Then JctConstant(JI, 0) = 0.0#
                            Case 7 ' Specify Kv
                                If JctObj(JI).PipeIndexSigned(1) > 0 Then
                                    Q = JctObj(JI).PipeIndex(1)
                                Else ' must be a - value so Q = index 2
                                    Q = JctObj(JI).PipeIndex(2)
                                End If
                                JctConstant(JI, 0) = K_From_Cv_Or_Kv_Arrow(JI, PipeObj(Q).OutputFlowPipe)
                                If .SpecialLossType <> 0 Then JctConstant(JI, 0) = 0.0#

                            Case 1, 13 'Kinetic Energy Based
                                ' Handbook-sourced valves take the solver-unit loss value. Others
                                ' take the input-unit value. Both are divided by the squared base
                                ' area ratio and scaled by the multiplier.
                                If .ValveSource = valveSourceEnum.valveSourceHandbook Then 'Recalc Loss Value

                                    JctConstant(JI, 0) = CSng((.LossValue(diaSolver) / (JctObj(JI).BaseAreaRatio ^ 2)) * .LossMultiplierValue)
                                Else
                                    JctConstant(JI, 0) = CSng((.LossValue(diaInput) / (JctObj(JI).BaseAreaRatio ^ 2)) * .LossMultiplierValue)
                                End If

                            Case 2, 3 'Curve Fit
                                If SetAll And Not .CurveFitType = 2 Then
                                    For I = 0 To 4
                                        Klosses(I) = .CurveFitConstant(I) * .LossMultiplierValue
                                    Next I

                                    Call SetupJctVarLoss(JI, .LossType, .FlowType, .FlowUnits, .PressureType, .PressureUnits, Klosses)
                                ElseIf SetAll And .CurveFitType = 2 Then      ' its a raw data type
                                    RawIndex = RawDataManager.GetDataSetIndex(JctObj(JI).RawDataFileName)
                                    If RawIndex > 0 Then
                                        RawDataManager(RawIndex).SetupArraysInSolverUnits(-1.0!, -1.0!, -1.0!, False, -1) ' just do conversions.
                                    End If
                                End If
                            ' The DeltaP ratio, sonic venturi and flow orifice loss types set no
                            ' constant here.
                            Case 4 'DeltaP Ratio

                            Case 5 'Sonic Venturi

                            Case 6 'Flow Orifice

                        End Select
                    End With

                Case 13 'Venturi
                    With JE.JVenturi
                        If UnitsExist(.FlowAreaUnits) Then
                            ' The venturi flow area is converted to square feet before being
                            ' divided by the first pipe's reduced-unit area. Without units the
                            ' ratio is 1.
                            AreaRatio = (Convert_To_Feet_Squared(.FlowAreaUnits) * .FlowArea) / PipeObj(JctObj(JI).PipeIndex(1)).Area(diaSolverReduced)
                        Else
                            AreaRatio = 1.0!
                        End If
                        Select Case .LossType
                            Case 0 'Flow Area Based
                                ' As with the orifice, the pipe area cancels when units exist,
                                ' leaving Cd × flow area × multiplier.
                                JctConstant(JI, 0) = .LossValue(diaInput) * AreaRatio * PipeObj(JctObj(JI).PipeIndex(1)).Area(diaSolverReduced) * .LossMultiplierValue

                            Case 1 'Kinetic Energy based
                                JctConstant(JI, 0) = CSng((.LossValue(diaInput) / (JctObj(JI).BaseAreaRatio ^ 2)) * .LossMultiplierValue)

                            Case 2, 3 'Curve Fit
                                If SetAll And Not .CurveFitType = 2 Then
                                    For I = 0 To 4
                                        Klosses(I) = .CurveFitConstant(I) * .LossMultiplierValue
                                    Next I

                                    Call SetupJctVarLoss(JI, .LossType, .FlowType, .FlowUnits, .PressureType, .PressureUnits, Klosses)
                                ElseIf SetAll And .CurveFitType = 2 Then      ' its a raw data type
                                    RawIndex = RawDataManager.GetDataSetIndex(JctObj(JI).RawDataFileName)
                                    If RawIndex > 0 Then
                                        RawDataManager(RawIndex).SetupArraysInSolverUnits(-1.0!, -1.0!, -1.0!, False, -1) ' just do conversions.
                                    End If
                                End If
                        End Select
                    End With

                Case 19

                Case 28

                ' Unlisted junction types fall through with no change to their constants.
                Case Else

            End Select

        Next JI

    End Sub



End Module
