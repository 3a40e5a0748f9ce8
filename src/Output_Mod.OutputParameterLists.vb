' Maintains the output parameter lists that other code displays and exports. It relabels the
' slurry parameters for the current slurry type, repairs display units that no longer fit a
' parameter's unit family, and fills list and combo controls with the selectable parameters of a
' component type. It also derives the pipe internal display order from the pipe display order and
' writes grids and trees to file numbers the caller has already opened. The shared state is the
' 1-based parameter arrays in ComponentData and OutputData's display-order arrays with their used
' counts. CheckOutputUnits and SetPipeInternalOutputs read whatever orders and counts are current
' when they are called.
Option Strict Off
Option Explicit On

Imports System.IO
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList
Imports MatLibArrow11.MatSIFileIO
Imports System.Text.Json

Partial Module Output_Mod
	''' <summary>
	''' Writes each parameter of the listed sets to OutputParameters.txt in the current working
	''' directory as name, description and VRText separated by tabs. A StreamWriter given only a
	''' path overwrites the file rather than appending.
	''' </summary>
	Private Sub PrintParametersToFile()
		Dim WriteFile As New StreamWriter("OutputParameters.txt")

		Dim tempOutputParam As OutputParameter
		Dim tempOutputParamSet As OutputParameter()

		For Each tempOutputParamSet In {ComponentData.PipeOutputParams, ComponentData.JctOutputParams, ComponentData.PipeInternalParams,
									ComponentData.PipeOptOutputParams, ComponentData.PumpSumOutputParams, ComponentData.ValveSumOutputParams,
									ComponentData.HexSumOutputParams, ComponentData.TankSumOutputParams, ComponentData.CostReportOutputParams,
									ComponentData.PipeHTOutputParams, ComponentData.SlurryOutputParams, ComponentData.ForceSumOutputParams}


			' The divider is written before each of the twelve sets even when a set is Nothing, so
			' sets can still be told apart by their position in the file.
			WriteFile.WriteLine("====================")

			If tempOutputParamSet IsNot Nothing Then
				For Each tempOutputParam In tempOutputParamSet
					' Entries that are Nothing are skipped without writing a line.
					If tempOutputParam IsNot Nothing Then WriteFile.WriteLine(tempOutputParam.OutputCtrlName + vbTab + tempOutputParam.Description + vbTab + tempOutputParam.VRText)
				Next tempOutputParam
			End If

		Next tempOutputParamSet


		' Close flushes buffered text, so lines written above may not reach the file until this
		' runs.
		WriteFile.Close()
	End Sub

	''' <summary>
	''' Relabels seven fixed positions of the slurry parameter array so they name Iw for the simple
	''' slurry type and If for every other type. Position 7 gets name, header and description; 36
	''' and 37 get name and header only; 44 to 47 get name and description only.
	''' </summary>
	Friend Sub ChangeSlurryOutputParameters(LocalOutputParams() As OutputParameter)
		Dim tempOuputParam As OutputParameter

		' The positions are hard-coded, so reordering the slurry parameter array requires changing
		' these indices too.
		tempOuputParam = LocalOutputParams(7)

		If SystemData.SlurryType = GlobalDeclarations.slrSlurryTypeEnum.slurrytypeSimple Then
			tempOuputParam.OutputCtrlName = "Iw"
			tempOuputParam.SetHeaderText("Iw")
			tempOuputParam.Description = "Head loss of clear water only per length of pipe - does not include the added head gradient due to slurry"
		Else
			tempOuputParam.OutputCtrlName = "If"
			tempOuputParam.SetHeaderText("If")
			tempOuputParam.Description = "Head loss of clear fluid only per length of pipe - does not include the added head gradient due to slurry"
		End If
		' OutputParameter is a reference type, so the edits above stay on the array element;
		' clearing the local only drops this reference.
		tempOuputParam = Nothing

		tempOuputParam = LocalOutputParams(36)
		If SystemData.SlurryType = GlobalDeclarations.slrSlurryTypeEnum.slurrytypeSimple Then
			tempOuputParam.OutputCtrlName = "Im - Iw / Sm - Sw"
			tempOuputParam.SetHeaderText("(Im - Iw) / (Sm - Sw)")
		Else
			tempOuputParam.OutputCtrlName = "Im - If / Sm - Sf"
			tempOuputParam.SetHeaderText("(Im - If) / (Sm - Sf)")
		End If
		tempOuputParam = Nothing

		tempOuputParam = LocalOutputParams(37)
		If SystemData.SlurryType = GlobalDeclarations.slrSlurryTypeEnum.slurrytypeSimple Then
			tempOuputParam.OutputCtrlName = "Im - Iw"
			tempOuputParam.SetHeaderText("Im - Iw")
		Else
			tempOuputParam.OutputCtrlName = "Im - If"
			tempOuputParam.SetHeaderText("Im - If")
		End If
		tempOuputParam = Nothing

		tempOuputParam = LocalOutputParams(44)
		If SystemData.SlurryType = GlobalDeclarations.slrSlurryTypeEnum.slurrytypeSimple Then
			tempOuputParam.OutputCtrlName = "Velocity Standard (at Jm equals Iw)"
			tempOuputParam.Description = "Mean velocity of slurry based on entire pipe diameter when Jm = Iw with horizontal orientation"
		Else
			tempOuputParam.OutputCtrlName = "Velocity Standard (at Jm equals If)"
			tempOuputParam.Description = "Mean velocity of slurry based on entire pipe diameter when Jm = If with horizontal orientation"
		End If
		tempOuputParam = Nothing

		tempOuputParam = LocalOutputParams(45)
		If SystemData.SlurryType = GlobalDeclarations.slrSlurryTypeEnum.slurrytypeSimple Then
			tempOuputParam.OutputCtrlName = "Jm Standard (at Jm equals Iw)"
			tempOuputParam.Description = "Value of head loss of slurry mixture per length of pipe which equals Iw with horizontal orientation"
		Else
			tempOuputParam.OutputCtrlName = "Jm Standard (at Jm equals If)"
			tempOuputParam.Description = "Value of head loss of slurry mixture per length of pipe which equals If with horizontal orientation"
		End If
		tempOuputParam = Nothing

		tempOuputParam = LocalOutputParams(46)
		If SystemData.SlurryType = GlobalDeclarations.slrSlurryTypeEnum.slurrytypeSimple Then
			tempOuputParam.OutputCtrlName = "Volumetric Flow Standard (at Jm equals Iw)"
			tempOuputParam.Description = "Volumetric flow rate of slurry when Jm = Iw with horizontal orientation"
		Else
			tempOuputParam.OutputCtrlName = "Volumetric Flow Standard (at Jm equals If)"
			tempOuputParam.Description = "Volumetric flow rate of slurry when Jm = If with horizontal orientation"
		End If
		tempOuputParam = Nothing

		tempOuputParam = LocalOutputParams(47)
		If SystemData.SlurryType = GlobalDeclarations.slrSlurryTypeEnum.slurrytypeSimple Then
			tempOuputParam.OutputCtrlName = "Mass Flow Standard (at Jm equals Iw)"
			tempOuputParam.Description = "Mass flow rate of slurry when Jm = Iw with horizontal orientation"
		Else
			tempOuputParam.OutputCtrlName = "Mass Flow Standard (at Jm equals If)"
			tempOuputParam.Description = "Mass flow rate of slurry when Jm = If with horizontal orientation"
		End If
		tempOuputParam = Nothing

		' Runs only after every relabelling above is done, so it sees the final names.
		LanguageObj.UpdateLanguage(False, False)


	End Sub




	''' <summary>
	''' Each call pairs one parameter array with the display-order array and shown count that
	''' OutputData keeps for the same output type, so only units actually shown are checked.
	''' </summary>
	Friend Sub CheckOutputUnits()
		'for each output edit style object of
		'specific output parameter types, verify that units are still valid
		With OutputData
			CheckAndResetOutputUnits(PipeOutputParams, .DisplayOrderPipe, .NumPipeParamsUsed)
			CheckAndResetOutputUnits(JctOutputParams, .DisplayOrderJct, .NumJctParamsUsed)
			CheckAndResetOutputUnits(PipeTransOutputParams, .DisplayOrderPipeTrans, .NumPipeTransParamsUsed)
			CheckAndResetOutputUnits(JctTransOutputParams, .DisplayOrderJctTrans, .NumJctTransParamsUsed)
			CheckAndResetOutputUnits(PumpSumOutputParams, .DisplayOrderPumpSum, .NumPumpSumParamsUsed)
			CheckAndResetOutputUnits(HexSumOutputParams, .DisplayOrderHexSum, .NumHexSumParamsUsed)
			CheckAndResetOutputUnits(ValveSumOutputParams, .DisplayOrderValveSum, .NumValveSumParamsUsed)
			CheckAndResetOutputUnits(TankSumOutputParams, .DisplayOrderTankSum, .NumTankSumParamsUsed)
			CheckAndResetOutputUnits(PumpTransSumOutputParams, .DisplayOrderPumpTrans, .NumPumpTransSumParamsUsed)
			CheckAndResetOutputUnits(HexTransSumOutputParams, .DisplayOrderHexTrans, .NumHexTransSumParamsUsed)
			CheckAndResetOutputUnits(ValveTransSumOutputParams, .DisplayOrderValveTrans, .NumValveTransSumParamsUsed)
			CheckAndResetOutputUnits(TankTransSumOutputParams, .DisplayOrderTankTrans, .NumTankTransSumParamsUsed)
			CheckAndResetOutputUnits(PipeOptOutputParams, .DisplayOrderPipeOpt, .NumPipeOptParamsUsed)
			CheckAndResetOutputUnits(CostReportOutputParams, .DisplayOrderCostReport, .NumCostReportParamsUsed)
			CheckAndResetOutputUnits(PipeHTOutputParams, .DisplayOrderPipeHT, .NumPipeHTParamsUsed)
			CheckAndResetOutputUnits(SlurryOutputParams, .DisplayOrderSlurry, .NumSlurryParamsUsed)
		End With

	End Sub

	''' <summary>
	''' Walks display positions 1 to NumShown. For each parameter with units, it replaces the stored
	''' display units with ParameterData.PreferredUnits of the parameter's UnitType when those units
	''' do not exist or fail IsUnitsInFamily. Example: if a parameter's UnitType is the length
	''' family and its stored units belong to another family, the preferred length units are written
	''' back into OutputOrder(j).
	''' </summary>
	Private Sub CheckAndResetOutputUnits(ByRef LocalOutputObj() As OutputParameter, ByRef OutputOrder() As OutputDisplayStruct, ByRef NumShown As Integer)
		Dim j As Integer
		Dim OutputParamID As Integer

		For j = 1 To NumShown
			' Display position j and the array index differ, so the parameter is found through
			' ParamID.
			OutputParamID = OutputOrder(j).ParamID
			'if the output has a format,
			If LocalOutputObj(OutputParamID) IsNot Nothing Then
				With LocalOutputObj(OutputParamID)
					' Parameters whose UsesUnits is False, or whose UnitType is -1, keep their
					' display units untouched; And evaluates both sides.
					If .UsesUnits And .UnitType <> -1 Then
						If Not UnitsExist(OutputOrder(j).OutputDisplayUnits) Then
							'if the unit portion of the output format is bad, then reset it to a default value
							OutputOrder(j).OutputDisplayUnits = ParameterData.PreferredUnits(.UnitType)
						Else
							'if the parameter has units, check to see that it is in the same unit family
							If Not IsUnitsInFamily(.UnitType, OutputOrder(j).OutputDisplayUnits) Then
								'if not, reset it
								OutputOrder(j).OutputDisplayUnits = ParameterData.PreferredUnits(.UnitType)
							End If
						End If
					End If
				End With
			End If
		Next

	End Sub


	''' <summary>
	''' Fills List1 with the names of one component type's parameters that pass the display filters,
	''' passing each entry's position i along with its name. Steady types read the summary arrays;
	''' transient types read the transient arrays and set IncludeTransient.
	''' </summary>
	Friend Sub LoadOutputParametersIntoList(ByRef List1 As RENVEVIAListBox, ByRef ObjType As objtypesEnum, Optional ByRef AllParameters As Boolean = False, Optional ByRef ShowTextParameters As Boolean = False)
		' With EXE_Mode set, a runtime error anywhere below is skipped and execution continues at
		' the next statement; otherwise errors propagate to the caller.
		If EXE_Mode Then
			On Error Resume Next
		End If
		Dim tempOutputParamSet() As OutputParameter
		Dim OutputParamSetDim As Integer
		Dim IncludeTransient As Boolean
		Dim i As Integer

		'load the wired output parameters for a component type into the list box object List1
		Select Case ObjType
			Case objtypesEnum.objtypePipe
				' Each set is copied into a local array indexed from 1, so the filter loop below
				' treats all types alike; the copy holds references to the same objects.
				OutputParamSetDim = 198
				ReDim tempOutputParamSet(OutputParamSetDim)
				For i = 1 To OutputParamSetDim
					tempOutputParamSet(i) = ComponentData.PipeOutputParams(i)
				Next i
				IncludeTransient = False
			Case objtypesEnum.objtypePipeTransient
				OutputParamSetDim = 198
				ReDim tempOutputParamSet(OutputParamSetDim)
				For i = 1 To OutputParamSetDim
					tempOutputParamSet(i) = ComponentData.PipeTransOutputParams(i)
				Next i
				IncludeTransient = True
			Case objtypesEnum.objtypeJct
				OutputParamSetDim = 70
				ReDim tempOutputParamSet(OutputParamSetDim)
				For i = 1 To OutputParamSetDim
					tempOutputParamSet(i) = ComponentData.JctOutputParams(i)
				Next i
				IncludeTransient = False
			Case objtypesEnum.objtypeJctTransient
				OutputParamSetDim = 70
				ReDim tempOutputParamSet(OutputParamSetDim)
				For i = 1 To OutputParamSetDim
					tempOutputParamSet(i) = ComponentData.JctTransOutputParams(i)
				Next i
				IncludeTransient = True
			Case objtypesEnum.objtypePumpSummary
				OutputParamSetDim = 55
				ReDim tempOutputParamSet(OutputParamSetDim)
				For i = 1 To OutputParamSetDim
					tempOutputParamSet(i) = ComponentData.PumpSumOutputParams(i)
				Next i
				IncludeTransient = False
			Case objtypesEnum.objtypePumpTransient
				OutputParamSetDim = 55
				ReDim tempOutputParamSet(OutputParamSetDim)
				For i = 1 To OutputParamSetDim
					tempOutputParamSet(i) = ComponentData.PumpTransSumOutputParams(i)
				Next i
				IncludeTransient = True
			Case objtypesEnum.objtypeValveSummary
				OutputParamSetDim = 31
				ReDim tempOutputParamSet(OutputParamSetDim)
				For i = 1 To OutputParamSetDim
					tempOutputParamSet(i) = ComponentData.ValveSumOutputParams(i)
				Next i
				IncludeTransient = False
			Case objtypesEnum.objtypeValveTransient
				OutputParamSetDim = 31
				ReDim tempOutputParamSet(OutputParamSetDim)
				For i = 1 To OutputParamSetDim
					tempOutputParamSet(i) = ComponentData.ValveTransSumOutputParams(i)
				Next i
				IncludeTransient = True
			Case objtypesEnum.objtypeHexSummary
				OutputParamSetDim = 25
				ReDim tempOutputParamSet(OutputParamSetDim)
				For i = 1 To OutputParamSetDim
					tempOutputParamSet(i) = ComponentData.HexSumOutputParams(i)
				Next i
				IncludeTransient = False
			Case objtypesEnum.objtypeHexTransient
				OutputParamSetDim = 25
				ReDim tempOutputParamSet(OutputParamSetDim)
				For i = 1 To OutputParamSetDim
					tempOutputParamSet(i) = ComponentData.HexTransSumOutputParams(i)
				Next i
				IncludeTransient = True
			Case objtypesEnum.objtypeTankSummary
				OutputParamSetDim = 16
				ReDim tempOutputParamSet(OutputParamSetDim)
				For i = 1 To OutputParamSetDim
					tempOutputParamSet(i) = ComponentData.TankSumOutputParams(i)
				Next i
				IncludeTransient = False
			Case objtypesEnum.objtypeTankTransient
				OutputParamSetDim = 16
				ReDim tempOutputParamSet(OutputParamSetDim)
				For i = 1 To OutputParamSetDim
					tempOutputParamSet(i) = ComponentData.TankTransSumOutputParams(i)
				Next i
				IncludeTransient = True
			Case objtypesEnum.objtypeCostReport
			Case objtypesEnum.objtypeSlurryOutput
			Case objtypesEnum.objtypePipeHTOutput
		End Select

		List1.BindStart()
		List1.BindEnd()

		Dim tempOutputParam As OutputParameter
		' Filter example: a DisplayStatus of 0 is listed only when AllParameters is True, and a
		' negative status is never listed. A transient type also needs ArchiveTransient, and a
		' text-only output also needs ShowTextParameters.
		For i = 1 To OutputParamSetDim
			tempOutputParam = tempOutputParamSet(i)
			If tempOutputParam.DisplayStatus >= 0 Then
				If AllParameters Or tempOutputParam.DisplayStatus > 0 Then
					If Not IncludeTransient Or tempOutputParam.ArchiveTransient Then
						If ShowTextParameters Or (Not tempOutputParam.TextOnlyOutput) Then
							List1.RENVEVIAListAdd(tempOutputParam.OutputCtrlName, i)
						End If
					End If
				End If
			End If
			tempOutputParam = Nothing
		Next i
		' Clearing the local copy only drops references; the ComponentData arrays keep their
		' objects.
		For i = 1 To OutputParamSetDim
			tempOutputParamSet(i) = Nothing
		Next i
	End Sub

	''' <summary>
	''' Combo box counterpart with the same filters, except that the pipe, junction and heat
	''' exchanger transient sets are compacted first. Each entry is added with the parameter's ID
	''' instead of its position, since after compaction positions no longer match IDs.
	''' </summary>
	Friend Sub LoadOutputParametersIntoList(ByRef List1 As RENVEVIAComboBox, ByRef ObjType As objtypesEnum, Optional ByRef AllParameters As Boolean = False, Optional ByRef ShowTextParameters As Boolean = False)
		Dim tempOutputParamSet() As OutputParameter
		Dim OutputParamSetDim As Integer
		Dim IncludeTransient As Boolean
		Dim i As Integer

		If EXE_Mode Then
			On Error Resume Next
		End If
		Select Case ObjType
			Case objtypesEnum.objtypePipe
				OutputParamSetDim = 198
				ReDim tempOutputParamSet(OutputParamSetDim)
				For i = 1 To OutputParamSetDim
					tempOutputParamSet(i) = ComponentData.PipeOutputParams(i)
				Next i
				IncludeTransient = False
			Case objtypesEnum.objtypePipeTransient
				OutputParamSetDim = 198
				ReDim tempOutputParamSet(OutputParamSetDim)
				Dim tempint As Integer
				tempint = 0
				For i = 1 To OutputParamSetDim
					' Volume, IncompVolume and CumulativeCondensate are dropped. tempint counts
					' the kept entries, so they stay packed from index 1 and the dimension shrinks
					' to that count. Example: if all three are dropped from 198, entries 1 to 195
					' remain.
					Select Case ComponentData.PipeTransOutputParams(i).ID
						Case PipeOutputParamID.Volume, PipeOutputParamID.IncompVolume, PipeOutputParamID.CumulativeCondensate
						Case Else
							tempint = tempint + 1
							tempOutputParamSet(tempint) = ComponentData.PipeTransOutputParams(i)
					End Select
				Next i
				OutputParamSetDim = tempint
				IncludeTransient = True
			Case objtypesEnum.objtypeJct
				OutputParamSetDim = 70
				ReDim tempOutputParamSet(OutputParamSetDim)
				For i = 1 To OutputParamSetDim
					tempOutputParamSet(i) = ComponentData.JctOutputParams(i)
				Next i
				IncludeTransient = False
			Case objtypesEnum.objtypeJctTransient
				OutputParamSetDim = 70
				ReDim tempOutputParamSet(OutputParamSetDim)
				Dim tempint As Integer
				tempint = 0
				For i = 1 To OutputParamSetDim
					' Same compaction as for pipes, using the junction IDs.
					Select Case ComponentData.JctTransOutputParams(i).ID
						Case JctOutputParamID.Volume, JctOutputParamID.IncompVolume, JctOutputParamID.CumulativeCondensate
						Case Else
							tempint = tempint + 1
							tempOutputParamSet(tempint) = ComponentData.JctTransOutputParams(i)
					End Select
				Next i
				OutputParamSetDim = tempint
				IncludeTransient = True
			Case objtypesEnum.objtypePumpSummary
				OutputParamSetDim = 55
				ReDim tempOutputParamSet(OutputParamSetDim)
				For i = 1 To OutputParamSetDim
					tempOutputParamSet(i) = ComponentData.PumpSumOutputParams(i)
				Next i
				IncludeTransient = False
			Case objtypesEnum.objtypePumpTransient
				OutputParamSetDim = 55
				ReDim tempOutputParamSet(OutputParamSetDim)
				For i = 1 To OutputParamSetDim
					tempOutputParamSet(i) = ComponentData.PumpTransSumOutputParams(i)
				Next i
				IncludeTransient = True
			Case objtypesEnum.objtypeValveSummary
				OutputParamSetDim = 31
				ReDim tempOutputParamSet(OutputParamSetDim)
				For i = 1 To OutputParamSetDim
					tempOutputParamSet(i) = ComponentData.ValveSumOutputParams(i)
				Next i
				IncludeTransient = False
			Case objtypesEnum.objtypeValveTransient
				OutputParamSetDim = 31
				ReDim tempOutputParamSet(OutputParamSetDim)
				For i = 1 To OutputParamSetDim
					tempOutputParamSet(i) = ComponentData.ValveTransSumOutputParams(i)
				Next i
				IncludeTransient = True
			Case objtypesEnum.objtypeHexSummary
				OutputParamSetDim = 25
				ReDim tempOutputParamSet(OutputParamSetDim)
				For i = 1 To OutputParamSetDim
					tempOutputParamSet(i) = ComponentData.HexSumOutputParams(i)
				Next i
				IncludeTransient = False
			Case objtypesEnum.objtypeHexTransient
				Dim tempint As Integer
				OutputParamSetDim = 25
				ReDim tempOutputParamSet(OutputParamSetDim)
				tempint = 0
				For i = 1 To OutputParamSetDim
					' The listed IDs are kept only when IsHeatTransferModeled returns True; every
					' other ID is kept, and compaction works as for pipes.
					Select Case ComponentData.HexTransSumOutputParams(i).ID
						Case 5, 6, 7, 10, 14, 15, 17, 23, 24, 25
							If IsHeatTransferModeled() Then
								tempint = tempint + 1
								tempOutputParamSet(tempint) = ComponentData.HexTransSumOutputParams(i)
							End If
						Case Else
							tempint = tempint + 1
							tempOutputParamSet(tempint) = ComponentData.HexTransSumOutputParams(i)
					End Select
				Next i
				OutputParamSetDim = tempint
				IncludeTransient = True

			Case objtypesEnum.objtypeTankSummary
				OutputParamSetDim = 16
				ReDim tempOutputParamSet(OutputParamSetDim)
				For i = 1 To OutputParamSetDim
					tempOutputParamSet(i) = ComponentData.TankSumOutputParams(i)
				Next i
				IncludeTransient = False
			Case objtypesEnum.objtypeTankTransient
				OutputParamSetDim = 16
				ReDim tempOutputParamSet(OutputParamSetDim)
				For i = 1 To OutputParamSetDim
					tempOutputParamSet(i) = ComponentData.TankTransSumOutputParams(i)
				Next i
				IncludeTransient = True
			Case objtypesEnum.objtypeCostReport
			Case objtypesEnum.objtypeSlurryOutput
			Case objtypesEnum.objtypePipeHTOutput
		End Select

		List1.BindStart()
		List1.BindEnd()

		Dim tempOutputParam As OutputParameter
		For i = 1 To OutputParamSetDim
			tempOutputParam = tempOutputParamSet(i)
			If tempOutputParam.DisplayStatus >= 0 Then
				If AllParameters Or tempOutputParam.DisplayStatus > 0 Then
					If Not IncludeTransient Or tempOutputParam.ArchiveTransient Then
						If ShowTextParameters Or (Not tempOutputParam.TextOnlyOutput) Then
							' ID is passed rather than i so an entry still names the right
							' parameter after compaction.
							List1.RENVEVIAListAdd(tempOutputParam.OutputCtrlName, tempOutputParam.ID)
						End If
					End If
				End If
			End If
			tempOutputParam = Nothing
		Next i
		For i = 1 To OutputParamSetDim
			tempOutputParamSet(i) = Nothing
		Next i
	End Sub

	''' <summary>
	''' Rebuilds the pipe internal display order from the pipe display order. All 33 internal
	''' parameters are first reset to noDisplay, and SegmentLength takes column 1. Each shown pipe
	''' output that maps to an internal parameter then adds that parameter once, in the order first
	''' met, marked ForcedDisplay; anything not added stays hidden.
	''' </summary>
	Friend Sub SetPipeInternalOutputs()
		Dim i As Integer
		Dim ParamID As Integer
		' Indexed by internal parameter ID up to 33; it stops the same internal column from being
		' added twice.
		Dim Included(33) As Boolean

		If EXE_Mode Then
			On Error Resume Next
		End If

		' ReDim without Preserve discards the previous order, so each call starts fresh.
		ReDim OutputData.DisplayOrderPipeInternal(33)

		For i = 1 To 33
			PipeInternalParams(i).DisplayStatus = OutputStatus.noDisplay
		Next i

		With OutputData
			.NumPipeInternalParamsUsed = 1
			.DisplayOrderPipeInternal(.NumPipeInternalParamsUsed).ParamID = PipeInternalParamID.SegmentLength
			' SegmentLength reuses the units chosen for the pipe SegLength output when that output
			' is shown, so both columns agree; otherwise the preferred length units apply.
			If IsPipeOutputParameterUsed(PipeOutputParamID.SegLength) Then
				.DisplayOrderPipeInternal(.NumPipeInternalParamsUsed).OutputDisplayUnits = GetOutputUnitsForType(objtypesEnum.objtypePipe, PipeOutputParamID.SegLength)
			Else
				.DisplayOrderPipeInternal(.NumPipeInternalParamsUsed).OutputDisplayUnits = ComponentData.ParameterData.PreferredUnits(UnitFamilyEnum.LengthData)
			End If
			.DisplayOrderPipeInternal(.NumPipeInternalParamsUsed).GridColumn = .NumPipeInternalParamsUsed

			PipeInternalParams(PipeInternalParamID.SegmentLength).DisplayStatus = OutputStatus.ForcedDisplay
			Included(PipeInternalParamID.SegmentLength) = True

			For i = 1 To .NumPipeParamsUsed
				ParamID = 0
				' Several pipe outputs, such as ReynoldsSP, ReynoldsS and ReynoldsM, map to one
				' internal parameter. ParamID stays 0 for pipe outputs that match no case.
				Select Case .DisplayOrderPipe(i).ParamID
					Case PipeOutputParamID.JmPluggedNoWall, PipeOutputParamID.JmPlugged, PipeOutputParamID.JmSettled
						ParamID = PipeInternalParamID.Jm
					Case PipeOutputParamID.ReynoldsSP, PipeOutputParamID.ReynoldsS, PipeOutputParamID.ReynoldsM
						ParamID = PipeInternalParamID.ReynoldsNoWall
					Case PipeOutputParamID.LaminarReynoldsM, PipeOutputParamID.LaminarReynoldsS, PipeOutputParamID.LaminarReynoldsSP
						ParamID = PipeInternalParamID.ReynoldsLam
					Case PipeOutputParamID.TurbulentReynoldsM, PipeOutputParamID.TurbulentReynoldsS, PipeOutputParamID.TurbulentReynoldsSP
						ParamID = PipeInternalParamID.ReynoldsTurb
					Case PipeOutputParamID.FrictionFactorS, PipeOutputParamID.FrictionFactorSP, PipeOutputParamID.FrictionFactorM
						ParamID = PipeInternalParamID.FrictionFactorNoWall
					Case PipeOutputParamID.DiamRatioSP, PipeOutputParamID.DiamRatioS, PipeOutputParamID.DiamRatio
						ParamID = PipeInternalParamID.DiamRatio
					Case PipeOutputParamID.EffRoughnessSP, PipeOutputParamID.EffRoughnessS, PipeOutputParamID.EffRoughness
						ParamID = PipeInternalParamID.EffRoughness
					Case PipeOutputParamID.FrictionGradSinglePhase, PipeOutputParamID.FrictionGradSolid, PipeOutputParamID.FrictionGradMixture
						ParamID = PipeInternalParamID.FrictionGrad
					Case PipeOutputParamID.FroudeS, PipeOutputParamID.FroudeSP, PipeOutputParamID.FroudeM
						ParamID = PipeInternalParamID.FroudeNumber
					Case PipeOutputParamID.ShieldsStdP, PipeOutputParamID.ShieldsStdS, PipeOutputParamID.ShieldsStd
						ParamID = PipeInternalParamID.ShieldsStd
					Case PipeOutputParamID.MoveabilityRatioP, PipeOutputParamID.MoveabilityRatio, PipeOutputParamID.MoveabilityRatioS
						ParamID = PipeInternalParamID.MoveabilityRatio
					Case PipeOutputParamID.VrelativeS, PipeOutputParamID.VrelativeSP, PipeOutputParamID.VrelaitveM
						ParamID = PipeInternalParamID.VRelative
					Case PipeOutputParamID.RmsVelocityM, PipeOutputParamID.RmsVelocityS, PipeOutputParamID.RmsVelocitySP
						ParamID = PipeInternalParamID.RMSVelocity
					Case PipeOutputParamID.VrmsVmRatio, PipeOutputParamID.VrmsVmRatioSP, PipeOutputParamID.VrmsVmRatioS
						ParamID = PipeInternalParamID.VRMSOverMeanV
					Case PipeOutputParamID.IwFlowRegime, PipeOutputParamID.IwNonConsFlowRegime, PipeOutputParamID.IwFlowRegimeSI_Non_Subscript_String
						ParamID = PipeInternalParamID.FlowRegime
					Case 1, 2, 3
						ParamID = 17
					Case 4
						ParamID = 18
					Case 93, 94, 95
						ParamID = 19
					Case 96, 97, 98
						ParamID = 20
					Case 86
						ParamID = 21
					Case 81
						ParamID = 22
					Case 80
						ParamID = 23
					Case 168
						ParamID = 29
					Case 71, 72, 73
						ParamID = 24
					Case 21
						ParamID = 25
					Case 20
						ParamID = 26
					Case 19
						ParamID = 27
					Case 18
						ParamID = 28
					Case 174
						ParamID = 31
					Case 123, 124
						ParamID = 32
					Case 125, 126
						ParamID = 33
				End Select
				' Example: if FroudeS is at pipe position 3 and FroudeM at position 8,
				' FroudeNumber is added once, at the next free column, with the units of FroudeS;
				' FroudeM is then skipped.
				If ParamID > 0 Then
					If Not Included(ParamID) Then
						.NumPipeInternalParamsUsed = .NumPipeInternalParamsUsed + 1
						.DisplayOrderPipeInternal(.NumPipeInternalParamsUsed).ParamID = ParamID
						' Units come from the pipe output that first triggered the entry, so the
						' internal column shows the same units as that pipe column.
						.DisplayOrderPipeInternal(.NumPipeInternalParamsUsed).OutputDisplayUnits = GetOutputUnitsForType(objtypesEnum.objtypePipe, .DisplayOrderPipe(i).ParamID)
						.DisplayOrderPipeInternal(.NumPipeInternalParamsUsed).GridColumn = .NumPipeInternalParamsUsed

						PipeInternalParams(ParamID).DisplayStatus = OutputStatus.ForcedDisplay
						Included(ParamID) = True
					End If
				End If

			Next i


		End With


	End Sub



	'converts an object with an output grid in C1 grid to a comma delim text file.
	Friend Sub ExportGrid(ByRef FileNum As Integer, ByRef Grid1 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, Separator As String, Quote As String)
		' Writes every row of Grid1 as one line to FileNum, which the caller must already have
		' opened for output, since Print and PrintLine write to that file number.
		Dim Row As Integer
		Dim Col As Integer
		Dim StringEntry As String

		With Grid1
			For Row = 0 To .Rows - 1
				' Every column but the last ends with Separator; the last is written by PrintLine
				' below, so each row ends with a line break instead of a trailing separator.
				For Col = 0 To .Cols - 2
					StringEntry = Grid1.TextMatrix(Row, Col)
					StringEntry = StringEntry.Replace(",", "") ' Eliminate any commas so as to not mess up field numbers.
					' Commas are stripped before the IsText test, so "1,234" is tested and, if not
					' text, written as 1234. Text cells are written from the original cell value,
					' passed through CommonStrings.Non_vbCrLf_String and wrapped in Quote, so
					' their commas stay inside the quotes.
					If Not IsText(StringEntry) Then
						Print(FileNum, StringEntry & Separator) ' Just print raw numbers any all.
					Else
						Print(FileNum, Quote & CommonStrings.Non_vbCrLf_String(.TextMatrix(Row, Col)) & Quote & Separator)
					End If
				Next Col
				' The last column gets the same comma stripping and text test as the others.
				StringEntry = Grid1.TextMatrix(Row, .Cols - 1)
				StringEntry = StringEntry.Replace(",", "")  ' Eliminate any commas so as to not mess up field numbers.
				If Not IsText(StringEntry) Then
					PrintLine(FileNum, StringEntry)	' Just print raw numbers any all.
				Else
					PrintLine(FileNum, Quote & CommonStrings.Non_vbCrLf_String(.TextMatrix(Row, .Cols - 1)) & Quote)
				End If
			Next Row
		End With
	End Sub

	''' <summary>
	''' Writes the text of each node's first column as one quoted line, depth-first with a parent
	''' before its children. No indentation is added, so nesting is not recorded in the output.
	''' </summary>
	Friend Sub ExportTree(FileNum As Integer, Tree As TreeList, Quote As String)
		Dim Node As TreeListNode

		For Each Node In Tree.Nodes
			ExportNode(FileNum, Node, Quote)
		Next Node
	End Sub


	''' <summary>
	''' Recursion depth equals the node's depth in the tree, and a node's whole subtree is written
	''' before its next sibling.
	''' </summary>
	Friend Sub ExportNode(FileNum As Integer, Node As TreeListNode, Quote As String)
		' Column 0 is the only column exported for each node.
		PrintLine(FileNum, Quote & Node.GetDisplayText(0) & Quote)
		Dim ChildNode As TreeListNode
        For Each ChildNode In Node.Nodes
            ExportNode(FileNum, ChildNode, Quote)
        Next ChildNode
    End Sub


End Module
