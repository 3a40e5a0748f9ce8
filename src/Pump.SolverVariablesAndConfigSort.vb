' Prepares a pump's solver working values from its inputs and reorders its stored configurations.
' InitializeSolverVariables resets speed, impeller, flow, head-rise, pressure-rise and control
' targets. It resets either all of them or only those the parent junction reports as unused
' through IsGSCVariableTypeUsed. It then converts the design inputs to internal units, scaled by
' parallel or series pump counts and a slurry flow multiplier. The two sort methods copy configs
' into a temporary array in a new order, clear and re-add them, re-register their raw data files,
' and then locate the current config again by matching saved values.
#Region "Imports"
Imports System.Math
#End Region

Partial Friend Class Pump

#Region "Variable Declarations"
    '------ Solver Variables -----
#End Region

#Region "Solver Procedures"

    ''' <summary>
    ''' With ForceUpdate True (the default) every target is reset. With False, each one is reset
    ''' only when the junction says its variable type index is not used, so values being driven
    ''' elsewhere are kept. Index 0 gates speed, 3 impeller size, 4 the control value, 1 flow, 2
    ''' head rise and 5 pressure rise.
    ''' </summary>
    Public Sub InitializeSolverVariables(Optional ByRef ForceUpdate As Boolean = True)
        Dim Density As Single
        Dim bITS_Speed As Boolean, bITS_ImpellerSize As Boolean, bITS_ImpellerDiameter As Boolean, bITS_PumpFlow As Boolean, bITS_HeadRise As Boolean, bITS_PressureRise As Boolean
        Dim bITS_ControlValue As Boolean
        Dim i As Integer
        Dim CheckControlValues As Boolean
        Dim JctObj As JunctionCommon

        ' Exits while loading or when there is no positive parent junction index, since later
        ' steps index JctObj(ParentJctIndex) directly.
        If LoadFlag = True Or ParentJctIndex <= 0 Then Exit Sub

        If ForceUpdate = True Then
            bITS_Speed = True
            bITS_ImpellerSize = True
            bITS_ImpellerDiameter = True
            bITS_PumpFlow = True
            bITS_HeadRise = True
            CheckControlValues = True
        Else
            JctObj = GlobalDeclarations.JctObj(ParentJctIndex)
            bITS_Speed = Not JctObj.IsGSCVariableTypeUsed(0)
            bITS_ImpellerSize = Not JctObj.IsGSCVariableTypeUsed(3)
            bITS_ImpellerDiameter = Not JctObj.IsGSCVariableTypeUsed(4)
            bITS_PumpFlow = Not JctObj.IsGSCVariableTypeUsed(1)
            bITS_HeadRise = Not JctObj.IsGSCVariableTypeUsed(2)
            '---------------------------------------------------------------------------
            ' Add CheckControlValues set for rotate/speed pumps Ticket 1778
            CheckControlValues = Not JctObj.IsGSCVariableTypeUsed(5)
            '---------------------------------------------------------------------------
            JctObj = Nothing
        End If

        If bITS_Speed = True Then
            ' A negative speed falls back to 1, but a speed of exactly 0 is kept as 0.
            If Speed >= 0 Then
                SpeedSolver = Speed
            Else
                SpeedSolver = 1
            End If
        End If

        If bITS_ImpellerSize = True Then
            ' A size of -1 marks that no explicit impeller size is set, so the slurry block below
            ' falls through to the ratio branch.
            ImpellerRatioSolver = 1
            ImpellerSizeSolver = -1
        End If

        ' When the slurry impeller is not linked (link 0), its size in feet is taken from the
        ' current config in this order: explicit size, then ratio times diameter, then diameter
        ' alone. For example, if Convert_To_Feet gives 1/12 for the diameter units, a ratio of 0.9
        ' with diameter 12 gives 0.9. If the units are missing, the value stays -1.
        If SlurryDerateMethod >= 1 Then
            SlurryDerateImpellerSizeSolver = -1
            If SlurryDerateImpellerLink = 0 Then
                If CurrentConfig >= 1 Then
                    If ImpellerSizeSolver > 0 Then
                        SlurryDerateImpellerSizeSolver = ImpellerSizeSolver
                    ElseIf ImpellerRatioSolver > 0 And CommonStrings.UnitsExist(PumpConfig(CurrentConfig).ImpellerDiaUnits) = True Then
                        SlurryDerateImpellerSizeSolver = ImpellerRatioSolver * PumpConfig(CurrentConfig).ImpellerDia * Units_Mod.Convert_To_Feet(PumpConfig(CurrentConfig).ImpellerDiaUnits)
                    ElseIf CommonStrings.UnitsExist(PumpConfig(CurrentConfig).ImpellerDiaUnits) = True Then
                        SlurryDerateImpellerSizeSolver = PumpConfig(CurrentConfig).ImpellerDia * Units_Mod.Convert_To_Feet(PumpConfig(CurrentConfig).ImpellerDiaUnits)
                    End If
                End If
            Else
                If CommonStrings.UnitsExist(SlurryDerateImpellerSizeUnits) = True Then
                    SlurryDerateImpellerSizeSolver = (SlurryDerateImpellerSize * Units_Mod.Convert_To_Feet(SlurryDerateImpellerSizeUnits))
                End If
            End If
        End If

        ' Targets start at zero and are overwritten below only for the PumpType that fixes them.
        If bITS_PumpFlow = True Then PumpFlowSolver = 0
        If bITS_HeadRise = True Then HeadRiseSolver = 0
        If CheckControlValues = True Then PressureRiseSolver = 0

        Select Case PumpType
            Case 0 'Case "Head"
                If bITS_ImpellerDiameter = True Then
                    ' Control types 1 and 2 both take PumpControlFlow without unit conversion.
                    ' They differ only in the last multiplier argument, 0 or 1, which pairs the
                    ' same way as the volumetric and mass design flow cases. Density is used only
                    ' to decide whether the multiplier is applied.
                    Select Case ControlType
                        Case 0
                            ControlValueSolver = 0
                        Case 1
                            ControlValueSolver = PumpControlFlow
                            Density = getDensity(0)
                            If Density > 0 And CommonStrings.UnitsExist(ControlUnits) = True Then
                                With GlobalDeclarations.JctObj(ParentJctIndex)
                                    SlurryFlowMultiplier = Pipe_Mod.GetSlurryFlowMultiplier(ParentJctIndex, .PipeIndex(1), SlurryFlowType, 0)
                                End With
                                ControlValueSolver = ControlValueSolver * SlurryFlowMultiplier
                            End If
                        Case 2
                            ControlValueSolver = PumpControlFlow
                            Density = getDensity(0)
                            If Density > 0 And CommonStrings.UnitsExist(ControlUnits) = True Then
                                With GlobalDeclarations.JctObj(ParentJctIndex)
                                    SlurryFlowMultiplier = Pipe_Mod.GetSlurryFlowMultiplier(ParentJctIndex, .PipeIndex(1), SlurryFlowType, 1)
                                End With
                                ControlValueSolver = ControlValueSolver * SlurryFlowMultiplier
                            End If
                        ' Pressure-type controls take PumpControlPressure(0) with no slurry
                        ' multiplier.
                        Case 3, 4, 5, 6
                            ControlValueSolver = PumpControlPressure(0)
                    End Select
                End If
            Case 1 'Case "DesignFlow"
                If bITS_PumpFlow = True Then
                    Density = getDensity(0)
                    If Density > 0 And CommonStrings.UnitsExist(DesignFlowHeadUnits) = True Then
                        'Need to factor in density for Constant Flow Operating Conditions
                        PumpFlowSolver = (DesignFlowHead * Units_Mod.Convert_To_CFS(DesignFlowHeadUnits) * Density * NumberParallelPumps)
                        With GlobalDeclarations.JctObj(ParentJctIndex)
                            SlurryFlowMultiplier = Pipe_Mod.GetSlurryFlowMultiplier(ParentJctIndex, .PipeIndex(1), SlurryFlowType, 0)
                        End With
                        PumpFlowSolver = PumpFlowSolver * SlurryFlowMultiplier
                        DesignFlowHead = DesignFlowHead
                    End If
                End If
            Case 2 'Case "DesignMassFlow"
                If bITS_PumpFlow = True Then
                    If CommonStrings.UnitsExist(DesignFlowHeadUnits) = True Then
                        ' The mass design flow is converted to lbm/s and multiplied by the
                        ' parallel count. Density is not involved here.
                        PumpFlowSolver = (DesignFlowHead * Units_Mod.Convert_To_lbm_s(DesignFlowHeadUnits, -1, -1) * NumberParallelPumps)
                        With GlobalDeclarations.JctObj(ParentJctIndex)
                            SlurryFlowMultiplier = Pipe_Mod.GetSlurryFlowMultiplier(ParentJctIndex, .PipeIndex(1), SlurryFlowType, 1)
                        End With
                        PumpFlowSolver = PumpFlowSolver * SlurryFlowMultiplier
                    End If
                End If
            Case 3 'Case "HeadRise"
                If bITS_HeadRise = True Then
                    Density = getDensity(0)
                    If Density > 0 And CommonStrings.UnitsExist(DesignFlowHeadUnits) = True Then
                        ' Head rise scales with the series count, so 50 ft with 2 series pumps
                        ' gives 100. Density is checked but does not enter the formula.
                        HeadRiseSolver = (DesignFlowHead * Units_Mod.Convert_To_Feet(DesignFlowHeadUnits) * NumberSeriesPumps)
                    End If
                End If
            Case 4 'Case "PressureRise"
                If CheckControlValues = True Then
                    If CommonStrings.UnitsExist(DesignFlowHeadUnits) = True Then
                        PressureRiseSolver = (DesignFlowHead * Units_Mod.Convert_To_psid(DesignFlowHeadUnits) * NumberSeriesPumps)
                    End If
                End If
            Case 5, 6
                If CheckControlValues = True Then
                    ' Types 5 and 6 take DesignFlowHead with no unit conversion, scaled only by
                    ' the series count.
                    PressureRiseSolver = (DesignFlowHead * NumberSeriesPumps)
                End If
        End Select

        ' Category 4 forces generator coupling on; nothing here turns it off.
        If PumpCategory = 4 Then PAT_CoupledToGenerator = True

        'initialize the efficiency multiplier to the nominal efficiency
        If CommonStrings.UnitsExist(NominalEfficiencyUnits) = True Then
            ' EfficiencyDecimal is seeded from the nominal value only for thermal type 2. Without
            ' units, the nominal decimal comes from GetSpecialOutputFlags(3, False) instead.
            NominalEfficiencyDecimal = (NominalEfficiency * Units_Mod.Convert_To_Decimal(NominalEfficiencyUnits))
            If ThermalEffType = 2 Then EfficiencyDecimal = NominalEfficiencyDecimal
        Else
            NominalEfficiencyDecimal = GetSpecialOutputFlags(3, False)
        End If
    End Sub

    ''' <summary>
    ''' Orders configs by descending impeller diameter in feet, then stably bubble-sorts them by
    ''' ascending RPM, so configs with equal speed stay in descending diameter order. For example,
    ''' (10 ft, 1800), (12, 3600) and (11, 1800) become (11, 1800), (10, 1800), (12, 3600).
    ''' </summary>
    Public Sub SortConfigsByImpeller()
        Dim i As Integer, ik As Integer, NumberOfRedundantConfigs As Integer
        Dim RPM As Single, ImpellerDia As Single
        Dim SwapFlag As Boolean

        ' In EXE mode, runtime errors are skipped and execution continues at the next statement.
        If GlobalDeclarations.EXE_Mode Then On Error Resume Next

        'Make sure that there is at least more than one config
        If NumConfigs <= 1 Or CurrentConfig = 0 Then Exit Sub

        ' The count is saved because ClearConfigs empties the collection before the re-add loop
        ' runs.
        NumberOfRedundantConfigs = NumConfigs
        'Convert the variables that you want to return to the original value as strings
        RPM = CommonStrings.ToSTR(PumpConfig(CurrentConfig).RPM)
        ImpellerDia = CommonStrings.ToSTR(PumpConfig(CurrentConfig).ImpellerDia)

        ' The arrays are used from index 1 to NumConfigs; index 0 is left unused.
        Dim RPMList(NumConfigs) As Single
        Dim ImpellerDiaList(NumConfigs) As Single
        Dim ImpellerDiaIndex(NumConfigs) As Integer

        'Load the arrays with values from this member
        For i = 1 To NumConfigs
            ImpellerDiaIndex(i) = i
            With PumpConfig(i)
                RPMList(i) = .RPM
                If CommonStrings.UnitsExist(.ImpellerDiaUnits) = True Then
                    ' As a side effect, each config's ImpellerDiaSolver is refreshed: in feet when
                    ' units exist, raw otherwise. Configs lacking units are therefore compared by
                    ' their raw numbers.
                    .ImpellerDiaSolver = (.ImpellerDia * Units_Mod.Convert_To_Feet(.ImpellerDiaUnits))
                Else
                    .ImpellerDiaSolver = .ImpellerDia
                End If
                ImpellerDiaList(i) = .ImpellerDiaSolver
            End With
        Next

        'Sort the list
        Call CommonSort.SortSingleArrayWithIntegerDescending(ImpellerDiaList, ImpellerDiaIndex, NumConfigs)
        ' Passes repeat until one full pass makes no swap. ImpellerDiaList is swapped alongside so
        ' it stays aligned with the index list.
        Do
            SwapFlag = False
            'Sort by speed
            For i = 1 To NumConfigs - 1
                If PumpConfig(ImpellerDiaIndex(i)).RPM > PumpConfig(ImpellerDiaIndex(i + 1)).RPM Then
                    SwapFlag = True
                    Call CommonNumbers.SwapIntegers(ImpellerDiaIndex(i), ImpellerDiaIndex(i + 1))
                    Call CommonNumbers.SwapSingle(ImpellerDiaList(i), ImpellerDiaList(i + 1))
                End If
            Next i
        Loop Until SwapFlag = False

        'Create a temporary array of configs and fill it with the configs
        Dim TempConfig(NumConfigs) As PumpConfig
        ' The configs must be captured in sorted order before ClearConfigs removes them.
        For i = 1 To NumConfigs
            TempConfig(i) = PumpConfig(ImpellerDiaIndex(i))
        Next

        'Remove all configs - NumConfigs = 0
        Call ClearConfigs()

        'Add back the configs from the temporary array
        For i = 1 To NumberOfRedundantConfigs
            ' AddPumpConfig creates the slot, which is then overwritten directly through the
            ' backing array.
            AddPumpConfig()
            mvarPumpConfig(i) = TempConfig(i)
            ' Raw data file references are re-registered for every config naming a file, keyed by
            ' the junction number and the current scenario, but only when that junction number is
            ' positive.
            If CommonStrings.EmptyString(TempConfig(i).RawDataFileName) = False And GlobalDeclarations.JctObj(System.Math.Abs(ParentJctIndex)).Number > 0 Then
                Call ComponentData.RawDataManager.AddRawDataReference(TempConfig(i).RawDataFileName, GlobalDeclarations.JctObj(System.Math.Abs(ParentJctIndex)).Number, ComponentData.ScenarioMgr.CurrentNumber, 1)
            End If
        Next

        'Free memory
        For i = NumConfigs To 1 Step -1
            TempConfig(i) = Nothing
        Next i

        'Set the current config to the config that has the same ImpellerDia and RPM
        For i = 1 To NumConfigs
            With PumpConfig(i)
                If .ImpellerDia = ImpellerDia And .RPM = RPM Then
                    CurrentConfig = i
                    Exit For
                End If
            End With
        Next
    End Sub

    ''' <summary>
    ''' Orders configs by descending RPM only, which is the opposite speed direction from the
    ''' impeller sort, then rebuilds the collection the same way.
    ''' </summary>
    Public Sub SortConfigsBySpeed()
        Dim i As Integer, NumberOfRedundantConfigs As Integer
        Dim RPM As Single
        Dim SortIndex() As Integer
        Dim SpeedValue() As Single

        If GlobalDeclarations.EXE_Mode Then On Error Resume Next

        'Make sure that there is at least more than one config
        If NumConfigs <= 1 Or CurrentConfig = 0 Then Exit Sub

        ' The arrays are used from index 1; SortIndex records each config's original position.
        ReDim SpeedValue(NumConfigs)
        ReDim SortIndex(NumConfigs)
        Dim TempConfig(NumConfigs) As PumpConfig
        NumberOfRedundantConfigs = NumConfigs
        'Convert the variables that you want to return to the original value as strings
        RPM = CommonStrings.ToSTR(PumpConfig(CurrentConfig).RPM)

        'Load the arrays with values from this member
        For i = 1 To NumConfigs
            SortIndex(i) = i
            SpeedValue(i) = PumpConfig(i).RPM
        Next i

        Call CommonSort.SortSingleArrayWithIntegerDescending(SpeedValue, SortIndex, NumConfigs)

        'Sort by speed, fill a temp array with the configs
        For i = 1 To NumConfigs
            TempConfig(i) = PumpConfig(SortIndex(i))
        Next

        'Remove all configs - NumConfigs = 0
        Call ClearConfigs()

        'Add back the configs from the temporary array
        For i = 1 To NumberOfRedundantConfigs
            AddPumpConfig()
            mvarPumpConfig(i) = TempConfig(i)
            If CommonStrings.EmptyString(TempConfig(i).RawDataFileName) = False And GlobalDeclarations.JctObj(System.Math.Abs(ParentJctIndex)).Number > 0 Then
                Call ComponentData.RawDataManager.AddRawDataReference(TempConfig(i).RawDataFileName, GlobalDeclarations.JctObj(System.Math.Abs(ParentJctIndex)).Number, ComponentData.ScenarioMgr.CurrentNumber, 1)
            End If
        Next

        'Set the current config to the config that has the same RPM
        For i = 1 To NumConfigs
            ' If several configs share the saved RPM, the first in the new descending order
            ' becomes current. If none match, the old index stays.
            If PumpConfig(i).RPM = RPM Then
                CurrentConfig = i
                Exit For
            End If
        Next
    End Sub

#End Region

End Class
