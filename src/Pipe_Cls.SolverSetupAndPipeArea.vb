' Prepares a pipe for a solver run and derives its flow geometry, along with display text, cost
' lookups and concentration storage. SetupInitialSolverData resets per-run trackers to -1
' sentinels and copies input-side values into solver-side fields. CalcPipeArea picks the input or
' solver dimensions and computes the full and insulation-reduced area and hydraulic diameter for
' each geometry code, then writes them back. When the geometry changed, it pushes the update to
' the attached junctions and the friction factor, and then refreshes insulation, loss K and
' volume. InitializeConcentrations must size the concentration arrays before OutputConc or
' SaveRestoreConcentrations touch them.
Option Strict Off
Option Explicit On

Imports AFT.ExpressionFunctionLibrary

Partial Friend Class Pipe_Cls

	''' <summary>
	''' Sets the previous friction factor, K correction and flow to -1 so the first iteration sees
	''' no prior values. It snapshots the current flow and special condition into their steady and
	''' solver copies, and starts the laminar/non-Newtonian correction at 1 with its applied flag
	''' cleared.
	''' </summary>
	Friend Sub SetupInitialSolverData(ByRef SolverType As GlobalDeclarations.analysisTypeEnum)

		DesignFactorSolver = -1
		ScalingFactorSolver = -1
		epsSolver = -1
		OutputFlowPipeSteady = OutputFlowPipe
		SpecialConditionSolver = SpecialCondition
		PreviousFfactor = -1
		PreviousKCorrection = -1
		PreviousFlow = -1
		LaminarOrNonNewtonianCorrectionValue = 1#
		LaminarOrNonNewtonianCorrectionWasApplied = False

		' NSL scale data is converted to solver units only when viscosity varies (all properties
		' or viscosity alone) and this pipe's viscosity choice is NSL.
		Select Case ComponentData.SystemData.VariableProperties
			Case propEnum.VariableProps_All, propEnum.VariableProps_VISCOSITY
				If ViscosityData.chb = ViscosityDataChoiceEnum.NSL Then
					Call ComponentData.SystemData.ProjectFluid(FluidIndex).NSLScaleData.SetupArraysInSolverUnits(-1, -1, -1, False, -1)
				End If
		End Select

		If HeatTransferModel = GlobalDeclarations.HT.Convection_HeatFlux Then
			If True Then
				Dim i As Integer
				Dim InitialInsulationThickness As Single
				Dim NextInsulationThickness As Single
				Dim CurrentDiameter As Single
				' Walks layers 2 to 5 in HTResistanceOrder outward from half the reduced solver
				' ID. Each applied layer adds its solver thickness, so InitialInsulationThickness
				' ends at the inner radius and NextInsulationThickness at the outer radius of the
				' last applied layer. Example: reduced ID 1 ft with one applied 0.1 ft layer gives
				' 0.5 and 0.6.
				Select Case ResistanceGeometry
					Case 0
						CurrentDiameter = IDFeet(diaChangeEnum.diaSolverReduced) / 2
						NextInsulationThickness = CurrentDiameter
						For i = 2 To 5
							With HTResistance(HTResistanceOrder(i))
								If .Applied Then
									InitialInsulationThickness = NextInsulationThickness
									NextInsulationThickness = NextInsulationThickness + HTResistance(HTResistanceOrder(i)).ThicknessFeet(diaChangeEnum.diaSolver)
								End If
							End With
						Next i
					Case 1
						CurrentDiameter = IDFeet(diaChangeEnum.diaSolverReduced) / 2
						NextInsulationThickness = CurrentDiameter
						For i = 2 To 5
							With HTResistance(HTResistanceOrder(i))
								If .Applied Then
									InitialInsulationThickness = NextInsulationThickness
									NextInsulationThickness = NextInsulationThickness + HTResistance(HTResistanceOrder(i)).ThicknessFeet(diaChangeEnum.diaSolver)
								End If
							End With
						Next i
				End Select
			End If
		End If

		' The slurry flag is reset on every setup. It is set only when settling slurry mode is on,
		' a fluid is assigned (index above 0), and that fluid has at least one solid added.
		IsPipeUsingSlurry = False
		If (IsSettlingSlurryMode() = True And FluidIndex > 0) Then
			If ComponentData.SystemData.ProjectFluid(FluidIndex).NumSolidsAdded >= 1 Then
				IsPipeUsingSlurry = True
			End If
		End If

		'GSC INT - Make sure this element is protected from editing
		With FORMMDI
			If .gscAccess = gscAccessEnum.gscAccessUse Then
				If IsGSCVariableTypeUsed(gscVarTYPE.gscVarType_pipeIntRes) Then
					' Layer 3's solver thickness is overwritten with its input thickness,
					' replacing whatever value the previous run left.
					HTResistance(3).SolverThickness = HTResistance(3).Thickness
				End If
			End If
		End With

		If ShowEquivalentLengths Then
			PipeTotalEquivLengthFeet = 0 'Must initialize to 0 to avoid adding up from previous iterations
			PipeTotalEquivLengthFeet = Update_Pipe_EquivLength_Total()
		End If

	End Sub
	
	''' <summary>
	''' Builds the workspace label from size and schedule. Visibility comes from ShowNameNum bits
	''' (codes 4 and 8) unless UseShownPassedIn is true, in which case ShowSize and ShowSched
	''' decide. When neither is shown, ShowText is never assigned and the result is Nothing.
	''' </summary>
	Friend Function GetSizeSchedText(Optional ByRef UseShownPassedIn As Boolean = False, Optional ByRef ShowSize As Boolean = False, Optional ByRef ShowSched As Boolean = False) As String
		
		Dim ShowText As String
		Dim IsSizeShown As Boolean
		Dim IsSchedShown As Boolean
		Dim ShowTypeOnly As String
		Dim ShowSizeOnly As String
		Dim DashLocation As Integer
		
		If Not UseShownPassedIn Then
			IsSizeShown = IsTextShownOnWksp(4)
			IsSchedShown = IsTextShownOnWksp(8)
		Else
			IsSizeShown = ShowSize
			IsSchedShown = ShowSched
		End If
		
		If IsSizeShown Then
			' Convert.ToChar(34) is the double-quote character, so the word "inch" in the size
			' becomes the inch mark.
			ShowSizeOnly = ReplaceStringWithString(Size, "inch", Convert.ToChar(34), True)
		End If
		
		If IsSchedShown Then
			' The type text is cut just before its first "(" (the variable name says dash, but the
			' search is for a parenthesis). With no "(", the whole type is kept, and "schedule" is
			' then shortened to "sch".
			DashLocation = MaterialType.IndexOf("(")
			If DashLocation >= 0 Then
				ShowTypeOnly = MaterialType.Substring(0, DashLocation)
			Else
				ShowTypeOnly = MaterialType
			End If
			ShowTypeOnly = ReplaceStringWithString(ShowTypeOnly, "schedule", "sch", False)
		End If
		
		If IsSizeShown And IsSchedShown Then
			ShowText = ShowSizeOnly.Trim & " " & ShowTypeOnly.Trim
		ElseIf IsSizeShown Then 
			ShowText = ShowSizeOnly.Trim
		ElseIf IsSchedShown Then 
			ShowText = ShowTypeOnly.Trim
		End If
		
		GetSizeSchedText = ShowText
		
	End Function

	''' <summary>
	''' Maps a text-type code to a ShowNameNum bit: 1 to bit 1, 2 to bit 2, 4 to bit 3, 8 to bit 4.
	''' Code 0 is true only when ShowNameNum is 0. Any other code matches no case and returns False.
	''' </summary>
	Friend Function IsTextShownOnWksp(ByRef textType As Integer) As Boolean
		Select Case textType
			Case 0
				If ShowNameNum = 0 Then
					IsTextShownOnWksp = True
				Else
					IsTextShownOnWksp = False
				End If
			Case 1
				IsTextShownOnWksp = GetBit(1, ShowNameNum)
			Case 2
				IsTextShownOnWksp = GetBit(2, ShowNameNum)
			Case 4
				IsTextShownOnWksp = GetBit(3, ShowNameNum)
			Case 8
				IsTextShownOnWksp = GetBit(4, ShowNameNum)
		End Select

	End Function

	''' <summary>
	''' ReDim without Preserve discards the old statuses. With zero constraints or zero parameters,
	''' a small (0..1, 0..1) array is still allocated and the recorded maximum becomes 0.
	''' </summary>
	Friend Sub ResetContinousConstraintStatus(ByRef MaxParams As Integer)

		If mvarNumConstraints = 0 Or MaxParams = 0 Then
			ReDim mvarContinousConstraintStatus(1, 1)
			mvarMaxNumConstParams = 0
		Else
			ReDim mvarContinousConstraintStatus(mvarNumConstraints, MaxParams)
			mvarMaxNumConstParams = MaxParams
		End If
		
	End Sub
	
	''' <summary>
	''' Every PutBit call here passes 1, so this routine only adds flags to ShowOnVR. Bit 4 is set
	''' unconditionally; the others depend on ShowOnWorkspace and ShowNameNum (3 sets both name and
	''' number).
	''' </summary>
	Private Sub SetShowOnVRDefault()
		
		PutBit(1, 4, ShowOnVR) 'Bit 4 (Background color)
		If ShowOnWorkspace = 5 Then
			PutBit(1, 5, ShowOnVR) 'Bit 5 (Shape option #5)
		End If
		'TEXT OPTIONS
		If ShowNameNum = 1 Then
			PutBit(1, 1, ShowOnVR) 'Bit 1 (Name)
		ElseIf ShowNameNum = 2 Then 
			PutBit(1, 2, ShowOnVR) 'Bit 2 (Number)
		ElseIf ShowNameNum = 3 Then 
			PutBit(1, 1, ShowOnVR) 'Bit 1 (Name)
			PutBit(1, 2, ShowOnVR) 'Bit 2 (Number)
		End If
		
	End Sub
	
	Friend Sub DimensionTransientPropertyArrays()

	End Sub
	
	Friend Sub SetupTransientHeatTransfer()

	End Sub
	
	Friend Sub SetupTransientData_XStream(ByRef ClearMessagesFlag As Object)
	End Sub

	Friend Sub InitializeMaxMinValues_xStream()
	End Sub
	
	''' <summary>
	''' Zeroes indices 1 and 2 of each output array and the pipe flow; index 0 of the arrays is left
	''' as is.
	''' </summary>
	Friend Sub ClearOutput()
		
		Dim LoopIndex As Integer = 0
		For LoopIndex = 1 To 2
			OutputASonic(LoopIndex) = 0
			OutputEnthalpyStag(LoopIndex) = 0
			OutputGamma(LoopIndex) = 0
			OutputMachNumber(LoopIndex) = 0
			OutputPressureStag(LoopIndex) = 0
			OutputRg(LoopIndex) = 0
			OutputRhoStatic(LoopIndex) = 0
			OutputTemperatureStag(LoopIndex) = 0
			OutputZ(LoopIndex) = 0
			OutputTemperatureStatic(LoopIndex) = 0
			OutputPressureStatic(LoopIndex) = 0
		Next LoopIndex
		OutputFlowPipe = 0
		
	End Sub
	
	Friend Property GetSavedConc(ByVal FluidNumber As Integer) As Double
		Get
			' Out-of-range fluid numbers, including 0, return the Double default of 0.
			If FluidNumber > 0 And FluidNumber <= mvarNumConcentrations Then
				GetSavedConc = mvarOutputConcSave(FluidNumber)
			End If
		End Get
		Set(ByVal Value As Double)
		End Set
	End Property
	
	''' <summary>
	''' Valid fluid numbers run from 1 to mvarNumConcentrations. Reads outside that range return 0,
	''' and writes outside it are ignored.
	''' </summary>
	Friend Property OutputConc(ByVal FluidNumber As Integer) As Double
		Get
			If FluidNumber > 0 And FluidNumber <= mvarNumConcentrations Then
				OutputConc = mvarOutputConc(FluidNumber)
			End If
		End Get
		Set(ByVal Value As Double)
			If FluidNumber > 0 And FluidNumber <= mvarNumConcentrations Then
				mvarOutputConc(FluidNumber) = Value
			End If
		End Set
	End Property
	
	''' <summary>
	''' Save copies live to saved, restore copies saved to live, and clear zeroes only the saved
	''' copy, all over indices 1..mvarNumConcentrations. In EXE_Mode an index error resumes at the
	''' next statement instead of raising.
	''' </summary>
	Friend Sub SaveRestoreConcentrations(ByVal Action As saverestoreEnum)
		
		Dim row As Integer
		
		If EXE_Mode Then
			On Error Resume Next
		End If
		
		Select Case Action
			Case saverestoreEnum.dataSave
				For row = 1 To mvarNumConcentrations
					mvarOutputConcSave(row) = mvarOutputConc(row)
				Next 
			Case saverestoreEnum.dataRestore
				For row = 1 To mvarNumConcentrations
					mvarOutputConc(row) = mvarOutputConcSave(row)
				Next 
			Case saverestoreEnum.dataClear
				For row = 1 To mvarNumConcentrations
					mvarOutputConcSave(row) = 0
				Next 
		End Select
		
	End Sub
	
	''' <summary>
	''' Both arrays are reallocated to 0..NumConcentrations with their contents erased. Slot 0 is
	''' never read by the accessors.
	''' </summary>
	Friend Sub InitializeConcentrations(ByVal NumConcentrations As Integer)
		
		ReDim mvarOutputConc(NumConcentrations)
		ReDim mvarOutputConcSave(NumConcentrations)
		mvarNumConcentrations = NumConcentrations
		
	End Sub
	
	Friend Function MST() As String
		Dim MSTstring As String
		
		MSTstring = Material
		' When Material is empty by EmptyString's test, the result is Material alone, without size
		' or type.
		If Not EmptyString(MSTstring) Then
			MSTstring = MSTstring & " " & Size & " " & MaterialType
		End If
		MST = MSTstring
		
	End Function
	
	''' <summary>
	''' Example with number 12: the name "Main" gives "P12 (Main)" either way. The name "Pipe" gives
	''' "P12" when HideNameIfDefaultName is True and "P12 (Pipe)" when False. NumSpaces sets the
	''' padding before the parenthesis, and ShowP controls the "P" prefix.
	''' </summary>
	Friend Function NumberAndName(Optional ByRef ShowP As Boolean = True, Optional ByRef NumSpaces As Integer = 1, Optional ByRef HideNameIfDefaultName As Boolean = False) As String
		
		Dim PipeText As String
		
		PipeText = ""
		If ShowP Then
			PipeText = "P"
		End If
		
		If HideNameIfDefaultName = False And Not String.IsNullOrEmpty(mvarName) Then
			PipeText = PipeText & ToSTR(mvarNumber) & "".PadLeft(NumSpaces) & "(" & mvarName & ")"
		Else 'Do not show name
			If mvarName = "Pipe" Or mvarName = "" Then
				PipeText = PipeText & ToSTR(mvarNumber)
			Else
				PipeText = PipeText & ToSTR(mvarNumber) & "".PadLeft(NumSpaces) & "(" & mvarName & ")"
			End If
		End If
		
		NumberAndName = PipeText
		
	End Function

	Friend Function AddLoss3K() As Single

		Return mvarAddLossObj.CalcPipe3KLoss(PipeIndex, 0, 0)

	End Function

	''' <summary>
	''' The dynamic-only path passes 0 as the last argument; the full path passes
	''' GetSpecialOutputFlags(3, False) instead.
	''' </summary>
	Friend Function AddLossK(ByRef CalcDynamicLossesOnly As Boolean) As Single

		If CalcDynamicLossesOnly Then
			AddLossK = mvarAddLossObj.CalcTotalK(CalcDynamicLossesOnly, PipeIndex, 0, 0)
		Else
			AddLossK = mvarAddLossObj.CalcTotalK(CalcDynamicLossesOnly, PipeIndex, 0, GetSpecialOutputFlags(3, False))
		End If
		
	End Function
	
	''' <summary>
	''' The fallback is 100 in percent units and 1 otherwise, the same unchanged multiplier in each
	''' form. The first stored entry whose type matches wins.
	''' </summary>
	Friend Function GetCostMult(ByRef CostMultType As optobjCostTypeEnum) As Single
		
		Dim row As Integer
		
		If mvarCostMultUnits = "Percent" Then
			GetCostMult = 100
		Else
			GetCostMult = 1
		End If
		
		For row = 1 To mvarNumCostMults
			If mvarCostMultType(row) = CostMultType Then
				GetCostMult = mvarCostMultValue(row)
				Exit For
			End If
		Next row
		
	End Function
	
	Friend Function IsAllCostDBsSelected() As Boolean
		
		' True only when exactly one database is listed and it is the "%ALL%" wildcard.
		If mvarNumCostDBsUsed = 1 Then
			If mvarCostDBDesc(1) = "%ALL%" Then
				IsAllCostDBsSelected = True
			Else
				IsAllCostDBsSelected = False
			End If
		Else
			IsAllCostDBsSelected = False
		End If
		
	End Function

	Friend Function IsCostDBUsed(ByRef DBDesc As String) As Boolean
		
		Dim index As Integer
		Dim row As Integer
		
		' The wildcard makes any description count as used. Otherwise an exact string match over
		' entries 1..mvarNumCostDBsUsed is required, and index 0 means not found.
		If IsAllCostDBsSelected() Then
			index = 1
		Else
			index = 0
			For row = 1 To mvarNumCostDBsUsed
				If mvarCostDBDesc(row) = DBDesc Then
					index = row
					Exit For
				End If
			Next row
		End If
		
		If index > 0 Then
			IsCostDBUsed = True
		Else
			IsCostDBUsed = False
		End If
		
	End Function
	
	Friend Sub ShowSpecWindowStatus(ByRef LocalListBox As RENVEVIAListBox)
		
		Dim j As Integer
		Dim PropString As String
		Dim i As Integer
		Dim tempPropDefStrings(100) As String
		Dim PrevLineNumber As Integer
		
		If EXE_Mode Then
			On Error Resume Next
		End If
		
		i = CInt(IsPipeDefined(False, False))
		PrevLineNumber = 0
		
		j = 0
		Do 
			Call GetPropertyDefinedString(PrevLineNumber, 0, True, PropString)
			If PrevLineNumber > 0 Then
				j = j + 1
				tempPropDefStrings(j) = PropString
			End If
		Loop While PrevLineNumber > 0
		If j > 0 Then
			tempPropDefStrings(0) = "(Undefined Items)"
		Else
			tempPropDefStrings(0) = "All Items Defined"
		End If
		
		With LocalListBox
			.BindStart()
			If (j = 0) Then
				' With nothing undefined, one line reads "All Items Defined". Otherwise each item
				' is numbered using Format " #0".
				.RENVEVIAListAdd("   " & tempPropDefStrings(0).Trim, -1)
			Else
				For i = 1 To j Step 1
					.RENVEVIAListAdd(Format(i, " #0") & ")   " & tempPropDefStrings(i).Trim, -1)
				Next i
			End If
			.BindEnd()
		End With

	End Sub
	
	''' <summary>
	''' PrevLineNumber drives the iteration. A negative value counts matches from the start and
	''' returns the count with an empty string. A value of 0 or more scans from the next index and
	''' returns the first match with its index. ReturnStatus 2 matches any status.
	''' </summary>
	Friend Sub GetPropertyDefinedString(ByRef PrevLineNumber As Integer, ByRef ReturnStatus As Integer, ByRef DefinitionOnly As Boolean, ByRef DefinedString As String)
		
		Dim i, j As Integer
		Dim start As Integer
		
		If EXE_Mode Then
			On Error Resume Next
		End If

		If PrevLineNumber < 0 Then
			start = 1
		Else
			start = PrevLineNumber + 1
		End If
		j = 0
		For i = start To mvarNumPropDefs
			If mvarPropDefStatus(i) = ReturnStatus Or ReturnStatus = 2 Then
				If PrevLineNumber < 0 Then
					j = j + 1
				Else
					If DefinitionOnly Then
						DefinedString = mvarPropDefString(i)
					Else
						' Status 0 is labelled Undefined; any other status is labelled Defined.
						If mvarPropDefStatus(i) = 0 Then
							DefinedString = mvarPropDefString(i) & " = Undefined"
						Else
							DefinedString = mvarPropDefString(i) & " = Defined"
						End If
					End If
					PrevLineNumber = i
					Exit Sub
				End If
			Else
				If i = mvarNumPropDefs And PrevLineNumber >= 0 Then
					PrevLineNumber = 0
					DefinedString = ""
				End If
			End If
		Next i

		' If nothing matched, subtracting the count and clamping at 0 returns 0 whenever the
		' previous position was at or below mvarNumPropDefs, which ends the caller's loop.
		If PrevLineNumber < 0 Then
			PrevLineNumber = j
			DefinedString = ""
		Else
			PrevLineNumber = PrevLineNumber - mvarNumPropDefs
			If PrevLineNumber < 0 Then PrevLineNumber = 0
		End If

	End Sub

	Friend Sub AddDesignLimit_DEAD(ByRef Param As Integer, ByRef MinMax As Integer, ByRef Value As Single, ByRef Units As String)

	End Sub

	Friend Function BuildMDParams() As String

		Dim j As Integer
		Dim TotalLine As String

		If EXE_Mode Then
			On Error Resume Next
		End If

		' Writes the count followed by each parameter, comma-separated, so two parameters give
		' "2,a,b", with each value passed through CDecimalWrite.
		TotalLine = ToSTR(mvarNumMDParameters)
		For j = 1 To mvarNumMDParameters
			TotalLine = TotalLine & "," & CDecimalWrite(ToSTR(mvarMDParameters(j)))
		Next j
		BuildMDParams = TotalLine

	End Function

	''' <summary>
	''' Recomputes area, hydraulic diameter, insulation-reduced values and wall mass for either the
	''' input or the solver dimensions. Reduced variants of diaChangeType fold into their base type.
	''' </summary>
	Private Sub CalcPipeArea(Optional ByRef diaChangeType As diaChangeEnum = diaChangeEnum.diaInput, Optional ByRef ForceUpdate As Boolean = False)
		
		Dim OriginalArea, OriginalIDFeet As Single
		Dim OriginalReducedArea As Single
		Dim tempSize As String
		Dim tempMaterial As String
		Dim PipeArea, ReducedArea As Single
		Dim IDFeet, Circumference, ReducedIDDiameter As Single
		Dim ReducedIDFeet As Single
		Dim WallVolumeFt3 As Single
		Dim MatIndex, SchedIndex, TypeIndex As Integer
		Dim Density As Single
		Dim DensityUnits As String
		Dim WallThicknessFeet As Single
		Dim DuctWidthFeet, DuctHeightFeet, DuctWidthFeetReduced, DuctHeightFeetReduced As Single
		Dim HeightReduced As Single
		Dim ReducedArrayViewFt As Single
		Dim NonCylinderDim1Ft As Single
		Dim NonCylinderDim2Ft As Single
		Dim PreviousInsulationThicknessFt As Single
		Dim LocalDiaChangeType As diaChangeEnum
		
		If EXE_Mode Then
			On Error Resume Next
		End If
		' Returns at once while LoadFlag is set, leaving all stored geometry untouched.
		If LoadFlag = True Then
			Exit Sub
		End If
		
		' A value of -1 keeps the ID from taking part in the change test unless the duct branch
		' captures a real original ID.
		OriginalIDFeet = -1
		
		Call CheckInternalInsulationExists()
		
		Select Case diaChangeType
			Case diaChangeEnum.diaSolverReduced
				LocalDiaChangeType = diaChangeEnum.diaSolver
			Case diaChangeEnum.diaInputReduced
				LocalDiaChangeType = diaChangeEnum.diaInput
			Case Else
				LocalDiaChangeType = diaChangeType
		End Select
		
		Select Case LocalDiaChangeType

			Case diaChangeEnum.diaInput
				IDFeet = mvarIDFeet
				ReducedIDFeet = ReducedHydraulicDiameterForInternalInsulation(GlobalDeclarations.diaChangeEnum.diaInput, False)
				OriginalArea = mvarArea
				OriginalReducedArea = ReducedAreaForInternalInsulation(GlobalDeclarations.diaChangeEnum.diaInput, False)
				tempSize = Size
				tempMaterial = MaterialType
				' On the input side, DuctSizeChange runs before the ID and duct dimensions are
				' read, so the captured baseline reflects its refresh.
				If Geometry = 4 Then
					Call DuctSizeChange()
					OriginalIDFeet = mvarIDFeet
					ReducedIDDiameter = OriginalIDFeet
					DuctWidthFeet = mvarDuctWidthFeet
					DuctHeightFeet = mvarDuctHeightFeet
					DuctWidthFeetReduced = ReducedDuctDimensionForInternalInsulation(DuctWidthFeet, False)
					DuctHeightFeetReduced = ReducedDuctDimensionForInternalInsulation(DuctHeightFeet, False)
				End If

			Case diaChangeEnum.diaSolver
				IDFeet = mvarSolverIDFeet
				ReducedIDFeet = ReducedHydraulicDiameterForInternalInsulation(GlobalDeclarations.diaChangeEnum.diaSolver, False)
				OriginalArea = mvarSolverAreaSqFt
				OriginalReducedArea = ReducedAreaForInternalInsulation(GlobalDeclarations.diaChangeEnum.diaSolver, False)
				tempSize = SolverSize
				tempMaterial = SolverMaterialType
				If Geometry = 4 Then
					OriginalIDFeet = IDFeet
					ReducedIDDiameter = ReducedIDFeet
					DuctWidthFeet = mvarSolverDuctWidthFeet
					DuctHeightFeet = mvarSolverDuctHeightFeet
					DuctWidthFeetReduced = ReducedDuctDimensionForInternalInsulation(DuctWidthFeet, False)
					DuctHeightFeetReduced = ReducedDuctDimensionForInternalInsulation(DuctHeightFeet, False)
				End If

		End Select

		Circumference = -1
		WallVolumeFt3 = 0
		Density = 0
		' If any material, size or type index is not found, the wall thickness becomes -1 and
		' density stays 0. That skips the wall volume, and the mass comes out 0.
		Call GetPipeMST(Material, tempSize, tempMaterial, MatIndex, SchedIndex, TypeIndex)
		If (MatIndex > 0 And SchedIndex > 0 And TypeIndex > 0) Then
			WallThicknessFeet = ComponentData.PipeMaterialList(MatIndex).PipeSize(SchedIndex).PipeType(TypeIndex).WallThicknessFeet
			DensityUnits = ComponentData.PipeMaterialList(MatIndex).PropertyUnits(0)
			If UnitsExist(DensityUnits) Then
				Density = ComponentData.PipeMaterialList(MatIndex)(0, 0) * Convert_To_lbm_ft3(DensityUnits)
			End If
		Else
			WallThicknessFeet = -1
		End If
		
		Select Case Geometry
			Case 0
				' 0.785398175 is π/4. Example: D = 1 ft, t = 0.05 ft, L = 100 ft gives area 0.785
				' ft² and wall volume 100·π/4·(1.1²−1) ≈ 16.49 ft³. Circumference stays -1 here
				' and in case 3, so the stored ID is not rewritten at the check after the Select.
				PipeArea = 0.785398175 * IDFeet ^ 2
				ReducedArea = 0.785398175 * ReducedIDFeet ^ 2
				If WallThicknessFeet > 0 Then
					WallVolumeFt3 = LengthTotalFeet * 3.1415927 / 4 * ((IDFeet + 2 * WallThicknessFeet) ^ 2 - IDFeet ^ 2)
				End If

			Case 3

				If UnitsExist(NonCylinderDimension1Units) And (IDFeet <> Cst_zero) Then

					PipeArea = 0.785398175 * IDFeet ^ 2
					ReducedArea = 0.785398175 * ReducedIDFeet ^ 2
					' mvarCoil_D_Ratio is set only when dimension 1 has length units (family 0).
					' It divides the reduced ID by that dimension in feet.
					If IsUnitsInFamily(0, NonCylinderDimension1Units) Then
						mvarCoil_D_Ratio = ReducedIDFeet / (NonCylinderDimension1 * Convert_To_Feet(NonCylinderDimension1Units))
					End If

				Else
					PipeArea = Cst_zero
					IDFeet = Cst_zero
					ReducedIDFeet = IDFeet
					ReducedArea = PipeArea
				End If

			Case 1

				' Hydraulic diameter 4A/P works out to D1−D2. Example: D1 = 2, D2 = 1 gives A =
				' 2.356, P = 9.425 and Dh = 1.0. Only dimension 1 goes through the insulation
				' reduction. If the units exist but are not lengths, PipeArea stays 0 and the ID
				' keeps its stored value.
				If UnitsExist(NonCylinderDimension1Units) And UnitsExist(NonCylinderDimension2Units) Then

					If IsUnitsInFamily(0, NonCylinderDimension1Units) And IsUnitsInFamily(0, NonCylinderDimension2Units) Then
						NonCylinderDim1Ft = NonCylinderDimension1 * Convert_To_Feet(NonCylinderDimension1Units)
						NonCylinderDim2Ft = NonCylinderDimension2 * Convert_To_Feet(NonCylinderDimension2Units)

						ReducedArrayViewFt = ReducedDuctDimensionForInternalInsulation(NonCylinderDim1Ft, False)

						HeightReduced = NonCylinderDim2Ft
						ReducedArea = 0.785398175 * (ReducedArrayViewFt ^ 2 - HeightReduced ^ 2)
						Circumference = 3.1415927 * ReducedArrayViewFt + 3.1415927 * HeightReduced
						ReducedIDFeet = 4 * ReducedArea / Circumference

						PipeArea = 0.785398175 * (NonCylinderDim1Ft ^ 2 - NonCylinderDim2Ft ^ 2)
						Circumference = 3.1415927 * NonCylinderDim1Ft + 3.1415927 * NonCylinderDim2Ft
						IDFeet = 4 * PipeArea / Circumference
					End If

				Else
					PipeArea = Cst_zero
					IDFeet = Cst_zero
					ReducedIDFeet = IDFeet
					ReducedArea = PipeArea
				End If

			Case 2
				If UnitsExist(NonCylinderDimension1Units) And UnitsExist(NonCylinderDimension2Units) Then

					' Dimension 1 must be an area (family 1) and dimension 2 a perimeter (family
					' 0). Example: A = 1 ft² and P = 4 ft give Dh = 1 ft. No insulation reduction
					' applies, so the reduced values equal the full ones.
					If IsUnitsInFamily(1, NonCylinderDimension1Units) And IsUnitsInFamily(0, NonCylinderDimension2Units) Then
						NonCylinderDim1Ft = NonCylinderDimension1 * Convert_To_Feet_Squared(NonCylinderDimension1Units)
						PipeArea = NonCylinderDim1Ft
						NonCylinderDim2Ft = NonCylinderDimension2 * Convert_To_Feet(NonCylinderDimension2Units)
						Circumference = NonCylinderDim2Ft
						IDFeet = 4 * NonCylinderDim1Ft / Circumference
					End If
				Else
					PipeArea = Cst_zero
					IDFeet = Cst_zero
				End If
				ReducedIDFeet = IDFeet
				ReducedArea = PipeArea

			Case 4
				' Example: 2×1 ft gives A = 2, P = 6 and Dh ≈ 1.333. The reduced values use the
				' insulated dimensions. A zero perimeter yields a diameter of 0 instead of a
				' divide error.
				If ((DuctWidthFeet > 0) And (DuctHeightFeet > 0)) Then
					ReducedArea = DuctWidthFeetReduced * DuctHeightFeetReduced
					Circumference = 2 * DuctWidthFeetReduced + 2 * DuctHeightFeetReduced
					If Circumference > 0 Then
						ReducedIDFeet = 4 * ReducedArea / Circumference
					Else
						ReducedIDFeet = 0
					End If
					If LocalDiaChangeType = diaChangeEnum.diaSolver Then
						DuctWidthFeet = mvarSolverDuctWidthFeet
						DuctHeightFeet = mvarSolverDuctHeightFeet
					End If
					PipeArea = DuctWidthFeet * DuctHeightFeet
					Circumference = 2 * DuctWidthFeet + 2 * DuctHeightFeet
					If Circumference > 0 Then
						IDFeet = 4 * PipeArea / Circumference
					Else
						IDFeet = 0
					End If
					If WallThicknessFeet > 0 Then 'Outer perimeter - inner perimeter where the outer dimensions increase by 2 x the thickness in each of 2 directions
						WallVolumeFt3 = LengthTotalFeet * (2 * DuctWidthFeet * WallThicknessFeet + 2 * DuctHeightFeet * WallThicknessFeet + 4 * WallThicknessFeet * WallThicknessFeet)
					End If
				Else
					IDFeet = 0
					PipeArea = 0
					ReducedIDFeet = 0
					ReducedArea = 0
				End If

		End Select

		' Circumference is positive only in the geometry branches that compute it, so only those
		' overwrite the stored ID with the derived hydraulic diameter.
		If Circumference > 0 Then
			Select Case LocalDiaChangeType
				Case diaChangeEnum.diaInput
					mvarIDFeet = IDFeet
				Case diaChangeEnum.diaSolver
					mvarSolverIDFeet = IDFeet
					mvarSolverIDFeetReduced = ReducedIDFeet
			End Select
		End If
		' An input change also refreshes the solver copies, and the mass equals wall volume times
		' density. A solver change writes only the solver-side fields.
		Select Case LocalDiaChangeType
			Case diaChangeEnum.diaInput
				mvarSolverIDFeet = IDFeet
				mvarSolverIDFeetReduced = ReducedIDFeet
				SolverSize = tempSize
				SolverMaterialType = tempMaterial
				mvarArea = PipeArea
				mvarSolverAreaSqFt = PipeArea
				mvarSolverAreaSqFtReduced = ReducedArea
				mvarLbs_Mass = WallVolumeFt3 * Density
				SolverLbs_Mass = WallVolumeFt3 * Density
				If Geometry = 4 Then
					mvarDuctWidthFeet = DuctWidthFeet
					mvarDuctHeightFeet = DuctHeightFeet
				End If

			Case diaChangeEnum.diaSolver
				mvarSolverAreaSqFt = PipeArea
				mvarSolverAreaSqFtReduced = ReducedArea
				SolverLbs_Mass = WallVolumeFt3 * Density
				If Geometry = 4 Then
					mvarSolverDuctWidthFeet = DuctWidthFeet
					mvarSolverDuctHeightFeet = DuctHeightFeet
					mvarSolverDuctWidthFeetReduced = DuctWidthFeetReduced
					mvarSolverDuctHeightFeetReduced = DuctHeightFeetReduced
				End If

		End Select

		' Junction indices are resolved from their tag labels on first need. Junctions receive the
		' folded type, but UpdateFrictionFactor receives the original diaChangeType, which may be
		' a reduced variant. Nothing is propagated when PipeIndex is 0.
		If (OriginalArea <> PipeArea Or OriginalReducedArea <> ReducedArea Or
		   (OriginalIDFeet > 0 And OriginalIDFeet <> IDFeet) Or
		   (ReducedIDDiameter > 0 And ReducedIDDiameter <> ReducedIDFeet) Or
		   ShowEquivalentLengths Or ForceUpdate) And PipeIndex > 0 Then
			If UpstreamJctLabel <> 0 And UpstreamJctIndex = 0 Then
				UpstreamJctIndex = JctIndexFromTag(UpstreamJctLabel)
			End If
			If DownstreamJctLabel <> 0 And DownstreamJctIndex = 0 Then
				DownstreamJctIndex = JctIndexFromTag(DownstreamJctLabel)
			End If
			If UpstreamJctIndex <> 0 Then
				Call JctObj(UpstreamJctIndex).UpdatePipeAreaForLoss(LocalDiaChangeType)
			End If
			If DownstreamJctIndex <> 0 Then
				Call JctObj(DownstreamJctIndex).UpdatePipeAreaForLoss(LocalDiaChangeType)
			End If
			Call UpdateFrictionFactor(diaChangeType)
		End If
		' UpdateInsulationData can change the layer thickness. If the total moves beyond the
		' 0.99999 tolerance, the reduced solver values computed earlier are stale and are
		' recomputed from the new thickness.
		If InternalInsulationExists Then
			PreviousInsulationThicknessFt = InternalInsulationTotalThicknessFt()
			Call UpdateInsulationData(LocalDiaChangeType)
			If Not NearRealNumbers(PreviousInsulationThicknessFt, InternalInsulationTotalThicknessFt(), 0.99999) Then
				mvarSolverIDFeetReduced = ReducedHydraulicDiameterForInternalInsulation(LocalDiaChangeType, False)
				mvarSolverAreaSqFtReduced = ReducedAreaForInternalInsulation(LocalDiaChangeType, False)
				If Geometry = 4 Then
					mvarSolverDuctWidthFeetReduced = ReducedDuctDimensionForInternalInsulation(DuctWidthFeet, False)
					mvarSolverDuctHeightFeetReduced = ReducedDuctDimensionForInternalInsulation(DuctHeightFeet, False)
				End If
			End If
		Else
			Call UpdateInsulationData(LocalDiaChangeType)
		End If
		' Loss K and volume are refreshed last, after the new geometry has been stored.
		Call UpdateAdditionalLossK(LocalDiaChangeType)
		Call CalcPipeVolume(False)

	End Sub
	
	''' <summary>
	''' Sums the solver thickness of layers 3 to 5 that are both flagged internal (-1) and applied.
	''' Example: 0.05 and 0.02 ft give 0.07 ft.
	''' </summary>
	Private Function InternalInsulationTotalThicknessFt() As Single
		Dim LayerIndex As Integer
	
		InternalInsulationTotalThicknessFt = 0
		For LayerIndex = 3 To 5
			With mvarHTResistance(LayerIndex)
				If (.InternalResistanceFlag = -1 And .Applied) Then
					InternalInsulationTotalThicknessFt = InternalInsulationTotalThicknessFt + mvarHTResistance(LayerIndex).ThicknessFeet(diaChangeEnum.diaSolver)
				End If
			End With
		Next LayerIndex

	End Function
	
	''' <summary>
	''' Existence is decided by layer 3 alone. It also requires XTS to be disabled, or enabled with
	''' the adiabatic heat transfer model.
	''' </summary>
	Private Sub CheckInternalInsulationExists()
		
		With mvarHTResistance(3)
			If (.InternalResistanceFlag = -1 And .Applied) Then
				If Not XTSEnabled OrElse (XTSEnabled And HeatTransferModel = GlobalDeclarations.HT.Adiabatic) Then
					InternalInsulationExists = True
				Else
					InternalInsulationExists = False
				End If
			Else
				InternalInsulationExists = False
			End If
		End With

	End Sub

	Private Function ReducedDuctDimensionForInternalInsulation(ByVal DuctWidthOrHeightFt As Single, Optional ByRef ErrorFlag As Boolean = False) As Single

		If EXE_Mode Then
			On Error Resume Next
		End If

		Dim ReducedDimension As Single

		ReducedDimension = DuctWidthOrHeightFt

		' Insulation lines both faces, so twice the total thickness is removed: a 2 ft side with
		' 0.1 ft gives 1.8 ft. A result at or below 0 clamps to 0.001 and sets ErrorFlag. When
		' mvarGeometry is not 4, the dimension comes back unchanged.
		If mvarGeometry = 4 Then
			ReducedDimension = ReducedDimension - 2 * InternalInsulationTotalThicknessFt()
			If ReducedDimension <= 0 Then
				ReducedDimension = 0.001
				ErrorFlag = True
			End If
		End If

		ReducedDuctDimensionForInternalInsulation = ReducedDimension

	End Function

End Class
