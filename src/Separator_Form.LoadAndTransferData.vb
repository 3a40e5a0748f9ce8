' Loads a separator junction's data into this specifications window and writes edits back, using
' FormJctObj as the working copy between the stored junction objects and the controls.
' SetupFormBeforeLoad prepares the layout and species grid, then New_JctLoad copies
' JctObj(CurrentJctIndex) into FormJctObj, or uses JctObj(0) when CurrentJctIndex is 0, and
' Load_SeparatorJctData fills the controls. Transfer_SeparatorJct_Data runs the other way, from
' the controls into FormJctObj.JSeparator, and is called before anything that reads FormJctObj.
' LoadFlag, HighlightOn and CloseFormFlag are shared across these methods. Option Compare Text
' makes every string "=" here case-insensitive, including species-name and flow-mode matches.
Option Compare Text

Partial Friend Class Separator_Form
	Inherits System.Windows.Forms.Form
	Implements iCommonJunctionForm
	
	''' <summary>
	''' Copies another junction's data, or the parent scenario's data, into the form through the
	''' copy dialog, with JctObj(0) as a scratch slot. Returns early when no junction is chosen, or
	''' when parent data is asked for while CurrentJctIndex is 0.
	''' </summary>
	Private Sub CopyOtherJct(ByRef OtherJctIndex As Short, ByRef OtherJctTag As Short, ByRef CopyParentData As Boolean)
		
		If EXE_Mode Then On Error GoTo ErrorHandler
		
		If OtherJctIndex = 0 Then Exit Sub
		If CopyParentData And CurrentJctIndex = 0 Then Exit Sub
		
		' For a real junction, slot 0 is rebuilt as a fresh type 26 object. At index 0 an existing
		' slot 0 is kept, because New_JctLoad reads the edit data from it.
		If CurrentJctIndex > 0 Or JctObj(0) Is Nothing Then
			JctObj(0) = Nothing
			JctObj(0) = New JunctionCommon
			JctObj(0).InitializeJctType(26)
		End If
		
		' Pending control edits go into FormJctObj first, so the scratch copy starts from what is
		' on screen.
		Transfer_SeparatorJct_Data(False)
		JctObj(0).CopyMeFrom(FormJctObj, 1)
		
		
		Dim CopyJct As New CopyDataFromPipeJct_Form
		With CopyJct
			.OtherObjTag = OtherJctTag
			.OtherObjIndex = OtherJctIndex
			If CopyParentData Then
				.OtherJctType = FormJctObj.JctType
				.ShowJctSameAsParent(Me)
			Else
				.ShowJctSameAs(Me)
			End If
			If .Cancelled Then
				If CurrentJctIndex > 0 Then JctObj(0) = Nothing
				CopyDataFromPipeJct_Form = Nothing
				Exit Sub
			End If
		End With
		CopyJct = Nothing
		
		' Only a dialog that was not cancelled reaches this point, and then the result in slot 0
		' is copied back with mode 5 and reloaded into the controls.
		FormJctObj.CopyMeFrom(JctObj(0), 5)
		LoadFlag = True
		Load_SeparatorJctData()
		LoadFlag = False
		
		' The scratch slot is released only for a real junction; at index 0 it still holds the
		' edit data.
		If CurrentJctIndex > 0 Then JctObj(0) = Nothing
		
		' The two F2 toggles leave HighlightOn unchanged but repaint the highlight colours on the
		' reloaded controls.
		If HighlightOn = True Then Call ToggleHighlightTwice()
		
		Exit Sub
ErrorHandler: 
		ProgramErr(Err.Number, ((Err.Description & " in Sub CopyOtherJct of ") & Me.Name & "."), (Erl()))
	End Sub
	
	
	''' <summary>
	''' Clears the selection once focus leaves, so the combo never keeps showing a junction after
	''' use.
	''' </summary>
	Private Sub CMB_SameAs_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_SameAs.Leave
		
		CMB_SameAs.SelectedIndex = -1
		
	End Sub
	
	
	''' <summary>
	''' Returns True (-1 as a Short) when the close checks pass and 0 when any check sets
	''' ChkSpecsFlag. A check that clears CloseFormFlag also counts as a failure.
	''' </summary>
	Private Function DataOnCloseOK() As Short
		
		If EXE_Mode Then On Error GoTo ErrorHandler
		
		Dim ChkSpecsFlag As Boolean
		
		DataOnCloseOK = True
		
		'start the checks and turn off form popup
		CloseFormFlag = True
		ChkSpecsFlag = False
		
		' Only a real junction has a number. A blank number box is refilled with the stored number
		' rather than flagged.
		If CurrentJctIndex > 0 Then
			If String.IsNullOrEmpty(TXT_JctNumber.Text) Then
				TXT_JctNumber.Text = CStr(JctObj(CurrentJctIndex).Number)
			Else
				Call ChkJctNum(Me, ChkSpecsFlag)
			End If
		End If
		
		CheckSpecWinPressure(TXT_InitialPressure, CMB_InitialPressureUnits, "Initial Pressure", ChkSpecsFlag, True)
		CheckSpecWinTemperature(TXT_InitialTemperature, CMB_InitialTemperatureUnits, ChkSpecsFlag, True, "")
		CheckGRD_Species(ChkSpecsFlag)
		
		If Not CloseFormFlag Then ChkSpecsFlag = True
		If ChkSpecsFlag Then DataOnCloseOK = 0
		
		Exit Function
ErrorHandler: 
		ProgramErr(Err.Number, ((Err.Description & " in function DataOnCloseOK of ") & Me.Name & "."), (Erl()))
	End Function
	
	
	''' <summary>
	''' Transfers first, so the undefined list reflects the current control values rather than the
	''' state at load.
	''' </summary>
	Private Sub UpdateStatusList()
		
		If EXE_Mode Then On Error GoTo ErrorHandler
		
		Call Transfer_SeparatorJct_Data(False)
		FormJctObj.ShowSpecWindowStatus(LST_Undefined)
		Exit Sub
ErrorHandler: 
		ProgramErr(Err.Number, ((Err.Description & " in Sub UpdateStatusList of ") & Me.Name & "."), (Erl()))
		
	End Sub
	
	
	''' <summary>
	''' A double-click behaves exactly like pressing F2.
	''' </summary>
	Private Sub SeparatorJctForm_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.DoubleClick
		
		SeparatorJctForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))
		
	End Sub
	
	
	Private Sub CHK_DefaultIconSize_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_DefaultIconSize.CheckStateChanged
		
		' When checked, the default icon size is used and the size combo is disabled. Unchecking
		' enables the combo and preselects the workspace's default size.
		LBL_IconSize.Enabled = Not CBoolean(CHK_DefaultIconSize.CheckState)
		CMB_IconSize.Enabled = LBL_IconSize.Enabled
		If CHK_DefaultIconSize.CheckState = System.Windows.Forms.CheckState.Unchecked Then CMB_IconSize.SelectedIndex = GetWSJctIconSizeIndex(WorkspacePref.JunctionIconSize)
		
	End Sub
	
	
	''' <summary>
	''' F2 toggles highlighting and recolours the input controls, F5 jumps to another junction, and
	''' F1 opens help.
	''' </summary>
	Private Sub SeparatorJctForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		
		If KeyCode = System.Windows.Forms.Keys.F2 Then
			
			HighlightOn = Not HighlightOn
			' When the form's new state differs from ParameterData.Highlight, the MDI highlight
			' menu handler is called.
			If HighlightOn <> ParameterData.Highlight Then
				FORMMDI.MNU_OptionsHighlight(True)
			End If
			
			Dim ColorX, ColorLbl As System.Drawing.Color
			If HighlightOn = True Then
				ColorX = GetHighlightColor()
				ColorLbl = ColorX
			Else
				ColorX = System.Drawing.SystemColors.Window
				ColorLbl = System.Drawing.SystemColors.Control
			End If
			
			'Individual Junction
			TXT_Elevation.BackColor = ColorX
			
			'Connected Pipes
			LBL_ConnectedPipe_Upstream.BackColor = ColorLbl
			LBL_ConnectedPipe_Downstream.BackColor = ColorLbl
			Call ValidateControlInputs()
			
		ElseIf (KeyCode = System.Windows.Forms.Keys.F5) And MaxJctIndex > 1 Then 
			
			' Control negates the index passed to FindNextJct, Shift sets its second argument to
			' True, and both together do both. For example, Ctrl+Shift+F5 at junction 7 calls
			' FindNextJct(-7, True). F5 navigation only runs when MaxJctIndex is greater than 1.
			Select Case eventArgs.Modifiers
				Case System.Windows.Forms.Keys.Control
					JumpToJctIndex = FindNextJct(-CurrentJctIndex, False)
				Case System.Windows.Forms.Keys.Shift
					JumpToJctIndex = FindNextJct(CurrentJctIndex, True)
				Case System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Control
					JumpToJctIndex = FindNextJct(-CurrentJctIndex, True)
				Case Else
					JumpToJctIndex = FindNextJct(CurrentJctIndex, False)
			End Select
			Call BTN_Jump_Click(BTN_Jump, New System.EventArgs())
			KeyCode = 0
			
		ElseIf KeyCode = System.Windows.Forms.Keys.F1 Then 
			BTN_Help_Click(BTN_Help, New System.EventArgs())
			KeyCode = 0
		End If
		
	End Sub
	
	
	Private Sub SeparatorJctForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		' Enter closes the form through OK only when the general preference asks for it.
		If GeneralPref.EnterToCloseForm Then
			Me.AcceptButton = BTN_OK
		Else
			Me.AcceptButton = Nothing
		End If
		
		Call SetFonts(Me)
		
	End Sub
	
	
	''' <summary>
	''' In full-cost mode the optimization tab becomes a cost-report tab, its "All" option is hidden
	''' and its frame shrinks by 20. In any other mode the tab is hidden. The cost list is always
	''' shifted down 8 and resized, and the set-cost button is placed 6 below it.
	''' </summary>
	Private Sub ArrangeForm()
		
		Call SetFormStyles(Me, 0)
		
		If FORMMDI.costcalcMode = costcalcmodeEnum.costcalcFullCost Then
			TAB_Optimization.Text = "Cost"
			OPT_IncludeCost_DoNotInclude.Text = "Do Not Inclu&de Cost in &Report"
			OPT_IncludeCost_CostReportOnly.Text = "Include Cost in &Report"
			OPT_IncludeCost_All.Visible = False
			
			FRM_Optimize.Height = FRM_Optimize.Height - 20
			FRM_Optimize.Text = "Cost Report"
			
		Else
			
			TAB_Optimization.TabVisible = False
			
		End If
		
		'Cost Change
		LBL_CostDBDesc.Top = LBL_CostDBDesc.Top + 8
		LST_CostsInfo.Top = LST_CostsInfo.Top + 8
		LST_CostsInfo.Height = 212
		BTN_SetJctCost.Top = LST_CostsInfo.Top + LST_CostsInfo.Height + 6
		
	End Sub
	
	
	''' <summary>
	''' Order matters here. SetFormObj must come before New_JctLoad, which fills FormJctObj. The
	''' species grid must exist before Load_SeparatorJctData matches species against its rows. It is
	''' sized only after it has been filled.
	''' </summary>
	Public Sub SetupFormBeforeLoad()
		
		'call new junction routine
		'Fill global form object with appropriate data
		'Call routine to load data into specs window
		
		NumPureFluidsLocal = 0
		Cancelled = False
		JumpToJctIndex = 0
		JumpToPipeIndex = 0
		
		If AFTListBoxesInitialized = False Then Me.ForeColor = System.Drawing.SystemColors.WindowText
		Call SetFormObj()
		
		FormUsage = specwinUsageEnum.specwinUsageNormal
		
		'setup the arrangement of items on the form
		Call SetTabIconImages()
		TAB_Specs.ImageList = TabIcons
		Call ArrangeForm()
		Call SetupSpeciesGrid()
		
		Call New_JctLoad()
		
		Call SizeGridGeneric(GRD_Species, 10, 0, False, False)
		GRD_Species.ColWidth(2) = 100
		
		TAB_Specs.SelectedTab = TAB_SeparatorModel
		
		SuppressClearOutput = True
		'The following two lines do not affect the form.  The data actually gets stored on the form when the form is closed.
		FullBuildStringUponFormEntry = FormJctObj.BuildData(False, False)
		OutputDependentBuildStringUponEntry = FormJctObj.BuildData(False, True)
		
	End Sub
	
	
	''' <summary>
	''' Fills the controls from FormJctObj. Suppose the stored species are A at 2.5 and B at -1 (all
	''' flow), plus C, which has no grid row. A's row is checked with the specified flow of 2.5, B's
	''' row is only checked, C is counted as missing and the warning appears.
	''' </summary>
	Private Sub Load_SeparatorJctData()
		
		If EXE_Mode Then On Error GoTo ErrorHandler
		
		Dim rtnflag, JctFound As Boolean
		Dim GridRow, NumMissing, NS As Short
		
		Call SetupJctName(Me)
		
		' The custom data is kept as it was at load, so Transfer_SeparatorJct_Data can tell
		' whether the user changed custom-linked fields.
		OriginalCustomData = ""
		If Not EmptyString(FormJctObj.CustomName) Then
			Call SetCustomCombo(Me)
			OriginalCustomData = FormJctObj.JSeparator.BuildJctTypeData(True)
		End If
		
		If CurrentJctIndex > 0 Then Call SetConnectedPipeLabels()
		
		rtnflag = Change_ComboBox_ListIndex(CMB_FlowrateUnits, FormJctObj.JSeparator.FlowrateUnits, False, False, False)
		
		' Reloads the temperature unit list when the combo's current text is not a known unit.
		If Not UnitsExist(CMB_InitialTemperatureUnits.Text) Then Call Load_Temperature_Units(CMB_InitialTemperatureUnits)
		
		NumMissing = 0
		
		For NS = 1 To FormJctObj.JSeparator.NumSpecies
			JctFound = False
			' Row 0 is skipped, and column 1 holds the species name.
			For GridRow = 1 To GRD_Species.Rows - 1
				If GRD_Species.TextMatrix(GridRow, 1) = FormJctObj.JSeparator.SpeciesName(NS) Then
					JctFound = True
					GRD_Species.Cell(CellPropertySettings.flexcpChecked, GridRow, 0, GridRow, 0) = CellCheckedSettings.flexChecked
					If FormJctObj.JSeparator.SpeciesFlowrate(NS) > 0 Then
						GRD_Species.TextMatrix(GridRow, 2) = SPECIFIED_FLOW
						GRD_Species.TextMatrix(GridRow, 3) = CStr(FormJctObj.JSeparator.SpeciesFlowrate(NS))
						' Calling the AfterEdit handler directly refreshes the shading of the flow
						' cell for the specified flow just set.
						Call GRD_Species_AfterEdit(GRD_Species, New C1.Win.C1FlexGrid.RowColEventArgs(GridRow, 2))
					End If
					Exit For
				End If
			Next GridRow
			' Missing species really are dropped later, because the transfer rebuilds the species
			' list only from the checked grid rows.
			If Not JctFound Then NumMissing = NumMissing + 1
		Next NS
		
		If NumMissing > 0 Then
			Call ShowMessage("There were some species that are no longer listed in Fluid Properties and will be removed.", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, System.Windows.Forms.MessageBoxDefaultButton.Button1, Nothing, 0)
		End If
		
		Call ClearOptions(FRM_Optimize)
		' Flags 2 and 3 both select the report-only option. Any other value leaves every option
		' cleared by ClearOptions.
		Select Case FormJctObj.JSeparator.OptimizeFlag
			Case 0
				OPT_IncludeCost_DoNotInclude.Checked = True
			Case 2
				OPT_IncludeCost_CostReportOnly.Checked = True
			Case 3
				OPT_IncludeCost_CostReportOnly.Checked = True
		End Select
		Call FillJctCostInfo(LST_CostsInfo, FormJctObj)
		
		Call LoadCommonJctData(Me)
		Call CheckOptionalDataOnTab()
		Exit Sub
ErrorHandler: 
		ProgramErr(Err.Number, ((Err.Description & " in Sub LoadSeparatorJctData of ") & Me.Name & "."), (Erl()), Me)
	End Sub
	
	
	Private Sub SetConnectedPipeLabels()
		
		If EXE_Mode Then On Error GoTo ErrorHandler
		
		Call SetPipeLabels(Me, False)
		Exit Sub
ErrorHandler: 
		ProgramErr(Err.Number, ((Err.Description & " in function SetupConnectedPipeLabels of ") & Me.Name & "."), (Erl()), Me)
	End Sub
	
	
	Private Sub GRD_Species_AfterEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Species.AfterEdit
		
		Dim Row As Short = eventArgs.Row
		Dim Col As Short = eventArgs.Col
		
		' Column 0 is the check box and needs no follow-up.
		If Col = 0 Then Exit Sub
		
		If Col = 2 Then
			With GRD_Species
				If .TextMatrix(Row, Col) = ALL_FLOW Then
					' Choosing all flow shades the flowrate cell near-black. Otherwise that cell
					' takes the same colour as the mode cell.
					.Cell(CellPropertySettings.flexcpBackColor, Row, Col + 1, Row, Col + 1) = System.Drawing.Color.FromArgb(1, 1, 1)
				Else
					.Cell(CellPropertySettings.flexcpBackColor, Row, Col + 1, Row, Col + 1) = .Cell(CellPropertySettings.flexcpBackColor, Row, Col, Row, Col)
				End If
			End With
		End If
		
	End Sub


	Private Sub GRD_Species_BeforeEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Species.BeforeEdit
		
		Dim Row As Short = eventArgs.Row
		Dim Col As Short = eventArgs.Col
		Dim sep As String = "|"
		
		' The combo list is reset on every edit, so only column 2 shows a drop-down.
		GRD_Species.ComboList = ""
		
		' The check column stays editable and the name column is locked. The flowrate column can
		' be edited only when the row is not set to all flow.
		If Col = 0 Or Col = 1 Then
			If Col <> 0 Then eventArgs.Cancel = True
		ElseIf Col = 2 Then 
			GRD_Species.ComboList = ALL_FLOW & sep & SPECIFIED_FLOW
		ElseIf Col = 3 Then 
			If GRD_Species.TextMatrix(Row, 2) = ALL_FLOW Then eventArgs.Cancel = True
		Else
			eventArgs.Cancel = True
		End If
		
	End Sub
	
	
	Private Sub GRD_Species_ValidateEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.ValidateEditEventArgs)
		
		' Only flowrates are validated. Empty text is replaced with "0" and accepted as it is.
		' "abc" fails the numeric test and "-3" fails the positive test, and either keeps the cell
		' in edit.
		If eventArgs.Col = 3 Then
			With GRD_Species
				If String.IsNullOrEmpty(.EditText) Then
					.EditText = "0"
				Else
					If Not Double.TryParse(.EditText, Nothing) Then
						Call ShowMessage("Only real numbers are allowed for flowrate. Please enter a new flowrate.", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, System.Windows.Forms.MessageBoxDefaultButton.Button1, Nothing, 0)
						eventArgs.Cancel = True
						Exit Sub
					End If
					If CSingle(.EditText, False, False) <= 0 And eventArgs.Col = 3 Then
						Call ShowMessage("Flowrates cannot be zero or negative. Please enter a new flowrate.", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, System.Windows.Forms.MessageBoxDefaultButton.Button1, Nothing, 0)
						eventArgs.Cancel = True
						Exit Sub
					End If
				End If
				eventArgs.Cancel = False
			End With
		End If
		
	End Sub
	
	
	Private Sub LoadUnits()
		
		If EXE_Mode Then On Error GoTo ErrorHandler
		
		' The flowrate units must be loaded before Load_SeparatorJctData selects one of them in
		' this combo.
		Call Load_MassFlowRate_Units(CMB_FlowrateUnits)
		Exit Sub
ErrorHandler: 
		ProgramErr(Err.Number, ((Err.Description & " in Sub LoadUnits of ") & Me.Name & "."), (Erl()))
	End Sub
	
	
	Private Sub New_JctLoad()
		Dim HighlightTemp, PipeIdx As Short
		
		If EXE_Mode Then On Error GoTo ErrorHandler
		
		BTN_Cancel.Enabled = True
		LoadFlag = True
		Popup = 0
		
		' Index 0 is global edit mode. In custom review the whole of slot 0 is copied; otherwise
		' only its icon settings are copied.
		If CurrentJctIndex = 0 Then
			Call SetGlblEdt()
			If FormUsage = specwinUsageEnum.specwinUsageCustomJctReview Then
				FormJctObj.CopyMeFrom(JctObj(0), 1)
			Else
				With FormJctObj
					.IconIndex = JctObj(0).IconIndex
					.IconRotation = JctObj(0).IconRotation
				End With
				
				'added to avoid changes to ctrl+c ctrl+v tool
				If FormUsage = specwinUsageEnum.specwinUsageGlobalEdit Then
					'these steps are only "connecting" the pipes for processing in the copy macro
					'after the macro is ran the resulting pipes are properly connected
					JctObj(0).AddPipe(0, 0, False, False)
					FormJctObj.AddPipe(0, 0, False, False)
				End If
			End If
			If FormUsage = specwinUsageEnum.specwinUsageGlobalEdit Then
				'unconnected pipe or junction with connected pipe
				FormJctObj.CopyMeFrom(JctObj(0), 1)
			End If
		Else
			' Sets the connected pipes of the stored junction before it is copied, so the copy
			' carries them.
			HighlightTemp = JctObj(CurrentJctIndex).SetConnectedPipes((True), False)
			FormJctObj.CopyMeFrom(JctObj(CurrentJctIndex), 1)
			TXT_JctNumber.Text = CStr(FormJctObj.Number)
		End If
		
		call LoadUnits


		Call LoadCustomData(CMB_CustomList, 26)
		' Lists other type 26 junctions for "same as" copying, with the current junction's number
		' passed in.
		Call LoadJctsIntoCombo(CMB_SameAs, 26, False, FormJctObj.Number, False, False, True, False)
		'get the index of the parent junction data
		PipeIdx = ScenarioMgr.FindParentArrayIndex(1, JctObj(CurrentJctIndex).Number)
		' When a parent entry exists, it is placed first in the list and carries the parent array
		' index as its value.
		If PipeIdx > 0 Then
			With CMB_SameAs
				.RENVEVIAList.Insert(0, New AFTListItem With {.Name = "Parent Junction Data", .Value = PipeIdx})
			End With
		End If
		FillGrid = True
		Call Load_SeparatorJctData()
		
		' Review usages and read-only scenarios both lock the form.
		If FormUsage = specwinUsageEnum.specwinUsageDataReview Or FormUsage = specwinUsageEnum.specwinUsageCustomJctReview Then
			Call SetupReadOnly()
		Else
			If ScenarioMgr.ActiveScenario.ReadOnlyScenarioFlag > 0 Then Call SetupReadOnly()
		End If
		
		LoadFlag = False
		CloseFormFlag = False
		' The simulated F2 that follows flips HighlightOn once from the CheckHighlight result and
		' paints the controls to match.
		HighlightOn = CheckHighlight()
		Call SeparatorJctForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))
		
		' A blank elevation is filled from the last elevation entered.
		If String.IsNullOrEmpty(TXT_Elevation.Text) Then Call SetLastElevationData(CMB_ElevationUnits, TXT_Elevation)
		
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		
		Exit Sub
ErrorHandler: 
		ProgramErr(Err.Number, ((Err.Description & " in Sub New_JctLoad of ") & Me.Name & "."), (Erl()))
		
	End Sub
	
	
	''' <summary>
	''' Global edit applies to many junctions, so the number box and the jump button are disabled.
	''' </summary>
	Private Sub SetGlblEdt()
		
		TXT_JctNumber.Text = ""
		TXT_JctNumber.Enabled = False
		LBL_JctNumber.Enabled = False
		BTN_Jump.Enabled = False
		
		Exit Sub
		
	End Sub
	
	
	Private Sub ToggleHighlightTwice()
		
		' Skipped while loading, because New_JctLoad applies the highlight itself at the end of
		' its load.
		If Not LoadFlag Then
			SeparatorJctForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))
			SeparatorJctForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))
		End If
		
	End Sub
	
	
	Private Sub Transfer_SeparatorJct_Data(ByVal ChangeTag As Boolean)
		Dim j As Short
		Dim tempString As String
		Dim paramsource As datasourceEnum
		Dim tmpBuildString As String
		
		If EXE_Mode Then On Error GoTo ErrorHandler
		
		' Common junction fields are transferred first; then the separator-specific data follows.
		Call XferCommonJctData(Me, ChangeTag)
		
		With FormJctObj.JSeparator
			
			.FlowrateUnits = CMB_FlowrateUnits.Text.Trim
			
			' A hidden grid leaves the stored species untouched. A visible grid replaces them with
			' its checked rows: all flow is stored as -1, and otherwise the column 3 value is
			' stored. For example, a checked row "Water" with a specified flow of "2.5" gives
			' AddSpecies("Water", 2.5), while unchecked rows are dropped.
			If GRD_Species.Visible = True Then
				.ClearAllSpecies()
				For j = 1 To GRD_Species.Rows - 1
					If GRD_Species.Cell(CellPropertySettings.flexcpChecked, j, 0, j, 0) = CellCheckedSettings.flexChecked Then
						If GRD_Species.TextMatrix(j, 2) = ALL_FLOW Then
							Call .AddSpecies(GRD_Species.TextMatrix(j, 1).Trim, -1)
						Else
							Call .AddSpecies(GRD_Species.TextMatrix(j, 1).Trim, CSingle(GRD_Species.TextMatrix(j, 3), False, False))
						End If
					End If
				Next j
			End If
			
			Call TransferOptimizationData()
			
		End With
		
		' Compares the current data with OriginalCustomData. Outside custom-junction editing,
		' non-custom fields are stripped first. If any field is left non-null, the junction's
		' custom link is set to "None".
		If Not EmptyString(FormJctObj.CustomName) Then
			tmpBuildString = FormJctObj.JSeparator.BuildJctTypeData(True)
			tempString = FormJctObj.JSeparator.BuildJctTypeScenarioData(3, 2, tmpBuildString, 0, 2, OriginalCustomData, 0, 0, paramsource, "", -1, 0, 0, 0)
			If FormUsage <> specwinUsageEnum.specwinUsageCustomJctEdit Then
				tempString = FormJctObj.JSeparator.RemoveNonCustomData(tempString)
			End If
			If Not AreAllFieldsNull(tempString, 1) Then
				FormJctObj.CustomName = "None"
			End If
		End If
		
		Exit Sub
