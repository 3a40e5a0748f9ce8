Option Strict Off
Option Explicit On

Imports EGIS.ShapeFileLib
Imports Microsoft.VisualBasic.FileIO

Partial Module SOLVMOD2
    Friend Sub CheckDynamicMixtureOutflow()
        'call when chemicals database..

        If ((SystemData.DatabaseSource = CodeBase.DataBaseType.Chempak _
                    Or SystemData.DatabaseSource = CodeBase.DataBaseType.REFPROP) _
                And SystemData.NumberOfProjectFluids > 1 _
                And SolutionData.ConcentrationBalance) Then
            'Any other db with potential for mixtures!!!
            'Other message is for this
        Else
            Exit Sub
        End If

        Dim PipeIndex As Integer
        Dim JctIndex As Integer
        Dim VolumeFlow As Single
        Dim StandardMassFlow As Single
        Dim ValueCheck As String
        Dim PumpControlValue As Single

        ' Rows are mapped to junction indices, so the scan follows row order rather than the raw
        ' index order.
        For i As Int32 = 1 To GlobalDeclarations.MaxJctIndex
            JctIndex = SolveMod.JctIndexFromRow(i)
            With GlobalDeclarations.JctObj(JctIndex)
                Select Case .JctType
                    Case CodeBase.JunctionType.Demand
                        ValueCheck = .JFlowKnown.FlowUnits
                        'check everywhere..
                        If .JFlowKnown.Position = PositionType.Out _
                                    And Units_Mod.IsStdNormFlow(ValueCheck) _
                                    And .SpecialCondition = 0 Then
                            'ONLY JUMPER pipe can have flow inserted and an downstream end.
                            'Check because no other requirement to have standard flow unit mass input...
                            PipeIndex = .PipeIndex(1)
                            VolumeFlow = GlobalDeclarations.PipeObj(PipeIndex).OutputFlowPipe
                            If (SystemData.DatabaseSource = CodeBase.DataBaseType.Chempak _
                                   Or SystemData.DatabaseSource = CodeBase.DataBaseType.CoolProp) _
                                   And SolutionData.ConcentrationBalance Then
                                ' The pipe's concentrations or standard conditions are refreshed
                                ' before the unit conversion below, so the conversion runs after
                                ' this pipe's mixture state is set.
                                Chempak.AFTSetConcentrations(SolveMod.NumberOfPureFluids, PipeIndex, ComponentData.objtypesEnum.objtypePipe, SolutionData.ConcentrationBalance)
                            ElseIf SystemData.DatabaseSource = CodeBase.DataBaseType.REFPROP And SolutionData.ConcentrationBalance Then
                                UpdateSTPConditions(CType(PipeIndex, Int16), ComponentData.objtypesEnum.objtypePipe)
                            End If
                            'check everywhere..
                            StandardMassFlow = Units_Mod.Convert_To_lbm_s(ValueCheck, -1, -1) * .JFlowKnown.Flow
                            ' A warning is raised when the solved pipe flow and the set standard
                            ' flow, converted to lbm/s, disagree according to NearRealNumbers.
                            If Not NearRealNumbers(VolumeFlow, StandardMassFlow, 0.99999) Then
                                'Your JUMPER has an inlined standard flow, while others do not in Dynamic Mixture
                                Dim MsgList As New List(Of String)
                                MsgList.Add(.NumberAndName(False, 1, True))
                                MsgList.Add(ValueCheck)
                                '1012=JctNormStandardFlowUnitsInDynamicGasMixingPath
                                GlobalDeclarations.MessageManager.addMessage(CodeBase.MessageMgr.messageTypeEnum.JctNormStandardFlowUnitsInDynamicGasMixingPath, MsgList, .Number, False)
                            End If
                        End If
                    Case CodeBase.JunctionType.Pump '17
                        ' "None" is the fallback when the pump neither is a flow pump nor is
                        ' controlling on flow. In that case IsStdNormFlow sees no standard unit
                        ' and the pump is skipped, so the stale PumpControlValue is never used.
                        ValueCheck = "None"
                        'check all'
                        If .JPump.PumpType = PumpType.Flow Then 'PUMPTYPE
                            ValueCheck = .JPump.DesignFlowHeadUnits
                            PumpControlValue = .JPump.DesignFlowHead
                        ' A flow-type pump takes its design value; otherwise only a controlling
                        ' flow-control pump supplies a flow setting.
                        ElseIf .JPump.IsControlFlowPump And
                                   .JPump.IsPumpControlling Then
                            ValueCheck = .JPump.ControlUnits
                            PumpControlValue = .JPump.ControlValue
                        End If
                        If Units_Mod.IsStdNormFlow(ValueCheck) = True And
                              .SpecialCondition = 0 Then
                            PipeIndex = .PipeIndex(1)
                            VolumeFlow = GlobalDeclarations.PipeObj(PipeIndex).OutputFlowPipe
                            If (SystemData.DatabaseSource = CodeBase.DataBaseType.Chempak _
                                   Or SystemData.DatabaseSource = CodeBase.DataBaseType.CoolProp) _
                                   And SolutionData.ConcentrationBalance Then
                                Chempak.AFTSetConcentrations(SolveMod.NumberOfPureFluids, PipeIndex, ComponentData.objtypesEnum.objtypePipe, SolutionData.ConcentrationBalance)
                            ElseIf SystemData.DatabaseSource = CodeBase.DataBaseType.REFPROP And SolutionData.ConcentrationBalance Then
                                UpdateSTPConditions(CType(PipeIndex, Int16), ComponentData.objtypesEnum.objtypePipe)
                            End If
                            ' This uses whichever setting was chosen above, either the design flow
                            ' or the control value.
                            StandardMassFlow = Units_Mod.Convert_To_lbm_s(ValueCheck, -1, -1) * PumpControlValue
                            If Not NearRealNumbers(VolumeFlow, StandardMassFlow, 0.99999) Then
                                Dim WarningList As New List(Of String)
                                WarningList.Add(.NumberAndName(False, 1, True))
                                '1012=JctNormStandardFlowUnitsInDynamicGasMixingPath
                                WarningList.Add(ValueCheck)
                                GlobalDeclarations.MessageManager.addMessage(CodeBase.MessageMgr.messageTypeEnum.JctNormStandardFlowUnitsInDynamicGasMixingPath, WarningList, .Number, False)
                            End If
                        End If
                    Case CodeBase.JunctionType.Valve
                        ValueCheck = .JControlValve.ControlUnits
                        ' Only non-pressure valves whose control units are a standard flow unit
                        ' are checked here.
                        If .JControlValve.ValveType <> ValveType.Pressure And
                              Units_Mod.IsStdNormFlow(ValueCheck) = True And
                              .SpecialCondition = 0 Then
                            PipeIndex = .PipeIndex(1)
                            VolumeFlow = GlobalDeclarations.PipeObj(PipeIndex).OutputFlowPipe
                            If (SystemData.DatabaseSource = CodeBase.DataBaseType.Chempak _
                                   Or SystemData.DatabaseSource = CodeBase.DataBaseType.CoolProp) _
                                   And SolutionData.ConcentrationBalance Then
                                Chempak.AFTSetConcentrations(SolveMod.NumberOfPureFluids, PipeIndex, ComponentData.objtypesEnum.objtypePipe, SolutionData.ConcentrationBalance)
                            ElseIf SystemData.DatabaseSource = CodeBase.DataBaseType.REFPROP And SolutionData.ConcentrationBalance Then
                                UpdateSTPConditions(CType(PipeIndex, Int16), ComponentData.objtypesEnum.objtypePipe)
                            End If
                            StandardMassFlow = Units_Mod.Convert_To_lbm_s(ValueCheck, -1, -1) * .JControlValve.ControlValue
                            If Not NearRealNumbers(VolumeFlow, StandardMassFlow, 0.99999) Then
                                Dim WarningList As New List(Of String)
                                WarningList.Add(.NumberAndName(False, 1, True))
                                WarningList.Add(ValueCheck)
                                '1012=JctNormStandardFlowUnitsInDynamicGasMixingPath
                                GlobalDeclarations.MessageManager.addMessage(CodeBase.MessageMgr.messageTypeEnum.JctNormStandardFlowUnitsInDynamicGasMixingPath, WarningList, .Number, False)
                            End If
                        End If
                End Select
            End With
        Next
    End Sub
    Friend Sub CheckDynamicMixtureComposition()
        'call when REFPROP database with more than one fluid..
        If SystemData.DatabaseSource = DataBaseType.REFPROP AndAlso SystemData.NumberOfProjectFluids > 1 AndAlso
            SolutionData.ConcentrationBalance = True Then
            'Any other db with mixtures not mole percent!!!
            'Other message is for this
        Else
            Exit Sub
        End If

        Dim FluidIndexForWater As Integer
        Dim FluidIndexForDryAir As Integer
        Dim PipeIndex As Integer
        Dim LegIndex As Integer
        FluidIndexForWater = RefProp.GetCompositionArrayIndexOfFluid("Water")
        FluidIndexForDryAir = RefProp.GetCompositionArrayIndexOfFluid("Air (dry)")

        ' If neither fluid is part of the composition array, there is nothing to check.
        If FluidIndexForWater = -1 And FluidIndexForDryAir = -1 Then
            Exit Sub
        Else
            For LegIndex = 1 To SolveMod.NumSolverLegObjs
                With SolveMod.SolverLegObj(LegIndex)
                    If .LegType < 8 Then
                        ' Only the first pipe of each leg is examined.
                        PipeIndex = .PipeIndex(1)
                        ' A fraction of exactly 1.0 is a pure fluid, not a mixture, so it is
                        ' excluded. Water warns from 0.05 mole fraction upward.
                        If FluidIndexForWater <> -1 _
                                      AndAlso GlobalDeclarations.PipeObj(PipeIndex).FluidComposition(FluidIndexForWater) < 1.0 _
                                      AndAlso GlobalDeclarations.PipeObj(PipeIndex).FluidComposition(FluidIndexForWater) >= 0.05 Then
                            Dim errorMessage As New List(Of String)
                            '1013=DynamicMixingOver5MolePercentH2O
                            GlobalDeclarations.MessageManager.addMessage(CodeBase.MessageMgr.messageTypeEnum.DynamicMixingOver5MolePercentH2O, errorMessage, -1, False)
                            ' Only one composition message is raised per call. Water is tested
                            ' before dry air on each leg, and once either fires the scan stops, so
                            ' the other message cannot follow.
                            Exit For
                        ElseIf FluidIndexForDryAir <> -1 _
                                      AndAlso GlobalDeclarations.PipeObj(PipeIndex).FluidComposition(FluidIndexForDryAir) < 1.0 _
                                      AndAlso GlobalDeclarations.PipeObj(PipeIndex).FluidComposition(FluidIndexForDryAir) > 0.0 Then
                            Dim errorMessage As New List(Of String)
                            '1014=DynamicMixingWithDryAir
                            GlobalDeclarations.MessageManager.addMessage(CodeBase.MessageMgr.messageTypeEnum.DynamicMixingWithDryAir, errorMessage, -1, False)
                            Exit For
                        End If
                    End If
                End With
            Next
        End If

    End Sub
    Private Function JctIsDynamicMixture(ByRef JctIndex As Integer) As Boolean
        'Determines if a junction is a dynamic mixture.  This routine
        'compares the concentration balance at a junction with the
        'concentration balance computed before the main solution loop
        'is entered.  In all junction tyoes except Branch, only all
        'legs flowing away from the junction are compared in case of a
        'concentration wave.  Incoming legs do not enter the computation
        'because the concentration balance could be a previously
        'calculated value and not based on the incoming flow in all legs.
        'IN:  JctIndex (I) - Index into junction array of junction to
        '                    examine for this condition which can occur
        '                    in Dynamic Mixtures.
        'LOCALS:
        '    ConcTol - Tolerance for concentration comparisons
        '              before and after the solution loop entry.
        '    BranchConc - First concentration of the outflow legs
        '                 to be compared in the solve here.
        '    JctConc - Concentration balance of legs in the junction
        '              at this time divided by the total mass
        '              flow.
        '    PipeIndex - Pipe index used to obtain the exit
        '                concentration of outflow legs.

        Dim Difference As Single
        Dim LegIndex As Integer
        Dim ConcIndex As Integer
        Dim LegInJct As Integer
        Dim PipeIndex As Integer
        Const ConcTol As Single = 0.00001
        Dim BranchConc As Double 'was single changed with cyclemod.
        Dim JctConc As Double 'was single

        JctIsDynamicMixture = False

        ' Without concentration balancing, no junction is treated as a dynamic mixture.
        If SolutionData.ConcentrationBalance = False Then
            JctIsDynamicMixture = False
            Exit Function
        End If

        With GlobalDeclarations.JctObj(JctIndex)
            For ConcIndex = 1 To SolveMod.NumberOfPureFluids
                BranchConc = -1.0 'sentinel
                'Compare exit concentration of the exiting legs in the junction.
                For LegIndex = 1 To .NumLegsAtJct
                    LegInJct = .LegsAtJct(LegIndex)
                    ' A leg counts as exiting when the sign of its signed reference at this
                    ' junction matches the sign of its solved flow; incoming legs are skipped, and
                    ' legs with LegType 8 or above are never compared.
                    If System.Math.Sign(.LegsAtJctSigned(LegIndex)) = System.Math.Sign(SolveMod.SolverLegObj(LegInJct).FlowLeg) _
                            And SolveMod.SolverLegObj(LegInJct).LegType < 8 Then
                        'Leg is exiting.
                        If .LegsAtJctSigned(LegIndex) > 0.0 Then
                            'Leg is exiting in the forward
                            'direction.  Use the last pipe
                            'in the leg.
                            PipeIndex = SolveMod.SolverLegObj(LegInJct).LastPipeIndex(False)
                        Else
                            'Leg is backflow so use the first
                            'pipe in the leg.
                            PipeIndex = SolveMod.SolverLegObj(LegInJct).PipeIndex(1)
                        End If
                        ' The first exiting leg only seeds BranchConc; every later exiting leg is
                        ' compared against that first value, not against its neighbour.
                        If BranchConc < 0.0 Then
                            BranchConc = GlobalDeclarations.PipeObj(PipeIndex).OutputConc(ConcIndex)
                        Else
                            If GlobalDeclarations.PipeObj(PipeIndex).OutputConc(ConcIndex) > 0.0 Then
                                ' This is a relative difference against the later leg. For
                                ' example, 0.50001 against 0.5 gives 2E-05, which is above
                                ' ConcTol, so the junction is reported as a dynamic mixture.
                                Difference = Math.Abs((BranchConc - GlobalDeclarations.PipeObj(PipeIndex).OutputConc(ConcIndex)) / GlobalDeclarations.PipeObj(PipeIndex).OutputConc(ConcIndex))

                            Else
                                ' A zero concentration cannot be divided by, so an absolute
                                ' difference is used instead. Against 0.0, any BranchConc above
                                ' 1E-05 trips the check.
                                Difference = Math.Abs(BranchConc - GlobalDeclarations.PipeObj(PipeIndex).OutputConc(ConcIndex))
                            End If
                            If Difference > ConcTol Then
                                JctIsDynamicMixture = True
                                ' The first species and leg pair that differs decides the result;
                                ' the remaining species are not examined.
                                Exit Function
                            End If
                        End If
                    End If
                Next LegIndex

                ' Only a Branch with positive junction flow also compares its outflow against the
                ' inflow concentration. This is skipped when no exiting leg set BranchConc.
                If .JctType = CodeBase.JunctionType.Branch And GlobalDeclarations.JctObj(JctIndex).FlowJct > 0.0 Then
                    If Not BranchConc < 0.0 Then
                        'Must have outflow legs.  Compare these
                        'with the initial input concentration
                        'wave values of the zero flow branch
                        JctConc = SolveMod.Concentration_BranchInFlow(JctIndex, ConcIndex)
                        ' Same relative-or-absolute rule as the leg comparison, here measured
                        ' against the inflow concentration.
                        If JctConc > 0.0 Then
                            Difference = Math.Abs((BranchConc - JctConc) / JctConc)
                        Else
                            Difference = Math.Abs(BranchConc - JctConc)
                        End If
                        If Difference > ConcTol Then
                            JctIsDynamicMixture = True
                            Exit Function
                        End If
                    End If
                End If
            Next ConcIndex
        End With
    End Function

    ''' <summary>
    ''' Returns the highest-priority flow group found among the legs at the junction.
    ''' </summary>
    Friend Function JctMinFlowGroupType(ByRef JctIndex As Integer) As SolverLegObject.leggroupEnum
        '********************************************************
        'Finds the Dynamic Mixing inflow group of a junction that
        'has the highest priority group.
        'This is used in CalcJctResolvedFlows.
        '********************************************************
        Dim LegInJct As Integer
        Dim LegIndex As Integer
        With GlobalDeclarations.JctObj(JctIndex)
            'Configure group based upon the highest priority leg group
            'present at the current junction.
            If .NumLegsAtJct = 0 Then
                ' A junction with no legs takes the group of the leg it sits inside.
                JctMinFlowGroupType = SolveMod.SolverLegObj(.JctInWhichLeg).FlowGroup
            Else
                JctMinFlowGroupType = CodeBase.SolverLegObject.leggroupEnum.leggroupOutflow
                For LegIndex = 1 To .NumLegsAtJct
                    LegInJct = .LegsAtJct(LegIndex)
                    ' A lower FlowGroup value means a higher priority. Starting from
                    ' leggroupOutflow means the result is never a group ranked above
                    ' leggroupOutflow in the enum.
                    If SolveMod.SolverLegObj(LegInJct).FlowGroup < JctMinFlowGroupType Then JctMinFlowGroupType = SolveMod.SolverLegObj(LegInJct).FlowGroup
                Next LegIndex
            End If
        End With

    End Function


End Module
