Option Strict Off
Option Explicit On
Imports System.Math


Partial Module Optimization_Mod

#Region "Variable declarations"

    'UPGRADE_WARNING: Lower bound of array DesignVariableValue was changed from 1 to 0. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-D904-4435-9796-35692C08E679"'
    'UPGRADE_WARNING: Lower bound of array DesignVariablePointer was changed from 1 to 0. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-D904-4435-9796-35692C08E679"'
    'UPGRADE_WARNING: Lower bound of array LinkedPipePointer was changed from 1 to 0. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-D904-4435-9796-35692C08E679"'
    Private LinkedPipePointer() As Integer
    ''' <summary>
    ''' These are held as Single and in unscaled cost units in optimization mode.
    ''' </summary>
    Private BestFeasibleContinuousObjective As Single
    Private BestFeasibleDiscreteObjective As Single
    ''' <summary>
    ''' Set True by UpdateDesignVariables only on the call that advances CurrentDiscreteDV. It is
    ''' cleared on every other optimization-mode call that has at least one design variable.
    ''' </summary>
    Friend NewDiscreteDV As Boolean
    ''' <summary>
    ''' Reset to zero whenever the discrete best improves.
    ''' </summary>
    Private NumGenSinceImproveGA As Integer
    'UPGRADE_WARNING: Lower bound of array bestGADiscretes was changed from 1 to 0. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-D904-4435-9796-35692C08E679"'
    Private bestGADiscretes() As Double
    'UPGRADE_WARNING: Lower bound of array currentGADiscretes was changed from 1 to 0. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-D904-4435-9796-35692C08E679"'
    Private currentGADiscretes() As Double
    ''' <summary>
    ''' These are divisors for goal-seek design variables, so each entry in use must be nonzero.
    ''' </summary>
    Private DVScaleValue() As Double
#End Region

#Region "UpdateObjectiveFunction"
    ''' <summary>
    ''' Computes the objective for the current model state and updates the best feasible values.
    ''' True recomputes ObjScaleFactor from the current cost and False reuses the existing factor.
    ''' Goal-seek mode also writes its factor into OptimizationData.
    ''' </summary>
    Friend Sub UpdateObjectiveFunction(ByRef SetObjectiveScale As Boolean)
        'Update the value of the objective function, which will be used by the
        'optimizer. The objective function is the sum of the optimization costs,
        'unless one or more constraints have been violated.
        Dim i As Integer
        Dim objectivecost As Double
        Dim nCostType As Integer
        Dim objjCostType() As optobjCostTypeEnum
        Dim violation As Single
        Dim LocalDiscreteDV As Boolean

        If OptimizationUse = OptimizationUseEnum.OptimizationUseOptimize Then
            ' With OptimizeLevel 0 the objective and best values keep what the previous call left.
            If OptimizationData.OptimizeLevel = 0 Then Exit Sub
            ' A failed GA evaluation or solver run gets a sentinel objective of magnitude 1.0E+30
            ' in place of a cost, with its sign following MinMaxFlag. GAFailed is cleared here, so
            ' its sentinel applies to this call only. SolverFailed is left as it is.
            If GAFailed Then
                If OptimizationData.MinMaxFlag = 0 Then
                    objective = 1.0E+30
                Else
                    objective = -1.0E+30
                End If
                GAFailed = False
            Else
                If SolverFailed Then
                    If OptimizationData.MinMaxFlag = 0 Then
                        objective = 1.0E+30
                    Else
                        objective = -1.0E+30
                    End If
                Else
                    nCostType = OptimizationData.NumObjectiveCostTypes
                    ' ReDim gives indices 0 to nCostType. The cost types are placed at 1 to
                    ' nCostType, and index 0 is left unset.
                    ReDim objjCostType(nCostType)
                    For i = 1 To nCostType
                        objjCostType(i) = OptimizationData.ObjectiveCostType(i)
                    Next i
                    CalcAllCosts(nCostType, objjCostType, objectivecost, False, False, False)
                    If SetObjectiveScale Then
                        ' With a target of 100, a cost of 2500 gives a factor of 25 and a scaled
                        ' objective of 100. A cost of 40 keeps the factor at 1 and the scaled
                        ' objective at 40. The division below runs only when the cost exceeds a
                        ' positive target, so the factor is never zero or below 1.
                        If OptimizationData.DOTCtrlData(17).ParamVal <= 0.0# Then 'If the scale target is <= zero, use  1 as the scale factor
                            OptimizationData.ObjScaleFactor = 1.0#
                        ElseIf objectivecost <= OptimizationData.DOTCtrlData(17).ParamVal Then 'Set the scale factor, so that the scaled value is the greater of the target, or the current value
                            OptimizationData.ObjScaleFactor = 1.0#
                        ElseIf OptimizationData.Method = 5 Then
                            'In the standardized form, the objective function scaling is
                            'different and this is unnecessary.
                            OptimizationData.ObjScaleFactor = 1.0#
                        Else
                            OptimizationData.ObjScaleFactor = (objectivecost / OptimizationData.DOTCtrlData(17).ParamVal)
                        End If
                    End If

                    'Scale the objective
                    If OptimizationData.MinMaxFlag = 0 Then 'Minimize
                        objective = objectivecost / OptimizationData.ObjScaleFactor 'Minimize
                    Else
                        ' Maximization negates the cost, so in both modes a smaller objective
                        ' means a better cost.
                        objective = (-objectivecost) / OptimizationData.ObjScaleFactor 'Maximize
                    End If
                    ' In these cases only the continuous best is tracked; otherwise only the
                    ' discrete best is. Both are recorded only from points that violate no
                    ' constraint. The objective set above is the same either way.
                    If ((ContinuousObjective = 0.0# And (OptimizationData.Method <= 3 Or IsGAContinuousTypeMethod())) Or
                      (OptimizationData.OptimizeLevel = 4 And OptimizationData.Method = DOTMethodEnum.DOTGA) Or
                      (OptimizationData.OptimizeLevel = 5 And OptimizationData.Method = DOTMethodEnum.DOTGA And (PenaltyPhase <= 1))) Then
                        'Use the costs as the value of the objective, since constraints will be used to determine feasibility. The discrete costs, used to sort for early termination on the discrete levels, are not meaningful, except perhaps in cases where the discrete costs are based on grid points with fixed prices.
                        'One other adjustment is made to the objective function, depending on the method that is being used. The unconstrained steepest descent (MMFD) method uses derivatives of the objective function and the constraints, in order to find a search direction. If the objective has a derivative with respect to the discrete variables that is
                        'zero, some other stopping criterion (comparing to a tolerance, for example) must be met, in order to stop, and make a new discrete move. However, if the objective has a value of zero, then the optimizer will not require the objective, and will simply use the constraints to find feasibility. The constraints can provide derivative information suitable for managing the discrete moves, and stopping at the best-feasible point. With both the SLP and the MMFD methods (MMFD is the default method for DOT, and IPOPT uses a similar method), the objective is zero when relying on the constraints for information about the search direction.
                        'UPGRADE_WARNING: Couldn't resolve default property of object ConstraintViolated(violation). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        If Not ConstraintViolated(violation, True) Then
                            ' A stored best at or below GetSpecialOutputFlags(3, False) means no
                            ' feasible point has been recorded yet.
                            If BestFeasibleContinuousObjective <= GetSpecialOutputFlags(3, False) Then 'no best value yet
                                ' The best values hold the unscaled, unnegated cost rather than
                                ' the objective, so they can be shown in cost units. They are
                                ' Single, so the Double cost is rounded to about seven significant
                                ' digits when stored.
                                BestFeasibleContinuousObjective = objectivecost
                            Else
                                If OptimizationData.MinMaxFlag = 0 Then 'Minimize
                                    BestFeasibleContinuousObjective = Minimum(objectivecost, BestFeasibleContinuousObjective)
                                Else
                                    BestFeasibleContinuousObjective = Maximum(objectivecost, BestFeasibleContinuousObjective)
                                End If
                            End If
                        End If
                    Else
                        LocalDiscreteDV = False
                        'UPGRADE_WARNING: Couldn't resolve default property of object ConstraintViolated(violation). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        If Not ConstraintViolated(violation, True) Then
                            ' The discrete best is updated only when DesignVariableIsDiscrete(0)
                            ' returns True. The comparisons below are strict, so a tie with the
                            ' stored best neither replaces it nor resets NumGenSinceImproveGA.
                            If DesignVariableIsDiscrete(0) Then
                                If BestFeasibleDiscreteObjective <= GetSpecialOutputFlags(3, False) Then 'no best value yet
                                    BestFeasibleDiscreteObjective = objectivecost
                                    NumGenSinceImproveGA = 0
                                    LocalDiscreteDV = True
                                Else
                                    If OptimizationData.MinMaxFlag = 0 Then 'Minimize
                                        If objectivecost < BestFeasibleDiscreteObjective Then
                                            BestFeasibleDiscreteObjective = objectivecost
                                            NumGenSinceImproveGA = 0 'keep track of number of runs since improvement
                                            LocalDiscreteDV = True
                                        End If
                                    Else
                                        'This is a maximization problem, so >
                                        If objectivecost > BestFeasibleDiscreteObjective Then
                                            BestFeasibleDiscreteObjective = objectivecost
                                            NumGenSinceImproveGA = 0 'keep track of number of runs since improvement
                                            LocalDiscreteDV = True
                                        End If
                                    End If
                                End If
                                ' Copies NumDesignVariables + 1 elements, element 0 included,
                                ' because the arrays are used from index 1. Both arrays must hold
                                ' at least that many elements or Array.Copy throws. The copy
                                ' happens only on an improvement, with a GA-type method and a
                                ' positive CurrentOptimizationStatus.
                                If LocalDiscreteDV And IsGATypeMethod() And CurrentOptimizationStatus > 0 Then _
                                    Array.Copy(currentGADiscretes, bestGADiscretes, NumDesignVariables + 1)
                            End If
                        End If
                    End If
                End If
            End If
        ElseIf OptimizationUse = OptimizationUseEnum.OptimizationUseGSC Then

            ' The objective starts at zero, so a GoalSeekMethod that matches neither case leaves
            ' it at zero.
            objective = 0.0#
            Select Case GoalSeekMethod
                Case GSCMethodEnum.SingleObjectiveConst
                    ' Here the objective is GSCBeta, which UpdateDesignVariables sets from
                    ' DesignVariableValue(1). The design variables must be pushed before this call
                    ' for the value to be current.
                    objectivecost = GSCBeta
                    If SetObjectiveScale Then
                        If GSCData.DOTCtrlData(17).ParamVal <= 0.0# Then 'If the scale target is <= zero, use 1 as the scale factor
                            OptimizationData.ObjScaleFactor = 1.0#
                        Else
                            'Scaling should set the beta scale value to ensure that the
                            'scaled value is the greater of the target, or the current
                            'value. Scaling is not needed if the scaled value is used for
                            'the objective, because the scaling, unlike the actual
                            'objective value, can be zero or negative.
                            OptimizationData.ObjScaleFactor = (objectivecost / GSCData.DOTCtrlData(17).ParamVal)
                            ' Beta can be zero or negative, which would give a zero or negative
                            ' factor, so either is replaced by 1. A beta of -5 with a target of 2
                            ' gives -2.5, which is reset to 1.
                            If OptimizationData.ObjScaleFactor <= 0.0# Then
                                OptimizationData.ObjScaleFactor = 1.0#
                            End If
                        End If
                    End If
                    objective = objectivecost / OptimizationData.ObjScaleFactor
                    ' Both arguments are absolute values, so the sign of beta does not affect the
                    ' stored best. What is stored is the scaled objective, not an unscaled cost as
                    ' in the optimization branch.
                    BestFeasibleContinuousObjective =
                        Minimum(Abs(objective), Abs(BestFeasibleContinuousObjective))

                Case GSCMethodEnum.MultiObjectiveLS
                    For i = 1 To GSCManager.NumGoals
                        With GSCManager.GoalObj(i)
                            If .Apply Then
                                'Least squares objective
                                Select Case NearInteger(GSCData.DOTCtrlData(24).ParamVal, True)
                                    Case 0
                                        'Simple deviation
                                        If Abs(.GoalValueSolver) > 1.0# Then
                                            ' A goal of 200 reached as 210 adds (10/200)^2 =
                                            ' 0.0025. A goal of 0.5 reached as 0.7 adds 0.2^2 =
                                            ' 0.04.
                                            objective = objective + Pow(((.GetCurrentSolverValue(False) - .GoalValueSolver) / .GoalValueSolver), 2)
                                        Else
                                            objective = objective + Pow((.GetCurrentSolverValue(False) - .GoalValueSolver), 2)
                                        End If

                                    Case 1
                                        'Simple deviation
                                        objective = objective + Pow((.GetCurrentSolverValue(False) - .GoalValueSolver), 2)

                                    Case 2
                                        'Simple deviation
                                        If Abs(.GoalValueSolver) > 1.0# Then
                                            ' The same 200/210 deviation with a weighting of 3
                                            ' adds (3*10/200)^2 = 0.0225.
                                            objective = objective + Pow(((.GetCurrentSolverValue(False) - .GoalValueSolver) * .GoalWeighting / .GoalValueSolver), 2)
                                        Else
                                            objective = objective + Pow(((.GetCurrentSolverValue(False) - .GoalValueSolver) * .GoalWeighting), 2)
                                        End If

                                    Case 3
                                        objective = objective + Pow(((.GetCurrentSolverValue(False) - .GoalValueSolver) * .GoalWeighting), 2)
                                End Select
                            End If
                        End With
                    Next i
                    ' The square root of the summed squares. The two terms in the first example
                    ' give sqrt(0.0425), about 0.206.
                    objectivecost = Math.Pow(Abs(objective), 0.5)
                    If SetObjectiveScale Then
                        If GSCData.DOTCtrlData(17).ParamVal <= 0.0# Then 'If the scale target is <= zero, use 1 as the scale factor
                            OptimizationData.ObjScaleFactor = 1.0#
                        Else
                            OptimizationData.ObjScaleFactor = (objectivecost / GSCData.DOTCtrlData(17).ParamVal)
                            ' A zero total deviation gives a zero factor, which is replaced by 1
                            ' so the division below never divides by zero.
                            If OptimizationData.ObjScaleFactor <= 0.0# Then
                                OptimizationData.ObjScaleFactor = 1.0#
                            End If
                        End If
                    End If
                    objective = objectivecost / OptimizationData.ObjScaleFactor
                    ' Unlike the single-objective case, the scaled value is compared without Abs.
                    BestFeasibleContinuousObjective = Minimum(objective, BestFeasibleContinuousObjective)
            End Select
        End If
    End Sub
#End Region
#Region "UpdateDesignVariables"
    ''' <summary>
    ''' Pushes the current design variable values into the model objects. In optimization mode they
    ''' go in unscaled, as pipe or duct dimensions. In goal-seek mode each applied variable is first
    ''' divided by its scale value.
    ''' </summary>
    Friend Sub UpdateDesignVariables()
        Dim LinkPipeIndex As Integer
        Dim i As Integer
        Dim PIndex As Integer
        Dim JIndex As Integer
        Dim ScaledDVValue As Double
        Dim VIndex As Integer

        'Update the values of the optimization variables in the Pipe, Trifurcation,
        'and Pump models.
        If OptimizationUse = OptimizationUseEnum.OptimizationUseOptimize Then
            ' With no design variables, the linked-pipe copy and the NewDiscreteDV reset below are
            ' skipped as well.
            If NumDesignVariables = 0 Then Exit Sub
            For i = 1 To NumDesignVariables
                ' The sign of the pointer selects the duct dimension, so Abs gives the pipe index.
                ' For a non-duct pipe the sign is ignored.
                PIndex = Abs(DesignVariablePointer(i))
                If PipeObj(PIndex).Geometry <> 4 Then
                    'Direct pipe ID variable
                    PipeObj(PIndex).IDFeetSet(DesignVariableValue(i), diaChangeEnum.diaSolver)
                ElseIf PipeObj(PIndex).Geometry = 4 Then
                    'Duct: a positive pointer sets the width, a negative pointer the height
                    If DesignVariablePointer(i) > 0 Then
                        PipeObj(PIndex).DuctWidthFeetSet(DesignVariableValue(i), diaChangeEnum.diaSolver)
                    ElseIf DesignVariablePointer(i) < 0 Then
                        PipeObj(PIndex).DuctHeightFeetSet(DesignVariableValue(i), diaChangeEnum.diaSolver)
                    End If
                End If
            Next i
            'Assign the pipe diameters of the pipes linked to variable pipes.
            For i = 1 To MaxPipeIndex
                'This variable contains the index of the variable pipe linked to pipe Index.
                '0 indicates no linkage, either way.
                LinkPipeIndex = LinkedPipePointer(i)
                ' This runs after every variable pipe is set, so linked pipes copy this call's
                ' values. LinkedPipePointer needs an entry for every index up to MaxPipeIndex. A
                ' linked duct copies both width and height, since either may be the variable.
                If LinkPipeIndex > 0 Then
                    If PipeObj(i).Geometry <> 4 Then
                        PipeObj(i).IDFeetSet(PipeObj(LinkPipeIndex).IDFeet(diaChangeEnum.diaSolver), diaChangeEnum.diaSolver)
                    ElseIf PipeObj(i).Geometry = 4 Then
                        PipeObj(i).DuctWidthFeetSet(PipeObj(LinkPipeIndex).DuctWidthFeet(diaChangeEnum.diaSolver), diaChangeEnum.diaSolver)
                        PipeObj(i).DuctHeightFeetSet(PipeObj(LinkPipeIndex).DuctHeightFeet(diaChangeEnum.diaSolver), diaChangeEnum.diaSolver)
                    End If
                End If
            Next i
            ' CurrentDiscreteDV moves on by at most one step per call. It moves only when the
            ' current variable is no longer reported discrete and a next discrete variable exists.
            ' A CurrentDiscreteDV of zero never advances.
            NewDiscreteDV = False
            If CurrentDiscreteDV > 0 Then
                If Not DesignVariableIsDiscrete(CurrentDiscreteDV) Then
                    If CurrentDiscreteDV + 1 <= NumDiscreteDesignVariables Then
                        NewDiscreteDV = True
                        CurrentDiscreteDV = CurrentDiscreteDV + 1
                    End If
                End If
            End If
        ElseIf OptimizationUse = OptimizationUseEnum.OptimizationUseGSC Then
            If GoalSeekMethod = GSCMethodEnum.SingleObjectiveConst Then GSCBeta = DesignVariableValue(1)
            For VIndex = 1 To GSCManager.NumVariables
                If GSCManager.VariableObj(VIndex).Apply Then
                    i = GSCManager.VariableObj(VIndex).DesignVariableIndex
                    ' An ObjectType above zero is a junction and zero is a pipe. A pipe change
                    ' also marks both of its end junctions dirty. PIndex or JIndex is set only for
                    ' its own kind of object, so the other keeps an earlier variable's value and
                    ' is not used in that case.
                    If GSCManager.VariableObj(VIndex).ObjectType > 0 Then
                        JIndex = GSCManager.VariableObj(VIndex).ObjectIndex
                        JctObj(JIndex).GSCDesignVariableDirty = True
                        JctObj(JIndex).GSCDesignVariableElevation = False
                    Else
                        PIndex = GSCManager.VariableObj(VIndex).ObjectIndex
                        PipeObj(PIndex).GSCDesignVariableDirty = True
                        JctObj(PipeObj(PIndex).JctIndexAtPipeEnd(1)).GSCDesignVariableDirty = True
                        JctObj(PipeObj(PIndex).JctIndexAtPipeEnd(2)).GSCDesignVariableDirty = True
                    End If
                    ' DVScaleValue(i) must be nonzero, because Double division by zero gives
                    ' infinity or NaN rather than an error. A design value of 50 with a scale of
                    ' 10 sets 5.
                    ScaledDVValue = DesignVariableValue(i) / DVScaleValue(i)
                    Select Case GSCManager.VariableObj(VIndex).ObjectType
                        Case 0 'Pipe
                            With PipeObj(PIndex)
                                Select Case GSCManager.VariableObj(VIndex).ParameterType
                                    Case 0 'Design factor
                                        PipeObj(PIndex).DesignFactorSolver = ScaledDVValue
                                    Case 2 'Fluid flow
                                        ' ScalingFactorSolver receives 100 times the value, so
                                        ' 0.85 sets 85.
                                        PipeObj(PIndex).ScalingFactorSolver = ScaledDVValue * 100.0#
                                    Case 1 'Pipe roughness
                                        Select Case .RoughnessType
                                            Case RoughnessType.Darcy, RoughnessType.Hazen, RoughnessType.manning
                                                PipeObj(PIndex).epsSolver = ScaledDVValue
                                            Case RoughnessType.SIE
                                                PipeObj(PIndex).DesignFactorSolver = ScaledDVValue
                                            Case RoughnessType.FriFac
                                                PipeObj(PIndex).DesignFactorSolver = ScaledDVValue
                                            Case RoughnessType.BlasiusCF
                                                'Nothing modeled
                                        End Select

                                    Case 3
                                        'variable insulation thickness
                                        If IsHeatTransferModeled() And (.HeatTransferModel = HT.Convection Or .HeatTransferModel = HT.Convection_HeatFlux Or
                                                                       .HeatTransferModel = HT.Convection_HeatTrace Or .HeatTransferModel = HT.BuriedPipe) Then
                                            ' The thickness changes only for the heat transfer
                                            ' models listed above and only when an insulation
                                            ' layer with positive resistance exists. Otherwise
                                            ' this variable has no effect. The value is multiplied
                                            ' by Convert_From_Feet for the layer's thickness
                                            ' units.
                                            If PipeObj(PIndex).HTResistance(LayerType.insulation_).ThicknessFeet(diaChangeEnum.diaSolver) > 0.0# Then
                                                'Only if modeled
                                                PipeObj(PIndex).HTResistance(LayerType.insulation_).SolverThickness = ScaledDVValue * Convert_From_Feet(PipeObj(PIndex).HTResistance(LayerType.insulation_).SolverThicknessUnits)
                                            End If
                                        End If

                                    Case Else
                                        ' Debug.Assert stops only in debug builds; in release an
                                        ' unknown parameter type is ignored.
                                        Debug.Assert(False)

                                End Select
                            End With
                        Case 1 'Boundary
                            With JctObj(JIndex).JBranch
                                Select Case GSCManager.VariableObj(VIndex).ParameterType
                                    Case 0 'Flow
                                        .BoundaryFlowSolver = ScaledDVValue
                                    Case Else
                                        ' Unhandled parameter types are logged and skipped rather
                                        ' than raised, so the loop continues with the next
                                        ' variable.
                                        WriteLog()
                                End Select
                            End With

                        Case 10 'Check valve
                            With JctObj(JIndex).JCheckValve
                                Select Case GSCManager.VariableObj(VIndex).ParameterType
                                    Case 0 'Loss coefficient
                                        .SetSolverLossValue(ScaledDVValue)
                                    Case 1 'CdA
                                        JctObj(JIndex).CdASolverSet(ScaledDVValue)
                                    Case Else
                                        WriteLog()
                                End Select
                            End With
                        Case 9 'Control valve
                            With JctObj(JIndex).JControlValve
                                Select Case GSCManager.VariableObj(VIndex).ParameterType
                                    Case 0
                                        Select Case .ValveType
                                            Case ValveEnum.FlowControlValve
                                                If .ControlType = FlowControlEnum.FixedFlow Then
                                                    .FlowControlSolver = ScaledDVValue
                                                ElseIf .ControlType = FlowControlEnum.ControlMethod Then
                                                    .FlowControlVolFlowSet(ScaledDVValue, diaChangeEnum.diaSolver)
                                                End If
                                            Case ValveEnum.BackPressure, ValveEnum.PressureRegulator
                                                .PressureControlSolver = ScaledDVValue
                                            Case ValveEnum.PressureRelief
                                                .PressureControlSolver = ScaledDVValue
                                        End Select
                                    Case Else
                                        WriteLog()
                                End Select
                            End With
                        Case 3 'Assigned flow
                            With JctObj(JIndex).JFlowKnown
                                Select Case GSCManager.VariableObj(VIndex).ParameterType
                                    Case 0 'Flow
                                        .FlowSolver = ScaledDVValue
                                    Case 2 'Temperature
                                        .TemperatureSolver = ScaledDVValue
                                    Case Else
                                        WriteLog()
                                End Select
                            End With
                        Case 20 'General component
                            With JctObj(JIndex).JGenComp
                                Select Case GSCManager.VariableObj(VIndex).ParameterType
                                    Case 0 'Loss coefficient
                                        .SetSolverLossValue(ScaledDVValue)
                                    Case 1 'CdA
                                        JctObj(JIndex).CdASolverSet(ScaledDVValue)
                                    Case Else
                                        WriteLog()
                                End Select
                            End With
                        Case 15 'Heat exchanger
                            With JctObj(JIndex).JHeatExch
                                Select Case GSCManager.VariableObj(VIndex).ParameterType
                                    Case 0 'Loss coefficient
                                        .SetSolverLossValue(ScaledDVValue)
                                    Case 1 'Heat rate
                                        .HeatRateSolver = ScaledDVValue
                                        ' The solver field and the working heat exchanger field
                                        ' are set together and kept equal.
                                        .HexHeatRate = .HeatRateSolver
                                    Case 2 'Discharge temperature
                                        .DischargeTemperatureSolver = ScaledDVValue
                                        .DischargeTemperatureR = .DischargeTemperatureSolver
                                    Case 3 'Temperature rise
                                        .TemperatureRiseSolver = ScaledDVValue
                                        .TemperatureRiseR = .TemperatureRiseSolver
                                    Case 4 'Enthalpy rise
                                        .EnthalpyRiseSolver = ScaledDVValue
                                        .EnthalpyRise = .EnthalpyRiseSolver
                                    Case 5 'Area
                                        .SecondAreaSolver = ScaledDVValue
                                        .HexArea = .SecondAreaSolver
                                        ' A thermally linked heat exchanger gets the same area, so
                                        ' both sides of the link stay equal.
                                        If .LinkThermalToHexNumber > 0 Then
                                            JctObj(.LinkThermalToHexIndex).JHeatExch.SecondAreaSolver = ScaledDVValue
                                            JctObj(.LinkThermalToHexIndex).JHeatExch.HexArea = ScaledDVValue
                                        End If
                                    Case 6 'Heat transfer coefficient
                                        .SecondConvCoefficientSolver = ScaledDVValue
                                        .HexU = .SecondConvCoefficientSolver
                                        ' The linked heat exchanger likewise receives the same
                                        ' coefficient.
                                        If .LinkThermalToHexNumber > 0 Then
                                            JctObj(.LinkThermalToHexIndex).JHeatExch.SecondConvCoefficientSolver = ScaledDVValue
                                            JctObj(.LinkThermalToHexIndex).JHeatExch.HexU = ScaledDVValue
                                        End If
                                    Case 7 'Second fluid flow
                                        .SecondFlowRateSolver = ScaledDVValue
                                        ' The capacity rate is the flow times the current
                                        ' SecondSpecificHeatSolver. A flow of 2 with a specific
                                        ' heat of 4.18 gives 8.36.
                                        .HexCSecond = .SecondFlowRateSolver * .SecondSpecificHeatSolver
                                    Case 8 'Second fluid inlet temperature
                                        .SecondInletTempSolver = ScaledDVValue
                                        .HexInletTemp = .SecondInletTempSolver
                                    Case Else
                                        WriteLog()
                                End Select
                            End With
                        Case 12 'Orifice
                            With JctObj(JIndex).JOrifice
                                Select Case GSCManager.VariableObj(VIndex).ParameterType
                                    Case 0 'Area
                                        .FlowAreaSolver = ScaledDVValue
                                    Case 1 'Loss coefficient
                                        .SetSolverLossValue(ScaledDVValue)
                                    Case 3 'Beta ratio
                                        JctObj(JIndex).CdASolverSet(ScaledDVValue)
                                    Case 4 'Orifice diameter
                                        JctObj(JIndex).CdASolverSet(ScaledDVValue)
                                        ' The flow area is also set, as the value divided by the
                                        ' reduced loss value. This happens only for loss types 0
                                        ' and 14 and only when that loss value is positive. A
                                        ' value of 0.6 with a loss value of 0.8 gives 0.75.
                                        If .LossType = 0 OrElse .LossType = 14 Then
                                            If .LossValue(diaChangeEnum.diaSolverReduced) > 0.0# Then
                                                .FlowAreaSolver = ScaledDVValue / .LossValue(diaChangeEnum.diaSolverReduced)
                                            End If
                                        End If
                                    Case Else
                                        WriteLog()
                                End Select
                            End With
                        Case 4 'Assigned pressure
                            With JctObj(JIndex).JPresKnown
                                Select Case GSCManager.VariableObj(VIndex).ParameterType
                                    Case 0 'Pressure
                                        .PressureSolver = ScaledDVValue
                                    Case 2 'Temperature
                                        .TemperatureSolver = ScaledDVValue
                                    Case Else
                                        WriteLog()
                                End Select
                            End With
                        Case 17 'Pump
                            With JctObj(JIndex).JPump
                                Select Case GSCManager.VariableObj(VIndex).ParameterType
                                    Case 0 'Pump speed
                                        .SpeedSolver = ScaledDVValue
                                    Case 1 'Pump fluid flow
                                        If .PumpType = PumpTypeEnum.PumpTypeVolFlow Then
                                            .PumpFlowSolver = ScaledDVValue
                                        ElseIf .PumpType = PumpTypeEnum.PumpTypeCurve Then
                                            .CompressorDesignFlowVolSet(ScaledDVValue, diaChangeEnum.diaSolver)
                                        End If
                                    Case 5 'Pressure change
                                        .PressureRiseSolver = ScaledDVValue
                                    Case 2 'Head change
                                        .HeadRiseSolver = ScaledDVValue
                                    Case 3 'Pump curve
                                        If .ImpellerVariationType = ImpellerType.ImpellerRatio Then
                                            .ImpellerRatioSolver = ScaledDVValue
                                        ElseIf .ImpellerVariationType = ImpellerType.ImpellerSize Then
                                            .ImpellerSizeSolver = ScaledDVValue
                                        End If
                                    Case 4 'Pump control value
                                        Select Case .ControlType
                                            Case ControlTypeEnum.CentrifugalFlowControl
                                                .CompressorControlFlowVolSet(ScaledDVValue)
                                            Case ControlTypeEnum.ControlCurve
                                                .ControlValueSolver = ScaledDVValue
                                            Case ControlTypeEnum.PressureRatio
                                            Case ControlTypeEnum.FlowControlRegulatorOpening
                                                .ControlValueSolver = ScaledDVValue
                                            Case ControlTypeEnum.FlowControlRegulatorNumberOfTurns
                                            Case ControlTypeEnum.CompressorControlSpeed
                                                .ControlValueSolver = ScaledDVValue
                                        End Select
                                    Case Else
                                        WriteLog()
                                End Select
                            End With
                        Case 21 'Relief valve
                            With JctObj(JIndex).JReliefValve
                                Select Case GSCManager.VariableObj(VIndex).ParameterType
                                    Case 0 'Loss coefficient
                                        .SetSolverLossValue(ScaledDVValue)
                                    Case 1 'CdA
                                        JctObj(JIndex).CdASolverSet(ScaledDVValue)
                                    Case Else
                                        WriteLog()
                                End Select
                            End With
                        Case 2 'Tank
                            With JctObj(JIndex).JTank
                                Select Case GSCManager.VariableObj(VIndex).ParameterType
                                    Case 1 'Pressure
                                        .SurfacePressureSolver = ScaledDVValue
                                    Case 2 'Temperature
                                        .TemperatureSolver = ScaledDVValue
                                    Case Else
                                        WriteLog()
                                End Select
                            End With
                        Case 14 'Screen
                            With JctObj(JIndex).JScreen
                                Select Case GSCManager.VariableObj(VIndex).ParameterType
                                    Case 0 'Area
                                        .FlowAreaSolver = ScaledDVValue
                                    Case 1 'Loss coefficient
                                        .SetSolverLossValue(ScaledDVValue)
                                    Case 2 'CdA
                                        JctObj(JIndex).CdASolverSet(ScaledDVValue)
                                    Case Else
                                        WriteLog()
                                End Select
                            End With
                        Case 16 'Spray
                            With JctObj(JIndex).JSpray
                                Select Case GSCManager.VariableObj(VIndex).ParameterType
                                    Case 0 'CdA
                                        .CdASolver = ScaledDVValue
                                    Case 2, 3 'Number of holes, hole diameter
                                        .SpargerHolesSolver = ScaledDVValue
                                    Case 5
                                        JctObj(JIndex).CdASolverSet(ScaledDVValue)
                                    Case Else
                                        WriteLog()
                                End Select
                            End With
                        Case 27 'Three way valve
                            With JctObj(JIndex).JThreeWayValve
                                Select Case GSCManager.VariableObj(VIndex).ParameterType
                                    Case 0 'Loss coefficient
                                        .SetSolverLossValue(ScaledDVValue)
                                    Case Else
                                        WriteLog()
                                End Select
                            End With
                        Case 8 'Valve
                            With JctObj(JIndex).JValve
                                Select Case GSCManager.VariableObj(VIndex).ParameterType
                                    Case 0 'Loss coefficient
                                        .SetSolverLossValue(ScaledDVValue)
                                    Case 2 'CdA
                                        JctObj(JIndex).CdASolverSet(ScaledDVValue)
                                    Case 3 'Open percentage
                                        .OpenPctSolver = ScaledDVValue
                                    Case Else
                                        WriteLog()
                                End Select
                            End With
                        Case 13 'Venturi
                            With JctObj(JIndex).JVenturi
                                Select Case GSCManager.VariableObj(VIndex).ParameterType
                                    Case 0 'Loss coefficient
                                        .SetSolverLossValue(ScaledDVValue)
                                    Case 1 'CdA
                                        JctObj(JIndex).CdASolverSet(ScaledDVValue)
                                    Case Else
                                        WriteLog()
                                End Select
                            End With
                    End Select

                End If
            Next VIndex
        End If
    End Sub

#End Region
    ''' <summary>
    ''' Any ObjType other than 1 selects the discrete best. The stored best is in cost units and is
    ''' multiplied by a unit factor before formatting. An empty string is returned while no feasible
    ''' best exists.
    ''' </summary>
    Friend Function GetBestObjective(Optional ByRef ObjType As Integer = 2) As String
        'Return the best objective value, where the input chooses either the
        'continuous value (1) or the discrete value (2). The default is to use the
        'discrete value. This function returns a value in dollars, if the objective
        'is monetary, or the user units if the objective is engineering cost.
        'If the current objective value is the nonsense number, we just return a
        'blank string.
        Dim TabDigits As Integer
        Dim ValueToCheck As Double
        Dim ScaleFactor As Single

        ' In gscAccessUse mode no unit conversion is applied.
        If FORMMDI.gscAccess = gscAccessEnum.gscAccessUse Then
            ScaleFactor = 1.0!
        Else
            Select Case OptimizationData.ObjectiveCategory
                Case optobjCategoryEnum.optobjCatMonetary
                    ScaleFactor = Convert_From_USDollars(CostSettings.UserCostUnits)
                Case optobjCategoryEnum.optobjCatEngineering
                    ' Engineering costs are converted using the first objective cost type only.
                    ScaleFactor = ConvertEngCostValue(OptimizationData.ObjectiveCostType(1), 1.0!, CostSettings.UserCostUnits)
            End Select
        End If

        If ObjType = 1 Then
            ValueToCheck = BestFeasibleContinuousObjective
        Else
            ValueToCheck = BestFeasibleDiscreteObjective
        End If
        If ValueToCheck <= GetSpecialOutputFlags(3, False) Then Return ""
        ' Only positive values go through Log, which is undefined for zero or negative input.
        ' Those other values are formatted with "Standard", which shows two decimals.
        If ValueToCheck > 0.0# Then
            ValueToCheck = ValueToCheck * ScaleFactor
            ' Since 2.302585 is ln 10, TabDigits is log10 of the value plus 1, rounded by CInt to
            ' the nearest even on .5. 2500 gives 4 and N0 output; 0.05 gives 0 and "0.050";
            ' 0.00005 gives -3 and "Standard".
            TabDigits = CInt(Log(ValueToCheck) / 2.302585 + 1.0#)
            If TabDigits > 3 Then
                Return ValueToCheck.ToString("N0")
            ElseIf TabDigits > 1 Then
                Return ValueToCheck.ToString("N0")
            ElseIf TabDigits < -2 Then
                Return Format(ValueToCheck, "Standard")
            Else
                ' TabDigits is between -2 and 1 here, so the format always has one to four decimal
                ' places. -2 gives "0.0" and 1 gives "0.0000".
                Return Format(ValueToCheck, CStr("0.") & New String("0"c, TabDigits + 3))
            End If
        Else
            ValueToCheck = ValueToCheck * ScaleFactor
            Return Format(ValueToCheck, "Standard")
        End If
    End Function

End Module