ErrorHandler: 
		ProgramErr(Err.Number, ((Err.Description & " in Sub Transfer_SeparatorJct_Data of ") & Me.Name & "."), (Erl()))
	End Sub
	
	
	Private Sub LST_Undefined_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_Undefined.SelectedIndexChanged
		
		' The list is for display only, so any selection is cleared at once.
		If LST_Undefined.RENVEVIAList.Count > 0 Then LST_Undefined.SelectedIndex = -1
		
	End Sub
	
	
	Private Sub TAB_Specs_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TAB_Specs.SelectedPageChanged
		
		' The static value takes the selected index at the first call and afterwards tracks the
		' tab that was shown last.
		Static TabIndexLast As Short = TAB_Specs.SelectedIndex
		
		' While the window is still opening, messages are pumped and the tab bookkeeping is
		' skipped, so TabIndexLast is not updated.
		If Workspace_Form.OpeningSpecWindow Then
			System.Windows.Forms.Application.DoEvents()
			Exit Sub
		End If
		
		' Only tab indices 0 to 4 have folders. The previous tab's folder is disabled and the new
		' tab's folder is enabled.
		Select Case TabIndexLast
			Case 0
				_FRM_TabFolder_0.Enabled = False
			Case 1
				_FRM_TabFolder_1.Enabled = False
			Case 2
				_FRM_TabFolder_2.Enabled = False
			Case 3
				_FRM_TabFolder_3.Enabled = False
			Case 4
				_FRM_TabFolder_4.Enabled = False
		End Select
		
		Select Case TAB_Specs.SelectedIndex
			Case 0
				_FRM_TabFolder_0.Enabled = True
			Case 1
				_FRM_TabFolder_1.Enabled = True
			Case 2
				_FRM_TabFolder_2.Enabled = True
			Case 3
				_FRM_TabFolder_3.Enabled = True
			Case 4
				_FRM_TabFolder_4.Enabled = True
		End Select
		
		' The last tab shows the status list, so it is refreshed whenever that tab is opened.
		If TAB_Specs.SelectedIndex = TAB_Specs.TabPages.Count - 1 Then
			Call UpdateStatusList()
		End If
		
		Call CheckOptionalDataOnTab()
		
		TabIndexLast = TAB_Specs.SelectedIndex
		
	End Sub
	
	
	Private Sub CheckOptionalDataOnTab()
		
		' Turns off error trapping for this routine.
		On Error GoTo 0
		With TAB_Optional
			' Any special condition other than None marks the Optional tab with icon 4. With None
			' the icon is removed and the text is padded on both sides.
			If OPT_SpecialCondition_None.Checked = False Then
				.ImageIndex = 4
				.Text = TAB_Optional.Text.Trim & "  "
			Else
				.ImageIndex = -1
				.Text = "  " & TAB_Optional.Text.Trim & "  "
			End If
		End With
		
	End Sub
	
	
	Private Sub TXT_Notes_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_Notes.Leave
		
		' The Notes tab marker is updated from the note text when the box loses focus.
		Call CheckNotesOnTab(TAB_Notes, TXT_Notes.Text)
		
	End Sub
	
End Class
