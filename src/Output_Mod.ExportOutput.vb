' Maintains junction delta data, writes the report tabs shown on the input or output window to a
' delimited text file, and supplies helpers for the output and visual-reference settings.
' ExportOutput walks the General, Pipe, Junction and Special collections of a PrintFormat in that
' order. It hands the first control on each selected tab to ExportList, ExportGrid or ExportTree.
' When the output window asks for the extra model data, the same loop runs twice, first over the
' input form and then over the output form, with a banner before each. The remaining functions
' read ComponentData and VisualOutput to report which output parameters, units and design
' requirements are selected, and load unit choices into combos or dictionaries. Option Compare
' Text makes every string comparison here, such as the tab names and "No Warnings",
' case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports System.IO.File
Imports System.Windows.Forms
Imports System.Collections.Generic
Imports System
Partial Module Output_Mod
	''' <summary>
	''' Removes, in place, every junction delta whose upstream or downstream junction tag (taken as
	''' an absolute value) has no junction index. The kept entries are shifted down and NumJctDeltas
	''' is reduced.
	''' </summary>
	Sub CheckJctDeltas()
		
		' CountDeltas is used as a flag: -1 marks the current delta for removal. DeltaOffset
		' counts how many entries have been removed so far.
		Dim CountDeltas, I, J, DeltaOffset As Integer
		DeltaOffset = 0
		For I = 1 To ComponentData.NumJctDeltas
			CountDeltas = 0
			If Workspace_Mod.JctIndexFromTag(System.Math.Abs(ComponentData.JctDeltas(I - DeltaOffset).UpJct)) = 0 Then CountDeltas = -1
			If Workspace_Mod.JctIndexFromTag(System.Math.Abs(ComponentData.JctDeltas(I - DeltaOffset).DownJct)) = 0 Then CountDeltas = -1
			' Under Option Strict Off the integer -1 converts to True and 0 converts to False.
			If CountDeltas Then
				' Shifts every later entry down one slot, copying only the four fields the deltas
				' carry here.
				For J = I + 1 To ComponentData.NumJctDeltas
					ComponentData.JctDeltas(J - DeltaOffset - 1).DeltaType = ComponentData.JctDeltas(J - DeltaOffset).DeltaType
					ComponentData.JctDeltas(J - DeltaOffset - 1).JctDeltaUnits = ComponentData.JctDeltas(J - DeltaOffset).JctDeltaUnits
					ComponentData.JctDeltas(J - DeltaOffset - 1).UpJct = ComponentData.JctDeltas(J - DeltaOffset).UpJct
					ComponentData.JctDeltas(J - DeltaOffset - 1).DownJct = ComponentData.JctDeltas(J - DeltaOffset).DownJct
				Next J
				DeltaOffset = DeltaOffset + 1
			End If
		Next I
		' In the example above, 3 - 1 leaves 2 deltas.
		ComponentData.NumJctDeltas = ComponentData.NumJctDeltas - DeltaOffset
		
	End Sub
	''' <summary>
	''' Separator goes between cells and Quote wraps each text value. When BatchFlagExportOutput is
	''' true, the "Multiple Losses" junction tab is skipped. The file is created or overwritten, and
	''' closed at the end.
	''' </summary>
	Sub ExportOutput(ByVal FileName As String, ByVal Separator As String, ByVal Quote As String, Optional ByVal BatchFlagExportOutput As Object = False)
		
		Dim MyForm As Form
		Dim FileN As Integer
		Dim OutputGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
		Dim PrintList As RENVEVIAListBox
		Dim Marker, MarkerEnd As String
		Dim ActiveType As Integer
		Dim PrintFormat As PrintFormatProps
		Dim ModLine, LineChar, MarkerChar As String
		Dim LineLength As Integer
		Dim InputWasHandled, InputHandledFirstTime As Boolean
		Dim OutputWasHandled, ReferenceWasHandled As Boolean
		PrintFormat = FORMOutput.PrintFormat
		' Errors are ignored only when both the executable mode and the solver error trap are on.
		' Otherwise a failure ends the export with the file still open.
		If EXE_Mode And SolveMod.ErrorTrap Then On Error Resume Next
		' 2 means the input summary window is active and 3 means the output window is active. Any
		' other value leaves the output form's PrintFormat in place and needs one pass.
		ActiveType = FORMMDI.PrimaryWindowActive
		Marker = ""
		MarkerEnd = ""
		FileN = FreeFile()
		FileOpen(FileN, FileName, VB.OpenMode.Output)
		InputHandledFirstTime = False
		InputWasHandled = False
		ReferenceWasHandled = False
		OutputWasHandled = False
		
		'Print out the Model Parameters
		Select Case ActiveType
			Case 2 'Input Summary Sheet (Version1)
				With FORMInput
					FORMMDI.SetActiveForm(FORMInput)
					PrintFormat = .PrintFormat
				End With
			Case 3 'Output
				' With the extra model data requested, the input form is exported first.
				' InputWasHandled then lets the loop end switch to the output form for a second
				' pass.
				If FORMOutput.PrintFormat.PrintModelDataExtra Then
					ActiveType = 2
					With FORMInput
						FORMMDI.SetActiveForm(FORMInput)
						PrintFormat = .PrintFormat
					End With
					InputWasHandled = True
				Else
					' Output formatting must be rebuilt before its PrintFormat is read, so that
					' the Selected/Show flags match the window.
					FORMOutput.SetupPrintFormatting()
					PrintFormat = FORMOutput.PrintFormat
				End If
		End Select
		
		If InputWasHandled Then
			MarkerChar = "="
			ModLine = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "BEGINNING OF INPUT DATA", "", "", "", "", "", "")
			' If the text comes back untranslated (23 characters), ModLine becomes "== BEGINNING
			' OF INPUT DATA ==" (29 characters), and a rule of 29 '=' is printed above and below
			' it.
			ModLine = New String(MarkerChar, 2) & " " & ModLine & " " & New String(MarkerChar, 2)
			LineLength = ModLine.Length
			LineChar = New String(MarkerChar, LineLength)
			PrintLine(FileN, LineChar)
			PrintLine(FileN, ModLine)
			PrintLine(FileN, LineChar)
			PrintLine(FileN, "")
			PrintLine(FileN, "")
		End If
		
		' Each pass exports one form's PrintFormat. The block at the end decides whether a second
		' pass is needed; otherwise it leaves the loop.
		While True
		'Print out the Model Tree branches now
		For	Each PF As PrintInfo In PrintFormat.General.Values
			' Only entries that are both selected and visible are written.
			If PF.Selected And PF.Show Then
				' The Warnings section is left out entirely when its ListBox or TreeList holds a
				' "No Warnings" entry. GoTo CONT1 jumps straight to the next entry.
				If PF.Text = "Warnings" Then
					If TypeOf CType(PF.TabPage, TabPage).Controls(0) Is ListBox Then
						Dim listWarn As ListBox = CType(PF.TabPage, TabPage).Controls(0)
						For Each text As String In listWarn.Items
							If text = "No Warnings" Then
								GoTo CONT1
							End If
						Next
					ElseIf TypeOf CType(PF.TabPage, TabPage).Controls(0) Is TreeList Then
						Dim listWarn As TreeList = CType(PF.TabPage, TabPage).Controls(0)
						For Each node As TreeListNode In listWarn.Nodes
							If node.GetDisplayText(0) = "No Warnings" Then
								GoTo CONT1
							End If
						Next
						
					End If
				End If
				' Model reference information does not come from tab controls. It is printed from
				' OutputData.OutputReference in the ElseIf branch below.
				If PF.Text <> "Model Reference Information" Then
					'Print Text
					PrintLine(FileN, "")
					PrintLine(FileN, PF.Text)
					PrintLine(FileN, "")
					
					'Print items on that tab
					If PF.TabPage.Controls.Count > 0 Then
						If TypeOf CType(PF.TabPage, TabPage).Controls(0) Is ListBox Then
							Dim Listbox1 As ListBox = CType(PF.TabPage, TabPage).Controls(0)
							ExportList(FileN, Listbox1, Separator, Quote)
							PrintLine(FileN, "")
						ElseIf TypeOf CType(PF.TabPage, TabPage).Controls(0) Is C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Then
							Dim FG1 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic = CType(PF.TabPage, TabPage).Controls(0)
							ExportGrid(FileN, FG1, Separator, Quote)
							PrintLine(FileN, "")
						ElseIf TypeOf CType(PF.TabPage, TabPage).Controls(0) Is DevExpress.XtraTreeList.TreeList Then
							Dim TL As TreeList = CType(PF.TabPage, TabPage).Controls(0)
							ExportTree(FileN, TL, Quote)
							PrintLine(FileN, "")
						Else
							' An unsupported control type is recorded as its quoted type name, so
							' that the section is not silently empty.
							PrintLine(FileN, Quote & TypeName(CType(PF.TabPage, TabPage).Controls(0)) & Quote)
							PrintLine(FileN, "")
						End If
					End If
				ElseIf PF.Selected = True Then
					'Output Reference, unlike other elements on the tree diagram is printed here
					PrintLine(FileN, Marker & PF.Text & MarkerEnd)
					PrintLine(FileN, "")
					' Marker and MarkerEnd stay empty throughout, so headings print as plain text.
					PrintLine(FileN, OutputData.OutputReference)
					PrintLine(FileN, "")
					ReferenceWasHandled = True
				End If
			End If
