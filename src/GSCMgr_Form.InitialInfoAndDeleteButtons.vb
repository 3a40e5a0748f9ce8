' Sets up the goal-seeking manager dialog when it opens and handles its buttons for saving
' defaults, cancelling, and deleting or duplicating goal and variable rows. SetInitialInfo raises
' LoadFlag for the whole setup. It then cleans up tags, backs up data, builds both grids and loads
' variables, goals and optimization parameters into them. Cancel undoes edits through RestoreData,
' which pairs with the BackupData taken during setup. Both grids keep row 0 as a header, so Rows =
' 1 means no data rows; the info labels show only while at least one data row remains.
#Region "Imports Statements"

Imports C1.Win.C1FlexGrid.Classic
Imports CodeBase.CommonStrings
Imports CodeBase.GlobalDeclarations
Imports CodeBase.CommonControls
Imports CodeBase.Optimization_Mod
Imports CodeBase.Common_Mod
Imports CodeBase.FileIO_Mod
Imports CodeBase.ComponentData
#End Region

Partial Friend Class GSCMgr_Form
	Inherits System.Windows.Forms.Form

	Public WithEvents BTN_MoveVariable_Down As System.Windows.Forms.Button
	Public WithEvents BTN_MoveVariable_Up As System.Windows.Forms.Button
	Public WithEvents BTN_MoveGoal_Down As System.Windows.Forms.Button
	Public WithEvents BTN_MoveGoal_Up As System.Windows.Forms.Button

	Public WithEvents LBL_BetaInitial As System.Windows.Forms.Label

	Public WithEvents CMB_GoalSeekingMethod As RENVEVIAComboBox
	Public WithEvents LBL_GoalSeekingMethod As System.Windows.Forms.Label
	Public WithEvents CMB_SearchMethod As RENVEVIAComboBox
	Public WithEvents LBL_SearchMethod As System.Windows.Forms.Label
	Public WithEvents TXT_BetaInitial As System.Windows.Forms.TextBox

	''' <summary>
	''' Saves the window's settings as user defaults without changing the live GSCData. It snapshots
	''' GSCData, lets TransferGSCOptParameters push the window values into it so
	''' Write_INI_GSCPreferences can save them, then copies the snapshot back.
	''' </summary>
	Private Sub BTN_SetAsDefault_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SetAsDefault.Click
		Dim OptimizationInfoTemp As New OptimizationInfo
		OptimizationInfoTemp.Initialize()
		Dim MesgBoxResult As DialogResult
		Try
			'Changing default parameters for optimization
			Dim MesgText As String = "Setting current window solution control preferences as the default will erase all previous user default settings. Are you sure you want to change the user defaults?"
			MesgBoxResult = ShowMessage(MesgText, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, Nothing)
			' Any answer other than Yes, including closing the box, leaves the stored defaults
			' untouched.
			If MesgBoxResult <> System.Windows.Forms.DialogResult.Yes Then Exit Sub

			Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
			'this creates a temporary scope's info
			OptimizationInfoTemp.CopyMeFrom(GSCData)
			' The Finally restores GSCData and the cursor even when the transfer or the write
			' throws; the exception then reaches the outer Catch and is shown to the user.
			Try
				TransferGSCOptParameters()
				'This writes the default
				Write_INI_GSCPreferences()
			Finally
				GSCData.CopyMeFrom(OptimizationInfoTemp)
				Cursor.Current = Cursors.Default
			End Try
			' Focus returns to OK only when it is usable; in ViewerVersion OK is hidden, so focus
			' is left where it is.
			If BTN_OK.Visible Then
				If BTN_OK.Enabled Then BTN_OK.Focus()
			End If

		Catch ex As Exception
			ShowMessage(ex, Me, "")
		End Try
	End Sub

	''' <summary>
	''' Steps run in a fixed order: constants and tag cleanup, then the data backup, then grid setup
	''' before the Load calls fill the grids, and finally row selection and viewer restrictions.
	''' </summary>
	Friend Sub SetInitialInfo()
		Try
			' Every open starts on the Variables tab, whatever tab was selected before.
			TAB_Specs.SelectedTab = TAB_Variables
			' LoadFlag stays True for the whole setup and is cleared at the end of the Try
			' block or when setup fails.
			LoadFlag = True

			SetFormStyles(Me, 0)

			' These assign the display text for element types, constraint operators and empty
			' values; they are reassigned on every call.
			JunctionConstant = "Junction"
			PipeConstant = "Pipe"
			GroupConstant = "Group"
			GroupMaxMinConstant = "Group Max/Min"
			GroupSumConstant = "Group Sum"
			NullConstant = "(None)"
			PointConstant = "Point"
			DifferentialConstant = "Differential"
			InletConstant = "Inlet"
			OutletConstant = "Outlet"
			EqualConstant = "="
			GreaterConstant = ">="
			LesserConstant = "<="
			NAConstant = "NA"

			OPT_DisplayVariables_All.Checked = True
			OPT_DisplayGoals_All.Checked = True

			GSCOptimizationBack.Initialize()
			' The Defaults button caption is AppName with outer spaces trimmed, followed by "
			' Default".
			BTN_Defaults.Text = AppName.Trim & " Default"

			'REM CLEAN UP DELETED TAGS
			JctTagRegister.CleanUpDeletedTags(False)
			PipeTagRegister.CleanUpDeletedTags(False)

			' GSCMgr, in a direct way, adds tags. Indirectly, ElementPropertiesForm adds tags (to GSCManager) And that's OK.
			' But if GSCMgr Add/Edit/Duplicate tag properties but doesn't add them to GSCManager,
			' pointing to them from a newly created goal or variable, we clean up all such unnecesary tags 
			GSCManager.ClearAllUnusedTags()

			'Backup Node/Link data
			BackupData()

			'Sets up goal and variable grids
			SetupSortedObjects()

			SetupGridVariable()
			SetupGridGoal()

			LoadGSCVariables()
			LoadGSCGoals()

			LoadGSCOptParameters()

			' Column 12 of the goals grid is hidden after loading, so its values stay in the grid
			' but are not shown; duplication still copies it.
			GRD_Goals.ColHidden(12) = True

			' Row 1, column 1 is selected only when a data row exists, because row 0 is the
			' header.
			If GRD_Variables.Rows > 1 Then GRD_Variables.Select(1, 1)

			If GRD_Goals.Rows > 1 Then GRD_Goals.Select(1, 1)

			'Disable certain features in ViewerVersion
			If ViewerVersion Then
				' In viewer mode OK is both disabled and hidden so edits cannot be applied;
				' Cancel, relabelled Close, still runs RestoreData.
				With BTN_OK
					.Enabled = False
					.Visible = False
				End With
				BTN_Cancel.Text = "Close"
				LBL_ReadOnly.Visible = True
			End If

			LoadFlag = False
		Catch ex As Exception
			' The flag is cleared on failure as well, so later events are not handled as if setup
			' were still running.
			LoadFlag = False
			ShowMessage(ex, Me, "")
		End Try
	End Sub

	''' <summary>
	''' Discards edits by restoring the data backed up in SetInitialInfo, then closes the form.
	''' </summary>
	Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
		RestoreData()
		Close()
	End Sub

	''' <summary>
	''' Setting Rows to 1 drops every data row and keeps the header; the prompt appears only when
	''' data rows exist.
	''' </summary>
	Private Sub BTN_DeleteAllGoals_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_DeleteAllGoals.Click
		Dim MesgBoxResult As DialogResult
		With GRD_Goals
			If .Rows > 1 Then
				Dim MesgText As String = "Delete all goals?"
				MesgBoxResult = ShowMessage(MesgText, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, Nothing)
				If MesgBoxResult = DialogResult.Yes Then
					.Rows = 1
				End If
			End If
			' Label visibility is recomputed even when the user answers No, so it always matches
			' the current row count.
			If .Rows >= 2 Then
				LBL_GoalInfo.Visible = True
			Else
				LBL_GoalInfo.Visible = False
			End If
		End With

	End Sub

	''' <summary>
	''' Same flow as deleting all goals, plus a reset of the goal-seeking method when too few
	''' variables remain selected.
	''' </summary>
	Private Sub BTN_DeleteAllVariables_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_DeleteAllVariables.Click
		Dim MesgBoxResult As DialogResult
		With GRD_Variables
			If .Rows > 1 Then
				Dim MesgText As String = "Delete all variables?"
				MesgBoxResult = ShowMessage(MesgText, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, Nothing)
				If MesgBoxResult = DialogResult.Yes Then
					.Rows = 1
				End If
			End If
			If .Rows >= 2 Then
				LBL_VariableInfo.Visible = True
			Else
				LBL_VariableInfo.Visible = False
			End If

			' When fewer than two variables remain selected, the method is reset to
			' the first list item.
			If NumberOfSelectedItemsInGrid(GRD_Variables, 1) < 2 Then CMB_GoalSeekingMethod.RENVEVIAListSetSelectedItem(0, True)

		End With
	End Sub

	Private Sub BTN_DeleteGoal_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_DeleteGoal.Click
		Dim MesgBoxResult As DialogResult
		With GRD_Goals
			' Row 0 is the header, so a current row above 0 means a data row is selected.
			If .Row > 0 Then
				' The prompt names the current row index, for example "Delete Row 3?".
				Dim MesgText As String = "Delete Row " & ToSTR(.Row) & "?"
				MesgBoxResult = ShowMessage(MesgText, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, Nothing)
				If MesgBoxResult = DialogResult.Yes Then
					.RemoveItem(.Row)
					' Grid indices are reset only after a row has actually been removed.
					ResetGridIndices(GRD_Goals)
				End If
			Else
				Dim MesgText As String = "No row is selected for deletion."
				ShowMessage(MesgText, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, Nothing)
			End If

			If .Rows >= 2 Then
				LBL_GoalInfo.Visible = True
			Else
				LBL_GoalInfo.Visible = False
			End If

		End With
	End Sub

	Private Sub BTN_DeleteVariable_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_DeleteVariable.Click
		Dim MesgBoxResult As DialogResult
		With GRD_Variables
			If .Row > 0 Then
				Dim MesgText As String = "Delete Row " & ToSTR(.Row) & "?"
				MesgBoxResult = ShowMessage(MesgText, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, Nothing)
				If MesgBoxResult = DialogResult.Yes Then
					.RemoveItem(.Row)
					ResetGridIndices(GRD_Variables)
				End If
			Else
				Dim MesgText As String = "No row is selected for deletion."
				ShowMessage(MesgText, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, Nothing)
			End If

			If .Rows >= 2 Then
				LBL_VariableInfo.Visible = True
			Else
				LBL_VariableInfo.Visible = False
			End If

			' Applies the same reset rule as deleting all variables, counting selected items in
			' column 1, the column whose check state duplication copies.
			If NumberOfSelectedItemsInGrid(GRD_Variables, 1) < 2 Then CMB_GoalSeekingMethod.RENVEVIAListSetSelectedItem(0, True)

		End With
	End Sub


	''' <summary>
	''' Picks the source row. Rows = 1 has nothing to copy. With Row = 0 and Rows = 3, the user must
	''' pick a row. With Row = 0 and Rows = 2, the only data row, row 1, is used without asking.
	''' </summary>
	Private Sub BTN_DuplicateGoal_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_DuplicateGoal.Click
		With GRD_Goals
			If .Rows = 1 Then
				ShowMessage("Nothing to duplicate.", MessageBoxButtons.OK, MessageBoxIcon.Warning, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, Nothing)
			ElseIf .Row = 0 And .Rows > 2 Then
				ShowMessage("Please first select a row to duplicate.", MessageBoxButtons.OK, MessageBoxIcon.Warning, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, Nothing)
			Else
				Dim Dupe As Integer
				If .Row = 0 And .Rows = 2 Then
					Dupe = 1
				Else
					Dupe = .Row
				End If
				BTN_NewGoal_Click(BTN_NewGoal, New System.EventArgs()) ' add a goal
				' The copy targets the last row, taken as the row the New handler has just added.
				Dim NewRowNumber As Integer = .Rows - 1
				.Cell(CellPropertySettings.flexcpChecked, NewRowNumber, 1, NewRowNumber, 1) = .Cell(CellPropertySettings.flexcpChecked, Dupe, 1, Dupe, 1) ' duplicate  value
				' Columns 2 to 13 copy both text and cell data, hidden column 12 included; column
				' 1 is copied above through its check state.
				For Col As Integer = 2 To 13
					.TextMatrix(NewRowNumber, Col) = .TextMatrix(Dupe, Col)
					.Cell(CellPropertySettings.flexcpData, NewRowNumber, Col, NewRowNumber, Col) = .Cell(CellPropertySettings.flexcpData, Dupe, Col, Dupe, Col)
				Next
			End If
		End With
	End Sub

	''' <summary>
	''' Same selection rules as duplicating a goal, but copying variable columns 2 to 8 after
	''' BTN_NewVariable_Click appends the row.
	''' </summary>
	Private Sub BTN_DuplicateVariable_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_DuplicateVariable.Click
		With GRD_Variables
			If .Rows = 1 Then
				ShowMessage("Nothing to duplicate.", MessageBoxButtons.OK, MessageBoxIcon.Warning, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, Nothing)
			ElseIf .Row = 0 And .Rows > 2 Then
				ShowMessage("Please first select a row to duplicate.", MessageBoxButtons.OK, MessageBoxIcon.Warning, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, Nothing)
			Else
				Dim Dupe As Integer
				If .Row = 0 And .Rows = 2 Then
					Dupe = 1
				Else
					Dupe = .Row
				End If
				BTN_NewVariable_Click(BTN_NewVariable, New System.EventArgs()) ' add a Variable
				' As with goals, the last row is taken as the row just added by the New handler.
				Dim NewRowNumber As Integer = .Rows - 1
				.Cell(CellPropertySettings.flexcpChecked, NewRowNumber, 1, NewRowNumber, 1) = .Cell(CellPropertySettings.flexcpChecked, Dupe, 1, Dupe, 1) ' duplicate  value
				For Col As Integer = 2 To 8
					.TextMatrix(NewRowNumber, Col) = .TextMatrix(Dupe, Col)
					.Cell(CellPropertySettings.flexcpData, NewRowNumber, Col, NewRowNumber, Col) = .Cell(CellPropertySettings.flexcpData, Dupe, Col, Dupe, Col)
				Next
			End If
		End With
	End Sub

	Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
	End Sub

End Class
