' Computes loss coefficients for a rounded tee and holds solver bookkeeping helpers: junction
' inflow totals, inflow energy totals, the completion update of the progress form, and copying
' solver leg flows onto pipes. TeeStraightLossRounded reads the junction's three pipe indices from
' the shared JctObj and PipeObj tables and picks a K correlation by flow pattern. When a flow
' split falls below the minimum, it rewrites entries of the caller's FlowPipeTee array, so the
' caller sees the adjusted flows. TotalInFlow and TotalInFlowEnergy add up whatever OutputFlowPipe
' holds, and TransferLegFlowToPipe fills that value from the solver legs.
Imports System.Math

Partial Module SolveMod
#Region "Declarations"
#End Region

#Region "Tee Calculations -- Flavors"
    ''' <summary>
    ''' Returns the loss coefficient that the pipe PipeIndex sees at junction JctIndex for the given
    ''' flow Pattern (1–6). FlowPipeTee holds the flows in slots 1 (bar pipe), 2 (straight pipe) and
    ''' 3 (side pipe). Velocities are computed as flow / (area × density). Angle is passed ByVal, so
    ''' the local folding and clamping never reach the caller. FlowPipeTee is passed ByRef, so the
    ''' minimum-split clamps change the caller's array. A Pattern outside 1–6, or a PipeIndex that
    ''' matches none of the legs handled in a case, leaves LocalLoss at its default of 0.
    ''' </summary>
    Private Function TeeStraightLossRounded(ByRef FlowPipeTee() As Double, ByRef Pattern As Integer, _
                                            ByRef JctIndex As Integer, ByRef PipeIndex As Integer, _
                                            ByVal Angle As Single) As Single

        Dim LocalLoss As Single
        Dim MainBarK As Single
        Dim BarFlowAcross As Single
        Dim BarVelocity As Single
        Dim BarDensity As Single
        Dim StraightVelocity As Single
        Dim StraightDensity As Single
        Dim StraightToBarVelocityRatio As Single
        Dim AreaRatio As Single
        Dim LocalK As Single
        Dim Bar_KR As Single
        Dim Bar_KL As Single
        Dim BranchVelocity As Single
        Dim StraightFlowAcross As Single
        Dim ComponentDensity As Single
        Dim MiliTeeLossCoeff As Single
        Dim StraightInd As Integer
        Dim BarInd As Integer
        Dim SideInd As Integer
        Dim Ndx As Integer
        Dim PipeEndToLook As Integer
        Dim SideEndToLook As Integer
        Dim MinFlowSplit As Single

        SideEndToLook = 0

        'A flow split of less than 0.001 is like taking a flow split of zero; changing this value will change
        'how the tees operate when there is a very imbalanced flow split - good to refine at some point
        If GlobalDeclarations.UserMinFlowSplit >= 0 And GlobalDeclarations.UserMinFlowSplit <= 0.1 Then
            MinFlowSplit = GlobalDeclarations.UserMinFlowSplit
        Else
            MinFlowSplit = 0.001F
        End If

        With GlobalDeclarations.JctObj(JctIndex)

            ' A User loss type short-circuits every pattern and gives zero loss here.
            If .JTeeWye.LossType = GlobalDeclarations.LossTypeEnum.User Then 'Not used for tees
                LocalLoss = 0
            Else

                'Line the index variables with inflow to outflow order
                'Hanging tees require the flow split be calculated before the loss in each pipe can be calculated
                StraightInd = .PipeIndex(2)
                ' PipeIndex slots 1, 2 and 3 of the junction map to bar, straight and side. The
                ' FlowPipeTee slots follow the same numbering, which is why FlowPipeTee(1) is
                ' always paired with BarInd densities and FlowPipeTee(3) with SideInd densities.
                SideInd = .PipeIndex(3)
                BarInd = .PipeIndex(1)

                'Component (Pipe pointer) Diverge tee (One flow into two pipes), by pattern
                Select Case Pattern
                    ' In pattern 1 the bar pipe carries no loss of its own, the side pipe gets a
                    ' diverging-branch K re-referenced to its own velocity, and the straight pipe
                    ' is handed to TeeStraightLoss.
                    Case 1
                        If PipeIndex = BarInd Then
                            LocalLoss = 0

                        ElseIf PipeIndex = SideInd Then

                            ' Folds the angle so it is measured from the inflow direction, then
                            ' caps it at 90. For example, 135 becomes 45, and 30 becomes 150,
                            ' which is then capped to 90.
                            Angle = 180.0F - Angle
                            If Angle > 90 Then Angle = 90

                            Ndx = BarInd
                            PipeEndToLook = FindPipeEndpoint(Ndx, JctIndex)
                            BarVelocity = FlowPipeTee(1) / (GlobalDeclarations.PipeObj(Ndx).Area(GlobalDeclarations.diaChangeEnum.diaSolverReduced) * _
                                          DensityStaticInPipe(Ndx, PipeEndToLook, FlowPipeTee(1)))

                            PipeEndToLook = FindPipeEndpoint(BarInd, JctIndex)
                            BarDensity = DensityStaticInPipe(BarInd, PipeEndToLook, FlowPipeTee(1))

                            PipeEndToLook = FindPipeEndpoint(SideInd, JctIndex)
                            ' BarDensity now holds a density ratio, bar over side, not a density.
                            ' Multiplying the mass-flow ratio Q3/Q1 by it gives the volumetric
                            ' split used by the correlation.
                            BarDensity = CSng(BarDensity / DensityStaticInPipe(SideInd, PipeEndToLook, FlowPipeTee(3)))

                            'minimum split for numerical stability
                            BarFlowAcross = CSng(Abs(FlowPipeTee(3) / FlowPipeTee(1) * BarDensity))
                            ' Worked case: Q1 = 10, Q3 = 0.001 with equal densities gives a split
                            ' of 0.0001. That is below 0.001, so the split becomes 0.001 and Q3 is
                            ' rewritten to 0.001 × 10 = 0.01, keeping its sign. If Q3 is exactly
                            ' 0, Math.Sign returns 0 and Q3 stays 0, even though the split used
                            ' for K is raised.
                            If BarFlowAcross < MinFlowSplit Then

                                BarFlowAcross = MinFlowSplit
                                FlowPipeTee(3) = Math.Sign(FlowPipeTee(3)) * BarFlowAcross * Abs(FlowPipeTee(1) / BarDensity)

                            End If


                            ' The area ratio is side over bar, both at the solver-reduced
                            ' diameter, which is the same area choice used for the velocities.
                            AreaRatio = GlobalDeclarations.PipeObj(SideInd).Area(GlobalDeclarations.diaChangeEnum.diaSolverReduced) / _
                                        GlobalDeclarations.PipeObj(Ndx).Area(GlobalDeclarations.diaChangeEnum.diaSolverReduced)

                            'Round tee factor description: BranchK(BarFlowAcross, AreaRatio, Angle) 

                            MainBarK = TeeWye_Mod.TeeDivergeRoundData(BarFlowAcross, AreaRatio, Angle)

                            ' The side velocity uses the clamped FlowPipeTee(3), so after a clamp
                            ' the velocity ratio below and the split fed to K come from the same
                            ' adjusted flow.
                            PipeEndToLook = FindPipeEndpoint(PipeIndex, JctIndex)
                            StraightVelocity = FlowPipeTee(3) / (GlobalDeclarations.PipeObj(PipeIndex).Area(GlobalDeclarations.diaChangeEnum.diaSolverReduced) * _
                                               DensityStaticInPipe(PipeIndex, PipeEndToLook, FlowPipeTee(3)))

                            ' The 1e-10 threshold avoids dividing by a near-zero side velocity. In
                            ' that case the loss is set to 0 instead of growing without bound.
                            If Abs(StraightVelocity) > 0.0000000001 Then 'Non-zero
                                StraightToBarVelocityRatio = BarVelocity / StraightVelocity
                                ' Re-references K from bar velocity to side velocity. For example,
                                ' K = 0.8 with a bar velocity of 4 and a side velocity of 2 gives
                                ' 0.8 × (4/2)² = 3.2.
                                LocalLoss = MainBarK * StraightToBarVelocityRatio ^ 2.0
                            Else
                                LocalLoss = 0
                            End If


                        ElseIf PipeIndex = StraightInd Then

                            LocalLoss = TeeStraightLoss(FlowPipeTee, Pattern, JctIndex, PipeIndex, Angle)

                        End If
                    ' In pattern 2 the straight pipe carries no loss. The bar and side pipes each
                    ' get a converging-flow K, scaled by the ratio of the straight pipe's value to
                    ' their own DynPressureInPipe_Arrow value.
                    Case 2
                        If PipeIndex = StraightInd Then
                            LocalLoss = 0

                        Else
                            Ndx = StraightInd
                            PipeEndToLook = FindPipeEndpoint(StraightInd, JctIndex)
                            ' StraightDensity ends up as straight density over side density. The
                            ' split is therefore volumetric side over straight, clamped the same
                            ' way as in pattern 1 but with slot 2 as the reference flow.
                            StraightDensity = DensityStaticInPipe(StraightInd, PipeEndToLook, FlowPipeTee(2))

                            PipeEndToLook = FindPipeEndpoint(SideInd, JctIndex)
                            StraightDensity = CSng(StraightDensity / DensityStaticInPipe(SideInd, PipeEndToLook, FlowPipeTee(3)))
                            'minimum split for numerical stability
                            BarFlowAcross = CSng(Abs(FlowPipeTee(3) / FlowPipeTee(2) * StraightDensity))
                            If BarFlowAcross < MinFlowSplit Then

                                BarFlowAcross = MinFlowSplit
                                FlowPipeTee(3) = Math.Sign(FlowPipeTee(3)) * BarFlowAcross * Abs(FlowPipeTee(2) / StraightDensity)

                            End If

                            'Area ratio branch to straight
                            AreaRatio = GlobalDeclarations.PipeObj(SideInd).Area(GlobalDeclarations.diaChangeEnum.diaSolverReduced) / _
                                        GlobalDeclarations.PipeObj(Ndx).Area(GlobalDeclarations.diaChangeEnum.diaSolverReduced)

                            ' Unlike patterns 1 and 4, the angle is not folded here, only capped
                            ' at 90.
                            If Angle > 90 Then Angle = 90

                            'Round tee factor description: BranchK(BarFlowAcross, AreaRatio, Angle) 

                            'Get velocity at usual point from pipe connection, but will sign it according to flow convention
                            StraightVelocity = DynPressureInPipe_Arrow(JctIndex, Ndx, 0, True, True)

                            ' The branch taken depends on which pipe is asking. The same split and
                            ' area ratio feed TeeConvergeStraightRoundData for the bar pipe and
                            ' TeeConvergeBranchRoundData for the side pipe.
                            If PipeIndex = BarInd Then
                                'bar straight loss is R-side; local K is L-side (convergent flow) so use branch K factor for this flow split
                                LocalK = TeeWye_Mod.TeeConvergeStraightRoundData(BarFlowAcross, AreaRatio, Angle)

                                ' The guard tests the bar flow rather than the divisor itself. A
                                ' zero bar flow sets the coefficient to 0 instead of dividing by
                                ' the bar's DynPressureInPipe_Arrow result.
                                If FlowPipeTee(1) <> 0 Then 'Non-zero
                                    'pressure correction
                                    Bar_KR = LocalK * StraightVelocity / DynPressureInPipe_Arrow(JctIndex, BarInd, 0, True, True)
                                Else
                                    Bar_KR = 0
                                End If
                                LocalLoss = Bar_KR 'angle and flow split, not straight velocity, determines loss when diverging

                            ElseIf PipeIndex = SideInd Then

                                'side bar straight loss is L-side; local K is R-side (divergent flow) so use branch K factor for this flow split
                                LocalK = TeeWye_Mod.TeeConvergeBranchRoundData(BarFlowAcross, AreaRatio, Angle)


                                ' Same scaling as for the bar pipe, but divided by the side pipe's
                                ' DynPressureInPipe_Arrow value and guarded on the side flow in
                                ' slot 3.
                                If FlowPipeTee(3) <> 0 Then  'Non-zero
                                    'pressure correction
                                    Bar_KL = LocalK * StraightVelocity / DynPressureInPipe_Arrow(JctIndex, SideInd, 0, True, True)
                                Else
                                    Bar_KL = 0
                                End If
                                LocalLoss = Bar_KL 'angle and flow split, not straight velocity, determines loss when diverging

                            End If
                        End If

                    ' Pattern 3 mirrors pattern 1 with the straight pipe as the reference leg. The
                    ' straight pipe has zero loss, the side pipe gets a diverging K, and the bar
                    ' pipe is handed to TeeStraightLoss.
                    Case 3
                        If PipeIndex = StraightInd Then
                            LocalLoss = 0

                        ElseIf PipeIndex = SideInd Then
                            If Angle > 90 Then Angle = 90

                            ' Reference velocity and density ratio are taken from the straight
                            ' pipe, slot 2, instead of the bar pipe. The angle is only capped
                            ' here, not folded.
                            Ndx = StraightInd
                            PipeEndToLook = FindPipeEndpoint(Ndx, JctIndex)
                            BarVelocity = FlowPipeTee(2) / (GlobalDeclarations.PipeObj(Ndx).Area(GlobalDeclarations.diaChangeEnum.diaSolverReduced) * _
                                          DensityStaticInPipe(Ndx, PipeEndToLook, FlowPipeTee(2)))

                            PipeEndToLook = FindPipeEndpoint(StraightInd, JctIndex)
                            BarDensity = DensityStaticInPipe(StraightInd, PipeEndToLook, FlowPipeTee(2))

                            PipeEndToLook = FindPipeEndpoint(SideInd, JctIndex)
                            BarDensity = CSng(BarDensity / DensityStaticInPipe(SideInd, PipeEndToLook, FlowPipeTee(3)))

                            'Minimum split for numerical stability
                            BarFlowAcross = CSng(Abs(FlowPipeTee(3) / FlowPipeTee(2) * BarDensity))
                            If BarFlowAcross < MinFlowSplit Then

                                BarFlowAcross = MinFlowSplit
                                FlowPipeTee(3) = Math.Sign(FlowPipeTee(3)) * BarFlowAcross * Abs(FlowPipeTee(2) / BarDensity)

                            End If

                            AreaRatio = GlobalDeclarations.PipeObj(SideInd).Area(GlobalDeclarations.diaChangeEnum.diaSolverReduced) / _
                                        GlobalDeclarations.PipeObj(Ndx).Area(GlobalDeclarations.diaChangeEnum.diaSolverReduced)

                            'Round tee factor description: BranchK(BarFlowAcross, AreaRatio, Angle) 

                            MainBarK = TeeWye_Mod.TeeDivergeRoundData(BarFlowAcross, AreaRatio, Angle)

                            PipeEndToLook = FindPipeEndpoint(PipeIndex, JctIndex)
                            StraightVelocity = FlowPipeTee(3) / (GlobalDeclarations.PipeObj(PipeIndex).Area(GlobalDeclarations.diaChangeEnum.diaSolverReduced) * _
                                               DensityStaticInPipe(PipeIndex, PipeEndToLook, FlowPipeTee(3)))

                            If Abs(StraightVelocity) > 0.0000000001 Then 'Non-zero
                                StraightToBarVelocityRatio = BarVelocity / StraightVelocity
                                LocalLoss = MainBarK * StraightToBarVelocityRatio ^ 2.0
                            Else
                                LocalLoss = 0
                            End If

                        ElseIf PipeIndex = BarInd Then

                            LocalLoss = TeeStraightLoss(FlowPipeTee, Pattern, JctIndex, PipeIndex, Angle)

                        End If
                    ' Pattern 4 mirrors pattern 2 with the bar pipe as the reference leg. The bar
                    ' pipe has zero loss, while the straight and side pipes get converging Ks
                    ' scaled by the bar pipe's DynPressureInPipe_Arrow value.
                    Case 4
                        If PipeIndex = BarInd Then
                            LocalLoss = 0
                        Else
                            'Ensure that the branch angle is from the inflow direction, not the outflow direction

                            'Point I at the bar pipe

                            Ndx = BarInd
                            ' The angle is folded and capped exactly as in pattern 1. For example,
                            ' 120 becomes 60.
                            Angle = 180.0F - Angle
                            If Angle > 90 Then Angle = 90


                            PipeEndToLook = FindPipeEndpoint(BarInd, JctIndex)
                            BarDensity = DensityStaticInPipe(BarInd, PipeEndToLook, FlowPipeTee(1))

                            PipeEndToLook = FindPipeEndpoint(SideInd, JctIndex)
                            BarDensity = CSng(BarDensity / DensityStaticInPipe(SideInd, PipeEndToLook, FlowPipeTee(3)))

                            'Minimum split for numerical stability
                            BarFlowAcross = CSng(Abs(FlowPipeTee(3) / FlowPipeTee(1) * BarDensity))
                            If BarFlowAcross < MinFlowSplit Then

                                BarFlowAcross = MinFlowSplit
                                FlowPipeTee(3) = Math.Sign(FlowPipeTee(3)) * BarFlowAcross * Abs(FlowPipeTee(1) / BarDensity)

                            End If

                            AreaRatio = GlobalDeclarations.PipeObj(SideInd).Area(GlobalDeclarations.diaChangeEnum.diaSolverReduced) / _
                                        GlobalDeclarations.PipeObj(Ndx).Area(GlobalDeclarations.diaChangeEnum.diaSolverReduced)

                            If Angle > 90 Then Angle = 90

                            'Round tee factor description: BranchK(BarFlowAcross, AreaRatio, Angle) 

                            'Get velocity at usual point from pipe connection, but will sign it according to flow convention
                            StraightVelocity = DynPressureInPipe_Arrow(JctIndex, Ndx, 0, True, True)

                            ' The straight pipe uses the converging-straight correlation and is
                            ' scaled by its own DynPressureInPipe_Arrow value, with a zero flow in
                            ' slot 2 giving 0.
                            If PipeIndex = StraightInd Then
                                'bar straight loss is R-side; local K is L-side (convergent flow) so use branch K factor for this flow split
                                LocalK = TeeWye_Mod.TeeConvergeStraightRoundData(BarFlowAcross, AreaRatio, Angle)

                                If FlowPipeTee(2) <> 0 Then 'Non-zero
                                    'pressure correction
                                    Bar_KR = LocalK * StraightVelocity / DynPressureInPipe_Arrow(JctIndex, StraightInd, 0, True, True)
                                Else
                                    Bar_KR = 0
                                End If
                                LocalLoss = Bar_KR 'angle and flow split, not straight velocity, determines loss when diverging


                            ElseIf PipeIndex = SideInd Then
                                'side bar straight loss is L-side; local K is R-side (divergent flow) so use branch K factor for this flow split
                                LocalK = TeeWye_Mod.TeeConvergeBranchRoundData(BarFlowAcross, AreaRatio, Angle)


                                If FlowPipeTee(3) <> 0 Then  'Non-zero
                                    'pressure correction
                                    Bar_KL = LocalK * StraightVelocity / DynPressureInPipe_Arrow(JctIndex, SideInd, 0, True, True)
                                Else
                                    Bar_KL = 0
                                End If
                                LocalLoss = Bar_KL 'angle and flow split, not straight velocity, determines loss when diverging


                            End If
                        End If

                    ' In patterns 5 and 6 the side pipe is the reference leg and has zero loss.
                    ' The bar or straight pipe gets a Miller coefficient, interpolated on its flow
                    ' ratio to the side flow, and rescaled from side velocity to its own velocity.
                    Case 5
                        If PipeIndex = SideInd Then
                            LocalLoss = 0

                        Else
                            Ndx = SideInd
                            SideEndToLook = FindPipeEndpoint(Ndx, JctIndex)
                            BranchVelocity = FlowPipeTee(3) / (GlobalDeclarations.PipeObj(Ndx).Area(GlobalDeclarations.diaChangeEnum.diaSolverReduced) * _
                                             DensityStaticInPipe(Ndx, SideEndToLook, FlowPipeTee(3)))

                            PipeEndToLook = FindPipeEndpoint(PipeIndex, JctIndex)
                            ' Only one of the two clamps can fire, and the comparisons are on
                            ' signed flows, not magnitudes. Either the current leg or the side leg
                            ' is raised so that its flow is MinFlowSplit times the other,
                            ' corrected for density.
                            If PipeIndex = BarInd Then
                                'minimum flow in each leg
                                If FlowPipeTee(1) < MinFlowSplit * FlowPipeTee(3) Then
                                    StraightFlowAcross = MinFlowSplit
                                    ComponentDensity = DensityStaticInPipe(Ndx, SideEndToLook, FlowPipeTee(3)) / DensityStaticInPipe(PipeIndex, PipeEndToLook, FlowPipeTee(1))
                                    ' Worked case: Q3 = 10, Q1 = 0.002 with equal densities. Since
                                    ' 0.002 < 0.001 × 10 = 0.01, Q1 becomes 0.001 × 10 = 0.01.
                                    ' This branch runs only when Q1 < MinFlowSplit × Q3.
                                    FlowPipeTee(1) = Math.Sign(FlowPipeTee(1)) * StraightFlowAcross * Abs(FlowPipeTee(3) / ComponentDensity)
                                ElseIf FlowPipeTee(3) < MinFlowSplit * FlowPipeTee(1) Then
                                    StraightFlowAcross = MinFlowSplit
                                    ComponentDensity = DensityStaticInPipe(PipeIndex, PipeEndToLook, FlowPipeTee(1)) / DensityStaticInPipe(Ndx, SideEndToLook, FlowPipeTee(3))
                                    FlowPipeTee(3) = Math.Sign(FlowPipeTee(3)) * StraightFlowAcross * Abs(FlowPipeTee(1) / ComponentDensity)
                                End If

                                BarVelocity = CSng(FlowPipeTee(1) / (GlobalDeclarations.PipeObj(BarInd).Area(GlobalDeclarations.diaChangeEnum.diaSolverReduced) * _
                                              DensityStaticInPipe(BarInd, PipeEndToLook, FlowPipeTee(1))))
                            Else
                                'an odd situation. this is where we think we have a potential loss-free divergence
                                'in this case, we assign a loss
                                If FlowPipeTee(2) < MinFlowSplit * FlowPipeTee(3) Then
                                    ' This mirrors the bar clamp for the straight leg in slot 2.
                                    ' PipeEndToLook here is the endpoint of PipeIndex, which this
                                    ' branch treats as the straight pipe.
                                    StraightFlowAcross = MinFlowSplit
                                    ComponentDensity = DensityStaticInPipe(Ndx, SideEndToLook, FlowPipeTee(3)) / DensityStaticInPipe(PipeIndex, PipeEndToLook, FlowPipeTee(2))
                                    FlowPipeTee(2) = Math.Sign(FlowPipeTee(2)) * StraightFlowAcross * Abs(FlowPipeTee(3) / ComponentDensity)
                                ElseIf FlowPipeTee(3) < MinFlowSplit * FlowPipeTee(2) Then
                                    StraightFlowAcross = MinFlowSplit
                                    ComponentDensity = DensityStaticInPipe(PipeIndex, PipeEndToLook, FlowPipeTee(2)) / DensityStaticInPipe(Ndx, SideEndToLook, FlowPipeTee(3))
                                    FlowPipeTee(3) = Math.Sign(FlowPipeTee(3)) * StraightFlowAcross * Abs(FlowPipeTee(2) / ComponentDensity)
                                End If

                                BarVelocity = CSng(FlowPipeTee(2) / (GlobalDeclarations.PipeObj(StraightInd).Area(GlobalDeclarations.diaChangeEnum.diaSolverReduced) * _
                                              DensityStaticInPipe(StraightInd, PipeEndToLook, FlowPipeTee(2))))

                            End If
                            'model losses in diverging flow only

                            Select Case PipeIndex
                                ' The ratio passed to the Miller lookup is a mass-flow ratio of
                                ' the current leg over the side leg, using the possibly clamped
                                ' values. For example, Q1 = 4 and Q3 = 8 passes 0.5.
                                Case BarInd
                                    'the ordering of the tee legs needed for Miller interpolation
                                    '1=branch, 2=straight, 3=side
                                    MiliTeeLossCoeff = TeeWye_Mod.MillerTeeBranchFlow(2, FlowPipeTee(1) / FlowPipeTee(3))
                                Case StraightInd
                                    MiliTeeLossCoeff = TeeWye_Mod.MillerTeeBranchFlow(2, FlowPipeTee(2) / FlowPipeTee(3))
                                Case Else
                                    ' The default ratio of 1.0 applies only when PipeIndex is
                                    ' neither the bar nor the straight pipe, since the side pipe
                                    ' already returned 0.
                                    MiliTeeLossCoeff = TeeWye_Mod.MillerTeeBranchFlow(2, 1.0)
                            End Select

                            ' A zero leg velocity gives zero loss instead of a division by zero.
                            If BarVelocity <> 0 Then

                                ' Rescales the Miller K from side velocity to the leg's own
                                ' velocity. For example, K = 0.5, a side velocity of 3 and a leg
                                ' velocity of 6 gives 0.5 × (3/6)² = 0.125.
                                LocalLoss = MiliTeeLossCoeff * (BranchVelocity / BarVelocity) ^ 2.0
                            Else
                                LocalLoss = 0
                            End If

                        End If

                    ' Pattern 6 repeats pattern 5 step for step. The only difference is that the
                    ' first argument to MillerTeeBranchFlow is 4 instead of 2, and the densities
                    ' are taken by BarInd or StraightInd instead of by PipeIndex.
                    Case 6
                        If PipeIndex = SideInd Then
                            LocalLoss = 0

                        Else
                            Ndx = SideInd
                            SideEndToLook = FindPipeEndpoint(Ndx, JctIndex)
                            BranchVelocity = FlowPipeTee(3) / (GlobalDeclarations.PipeObj(Ndx).Area(GlobalDeclarations.diaChangeEnum.diaSolverReduced) * _
                                             DensityStaticInPipe(Ndx, SideEndToLook, FlowPipeTee(3)))

                            PipeEndToLook = FindPipeEndpoint(PipeIndex, JctIndex)
                            If PipeIndex = BarInd Then
                                'minimum flow in each leg
                                If FlowPipeTee(1) < MinFlowSplit * FlowPipeTee(3) Then
                                    StraightFlowAcross = MinFlowSplit
                                    ComponentDensity = DensityStaticInPipe(Ndx, SideEndToLook, FlowPipeTee(3)) / DensityStaticInPipe(BarInd, PipeEndToLook, FlowPipeTee(1))
                                    FlowPipeTee(1) = Math.Sign(FlowPipeTee(1)) * StraightFlowAcross * Abs(FlowPipeTee(3) / ComponentDensity)
                                ElseIf FlowPipeTee(3) < MinFlowSplit * FlowPipeTee(1) Then
                                    StraightFlowAcross = MinFlowSplit
                                    ComponentDensity = DensityStaticInPipe(BarInd, PipeEndToLook, FlowPipeTee(1)) / DensityStaticInPipe(Ndx, SideEndToLook, FlowPipeTee(3))
                                    FlowPipeTee(3) = Math.Sign(FlowPipeTee(3)) * StraightFlowAcross * Abs(FlowPipeTee(1) / ComponentDensity)
                                End If

                                BarVelocity = CSng(FlowPipeTee(1) / (GlobalDeclarations.PipeObj(BarInd).Area(GlobalDeclarations.diaChangeEnum.diaSolverReduced) * _
                                              DensityStaticInPipe(BarInd, PipeEndToLook, FlowPipeTee(1))))
                            Else
                                'an odd situation. this is where we think we have a potential loss-free divergence
                                'in this case, we assign a loss
                                If FlowPipeTee(2) < MinFlowSplit * FlowPipeTee(3) Then
                                    StraightFlowAcross = MinFlowSplit
                                    ComponentDensity = DensityStaticInPipe(Ndx, SideEndToLook, FlowPipeTee(3)) / DensityStaticInPipe(StraightInd, PipeEndToLook, FlowPipeTee(2))
                                    FlowPipeTee(2) = Math.Sign(FlowPipeTee(2)) * StraightFlowAcross * Abs(FlowPipeTee(3) / ComponentDensity)
                                ElseIf FlowPipeTee(3) < MinFlowSplit * FlowPipeTee(2) Then
                                    StraightFlowAcross = MinFlowSplit
                                    ComponentDensity = DensityStaticInPipe(StraightInd, PipeEndToLook, FlowPipeTee(2)) / DensityStaticInPipe(Ndx, SideEndToLook, FlowPipeTee(3))
                                    FlowPipeTee(3) = Math.Sign(FlowPipeTee(3)) * StraightFlowAcross * Abs(FlowPipeTee(2) / ComponentDensity)
                                End If

                                BarVelocity = CSng(FlowPipeTee(2) / (GlobalDeclarations.PipeObj(StraightInd).Area(GlobalDeclarations.diaChangeEnum.diaSolverReduced) * _
                                              DensityStaticInPipe(StraightInd, PipeEndToLook, FlowPipeTee(2))))

                            End If

                            ' The same leg-over-side flow ratio as in pattern 5 feeds the Miller
                            ' lookup, with the other leading argument.
                            Select Case PipeIndex
                                Case BarInd
                                    'the ordering of the tee legs needed for Miller interpolation
                                    '1=branch, 2=straight, 3=side
                                    MiliTeeLossCoeff = TeeWye_Mod.MillerTeeBranchFlow(4, FlowPipeTee(1) / FlowPipeTee(3))
                                Case StraightInd
                                    MiliTeeLossCoeff = TeeWye_Mod.MillerTeeBranchFlow(4, FlowPipeTee(2) / FlowPipeTee(3))
                                Case Else
                                    MiliTeeLossCoeff = TeeWye_Mod.MillerTeeBranchFlow(4, 1.0)
                            End Select

                            If BarVelocity <> 0 Then

                                LocalLoss = MiliTeeLossCoeff * (BranchVelocity / BarVelocity) ^ 2.0
                            Else
                                LocalLoss = 0
                            End If

                        End If
                End Select
            End If
        End With

        ' The value comes from one branch of the pattern logic. Any path that assigns nothing
        ' returns 0.
        Return LocalLoss

    End Function

