Option Strict Off
Option Explicit On

Imports DevExpress.XtraEditors
Imports EGIS.ShapeFileLib

Partial Friend Class Pump
	Private mvarTransientData(1) As RawDataSet
	Private mvarRepeatTransient(1) As Integer
	Private mvarEventParameter(1) As Integer
	Private mvarEventOperator(1) As Integer
	Private mvarEventValue(1) As Single
	Private mvarEventValueUnits(1) As String
	Private mvarEventFirstLocation(1) As Integer
	Private mvarEventFirstObject(1) As Integer
	Private mvarEventSecondLocation(1) As Integer
	Private mvarEventSecondObject(1) As Integer

	Public PDAccHeadPipeList As New Generic.SortedDictionary(Of Integer, PDAccHeadItem)

	Private mvarEventFirstObjectIndex(1) As Integer
	Private mvarEventSecondObjectIndex(1) As Integer
	Private mvarDataOrigin(60) As String
	Private mvarDataOriginDisplay(60) As String

	Public Sub SetDataOrigin(ByRef SlotNumber As Integer, ByRef ScenarioName As String)
		If EXE_Mode Then
			On Error Resume Next
		End If
	End Sub

	Private Sub UpdateControlSettings()
		' Nothing is updated while LoadFlag is set.
		If LoadFlag Then
			Return
		End If
		'Clear condition flags
		Select Case mvarControlType
			Case PumpCtrlTypeEnum.PumpCtrlTypeNone
				mvarIsControlFlowPump = False
				mvarIsControlDischargePressurePump = False
				mvarIsControlSuctionPressurePump = False
				IsPumpControlling = False
			' Compressor pressure and pump discharge pressure both set the discharge flag. Exactly
			' one of the three flags is set for any control type other than None.
			Case PumpCtrlTypeEnum.PumpCtrlTypeHeadDischarge, PumpCtrlTypeEnum.PumpCtrlTypePressureDischarge 'No need to update other flags, since the Case-5 (pressure) disables the other control types.
				'Set condition, if current conditions do not exceed control pressure.
				mvarIsControlFlowPump = False
				mvarIsControlDischargePressurePump = True
				mvarIsControlSuctionPressurePump = False
				' When ControlIfExceeded is nonzero, IsPumpControlling keeps its previous value.
				If ControlIfExceeded = 0 Then 'If exceed control pressure condition flag = Turn Off Pump. THEN Pump ON control is True by default. OR: A GSC can turn the pump on based on other conditions.
					IsPumpControlling = True
				Else
					'Let the follower pump determine if the leader is controlling
				End If
			Case PumpCtrlTypeEnum.PumpCtrlTypeVolFlow, PumpCtrlTypeEnum.PumpCtrlTypeMassFlow 'No need to update other flags, since the Case-1 (flow) disables the other control types.
				'Set condition, if current condition exceeds current flowrate exceeds control flowrate for flow-based control.
				mvarIsControlFlowPump = True
				mvarIsControlDischargePressurePump = False
				mvarIsControlSuctionPressurePump = False
				IsPumpControlling = True
			Case PumpCtrlTypeEnum.PumpCtrlTypePressureSuction, PumpCtrlTypeEnum.PumpCtrlTypeHeadSuction
				'Set condition, if current conditions do not exceed control pressure.
				mvarIsControlFlowPump = False
				mvarIsControlDischargePressurePump = False
				mvarIsControlSuctionPressurePump = True
				If ControlIfExceeded = 0 Then 'If exceed control pressure condition flag = Turn Off Pump. THEN Pump ON control is True by default. OR: A GSC can turn the pump on based on other conditions.
					IsPumpControlling = True
				Else
					'Let the follower pump determine if the leader is controlling
				End If
		End Select

		' This runs for every control type, including None, which only clears the derived values.
		Call UpdateDensityDependentValues()
	End Sub

	Public Function EfficiencyDataExists(Optional ByVal CheckConfigNum As Integer = 0) As Boolean
		Dim TestConfig As Integer
		Dim Numpts As Integer
		Dim RawDataExists As Boolean
		Dim RawDataKey As String
		Dim RawDataSetIndex As Integer
		Dim ConstCnt As Integer

		' This holds five constants, index 0 to 4, so NumEffCurveFitConsts must not exceed 5.
		Dim CurveFitConsts(4) As Single

		'Determine which configuration to test.
		If CheckConfigNum < 1 Then
			TestConfig = CurrentConfig
		Else
			TestConfig = CheckConfigNum
		End If

		'Determine if the Head-Discharge raw data set is used for the pump efficiency
		RawDataExists = False
		If TestConfig > 0 Then
			If PumpConfig(TestConfig).CurveFitType = 2 Then
				RawDataExists = True
				RawDataKey = PumpConfig(TestConfig).RawDataFileName
				RawDataSetIndex = RawDataManager.GetDataSetIndex(RawDataKey)
			End If
		End If

		'Now check the pump efficiency. We really need the efficiency
		'data point at the lowest flowrate to enable BEP static pressure rise data
		EfficiencyDataExists = False
		If TestConfig > 0 Then
			With PumpConfig(TestConfig)
				' Raw-data efficiency uses the head curve's data set and needs more than one valid
				' point in column 2.
				If .EffCurveFitType = 2 Then
					'Only one raw data source, so no code is needed if this is active

					If Not (RawDataManager(RawDataSetIndex) Is Nothing) Then
						With RawDataManager(RawDataSetIndex)
							If .NumValidYDataPoints(2) > 1 Then
								EfficiencyDataExists = True
							End If
						End With
					End If
				Else
					Numpts = .NumEffCurveFitConsts
					For ConstCnt = 0 To Numpts - 1
						CurveFitConsts(ConstCnt) = .EffCurveFitConstant(ConstCnt)
					Next ConstCnt
					EfficiencyDataExists = PolyDataExists(Numpts, CurveFitConsts)
				End If
			End With
		End If
	End Function

	Public Sub UpdateRawDataRefs(ByRef RawDataKey As String, ByRef JctNumber As Integer)
		Dim DefineRawData As Integer
		If EXE_Mode Then
			On Error Resume Next
		End If

		If Not CommonStrings.EmptyString(RawDataKey) Then
			'The jct and project are the current ones for linking inputs
			DefineRawData = RawDataManager.AddRawDataReference(RawDataKey, JctNumber, ScenarioMgr.CurrentNumber, 1)
			' RawDataKey is ByRef, so the caller's key becomes "None" when the reference cannot be
			' added.
			If DefineRawData = ReturnCodeEnum.rcFalse Then RawDataKey = "None"
		End If
	End Sub

	Public Sub UpdateRawDataLink(ByRef OldNumber As Integer, ByRef NewNumber As Integer)
		Dim ConfigCount As Integer
		Dim NewRef As Integer
		If EXE_Mode Then
			On Error Resume Next
		End If

		With Me
			' Configurations run from 1. Each raw data reference moves from OldNumber to NewNumber
			' in the current scenario.
			For ConfigCount = 1 To mvarNumConfigs
				'Check and update the curve fit raw data link
				With mvarPumpConfig(ConfigCount)
					If Not CommonStrings.EmptyString(.RawDataFileName) Then
						Call RawDataManager.RemoveRawDataReference(.RawDataFileName, OldNumber, ScenarioMgr.CurrentNumber)
						NewRef = RawDataManager.AddRawDataReference(.RawDataFileName, NewNumber, ScenarioMgr.CurrentNumber, 1)
					End If
				End With
			Next ConfigCount
		End With
	End Sub

	Public Sub RenameConstraint(ByRef Index As Integer, ByRef NewName As String)
		' An index outside 1 to NumConstraints is ignored.
		If (Index > 0) And (Index <= mvarNumConstraints) Then
			mvarConstraintName(Index) = NewName
		End If
	End Sub

	Public Sub CopyOptimizationData(ByRef OtherPump As Pump)
		Dim pmp As Pump
		Dim TotalConstraints As Integer
		Dim ConstraintCount As Integer
		Dim CName As String
		If EXE_Mode Then
			On Error Resume Next
		End If

		pmp = OtherPump

		mvarOptimizeFlag = pmp.OptimizeFlag
		PumpListName = pmp.PumpListName
		LinkData = pmp.LinkData

		'Clear the existing constraints and copy the other pump.
		Call ClearConstraints()
		' The constraints were cleared just above, so the copy replaces them rather than
		' appending, and the names keep the other pump's order.
		TotalConstraints = pmp.NumConstraints
		For ConstraintCount = 1 To TotalConstraints
			CName = pmp.ConstraintName(ConstraintCount)
			Call AddConstraint(CName)
		Next ConstraintCount

		pmp = Nothing
	End Sub

	Public Sub SetMDDefaults(ByVal CommonArray() As Integer, ByVal NumBefore As Integer, ByVal NumAfter As Integer)
		Dim NumUnique As Integer
		Dim Cnt As Integer
		If EXE_Mode Then
			On Error Resume Next
		End If

		'Set the default data for the special parameters
		NumUnique = 11
		' The array is used from index 1, and index 0 is left unused. Example: NumBefore 3 and
		' NumAfter 2 give 16 parameters, with the fixed codes at 4 to 14.
		mvarNumMDParameters = NumBefore + NumUnique + NumAfter
		ReDim mvarMDParameters(mvarNumMDParameters)

		'First set to common data for the BEP data
		For Cnt = 1 To NumBefore
			mvarMDParameters(Cnt) = CommonArray(Cnt)
		Next Cnt

		'Set the unique data for the full range pump
		mvarMDParameters(NumBefore + 1) = 101
		mvarMDParameters(NumBefore + 2) = 102
		mvarMDParameters(NumBefore + 3) = 105
		mvarMDParameters(NumBefore + 4) = 103
		mvarMDParameters(NumBefore + 5) = 118
		mvarMDParameters(NumBefore + 6) = 119
		mvarMDParameters(NumBefore + 7) = 123
		mvarMDParameters(NumBefore + 8) = 151
		mvarMDParameters(NumBefore + 9) = 106
		mvarMDParameters(NumBefore + 10) = 107
		mvarMDParameters(NumBefore + 11) = 124

		'Finally, add the rest of the common data
		For Cnt = 1 To NumAfter
			' CommonArray must hold entries 1 to NumBefore + NumAfter; the trailing entries are
			' shifted past the fixed codes.
			mvarMDParameters(NumBefore + NumUnique + Cnt) = CommonArray(NumBefore + Cnt)
		Next Cnt
	End Sub

	Private Sub Class_Initialize_Renamed()
		'Save the Junction type text for future reference
		JctTypeName = JunctionTypeText(JctType.Pump)

		'Set defaults for pipe array sizes
		mvarMaxNumPipes = 2

		'Set defaults for MD parameters
		mvarNumMDParameters = 0

		JctTypeVerNum = 16
	End Sub

	Public Sub New()
		MyBase.New()
		Class_Initialize_Renamed()
	End Sub

	Private Sub Class_Terminate_Renamed()
		mvarMDStore = Nothing
	End Sub

	Public Function CalcHeadRise(ByRef LocalConfig As Integer, ByRef Flowrate As Double, Optional ByRef Density As Single = 62.375, Optional ByRef LocalG As Single = 1) As Double
		' The sum is built in Single, so the result has Single precision despite the Double return
		' type.
		Dim HeadRise As Single
		Dim PressureRise As Single
		Dim i As Integer
		Dim CurveFitDataSetIndex As Integer
		Dim Flow As Single

		HeadRise = 0
		PressureRise = 0
		' A configuration number outside 1 to NumConfigs returns 0.
		If (LocalConfig > 0) And (LocalConfig <= mvarNumConfigs) Then
			With mvarPumpConfig(LocalConfig)
				Select Case .CurveFitType
					Case 1
						For i = 0 To .NumCurveFitConsts - 1
							' Polynomial in flow: the sum of c(i)*Q^i. Example: constants 100, 0
							' and -0.01 at Q = 50 give 100 - 25 = 75.
							HeadRise = HeadRise + .CurveFitConstant(i) * Flowrate ^ i
						Next i
					Case 2
						Flow = Flowrate
						CurveFitDataSetIndex = RawDataManager.GetDataSetIndex((.RawDataFileName))
						' The table lookup needs a registered data set with at least two points;
						' otherwise the rise stays 0.
						If CurveFitDataSetIndex > 0 Then
							If RawDataManager(CurveFitDataSetIndex).NumDataPoints > 1 Then
								'there is valid data at more than one location
								HeadRise = RawDataManager(CurveFitDataSetIndex).GetInterpolatedValue(Flow, 1, True, False, 0)
							End If
						End If
					Case Else
						'No action needs to be taken for this case.
				End Select
				Select Case PressureType
					Case GlobalDeclarations.PumpPressureTypeEnum.Pressure
						' Curves entered as pressure are converted to psid and then to head using
						' Density and LocalG, so a heavier fluid gives less head for the same
						' pressure.
						PressureRise = Units_Mod.ConvertPressure(HeadRise, PressureUnits, "psid", -1)
						HeadRise = PressureRise / (Density * LocalG * 0.0002158399718807119 * 32.17404)
					Case GlobalDeclarations.PumpPressureTypeEnum.Head
				End Select
			End With
		End If

		CalcHeadRise = HeadRise
	End Function

	''' <summary>
	''' Density defaults to 0.07 here but to 62.375 in CalcHeadRise, so callers converting head
	''' curves should pass the actual density.
	''' </summary>
	Public Function CalcPressureRise(ByRef LocalConfig As Integer, ByRef Flowrate As Double, Optional ByRef Density As Single = 0.07, Optional ByRef LocalG As Single = 1) As Double
		Dim PressureRise As Single
		Dim i As Integer
		Dim CurveFitDataSetIndex As Integer
		Dim Flow As Single

		PressureRise = 0
		If (LocalConfig > 0) And (LocalConfig <= mvarNumConfigs) Then
			With mvarPumpConfig(LocalConfig)
				Select Case .CurveFitType
					Case 1
						For i = 0 To .NumCurveFitConsts - 1
							PressureRise = PressureRise + .CurveFitConstant(i) * Flowrate ^ i
						Next i
					Case 2
						Flow = Flowrate
						CurveFitDataSetIndex = RawDataManager.GetDataSetIndex((.RawDataFileName))
						If CurveFitDataSetIndex > 0 Then
							If RawDataManager(CurveFitDataSetIndex).NumDataPoints > 1 Then
								'there is valid data at more than one location
								PressureRise = RawDataManager(CurveFitDataSetIndex).GetInterpolatedValue(Flow, 1, True, False, 0)
							End If
						End If
					Case Else
						'No action needs to be taken for this case.
				End Select
				' Head-type curves are converted using Density; pressure-type values are returned
				' unchanged.
				Select Case PressureType
					Case GlobalDeclarations.PumpPressureTypeEnum.Pressure
					Case GlobalDeclarations.PumpPressureTypeEnum.Head
						PressureRise = PressureRise * Density * LocalG * 0.0069444438888889
				End Select
			End With
		End If

		CalcPressureRise = PressureRise
	End Function

	Public Property CompressorControlFlowVol() As Single
		Get
			Return mvarCompressorControlFlowVol
		End Get
		Set(ByVal value As Single)

		End Set
	End Property

	Public Property CompressorDesignFlowVol(Optional ByVal DataType As GlobalDeclarations.diaChangeEnum = GlobalDeclarations.diaChangeEnum.diaSolver) As Single
		Get
			Select Case DataType
				Case GlobalDeclarations.diaChangeEnum.diaInput, GlobalDeclarations.diaChangeEnum.diaInputReduced
					Return mvarCompressorDesignFlowVol


				Case GlobalDeclarations.diaChangeEnum.diaSolver, GlobalDeclarations.diaChangeEnum.diaSolverReduced
					Return mvarCompressorDesignFlowVolSolver
			End Select
		End Get
		Set(ByVal value As Single)
		End Set
	End Property

	Public Sub UpdateDensityDependentValues()
		Dim Density As Single
		Dim pres0 As Single
		' These are cleared first, so every early exit below leaves the control pressure and
		' control flows at zero.
		mvarPumpControlPressure = 0.0#
		mvarPumpControlFlow = 0.0#
		mvarCompressorControlFlowVol = 0.0#

		If mvarControlType = PumpCtrlTypeEnum.PumpCtrlTypeNone Then
			Exit Sub
		ElseIf Not (ParentJctIndex > 0) Then
			Exit Sub
		ElseIf Not CommonStrings.UnitsExist(ControlUnits) Then
			'If the Solver stage is that a GSC variable (with a system default) will be looked at to override the current value,
			'No reason to get error messages about ControlUnits not existing.
			Exit Sub
		End If
		Density = getDensity(0)

		'Adjust pressure-based values for elevation changes
		Select Case mvarControlType
			Case PumpCtrlTypeEnum.PumpCtrlTypePressureSuction
				' Suction control converts with the ambient pressure at the inlet elevation
				' JctElevation(1), and discharge control uses JctElevation(2). This turns gauge
				' entries into psia at the correct height.
				pres0 = SolveMod.GetPAmbientAt(GlobalDeclarations.PressureAmbientLocationEnum.UseElevation, 0, 0, GlobalDeclarations.JctObj(ParentJctIndex).JctElevation(1), 0)
				mvarPumpControlPressure = Units_Mod.ConvertPressure(ControlValue, ControlUnits, gstrPSI_abs, pres0)
			Case PumpCtrlTypeEnum.PumpCtrlTypePressureDischarge
				pres0 = SolveMod.GetPAmbientAt(GlobalDeclarations.PressureAmbientLocationEnum.UseElevation, 0, 0, GlobalDeclarations.JctObj(ParentJctIndex).JctElevation(2), 0)
				mvarPumpControlPressure = Units_Mod.ConvertPressure(ControlValue, ControlUnits, gstrPSI_abs, pres0)
			Case PumpCtrlTypeEnum.PumpCtrlTypeVolFlow
				If Density <= 0.0# Then
					Exit Sub
				End If
				' Example with a conversion factor of 1: 2 cfs, density 62.4 and 2 parallel pumps
				' give 249.6 for the control flow and 4 for the volume flow.
				mvarPumpControlFlow = ControlValue * Units_Mod.Convert_To_CFS(ControlUnits) * Density * NumberParallelPumps
				mvarCompressorControlFlowVol = ControlValue * Units_Mod.Convert_To_CFS(ControlUnits) * NumberParallelPumps
			Case PumpCtrlTypeEnum.PumpCtrlTypeMassFlow
				mvarPumpControlFlow = ControlValue * Units_Mod.Convert_To_lbm_s(ControlUnits, -1, -1) * NumberParallelPumps
		End Select
		' UpdateBEP is skipped when density is not positive; the mass flow case reaches this point
		' even with zero density.
		If Density > 0 Then
			Call UpdateBEP(CurrentConfig, 0, Density, 0) 'sets the values in the  private class data
		End If
	End Sub

	''' <summary>
	''' Returns one angle per cylinder, or two per cylinder when double-acting, with the second 180
	''' degrees from the first. Cylinder counts other than 2, 4 and 6 give an empty list for the
	''' opposed, inline and V arrangements.
	''' </summary>
	Public Shared Function ListCrankAngleOffsets(ByVal CylinderArrangement As cylinderArrangement, ByVal NumberOfCylinders As Integer, ByVal CylindersAreDoubleActing As Boolean) As List(Of Single)
		Dim StartingAngles As New List(Of Single)
		Select Case CylinderArrangement
			Case cylinderArrangement.SingleCylinder
				If CylindersAreDoubleActing = False Then
					StartingAngles.Add(0)

				Else
					StartingAngles.AddRange(New Single() {0, 180})
				End If
			Case cylinderArrangement.Opposed_180degree
				Select Case NumberOfCylinders
					Case 2
						If CylindersAreDoubleActing = False Then
							' New Single(1) {} adds two zeros.
							StartingAngles.AddRange(New Single(1) {})
						Else
							StartingAngles.AddRange(New Single() {0, 180, 0, 180})
						End If
					Case 4
						If CylindersAreDoubleActing = False Then
							StartingAngles.AddRange(New Single() {0, 0, 90, 90})

						Else
							StartingAngles.AddRange(New Single() {0, 180, 0, 180, 90, 270, 90, 270})
						End If
					Case 6
						If CylindersAreDoubleActing = False Then
							StartingAngles.AddRange(New Single() {0, 0, 120, 120, 240, 240})
						Else
							StartingAngles.AddRange(New Single() {0, 180, 0, 180, 120, 300, 120, 300, 240, 60, 240, 60})
						End If
				End Select
			Case cylinderArrangement.Inline_0degree
				Select Case NumberOfCylinders
					Case 2
						If CylindersAreDoubleActing = False Then
							StartingAngles.AddRange(New Single(1) {})
						Else
							StartingAngles.AddRange(New Single() {0, 180, 0, 180})
						End If
					Case 4
						If CylindersAreDoubleActing = False Then
							StartingAngles.AddRange(New Single() {0, 180, 180, 0})
						Else
							StartingAngles.AddRange(New Single() {0, 180, 180, 0, 180, 0, 0, 180})
						End If
					Case 6
						If CylindersAreDoubleActing = False Then
							StartingAngles.AddRange(New Single() {0, 120, 240, 240, 120, 0})
						Else
							StartingAngles.AddRange(New Single() {0, 180, 120, 300, 240, 60, 240, 60, 120, 300, 0, 180})
						End If
				End Select
			Case cylinderArrangement.V_90degree
				Select Case NumberOfCylinders
					Case 2
						If CylindersAreDoubleActing = False Then
							StartingAngles.AddRange(New Single() {0, 90})
						Else
							StartingAngles.AddRange(New Single() {0, 180, 90, 270})
						End If
					Case 4
						If CylindersAreDoubleActing = False Then
							StartingAngles.AddRange(New Single() {0, 90, 180, 270})
						Else
							StartingAngles.AddRange(New Single() {0, 180, 90, 270, 180, 0, 270, 90})
						End If
					Case 6
						If CylindersAreDoubleActing = False Then
							StartingAngles.AddRange(New Single() {0, 90, 120, 210, 240, 330})
						Else
							StartingAngles.AddRange(New Single() {0, 180, 90, 270, 120, 300, 210, 30, 240, 60, 330, 150})
						End If
				End Select
			Case cylinderArrangement.Radial
				' Example: 5 cylinders give 0, 72, 144, 216, 288; double-acting interleaves 180,
				' 252, 324, 36, 108. With 0 cylinders the loop does not run and the list is empty.
				Dim IncrementAngle As Single = 360 / NumberOfCylinders
				For cylinderCOunter As Integer = 0 To NumberOfCylinders - 1
					StartingAngles.Add(cylinderCOunter * IncrementAngle)
					If CylindersAreDoubleActing = True Then
						StartingAngles.Add((cylinderCOunter * IncrementAngle + 180) Mod 360)
					End If
				Next
		End Select
		Return StartingAngles
	End Function

	Public Sub SetupTransientData(Optional ByRef ClearMessagesFlag As Boolean = True)
		Dim ID As Integer
		Dim FlowUnits As String
		Dim ControlScenarioSearchOrder(1) As Integer
		Dim ControlIndexDesignatesType(1) As Double
		Dim UpstreamPipeIndex As Integer
		Dim SuctionElevation As Single
		UpstreamPipeIndex = GlobalDeclarations.JctObj(ParentJctIndex).PipeIndex(1)
		SteadyFlowCombinedPump = GlobalDeclarations.PipeObj(UpstreamPipeIndex).OutputFlowPipe
		' The per-pump flow needs NumberParallelPumps to be nonzero. Example: 12 cfs combined
		' through 3 parallel pumps gives 4 per pump.
		SteadyFlowOnePump = SteadyFlowCombinedPump / NumberParallelPumps

		If ControlPressureStagnation = 0 Then
			' SubmergedPump is an Integer compared with True (-1) here and with False (0) further
			' down; the two tests agree only when it holds 0 or -1.
			If SubmergedPump <> True Then
				SteadyPressureUpstream = GlobalDeclarations.PipeObj(GlobalDeclarations.JctObj(ParentJctIndex).PipeIndex(1)).OutputPressureStag(2) 'Use upstream PIPE pressure because it may adjust for elevation on the JCT
				SteadyPressureDownstream = GlobalDeclarations.PipeObj(GlobalDeclarations.JctObj(ParentJctIndex).PipeIndex(2)).OutputPressureStag(1)
			Else
				' For a submerged pump the suction pipe is not read at all, and the discharge
				' pressure comes from PipeIndex(1) instead of PipeIndex(2).
				SteadyPressureUpstream = SubmergedPressureSolver 'Ignore the suction pipe
				SteadyPressureDownstream = GlobalDeclarations.PipeObj(GlobalDeclarations.JctObj(ParentJctIndex).PipeIndex(1)).OutputPressureStag(1)
			End If
		Else
			If SubmergedPump <> True Then
				SteadyPressureUpstream = GlobalDeclarations.PipeObj(GlobalDeclarations.JctObj(ParentJctIndex).PipeIndex(1)).OutputPressureStatic(2) 'Use upstream PIPE pressure because it may adjust for elevation on the JCT
				SteadyPressureDownstream = GlobalDeclarations.PipeObj(GlobalDeclarations.JctObj(ParentJctIndex).PipeIndex(2)).OutputPressureStatic(1)
			Else
				SteadyPressureUpstream = SubmergedPressureSolver 'Ignore the suction pipe
				SteadyPressureDownstream = GlobalDeclarations.PipeObj(GlobalDeclarations.JctObj(ParentJctIndex).PipeIndex(1)).OutputPressureStatic(1)
			End If
		End If
		' SubmergedPressureSolver is read above as the suction pressure before it is reset and
		' recomputed here, so the steady upstream pressure of a submerged pump comes from the
		' value left by the previous call, not from the one calculated below.
		SubmergedPressureSolver = 0 'Reset output variable.

		If SubmergedPump <> False Then
			If SubmergedPumpSurfaceType = GlobalDeclarations.SubmergedPumpSurfaceTypeEnum.SurfaceConditions Then
				Dim pressureAtSurface As Single = Units_Mod.ConvertPressure(SubmergedPumpPressure, SubmergedPumpPressureUnits, gstrPSI_abs, -1)
				Dim headOfLiquid As Single = SolveMod.HToP(GlobalDeclarations.JctObj(ParentJctIndex).PipeIndex(1), SolveMod.G, True, False)
				' Suction pressure at depth is the surface pressure plus headOfLiquid for each
				' foot of depth, computed in psia and then returned to the user's pressure units.
				' Example: 14.7 psia at the surface, 0.43 per foot and 20 ft give 14.7 + 8.6 =
				' 23.3 psia.
				Dim SubmergedPumpSuctionPressure As Single = Units_Mod.ConvertPressure(
				 pressureAtSurface + headOfLiquid * (Units_Mod.Convert_To_Feet(SubmergedPumpDepthUnits) * SubmergedPumpDepth),
				 gstrPSI_abs, SubmergedPumpPressureUnits, -1)
				SubmergedPressureSolver = Junction_Mod.ConvertExitValueToPressure(
					ParentJctIndex,
					CType(SubmergedPumpSurfaceType, GlobalDeclarations.PressureTypeEnum),
					 SubmergedPumpSuctionPressure,
					SubmergedPumpPressureUnits,
					1
				)
			Else
				SubmergedPressureSolver = Junction_Mod.ConvertExitValueToPressure(
					ParentJctIndex,
					CType(SubmergedPumpSurfaceType, GlobalDeclarations.PressureTypeEnum),
					SubmergedPumpPressure,
					SubmergedPumpPressureUnits,
					1
				)
			End If
			' With heat transfer modeled the pump's own temperature is used; otherwise the system
			' temperature is used, and if the system has no temperature units the previous value
			' is kept.
			If IsHeatTransferModeled() = True Then
				SubmergedTemperatureSolver = Units_Mod.ConvertTemperature(SubmergedPumpTemperature, SubmergedPumpTemperatureUnits, "deg. R")
			Else
				If UnitsExist(SystemData.TemperatureUnits) Then
					SubmergedTemperatureSolver = Units_Mod.ConvertTemperature(SystemData.Temperature, SystemData.TemperatureUnits, "deg. R")
				End If
			End If

		End If


		' The steady rise is stored per pump in series. Example: 100 psi across the junction with
		' 2 series pumps gives 50.
		SteadyPressureRise = SteadyPressureDownstream - SteadyPressureUpstream
		SteadyPressureRise /= NumberSeriesPumps

		'Check if the pump is reverse operation
		Select Case GlobalDeclarations.JctObj(ParentJctIndex).SpecialCondition
			' Special conditions 1 and 2 stop the pump. That gives zero speed and zero power
			' below, and the pump never controls the transient.
			Case 1, 2
				'The pump is not spinning
				SteadySpeed = 0
				If PumpCategory = 4 Then
					SteadyTurbineSpeed = 0
				End If
			Case 0
				'The pump is operating normally

				'See if the speed was solved in a previous solution
				If GlobalDeclarations.GSCManager.ActiveVariableIndex(17, GlobalDeclarations.JctObj(ParentJctIndex).Number, 0) > 0 Then
					SteadySpeed = SpeedSolver
				Else
					' A fixed Speed applies only when it is positive and there is no control; a
					' controlled pump takes its speed from CalcCtrlPumpSpeed. Otherwise the speed
					' stays at 1.
					SteadySpeed = 1.0#
					'Determine the pump speed.
					If (Speed > 0) And (mvarControlType = PumpCtrlTypeEnum.PumpCtrlTypeNone) Then
						SteadySpeed = Speed
					ElseIf mvarControlType > PumpCtrlTypeEnum.PumpCtrlTypeNone Then
						SteadySpeed = CalcCtrlPumpSpeed(ParentJctIndex, 0)
					End If
				End If
		End Select

		SpeedSolver = SteadySpeed
		LastSpeed = SteadySpeed

		'Check if power data should be solved
		If Me.NumConfigs >= 1 Then
			'See if the power should be solved
			If SteadySpeed > 0.0# Then
				If FourQuadRatedConditions = GlobalDeclarations.SolveModeEnum.Forward Then
					LastPower = CalcPowerSolverUnits(CurrentConfig, SteadyFlowOnePump, False, Double.NaN, False)
				Else
					LastPower = CalcPowerSolverUnits(CurrentConfig, SteadyFlowOnePump, False, Double.NaN, True)
				End If
			Else
				LastPower = 0.0#
			End If
		End If

		' This replaces the pipe-based rise after power has been calculated but before
		' PressureRiseSolver, so only the solver rise uses the design head.
		If PumpType = GlobalDeclarations.PumpRange.WaterOperation_IntegratesHO Then
			'The head rise, not the net psi rise must be used
			SteadyPressureRise = DesignFlowHead
		End If

		If ParentJctIndex > 0 Then
			If PumpCH > 0 Then
				' Multiplies back to the whole junction, then divides by DesignFactor and, only
				' when positive, by PumpCH. Example: 50 per pump, 2 series pumps, DesignFactor
				' 1.25, PumpCH 0.8 gives 50*2/1.25/0.8 = 100.
				PressureRiseSolver = SteadyPressureRise * NumberSeriesPumps / GlobalDeclarations.JctObj(ParentJctIndex).DesignFactor / PumpCH
			Else
				PressureRiseSolver = SteadyPressureRise * NumberSeriesPumps / GlobalDeclarations.JctObj(ParentJctIndex).DesignFactor
			End If
		Else
			PressureRiseSolver = SteadyPressureRise * NumberSeriesPumps
		End If
		' This restores the combined flow, which is then scaled by the slurry multiplier; the
		' multiplier stays 1 unless PumpType is 1 or 2.
		PumpFlowSolver = SteadyFlowOnePump * NumberParallelPumps

		'Include slurry multiplier, if necessary.
		SlurryFlowMultiplier = 1.0#
		If PumpType = 1 Then
			SlurryFlowMultiplier = GetSlurryFlowMultiplier(ParentJctIndex, GlobalDeclarations.JctObj(ParentJctIndex).PipeIndex(1), SlurryFlowType, 0)
		ElseIf PumpType = 2 Then
			SlurryFlowMultiplier = GetSlurryFlowMultiplier(ParentJctIndex, GlobalDeclarations.JctObj(ParentJctIndex).PipeIndex(1), SlurryFlowType, 1)
		End If
		PumpFlowSolver = PumpFlowSolver * SlurryFlowMultiplier

		'Control data
		Select Case ControlType
			Case PumpCtrlTypeEnum.PumpCtrlTypeNone
				ControlValueSolver = 0
				PumpIsControllingTransient = False

			Case PumpCtrlTypeEnum.PumpCtrlTypeHeadDischarge, PumpCtrlTypeEnum.PumpCtrlTypePressureDischarge
				' When GSC variable type 4 is used on the junction, ControlValueSolver is left as
				' it is, so the GSC value applies.
				If GlobalDeclarations.JctObj(ParentJctIndex).IsGSCVariableTypeUsed(4) = False Then
					If ControlType = PumpCtrlTypeEnum.PumpCtrlTypeHeadDischarge Then 'The "CompressorStation" is legacy for pump stations
						UpstreamPipeIndex = GlobalDeclarations.JctObj(ParentJctIndex).PipeIndex(2)
						ControlValueSolver = ControlValue * Units_Mod.Convert_To_Feet(ControlUnits)
						SuctionElevation = SolveMod.GetPAmbientAt(GlobalDeclarations.PressureAmbientLocationEnum.UseElevation, 0, 0, GlobalDeclarations.JctObj(ParentJctIndex).JctElevation(2), 0)
					ElseIf ControlType = PumpCtrlTypeEnum.PumpCtrlTypePressureDischarge Then
						SuctionElevation = SolveMod.GetPAmbientAt(GlobalDeclarations.PressureAmbientLocationEnum.UseElevation, 0, 0, GlobalDeclarations.JctObj(ParentJctIndex).JctElevation(2), 0)
						ControlValueSolver = Units_Mod.ConvertPressure(ControlValue, ControlUnits, gstrPSI_abs, SuctionElevation)

					End If
				End If

				'Check if the pump is reverse operation
				Select Case GlobalDeclarations.JctObj(ParentJctIndex).SpecialCondition
					Case 1, 2
						PumpIsControllingTransient = False
					Case 0
						' Pressure control follows IsPumpControlling, which UpdateControlSettings
						' sets only when ControlIfExceeded is 0.
						PumpIsControllingTransient = IsPumpControlling
				End Select

			Case PumpCtrlTypeEnum.PumpCtrlTypeVolFlow, PumpCtrlTypeEnum.PumpCtrlTypeMassFlow
				If GlobalDeclarations.JctObj(ParentJctIndex).IsGSCVariableTypeUsed(4) = False Then

					If ControlType = PumpCtrlTypeEnum.PumpCtrlTypeMassFlow Then
						ControlValueSolver = ControlValue * Units_Mod.Convert_To_lbm_s(ControlUnits, -1, -1) * NumberParallelPumps
						' For mass flow control the value is scaled by the number of parallel
						' pumps, and the slurry multiplier is recomputed with the last argument 1,
						' replacing the value set above.
						SlurryFlowMultiplier = GetSlurryFlowMultiplier(ParentJctIndex, GlobalDeclarations.JctObj(ParentJctIndex).PipeIndex(1), SlurryFlowType, 1)
					ElseIf ControlType = PumpCtrlTypeEnum.PumpCtrlTypeVolFlow Then
						'The correct units for this variable are "selected" in the Gsc Variable
					End If
					ControlValueSolver = ControlValueSolver * SlurryFlowMultiplier
				End If

				'Check if the pump is reverse operation
				Select Case GlobalDeclarations.JctObj(ParentJctIndex).SpecialCondition
					Case 1, 2
						PumpIsControllingTransient = False
					Case 0
						' Flow control always controls the transient while the pump is running.
						PumpIsControllingTransient = True
				End Select

			Case PumpCtrlTypeEnum.PumpCtrlTypePressureSuction, PumpCtrlTypeEnum.PumpCtrlTypeHeadSuction
				If GlobalDeclarations.JctObj(ParentJctIndex).IsGSCVariableTypeUsed(4) = False Then
					'THe very confusing thing is that the control suctionPressure is entered in the OPPOSITE way from the units of  the junction Controlvaluesolver
					If ControlType = PumpCtrlTypeEnum.PumpCtrlTypeHeadSuction Then
						'If the control is for a compressor station then get the upstream PIPE index and convert to psi from feet within pressure at base.
						UpstreamPipeIndex = GlobalDeclarations.JctObj(ParentJctIndex).PipeIndex(1)
						ControlValueSolver = ControlValue * Units_Mod.Convert_To_Feet(ControlUnits)
						SuctionElevation = SolveMod.GetPAmbientAt(GlobalDeclarations.PressureAmbientLocationEnum.UseElevation, 0, 0, GlobalDeclarations.JctObj(ParentJctIndex).JctElevation(1), 0)
					ElseIf ControlType = PumpCtrlTypeEnum.PumpCtrlTypePressureSuction Then
						'Alternately if the controlled location is upstream of the  pump, use the suction elevation (converted to ft) to convert the gage pressure when entered to psia.
						SuctionElevation = SolveMod.GetPAmbientAt(GlobalDeclarations.PressureAmbientLocationEnum.UseElevation, 0, 0, GlobalDeclarations.JctObj(ParentJctIndex).JctElevation(1), 0)
						ControlValueSolver = Units_Mod.ConvertPressure(ControlValue, ControlUnits, gstrPSI_abs, SuctionElevation)
					End If
				End If

				'Check if the pump is reverse operation
				Select Case GlobalDeclarations.JctObj(ParentJctIndex).SpecialCondition
					Case 1, 2
						PumpIsControllingTransient = False
					Case 0
						PumpIsControllingTransient = IsPumpControlling
				End Select

		End Select

		StartIndex = 0
	End Sub
End Class