CONT1:		Next PF
		
		'Print out the pipe data the way it appears
		For	Each PF As PrintInfo In PrintFormat.Pipe.Values
			If PF.Selected And PF.Show Then
				If PF.TabPage.Controls.Count > 0 Then
					PrintLine(FileN, "")
					' In batch mode the heading and its blank line are left out, so the file holds
					' only the table data.
					If Not BatchMode Then
						' The "Pipes" tab is headed "Pipe Input Table" on the input pass
						' (ActiveType 2) and "Pipe Output Table" on the output pass.
						If PF.TabPage.Text = "Pipes" Then
							If ActiveType = 2 Then
								PrintLine(FileN, Marker & "Pipe Input Table" & MarkerEnd)
							Else
								PrintLine(FileN, Marker & "Pipe Output Table" & MarkerEnd)
							End If
						Else
							PrintLine(FileN, Marker & PF.TabPage.Text & MarkerEnd)
						End If
						PrintLine(FileN, "")
					End If
					
					' Lists are followed by three blank lines. Grids get one blank line, and only
					' outside batch mode.
					If TypeOf CType(PF.TabPage, TabPage).Controls(0) Is ListBox Then
						Dim Listbox2 As ListBox = CType(PF.TabPage, TabPage).Controls(0)
						ExportList(FileN, Listbox2, Separator, Quote)
						PrintLine(FileN, "")
						PrintLine(FileN, "")
						PrintLine(FileN, "")
					ElseIf TypeOf CType(PF.TabPage, TabPage).Controls(0) Is C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Then 
						'No blank lines at end of Grids
						Dim FG1 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic = CType(PF.TabPage, TabPage).Controls(0)
						ExportGrid(FileN, FG1, Separator, Quote)
						If Not BatchMode Then PrintLine(FileN, "")
					End If
				End If
			End If
		Next PF
		
		'Print out the junction table the way it appears
		For	Each PF As PrintInfo In PrintFormat.Junction.Values
			If PF.Selected And PF.Show Then
				' The optional flag is an Object, so this And is resolved late. A false flag or
				' the default False keeps the tab.
				If BatchFlagExportOutput And PF.TabPage.Text = "Multiple Losses" Then
					GoTo NextPF
				End If
				If PF.TabPage.Controls.Count > 0 Then
					If Not BatchMode Then
						PrintLine(FileN, "")
						' Two tab names get custom headings. Every other tab is headed with its
						' own text followed by " Table".
						If PF.TabPage.Text = "All Junctions" Then
							PrintLine(FileN, Marker & "All Junction Table" & MarkerEnd)
						ElseIf PF.TabPage.Text = "Transient" Then 
							PrintLine(FileN, Marker & "Junction Transient Data" & MarkerEnd)
						Else
							PrintLine(FileN, Marker & PF.TabPage.Text & " Table" & MarkerEnd)
						End If
						PrintLine(FileN, "")
					End If
					If TypeOf CType(PF.TabPage, TabPage).Controls(0) Is ListBox Then
						Dim Listbox2 As ListBox = CType(PF.TabPage, TabPage).Controls(0)
						ExportList(FileN, Listbox2, Separator, Quote)
						PrintLine(FileN, "")
					ElseIf TypeOf CType(PF.TabPage, TabPage).Controls(0) Is C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Then 
						'No blank lines at end of Grids
						Dim FG1 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic = CType(PF.TabPage, TabPage).Controls(0)
						ExportGrid(FileN, FG1, Separator, Quote)
						If Not BatchMode Then PrintLine(FileN, "")
					End If
												
					If Not BatchMode Then
						PrintLine(FileN, "")
						PrintLine(FileN, "")
					End If
				End If
			End If