#End Region

#Region "Other"
    'Sum inflow at xperience nodes in iteration tree for steady state continuity solution
    Private Function TotalInFlow(ByRef FlowType As Integer, ByVal Direction As Integer) As Single

        ' Walks every junction and adds up its net signed flow. Only junction totals whose sign
        ' matches Direction are added. FlowType 0 divides each mass flow by a pipe-end density,
        ' giving volume flow. Any other FlowType sums mass flows directly. The function returns
        ' through its own name, so the running total starts at 0.
        Dim JctIndex As Integer
        Dim PipeIndex As Integer
        Dim InletFlow As Single
        Dim N As Integer

        'Start
        TotalInFlow = 0


        'Sum flows that are inflows (direction > 1) but not outflows (a negative direction)
        For JctIndex = 1 To GlobalDeclarations.MaxJctIndex

            ' The running value is reset for each junction, so each junction is judged by its own
            ' net flow before being added.
            InletFlow = 0

            For N = 1 To GlobalDeclarations.JctObj(JctIndex).NumberOfPipes
                ' The sign of the stored index gives the pipe's direction at this junction, and
                ' its absolute value indexes PipeObj.
                PipeIndex = GlobalDeclarations.JctObj(JctIndex).PipeIndexSigned(N)

                'Subtract will be negative if a positive (outflow) value of the flow index is selected
                If FlowType = 0 Then
                    ' A positive signed index reads the density at pipe end 2, and a negative one
                    ' reads it at end 1. The density comes from the pipe end that touches this
                    ' junction in that orientation.
                    If PipeIndex > 0 Then
                        InletFlow -= (CommonNumbers.Sign(PipeIndex, True) * GlobalDeclarations.PipeObj(Math.Abs(PipeIndex)).OutputFlowPipe / _
                                     DensityStaticInPipe(Math.Abs(PipeIndex), 2, -1.0E+20))
                    Else
                        InletFlow -= (CommonNumbers.Sign(PipeIndex, True) * GlobalDeclarations.PipeObj(Math.Abs(PipeIndex)).OutputFlowPipe / _
                                     DensityStaticInPipe(Math.Abs(PipeIndex), 1, -1.0E+20))
                    End If
                Else
                    ' The mass-flow path uses Math.Sign directly, so a positive index subtracts
                    ' its flow and a negative index adds it.
                    InletFlow -= Math.Sign(PipeIndex) * GlobalDeclarations.PipeObj(Math.Abs(PipeIndex)).OutputFlowPipe
                End If

                'This is designed primarily to sum consumption nodes or demands for costing with respect to direction
                'Typically the direction of flow in the consumption nodes is negative which most of the time is an outflow
                'This subtraction estimates the inflow of flows that were previously outflows.
            Next N

            ' Worked case: junction totals of −3 and +2 give 2 for Direction = +1 and 3 for
            ' Direction = −1. Direction = 0 makes every product 0, so the result is 0.
            If Math.Sign(Direction) * InletFlow > 0 Then
                TotalInFlow += Math.Sign(Direction) * InletFlow
            End If


        Next JctIndex

    End Function

    ''' <summary>
    ''' Same junction walk as TotalInFlow, but each pipe contributes flow × stagnation enthalpy at
    ''' the endpoint that touches the junction. The totals for one sign of Direction then give an
    ''' inflow energy rate.
    ''' </summary>
    Private Function TotalInFlowEnergy(ByVal Direction As Integer) As Single

        Dim JctIndex As Integer
        Dim PipeIndex As Integer
        Dim InletEnergy As Single
        Dim N As Integer
        Dim PipeEndToLook As Integer

        'Start
        TotalInFlowEnergy = 0
        InletEnergy = 0

        'Sum flows that are inflows (direction > 1) but not outflows (a negative direction)
        For JctIndex = 1 To GlobalDeclarations.MaxJctIndex


            For N = 1 To GlobalDeclarations.JctObj(JctIndex).NumberOfPipes
                PipeIndex = GlobalDeclarations.JctObj(JctIndex).PipeIndexSigned(N)

                ' The endpoint is looked up by junction, not by the index sign, so the enthalpy
                ' always comes from the end at this junction.
                PipeEndToLook = FindPipeEndpoint(Math.Abs(PipeIndex), JctIndex)
                'Subtract will be negative if a positive (outflow) value of the flow index is selected
                If GlobalDeclarations.JctObj(JctIndex).PipeIndexSigned(N) > 0 Then
                    ' A positive signed index subtracts its energy flow and a negative one adds
                    ' it. A signed index of exactly 0 matches neither branch and contributes
                    ' nothing.
                    InletEnergy -= GlobalDeclarations.PipeObj(Math.Abs(PipeIndex)).OutputFlowPipe * _
                                  GlobalDeclarations.PipeObj(Math.Abs(PipeIndex)).OutputEnthalpyStag(PipeEndToLook)
                ElseIf GlobalDeclarations.JctObj(JctIndex).PipeIndexSigned(N) < 0 Then
                    InletEnergy += GlobalDeclarations.PipeObj(Math.Abs(PipeIndex)).OutputFlowPipe * _
                                   GlobalDeclarations.PipeObj(Math.Abs(PipeIndex)).OutputEnthalpyStag(PipeEndToLook)
                End If

            Next N

            ' Keeps only junctions whose net energy sign matches Direction. For example, nets of
            ' +50 and −20 give 50 for Direction = 1 and 20 for Direction = −1.
            If Math.Sign(Direction) * InletEnergy > 0 Then
                TotalInFlowEnergy += Math.Sign(Direction) * InletEnergy
            End If
            ' Required reset, because unlike TotalInFlow the variable is not cleared at the top of
            ' the junction loop.
            InletEnergy = 0

        Next JctIndex

    End Function

    ''' <summary>
    ''' Updates the progress form once solving finishes. It sets the buttons, writes a title and a
    ''' completion message chosen by the optimization status, then marks the solution stage
    ''' complete.
    ''' </summary>
    Private Sub TransferCompleteToForm()

        Dim SpecialValveChangeMessage As String

        With GlobalDeclarations.FORMSolutionProgress
            .BTN_ViewOutput.Enabled = True
            .BTN_ViewWorkspace.Enabled = True
            .BTN_ViewGraphs.Enabled = True
            .BTN_Pause.Enabled = False
            ' The view buttons are first enabled and then turned off again in batch mode. This
            ' order leaves them enabled only for interactive runs, while Pause is disabled in both
            ' modes.
            If GlobalDeclarations.BatchMode = True Then
                .BTN_ViewOutput.Enabled = False
                .BTN_ViewWorkspace.Enabled = False
                .BTN_ViewGraphs.Enabled = False
            End If
            ' Only the Normal, ContinuousSizing and DiscreteSizing statuses change the title and
            ' add messages. Any other status leaves the form text unchanged, but the stage is
            ' still set to complete below.
            Select Case CurrentOptimizationStatus
                Case GlobalDeclarations.OptimizeStatus.Normal
                    .Text = "Solution Progress - Complete"
                    .LST_Message.Items.Add(" ")

                    ' Any nonzero count of special valve changes replaces the status-specific
                    ' wording with the shared valve-check message.
                    If NumSpecialValveChange > 0 Then
                        SpecialValveChangeMessage = "Calculations complete. Check for control/check valve status in General Output"
                        Solver3.AddMessageToIterateForm(SpecialValveChangeMessage)
                    Else
                        SpecialValveChangeMessage = "Calculations complete."
                        Solver3.AddMessageToIterateForm(SpecialValveChangeMessage)
                    End If

                Case GlobalDeclarations.OptimizeStatus.ContinuousSizing
                    .Text = "Solution Progress - Continuous Sizing Complete"
                    .LST_Message.Items.Add(" ")
                    If NumSpecialValveChange > 0 Then
                        SpecialValveChangeMessage = "Calculations complete. Check for control/check valve status in General Output"
                        Solver3.AddMessageToIterateForm(SpecialValveChangeMessage)
                    Else
                        SpecialValveChangeMessage = "Continuous sizing calculations complete."
                        Solver3.AddMessageToIterateForm(SpecialValveChangeMessage)
                    End If
                Case GlobalDeclarations.OptimizeStatus.DiscreteSizing
                    .Text = "Solution Progress - Discrete Sizing Complete"
                    .LST_Message.Items.Add(" ")
                    If NumSpecialValveChange > 0 Then
                        SpecialValveChangeMessage = "Calculations complete. Check for control/check valve status in General Output"
                        Solver3.AddMessageToIterateForm(SpecialValveChangeMessage)
                    Else
                        SpecialValveChangeMessage = "Discrete sizing calculations complete."
                        Solver3.AddMessageToIterateForm(SpecialValveChangeMessage)
                    End If

            End Select
        End With
        ' Runs after the form updates and in every status, so the complete stage is set even when
        ' no message was written.
        GlobalDeclarations.SolutionStage = GlobalDeclarations.SolutionStageEnum.SolutionComplete
    End Sub

    ''' <summary>
    ''' Copies each solver leg's flow onto every pipe in that leg, signed by the pipe's orientation
    ''' within the leg. Flag = 0 processes all legs, and any other value processes only the leg with
    ''' that index.
    ''' </summary>
    Friend Sub TransferLegFlowToPipe(ByRef Flag As Integer)

        Dim Start As Integer
        Dim Stop_Snap As Integer
        Dim index As Integer
        Dim n As Integer
        Dim PipeIndex As Integer

        ' Selects the range of legs: 1 to NumSolverLegObjs for Flag = 0, or the single leg Flag
        ' otherwise. For example, Flag = 3 runs the loop once with index 3.
        If Flag = 0 Then
            Start = 1
            Stop_Snap = NumSolverLegObjs
        Else
            Start = Flag
            Stop_Snap = Flag
        End If

        ' Each pipe is written once per leg that lists it. A pipe listed in more than one
        ' processed leg keeps the value from the last leg in loop order.
        For index = Start To Stop_Snap
            With SolverLegObj(index)
                For n = 1 To .NumPipes
                    PipeIndex = .PipeIndex(n) 'index for pipe affected
                    ' The leg flow takes the sign of the pipe's signed index. For example, FlowLeg
                    ' = 5 with a signed index of −7 stores −5 on pipe 7, and a signed index of 0
                    ' stores 0.
                    GlobalDeclarations.PipeObj(PipeIndex).OutputFlowPipe = Math.Sign(.PipeIndexSigned(n)) * .FlowLeg
                Next
            End With
        Next index

    End Sub
#End Region

End Module
