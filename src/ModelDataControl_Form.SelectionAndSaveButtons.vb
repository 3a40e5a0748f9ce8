' Handles the model data form's selection buttons, scenario color grid, grid header color options
' and preference saving. Each pipe, junction and parameter selection button passes a mode code to
' ListSelect for its list box, then rebuilds that list's count label with
' BuildSelectedItemCountDescription. Both save paths call Transfer_ModelData before anything is
' written, so the saved preferences match the current controls. User defaults are read from and
' written to the INI file, while BTN_SaveControlFormat writes a standalone .dat file through the
' MDI form's save dialog.
Partial Class ModelDataControl_Form
    Inherits System.Windows.Forms.Form

	Private Sub BTN_UserDefault_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_UserDefault.Click
		'*** Purpose: Setup Form Controls From User Defaults Read From .INI File ***
		'Last Modified: 07/10/97

		Dim INIFileProblem As Integer

		' CheckINIFile sets INIFileProblem through its argument, and a result of -1 leaves the
		' form untouched.
		CheckINIFile(INIFileProblem)
		If INIFileProblem = -1 Then Exit Sub


		Cursor.Current = Cursors.WaitCursor

		' The INI values are applied first, so the list and format refreshes below pick them up.
		Read_INI_MDPref(0)


		'Setup Pipe Inputs List
		GeneralPipeDataObj.FillMDSelection(LST_PipeInputs)
		' ActiveJctType is reset to 0, and the junction type change handler is called directly so
		' that whatever it rebuilds is redone for that type.
		ActiveJctType = 0
		CMB_JunctionTypes_SelectedIndexChanged(CMB_JunctionTypes, New System.EventArgs)

		LoadMDFormat()


		Cursor.Current = Cursors.Default
		' Focus is only moved when the OK button can actually receive it.
		With BTN_OK
			If .Visible And .Enabled Then .Focus()
		End With
	End Sub
	Private Sub BTN_SelectPipes_All_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_SelectPipes_All.Click

		ListSelect(-1, LST_ShowPipes, True)
		' The label counts against MaxPipeIndex as the total, while the parameter labels below
		' pass 0.
		LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipes, MaxPipeIndex, "Selected:")

	End Sub
	Private Sub BTN_SelectPipes_Invert_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_SelectPipes_Invert.Click

		ListSelect(1, LST_ShowPipes, True)
		LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipes, MaxPipeIndex, "Selected:")

	End Sub
	Private Sub BTN_SelectPipes_None_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_SelectPipes_None.Click

		ListSelect(0, LST_ShowPipes, True)
		LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipes, MaxPipeIndex, "Selected:")

	End Sub
	Private Sub BTN_SelectPipes_Workspace_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_SelectPipes_Workspace.Click

		' This button passes mode 2, while the junction Workspace button passes 3.
		ListSelect(2, LST_ShowPipes, True)
		LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipes, MaxPipeIndex, "Selected:")

	End Sub

	Private Sub BTN_SelectJcts_All_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_SelectJcts_All.Click

		ListSelect(-1, LST_ShowJcts, True)
		LBL_JctCount.Text = BuildSelectedItemCountDescription(LST_ShowJcts, MaxJctIndex, "Selected:")

	End Sub
	Private Sub BTN_SelectJcts_Invert_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_SelectJcts_Invert.Click

		ListSelect(1, LST_ShowJcts, True)
		LBL_JctCount.Text = BuildSelectedItemCountDescription(LST_ShowJcts, MaxJctIndex, "Selected:")

	End Sub
	Private Sub BTN_SelectJcts_None_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_SelectJcts_None.Click

		ListSelect(0, LST_ShowJcts, True)
		LBL_JctCount.Text = BuildSelectedItemCountDescription(LST_ShowJcts, MaxJctIndex, "Selected:")

	End Sub
	Private Sub BTN_SelectJcts_Workspace_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_SelectJcts_Workspace.Click

		ListSelect(3, LST_ShowJcts, True)
		LBL_JctCount.Text = BuildSelectedItemCountDescription(LST_ShowJcts, MaxJctIndex, "Selected:")

	End Sub

	Private Sub BTN_SelectPipeParameters_All_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_SelectPipeParameters_All.Click

		' Only the pipe parameter buttons uncheck CHK_DB before changing the parameter list; the
		' junction parameter buttons leave it alone.
		If CHK_DB.CheckState = 1 Then CHK_DB.CheckState = 0

		ListSelect(-1, LST_PipeInputs, True)
		LBL_PipeParamCount.Text = BuildSelectedItemCountDescription(LST_PipeInputs, 0, "Selected:")

	End Sub
	Private Sub BTN_SelectPipeParameters_Invert_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_SelectPipeParameters_Invert.Click

		If CHK_DB.CheckState = 1 Then CHK_DB.CheckState = 0

		ListSelect(1, LST_PipeInputs, True)
		LBL_PipeParamCount.Text = BuildSelectedItemCountDescription(LST_PipeInputs, 0, "Selected:")

	End Sub
	Private Sub BTN_SelectPipeParameters_None_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_SelectPipeParameters_None.Click

		If CHK_DB.CheckState = 1 Then CHK_DB.CheckState = 0

		ListSelect(0, LST_PipeInputs, True)
		LBL_PipeParamCount.Text = BuildSelectedItemCountDescription(LST_PipeInputs, 0, "Selected:")

	End Sub

	Private Sub BTN_SelectJctParameters_All_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_SelectJctParameters_All.Click

		ListSelect(-1, LST_JctInputs, True)
		LBL_JctParamCount.Text = BuildSelectedItemCountDescription(LST_JctInputs, 0, "Selected:")

	End Sub
	Private Sub BTN_SelectJctParameters_Invert_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_SelectJctParameters_Invert.Click

		ListSelect(1, LST_JctInputs, True)
		LBL_JctParamCount.Text = BuildSelectedItemCountDescription(LST_JctInputs, 0, "Selected:")

	End Sub
	Private Sub BTN_SelectJctParameters_None_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_SelectJctParameters_None.Click

		ListSelect(0, LST_JctInputs, True)
		LBL_JctParamCount.Text = BuildSelectedItemCountDescription(LST_JctInputs, 0, "Selected:")

	End Sub

	Private Sub BTN_ClearAllColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_ClearAllColor.Click

		Dim Response As System.Windows.Forms.DialogResult

		CHK_DB.CheckState = 0

		' The default button is No (Button2), so pressing Enter keeps the colors.
		Response = ShowMessage("Are you sure that you want to clear all the colors?", Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Exclamation, Me, -1, Windows.Forms.MessageBoxDefaultButton.Button2, Nothing, 0)
		If Response = Windows.Forms.DialogResult.No Then Exit Sub

		' Clear the color and force the grid to close the cell editor.
		GRD_ScenarioColors.Row = -1
		' The grid is rebuilt by SetupScenarioColorGrid after the row is reset, and the
		' data-change grid is then refreshed to reflect the change.
		SetupScenarioColorGrid()

		SetDataChangeGrid()
		SizeGridGeneric(GRD_ScenarioColors, 10, 0, False, False)

	End Sub
	Private Sub BTN_RemoveColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_RemoveColor.Click

        'Remove the color from the color grid.

		Dim ColorNum, ColorSetIndex As Integer

		CHK_DB.CheckState = 0

		'Check if a Scenario Color was actually selected
		If GRD_ScenarioColors.Row <= 0 Then
			ShowMessage("No scenario color selected yet. Please click on a color to select it.", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation, Me, -1, Windows.Forms.MessageBoxDefaultButton.Button1, Nothing, 0)
			Exit Sub
		End If

		With GRD_ScenarioColors
			'Delete the scenario color at Row
			.RemoveItem(.Row)
			ColorNum = 0
			' Renumbering runs upward from the second-to-last row, so the oldest color ends with
			' the highest number. For example, with 4 rows left, row 2 becomes Ancestor #1, row 1
			' becomes Ancestor #2, and row 3 is labeled Current.
			For ColorSetIndex = .Rows - 2 To 1 Step -1
				ColorNum = ColorNum + 1
				.TextMatrix(ColorSetIndex, 0) = "Ancestor #" & ToSTR(ColorNum)
			Next 

			' The last row is always labeled Current whenever any row besides row 0 remains.
			If .Rows > 1 Then .TextMatrix(.Rows - 1, 0) = "Current"
		End With

		' Setting Row to -1 clears the selection, so a second click asks for a new choice instead
		' of removing a neighbor.
		GRD_ScenarioColors.Row = -1

		' The data-change grid is refreshed to match the reduced color list.
		SetDataChangeGrid()

	End Sub

	Private Sub BTN_SaveControlFormat_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_SaveControlFormat.Click

		Dim Response As System.Windows.Forms.DialogResult
		Dim Buffer As System.Text.StringBuilder
		Dim SW As System.IO.StreamWriter

		'Check the transfer status of some of the controls
		Transfer_ModelData()

		' Cancel exits before the error check, so cancelling shows no message.
		Response = DisplaySaveFileDialog("Save Model Data Preferences As", "Data (*.dat)|*.dat", ".dat", "*.dat", Me, Nothing, True)
		If Response = Windows.Forms.DialogResult.Cancel Then Exit Sub

		' Err.Number is the Visual Basic runtime error state, and CMDialogErrorCheck turns that
		' number into the text shown under an indented line.
		If Err.Number Then
			Buffer = New System.Text.StringBuilder
			With Buffer
				.AppendLine("The following error occurred while saving to file:")
				.AppendLine()
				.Append(" "c, 6)
				.AppendLine(CMDialogErrorCheck(Err.Number))
			End With
			ShowMessage(Buffer.ToString, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error, Me, -1, Windows.Forms.MessageBoxDefaultButton.Button1, Nothing, 0)
			Exit Sub
		End If

		Cursor.Current = Cursors.WaitCursor

		' The chosen file is opened for overwrite, not append, using the system default encoding.
		SW = New System.IO.StreamWriter(FORMMDI.CMDialogSave.FileName, False, System.Text.Encoding.Default)
		' Two header lines are written first, the application name line and then the database
		' section header, followed by the preference body from SaveMDPref.
		SW.WriteLine(AFTAppNameVer & " Model Data Preferences")
		SW.WriteLine(DatabaseObj(1).GetDBSectionHeader(9, False))
		SaveMDPref(SW)
		SW.Close()

		With BTN_OK
			If .Visible And .Enabled Then .Focus()
		End With
		Cursor.Current = Cursors.Default

	End Sub

	Private Sub BTN_SaveAsDefaults_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_SaveAsDefaults.Click

		Dim Ans As Integer
		'********************************************************************************************
		'Purpose: Saves current settings as user defaults in INI file.                             *
		'Last modified: 11/6/97                                                                    *
		'********************************************************************************************

		'Check the transfer status of some of the controls
		Transfer_ModelData()

		'Check to see if the user REALLY wants to overwrite the ini file
		Ans = ShowMessage("Setting current window selections as the default will erase all previous user default settings. Are you sure you want to change the user defaults?", Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Exclamation, Me, -1, Windows.Forms.MessageBoxDefaultButton.Button1, Nothing, 0)
		' ShowMessage returns a DialogResult, and DialogResult.Yes and vbYes share the value 6, so
		' only a Yes answer continues.
		If Ans <> vbYes Then Exit Sub

		Cursor.Current = Cursors.WaitCursor

		' Write_INI_MDPref replaces the stored defaults that BTN_UserDefault later reads back with
		' Read_INI_MDPref.
		Write_INI_MDPref()


		With BTN_OK
			If .Visible And .Enabled Then .Focus()
		End With
		Cursor.Current = Cursors.Default

	End Sub
	
	Private Sub OPT_GridHeaderColor_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_GridHeaderColor.CheckedChanged
    
		' CheckedChanged fires both when this option is checked and when it is unchecked, so only
		' the checked case enables the color controls. The black-and-white option below disables
		' them.
		If OPT_GridHeaderColor.Checked = True Then
			TXT_GridHeaderColor.Enabled = True
			BTN_SetGridHeaderColor.Enabled = True
		End If
		
    End Sub
	Private Sub OPT_GridHeaderBW_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_GridHeaderBW.CheckedChanged
    
		If OPT_GridHeaderBW.Checked = True Then
			TXT_GridHeaderColor.Enabled = False
			BTN_SetGridHeaderColor.Enabled = False
		End If
		
    End Sub
	
    Private Sub BTN_SetGridHeaderColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_SetGridHeaderColor.Click

        Try
            Dim Response As System.Windows.Forms.DialogResult

            With FORMMDI.CMDialogColor
                ' The dialog opens on the current header color. TXT_GridHeaderColor.BackColor is
                ' where the chosen color is kept.
                .Color = TXT_GridHeaderColor.BackColor
                .FullOpen = True
                Response = .ShowDialog

                ' Cancelling leaves the text box color as it was.
                If Response = Windows.Forms.DialogResult.Cancel Then Exit Sub

                TXT_GridHeaderColor.BackColor = .Color
            End With
        Catch ex As Exception
        End Try

    End Sub

	Private Sub LST_ShowPipes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LST_ShowPipes.SelectedIndexChanged

		LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipes, MaxPipeIndex, "Selected:")

	End Sub
	Private Sub LST_ShowJcts_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LST_ShowJcts.SelectedIndexChanged

		LBL_JctCount.Text = BuildSelectedItemCountDescription(LST_ShowJcts, MaxJctIndex, "Selected:")

	End Sub

	Private Sub GRD_DataChangeFormat_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_DataChangeFormat.MouseWheel
		With GRD_DataChangeFormat
			' Each wheel notch moves this grid by 2 rows. It scrolls up only when TopRow is at
			' least 1, and down only while the bottom row is above the row count.
			If e.Delta > 0 And .TopRow >= 1 Then
				.TopRow = .TopRow - 2
			ElseIf e.Delta < 0 And .BottomRow < .Rows Then
				.TopRow = .TopRow + 2
			End If
		End With
    End Sub
	Private Sub GRD_ScenarioColors_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_ScenarioColors.MouseWheel
		With GRD_ScenarioColors
			If e.Delta > 0 And .TopRow >= 1 Then
				' This grid scrolls 5 rows per notch under the same limits.
				.TopRow = .TopRow - 5
			ElseIf e.Delta < 0 And .BottomRow < .Rows Then
				.TopRow = .TopRow + 5
			End If
		End With
    End Sub

	Private Sub LoadPipesIntoListAndSelect()

		Dim PipeCount As Integer
		Dim PreviousPipeList() As Integer = New Integer(1) {}

		' With no pipes in the model, the list is left as it is.
		If MaxPipeIndex = 0 Then Exit Sub

		' The current selection is saved before the reload, and PipeCount records how many entries
		' SelectItemsInListFromArray should restore. When the list is empty, PipeCount stays 0.
		If LST_ShowPipes.Items.Count <> 0 Then
			'Save the list of pipe indexes in the list before clearing and refilling
			PipeCount = LST_ShowPipes.RENVEVIAList.Count
			SaveItemsInListToArray(LST_ShowPipes, PreviousPipeList, True)
		End If
		' When the checkbox is checked the list holds all pipes, including junction connectors;
		' otherwise it holds normal pipes only.
		If CHK_ShowJctConnectors.Checked Then
			'Reload the pipe list with the selection of normal pipes and jct connectors
			LoadPipesIntoList(LST_ShowPipes, False, False, False, pipeListLoadType.All, -1)
		Else
			'Reload the pipe list with the selection of normal pipes only
			LoadPipesIntoList(LST_ShowPipes, False, False, False, pipeListLoadType.NormalPipes, -1)
		End If
		'Restore the previously selected pipes
		SelectItemsInListFromArray(LST_ShowPipes, PreviousPipeList, PipeCount, False)

		LST_ShowPipes.ClearSelected()
		LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipes, MaxPipeIndex, "Selected:")

	End Sub
	Private Sub CHK_ShowJctConnectors_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHK_ShowJctConnectors.CheckedChanged

		' The list is rebuilt before the flags are updated.
		LoadPipesIntoListAndSelect()

		' PipeObj is walked from 1 to MaxPipeIndex. Only the pipes flagged as junction connectors
		' have ShowInModelData set to match the checkbox.
		For i As Integer = 1 To MaxPipeIndex
			If PipeObj(i).isJctConnector Then _
				PipeObj(i).ShowInModelData = CHK_ShowJctConnectors.Checked
		Next

	End Sub

End Class
