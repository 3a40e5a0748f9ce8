' Shows and edits how model data is displayed: scenario colors, grid header color, the
' changed-data style, pipe elevation style and several display check boxes, all loaded from
' MDPref. LoadMDFormat first resets GRD_ScenarioColors through SetupScenarioColorGrid, then fills
' one row per stored color, oldest ancestor at the top and "Current" at the bottom. Every color
' handler writes its choice into the scenario grid or TempChangeColor and then calls
' SetDataChangeGrid, which rebuilds a small sample grid from the bottom scenario rows. OK
' transfers the data and resets the temp settings with True; Cancel resets them with False and
' restores MDPref from SaveMDPrefStructure.
Imports C1.Win.C1FlexGrid.Classic
Partial Class ModelDataControl_Form
	Inherits System.Windows.Forms.Form
	Public WithEvents CHK_ShowDesignAlerts As System.Windows.Forms.CheckBox
	Public WithEvents CHK_ShowForceSets As System.Windows.Forms.CheckBox
	Public WithEvents LBL_PipeParamCount As System.Windows.Forms.Label
	Public WithEvents LBL_JctParamCount As System.Windows.Forms.Label
	Public WithEvents LBL_JctCount As System.Windows.Forms.Label
	Public WithEvents LBL_PipeCount As System.Windows.Forms.Label
	Public WithEvents CHK_BillOfMaterials As System.Windows.Forms.CheckBox
	Public WithEvents CHK_ShowJctConnectors As System.Windows.Forms.CheckBox
	Public WithEvents LST_ShowPipes As RENVEVIACheckedListBox
	Public WithEvents LST_ShowJcts As RENVEVIACheckedListBox

	''' <summary>
	''' Copies MDPref into the controls. BTN_AppDefaults_Click runs it again after defaults are
	''' loaded, so every control must be set from MDPref here. In EXE_Mode, errors are skipped.
	''' </summary>
	Private Sub LoadMDFormat()
		If EXE_Mode Then On Error Resume Next

		Select Case MDPref.MDDisplayType
			Case MDDisplayTypeEnum.mddisplaytypeCurrentOnly
				OPT_DisplayType_CurrentScenario.Checked = True
			Case MDDisplayTypeEnum.mddisplaytypeAncentors
				OPT_DisplayType_AllAncestors.Checked = True
		End Select

		Call SetupScenarioColorGrid()
		Dim ColorName As String
		Dim j As Integer
		With GRD_ScenarioColors
			' Rows go from oldest to newest. With NumScenarioColors = 3, j = 1, 2, 3 give
			' "Ancestor #2", "Ancestor #1", "Current".
			For j = 1 To MDPref.NumScenarioColors
				If j = MDPref.NumScenarioColors Then
					ColorName = "Current" & vbTab
				Else
					ColorName = "Ancestor #" & ToSTR(MDPref.NumScenarioColors - j) & vbTab
				End If
				.AddItem(ColorName)
				.Row = .Rows - 1
				.Col = 1
				.CellBackColor = MDPref.ScenarioColors(j)
				' The color is kept in RowData as well as in the cell fill.
				.RowData(.Row) = MDPref.ScenarioColors(j)
			Next j
			' Leaves no row selected, so BTN_ChangeColor_Click warns until the user clicks a color
			' row.
			.Row = -1
			.Col = -1
		End With

		Call SizeGridGeneric(GRD_ScenarioColors, 10, 0, False, False)

		' Both branches load the same header color; only the chosen option differs.
		If MDPref.ShowGridsBW Then
			OPT_GridHeaderBW.Checked = True
			TXT_GridHeaderColor.BackColor = MDPref.HeaderColor
		Else
			OPT_GridHeaderColor.Checked = True
			TXT_GridHeaderColor.BackColor = MDPref.HeaderColor
		End If

		' DataChangeType is used directly as the combo index, so it must be 0 to 3 to match the
		' cases in SetDataChangeGrid.
		CMB_DataChangeType.SelectedIndex = MDPref.DataChangeType
		' TempChangeColor holds the highlight color while the form is open; the sample grid reads
		' it.
		TempChangeColor = MDPref.DataChangeColor
		Call SetDataChangeGrid()

		' A style of 0 unchecks the box. Styles 1 to 3 each pick an option; any other value leaves
		' the options as they were.
		If MDPref.PipeElevStyle = 0 Then
			CHK_ShowPipeElev.CheckState = System.Windows.Forms.CheckState.Unchecked
		Else
			CHK_ShowPipeElev.CheckState = System.Windows.Forms.CheckState.Checked
			Select Case MDPref.PipeElevStyle
				Case 1 : OPT_ShowPipeElev_IntermediateOnly.Checked = True
				Case 2 : OPT_ShowPipeElev_NonHorizontalOnly.Checked = True
				Case 3 : OPT_ShowPipeElev_All.Checked = True
			End Select
		End If
		' The handler is called directly, so dependent controls follow the loaded state even when
		' the check state did not change and no event fired.
		Call CHK_ShowPipeElev_CheckStateChanged(CHK_ShowPipeElev, New System.EventArgs())

		If MDPref.ShowJctRawData = 0 Then
			CHK_ShowJctRawData.CheckState = System.Windows.Forms.CheckState.Unchecked
		Else
			CHK_ShowJctRawData.CheckState = System.Windows.Forms.CheckState.Checked
		End If

		If MDPref.ShowDesignAlerts = 0 Then
			CHK_ShowDesignAlerts.CheckState = System.Windows.Forms.CheckState.Unchecked
		Else
			CHK_ShowDesignAlerts.CheckState = System.Windows.Forms.CheckState.Checked
		End If

		If MDPref.IncludeBillOfMaterials = 0 Then
			CHK_BillOfMaterials.CheckState = System.Windows.Forms.CheckState.Unchecked
		Else
			CHK_BillOfMaterials.CheckState = System.Windows.Forms.CheckState.Checked
		End If

		If MDPref.ShowJctConnectors Then
			CHK_ShowJctConnectors.CheckState = System.Windows.Forms.CheckState.Checked
		Else
			CHK_ShowJctConnectors.CheckState = System.Windows.Forms.CheckState.Unchecked
		End If
	End Sub
	''' <summary>
	''' Builds a sample grid of three data rows. Rows 1 to 3 take the fill of the last scenario-grid
	''' rows, bottom first. With header plus two colors (Rows = 3), row 3 gets Current, row 2 gets
	''' Ancestor #1, and row 1 reuses Ancestor #1 because i stops at 1. With Rows = 2, only row 3 is
	''' colored. With Rows = 1, all three rows get the grid background.
	''' </summary>
	Private Sub SetDataChangeGrid()
		If EXE_Mode Then On Error Resume Next

		With GRD_DataChangeFormat
			.Clear()
			.InitRENVEVIAGrid(Me.Name, True)
			Dim x As Integer
			For x = 0 To 2
				.TEXTMATRIX(0, x) = "Param #" & ToSTR(x + 1)
				SetGridColAlignment(GRD_DataChangeFormat, ALIGNCENTERCENTER, x, 1, ALIGNCENTERCENTER)
			Next x
			' Only cells (2,1) and (3,2) differ from the row above; the loop further down marks
			' exactly those two cells.
			.TEXTMATRIX(1, 0) = "4.21"
			.TEXTMATRIX(2, 0) = "4.21"
			.TEXTMATRIX(3, 0) = "4.21"
			.TEXTMATRIX(1, 1) = "12.34"
			.TEXTMATRIX(2, 1) = "599.05"
			.TEXTMATRIX(3, 1) = "599.05"
			.TEXTMATRIX(1, 2) = "120.64"
			.TEXTMATRIX(2, 2) = "120.64"
			.TEXTMATRIX(3, 2) = "9.29"
			Dim i As Integer
			Dim ScenarioColor As System.Drawing.Color
			If GRD_ScenarioColors.Rows > 1 Then
				i = GRD_ScenarioColors.Rows - 1
				ScenarioColor = GetGridCellColor(GRD_ScenarioColors, i, 1)
				'SetGridCellColor using GRD.BackColor below 
				'clears background fill that might already has been placed in cell
				SetGridCellColor(GRD_DataChangeFormat, ScenarioColor, 3, 0, 3, 2)
				If i > 1 Then
					i = i - 1
					ScenarioColor = GetGridCellColor(GRD_ScenarioColors, i, 1)
					'SetGridCellColor using GRD.BackColor below 
					'clears background fill that might already has been placed in cell
					SetGridCellColor(GRD_DataChangeFormat, ScenarioColor, 2, 0, 2, 2)
					If i > 1 Then i = i - 1
					ScenarioColor = GetGridCellColor(GRD_ScenarioColors, i, 1)
					'SetGridCellColor using GRD.BackColor below 
					'clears background fill that might already has been placed in cell
					SetGridCellColor(GRD_DataChangeFormat, ScenarioColor, 1, 0, 1, 2)
				Else
					SetGridCellColor(GRD_DataChangeFormat, .BackColor, 1, 0, 2, 2)
				End If
			Else
				SetGridCellColor(GRD_DataChangeFormat, .BackColor, 1, 0, 3, 2)
			End If

			For x = 1 To 2
				Select Case x
					Case 1 : i = 2
					Case 2 : i = 3
				End Select
				' Index 0 leaves the cell plain, 1 fills it with TempChangeColor, 2 draws an
				' outline, and 3 does both.
				Select Case CMB_DataChangeType.SelectedIndex
					Case 0
					Case 1 : SetGridCellColor(GRD_DataChangeFormat, TempChangeColor, i, x, i, x)
					Case 2 : .DrawOutlineBorder(i, x, 1)
					Case 3
						SetGridCellColor(GRD_DataChangeFormat, TempChangeColor, i, x, i, x)
						.DrawOutlineBorder(i, x, 1)
				End Select
			Next x
			.Row = -1
			.Col = -1
			Call SizeGridGeneric(GRD_DataChangeFormat, 10, 0, False, False)
			.Refresh()
		End With
	End Sub
	''' <summary>
	''' Clears every MD param for the type, then sets only the checked items. The param index comes
	''' from each item's Value, not its position. A type of zero or less returns before anything is
	''' cleared.
	''' </summary>
	Private Sub TransferJctMDParams(ByRef JctType As Integer)
		Dim ParamIndex As Integer
		Dim paramcheck As Boolean
		Dim x As Integer

		If JctType <= 0 Then Exit Sub
		With LST_JctInputs
			AllJctTypeObj.ClearAllMDParams(JctType)
			For x = 0 To .RENVEVIAList.Count - 1
				If .GetItemChecked(x) = True Then
					ParamIndex = LST_JctInputs.RENVEVIAList.Item(x).Value
					' Always True here, because this runs only for checked items.
					paramcheck = .GetItemChecked(x)
					AllJctTypeObj.SetMDParam(JctType, ParamIndex, paramcheck, appNumbers.appNumberCurrent, 0)
				End If
			Next x
		End With

	End Sub
	''' <summary>
	''' Same clear-then-set transfer as the junction version, with no type guard.
	''' </summary>
	Private Sub TransferPipeMDParams()
		Dim ParamIndex As Integer
		Dim paramcheck As Boolean
		Dim x As Integer

		With LST_PipeInputs
			GeneralPipeDataObj.ClearAllMDParams()
			For x = 0 To .RENVEVIAList.Count - 1
				If .GetItemChecked(x) = True Then
					ParamIndex = LST_PipeInputs.RENVEVIAList.Item(x).Value
					paramcheck = .GetItemChecked(x)
					GeneralPipeDataObj.SetMDParam(ParamIndex, paramcheck, appNumbers.appNumberCurrent, 0)
				End If
			Next x
		End With
	End Sub
	''' <summary>
	''' Cancelling the dialog leaves the grid untouched. The first color becomes "Current". Later
	''' colors are inserted at row 1 as the next-older ancestor. With Rows = 3 (header, Ancestor #1,
	''' Current), the new top row is "Ancestor #2", which keeps the oldest-first order that
	''' LoadMDFormat builds.
	''' </summary>
	Private Sub BTN_AddColor_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_AddColor.Click
		Dim NewColor As System.Drawing.Color = Drawing.Color.White
		Dim ColorName As String
		Dim r As System.Windows.Forms.DialogResult

		CHK_DB.CheckState = System.Windows.Forms.CheckState.Unchecked
		With FORMMDI.CMDialogColor
			r = .ShowDialog()
			If r = Windows.Forms.DialogResult.Cancel Then
				Exit Sub
			Else
				NewColor = .Color
			End If

			With GRD_ScenarioColors
				If .Rows = 1 Then
					.AddItem("Current" & vbTab)
				Else
					ColorName = "Ancestor #" & ToSTR(.Rows - 1) & vbTab
					.AddItem(ColorName, 1)
				End If
				.Row = 1
				.Col = 1
				' Choosing White leaves the cell fill as it is, but RowData still stores White.
				If NewColor <> System.Drawing.Color.White Then .CellBackColor = NewColor
				.RowData(1) = NewColor
			End With
		End With

		Call SetDataChangeGrid()
		Call SizeGridGeneric(GRD_ScenarioColors, 10, 0, False, False)
	End Sub
	''' <summary>
	''' Restores the saved preferences and sets Cancelled, then clears ActiveJctType before closing.
	''' </summary>
	Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click

		AllJctTypeObj.ResetMDToTempSettings(0, False)
		GeneralPipeDataObj.ResetMDToTempSettings(False)
		MDPref = SaveMDPrefStructure
		Cancelled = True
		ActiveJctType = 0
		Me.Close()
	End Sub
	''' <summary>
	''' LoadMDFormat runs last, so the format controls show whatever LoadMDDefaults left in MDPref.
	''' ActiveJctType is zeroed before the junction combo handler is called.
	''' </summary>
	Private Sub BTN_AppDefaults_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_AppDefaults.Click
		If EXE_Mode Then On Error Resume Next
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

		Call LoadMDDefaults()
		GeneralPipeDataObj.FillMDSelection(LST_PipeInputs)
		ActiveJctType = 0
		CMB_JunctionTypes_SelectedIndexChanged(CMB_JunctionTypes, New System.EventArgs())
		Call LoadMDFormat()

		With BTN_OK
			If .Visible And .Enabled Then .Focus()
		End With

		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
	End Sub

	''' <summary>
	''' Needs a selected data row, and also refuses when TopCoord is less than the header row
	''' height. The dialog opens on White; the result replaces column 1 and RowData of the current
	''' row.
	''' </summary>
	Private Sub BTN_ChangeColor_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ChangeColor.Click
		Dim NewColor As System.Drawing.Color = Drawing.Color.White
		Dim UserMsg As String
		Dim r As System.Windows.Forms.DialogResult

		CHK_DB.CheckState = System.Windows.Forms.CheckState.Unchecked

		With GRD_ScenarioColors
			If .Row <= 0 Or TopCoord < .RowHeight(0) Then
				UserMsg = "No scenario color selected yet. " & _
				"Please click on a color to select it."
				ShowMessage(UserMsg, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me, CType(-1, HelpEnum), MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
				Exit Sub
			End If
		End With

		With FORMMDI.CMDialogColor
			.Color = NewColor
			.FullOpen = True
			r = .ShowDialog()
			If r = Windows.Forms.DialogResult.Cancel Then
				Exit Sub
			Else
				NewColor = .Color
			End If

			With GRD_ScenarioColors
				.Col = 1
				.CellBackColor = NewColor
				.RowData(.Row) = NewColor
			End With

			Call SetDataChangeGrid()
		End With
	End Sub
	Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
		HelpLinks(HelpEnum.Model_Data_Control_Window).OpenHelpFile()
	End Sub
	''' <summary>
	''' The save flag is lowered to "not saved, keep output" only when it is not already asking for
	''' output to be erased, so that stronger state is kept.
	''' </summary>
	Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click
		If EXE_Mode Then On Error Resume Next

		Call Transfer_ModelData()

		AllJctTypeObj.ResetMDToTempSettings(0, True)
		GeneralPipeDataObj.ResetMDToTempSettings(True)

		If ModelSavedFlag <> ModelSaveFlagEnum.modelNotSavedEraseOutputRequired Then _
		ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput
		ActiveJctType = 0
		Me.Close()
	End Sub
	''' <summary>
	''' Leaves only the header row. AddColor relies on Rows = 1 to mean that no colors exist yet.
	''' </summary>
	Private Sub SetupScenarioColorGrid()
		If EXE_Mode Then On Error Resume Next

		With GRD_ScenarioColors
			.Clear()
			.Rows = 1
			.Row = 0
			.Col = 0
			.Text = "Scenario" & vbCrLf & "Ancestry"
			.FixedAlignment(0) = AlignmentSettings.flexAlignCenterCenter
			.colAlignment(0) = AlignmentSettings.flexAlignCenterCenter

			.Col = 1
			.Text = "Scenario" & vbCrLf & "Color"
			.FixedAlignment(1) = AlignmentSettings.flexAlignCenterCenter
		End With

		Call SizeGridGeneric(GRD_ScenarioColors, 10, 0, False, False)
	End Sub
	''' <summary>
	''' A White result is ignored; any other color becomes TempChangeColor and the sample grid is
	''' rebuilt.
	''' </summary>
	Private Sub BTN_SelectHighlightColor_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SelectHighlightColor.Click
		Dim NewColor As System.Drawing.Color = Drawing.Color.White
		Dim r As System.Windows.Forms.DialogResult

		CHK_DB.CheckState = System.Windows.Forms.CheckState.Unchecked

		With FORMMDI.CMDialogColor
			.Color = NewColor
			.FullOpen = True
			r = .ShowDialog()
			If r = Windows.Forms.DialogResult.Cancel Then
				Exit Sub
			Else
				NewColor = .Color
			End If
			If NewColor <> System.Drawing.Color.White Then
				TempChangeColor = NewColor
				Call SetDataChangeGrid()
			End If
		End With
	End Sub

	''' <summary>
	''' Copies this form's junction checks into the dialog, matched by type value through
	''' RENVEVIAListGetIndex, so the two lists may differ in order. After OK, the checks are copied
	''' back the same way, with the list hidden during the update. Exiting on cancel still disposes
	''' the dialog through Using.
	''' </summary>
	Private Sub BTN_SelectSpecialJcts_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SelectSpecialJcts.Click
		Dim JctType As Integer
		Dim JctIndex As Integer
		Dim WhichJct As Integer
		Dim WhichType As Integer

		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		Using SelectSpecialFormObj As New SelectSpecial_Form(False)
		With SelectSpecialFormObj
			.AllowOnlyObjType = SelectObjType.SelectHydraulicJctObjType
			For WhichType = 0 To .LST_ShowJcts.RENVEVIAList.Count - 1
				JctType = .LST_ShowJcts.RENVEVIAList.Item(WhichType).Value
				JctIndex = LST_ShowJcts.RENVEVIAListGetIndex(JctType)
				If LST_ShowJcts.GetItemChecked(JctIndex) Then
					.LST_ShowJcts.SetItemChecked(WhichType, True)
				Else
					.LST_ShowJcts.SetItemChecked(WhichType, False)
				End If
			Next WhichType
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

			.ShowDialog()
			If FormWasCancelled(SelectSpecialFormObj) Then Exit Sub

			LST_ShowJcts.Visible = False
			For WhichType = 0 To .LST_ShowJcts.RENVEVIAList.Count - 1
				JctType = .LST_ShowJcts.RENVEVIAList.Item(WhichType).Value
				JctIndex = LST_ShowJcts.RENVEVIAListGetIndex(JctType)
				If .LST_ShowJcts.GetItemChecked(WhichType) Then
					LST_ShowJcts.SetItemChecked(JctIndex, True)
				Else
					LST_ShowJcts.SetItemChecked(JctIndex, False)
				End If
			Next WhichType
			LST_ShowJcts.Visible = True

		End With
		End Using

		' The count label is refreshed even after a cancel, when the checks have not changed.
		LBL_JctCount.Text = BuildSelectedItemCountDescription(LST_ShowJcts, MaxJctIndex, "Selected:")
	End Sub
End Class
