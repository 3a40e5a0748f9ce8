' Computes the loss coefficient for one leg of a three-pipe tee junction from the three leg flows,
' a pattern number and the branch angle. FlowPipeTee(1), (2) and (3) belong to the junction's
' connected pipes held here as Pipe2, Pipe3 and Pipe4. They act as mass flows, since dividing them
' by area and density gives velocity. Each pattern takes one leg as reference and gives that leg
' zero. The other legs get a coefficient from a correlation, rescaled from the reference leg's
' velocity or dynamic pressure to their own. Very small flow ratios are raised to a floor, and the
' raised flow is written back into FlowPipeTee, so the caller's array changes.
Option Strict Off
Option Explicit On

Imports System.Math

Partial Module SolveMod

    ''' <summary>
    ''' Angle is ByVal, so the supplement and the 90-degree cap applied below stay local to this
    ''' call. Elements of FlowPipeTee may be overwritten.
    ''' </summary>
    Private Function TeeStraightLoss(ByRef FlowPipeTee() As Double, ByRef Pattern As Integer, ByRef JctIndex As Integer, ByRef PipeIndex As Integer, ByVal Angle As Single) As Single
        Dim VelP As Single, VelB As Single, Density1 As Single, Density2 As Single, BranchVelocity As Single
        Dim qrv As Single, FlowRatio As Single, AreaRatio As Single, FlowFrac As Single
        Dim AngleRadians As Single
        Dim PJ As Single, k1 As Single, k2 As Single, K60 As Single, Krel As Single
        Dim RelAdvect1 As Single, RelAdvect2 As Single, RelAdvect3 As Single
        Dim Pipe2 As Integer, Pipe3 As Integer, Pipe4 As Integer
        Dim End1 As Integer, End3 As Integer, Temp As Integer
        Dim MinPressure As Single
        Dim result As Single

        Temp = End3 = 0

        ' MinPressure is used below as a floor on flow ratios, not as a pressure. A user value
        ' outside 0 to 0.1 falls back to 0.001, so 0.05 is kept but 0.2 becomes 0.001.
        If UserMinFlowSplit >= 0.0! And UserMinFlowSplit <= 0.1 Then
            MinPressure = UserMinFlowSplit
        Else
            MinPressure = 0.001
        End If

        ' LossType 2 gives every leg zero before any flow is read or adjusted.
        If JctObj(JctIndex).JTeeWye.LossType = 2 Then
            'ignore  junction, momentum or energy
            result = 0.0#
            Return result
        End If

        With JctObj(JctIndex)
            Pipe2 = .PipeIndex(1)
            Pipe3 = .PipeIndex(2)
            Pipe4 = .PipeIndex(3)
        End With

        ' Patterns 1 and 3 use APrime and TAU scaled by a velocity ratio. Patterns 2 and 4 use k1
        ' and k2 scaled by a dynamic pressure ratio. Patterns 5 and 6 use MillerTeeBranchFlow.
        ' Within each pair the reference leg differs.
        Select Case Pattern
            Case 1
                If PipeIndex = Pipe2 Then 'diverging in 3 from 2
                    result = 0.0#
                Else
                    ' The angle is replaced by its supplement, so an input of 135 becomes 45. An
                    ' input under 90 becomes more than 90 and is then capped at 90.
                    Angle = 180.0! - Angle
                    If Angle > 90.0! Then Angle = 90.0!
                    ' Degrees to radians for the Cos calls below.
                    AngleRadians = 0.01745329277777778 * Angle

                    'if backflow then use genoa loss correlation for converging flow (we've already switched the flow back to converging by switching junction ends
                    End1 = Pipe2
                    Temp = FindPipeEndpoint(End1, JctIndex)
                    ' VelP is the reference leg's velocity: mass flow over reduced area times
                    ' static density at the endpoint that FindPipeEndpoint returns for this
                    ' junction.
                    VelP = FlowPipeTee(1) / (PipeObj(End1).Area(diaChangeEnum.diaSolverReduced) * DensityStaticInPipe(End1, Temp, FlowPipeTee(1)))
                    Temp = FindPipeEndpoint(Pipe2, JctIndex)
                    Density1 = DensityStaticInPipe(Pipe2, Temp, FlowPipeTee(1))
                    Temp = FindPipeEndpoint(Pipe4, JctIndex)
                    ' Density1 ends as reference density over branch density, so the next line
                    ' turns the mass flow ratio into a volumetric flow ratio.
                    Density1 = Density1 / DensityStaticInPipe(Pipe4, Temp, FlowPipeTee(3))
                    FlowRatio = CSng(Abs(FlowPipeTee(3) / FlowPipeTee(1) * Density1))
                    ' When the ratio is raised to the floor, FlowPipeTee(3) is rewritten to
                    ' reproduce the floored ratio with its sign kept. Math.Sign gives 0 for zero,
                    ' so a zero branch flow stays zero. Example with equal densities, floor 0.001
                    ' and FlowPipeTee(1) = 10: a FlowPipeTee(3) of 0.002 gives ratio 0.0002, and
                    ' it becomes 0.01.
                    If FlowRatio < MinPressure Then
                        FlowRatio = MinPressure
                        FlowPipeTee(3) = Sign(FlowPipeTee(3)) * FlowRatio * Abs(FlowPipeTee(1) / Density1)
                    End If

                    ' AreaRatio is Pipe4's area over the reference leg's area, both at the
                    ' solver-reduced diameter.
                    AreaRatio = PipeObj(Pipe4).Area(diaChangeEnum.diaSolverReduced) / PipeObj(End1).Area(diaChangeEnum.diaSolverReduced)
                    If PipeIndex = Pipe4 Then
                        Temp = FindPipeEndpoint(PipeIndex, JctIndex)
                        BranchVelocity = FlowPipeTee(3) / (PipeObj(PipeIndex).Area(diaChangeEnum.diaSolverReduced) * DensityStaticInPipe(PipeIndex, Temp, FlowPipeTee(3)))
                        ' Example: FlowRatio 0.5, AreaRatio 1 and an angle of 45 after the
                        ' supplement give a bracket of 1 + 0.25 - 2*0.5*0.7071 ≈ 0.543, which
                        ' APrime then scales.
                        PJ = APrime(FlowRatio, AreaRatio, Angle) * (1.0# + (FlowRatio / AreaRatio) ^ 2 - 2.0! * (FlowRatio / AreaRatio) * Cos(AngleRadians))
                    ElseIf PipeIndex = Pipe3 Then      'secondary merge
                        Temp = FindPipeEndpoint(PipeIndex, JctIndex)
                        BranchVelocity = FlowPipeTee(2) / (PipeObj(PipeIndex).Area(diaChangeEnum.diaSolverReduced) * DensityStaticInPipe(PipeIndex, Temp, FlowPipeTee(2)))
                        ' For Pipe3 the coefficient is TAU times the squared ratio, still using
                        ' the Pipe4-to-Pipe2 flow ratio.
                        PJ = TAU(FlowRatio, AreaRatio) * FlowRatio ^ 2
                    End If

                    ' Multiplying by (VelP/BranchVelocity)^2 moves the coefficient from the
                    ' reference leg's velocity head to this leg's own. For example, VelP 4 and
                    ' BranchVelocity 2 multiply PJ by 4. Branch velocities of magnitude 1e-10 or
                    ' less give zero instead of a near-zero division.
                    If Math.Abs(BranchVelocity) > 0.0000000001 Then
                        result = PJ * (VelP / BranchVelocity) ^ 2
                    Else
                        result = 0.0#
                    End If
                End If

            ' Pattern 2 uses Pipe3 as reference and keeps the given angle, only capping it at 90.
            ' It scales by dynamic pressures instead of velocities.
            Case 2
                If PipeIndex = Pipe3 Then
                    'diverging into 3
                    result = 0.0#
                Else
                    End1 = Pipe3
                    Temp = FindPipeEndpoint(Pipe3, JctIndex)
                    Density1 = DensityStaticInPipe(Pipe3, Temp, FlowPipeTee(2))
                    Temp = FindPipeEndpoint(Pipe4, JctIndex)
                    Density1 = Density1 / DensityStaticInPipe(Pipe4, Temp, FlowPipeTee(3))
                    ' This is the same volumetric ratio and floor as pattern 1, now of Pipe4
                    ' against Pipe3, with FlowPipeTee(2) as the divisor.
                    FlowRatio = CSng(Abs(FlowPipeTee(3) / FlowPipeTee(2) * Density1))
                    If FlowRatio < MinPressure Then
                        FlowRatio = MinPressure
                        FlowPipeTee(3) = Sign(FlowPipeTee(3)) * FlowRatio * Abs(FlowPipeTee(2) / Density1)
                    End If

                    AreaRatio = PipeObj(Pipe4).Area(diaChangeEnum.diaSolverReduced) / PipeObj(End1).Area(diaChangeEnum.diaSolverReduced)

                    If Angle > 90.0! Then Angle = 90.0!
                    AngleRadians = 0.01745329277777778 * Angle

                    'calculate relative advective pressure based on non-branch element velocity

                    RelAdvect1 = DynPressureInPipe_Arrow(JctIndex, End1, 0.0#, True, True)
                    ' RelAdvect1, just above, is the reference leg's dynamic pressure. Each leg's
                    ' coefficient is multiplied by it and divided by that leg's own dynamic
                    ' pressure.
                    If PipeIndex = Pipe2 Then
                        If Angle <= 60.0! Then
                            ' Up to 60 degrees the cosine formula is used. Example: FlowRatio 0.5
                            ' and AreaRatio 1 at 60 degrees give 1 - 0.25 - 2*0.5*0.25 = 0.5.
                            k1 = 1.0# - (1.0! - FlowRatio) ^ 2 - 2.0# * Cos(AngleRadians) * FlowRatio ^ 2 / AreaRatio
                        ElseIf Angle < 90.0! Then
                            'Cos of 60 degrees
                            K60 = 1.0# - (1.0! - FlowRatio) ^ 2 - 2.0# * Cos(1.0471975666666666) * FlowRatio ^ 2 / AreaRatio
                            ' Between 60 and 90 degrees, k1 comes from Interpolate_Y with K60 as
                            ' the 60-degree end and Krel = 1.55q - q^2 as the 90-degree end. For q
                            ' = 0.5 these ends are 0.5 and 0.525.
                            Krel = 1.55# * FlowRatio - FlowRatio ^ 2.0#
                            k1 = Interpolate_Y(Angle, 60.0!, 90.0!, K60, Krel)
                        Else
                            ' Because of the cap, this branch runs only when the angle is exactly
                            ' 90.
                            k1 = 1.55 * FlowRatio - FlowRatio ^ 2.0
                        End If
                        ' A zero flow in the leg gives zero rather than a division by its dynamic
                        ' pressure.
                        If FlowPipeTee(1) <> 0.0# Then
                            RelAdvect2 = k1 * RelAdvect1 / DynPressureInPipe_Arrow(JctIndex, Pipe2, 0.0#, True, True)
                        Else
                            RelAdvect2 = 0.0#
                        End If

                        result = RelAdvect2
                    ElseIf PipeIndex = Pipe4 Then
                        ' Unlike k1, the A_Tee bracket adds (q/AreaRatio)^2 and subtracts 2(1 -
                        ' q)^2. For q 0.5, AreaRatio 1 and 60 degrees it gives 1 + 0.25 - 0.5 -
                        ' 0.25 = 0.5 before A_Tee scales it.
                        k2 = A_Tee(FlowRatio, AreaRatio) * (1.0# + (FlowRatio / AreaRatio) ^ 2 - 2.0! * (1.0! - FlowRatio) ^ 2 - 2.0! * Cos(AngleRadians) * FlowRatio ^ 2 / AreaRatio)
                        If FlowPipeTee(3) <> 0.0# Then
                            RelAdvect3 = k2 * RelAdvect1 / DynPressureInPipe_Arrow(JctIndex, Pipe4, 0.0#, True, True)
                        Else
                            RelAdvect3 = 0.0#
                        End If
                        result = RelAdvect3
                    End If

                End If

            ' Pattern 3 follows pattern 1 with Pipe3 as reference and FlowPipeTee(2) as divisor,
            ' but does not take the angle's supplement.
            Case 3
                If PipeIndex = Pipe3 Then
                    'diverging in 3 from 2
                    result = 0.0#
                Else

                    If Angle > 90.0! Then Angle = 90.0!
                    AngleRadians = 0.01745329277777778 * Angle

                    'if backflow then use genoa loss correlation for converging flow (we've already switched the flow back to converging by switching junction ends
                    End1 = Pipe3
                    Temp = FindPipeEndpoint(End1, JctIndex)
                    ' VelP and the density ratio both come from Pipe3, so the same endpoint is
                    ' looked up twice.
                    VelP = FlowPipeTee(2) / (PipeObj(End1).Area(diaChangeEnum.diaSolverReduced) * DensityStaticInPipe(End1, Temp, FlowPipeTee(2)))
                    Temp = FindPipeEndpoint(Pipe3, JctIndex)
                    Density1 = DensityStaticInPipe(Pipe3, Temp, FlowPipeTee(2))
                    Temp = FindPipeEndpoint(Pipe4, JctIndex)
                    Density1 = Density1 / DensityStaticInPipe(Pipe4, Temp, FlowPipeTee(3))
                    FlowRatio = CSng(Abs(FlowPipeTee(3) / FlowPipeTee(2) * Density1))
                    If FlowRatio < MinPressure Then
                        FlowRatio = MinPressure
                        FlowPipeTee(3) = Sign(FlowPipeTee(3)) * FlowRatio * Abs(FlowPipeTee(2) / Density1)
                    End If

                    AreaRatio = PipeObj(Pipe4).Area(diaChangeEnum.diaSolverReduced) / PipeObj(End1).Area(diaChangeEnum.diaSolverReduced)

                    ' Here Pipe4 gets the APrime form and Pipe2 gets the TAU form.
                    If PipeIndex = Pipe4 Then
                        'diverging into 4 from 3
                        Temp = FindPipeEndpoint(PipeIndex, JctIndex)
                        BranchVelocity = FlowPipeTee(3) / (PipeObj(PipeIndex).Area(diaChangeEnum.diaSolverReduced) * DensityStaticInPipe(PipeIndex, Temp, FlowPipeTee(3)))
                        PJ = APrime(FlowRatio, AreaRatio, Angle) * (1.0# + (FlowRatio / AreaRatio) ^ 2 - 2.0! * (FlowRatio / AreaRatio) * Cos(AngleRadians))
                    ElseIf PipeIndex = Pipe2 Then
                        Temp = FindPipeEndpoint(PipeIndex, JctIndex)
                        BranchVelocity = FlowPipeTee(1) / (PipeObj(PipeIndex).Area(diaChangeEnum.diaSolverReduced) * DensityStaticInPipe(PipeIndex, Temp, FlowPipeTee(1)))
                        PJ = TAU(FlowRatio, AreaRatio) * FlowRatio ^ 2
                    End If

                    ' This uses the same velocity-head rescaling and 1e-10 cutoff as pattern 1.
                    If Math.Abs(BranchVelocity) > 0.0000000001 Then
                        result = PJ * (VelP / BranchVelocity) ^ 2
                    Else
                        result = 0.0#
                    End If
                End If

            ' Pattern 4 follows pattern 2 with Pipe2 as reference and FlowPipeTee(1) as divisor,
            ' and takes the angle's supplement as pattern 1 does.
            Case 4
                If PipeIndex = Pipe2 Then
                    'diverging into 2
                    result = 0.0#
                Else
                    End1 = Pipe2
                    Temp = FindPipeEndpoint(Pipe2, JctIndex)
                    Density1 = DensityStaticInPipe(Pipe2, Temp, FlowPipeTee(1))
                    Temp = FindPipeEndpoint(Pipe4, JctIndex)
                    Density1 = Density1 / DensityStaticInPipe(Pipe4, Temp, FlowPipeTee(3))
                    FlowRatio = CSng(Abs(FlowPipeTee(3) / FlowPipeTee(1) * Density1))
                    If FlowRatio < MinPressure Then
                        FlowRatio = MinPressure
                        FlowPipeTee(3) = Sign(FlowPipeTee(3)) * FlowRatio * Abs(FlowPipeTee(1) / Density1)
                    End If

                    AreaRatio = PipeObj(Pipe4).Area(diaChangeEnum.diaSolverReduced) / PipeObj(End1).Area(diaChangeEnum.diaSolverReduced)

                    ' An input of 120 is evaluated at 60. An input under 90 ends at 90, where k1
                    ' reduces to 1.55q - q^2.
                    Angle = 180.0! - Angle
                    If Angle > 90.0! Then Angle = 90.0!
                    AngleRadians = 0.01745329277777778 * Angle
                    ' Both k1 and k2 are computed before the leg is tested, and only the one for
                    ' PipeIndex is used.
                    k2 = A_Tee(FlowRatio, AreaRatio) * (1.0# + (FlowRatio / AreaRatio) ^ 2 - 2.0! * (1.0! - FlowRatio) ^ 2 - 2.0! * Cos(AngleRadians) * FlowRatio ^ 2 / AreaRatio)
                    If Angle <= 60.0! Then
                        k1 = 1.0# - (1.0! - FlowRatio) ^ 2 - 2.0# * Cos(AngleRadians) * FlowRatio ^ 2 / AreaRatio
                    ElseIf Angle < 90.0! Then
                        'Cos of 60 degrees
                        K60 = 1.0# - (1.0! - FlowRatio) ^ 2 - 2.0# * Cos(1.0471975666666666) * FlowRatio ^ 2 / AreaRatio
                        Krel = 1.55# * FlowRatio - FlowRatio ^ 2.0#
                        k1 = Interpolate_Y(Angle, 60.0!, 90.0!, K60, Krel)
                    Else
                        k1 = 1.55 * FlowRatio - FlowRatio ^ 2.0
                    End If

                    'calc relative advective pressure at element velocity
                    RelAdvect1 = DynPressureInPipe_Arrow(JctIndex, End1, 0.0#, True, True)
                    ' Pipe3 takes k1 and Pipe4 takes k2, each scaled by the reference dynamic
                    ' pressure over its own. A zero leg flow gives zero.
                    If PipeIndex = Pipe3 Then
                        If FlowPipeTee(2) <> 0.0# Then
                            RelAdvect2 = k1 * RelAdvect1 / DynPressureInPipe_Arrow(JctIndex, Pipe3, 0.0#, True, True)
                        Else
                            RelAdvect2 = 0.0#
                        End If
                        result = RelAdvect2
                    ElseIf PipeIndex = Pipe4 Then
                        If FlowPipeTee(3) <> 0.0# Then
                            RelAdvect3 = k2 * RelAdvect1 / DynPressureInPipe_Arrow(JctIndex, Pipe4, 0.0#, True, True)
                        Else
                            RelAdvect3 = 0.0#
                        End If
                        result = RelAdvect3
                    End If

                End If

            ' Pattern 5 takes Pipe4 as reference and uses MillerTeeBranchFlow with a first
            ' argument of 1.
            Case 5

                If PipeIndex = Pipe4 Then
                    'diverging in to 4
                    result = 0.0#
                Else
                    ' End3 holds the reference leg's junction endpoint and is reused for its
                    ' density below. Temp is the requested leg's endpoint.
                    End1 = Pipe4
                    End3 = FindPipeEndpoint(End1, JctIndex)
                    VelP = FlowPipeTee(3) / (PipeObj(End1).Area(diaChangeEnum.diaSolverReduced) * DensityStaticInPipe(End1, End3, FlowPipeTee(3)))

                    Temp = FindPipeEndpoint(PipeIndex, JctIndex)

                    If PipeIndex = Pipe2 Then
                        ' These tests are signed and compare mass flows, and only the first small
                        ' leg found is changed. That leg becomes MinPressure times the other leg's
                        ' flow, scaled by its own density over the other's, with its sign kept.
                        ' Example with equal densities and floor 0.001: FlowPipeTee(3) = 10 and
                        ' FlowPipeTee(1) = 0.005 set FlowPipeTee(1) to 0.01.
                        If FlowPipeTee(1) < MinPressure * FlowPipeTee(3) Then
                            FlowRatio = MinPressure
                            Density1 = DensityStaticInPipe(End1, End3, FlowPipeTee(3)) / DensityStaticInPipe(PipeIndex, Temp, FlowPipeTee(1))
                            'if flow is small, adjust flow to force friction with smaller density
                            FlowPipeTee(1) = Sign(FlowPipeTee(1)) * FlowRatio * Abs(FlowPipeTee(3) / Density1)
                        ElseIf FlowPipeTee(3) < MinPressure * FlowPipeTee(1) Then
                            FlowRatio = MinPressure
                            Density1 = DensityStaticInPipe(PipeIndex, Temp, FlowPipeTee(1)) / DensityStaticInPipe(End1, End3, FlowPipeTee(3))
                            'if flow is small, adjust flow to force friction with smaller density
                            FlowPipeTee(3) = Sign(FlowPipeTee(3)) * FlowRatio * Abs(FlowPipeTee(1) / Density1)
                        End If
                        ' Density2 is read after any adjustment, since DensityStaticInPipe takes
                        ' the flow as an argument.
                        Density2 = DensityStaticInPipe(Pipe2, Temp, FlowPipeTee(1))
                        BranchVelocity = FlowPipeTee(1) / (PipeObj(Pipe2).Area(diaChangeEnum.diaSolverReduced) * Density2)
                    Else
                        ' Any PipeIndex other than Pipe2 is handled here with Pipe3's flow
                        ' FlowPipeTee(2).
                        If FlowPipeTee(2) < MinPressure * FlowPipeTee(3) Then
                            FlowRatio = MinPressure
                            Density1 = DensityStaticInPipe(End1, End3, FlowPipeTee(3)) / DensityStaticInPipe(PipeIndex, Temp, FlowPipeTee(2))
                            'if flow is small, adjust flow to force friction with smaller density
                            FlowPipeTee(2) = Sign(FlowPipeTee(2)) * FlowRatio * Abs(FlowPipeTee(3) / Density1)
                        ElseIf FlowPipeTee(3) < MinPressure * FlowPipeTee(2) Then
                            FlowRatio = MinPressure
                            Density1 = DensityStaticInPipe(PipeIndex, Temp, FlowPipeTee(2)) / DensityStaticInPipe(End1, End3, FlowPipeTee(3))
                            'if flow is small, adjust flow to force friction with smaller density
                            FlowPipeTee(3) = Sign(FlowPipeTee(3)) * FlowRatio * Abs(FlowPipeTee(2) / Density1)
                        End If
                        Density2 = DensityStaticInPipe(Pipe3, Temp, FlowPipeTee(2))
                        BranchVelocity = FlowPipeTee(2) / (PipeObj(Pipe3).Area(diaChangeEnum.diaSolverReduced) * Density2)
                    End If

                    ' Unlike patterns 1 to 4, the ratio passed is the plain mass flow ratio of the
                    ' leg to Pipe4, taken after the adjustment above, with no density correction.
                    If PipeIndex = Pipe2 Then
                        PJ = MillerTeeBranchFlow(1, FlowPipeTee(1) / FlowPipeTee(3))
                    ElseIf PipeIndex = Pipe3 Then
                        PJ = MillerTeeBranchFlow(1, FlowPipeTee(2) / FlowPipeTee(3))
                    Else
                        PJ = MillerTeeBranchFlow(1, 1.0#)
                    End If

                    ' Only an exactly zero branch velocity is guarded here, not the 1e-10 cutoff
                    ' of patterns 1 and 3.
                    If BranchVelocity <> 0.0! Then
                        result = PJ * (VelP / BranchVelocity) ^ 2
                    Else
                        result = 0.0#
                    End If
                End If

            ' Pattern 6 is identical to pattern 5 except that MillerTeeBranchFlow gets 3 as its
            ' first argument.
            Case 6
                If PipeIndex = Pipe4 Then
                    'diverging in to 4
                    result = 0.0#
                Else
                    End1 = Pipe4
                    End3 = FindPipeEndpoint(End1, JctIndex)
                    VelP = FlowPipeTee(3) / (PipeObj(End1).Area(diaChangeEnum.diaSolverReduced) * DensityStaticInPipe(End1, End3, FlowPipeTee(3)))

                    Temp = FindPipeEndpoint(PipeIndex, JctIndex)

                    If PipeIndex = Pipe2 Then
                        If FlowPipeTee(1) < MinPressure * FlowPipeTee(3) Then
                            FlowRatio = MinPressure
                            Density1 = DensityStaticInPipe(End1, End3, FlowPipeTee(3)) / DensityStaticInPipe(Pipe2, Temp, FlowPipeTee(1))
                            'if flow is small, adjust flow to force friction with smaller density
                            FlowPipeTee(1) = Sign(FlowPipeTee(1)) * FlowRatio * Abs(FlowPipeTee(3) / Density1)
                        ElseIf FlowPipeTee(3) < MinPressure * FlowPipeTee(1) Then
                            FlowRatio = MinPressure
                            Density1 = DensityStaticInPipe(Pipe2, Temp, FlowPipeTee(1)) / DensityStaticInPipe(End1, End3, FlowPipeTee(3))
                            'if flow is small, adjust flow to force friction with smaller density
                            FlowPipeTee(3) = Sign(FlowPipeTee(3)) * FlowRatio * Abs(FlowPipeTee(1) / Density1)
                        End If
                        Density2 = DensityStaticInPipe(Pipe2, Temp, FlowPipeTee(1))
                        BranchVelocity = FlowPipeTee(1) / (PipeObj(Pipe2).Area(diaChangeEnum.diaSolverReduced) * Density2)
                    Else
                        If FlowPipeTee(2) < MinPressure * FlowPipeTee(3) Then
                            FlowRatio = MinPressure
                            Density1 = DensityStaticInPipe(End1, End3, FlowPipeTee(3)) / DensityStaticInPipe(Pipe3, Temp, FlowPipeTee(2))
                            'if flow is small, adjust flow to force friction with smaller density
                            FlowPipeTee(2) = Sign(FlowPipeTee(2)) * FlowRatio * Abs(FlowPipeTee(3) / Density1)
                        ElseIf FlowPipeTee(3) < MinPressure * FlowPipeTee(2) Then
                            FlowRatio = MinPressure
                            Density1 = DensityStaticInPipe(Pipe3, Temp, FlowPipeTee(2)) / DensityStaticInPipe(End1, End3, FlowPipeTee(3))
                            'if flow is small, adjust flow to force friction with smaller density
                            FlowPipeTee(3) = Sign(FlowPipeTee(3)) * FlowRatio * Abs(FlowPipeTee(2) / Density1)
                        End If
                        Density2 = DensityStaticInPipe(Pipe3, Temp, FlowPipeTee(2))
                        BranchVelocity = FlowPipeTee(2) / (PipeObj(Pipe3).Area(diaChangeEnum.diaSolverReduced) * Density2)
                    End If

                    If PipeIndex = Pipe2 Then
                        PJ = MillerTeeBranchFlow(3, FlowPipeTee(1) / FlowPipeTee(3))
                    ElseIf PipeIndex = Pipe3 Then
                        PJ = MillerTeeBranchFlow(3, FlowPipeTee(2) / FlowPipeTee(3))
                    Else
                        PJ = MillerTeeBranchFlow(3, 1.0#)
                    End If

                    If BranchVelocity <> 0.0! Then
                        result = PJ * (VelP / BranchVelocity) ^ 2
                    Else
                        result = 0.0#
                    End If
                End If

        End Select

        ' A Pattern outside 1 to 6 reaches here with result still at its default of zero.
        Return result
    End Function

End Module
