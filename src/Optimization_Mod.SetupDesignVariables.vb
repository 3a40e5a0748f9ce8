' Builds the design-variable arrays for the optimizer, in one of two modes picked by
' OptimizationUse. In sizing mode it walks the pipes in sorted order. Each independent discrete or
' dependent pipe gets one slot for its diameter, or up to two for a rectangular duct's width and
' height. Pointers, starting values and bounds are read from the pipe and its size range, while
' linked pipes are only mapped to their ultimate link pipe. In goal-seek mode it reserves an
' optional Beta slot, then fills one slot per applied unlinked GSC variable from the solver-side
' value of the referenced pipe or junction parameter, clamps bounds and may rescale them. A
' closing pass copies slot numbers onto linked GSC variables; the counters and arrays it fills are
' module-level state.
Option Strict Off
Option Explicit On
Imports System.Math
Partial Module Optimization_Mod

	''' <summary>
	''' Any other OptimizationUse value leaves every array and counter untouched. In sizing mode the
	''' design-variable arrays grow with ReDim Preserve from the current count, starting at zero, so
	''' slot numbers are 1-based. In goal-seek mode they are sized once up front.
	''' </summary>
	Private Sub SetupDesignVariables()
		
		' Declared with two entries, but the pipe loop reads entries 1 to MaxPipeIndex, so the
		' sort call must leave it holding at least that many pipe indexes.
		Dim SortedPipePointer(1) As Integer
		Dim SortedPumpPointer As Integer
		Dim RangeNum As Integer
		Dim i As Integer
		Dim j As Integer
		Dim k As Integer
		Dim PipeIndex As Integer
		Dim VariableAdded As Boolean
		Dim AutoSizeFlag As Boolean
		
		' Sizing mode: slots are handed out in the order produced by the sort, so that order
		' decides which slot number each pipe receives.
		If OptimizationUse = OptimizationUseEnum.OptimizationUseOptimize Then
			'set up design variable array
			
			Call CommonSort.SortedObjects(ComponentData.objtypesEnum.objtypePipe, CommonSort.sortsetEnum.sortsetAll, SortedPumpPointer, SortedPipePointer, 0)
			
			' A plain ReDim zeroes every entry, so pipes skipped by the loop, and pipes that own
			' their own slot, read back as 0 here.
			ReDim LinkedPipePointer(GlobalDeclarations.MaxPipeIndex)
			NumDesignVariables = 0
			NumDiscreteDesignVariables = 0
			' Worked order: a round pipe with a continuous range, then a rectangular pipe whose
			' range has several discrete widths and heights, yields slot 1 = pipe index, slot 2 =
			' rectangular pipe index (width), slot 3 = its negated index (height), with
			' NumDiscreteDesignVariables = 2.
			For i = 1 To GlobalDeclarations.MaxPipeIndex
				PipeIndex = SortedPipePointer(i)
				' Only discrete or dependent pipes take part. DesignVariableNum is reset first so
				' a pipe that ends up linked reports no slot of its own.
				If PipeObj(PipeIndex).IsPipeDiscreteOrDependent Then
					PipeObj(PipeIndex).DesignVariableNum = 0
					' A LinkData of zero or less marks an independent pipe that gets its own slot
					' or slots. Any positive value sends the pipe to the Else branch, where it is
					' mapped to the pipe it ultimately follows.
					If PipeObj(PipeIndex).LinkData <= 0 Then
						' Rectangular ducts are sized through width and height separately. Every
						' other geometry is sized through a single diameter slot.
						AutoSizeFlag = (PipeObj(PipeIndex).Geometry = MatLibArrow11.MatLib.PipeGeom.Rectangular)
						LinkedPipePointer(PipeIndex) = 0
						' A non-rectangular pipe always adds exactly one slot.
						If AutoSizeFlag = False Then
							NumDesignVariables = NumDesignVariables + 1
						Else
							RangeNum = GetPipeSizeRangeNumber(PipeObj(PipeIndex).PipeSizeRangeName)
							PipeObj(PipeIndex).RectWidthOptimized = False
							PipeObj(PipeIndex).RectHeightOptimized = False
							' A dimension becomes a variable only when its range offers more than
							' one choice. A single choice is written straight into the solver
							' geometry, so the optimizer never sees it. With one width and one
							' height, the duct adds no slot at all.
							If PipeSizeRange(RangeNum).NumDiscreteWidths > 1 Then
								PipeObj(PipeIndex).RectWidthOptimized = True
								NumDesignVariables = NumDesignVariables + 1
							Else 
								' Fixes the width to the only listed width, at the solver level of
								' the pipe's values, since there is nothing to choose between.
								PipeObj(PipeIndex).DuctWidthFeetSet(PipeSizeRange(RangeNum).DiscreteWidthList(1).TrueDuctWidth, GlobalDeclarations.diaChangeEnum.diaSolver)
							End If
							If PipeSizeRange(RangeNum).NumDiscreteHeights > 1 Then
								PipeObj(PipeIndex).RectHeightOptimized = True
								NumDesignVariables = NumDesignVariables + 1
							Else 
								PipeObj(PipeIndex).DuctHeightFeetSet(PipeSizeRange(RangeNum).DiscreteHeightList(1).TrueDuctHeight, GlobalDeclarations.diaChangeEnum.diaSolver)
							End If
						End If

						' The count has already been raised for this pipe, so growing to
						' NumDesignVariables makes room for the one or two new slots. Existing
						' entries are kept.
						ReDim Preserve DesignVariablePointer(NumDesignVariables)
						If AutoSizeFlag = False Then
							' Sign convention for DesignVariablePointer: a positive pipe index
							' means the slot holds a diameter or a duct width, and a negative
							' index means a duct height.
							DesignVariablePointer(NumDesignVariables) = PipeIndex
						Else
							' When both dimensions vary, the count went up twice. The width
							' therefore takes the earlier slot (count - 1) and the height takes
							' the last slot.
							If PipeObj(PipeIndex).RectWidthOptimized And PipeObj(PipeIndex).RectHeightOptimized Then
								DesignVariablePointer((NumDesignVariables - 1)) = PipeIndex
								DesignVariablePointer(NumDesignVariables) = -PipeIndex
							Else
								If PipeObj(PipeIndex).RectWidthOptimized Then
									DesignVariablePointer(NumDesignVariables) = PipeIndex
								ElseIf PipeObj(PipeIndex).RectHeightOptimized Then
									DesignVariablePointer(NumDesignVariables) = -PipeIndex
								End If
							End If
						End If

						' These three arrays always grow in step with DesignVariablePointer, so
						' one slot number indexes the pointer, the start value and both bounds
						' together.
						ReDim Preserve DesignVariableValue(NumDesignVariables)
						ReDim Preserve DesignVariableLowerBound(NumDesignVariables)
						ReDim Preserve DesignVariableUpperBound(NumDesignVariables)
						' Starting value is the current solver-level inside diameter. The bounds
						' are the first and the last entry of the range's discrete size list,
						' which assumes the list runs from smallest to largest.
						If AutoSizeFlag = False Then
							DesignVariableValue(NumDesignVariables) = PipeObj(PipeIndex).IDFeet(GlobalDeclarations.diaChangeEnum.diaSolver)
							RangeNum = GetPipeSizeRangeNumber(PipeObj(PipeIndex).PipeSizeRangeName)
							' A DiameterVariation of 1 treats the diameter as continuous between
							' the bounds. Any other value uses the same bounds but counts the slot
							' in NumDiscreteDesignVariables.
							If PipeSizeRange(RangeNum).DiameterVariation = 1 Then
								DesignVariableLowerBound(NumDesignVariables) = PipeSizeRange(RangeNum).DiscreteSizeList(1).TrueDiameter
								DesignVariableUpperBound(NumDesignVariables) = PipeSizeRange(RangeNum).DiscreteSizeList(PipeSizeRange(RangeNum).NumDiscreteSizes).TrueDiameter
							Else
								NumDiscreteDesignVariables = NumDiscreteDesignVariables + 1
								DesignVariableLowerBound(NumDesignVariables) = PipeSizeRange(RangeNum).DiscreteSizeList(1).TrueDiameter
								DesignVariableUpperBound(NumDesignVariables) = PipeSizeRange(RangeNum).DiscreteSizeList(PipeSizeRange(RangeNum).NumDiscreteSizes).TrueDiameter
							End If
							' Lets the pipe find its own slot again without searching
							' DesignVariablePointer.
							PipeObj(PipeIndex).DesignVariableNum = NumDesignVariables
						Else
							' Both dimensions vary: width goes in slot count - 1 and height in
							' slot count. Each slot starts from the current solver-level duct size
							' and is bounded by the first and last entries of the range's discrete
							' size list.
							If PipeObj(PipeIndex).RectWidthOptimized And PipeObj(PipeIndex).RectHeightOptimized Then
								DesignVariableValue(NumDesignVariables - 1) = PipeObj(PipeIndex).DuctWidthFeet(GlobalDeclarations.diaChangeEnum.diaSolver)
								DesignVariableValue(NumDesignVariables) = PipeObj(PipeIndex).DuctHeightFeet(GlobalDeclarations.diaChangeEnum.diaSolver)
								RangeNum = GetPipeSizeRangeNumber(PipeObj(PipeIndex).PipeSizeRangeName)
								If PipeSizeRange(RangeNum).DiameterVariation = 1 Then
									DesignVariableLowerBound(NumDesignVariables - 1) = PipeSizeRange(RangeNum).DiscreteSizeList(1).TrueDuctWidth
									DesignVariableUpperBound(NumDesignVariables - 1) = PipeSizeRange(RangeNum).DiscreteSizeList(PipeSizeRange(RangeNum).NumDiscreteSizes).TrueDuctWidth
									DesignVariableLowerBound(NumDesignVariables) = PipeSizeRange(RangeNum).DiscreteSizeList(1).TrueDuctHeight
									DesignVariableUpperBound(NumDesignVariables) = PipeSizeRange(RangeNum).DiscreteSizeList(PipeSizeRange(RangeNum).NumDiscreteSizes).TrueDuctHeight
								Else
									' Two discrete slots were added for this duct, so the discrete
									' count rises by 2, not 1.
									NumDiscreteDesignVariables = NumDiscreteDesignVariables + 2
									DesignVariableLowerBound(NumDesignVariables - 1) = PipeSizeRange(RangeNum).DiscreteSizeList(1).TrueDuctWidth
									DesignVariableUpperBound(NumDesignVariables - 1) = PipeSizeRange(RangeNum).DiscreteSizeList(PipeSizeRange(RangeNum).NumDiscreteSizes).TrueDuctWidth
									DesignVariableLowerBound(NumDesignVariables) = PipeSizeRange(RangeNum).DiscreteSizeList(1).TrueDuctHeight
									DesignVariableUpperBound(NumDesignVariables) = PipeSizeRange(RangeNum).DiscreteSizeList(PipeSizeRange(RangeNum).NumDiscreteSizes).TrueDuctHeight
								End If
								' DesignVariableNum carries the width slot and DesignVariableNum2
								' the height slot. A zero in either means that dimension is fixed.
								PipeObj(PipeIndex).DesignVariableNum = NumDesignVariables - 1
								PipeObj(PipeIndex).DesignVariableNum2 = NumDesignVariables
							ElseIf PipeObj(PipeIndex).RectWidthOptimized Then
								DesignVariableValue(NumDesignVariables) = PipeObj(PipeIndex).DuctWidthFeet(GlobalDeclarations.diaChangeEnum.diaSolver)
								RangeNum = GetPipeSizeRangeNumber(PipeObj(PipeIndex).PipeSizeRangeName)
								If PipeSizeRange(RangeNum).DiameterVariation = 1 Then
									DesignVariableLowerBound(NumDesignVariables) = PipeSizeRange(RangeNum).DiscreteSizeList(1).TrueDuctWidth
									DesignVariableUpperBound(NumDesignVariables) = PipeSizeRange(RangeNum).DiscreteSizeList(PipeSizeRange(RangeNum).NumDiscreteSizes).TrueDuctWidth
								Else
									NumDiscreteDesignVariables = NumDiscreteDesignVariables + 1
									DesignVariableLowerBound(NumDesignVariables) = PipeSizeRange(RangeNum).DiscreteSizeList(1).TrueDuctWidth
									DesignVariableUpperBound(NumDesignVariables) = PipeSizeRange(RangeNum).DiscreteSizeList(PipeSizeRange(RangeNum).NumDiscreteSizes).TrueDuctWidth
								End If
								PipeObj(PipeIndex).DesignVariableNum = NumDesignVariables
								PipeObj(PipeIndex).DesignVariableNum2 = 0
							ElseIf PipeObj(PipeIndex).RectHeightOptimized Then
								' Height only: the slot goes in DesignVariableNum2 and
								' DesignVariableNum is set to 0. Code reading a duct must
								' therefore check both fields, not just the first.
								DesignVariableValue(NumDesignVariables) = PipeObj(PipeIndex).DuctHeightFeet(GlobalDeclarations.diaChangeEnum.diaSolver)
								RangeNum = GetPipeSizeRangeNumber(PipeObj(PipeIndex).PipeSizeRangeName)
								If PipeSizeRange(RangeNum).DiameterVariation = 1 Then
									DesignVariableLowerBound(NumDesignVariables) = PipeSizeRange(RangeNum).DiscreteSizeList(1).TrueDuctHeight
									DesignVariableUpperBound(NumDesignVariables) = PipeSizeRange(RangeNum).DiscreteSizeList(PipeSizeRange(RangeNum).NumDiscreteSizes).TrueDuctHeight
								Else
									NumDiscreteDesignVariables = NumDiscreteDesignVariables + 1
									DesignVariableLowerBound(NumDesignVariables) = PipeSizeRange(RangeNum).DiscreteSizeList(1).TrueDuctHeight
									DesignVariableUpperBound(NumDesignVariables) = PipeSizeRange(RangeNum).DiscreteSizeList(PipeSizeRange(RangeNum).NumDiscreteSizes).TrueDuctHeight
								End If
								PipeObj(PipeIndex).DesignVariableNum = 0
								PipeObj(PipeIndex).DesignVariableNum2 = NumDesignVariables
							End If
						End If
					Else
						' A linked pipe gets no slot. It records the index of the pipe at the end
						' of its link chain, so its size can follow that pipe's design variable.
						LinkedPipePointer(PipeIndex) = PipeObj(PipeIndex).GetUltimateLinkPipeIndex(False)
					End If
				End If
			Next i
			
		ElseIf OptimizationUse = OptimizationUseEnum.OptimizationUseGSC Then 
			
			' Counts the applied unique GSC variables to size the arrays. The loop below fills
			' exactly that many slots from applied variables whose LinkTag is zero, plus the Beta
			' slot.
			NumDesignVariables = GSCManager.NumAppliedUniqueVariables(False)

			' Goal-seek method 1 needs one extra slot for Beta. It is counted here so that a run
			' with no GSC variables still keeps one slot.
			If GoalSeekMethod = 1 Then NumDesignVariables = NumDesignVariables + 1  'need one for Beta
			' Nothing is resized when the count is zero, so the design-variable arrays keep
			' whatever sizes they already had.
			If NumDesignVariables = 0 Then Exit Sub 'nothing being varied
			
			'dynamically size arrays
			ReDim Preserve DesignVariableValue(NumDesignVariables)
			ReDim Preserve DesignVariableLowerBound(NumDesignVariables)
			ReDim Preserve DesignVariableUpperBound(NumDesignVariables)

			' A plain ReDim zeroes every scale factor. Each slot filled below writes its own
			' factor, and the Beta slot keeps 0 because it skips the scaling step.
			ReDim DVScaleValue(NumDesignVariables)
			
			' The counter is reused as a running slot index. When filling ends, it again equals
			' the total counted above.
			NumDesignVariables = 0
			If GoalSeekMethod = 1 Then
				NumDesignVariables = NumDesignVariables + 1
				' Beta always occupies slot 1 when present. It starts from the stored GSCBeta and
				' is effectively unbounded (±1e30).
				DesignVariableValue(NumDesignVariables) = GSCBeta
				DesignVariableLowerBound(NumDesignVariables) = -1.0E+30
				DesignVariableUpperBound(NumDesignVariables) = 1.0E+30
			End If
			'gsc variables
			For i = 1 To GSCManager.NumVariables
				' Only applied variables with no link tag get a slot of their own. Linked ones are
				' resolved in the final loop by copying another variable's slot number.
				If GSCManager.VariableObj(i).Apply And (GSCManager.VariableObj(i).LinkTag = 0) Then
					NumDesignVariables = NumDesignVariables + 1
					' Stored on the GSC variable so it, and any variables linked to it, can find
					' its slot later.
					GSCManager.VariableObj(i).DesignVariableIndex = NumDesignVariables
					DesignVariableLowerBound(NumDesignVariables) = -1.0E+30
					DesignVariableUpperBound(NumDesignVariables) = 1.0E+30
					' A positive object type keeps the object index in j, which the junction
					' branches read. Otherwise it goes to k, which the pipe branch reads. The
					' other variable keeps its value from an earlier pass.
					If GSCManager.VariableObj(i).ObjectType > 0 Then
						j = GSCManager.VariableObj(i).ObjectIndex
					Else
						k = GSCManager.VariableObj(i).ObjectIndex
					End If
					With GSCManager.VariableObj(i)
						' A user bound replaces the ±1e30 default only when it is above the value
						' GetSpecialOutputFlags(0, False) returns, which serves as the "not
						' specified" marker here and again when the bounds are scaled.
						If .BoundLowerSolver > GetSpecialOutputFlags(0, False) Then DesignVariableLowerBound(NumDesignVariables) = .BoundLowerSolver
						If .BoundUpperSolver > GetSpecialOutputFlags(0, False) Then DesignVariableUpperBound(NumDesignVariables) = .BoundUpperSolver
					End With
					' A single Select covers the pipe object type, the generic junction branch and
					' each junction type. ParameterType then picks which property of that object
					' the slot varies.
					Select Case GSCManager.VariableObj(i).ObjectType
						Case ComponentData.objtypesEnum.objtypePipe
							With PipeObj(k)
								Select Case GSCManager.VariableObj(i).ParameterType
									Case 0
										' The input-level design factor is first copied to the
										' solver level, so the optimizer starts from the entered
										' value rather than a previous solver result.
										.DesignFactorSolver = .DesignFactor(GlobalDeclarations.diaChangeEnum.diaInput)
										DesignVariableValue(NumDesignVariables) = .DesignFactorSolver
									Case 2
										.ScalingFactorSolver = .ScalingFactor(GlobalDeclarations.diaChangeEnum.diaInput)
										' A zero scaling factor has no useful starting point.
										' Bounds outside 0..1 are pulled to 0 and 1, and the start
										' is set midway in percent. Example: default ±1e30 bounds
										' become 0 and 1, giving a solver factor of 100*(0+1)/2 =
										' 50.
										If .ScalingFactorSolver = 0 Then   'set upper and lower variable bounds to entire range
											If DesignVariableLowerBound(NumDesignVariables) < 0 Or DesignVariableLowerBound(NumDesignVariables) > 1 Then DesignVariableLowerBound(NumDesignVariables) = 0
											If DesignVariableUpperBound(NumDesignVariables) < 0 Or DesignVariableUpperBound(NumDesignVariables) > 1 Then DesignVariableUpperBound(NumDesignVariables) = 1
											.ScalingFactorSolver = 100 * (DesignVariableLowerBound(NumDesignVariables) + DesignVariableUpperBound(NumDesignVariables)) / 2
										End If
										' Stored as a percentage but optimized as a fraction, so
										' 50 becomes a design value of 0.5.
										DesignVariableValue(NumDesignVariables) = .ScalingFactorSolver / 100
									Case 1
										' Darcy, Hazen and Manning roughness vary the roughness
										' value itself. Schedule-pipe and rectangular-coefficient
										' types vary the design factor. RectOrig writes no
										' starting value.
										Select Case .RoughnessType
											Case MatLibArrow11.MatLib.RoughnessType.Darcy, MatLibArrow11.MatLib.RoughnessType.Hazen, MatLibArrow11.MatLib.RoughnessType.Manning
												.epsSolver = .eps(GlobalDeclarations.diaChangeEnum.diaInput)
												DesignVariableValue(NumDesignVariables) = .epsSolver
											Case MatLibArrow11.MatLib.RoughnessType.SchPipe
												.DesignFactorSolver = .DesignFactor(GlobalDeclarations.diaChangeEnum.diaInput)
												DesignVariableValue(NumDesignVariables) = .DesignFactorSolver
											Case MatLibArrow11.MatLib.RoughnessType.RectCoeff
												.DesignFactorSolver = .DesignFactor(GlobalDeclarations.diaChangeEnum.diaInput)
												DesignVariableValue(NumDesignVariables) = .DesignFactorSolver
											Case MatLibArrow11.MatLib.RoughnessType.RectOrig
										End Select
									Case 3
										' Insulation thickness, taken from HTResistance(3), is
										' used only when heat transfer is modeled and the pipe
										' uses one of the listed convection or buried-pipe models.
										' Otherwise no starting value is written.
										If IsHeatTransferModeled() = True And (.HeatTransferModel = GlobalDeclarations.HT.Convection Or .HeatTransferModel = GlobalDeclarations.HT.Convection_HeatFlux Or .HeatTransferModel = GlobalDeclarations.HT.Convection_HeatTrace Or .HeatTransferModel = GlobalDeclarations.HT.BuriedPipe) Then
											' The thickness must already be positive and
											' ResistanceGeometry must be 0 before it is taken as
											' the start. A zero thickness is left as it is.
											If .HTResistance(3).ThicknessFeet(GlobalDeclarations.diaChangeEnum.diaSolver) > 0 And .ResistanceGeometry = 0 Then 'can't vary it if it is zero
												DesignVariableValue(NumDesignVariables) = .HTResistance(3).ThicknessFeet(GlobalDeclarations.diaChangeEnum.diaSolver)
											End If
										End If
									Case Else
										Debug.Assert(False)
										'other aspects of pipe that can be varied
								End Select
							End With
						' The generic junction branch offers one parameter, its boundary flow.
						' Unknown parameter types here, as in every junction case below, only call
						' WriteLog and leave the slot's value unwritten.
						Case ComponentData.objtypesEnum.objtypeJct
							With GlobalDeclarations.JctObj(j).JBranch
								Select Case GSCManager.VariableObj(i).ParameterType
									Case 0
										DesignVariableValue(NumDesignVariables) = .BoundaryFlowSolver
									Case Else
										'other aspects of branch that can be varied
										WriteLog()
								End Select
							End With
						' For losses, CdA, pressures, temperatures, areas and similar nonnegative
						' quantities, a negative lower bound (including the -1e30 default) is
						' raised to 0. An upper bound is left as given.
						Case JunctionTypeEnum.CHECK_VALVE
							With JctObj(j).JCheckValve
								Select Case GSCManager.VariableObj(i).ParameterType
									Case 0
										DesignVariableValue(NumDesignVariables) = .LossValue(GlobalDeclarations.diaChangeEnum.diaSolver)
										If DesignVariableLowerBound(NumDesignVariables) < 0 Then DesignVariableLowerBound(NumDesignVariables) = 0
									Case 1
										DesignVariableValue(NumDesignVariables) = JctObj(j).CdASolver(False)
										If DesignVariableLowerBound(NumDesignVariables) < 0 Then DesignVariableLowerBound(NumDesignVariables) = 0
									Case Else
										'other aspects of check valve that can be varied
										WriteLog()
								End Select
							End With
						Case JunctionTypeEnum.CONTROL_VALVE
							With JctObj(j).JControlValve
								Select Case GSCManager.VariableObj(i).ParameterType
									Case 0
										' Which property is varied depends on the valve: a
										' flow-control FCV varies its flow setpoint, any other FCV
										' its K value, and any other valve type its pressure
										' setpoint.
										If .ValveType = GlobalDeclarations.ControlValveType.FCV Then
											If .ControlType = GlobalDeclarations.ControlValveControlType.FlowControl Then
												DesignVariableValue(NumDesignVariables) = .FlowControlSolver
											Else
												DesignVariableValue(NumDesignVariables) = .KLValue(GlobalDeclarations.diaChangeEnum.diaSolver)
											End If
										Else
											DesignVariableValue(NumDesignVariables) = .PressureControlSolver
										End If
									Case Else
										'other aspects of control valve that can be varied
										WriteLog()
								End Select
							End With
						Case JunctionTypeEnum.FLOW_KNOWN
							With JctObj(j).JFlowKnown
								Select Case GSCManager.VariableObj(i).ParameterType
									Case 0
										DesignVariableValue(NumDesignVariables) = .FlowSolver
									Case 1
										' Elevation parameters read JctElevation(1) and get no
										' lower-bound clamp, since elevations may be negative.
										DesignVariableValue(NumDesignVariables) = JctObj(j).JctElevation(1)
									Case 2
										DesignVariableValue(NumDesignVariables) = .TemperatureSolver
									Case Else
										'other aspects of flow known that can be varied
										WriteLog()
								End Select
							End With
						Case JunctionTypeEnum.GENCOMP
							With JctObj(j).JGenComp
								Select Case GSCManager.VariableObj(i).ParameterType
									Case 0
										DesignVariableValue(NumDesignVariables) = .LossValue(GlobalDeclarations.diaChangeEnum.diaSolver)
										If DesignVariableLowerBound(NumDesignVariables) < 0 Then DesignVariableLowerBound(NumDesignVariables) = 0
									Case 1
										DesignVariableValue(NumDesignVariables) = JctObj(j).CdASolver(False)
										If DesignVariableLowerBound(NumDesignVariables) < 0 Then DesignVariableLowerBound(NumDesignVariables) = 0
									Case Else
										'other aspects of gen comp  that can be varied
										WriteLog()
								End Select
							End With
						' Heat exchangers expose nine parameters (0 to 8). The heat rate and the
						' temperature or enthalpy rise may be negative and are not clamped. The
						' loss, discharge temperature and second-side quantities are clamped to be
						' nonnegative.
						Case JunctionTypeEnum.HEAT_EXCH
							With JctObj(j).JHeatExch
								Select Case GSCManager.VariableObj(i).ParameterType
									Case 0
										DesignVariableValue(NumDesignVariables) = .LossValue(GlobalDeclarations.diaChangeEnum.diaSolver)
										If DesignVariableLowerBound(NumDesignVariables) < 0 Then DesignVariableLowerBound(NumDesignVariables) = 0
									Case 1
										DesignVariableValue(NumDesignVariables) = .HeatRateSolver
									Case 2
										DesignVariableValue(NumDesignVariables) = .DischargeTemperatureSolver
										If DesignVariableLowerBound(NumDesignVariables) < 0 Then DesignVariableLowerBound(NumDesignVariables) = 0
									Case 3
										DesignVariableValue(NumDesignVariables) = .TemperatureRiseSolver
									Case 4
										DesignVariableValue(NumDesignVariables) = .EnthalpyRiseSolver
									Case 5
										DesignVariableValue(NumDesignVariables) = .SecondAreaSolver
										If DesignVariableLowerBound(NumDesignVariables) < 0 Then DesignVariableLowerBound(NumDesignVariables) = 0
									Case 6
										DesignVariableValue(NumDesignVariables) = .SecondConvCoefficientSolver
										If DesignVariableLowerBound(NumDesignVariables) < 0 Then DesignVariableLowerBound(NumDesignVariables) = 0
									Case 7
										DesignVariableValue(NumDesignVariables) = .SecondFlowRateSolver
										If DesignVariableLowerBound(NumDesignVariables) < 0 Then DesignVariableLowerBound(NumDesignVariables) = 0
									Case 8
										DesignVariableValue(NumDesignVariables) = .SecondInletTempSolver
										If DesignVariableLowerBound(NumDesignVariables) < 0 Then DesignVariableLowerBound(NumDesignVariables) = 0
									Case Else
										'other aspects of heat exchanger that can be varied
										WriteLog()
								End Select
							End With
						Case JunctionTypeEnum.ORIFICE
							With JctObj(j).JOrifice
								Select Case GSCManager.VariableObj(i).ParameterType
									Case 0
										DesignVariableValue(NumDesignVariables) = .FlowAreaSolver
										' When the orifice is specified by diameter, the user
										' bounds are diameters. They are turned into areas as
										' π/4·d², so a diameter bound of 2 becomes an area of
										' about 3.1416, matching the area-valued start.
										If .FlowAreaType = GlobalDeclarations.FlowAreaTypeEnum.Diameter Then
											If GSCManager.VariableObj(i).BoundLower > GetSpecialOutputFlags(0, False) Then DesignVariableLowerBound(NumDesignVariables) = 0.785398175 * (DesignVariableLowerBound(NumDesignVariables) ^ 2)
											If GSCManager.VariableObj(i).BoundUpper > GetSpecialOutputFlags(0, False) Then DesignVariableUpperBound(NumDesignVariables) = 0.785398175 * (DesignVariableUpperBound(NumDesignVariables) ^ 2)
										End If
										' The lower bound is raised to a tiny positive value
										' rather than 0, which keeps the orifice area strictly
										' above zero.
										If DesignVariableLowerBound(NumDesignVariables) < 0 Then DesignVariableLowerBound(NumDesignVariables) = 1.0E-10
									Case 1
										DesignVariableValue(NumDesignVariables) = .LossValue(GlobalDeclarations.diaChangeEnum.diaSolver)
										If DesignVariableLowerBound(NumDesignVariables) < 0 Then DesignVariableLowerBound(NumDesignVariables) = 0
									Case 2
										DesignVariableValue(NumDesignVariables) = JctObj(j).JctElevation(1)
									Case 3
										DesignVariableValue(NumDesignVariables) = JctObj(j).CdASolver(False)
										If DesignVariableLowerBound(NumDesignVariables) < 0 Then DesignVariableLowerBound(NumDesignVariables) = 0
									Case 4
										DesignVariableValue(NumDesignVariables) = JctObj(j).CdASolver(False)
										' Varying CdA also resets the flow area to CdA divided by
										' the reduced solver loss value, so the area and the loss
										' value stay consistent with the new CdA.
										.FlowAreaSolver = JctObj(j).CdASolver(False) / .LossValue(GlobalDeclarations.diaChangeEnum.diaSolverReduced)
										If DesignVariableLowerBound(NumDesignVariables) < 0 Then DesignVariableLowerBound(NumDesignVariables) = 0
									Case Else
										'other aspects of orifice that can be varied
										WriteLog()
								End Select
							End With
						Case JunctionTypeEnum.PRESSURE_KNOWN
							With JctObj(j).JPresKnown
								Select Case GSCManager.VariableObj(i).ParameterType
									Case 0
										DesignVariableValue(NumDesignVariables) = .PressureSolver
										If DesignVariableLowerBound(NumDesignVariables) < 0 Then DesignVariableLowerBound(NumDesignVariables) = 0
									Case 1
										DesignVariableValue(NumDesignVariables) = JctObj(j).JctElevation(1)
									Case 2
										DesignVariableValue(NumDesignVariables) = .TemperatureSolver
										If DesignVariableLowerBound(NumDesignVariables) < 0 Then DesignVariableLowerBound(NumDesignVariables) = 0
									Case Else
										'other aspects of present known that can be varied
										WriteLog()
								End Select
							End With
						Case JunctionTypeEnum.PUMP
							With JctObj(j).JPump
								Select Case GSCManager.VariableObj(i).ParameterType
									Case 0
										DesignVariableValue(NumDesignVariables) = .SpeedSolver
										If DesignVariableLowerBound(NumDesignVariables) < 0 Then DesignVariableLowerBound(NumDesignVariables) = 0
									Case 1
										' Flow can only be varied for volumetric-flow and curve
										' pumps. Any other pump type leaves the slot's value
										' unwritten.
										If .PumpType = GlobalDeclarations.PumpTypeEnum.PumpTypeVolFlow Then
											DesignVariableValue(NumDesignVariables) = .PumpFlowSolver
										ElseIf .PumpType = GlobalDeclarations.PumpTypeEnum.PumpTypeCurve Then 
											'set here, but used in JctCompressorSolve_Sub
											.DesignFlowHead = .DesignFlowHead 'gets calculated if not entered
											DesignVariableValue(NumDesignVariables) = .CompressorDesignFlowVol(GlobalDeclarations.diaChangeEnum.diaSolver)
										End If
									Case 5
										DesignVariableValue(NumDesignVariables) = .PressureRiseSolver
									Case 2
										DesignVariableValue(NumDesignVariables) = .HeadRiseSolver
									Case 3
										If .ImpellerVariationType = GlobalDeclarations.PumpImpellerVariation.Ratio Then
											DesignVariableValue(NumDesignVariables) = .ImpellerRatioSolver
										ElseIf .ImpellerVariationType = GlobalDeclarations.PumpImpellerVariation.Size Then 
											DesignVariableValue(NumDesignVariables) = .ImpellerSizeSolver
										End If
										If DesignVariableLowerBound(NumDesignVariables) < 0 Then DesignVariableLowerBound(NumDesignVariables) = 0
									Case 4
										' The varied control setpoint depends on the pump's
										' control type. Head-discharge and head-suction control
										' write no starting value.
										Select Case .ControlType
											Case PumpCtrlTypeEnum.PumpCtrlTypeVolFlow
												DesignVariableValue(NumDesignVariables) = .CompressorControlFlowVol
											Case PumpCtrlTypeEnum.PumpCtrlTypePressureDischarge
												DesignVariableValue(NumDesignVariables) = .ControlValueSolver
											Case PumpCtrlTypeEnum.PumpCtrlTypeHeadDischarge
											Case PumpCtrlTypeEnum.PumpCtrlTypePressureSuction
												DesignVariableValue(NumDesignVariables) = .ControlValueSolver
											Case PumpCtrlTypeEnum.PumpCtrlTypeHeadSuction
											Case GlobalDeclarations.PumpControlTypeEnum.PumpControlSpeed
												DesignVariableValue(NumDesignVariables) = .ControlValueSolver
										End Select
									Case Else
										'other aspects of pump can be varied
										WriteLog()
								End Select
							End With
						Case JunctionTypeEnum.RELIEF_VALVE
							With JctObj(j).JReliefValve
								Select Case GSCManager.VariableObj(i).ParameterType
									Case 0
										DesignVariableValue(NumDesignVariables) = .LossValue(GlobalDeclarations.diaChangeEnum.diaSolver)
										If DesignVariableLowerBound(NumDesignVariables) < 0 Then DesignVariableLowerBound(NumDesignVariables) = 0
									Case 1
										DesignVariableValue(NumDesignVariables) = JctObj(j).CdASolver(False)
										If DesignVariableLowerBound(NumDesignVariables) < 0 Then DesignVariableLowerBound(NumDesignVariables) = 0
									Case Else
										'other aspects of relief valve that can be varied
										WriteLog()
								End Select
							End With
						Case JunctionTypeEnum.TANK
							With JctObj(j).JTank
								Select Case GSCManager.VariableObj(i).ParameterType
									Case 1
										DesignVariableValue(NumDesignVariables) = .SurfacePressureSolver
										If DesignVariableLowerBound(NumDesignVariables) < 0 Then DesignVariableLowerBound(NumDesignVariables) = 0
									Case 2
										DesignVariableValue(NumDesignVariables) = .TemperatureSolver
										If DesignVariableLowerBound(NumDesignVariables) < 0 Then DesignVariableLowerBound(NumDesignVariables) = 0
									Case Else
										'other aspects of tank that can be varied
										WriteLog()
								End Select
							End With
						Case JunctionTypeEnum.SCREEN_LOSS
							With JctObj(j).JScreen
								Select Case GSCManager.VariableObj(i).ParameterType
									Case 0
										DesignVariableValue(NumDesignVariables) = .FlowAreaSolver
										If DesignVariableLowerBound(NumDesignVariables) < 0 Then DesignVariableLowerBound(NumDesignVariables) = 0
									Case 1
										DesignVariableValue(NumDesignVariables) = .LossValue(GlobalDeclarations.diaChangeEnum.diaSolver)
										If DesignVariableLowerBound(NumDesignVariables) < 0 Then DesignVariableLowerBound(NumDesignVariables) = 0
									Case 2
										DesignVariableValue(NumDesignVariables) = JctObj(j).CdASolver(False)
										If DesignVariableLowerBound(NumDesignVariables) < 0 Then DesignVariableLowerBound(NumDesignVariables) = 0
									Case Else
										'other aspects of Screen that can be varied
										WriteLog()
								End Select
							End With
						Case JunctionTypeEnum.SPRAY
							With JctObj(j).JSpray
								Select Case GSCManager.VariableObj(i).ParameterType
									Case 0
										DesignVariableValue(NumDesignVariables) = .CdASolver
										If DesignVariableLowerBound(NumDesignVariables) < 0 Then DesignVariableLowerBound(NumDesignVariables) = 0
									Case 2, 3
										DesignVariableValue(NumDesignVariables) = .SpargerHolesSolver
										If DesignVariableLowerBound(NumDesignVariables) < 0 Then DesignVariableLowerBound(NumDesignVariables) = 0
									Case 5
										DesignVariableValue(NumDesignVariables) = JctObj(j).CdASolver(False)
										If DesignVariableLowerBound(NumDesignVariables) < 0 Then DesignVariableLowerBound(NumDesignVariables) = 0
									Case Else
										'other aspects of Spray that can be varied
										WriteLog()
								End Select
							End With
						Case JunctionTypeEnum.THREE_WAY_VALVE
							With JctObj(j).JThreeWayValve
								Select Case GSCManager.VariableObj(i).ParameterType
									Case 0
										DesignVariableValue(NumDesignVariables) = .PctOpenSolver
										If DesignVariableLowerBound(NumDesignVariables) < 0 Then DesignVariableLowerBound(NumDesignVariables) = 0
										' Percent open is kept within 0..100 by tightening only
										' the bounds that fall outside that range.
										If DesignVariableUpperBound(NumDesignVariables) > 100 Then DesignVariableUpperBound(NumDesignVariables) = 100
									Case Else
										'other aspects of three way valve that can be varied
										WriteLog()
								End Select
							End With
						Case JunctionTypeEnum.VALVE
							With JctObj(j).JValve
								Select Case GSCManager.VariableObj(i).ParameterType
									Case 0
										DesignVariableValue(NumDesignVariables) = .LossValue(GlobalDeclarations.diaChangeEnum.diaSolver)
										If DesignVariableLowerBound(NumDesignVariables) < 0 Then DesignVariableLowerBound(NumDesignVariables) = 0
										' With an open-percent table, the loss can go no higher
										' than the table's value at 100, so the upper bound is
										' capped there.
										If .DoesJctUseOpenPctTable Then
											If DesignVariableUpperBound(NumDesignVariables) > .OpenPctInfo.GetInterpolatedValue(100, 1, True, False, 0) Then
												DesignVariableUpperBound(NumDesignVariables) = .OpenPctInfo.GetInterpolatedValue(100, 1, True, False, 0)
											End If
										End If
									Case 1
										DesignVariableValue(NumDesignVariables) = JctObj(j).JctElevation(1)
									Case 2
										DesignVariableValue(NumDesignVariables) = JctObj(j).CdASolver(False)
										If DesignVariableLowerBound(NumDesignVariables) < 0 Then DesignVariableLowerBound(NumDesignVariables) = 0
									Case 3
										DesignVariableValue(NumDesignVariables) = .OpenPctSolver
										' Percent open ignores the user bounds entirely and always
										' runs over the full 0..100 range.
										DesignVariableLowerBound(NumDesignVariables) = 0
										DesignVariableUpperBound(NumDesignVariables) = 100
									Case Else
										'other aspects of valve that can be varied
										WriteLog()
								End Select
							End With
						Case JunctionTypeEnum.VENTURI
							With JctObj(j).JVenturi
								Select Case GSCManager.VariableObj(i).ParameterType
									Case 0
										DesignVariableValue(NumDesignVariables) = .LossValue(GlobalDeclarations.diaChangeEnum.diaSolver)
										If DesignVariableLowerBound(NumDesignVariables) < 0 Then DesignVariableLowerBound(NumDesignVariables) = 0
									Case 1
										DesignVariableValue(NumDesignVariables) = JctObj(j).CdASolver(False)
										If DesignVariableLowerBound(NumDesignVariables) < 0 Then DesignVariableLowerBound(NumDesignVariables) = 0
									Case Else
										'other aspects of venturi that can be varied
										WriteLog()
								End Select
							End With
					End Select

					' A positive control parameter 21 turns on scaling, which starts every slot at
					' that value. The factor relates the scaled value to the physical one (scaled
					' = physical × factor), and without scaling the factor is 1.
					If GSCData.DOTCtrlData(21).ParamVal > 0 Then 'need to scale DV
						' A zero start cannot be divided into. The factor is simply set to the
						' parameter value and the slot stays at 0.
						If DesignVariableValue(NumDesignVariables) = 0 Then
							DVScaleValue(NumDesignVariables) = GSCData.DOTCtrlData(21).ParamVal
						Else
							' Example: a start of 4 with a parameter value of 1 gives a factor of
							' 0.25, and the slot becomes 1. A user upper bound of 8 is then scaled
							' to 2 below.
							DVScaleValue(NumDesignVariables) = GSCData.DOTCtrlData(21).ParamVal / DesignVariableValue(NumDesignVariables)
							DesignVariableValue(NumDesignVariables) = GSCData.DOTCtrlData(21).ParamVal 'and set variable to scale value
						End If
					Else
						DVScaleValue(NumDesignVariables) = 1
					End If

					' finally scale bounds only if the bound was specified
					With GSCManager.VariableObj(i)
						' Only user-given bounds are multiplied by the factor. Defaults such as
						' ±1e30 and the clamped 0 or 1e-10 stay unscaled.
						If .BoundLower > GetSpecialOutputFlags(0, False) Then DesignVariableLowerBound(NumDesignVariables) = DesignVariableLowerBound(NumDesignVariables) * DVScaleValue(NumDesignVariables)
						If .BoundUpper > GetSpecialOutputFlags(0, False) Then DesignVariableUpperBound(NumDesignVariables) = DesignVariableUpperBound(NumDesignVariables) * DVScaleValue(NumDesignVariables)
					End With
				End If
			Next i
			
			'Now cycle thru View vars and make sure that show DV num
			Do 
				' Linked variables are resolved in repeated passes until one pass assigns nothing.
				' Each continuing pass gives at least one zero index a value, and resolved
				' variables are skipped, so the loop ends.
				VariableAdded = False
				For i = 1 To GSCManager.NumVariables
					' Only applied variables with a link tag are resolved. One whose index is
					' already nonzero is passed over by the inner test.
					If GSCManager.VariableObj(i).Apply And (GSCManager.VariableObj(i).LinkTag > 0) Then
						For j = 1 To GSCManager.NumVariables
							If (j <> i) And (GSCManager.VariableObj(i).DesignVariableIndex = 0) Then
								' The source must be applied and either own a slot (no link tag)
								' or be a linked variable already resolved. This lets chains
								' resolve over several passes: if C links to B, B links to A and
								' they are listed C, B, A, the first pass resolves B and the
								' second resolves C.
								If GSCManager.VariableObj(j).Apply And ((GSCManager.VariableObj(j).LinkTag = 0) Or (GSCManager.VariableObj(j).LinkTag > 0 And GSCManager.VariableObj(j).DesignVariableIndex > 0)) Then
									' A match needs the link tag to equal the source's object tag
									' and the same parameter and object type. The linked variable
									' then shares the source's slot instead of getting its own.
									If GSCManager.VariableObj(i).LinkTag = GSCManager.VariableObj(j).ObjectTag And GSCManager.VariableObj(i).ParameterType = GSCManager.VariableObj(j).ParameterType And GSCManager.VariableObj(i).ObjectType = GSCManager.VariableObj(j).ObjectType Then
										GSCManager.VariableObj(i).DesignVariableIndex = GSCManager.VariableObj(j).DesignVariableIndex
										VariableAdded = True
										Exit For
									End If
								End If
							End If
						Next j
					End If
				Next i
			Loop While VariableAdded = True

		End If

	End Sub
	
End Module
