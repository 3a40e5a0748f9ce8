' Computes the loss coefficient that a tee or wye junction applies to one of its three pipes,
' chosen by a flow pattern number from 1 to 6. Patterns 5 and 6 are handed to TeeStraightLoss.
' Patterns 1 to 4 each pick a reference pipe, which gets zero. For the other pipes they form
' density-corrected flow ratios using FindPipeEndpoint and DensityStaticInPipe, then build a
' coefficient with the KsPrime, K_DivergingAreaChange, KsDPrime or Kss helpers. Patterns 1 and 3
' rescale that coefficient by a squared flow-per-area ratio, and patterns 2 and 4 by a ratio of
' DynPressureInPipe_Arrow values. When the pipe-3 ratio is clamped, the function writes the new
' flow back into the caller's FlowPipeTee(3).
Option Strict Off
Option Explicit On

Imports EGIS.ShapeFileLib
Imports System.Math
Imports MatLibArrow11.MatLibArrow

Partial Module SolveMod

    ''' <summary>
    ''' Returns the coefficient for PipeIndex at junction JctIndex, where zero means no loss is
    ''' charged to that pipe. FlowPipeTee(1..3) pairs with JctObj(JctIndex).PipeIndex(1..3)
    ''' throughout. Angle is ByVal, so the reflections and caps below stay local. FlowPipeTee is an
    ''' array, so a clamped pipe-3 flow written here reaches the caller.
    ''' </summary>
    Private Function TeeAreaChangeLoss(ByRef FlowPipeTee() As Double,
                            ByRef Pattern As Integer, ByRef JctIndex As Integer, ByRef PipeIndex As Integer,
                            ByVal Angle As Single) As Single

        Dim DL As Single  'dynamic pressure in main flow line into tee
        Dim DS As Single  'dynamic pressure in split flow line
        Dim DG As Single  'dynamic pressure in side port at tee
        Dim K_pr As Single  'primary 1-2 loss coefficient
        Dim K_sp As Single  'split 1-3 loss coefficient
        Dim ap As Single  'ratio of pipe 1 pipe area to pipe 3 area
        Dim as_ As Single  'ratio of pipe 3 area to pipe 1 area
        Dim PrFlow As Single  'primary flow (pipe 2 or 3)
        ' Holds the reference pipe's static density divided by pipe 3's, built in two steps.
        Dim OriginJctPipe23 As Single    'side jct pipe flowDirection to main flow line divDirection
        ' Holds the reference pipe's static density divided by that of the other non-side pipe:
        ' pipe 2 in pattern 1, pipe 1 in pattern 3.
        Dim OriginJctPipe22 As Single    'side jct pipe flow to sandp line divDirection
        Dim PipeRatioSP As Single   'mag area_sp/area_prime 
        Dim SPFlow As Single
        Dim BranchVel As Single   'flow per unit area and density in the branch line
        Dim ReferencePipe As Integer
        Dim OriginJctPipe1 As Integer
        Dim OriginJctPipe2 As Integer
        Dim OriginJctPipe3 As Integer
        Dim EndPointIndex As Integer

        Dim MinFlow As Single

        ' A user minimum split outside 0 to 0.1 is ignored in favour of 0.001; this floor keeps
        ' the pipe-3 ratio SPFlow away from zero.
        If (UserMinFlowSplit >= 0.0! And UserMinFlowSplit <= 0.1) Then
            MinFlow = UserMinFlowSplit
        Else
            MinFlow = 0.001
        End If
        ' Loss type 2 disables this loss, so no pattern is evaluated.
        If JctObj(JctIndex).JTeeWye.LossType = 2 Then
            TeeAreaChangeLoss = 0.0#
            Exit Function
        End If

        With JctObj(JctIndex)
            OriginJctPipe1 = .PipeIndex(1)
            OriginJctPipe2 = .PipeIndex(2)
            OriginJctPipe3 = .PipeIndex(3)
        End With

        ' Patterns outside 1 to 6 fall through and return the default zero, as does any pipe in
        ' patterns 2 and 4 that matches neither branch.
        Select Case Pattern
            Case 1

                ' Pipe 1 is the reference in this pattern and carries no loss itself.
                If PipeIndex = OriginJctPipe1 Then
                    TeeAreaChangeLoss = 0.0#
                Else

                    ' The angle is measured from the opposite side here. For example, 135 degrees
                    ' becomes 45, while 60 becomes 120 and is then capped at 90, where every
                    ' cosine term vanishes.
                    Angle = 180.0 - Angle

                    If Angle > 90.0 Then Angle = 90.0

                    Const degToRad As Double = 3.1415927 / 180.0
                    Dim radAngle As Single = degToRad * Angle

                    ' Reference flow per unit area and density in pipe 1; it is the numerator of
                    ' the final squared ratio.
                    ReferencePipe = OriginJctPipe1
                    EndPointIndex = FindPipeEndpoint(ReferencePipe, JctIndex)
                    DL = FlowPipeTee(1) / (PipeObj(ReferencePipe).Area(diaChangeEnum.diaSolverReduced) *
                    DensityStaticInPipe(ReferencePipe, EndPointIndex, FlowPipeTee(1)))
                    ' The two density ratios, pipe 1 over pipe 3 and pipe 1 over pipe 2, turn the
                    ' raw flow ratios below into density-corrected ratios.
                    EndPointIndex = FindPipeEndpoint(OriginJctPipe1, JctIndex)
                    OriginJctPipe23 = CSng(DensityStaticInPipe(OriginJctPipe1, EndPointIndex, FlowPipeTee(1)))
                    EndPointIndex = FindPipeEndpoint(OriginJctPipe3, JctIndex)
                    OriginJctPipe23 = CSng(OriginJctPipe23 / DensityStaticInPipe(OriginJctPipe3, EndPointIndex, FlowPipeTee(3)))
                    EndPointIndex = FindPipeEndpoint(OriginJctPipe1, JctIndex)
                    OriginJctPipe22 = CSng(DensityStaticInPipe(OriginJctPipe1, EndPointIndex, FlowPipeTee(1)))
                    EndPointIndex = FindPipeEndpoint(OriginJctPipe2, JctIndex)
                    OriginJctPipe22 = CSng(OriginJctPipe22 / DensityStaticInPipe(OriginJctPipe2, EndPointIndex, FlowPipeTee(2)))

                    ' SPFlow and PrFlow are magnitudes, so flow direction does not change the
                    ' coefficient.
                    SPFlow = CSng(Math.Abs(FlowPipeTee(3) / FlowPipeTee(1) * OriginJctPipe23))
                    PrFlow = CSng(Math.Abs(FlowPipeTee(2) / FlowPipeTee(1) * OriginJctPipe22))
                    ' Example: with FlowPipeTee(1)=10, FlowPipeTee(3)=0.005 and equal densities,
                    ' SPFlow is 0.0005. It is raised to 0.001, and FlowPipeTee(3) is rewritten as
                    ' 0.01 with its sign kept. A zero FlowPipeTee(3) stays zero because Sign
                    ' returns 0.
                    If SPFlow < MinFlow Then
                        SPFlow = MinFlow
                        FlowPipeTee(3) = System.Math.Sign(FlowPipeTee(3)) * SPFlow * Abs(FlowPipeTee(1) / OriginJctPipe23)
                    End If

                    If PipeIndex = OriginJctPipe3 Then
                        PipeRatioSP = PipeObj(OriginJctPipe3).Area(diaChangeEnum.diaSolverReduced) / PipeObj(ReferencePipe).Area(diaChangeEnum.diaSolverReduced)
                        ' Side-pipe coefficient built from the area-normalised split
                        ' SPFlow/(A3/A1) and the angle; at 90 degrees the cosine term drops out.
                        K_pr = 1.0 + (1.0! - KsPrime(Angle)) * (SPFlow / PipeRatioSP) ^ 2 - 2.0! * (SPFlow / PipeRatioSP) * Cos(radAngle)
                        DS = CSng(DensityStaticInPipe(PipeIndex, EndPointIndex, FlowPipeTee(3)))
                        BranchVel = FlowPipeTee(3) / (PipeObj(PipeIndex).Area(diaChangeEnum.diaSolverReduced) * DS)

                    ElseIf PipeIndex = OriginJctPipe2 Then
                        PipeRatioSP = PipeObj(OriginJctPipe2).Area(diaChangeEnum.diaSolverReduced) / PipeObj(ReferencePipe).Area(diaChangeEnum.diaSolverReduced)
                        ' PrFlow and the A2/A1 area ratio go to K_DivergingAreaChange for the pipe
                        ' 2 coefficient.
                        K_pr = K_DivergingAreaChange(PrFlow, PipeRatioSP, Angle)
                        DS = CSng(DensityStaticInPipe(PipeIndex, EndPointIndex, FlowPipeTee(2)))
                        BranchVel = FlowPipeTee(2) / (PipeObj(PipeIndex).Area(diaChangeEnum.diaSolverReduced) * DS)

                    End If
                    ' The coefficient is based on the reference flow, so it is rescaled by the
                    ' squared ratio. For example, K_pr 0.5, DL 2 and BranchVel 4 give 0.5*(0.5)^2
                    ' = 0.125. A near-zero BranchVel returns zero instead of dividing. This also
                    ' covers a PipeIndex that matched neither branch and left BranchVel at 0.
                    If Abs(BranchVel) > 0.0000000001 Then
                        TeeAreaChangeLoss = CSng(K_pr * (DL / BranchVel) ^ 2)
                    Else
                        TeeAreaChangeLoss = 0.0#
                    End If

                End If

            ' Pipe 2 is the reference; unlike patterns 1 and 4, the angle is capped but not
            ' reflected.
            Case 2
                If PipeIndex = OriginJctPipe2 Then
                    TeeAreaChangeLoss = 0.0#
                Else
                    ReferencePipe = OriginJctPipe2
                    EndPointIndex = FindPipeEndpoint(OriginJctPipe2, JctIndex)
                    OriginJctPipe23 = CSng(DensityStaticInPipe(OriginJctPipe2, EndPointIndex, FlowPipeTee(2)))
                    EndPointIndex = FindPipeEndpoint(OriginJctPipe3, JctIndex)
                    OriginJctPipe23 = CSng(OriginJctPipe23 / DensityStaticInPipe(OriginJctPipe3, EndPointIndex, FlowPipeTee(3)))

                    ' Density-corrected ratio of pipe 3 flow to pipe 2 flow, clamped to MinFlow as
                    ' in pattern 1.
                    SPFlow = CSng(Math.Abs(FlowPipeTee(3) / FlowPipeTee(2) * OriginJctPipe23))
                    If SPFlow < MinFlow Then
                        SPFlow = MinFlow
                        FlowPipeTee(3) = System.Math.Sign(FlowPipeTee(3)) * SPFlow * Abs(FlowPipeTee(2) / OriginJctPipe23)
                    End If

                    ' ap and as_ are the pipe 3 and pipe 1 areas relative to reference pipe 2,
                    ' both at the solver-reduced diameter.
                    ap = PipeObj(OriginJctPipe3).Area(diaChangeEnum.diaSolverReduced) / PipeObj(ReferencePipe).Area(diaChangeEnum.diaSolverReduced)
                    as_ = PipeObj(OriginJctPipe1).Area(diaChangeEnum.diaSolverReduced) / PipeObj(ReferencePipe).Area(diaChangeEnum.diaSolverReduced)
                    If Angle > 90.0 Then Angle = 90.0

                    Const degToRad As Double = 3.1415927 / 180.0
                    Dim radAngle As Single = degToRad * Angle
                    ' DG is the reference pipe's dynamic pressure. Dividing it by the target
                    ' pipe's own dynamic pressure moves the coefficient from the reference basis
                    ' to that pipe's basis.
                    DG = CSng(DynPressureInPipe_Arrow(JctIndex, ReferencePipe, 0.0, True, True))       'Pa

                    If PipeIndex = OriginJctPipe1 Then
                        ' Pipe 1 enters through the complement 1 - SPFlow, normalised by as_, plus
                        ' the KsDPrime correction for ap and the angle.
                        K_pr = 1.0 + ((1.0! - SPFlow) / as_) ^ 2 - 2.0! / as_ * (1.0! - SPFlow) ^ 2 - 2.0 * Cos(radAngle) * SPFlow ^ 2 / ap + KsDPrime(ap, Angle)
                        ' Zero flow in pipe 1 returns zero rather than dividing by its dynamic
                        ' pressure.
                        If FlowPipeTee(1) <> 0.0# Then
                            TeeAreaChangeLoss = CSng(K_pr * DG / DynPressureInPipe_Arrow(JctIndex, OriginJctPipe1, 0.0, True, True))
                        Else
                            TeeAreaChangeLoss = 0.0#
                        End If

                    ElseIf PipeIndex = OriginJctPipe3 Then
                        ' The pipe 3 coefficient swaps the first ratio term for (SPFlow/ap)^2 and
                        ' uses the Kss correction. It keeps the same complement and cosine terms
                        ' as pipe 1.
                        K_sp = 1.0 + (SPFlow / ap) ^ 2 - 2.0! / as_ * (1.0! - SPFlow) ^ 2 - 2.0 * Cos(radAngle) * SPFlow ^ 2 / ap +
                        Kss(ap, Angle)
                        ' Zero flow in pipe 3 returns zero instead of the pressure ratio.
                        If FlowPipeTee(3) <> 0.0# Then
                            TeeAreaChangeLoss = CSng(K_sp * DG / DynPressureInPipe_Arrow(JctIndex, OriginJctPipe3, 0.0, True, True))
                        Else
                            TeeAreaChangeLoss = 0.0#
                        End If
                    End If
                End If

            ' Same structure as pattern 1, with pipe 2 as reference and pipe 1 taking pipe 2's
            ' role; the angle is capped but not reflected.
            Case 3

                If PipeIndex = OriginJctPipe2 Then
                    TeeAreaChangeLoss = 0.0#
                Else
                    If Angle > 90.0 Then Angle = 90.0

                    Const degToRad As Double = 3.1415927 / 180.0
                    Dim radAngle As Single = degToRad * Angle

                    ' DL is taken from pipe 2 here, so the final ratio compares pipe 2 against the
                    ' branch.
                    ReferencePipe = OriginJctPipe2
                    EndPointIndex = FindPipeEndpoint(ReferencePipe, JctIndex)
                    DL = FlowPipeTee(2) / (PipeObj(ReferencePipe).Area(diaChangeEnum.diaSolverReduced) *
                    DensityStaticInPipe(ReferencePipe, EndPointIndex, FlowPipeTee(2)))

                    EndPointIndex = FindPipeEndpoint(OriginJctPipe2, JctIndex)
                    OriginJctPipe23 = CSng(DensityStaticInPipe(OriginJctPipe2, EndPointIndex, FlowPipeTee(2)))
                    EndPointIndex = FindPipeEndpoint(OriginJctPipe3, JctIndex)
                    OriginJctPipe23 = CSng(OriginJctPipe23 / DensityStaticInPipe(OriginJctPipe3, EndPointIndex, FlowPipeTee(3)))
                    EndPointIndex = FindPipeEndpoint(OriginJctPipe2, JctIndex)
                    OriginJctPipe22 = CSng(DensityStaticInPipe(OriginJctPipe2, EndPointIndex, FlowPipeTee(2)))
                    EndPointIndex = FindPipeEndpoint(OriginJctPipe1, JctIndex)
                    OriginJctPipe22 = CSng(OriginJctPipe22 / DensityStaticInPipe(OriginJctPipe1, EndPointIndex, FlowPipeTee(1)))

                    ' PrFlow here is the density-corrected pipe 1 to pipe 2 ratio, used with A1/A2
                    ' for the pipe 1 coefficient.
                    SPFlow = CSng(Math.Abs(FlowPipeTee(3) / FlowPipeTee(2) * OriginJctPipe23))
                    PrFlow = CSng(Math.Abs(FlowPipeTee(1) / FlowPipeTee(2) * OriginJctPipe22))
                    If SPFlow < MinFlow Then
                        SPFlow = MinFlow
                        FlowPipeTee(3) = System.Math.Sign(FlowPipeTee(3)) * SPFlow * Abs(FlowPipeTee(2) / OriginJctPipe23)
                    End If

                    If PipeIndex = OriginJctPipe3 Then
                        PipeRatioSP = PipeObj(OriginJctPipe3).Area(diaChangeEnum.diaSolverReduced) / PipeObj(ReferencePipe).Area(diaChangeEnum.diaSolverReduced)
                        K_pr = 1.0 + (1.0! - KsPrime(Angle)) * (SPFlow / PipeRatioSP) ^ 2 - 2.0! * (SPFlow / PipeRatioSP) * Cos(radAngle)
                        DS = CSng(DensityStaticInPipe(OriginJctPipe3, EndPointIndex, FlowPipeTee(3)))
                        BranchVel = FlowPipeTee(3) / (PipeObj(OriginJctPipe3).Area(diaChangeEnum.diaSolverReduced) * DS)

                    ElseIf PipeIndex = OriginJctPipe1 Then
                        PipeRatioSP = PipeObj(OriginJctPipe1).Area(diaChangeEnum.diaSolverReduced) / PipeObj(ReferencePipe).Area(diaChangeEnum.diaSolverReduced)
                        K_pr = K_DivergingAreaChange(PrFlow, PipeRatioSP, Angle)
                        DS = CSng(DensityStaticInPipe(OriginJctPipe1, EndPointIndex, FlowPipeTee(1)))
                        BranchVel = FlowPipeTee(1) / (PipeObj(OriginJctPipe1).Area(diaChangeEnum.diaSolverReduced) * DS)

                    End If

                    ' Same squared rescaling and near-zero guard as pattern 1.
                    If Abs(BranchVel) > 0.0000000001 Then
                        TeeAreaChangeLoss = CSng(K_pr * (DL / BranchVel) ^ 2)
                    Else
                        TeeAreaChangeLoss = 0.0#
                    End If

                End If

            ' Same structure as pattern 2, with pipe 1 as reference and pipe 2 taking pipe 1's
            ' role; the angle is reflected before the cap, as in pattern 1.
            Case 4

                If PipeIndex = OriginJctPipe1 Then
                    TeeAreaChangeLoss = 0.0#
                Else
                    ReferencePipe = OriginJctPipe1
                    EndPointIndex = FindPipeEndpoint(OriginJctPipe1, JctIndex)
                    OriginJctPipe23 = CSng(DensityStaticInPipe(OriginJctPipe1, EndPointIndex, FlowPipeTee(1)))
                    EndPointIndex = FindPipeEndpoint(OriginJctPipe3, JctIndex)
                    OriginJctPipe23 = CSng(OriginJctPipe23 / DensityStaticInPipe(OriginJctPipe3, EndPointIndex, FlowPipeTee(3)))

                    SPFlow = CSng(Math.Abs(FlowPipeTee(3) / FlowPipeTee(1) * OriginJctPipe23))
                    If SPFlow < MinFlow Then
                        SPFlow = MinFlow
                        FlowPipeTee(3) = System.Math.Sign(FlowPipeTee(3)) * SPFlow * Abs(FlowPipeTee(1) / OriginJctPipe23)
                    End If

                    ' ap relates pipe 3 and as_ relates pipe 2 to reference pipe 1.
                    ap = PipeObj(OriginJctPipe3).Area(diaChangeEnum.diaSolverReduced) / PipeObj(ReferencePipe).Area(diaChangeEnum.diaSolverReduced)
                    as_ = PipeObj(OriginJctPipe2).Area(diaChangeEnum.diaSolverReduced) / PipeObj(ReferencePipe).Area(diaChangeEnum.diaSolverReduced)

                    Angle = 180.0 - Angle

                    If Angle > 90.0 Then Angle = 90.0

                    Const degToRad As Double = 3.1415927 / 180.0
                    Dim radAngle As Single = degToRad * Angle

                    ' Reference dynamic pressure of pipe 1, divided below by the target pipe's own
                    ' value.
                    DG = CSng(DynPressureInPipe_Arrow(JctIndex, ReferencePipe, 0.0, True, True))       'Pa
                    If PipeIndex = OriginJctPipe2 Then
                        ' Same form as pattern 2's pipe 1 coefficient, applied to pipe 2 with
                        ' pattern 4's area ratios.
                        K_pr = 1.0 + ((1.0! - SPFlow) / as_) ^ 2 - 2.0! / as_ * (1.0! - SPFlow) ^ 2 - 2.0 * Cos(radAngle) * SPFlow ^ 2 /
                        ap + KsDPrime(ap, Angle)
                        ' Zero flow in pipe 2 returns zero rather than the pressure ratio.
                        If FlowPipeTee(2) <> 0.0# Then
                            TeeAreaChangeLoss = CSng(K_pr * DG / DynPressureInPipe_Arrow(JctIndex, OriginJctPipe2, 0.0, True, True))
                        Else
                            TeeAreaChangeLoss = 0.0#
                        End If
                    ElseIf PipeIndex = OriginJctPipe3 Then
                        ' Same form as pattern 2's pipe 3 coefficient, using the reflected angle.
                        K_sp = 1.0 + (SPFlow / ap) ^ 2 - 2.0! / as_ * (1.0! - SPFlow) ^ 2 - 2.0 * Cos(radAngle) * SPFlow ^ 2 / ap +
                        Kss(ap, Angle)
                        If FlowPipeTee(3) <> 0.0# Then
                            TeeAreaChangeLoss = CSng(K_sp * DG / DynPressureInPipe_Arrow(JctIndex, OriginJctPipe3, 0.0, True, True))
                        Else
                            TeeAreaChangeLoss = 0.0#
                        End If
                    End If
                End If

            ' Patterns 5 and 6 pass all arguments unchanged to TeeStraightLoss, so the MinFlow
            ' clamp and reference rules above do not apply to them.
            Case 5
                TeeAreaChangeLoss = TeeStraightLoss(FlowPipeTee, Pattern,
                                                    JctIndex, PipeIndex, Angle)

            Case 6
                TeeAreaChangeLoss = TeeStraightLoss(FlowPipeTee, Pattern,
                                                    JctIndex, PipeIndex, Angle)
        End Select

    End Function


End Module
