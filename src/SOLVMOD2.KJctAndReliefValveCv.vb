' Computes hydraulic loss quantities for junctions in the solver. The first routine turns the
' static pressure drop across a relief valve into a Cv, the second maps a Cv to Xt through a data
' curve, and the third returns the net K factor that a junction applies to one attached pipe. The
' two relief-valve routines read JctObj(JctIndex).JReliefValve and fit a line through two points
' with GetStraightLineEqn, returning its slope and intercept by reference alongside the result.
' KJct branches on the sign of mdot, then on whether the junction sits at end 1 of the pipe, then
' on the junction type. It clamps negative results for most types and scales the final value by
' the junction's DesignFactor. All three routines share the global JctObj and PipeObj arrays, and
' KJct also reads PipeStaticPressureBoundaryAvailable.
Option Strict Off
Option Explicit On
Partial Module SOLVMOD2
    ''' <summary>
    ''' Computes Cv from dP = PStatic_Up - PStatic_Down. Without extrapolation, dP above
    ''' PrOverpressureDiff gives MaxCv and dP below PrBlowdownDiff gives 0. Between them Cv lies on
    ''' a line: either from (blowdown, 0) to (overpressure, MaxCv), or between two points of
    ''' RawDataSetCv. CvB and CvA receive that line's slope and intercept before the DesignFactor
    ''' scaling. The clamp exits, a non-relief junction and an empty table all leave Cv, CvB and CvA
    ''' untouched.
    ''' </summary>
    Friend Sub Get_Cv_UnBalancedReliefValve _
                (ByRef JctIndex As Integer, ByRef PStatic_Up As Double, ByRef PStatic_Down As Double, ByRef Cv As Double,
                Optional ByRef CvB As Double = 0.0#, Optional ByRef CvA As Double = 0.0#, Optional ByRef AllowExtrapolation As Boolean = False)

        ' Single locals, so the line fit works in single precision even though the pressures are
        ' Double.
        Dim x0, x1, y0, y1, xA, xB As Single
        Dim RV As ReliefValve

        ' For any other junction type the routine returns without assigning Cv, so the caller's
        ' value stands.
        If JctObj(JctIndex).JctType <> JunctionTypeEnum.RELIEF_VALVE Then Exit Sub


        RV = JctObj(JctIndex).JReliefValve

        ' Fully open clamp. Cv is divided by the square root of DesignFactor, so a loss
        ' proportional to 1/Cv² grows by DesignFactor. Example: MaxCv 50, DesignFactor 4, dP above
        ' overpressure gives Cv = 50 / 2 = 25.
        If ((PStatic_Up - PStatic_Down) > RV.PrOverpressureDiff) And (AllowExtrapolation = False) Then
            Cv = RV.MaxCv / (JctObj(JctIndex).DesignFactor) ^ 0.5
            Exit Sub
        End If

        ' Closed clamp. When AllowExtrapolation is True, neither clamp applies and the fitted line
        ' is simply continued past its ends. Example: blowdown 2, overpressure 10 and MaxCv 40
        ' give Cv -5 at dP 1.
        If ((PStatic_Up - PStatic_Down) < RV.PrBlowdownDiff) And (AllowExtrapolation = False) Then Cv = 0.0# : Exit Sub


        ' VariableDataType 0 selects the two-point linear model; any other value uses the
        ' tabulated RawDataSetCv.
        If RV.VariableDataType = 0 Then
            'find linear fit
            y0 = 0
            y1 = RV.MaxCv
            x0 = RV.PrBlowdownDiff
            x1 = RV.PrOverpressureDiff
            ' GetStraightLineEqn returns the slope in CvB and the intercept in CvA, as the B*x + A
            ' evaluation below shows. Example: blowdown 2, overpressure 10 and MaxCv 40 give CvB 5
            ' and CvA -10, so dP 6 yields Cv 20 when DesignFactor is 1.
            GetStraightLineEqn(x0, y0, x1, y1, CvB, CvA)
            Cv = (((PStatic_Up - PStatic_Down) * CvB + CvA) / (JctObj(JctIndex).DesignFactor) ^ 0.5)
        Else
            ' P1 and P2 are 1-based indices of the two table points that bracket dP.
            Dim P1 As Integer, P2 As Integer

            ' With no data points there is nothing to interpolate, so Cv, CvB and CvA are left
            ' unchanged.
            If RV.RawDataSetCv.NumDataPoints = 0 Then Exit Sub

            ' Extrapolating above the range reuses the slope of the last two points, indices
            ' NumDataPoints-1 and NumDataPoints. The table therefore needs at least two points.
            ' Inside the range, GetDataPointsForInterpolation chooses the bracketing pair, looking
            ' up dP against column 1.
            If ((PStatic_Up - PStatic_Down) > RV.PrOverpressureDiff And AllowExtrapolation = True) Then
                P2 = RV.RawDataSetCv.NumDataPoints
                P1 = RV.RawDataSetCv.NumDataPoints - 1
            ElseIf ((PStatic_Up - PStatic_Down) < RV.PrBlowdownDiff) And AllowExtrapolation = True Then
                ' Extrapolating below the range continues the line through the first two points.
                P2 = 2
                P1 = 1
            Else

                ' now find the two data points on the set to interpolate between
                JctObj(JctIndex).JReliefValve.RawDataSetCv.GetDataPointsForInterpolation _
                    (PStatic_Up - PStatic_Down, P1, P2, 1, False, False)
            End If
            ' (xA, xB) is the first point and (x0, x1) the second, each as (pressure difference,
            ' Cv from Y column 1); the names do not follow the usual x/y pattern.
            xA = RV.RawDataSetCv.XValue(P1)
            xB = RV.RawDataSetCv.YValue(P1, 1)
            x0 = RV.RawDataSetCv.XValue(P2)
            x1 = RV.RawDataSetCv.YValue(P2, 1)

            GetStraightLineEqn(xA, xB, x0, x1, CvB, CvA)
            ' Same square-root DesignFactor scaling as the linear branch, so both data modes give
            ' comparable Cv values.
            Cv = ((CvB * (PStatic_Up - PStatic_Down) + CvA) / (JctObj(JctIndex).DesignFactor) ^ 0.5)

        End If
        RV = Nothing

    End Sub

    ''' <summary>
    ''' Maps Cv to Xt using RawDataSetCvXt, with Cv on the X axis and Xt in Y column 1. Outside the
    ''' X range, Xt is held at an end value with zero slope. Inside, it is linearly interpolated.
    ''' Without a table, Xt is the constant XtSolver. XtB and XtA return the slope and intercept, so
    ''' XtB*Cv + XtA reproduces Xt. For a non-relief junction nothing is assigned.
    ''' </summary>
    Friend Sub Get_Xt_From_Cv(ByVal JctIndex As Integer, ByVal Cv As Double, ByRef Xt As Double,
                              Optional ByRef XtB As Double = 0.0#, Optional ByRef XtA As Double = 0.0#)
        Dim RV As ReliefValve

        If JctObj(JctIndex).JctType <> JunctionTypeEnum.RELIEF_VALVE Then Exit Sub

        RV = JctObj(JctIndex).JReliefValve

        If RV.RawDataSetCvXt.NumDataPoints <> 0 Then
            ' Above the largest tabulated Cv, Xt is set to the largest Xt in column 1 instead of
            ' being extrapolated.
            If Cv > RV.RawDataSetCvXt.GetMaxXValue Then
                Xt = RV.RawDataSetCvXt.GetMaxYValue(1)
                ' A zero slope with the intercept equal to Xt keeps the returned linear form
                ' consistent with the clamped constant.
                XtB = 0.0#
                XtA = Xt
            ElseIf Cv < RV.RawDataSetCvXt.GetMinXValue Then
                ' Below the smallest tabulated Cv, Xt is held at the smallest Xt in column 1 in
                ' the same way.
                Xt = RV.RawDataSetCvXt.GetMinYValue(1)
                XtB = 0.0#
                XtA = Xt
            Else
                Dim P1 As Integer, P2 As Integer
                ' The bracketing points are read as Single, so the fitted slope and intercept
                ' carry single precision.
                Dim x0 As Single, x1 As Single, y0 As Single, y1 As Single
                ' now find the two data points on the set to interpolate between
                RV.RawDataSetCvXt.GetDataPointsForInterpolation _
                    (CSng(Cv), P1, P2, 1, False, False)
                x0 = RV.RawDataSetCvXt.XValue(P1)
                y0 = RV.RawDataSetCvXt.YValue(P1, 1)
                x1 = RV.RawDataSetCvXt.XValue(P2)
                y1 = RV.RawDataSetCvXt.YValue(P2, 1)

                GetStraightLineEqn(x0, y0, x1, y1, XtB, XtA)
                ' Example: bracketing points (10, 0.2) and (20, 0.6) give XtB 0.04 and XtA -0.2,
                ' so Cv 15 yields Xt 0.4.
                Xt = XtB * Cv + XtA 'Predicted value of xt
            End If

        Else ' set to one variable
            ' Without a Cv–Xt table, Xt does not depend on Cv: slope 0 and intercept XtSolver.
            XtB = 0.0#
            XtA = RV.XtSolver
            Xt = RV.XtSolver
        End If


        RV = Nothing
    End Sub
    ''' <summary>
    ''' Returns the net K factor of junction jct as seen from Pipe for flow mdot, multiplied by the
    ''' junction's DesignFactor. KFactor receives the same value before that scaling. Four cases are
    ''' handled: mdot positive or negative, each with jct at end 1 of Pipe or at its other end. The
    ''' full junction-type list with a JctConstant default applies only to (mdot &gt; 0, end 1) and
    ''' (mdot &lt; 0, other end). The other two cases handle a shorter list and leave 0 for any
    ''' other type.
    ''' </summary>
    Friend Function KJct(ByRef jct As Integer, ByRef Pipe As Integer, _
                    ByVal mdot As Double, Optional ByRef DP As Double = 0.0#, _
                    Optional ByRef TimeStep As Long = -1, _
                    Optional ByRef KFactor As Single = 0.0#) As Double
        ' Gets the net K Factor for any junction - the user
        ' specified K-factor is included
        ' jct is the junction number, and pipe is the pipe number
        Dim DownPipe As Integer, PipeEnd As Integer
        ' The error handler is armed only when ErrorTrap is set; otherwise run-time errors
        ' propagate to the caller.
        If ErrorTrap Then On Error GoTo err_handler

        ' Starts at zero, so any type or sub-case that no branch assigns contributes no loss.
        Dim tmpKFactor As Single = 0.0#
        ' Fills DownPipe from Pipe and jct. DownPipe, not Pipe, supplies the area and context for
        ' the orifice, spray and FindKFactor calls below.
        PipeIndexAndEndPointForJctKFactor(Pipe, jct, DownPipe, PipeEnd)

        ' Zero flow gives K 0. The jump skips the negative clamp, so KFactor is 0 and the return
        ' value is 0 times DesignFactor.
        If mdot = 0.0# Then
            tmpKFactor = 0.0#
            GoTo Return1
        End If

        If mdot > 0.0# Then 'flowing from Pipe1 into jct

            ' Junction at end 1 of the pipe with positive flow: full type list, with JctConstant
            ' as the default.
            If PipeObj(Pipe).JctIndexAtPipeEnd(1) = jct Then
                Select Case JctObj(jct).JctType
                    Case JunctionTypeEnum.BRANCH
                        tmpKFactor = KLJ_UpJctFlowPositive(Pipe)
                    ' The tee starts from the positive-flow upstream loss. When static pressure
                    ' boundaries are available and StaticBoundaryAngle is positive, it adds either
                    ' the momentum-mixing or the static-pressure upstream correction, chosen by
                    ' MomentumMixingLossUpstream.
                    Case JunctionTypeEnum.TEE_AND_WYE, JunctionTypeEnum.TEE_AND_WYE
                        tmpKFactor = KLJ_UpJctFlowPositive(Pipe)
                        If PipeStaticPressureBoundaryAvailable Then
                            If PipeObj(Pipe).StaticBoundaryAngle > 0.0# Then
                                If PipeObj(Pipe).MomentumMixingLossUpstream <> 0 Then
                                    tmpKFactor = tmpKFactor + _
                                                GetKFactorForMomentumMixingUpstream(Pipe)
                                Else
                                    tmpKFactor = tmpKFactor + _
                                                GetKFactorForStaticPressureUpstream(Pipe)
                                End If
                            End If
                        End If
                    Case JunctionTypeEnum.SPRAY
                        ' Spray junction state is refreshed on every call before NumOpenLegsAtJct
                        ' and SprayJctIsOpen are read.
                        UpdateSprayJcts_Arrow()
                        tmpKFactor = KLJ_UpJctFlowPositive(Pipe)
                        ' The spray's own loss is added only when exactly one leg is open and the
                        ' spray is open; otherwise only the line loss counts.
                        If JctObj(jct).NumOpenLegsAtJct = 1 _
                            And SprayJctIsOpen(jct) Then
                            If JctObj(jct).JSpray.LossType = 0 Then
                                tmpKFactor = tmpKFactor + _
                                    FindKFactorOrifice(jct, mdot, DownPipe)
                            Else
                                ' Resistance-type spray loss: RSpray is multiplied by the
                                ' constants as written, the density at the spray and the square of
                                ' DownPipe's solver-reduced area. Doubling that area therefore
                                ' quadruples this term.
                                tmpKFactor = tmpKFactor + _
                                    JctObj(jct).JSpray.RSpray * 2.0# * 32.17404# * _
                                                GetRhoAtSprayJct(jct) * _
                                                    PipeObj(DownPipe).Area(diaChangeEnum.diaSolverReduced) ^ 2.0# / _
                                                        0.0069444438888889
                            End If
                        End If

                    ' For ValveType 3, K is 0 under SpecialConditionSolver 2 or SpecialCondition
                    ' 6. Otherwise FindKFactor is called with loss type 3 and area -1. Other valve
                    ' types contribute only when the junction state is inadequate; in any other
                    ' state they leave 0.
                    Case JunctionTypeEnum.CONTROL_VALVE
                        With JctObj(jct).JControlValve
                            If .ValveType = 3 Then
                                If JctObj(jct).SpecialConditionSolver = 2 _
                                    OrElse JctObj(jct).SpecialCondition = 6 Then
                                    tmpKFactor = 0.0
                                Else
                                    tmpKFactor = FindKFactor(jct, 3, 0, mdot, DownPipe, -1.0!, False)
                                End If

                            Else
                                If JctObj(jct).GetJctState = jctstatusEnum.jctstatusInadequate Then
                                    If .LossType = 1 Or .LossType = -1 Then
                                        tmpKFactor = JctConstant(jct, 0)

                                    ElseIf .LossType = 0 Or .LossType = 7 Then ' this if should be before the if because of control system solver change
                                        tmpKFactor = K_From_Cv_Or_Kv_Arrow(jct, mdot)
                                    End If
                                End If
                            End If

                        End With
                    ' FindKFactor is given the component's own loss and flow types plus the
                    ' junction's loss area in square feet.
                    Case JunctionTypeEnum.GENCOMP
                        With JctObj(jct).JGenComp
                            tmpKFactor = FindKFactor(jct, .LossType, .FlowType, mdot, _
                                        DownPipe, JctObj(jct).PipeAreaForLossSqFt, False)
                        End With
                    Case JunctionTypeEnum.HEAT_EXCH
                        With JctObj(jct).JHeatExch
                            tmpKFactor = FindKFactor(jct, .LossType, .FlowType, mdot, _
                                        DownPipe, JctObj(jct).PipeAreaForLossSqFt, False)
                        End With

                    ' Check valves with LossType 0 or 7 get K from Cv or Kv; every other loss type
                    ' goes through FindKFactor.
                    Case JunctionTypeEnum.CHECK_VALVE
                        With JctObj(jct).JCheckValve
                            If .LossType = 0 Or .LossType = 7 Then
                                tmpKFactor = K_From_Cv_Or_Kv_Arrow(jct, mdot)
                            Else
                                tmpKFactor = FindKFactor(jct, .LossType, .FlowType, _
                                            mdot, DownPipe, JctObj(jct).PipeAreaForLossSqFt, False)
                            End If
                        End With
                    ' In this case ValveType 1 and 2 compute a loss by LossType and ValveType 3
                    ' gives 0. In the two short-list cases, ValveType 2 computes, 1 gives 0, and 3
                    ' computes only when open with no junction equation. Any other ValveType
                    ' leaves 0.
                    Case JunctionTypeEnum.RELIEF_VALVE
                        Dim RV As ReliefValve = JctObj(jct).JReliefValve

                        Select Case RV.ValveType
                            Case 1, 2
                                Select Case RV.LossType
                                    Case 0, 5, 7, 8
                                        tmpKFactor = K_From_Cv_Or_Kv_Arrow(jct, mdot)

                                    Case 1, 3
                                        tmpKFactor = FindKFactor(jct, RV.LossType, RV.FlowType, _
                                        mdot, DownPipe, JctObj(jct).PipeAreaForLossSqFt, False)
                                    Case 12
                                        tmpKFactor = FindKFactorOrifice(jct, mdot, DownPipe)

                                    Case Else  'closed
                                        tmpKFactor = 0.0
                                End Select

                            Case 3
                                tmpKFactor = 0.0
                        End Select

                        RV = Nothing
                    ' Orifice loss types 0 and 14 use the orifice routine; every other loss type
                    ' uses FindKFactor.
                    Case JunctionTypeEnum.ORIFICE
                        With JctObj(jct).JOrifice
                            If .LossType = 0 Or .LossType = 14 Then
                                tmpKFactor = FindKFactorOrifice(jct, mdot, DownPipe)
                            Else
                                tmpKFactor = FindKFactor(jct, .LossType, .FlowType, mdot, _
                                        DownPipe, JctObj(jct).PipeAreaForLossSqFt, False)
                            End If
                        End With

                    ' Hoses add no junction K here.
                    Case JunctionTypeEnum.jHose
                        tmpKFactor = 0.0#
                    Case JunctionTypeEnum.SCREEN_LOSS
                        With JctObj(jct).JScreen
                            tmpKFactor = FindKFactor(jct, .LossType, .FlowType, mdot, _
                                        DownPipe, JctObj(jct).PipeAreaForLossSqFt, False)

                        End With
                    Case JunctionTypeEnum.jAdiabaticJoin
                        ' Only this case passes True, meaning TimeStep >= 0, as FindTeeLoss's last
                        ' argument; the three other adiabatic-join calls pass False. A negative
                        ' result survives the final clamp.
                        tmpKFactor = FindTeeLoss(jct, Pipe, TimeStep, TimeStep >= 0)

                    Case JunctionTypeEnum.THREE_WAY_VALVE
                        ' Only pipes connected as legs 2 and 3 get a solver K; any other
                        ' connection, such as leg 1, leaves 0.
                        If Pipe = JctObj(jct).PipeIndex(2) Then
                            tmpKFactor = JctObj(jct).JThreeWayValve.K1Solver
                        ElseIf Pipe = JctObj(jct).PipeIndex(3) Then
                            tmpKFactor = JctObj(jct).JThreeWayValve.K2Solver
                        End If
                    Case JunctionTypeEnum.VALVE
                        With JctObj(jct).JValve
                            ' The SpecialLossType test must come first: otherwise LossType 0 would
                            ' always take the Cv/Kv branch and the orifice path would never run.
                            If .LossType = 0 And _
                             .SpecialLossType Then
                                tmpKFactor = FindKFactorOrifice(jct, mdot, DownPipe)

                            ElseIf .LossType = 0 Or .LossType = 7 Then
                                tmpKFactor = K_From_Cv_Or_Kv_Arrow(jct, mdot)
                            Else
                                tmpKFactor = FindKFactor(jct, .LossType, .FlowType, mdot, _
                                        DownPipe, JctObj(jct).PipeAreaForLossSqFt, False)
                            End If
                        End With
                    Case JunctionTypeEnum.VENTURI
                        With JctObj(jct).JVenturi
                            If .LossType = 0 Then
                                tmpKFactor = FindKFactorOrifice(jct, mdot, DownPipe)
                            Else
                                tmpKFactor = FindKFactor(jct, .LossType, .FlowType, mdot, _
                                        DownPipe, JctObj(jct).PipeAreaForLossSqFt, False)
                            End If

                        End With
                    Case JunctionTypeEnum.ELBOW
                        With JctObj(jct).JElbow
                            ' Only smooth bends (ElbowType 0) with R_D from 0.5 up to, but not
                            ' including, 1 use K_Bend_Miller_Smooth. Example: R_D 0.75 takes that
                            ' route, while R_D 1.0 falls back to the constant K.
                            If .ElbowType = 0 And .R_D < 1! And .R_D >= 0.5 Then
                                tmpKFactor = K_Bend_Miller_Smooth(jct, Pipe, mdot)
                            Else
                                tmpKFactor = JctConstant(jct, 0)
                            End If
                        End With
                    Case Else
                        ' Any type not listed uses the junction's constant K.
                        tmpKFactor = JctConstant(jct, 0)

                End Select

            Else
                ' Short list for positive flow when jct is not at end 1 of the pipe; unlisted
                ' types keep K 0.
                Select Case JctObj(jct).JctType
                    Case JunctionTypeEnum.BRANCH
                        tmpKFactor = KLJ_DownJctFlowPositive(Pipe)
                    Case JunctionTypeEnum.TEE_AND_WYE, JunctionTypeEnum.TEE_AND_WYE
                        tmpKFactor = KLJ_DownJctFlowPositive(Pipe)
                        If PipeStaticPressureBoundaryAvailable Then
                            If PipeObj(Pipe).StaticBoundaryAngleDownstream > 0.0# Then
                                ' Here the downstream static-pressure correction is subtracted,
                                ' which can make the tee's net K negative. Tees are exempt from
                                ' the final clamp.
                                tmpKFactor = tmpKFactor - _
                                            GetKFactorForStaticPressureDownstream(Pipe)
                            End If
                        End If
                    Case JunctionTypeEnum.SPRAY
                        UpdateSprayJcts_Arrow()
                        tmpKFactor = KLJ_DownJctFlowPositive(Pipe)
                        If JctObj(jct).NumOpenLegsAtJct = 1 _
                            And SprayJctIsOpen(jct) Then
                            If JctObj(jct).JSpray.LossType = 0 Then
                                tmpKFactor = tmpKFactor + _
                                        FindKFactorOrifice(jct, mdot, DownPipe)
                            Else
                                tmpKFactor = tmpKFactor + _
                                        JctObj(jct).JSpray.RSpray * 2.0# * 32.17404# * _
                                                GetRhoAtSprayJct(jct) * _
                                                    PipeObj(DownPipe). _
                                                        Area(diaChangeEnum.diaSolverReduced) ^ 2.0# / 0.0069444438888889
                            End If
                        End If

                    ' A known-flow junction adds its constant K only when Position is 1; otherwise
                    ' it adds 0.
                    Case JunctionTypeEnum.FLOW_KNOWN
                        If JctObj(jct).JFlowKnown.Position = 1 Then
                            tmpKFactor = JctConstant(jct, 0)
                        End If
                    Case JunctionTypeEnum.RELIEF_VALVE
                        With JctObj(jct).JReliefValve
                            Select Case .ValveType
                                Case 2
                                    Select Case .LossType
                                        Case 0, 5, 7, 8
                                            tmpKFactor = K_From_Cv_Or_Kv_Arrow(jct, mdot)
                                        Case 1, 3
                                            tmpKFactor = FindKFactor(jct, .LossType, .FlowType, _
                                                                    mdot, DownPipe, JctObj(jct).PipeAreaForLossSqFt, False)
                                        Case 12
                                            tmpKFactor = FindKFactorOrifice(jct, mdot, DownPipe)
                                        Case Else  'closed
                                            tmpKFactor = 0.0
                                    End Select
                                Case 1
                                    tmpKFactor = 0.0
                                Case 3
                                    ' ValveType 3 contributes only when the junction has no
                                    ' equation number and its state is open. LossType up to 3 uses
                                    ' FindKFactor, LossType 12 uses the orifice routine, and
                                    ' anything else gives 0.
                                    If JctObj(jct).JctEqnNumber = 0 And _
                                                JctObj(jct).GetJctState = jctstatusEnum.jctstatusOpen Then
                                        If JctObj(jct).JReliefValve.LossType <= 3 Then
                                            UpdateSprayJcts_Arrow()
                                            tmpKFactor = FindKFactor _
                                                    (jct, .LossType, .FlowType, mdot, _
                                                                DownPipe, JctObj(jct).PipeAreaForLossSqFt, False)
                                        ElseIf JctObj(jct).JReliefValve.LossType = 12 Then

                                            tmpKFactor = FindKFactorOrifice(jct, mdot, DownPipe)

                                        Else
                                            tmpKFactor = 0.0
                                        End If
                                    End If

                            End Select
                        End With
                    Case JunctionTypeEnum.ORIFICE
                        With JctObj(jct).JOrifice
                            ' In this orientation an orifice contributes only when ExitType is -1,
                            ' and only LossType 0 takes the orifice path.
                            If .ExitType = -1 Then
                                If .LossType = 0 Then
                                    tmpKFactor = FindKFactorOrifice(jct, mdot, DownPipe)
                                Else
                                    tmpKFactor = FindKFactor(jct, .LossType, .FlowType, mdot, _
                                            DownPipe, JctObj(jct).PipeAreaForLossSqFt, False)
                                End If
                            End If
                        End With
                    Case JunctionTypeEnum.jAdiabaticJoin
                        tmpKFactor = FindTeeLoss(jct, Pipe, TimeStep, False)

                    Case JunctionTypeEnum.VALVE
                        With JctObj(jct).JValve
                            ' As with orifices, a valve contributes here only when ExitType is -1.
                            If .ExitType = -1 Then
                                If .LossType = 0 Or .LossType = 7 Then
                                    tmpKFactor = K_From_Cv_Or_Kv_Arrow(jct, mdot)
                                Else
                                    tmpKFactor = FindKFactor(jct, .LossType, .FlowType, mdot, _
                                               DownPipe, JctObj(jct).PipeAreaForLossSqFt, False)
                                End If
                            End If
                        End With

                End Select
            End If
        ElseIf mdot < 0.0# Then ' Flow is from Pipe 2 into jct
            ' Negative flow with jct at end 1: the mirror of the positive short list, using the
            ' negative-flow upstream line loss.
            If PipeObj(Pipe).JctIndexAtPipeEnd(1) = jct Then
                Select Case JctObj(jct).JctType
                    Case JunctionTypeEnum.BRANCH
                        tmpKFactor = KLJ_UpJctFlowNegative(Pipe)
                    Case JunctionTypeEnum.TEE_AND_WYE, JunctionTypeEnum.TEE_AND_WYE
                        tmpKFactor = KLJ_UpJctFlowNegative(Pipe)
                        If PipeStaticPressureBoundaryAvailable Then
                            ' As in the positive downstream case, the downstream static correction
                            ' is subtracted and may drive the tee's K below zero.
                            If PipeObj(Pipe).StaticBoundaryAngleDownstream > 0.0# Then
                                tmpKFactor = tmpKFactor - _
                                            GetKFactorForStaticPressureDownstream(Pipe)
                            End If
                        End If
                    Case JunctionTypeEnum.SPRAY
                        UpdateSprayJcts_Arrow()
                        tmpKFactor = KLJ_UpJctFlowNegative(Pipe)
                        If JctObj(jct).NumOpenLegsAtJct = 1 _
                            And SprayJctIsOpen(jct) Then
                            If JctObj(jct).JSpray.LossType = 0 Then
                                tmpKFactor = tmpKFactor + _
                                        FindKFactorOrifice(jct, mdot, DownPipe)
                            Else
                                tmpKFactor = tmpKFactor + _
                                        JctObj(jct).JSpray.RSpray * 2.0# * 32.17404# * _
                                                GetRhoAtSprayJct(jct) * _
                                                    PipeObj(DownPipe). _
                                                        Area(diaChangeEnum.diaSolverReduced) ^ 2.0# / 0.0069444438888889
                            End If
                        End If

                    ' Same Position 1 rule as the positive-flow short list.
                    Case JunctionTypeEnum.FLOW_KNOWN
                        If JctObj(jct).JFlowKnown.Position = 1 Then
                            tmpKFactor = JctConstant(jct, 0)
                        End If
                    ' Same ValveType handling as the positive-flow short list: 2 computes, 1 gives
                    ' 0, and 3 computes only when open with JctEqnNumber 0.
                    Case JunctionTypeEnum.RELIEF_VALVE
                        With JctObj(jct).JReliefValve
                            Select Case .ValveType
                                Case 2
                                    Select Case .LossType
                                        Case 0, 5, 7, 8
                                            tmpKFactor = K_From_Cv_Or_Kv_Arrow(jct, mdot)
                                        Case 1, 3
                                            tmpKFactor = FindKFactor(jct, .LossType, .FlowType, _
                                                                    mdot, DownPipe, JctObj(jct).PipeAreaForLossSqFt, False)
                                        Case 12
                                            tmpKFactor = FindKFactorOrifice(jct, mdot, DownPipe)
                                        Case Else  'closed
                                            tmpKFactor = 0.0
                                    End Select
                                Case 1
                                    tmpKFactor = 0.0
                                Case 3
                                    If JctObj(jct).JctEqnNumber = 0 And _
                                                JctObj(jct).GetJctState = jctstatusEnum.jctstatusOpen Then
                                        If .LossType <= 3 Then
                                            UpdateSprayJcts_Arrow()
                                            tmpKFactor = FindKFactor _
                                                    (jct, .LossType, .FlowType, mdot, _
                                                                DownPipe, JctObj(jct).PipeAreaForLossSqFt, False)
                                        ElseIf .LossType = 12 Then

                                            tmpKFactor = FindKFactorOrifice(jct, mdot, DownPipe)

                                        Else
                                            tmpKFactor = 0.0
                                        End If
                                    End If

                            End Select
                        End With
                    Case JunctionTypeEnum.jAdiabaticJoin
                        tmpKFactor = FindTeeLoss(jct, Pipe, TimeStep, False)

                    Case JunctionTypeEnum.THREE_WAY_VALVE
                        If Pipe = JctObj(jct).PipeIndex(2) Then
                            tmpKFactor = JctObj(jct).JThreeWayValve.K1Solver
                        ElseIf Pipe = JctObj(jct).PipeIndex(3) Then
                            tmpKFactor = JctObj(jct).JThreeWayValve.K2Solver
                        End If

                End Select
            Else
                ' Negative flow with jct at the other end: full list with a constant default,
                ' mirroring the positive end-1 case.
                Select Case JctObj(jct).JctType
                    Case JunctionTypeEnum.BRANCH
                        tmpKFactor = KLJ_DownJctFlowNegative(Pipe)

                    Case JunctionTypeEnum.TEE_AND_WYE, JunctionTypeEnum.TEE_AND_WYE

                        ' Mirrors the positive end-1 tee: the upstream momentum-mixing or
                        ' static-pressure correction is added when the boundary angle is positive.
                        tmpKFactor = KLJ_DownJctFlowNegative(Pipe)
                        If PipeStaticPressureBoundaryAvailable Then
                            If PipeObj(Pipe).StaticBoundaryAngle > 0.0# Then
                                If PipeObj(Pipe).MomentumMixingLossUpstream <> 0 Then
                                    tmpKFactor = tmpKFactor + _
                                                GetKFactorForMomentumMixingUpstream(Pipe)
                                Else
                                    tmpKFactor = tmpKFactor + _
                                                GetKFactorForStaticPressureUpstream(Pipe)
                                End If
                            End If
                        End If

                    Case JunctionTypeEnum.SPRAY
                        ' Spray handling matches the other orientations; only the base line loss
                        ' differs, here the downstream negative-flow value.
                        UpdateSprayJcts_Arrow()
                        tmpKFactor = KLJ_DownJctFlowNegative(Pipe)
                        If JctObj(jct).NumOpenLegsAtJct = 1 _
                            And SprayJctIsOpen(jct) Then
                            If JctObj(jct).JSpray.LossType = 0 Then
                                tmpKFactor = tmpKFactor + _
                                        FindKFactorOrifice(jct, mdot, DownPipe)
                            Else
                                tmpKFactor = tmpKFactor + _
                                        JctObj(jct).JSpray.RSpray * 2.0# * 32.17404# * _
                                                GetRhoAtSprayJct(jct) * _
                                                    PipeObj(DownPipe).Area(diaChangeEnum.diaSolverReduced) ^ 2.0# / _
                                                        0.0069444438888889
                            End If
                        End If

                    Case JunctionTypeEnum.CONTROL_VALVE
                        With JctObj(jct).JControlValve
                            ' Unlike the positive-flow case, ValveType 3 always gives 0 here.
                            ' Other types still contribute only in the inadequate state.
                            If .ValveType = 3 Then
                                tmpKFactor = 0.0

                            ElseIf JctObj(jct).GetJctState = jctstatusEnum.jctstatusInadequate Then
                                If .LossType = 1 Or .LossType = -1 Then
                                    tmpKFactor = JctConstant(jct, 0)

                                ElseIf .LossType = 0 Or .LossType = 7 Then ' this if should be before the if because of control system solver change
                                    tmpKFactor = K_From_Cv_Or_Kv_Arrow(jct, mdot)
                                End If

                            End If

                        End With
                    ' General components and heat exchangers use FindKFactor in the same way as in
                    ' the positive end-1 case.
                    Case JunctionTypeEnum.GENCOMP
                        With JctObj(jct).JGenComp
                            tmpKFactor = FindKFactor(jct, .LossType, .FlowType, mdot, _
                                        DownPipe, JctObj(jct).PipeAreaForLossSqFt, False)
                        End With

                    Case JunctionTypeEnum.HEAT_EXCH
                        With JctObj(jct).JHeatExch
                            tmpKFactor = FindKFactor(jct, .LossType, .FlowType, mdot, _
                                        DownPipe, JctObj(jct).PipeAreaForLossSqFt, False)
                        End With

                    ' Loss types 0 and 14 use the orifice routine, as in the positive end-1 case;
                    ' there is no ExitType condition here.
                    Case JunctionTypeEnum.ORIFICE
                        With JctObj(jct).JOrifice
                            If .LossType = 0 Or .LossType = 14 Then
                                tmpKFactor = FindKFactorOrifice(jct, mdot, DownPipe)
                            Else
                                tmpKFactor = FindKFactor(jct, .LossType, .FlowType, mdot, _
                                        DownPipe, JctObj(jct).PipeAreaForLossSqFt, False)
                            End If


                        End With
                    Case JunctionTypeEnum.jHose
                        tmpKFactor = 0.0#
                    Case JunctionTypeEnum.SCREEN_LOSS

                        With JctObj(jct).JScreen
                            tmpKFactor = FindKFactor(jct, .LossType, .FlowType, mdot, _
                                        DownPipe, JctObj(jct).PipeAreaForLossSqFt, False)
                        End With

                    ' Same relief-valve rules as the positive end-1 case: ValveType 1 and 2
                    ' compute by LossType, and 3 gives 0.
                    Case JunctionTypeEnum.RELIEF_VALVE
                        Dim RV As ReliefValve = JctObj(jct).JReliefValve
                        Select Case RV.ValveType
                            Case 1, 2
                                Select Case RV.LossType
                                    Case 0, 5, 7, 8
                                        tmpKFactor = K_From_Cv_Or_Kv_Arrow(jct, mdot)

                                    Case 1, 3
                                        tmpKFactor = FindKFactor(jct, RV.LossType, RV.FlowType, _
                                        mdot, DownPipe, JctObj(jct).PipeAreaForLossSqFt, False)

                                    Case 12
                                        tmpKFactor = FindKFactorOrifice(jct, mdot, DownPipe)

                                    Case Else  'closed
                                        tmpKFactor = 0.0
                                End Select

                            Case 3
                                tmpKFactor = 0.0

                        End Select
                        RV = Nothing
                    Case JunctionTypeEnum.jAdiabaticJoin
                        tmpKFactor = FindTeeLoss(jct, Pipe, TimeStep, False)
                    ' As before, only legs 2 and 3 receive a solver K.
                    Case JunctionTypeEnum.THREE_WAY_VALVE
                        If Pipe = JctObj(jct).PipeIndex(2) Then
                            tmpKFactor = JctObj(jct).JThreeWayValve.K1Solver
                        ElseIf Pipe = JctObj(jct).PipeIndex(3) Then
                            tmpKFactor = JctObj(jct).JThreeWayValve.K2Solver
                        End If
                    ' Same ordering rule as the positive valve case: the SpecialLossType orifice
                    ' test comes before the Cv/Kv test.
                    Case JunctionTypeEnum.VALVE
                        With JctObj(jct).JValve
                            If .LossType = 0 And _
                                 .SpecialLossType Then
                                tmpKFactor = FindKFactorOrifice(jct, mdot, DownPipe)

                            ElseIf .LossType = 0 Or .LossType = 7 Then
                                tmpKFactor = K_From_Cv_Or_Kv_Arrow(jct, mdot)
                            Else
                                tmpKFactor = FindKFactor(jct, .LossType, .FlowType, mdot, _
                                        DownPipe, JctObj(jct).PipeAreaForLossSqFt, False)
                            End If
                        End With
                    Case JunctionTypeEnum.VENTURI
                        With JctObj(jct).JVenturi
                            If .LossType = 0 Then
                                tmpKFactor = FindKFactorOrifice(jct, mdot, DownPipe)
                            Else
                                tmpKFactor = FindKFactor(jct, .LossType, .FlowType, mdot, _
                                        DownPipe, JctObj(jct).PipeAreaForLossSqFt, False)
                            End If

                        End With
                    ' Same R_D window from 0.5 up to, but not including, 1 for the smooth-bend
                    ' correlation.
                    Case JunctionTypeEnum.ELBOW
                        With JctObj(jct).JElbow
                            If .ElbowType = 0 And .R_D < 1! And .R_D >= 0.5 Then
                                tmpKFactor = K_Bend_Miller_Smooth(jct, Pipe, mdot)
                            Else
                                tmpKFactor = JctConstant(jct, 0)
                            End If
                        End With
                    Case Else
                        tmpKFactor = JctConstant(jct, 0)

                End Select

            End If

        End If
        With JctObj(jct)
            ' Negative K is reset to 0 for every type except adiabatic joins and tees, whose
            ' corrections may legitimately subtract. Example: a tee with line loss 0.3 and a
            ' downstream correction of 0.5 keeps -0.2, while a negative result for another type
            ' becomes 0.
            If tmpKFactor < 0.0# And .JctType <> JunctionTypeEnum.jAdiabaticJoin And .JctType <> JunctionTypeEnum.TEE_AND_WYE Then tmpKFactor = 0.0#
        End With
Return1:
        ' KFactor gets the value before DesignFactor scaling. Example: K 2.0 with DesignFactor 1.5
        ' sets KFactor to 2.0 and returns 3.0.
        KFactor = tmpKFactor
        Return tmpKFactor * JctObj(jct).DesignFactor

err_handler:
        ' On a trapped error the function returns a tiny positive K instead of 0. This path does
        ' not itself assign KFactor.
        Return 1.0E-10

    End Function

End Module