NextPF:	Next PF
		
		' The sizing summary is written only when automated sizing is used and its form exists.
		If IsAutomatedSizingUsedAny() And Not FormSizingSummary Is Nothing Then
			'Print out the sizing summary
			For	Each PF As PrintInfo In PrintFormat.Special.Values
				If PF.Selected And PF.Show Then
					If PF.Text = "Sizing Summary" Then
						PrintLine(FileN, "")
						PrintLine(FileN, Marker & "Sizing Summary" & MarkerEnd)
						PrintLine(FileN, "")
						'display the text that makes up this object
						Dim SizeString() As String = FormSizingSummary.BuildTreeData().Split(Chr(13))
						For Each S As String In SizeString
							PrintLine(FileN, Quote & S.Replace(Convert.ToChar(10), "").Replace(Chr(9), Quote & Separator & Quote) & Quote)
						Next
						PrintLine(FileN, "")
					End If
				End If
			Next
		End If

		With FORMOutput
			' A second pass happens only once: after the input pass, when the extra data was
			' requested. InputHandledFirstTime stops a third pass, and every other case leaves the
			' loop.
			If ActiveType = 2 Then 'is this the input summary sheet
				If InputWasHandled Then
					If FORMOutput.PrintFormat.PrintModelDataExtra And Not InputHandledFirstTime Then
						PrintLine(FileN, "")
						PrintLine(FileN, "")
						MarkerChar = "="
						ModLine = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "BEGINNING OF OUTPUT DATA", "", "", "", "", "", "")
						ModLine = New String(MarkerChar, 2) & " " & ModLine & " " & New String(MarkerChar, 2)
						LineLength = ModLine.Length
						LineChar = New String(MarkerChar, LineLength)
						PrintLine(FileN, LineChar)
						PrintLine(FileN, ModLine)
						PrintLine(FileN, LineChar)
						PrintLine(FileN, "")
						PrintLine(FileN, "")
						PrintLine(FileN, "")
						InputHandledFirstTime = True
						' Switching to the output form and its PrintFormat makes the next pass
						' export the output tabs.
						ActiveType = 3
						FORMMDI.SetActiveForm(FORMOutput)
						PrintFormat = FORMOutput.PrintFormat
					Else
						Exit While
					End If
				Else
					Exit While
				End If
			Else
				Exit While
			End If
		End With
		End While
		MyForm = Nothing
		OutputGrid = Nothing
		PrintList = Nothing

		' The file is closed only when this line is reached, after the loop ends normally or with
		' errors ignored.
		FileClose(FileN)
	
	End Sub
	
	''' <summary>
	''' Finds the first database, numbered from 1, whose entry at Index is positive. It returns that
	''' value and the database number. If none is positive, DBDefault is 0 and DBIndex is left
	''' unchanged.
	''' </summary>
	Sub GetDBDefault(ByVal Index As Integer, ByRef DBDefault As Integer, ByRef DBIndex As Integer)
		
		Dim CtrlCount As Integer
		DBDefault = 0
		For CtrlCount = 1 To ComponentData.NumDatabases
			If ComponentData.DatabaseObj(CtrlCount)(Index) > 0 Then
				DBDefault = ComponentData.DatabaseObj(CtrlCount)(Index)
				DBIndex = CtrlCount
				Exit For
			End If
		Next CtrlCount
		
	End Sub
	
	''' <summary>
	''' Maps a delta type code to its short label. Any code not listed gives an empty string.
	''' DeltaType is passed ByRef but is only read.
	''' </summary>
	Public Function GetDeltaSymbol(ByRef DeltaType As Integer) As String
		
		Select Case DeltaType
			Case 1 'dP
				GetDeltaSymbol = "dP"
			Case 3 'dPo
				GetDeltaSymbol = "dPo"
			Case 7 'dHGL
				GetDeltaSymbol = "dHGL"
			Case 14
				GetDeltaSymbol = "dT"
			Case 9 'dEGL
				GetDeltaSymbol = "dEGL"
			Case 36 'pipe loss
				GetDeltaSymbol = "dEl"
			Case Else
				GetDeltaSymbol = ""
		End Select
		
	End Function
	
	''' <summary>
	''' Returns True (-1 as an Integer) when the junction output parameter's DisplayStatus is
	''' positive, and 0 otherwise.
	''' </summary>
	Public Function IsJctOutputParameterUsed(ByVal Index As Integer) As Integer

		If EXE_Mode Then On Error Resume Next
		If ComponentData.JctOutputParams(Index).DisplayStatus > 0 Then
			IsJctOutputParameterUsed = True
		Else
			IsJctOutputParameterUsed = 0
		End If

	End Function
	
	''' <summary>
	''' Same test as the junction version, applied to the pipe output parameters.
	''' </summary>
	Public Function IsPipeOutputParameterUsed(ByVal Index As Integer) As Integer
		
		If EXE_Mode Then On Error Resume Next
		If ComponentData.PipeOutputParams(Index).DisplayStatus > 0 Then
			IsPipeOutputParameterUsed = True
		Else
			IsPipeOutputParameterUsed = 0
		End If
		
	End Function
	
	''' <summary>
	''' Reports TSChecked at the first visual-reference row for InOutType whose stored parameter ID
	''' equals ParamID, and TSUnchecked if no row matches. When a parameter uses units, the input
	''' and pump/valve cases also require the row's units to equal the display units at
	''' DisplayOrderParamIndex. Callers in those cases must therefore pass DisplayOrderGroup.
	''' </summary>
	Friend Function GetVRParameterCheckEnum(ByRef InOutType As Integer, ByRef FilterType As Integer, ByVal GroupEnum As ComponentData.OutputParamGroupEnum, ByVal ParamGroup() As OutputParameter, ByRef ParamID As Integer, Optional ByVal DisplayOrderParamIndex As Integer = 0, Optional ByVal DisplayOrderGroup() As ComponentData.OutputDisplayStruct = Nothing) As CheckEnum
		
		Dim VRNumGroup() As Integer
		Dim VRParamIDGroup(,) As Integer
		Dim VRUnitsGroup(,) As String
		Dim Ctrlcount As Integer
		
		If EXE_Mode Then On Error Resume Next
		With VisualOutput
			VRNumGroup = .GetVRNumGroupArray(GroupEnum)
			VRParamIDGroup = .GetVRParamIDGroupArray(GroupEnum)
			VRUnitsGroup = .GetVRUnitsGroupArray(GroupEnum)
			' The row arrays are indexed by InOutType and then by a row number from 1 to the count
			' in VRNumGroup.
			For Ctrlcount = 1 To VRNumGroup(InOutType)
				If InOutType = 1 And FilterType = 0 Then
					If VRParamIDGroup(InOutType, Ctrlcount) = ParamID Then 'ParamID just passes through for jct/trans/all jct/pipe, can have 0 for parameter operational status summary
						If ParamGroup(ParamID).UsesUnits Then
							If VRUnitsGroup(InOutType, Ctrlcount) = DisplayOrderGroup(DisplayOrderParamIndex).OutputDisplayUnits Then
								GetVRParameterCheckEnum = CheckEnum.TSChecked
								Exit Function
							End If
						Else
							GetVRParameterCheckEnum = CheckEnum.TSChecked
							Exit Function
						End If
					End If
				ElseIf InOutType = 2 And FilterType = 0 Then
					' Reset on every row, so it is nonzero only when this row's stored ID matches
					' ParamID.
					Dim PmpValveNum As Integer = 0
					If VRParamIDGroup(InOutType, Ctrlcount) = ParamID Then PmpValveNum = Ctrlcount
					If PmpValveNum > 0 Then
						' The signed ParamID is compared with the stored ID, but the absolute
						' values of the parameter ID and display index are used as array indexes.
						If ParamGroup(Math.Abs(ParamID)).UsesUnits Then
							If VRUnitsGroup(InOutType, Ctrlcount) = DisplayOrderGroup(Math.Abs(DisplayOrderParamIndex)).OutputDisplayUnits Then
								GetVRParameterCheckEnum = CheckEnum.TSChecked
								Exit Function
							End If
						Else
							GetVRParameterCheckEnum = CheckEnum.TSChecked
							Exit Function
						End If
					End If
				Else
					' For other type and filter combinations, a matching ID is enough and units
					' are not checked.
					If VRParamIDGroup(InOutType, Ctrlcount) = ParamID Then
						GetVRParameterCheckEnum = CheckEnum.TSChecked
						Exit Function
					End If
				End If
			Next Ctrlcount
		End With
		GetVRParameterCheckEnum = CheckEnum.TSUnchecked
		
	End Function
	
	
	''' <summary>
	''' Scans the constraint sets of the requested design requirement kind for one whose selection
	''' for InOutType equals DRIndex. The first match gives TSChecked. Unlisted kinds, or no match,
	''' give TSUnchecked.
	''' </summary>
	Friend Function GetVRParameterDesignRequirementCheckEnum(ByRef InOutType As Integer, ByVal DRType As Optimization_Mod.DesignRequirementTypeEnum, ByVal DRIndex As Integer) As CheckEnum
		
		Dim Index As Integer
		
		With VisualOutput
			Select Case DRType
				Case DesignRequirementTypeEnum.DesReqsPipes
					For Index = 1 To Optimization_Mod.PipeConstraints.NumConstraintSets
						If .PipeDesignRequirements(InOutType, Index) = DRIndex Then
							GetVRParameterDesignRequirementCheckEnum = CheckEnum.TSChecked
							Exit Function
						End If
					Next Index
				Case DesignRequirementTypeEnum.DesReqsJcts
					For Index = 1 To Optimization_Mod.JctConstraints.NumConstraintSets
						If .JctDesignRequirements(InOutType, Index) = DRIndex Then
							'Check if the user-selected value of the parameter exists in the available values array
							GetVRParameterDesignRequirementCheckEnum = CheckEnum.TSChecked
							Exit Function
						End If
					Next Index
				Case DesignRequirementTypeEnum.DesReqsPmps
					For Index = 1 To Optimization_Mod.PumpConstraints.NumConstraintSets
						If .PumpDesignRequirements(InOutType, Index) = DRIndex Then
							'Check if the user-selected value of the parameter exists in the available values array
							GetVRParameterDesignRequirementCheckEnum = CheckEnum.TSChecked
							Exit Function
						End If
					Next Index
				Case DesignRequirementTypeEnum.DesReqsValves
					For Index = 1 To Optimization_Mod.CVConstraints.NumConstraintSets
						If .ValveDesignRequirements(InOutType, Index) = DRIndex Then
							'Check if the user-selected value of the parameter exists in the available values array
							GetVRParameterDesignRequirementCheckEnum = CheckEnum.TSChecked
							Exit Function
						End If
					Next Index
			End Select
		End With
		GetVRParameterDesignRequirementCheckEnum = CheckEnum.TSUnchecked
		
	End Function
	
	''' <summary>
	''' Example: if three rows are shown and the parameters of two of them use units, the result is
	''' 2.
	''' </summary>
	Friend Function NumUnitsInVR(ByVal GroupEnum As ComponentData.OutputParamGroupEnum, ByRef InOutType As Integer) As Integer
		
		'Count how many items with units are displayed in the visual referfences
		'I/O type is determined based on the caller function
		
		Dim VRNumGroup() As Integer
		Dim VRParamIDGroup(,) As Integer
		Dim VRUnitsGroup(,) As String
		Dim ParamGroup() As OutputParameter
		Dim ParamIndex, Ctrlcount As Integer
		
		If EXE_Mode Then On Error Resume Next
		VRNumGroup = VisualOutput.GetVRNumGroupArray(GroupEnum)
		VRParamIDGroup = VisualOutput.GetVRParamIDGroupArray(GroupEnum)
		VRUnitsGroup = VisualOutput.GetVRUnitsGroupArray(GroupEnum)

		ParamGroup = ComponentData.GetOutputParamGroupFromGroupNumber(GroupEnum)
		ParamIndex = 0
		
		With VisualOutput
			'Get VR counters from visual preferences
			For Ctrlcount = 1 To VRNumGroup(InOutType)
				'If the parameter uses units, increment counter
				If (ParamGroup(Math.Abs(VRParamIDGroup(InOutType, Ctrlcount))).UsesUnits) Then ParamIndex = ParamIndex + 1
			Next Ctrlcount
		End With
		NumUnitsInVR = ParamIndex 'sets function
		
	End Function
	
	''' <summary>
	''' Returns True as soon as a character is found that is not a digit, '.', '-', '+', 'e' or 'E'.
	''' A null or empty string returns False. The test is per character only: "1.5e-3" and "--e"
	''' both give False, while "12a" gives True.
	''' </summary>
	Public Function IsText(ByVal CheckString As String) As Integer
		
		Dim Ctrlcount As Integer

		IsText = False
		If String.IsNullOrEmpty(CheckString) Then
			IsText = False
		Else
			'If the string can be a number, with '.', '-', '+', then return false
			For Ctrlcount = 0 To CheckString.Length - 1
				' Characters are compared by their codes from AFTtoAsc, so the digit check is a
				' range test on codes.
				If AFTtoAsc(CheckString.Substring(Ctrlcount, 1)) < AFTtoAsc("0") Or AFTtoAsc(CheckString.Substring(Ctrlcount, 1)) > AFTtoAsc("9") Then
					If Not (AFTtoAsc(CheckString.Substring(Ctrlcount, 1)) = AFTtoAsc(".")) And Not (AFTtoAsc(CheckString.Substring(Ctrlcount, 1)) = AFTtoAsc("-")) And Not (AFTtoAsc(CheckString.Substring(Ctrlcount, 1)) = AFTtoAsc("+")) And Not (AFTtoAsc(CheckString.Substring(Ctrlcount, 1)) = AFTtoAsc("e")) And Not (AFTtoAsc(CheckString.Substring(Ctrlcount, 1)) = AFTtoAsc("E")) Then
						IsText = True
						Exit Function
					End If
				End If
			Next Ctrlcount
		End If
		
	End Function
	
	Public Function JctParameterText(ByVal Index As Integer) As String
		JctParameterText = ComponentData.JctOutputParams(Index).OutputCtrlName
	End Function
	
	''' <summary>
	''' Fills a unit combo for a pipe output parameter between BindStart and BindEnd. A UnitType of
	''' -1 means the parameter has no units, so the combo is left unfilled.
	''' </summary>
	Public Sub LoadPipeComboBox(ByRef Combo As UnitComboBox, ByVal Index As Integer, ByVal Units As String)
		
		If EXE_Mode Then On Error Resume Next
		Combo.BindStart()
		With ComponentData.PipeOutputParams(Index)
			If .UnitType = -1 Then Combo.BindEnd() : Exit Sub
			Call LoadUnitsInCombo(Combo, .UnitType)
			Combo.BindEnd()
			' The stored units are selected only if they are known. Selecting through
			' Change_ComboBox_ListIndex forces the change of list index, so the change is
			' recognized.
			If UnitsExist(Units) Then
				' force change of list index, so changes are recognized
				Dim ListIndexChanged As Boolean = Change_ComboBox_ListIndex(Combo, Units, False, False, False)
			End If
		End With
		
	End Sub
	
	''' <summary>
	''' Returns the unit choices for a pipe output parameter. For a UnitType of -1 the result is
	''' never assigned, so Nothing is returned.
	''' </summary>
	Public Function LoadPipeList(ByVal Index As Integer, ByVal Units As String) As Dictionary(Of Integer, String)
		
		If EXE_Mode Then On Error Resume Next
		Dim result As Dictionary(Of Integer, String)
		With ComponentData.PipeOutputParams(Index)
			If .UnitType = -1 Then Return result
			result = LoadUnitsInDictionary(.UnitType)
		End With
		Return result
	End Function
	
	''' <summary>
	''' Same flow as LoadPipeComboBox, but reads the pipe transient output parameters.
	''' </summary>
	Public Sub LoadPipeTransientOutputComboBox(ByRef Combo As UnitComboBox, ByVal Index As Integer, ByVal Units As String)
		
		'Adding this routine to the standard output form pipe list boxes rather than use the defualt LoadRowRoutine, that
		'REALLY slows things down as it loads a list box for each combo - very inefficient.
		If EXE_Mode Then On Error Resume Next
		Combo.BindStart()
		With ComponentData.PipeTransOutputParams(Index)
			If .UnitType = -1 Then Combo.BindEnd() : Exit Sub
			Call LoadUnitsInCombo(Combo, .UnitType)
			Combo.BindEnd()
			If UnitsExist(Units) Then
				' force change of list index, so changes are recognized
				Dim ListIndexChanged As Boolean = Change_ComboBox_ListIndex(Combo, Units, False, False, False)
			End If
		End With

	End Sub
	
	''' <summary>
	''' Unlike the two pipe versions, the stored units are selected before BindEnd. BindEnd is
	''' called on the early exit and again after the With block.
	''' </summary>
	Public Sub LoadJctComboBox(ByRef Combo As UnitComboBox, ByVal Index As Integer, ByVal Units As String)
		
		'Adding this routine to the standard output form pipe list boxes rather than use the defualt LoadRowRoutine, that
		'REALLY slows things down as it loads a list box for each combo - very inefficient.
		If EXE_Mode Then On Error Resume Next
		Combo.BindStart()
		With ComponentData.JctOutputParams(Index)
			If .UnitType = -1 Then Combo.BindEnd() : Exit Sub
			Call LoadUnitsInCombo(Combo, .UnitType)
			If UnitsExist(Units) Then
				' force change of list index, so changes are recognized
				Dim ListIndexChanged As Boolean = Change_ComboBox_ListIndex(Combo, Units, False, False, False)
			End If
		End With
		Combo.BindEnd()

	End Sub
	
End Module
