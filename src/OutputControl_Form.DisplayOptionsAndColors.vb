' Handles the display-option and color controls of the output control form. Option Compare Text
' makes the string comparisons here ignore case, such as the filter placeholder test and the
' Select Case on menu item names. Radio-button pairs act only on the button that becomes checked:
' they enable color pickers, or reload or trim the pipe and junction lists and rebuild their count
' labels. The scenario color grid keeps each scenario index in its row data and each color in
' column 1's cell data, and SetScenarioColor writes every color change. LoadFlag is set while the
' parameter view is refreshed, and CHK_ShowJctConnectors ignores changes during that time.
Option Compare Text

Partial Friend Class OutputControl_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These are declared WithEvents so that the Handles clauses below can bind their
    ''' CheckedChanged events.
    ''' </summary>
    Public WithEvents OPT_DisplayPipes_Selected As System.Windows.Forms.RadioButton
    Public WithEvents OPT_DisplayJcts_Selected As System.Windows.Forms.RadioButton
    Public WithEvents OPT_DisplayType_SelectedScenarios As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' genoutputMax has the same value, 14, as the last entry, so the range 0 to genoutputMax
    ''' covers all fifteen options.
    ''' </summary>
    Private Enum genoutputOptions As Integer
        genoutputTitleFileName = 0
        genoutputIterToler = 1
        genoutputModFluid = 2
        genoutputOverallPTF = 3
        genoutputPumpDetail = 4
        genoutputValveDetail = 5
        genoutputControlValves = 6
        genoutputReliefValves = 7
        genoutputCheckValves = 8
        genoutputValves = 9
        genoutputThreeWayValves = 10
        genoutputHexDetail = 11
        genoutputTankDetail = 12
        genoutputBalanceDetail = 13
        genoutputDetailedOptControls = 14
        genoutputMax = 14
    End Enum
    ''' <summary>
    ''' ocbuttonNothing is -1, so the members after it count up from 0: ocbuttonPipeOutput is 0 and
    ''' ocbuttonForces is 19.
    ''' </summary>
    Friend Enum ocbuttonIconsEnum
        ocbuttonNothing = -1
        ocbuttonPipeOutput
        ocbuttonJctOutput
        ocbuttonPumps
        ocbuttonValves
        ocbuttonHEX
        ocbuttonReservoirs
        ocbuttonTankOutput
        ocbuttonCostReport
        ocbuttonPipeHT
        ocbuttonPipeTrans
        ocbuttonJctTrans
        ocbuttonPumpTrans
        ocbuttonValveTrans
        ocbuttonHEXTrans
        ocbuttonReservoirTrans
        ocbuttonTankTrans
        ocbuttonSlurryOutput
        ocbuttonSlurryTrans
        ocbuttonPipeOpt
        ocbuttonForces
    End Enum
    ''' <summary>
    ''' These are column indexes in the parameter grid. BTN_MakeSameUnits reads the units text from
    ''' column 2.
    ''' </summary>
    Private Enum outtypegridcolEnum
        outtypegridcolMoveItem
        outtypegridcolParam
        outtypegridcolUnits
    End Enum

    ''' <summary>
    ''' CheckedChanged fires both when the option is checked and when it is unchecked, so the
    ''' controls are enabled only on the checked side.
    ''' </summary>
    Private Sub OPT_DisplayType_SelectedScenarios_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_DisplayType_SelectedScenarios.CheckedChanged
        If OPT_DisplayType_SelectedScenarios.Checked Then
            Dim MyEnable As Boolean = True
            BTN_SelectScenarios.Enabled = MyEnable
            LBL_ScenarioColor.Enabled = MyEnable
            CommonControls.EnableGrid(GRD_ScenarioColors, MyEnable, False)
            BTN_MoveScenario_Up.Enabled = MyEnable
            BTN_MoveScenario_Down.Enabled = MyEnable
            BTN_ChangeColor.Enabled = MyEnable
            BTN_ResetColor.Enabled = MyEnable
            BTN_ClearColors.Enabled = MyEnable
            CommonControls.EnableControlsInContainer(Me, FRM_NameFormat, MyEnable, False, True)
            CommonControls.EnableControlsInContainer(Me, FRM_DisplayCurrentScenario, MyEnable, False, True)
            ' Picking selected scenarios always resets the current-scenario display to the
            ' order-listed choice.
            OPT_DisplayCurrentScenario_OrderListed.Checked = True

            ' Row 0 is the header, so one row means no scenarios are listed yet. The Visible test
            ' keeps the selection dialog from opening while the form is not shown.
            If GRD_ScenarioColors.Rows = 1 And Me.Visible Then
                BTN_SelectScenarios_Click(BTN_SelectScenarios, New System.EventArgs)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Switching to all pipes reloads the whole pipe list and then clears the highlight. The count
    ''' label is then built against MaxPipeIndex.
    ''' </summary>
    Private Sub OPT_DisplayPipes_All_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_DisplayPipes_All.CheckedChanged

        ' In EXE_Mode, errors in this handler are skipped line by line. Otherwise they are raised.
        If EXE_Mode Then On Error Resume Next
        If OPT_DisplayPipes_All.Checked Then
            LoadPipesIntoListAndSelect(False)
            LST_ShowPipes.ClearSelected()
            LBL_PipeCount.Text = CommonControls.BuildSelectedItemCountDescription(LST_ShowPipes, MaxPipeIndex, "Selected:")
        End If
    End Sub
    ''' <summary>
    ''' Switching to selected pipes drops every list item that was not highlighted. The kept items
    ''' are then unhighlighted, so the list itself now holds the choice.
    ''' </summary>
    Private Sub OPT_DisplayPipes_Selected_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_DisplayPipes_Selected.CheckedChanged

        If EXE_Mode Then On Error Resume Next
        If OPT_DisplayPipes_Selected.Checked Then
            CommonControls.RemoveListBoxUnselectedItems(LST_ShowPipes)
            LST_ShowPipes.ClearSelected()
            LBL_PipeCount.Text = CommonControls.BuildSelectedItemCountDescription(LST_ShowPipes, MaxPipeIndex, "Selected:")
        End If
    End Sub
    Private Sub OPT_DisplayJcts_All_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_DisplayJcts_All.CheckedChanged

        If EXE_Mode Then On Error Resume Next
        If OPT_DisplayJcts_All.Checked Then
            LoadJctsIntoListAndSelect()
            ' Setting SelectedIndex to -1 clears every selection in the list, as ClearSelected
            ' does for pipes.
            LST_ShowJcts.SelectedIndex = -1
            LBL_JctCount.Text = CommonControls.BuildSelectedItemCountDescription(LST_ShowJcts, MaxJctIndex, "Selected:")
        End If
    End Sub
    ''' <summary>
    ''' This mirrors the selected-pipes handler: unhighlighted junctions are removed and the rest
    ''' stay listed.
    ''' </summary>
    Private Sub OPT_DisplayJcts_Selected_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_DisplayJcts_Selected.CheckedChanged

        If EXE_Mode Then On Error Resume Next
        If OPT_DisplayJcts_Selected.Checked Then
            CommonControls.RemoveListBoxUnselectedItems(LST_ShowJcts)
            LST_ShowJcts.SelectedIndex = -1
            LBL_JctCount.Text = CommonControls.BuildSelectedItemCountDescription(LST_ShowJcts, MaxJctIndex, "Selected:")
        End If
    End Sub
    ''' <summary>
    ''' Each menu item maps to a category number from 0 to 14. A name that matches no case leaves
    ''' MySelectedCategory at its default 0, which is also the number for all parameters.
    ''' </summary>
    Private Sub cmParam_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmParam.ItemClicked

        Dim MySelectedCategory As Integer
        Me.Cursor = Cursors.WaitCursor

        Select Case e.ClickedItem.Name
            Case m1PipeParameters.Name
                MySelectedCategory = 1
            Case m2JunctionParameters.Name
                MySelectedCategory = 2
            Case m3PipeTransientParameters.Name
                MySelectedCategory = 3
            Case m4JctTransientParameters.Name
                MySelectedCategory = 4
            Case m5PumpSummaryParameter.Name
                MySelectedCategory = 5
            Case m6ValveSummaryParameters.Name
                MySelectedCategory = 6
            Case m7HeatExchangeSummaryParameters.Name
                MySelectedCategory = 7
            Case m8ReservoirSummaryParameters.Name
                MySelectedCategory = 8
            Case m9PipeOPtimizationParameters.Name
                MySelectedCategory = 9
            Case m10CostReportParameters.Name
                MySelectedCategory = 10
            Case m11GeneralParameters.Name
                MySelectedCategory = 11
            Case m12FormatAndAction.Name
                MySelectedCategory = 12
            Case m13JunctionDeltas.Name
                MySelectedCategory = 13
            Case m14SlurryParameters.Name
                MySelectedCategory = 14
            Case m0AllParameters.Name
                MySelectedCategory = 0
        End Select

        ' The form's lists are saved first so that the reset works on current data. The form is
        ' then reloaded from the scenario, and the tab view is rebuilt with LoadFlag set.
        Transfer_OutputData(False) 'get current lists
        ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).SetOutputDataSameAsParent(MySelectedCategory)
        LoadOutputData(False)
        LoadFlag = True
        TBS_OutputType_Click(TBS_OutputType, New System.EventArgs)
        LoadFlag = False
        Me.Cursor = Cursors.Default

        ' Focus goes back to OK only when OK can take it.
        With BTN_OK
            If .Visible And .Enabled Then .Focus()
        End With

    End Sub
    Private Sub GRD_OutputTypeParamsShown_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_OutputTypeParamsShown.MouseUp
    End Sub
    ''' <summary>
    ''' Row 0 is the header, so a description is shown only for a data row. The parameter ID comes
    ''' from that row's RowData.
    ''' </summary>
    Private Sub GRD_OutputTypeParamsShown_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles GRD_OutputTypeParamsShown.RowColChange

        If GRD_OutputTypeParamsShown.Rows <= 1 Then Exit Sub
        If GRD_OutputTypeParamsShown.Row < 1 Then Exit Sub

        If CHK_ShowDescriptions.Checked Then
            LVW_OutParamDescription.Items.Clear()
            Dim myParamID As Integer
            With GRD_OutputTypeParamsShown
                myParamID = CInt(.RowData(GRD_OutputTypeParamsShown.Row))
                ShowOutputParamDiscription(myParamID)
            End With
        End If
        ' Row dragging is set again on every row change, which keeps the shown parameters
        ' reorderable.
        GRD_OutputTypeParamsShown.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.Rows
    End Sub
    Private Sub GRD_OutputTypeParamsShown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GRD_OutputTypeParamsShown.Click
        WorkingShownParamRow = GRD_OutputTypeParamsShown.Row
    End Sub
    ''' <summary>
    ''' This radio pair and the grid-header pair below enable or disable their color box and button
    ''' only when an option becomes checked.
    ''' </summary>
    Private Sub OPT_DesignAlertInverse_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_DesignAlertInverse.CheckedChanged
        If OPT_DesignAlertInverse.Checked = True Then
            TXT_DesignAlertBackColor.Enabled = False
            BTN_DesignAlertSetColor.Enabled = False
        End If
    End Sub

    Private Sub OPT_DesignAlertBackColor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_DesignAlertBackColor.CheckedChanged
        If OPT_DesignAlertBackColor.Checked = True Then
            TXT_DesignAlertBackColor.Enabled = True
            BTN_DesignAlertSetColor.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' The shared color dialog starts at the box's current color. Cancel, or any exception, leaves
    ''' the box color unchanged, because the new color is assigned last.
    ''' </summary>
    Private Sub BTN_DesignAlertSetColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_DesignAlertSetColor.Click
        Try
            Dim MyRet As System.Windows.Forms.DialogResult
            With FORMMDI.CMDialogColor
                .Color = TXT_DesignAlertBackColor.BackColor
                .FullOpen = True
                MyRet = .ShowDialog()
                If MyRet = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
                TXT_DesignAlertBackColor.BackColor = .Color
            End With
        Catch ex As Exception
        End Try
    End Sub
    Private Sub OPT_GridHeaderColor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_GridHeaderColor.CheckedChanged
        If OPT_GridHeaderColor.Checked = True Then
            TXT_GridHeaderColor.Enabled = True
            BTN_SetGridHeaderColor.Enabled = True
        End If
    End Sub
    Private Sub OPT_GridHeaderBW_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_GridHeaderBW.CheckedChanged
        If OPT_GridHeaderBW.Checked = True Then
            TXT_GridHeaderColor.Enabled = False
            BTN_SetGridHeaderColor.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' This works like the design alert color button, but for the grid header color box.
    ''' </summary>
    Private Sub BTN_SetGridHeaderColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SetGridHeaderColor.Click
        Try
            Dim MyRet As System.Windows.Forms.DialogResult
            With FORMMDI.CMDialogColor
                .Color = TXT_GridHeaderColor.BackColor
                .FullOpen = True
                MyRet = .ShowDialog()
                If MyRet = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
                TXT_GridHeaderColor.BackColor = .Color
            End With
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' The six choices are bound between BindStart and BindEnd. SelectedIndex 1 picks the second
    ''' entry, "10", as the default.
    ''' </summary>
    Private Sub Load_MaxMessage_Box()

        With Me.CMB_MaxMessages
            .BindStart()
            .RENVEVIAListAdd("1", 1)
            .RENVEVIAListAdd("10", 10)
            .RENVEVIAListAdd("25", 25)
            .RENVEVIAListAdd("50", 50)
            .RENVEVIAListAdd("100", 100)
            .RENVEVIAListAdd("1000", 1000)
            .BindEnd()
            .SelectedIndex = 1
        End With

    End Sub
    ''' <summary>
    ''' Each edit reloads the parameter list for the current tab's output type. With no tab
    ''' selected, nothing is reloaded.
    ''' </summary>
    Private Sub txtFilter_TextChanged(sender As Object, e As EventArgs) Handles txtFilter.TextChanged
        If TBS_OutputType.SelectedTab Is Nothing Then Exit Sub
        Dim myObjSelectedIndex As ComponentData.objtypesEnum = GetOutputType()
        LoadOutputTypeParams(myObjSelectedIndex, False)
    End Sub
    ''' <summary>
    ''' The localized placeholder, shown as "&lt;Filter&gt;" in gray, is cleared on entry. The
    ''' TextChanged handler is detached during the clear so that it does not reload the parameter
    ''' list.
    ''' </summary>
    Private Sub txtFilter_Enter(sender As Object, e As EventArgs) Handles txtFilter.Enter
        If txtFilter.Text = "<" & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Filter", "", "", "", "", "", "") & ">" Then
            RemoveHandler txtFilter.TextChanged, AddressOf txtFilter_TextChanged
            txtFilter.Text = ""
            AddHandler txtFilter.TextChanged, AddressOf txtFilter_TextChanged
            txtFilter.ForeColor = Color.Black
        End If
    End Sub
    ''' <summary>
    ''' An empty box gets the gray placeholder back. The handler is detached so that writing the
    ''' placeholder does not reload the list.
    ''' </summary>
    Private Sub txtFilter_Leave(sender As Object, e As EventArgs) Handles txtFilter.Leave
        If txtFilter.Text = "" Then
            txtFilter.ForeColor = Color.Gray
            RemoveHandler txtFilter.TextChanged, AddressOf txtFilter_TextChanged
            txtFilter.Text = "<" & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Filter", "", "", "", "", "", "") & ">"
            AddHandler txtFilter.TextChanged, AddressOf txtFilter_TextChanged
        End If
    End Sub
    ''' <summary>
    ''' Each wheel event moves five rows, whatever the size of the delta. Scrolling up needs TopRow
    ''' of at least 1, and scrolling down needs the last visible row to be before the row count.
    ''' </summary>
    Private Sub GRD_OutputTypeParamsShown_MouseWheel(sender As Object, e As MouseEventArgs) Handles GRD_OutputTypeParamsShown.MouseWheel
        With GRD_OutputTypeParamsShown
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 5
            Else 'Do nothing
            End If
        End With
    End Sub
    ''' <summary>
    ''' The scenario color grid scrolls five rows per wheel event, like the parameter grid.
    ''' </summary>
    Private Sub GRD_ScenarioColors_MouseWheel(sender As Object, e As MouseEventArgs) Handles GRD_ScenarioColors.MouseWheel
        With GRD_ScenarioColors
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 5
            Else 'Do nothing
            End If
        End With
    End Sub
    ''' <summary>
    ''' The pipe list is rebuilt first. Then every pipe from 1 to MaxPipeIndex that is a junction
    ''' connector gets its ShowInOutput flag set from the box.
    ''' </summary>
    Private Sub CHK_ShowJctConnectors_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_ShowJctConnectors.CheckedChanged
        ' Changes made while LoadFlag is set come from loading, not from the user, so they are
        ' ignored.
        If LoadFlag Then Exit Sub

        LoadPipesIntoListAndSelect(True)
        For i As Integer = 1 To MaxPipeIndex
            If PipeObj(i).isJctConnector Then
                PipeObj(i).ShowInOutput = CHK_ShowJctConnectors.Checked
            End If
        Next
    End Sub

    Private Sub OutputControl_Form_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        With BTN_OK
            If .Visible And .Enabled Then .Focus()
        End With
    End Sub

    ''' <summary>
    ''' The menu opens just below the button: x is 0, aligned with the button's left edge, and y is
    ''' the button's height.
    ''' </summary>
    Private Sub BTN_SameAsParent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_SameAsParent.Click
        cmParam.Show(CType(sender, Control), 0, CType(sender, Control).Height)
    End Sub

    ''' <summary>
    ''' The remarks list is used only while descriptions are shown; it then shows the current row's.
    ''' </summary>
    Private Sub CHK_ShowDescriptions_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHK_ShowDescriptions.CheckStateChanged
        ' Turning descriptions on fills the list at once by replaying the row-change handler.
        ' Turning them off empties the list.
        LVW_OutParamDescription.Enabled = CHK_ShowDescriptions.Checked
        If CHK_ShowDescriptions.Checked Then
            GRD_OutputTypeParamsShown_RowColChange(GRD_OutputTypeParamsShown, New System.EventArgs())
        Else
            LVW_OutParamDescription.Items.Clear()
        End If
    End Sub

    Private Sub CHK_LimitMessages_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHK_LimitMessages.CheckStateChanged
        CMB_MaxMessages.Enabled = CHK_LimitMessages.Checked
    End Sub

    ''' <summary>
    ''' Every shown parameter is selected and removed as BTN_RemoveOutputParam removes the selected
    ''' ones.
    ''' </summary>
    Private Sub BTN_ClearAllOutputParams_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_ClearAllOutputParams.Click
        With GRD_OutputTypeParamsShown
            ' With only the header row there is nothing to remove.
            If .Rows <= 1 Then Exit Sub
            For i As Integer = 1 To .Rows - 1
                .IsSelected(i) = True
            Next
            .Row = 1
        End With
        BTN_RemoveOutputParam_Click(BTN_RemoveOutputParam, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' The current row's units are given to every shown parameter of the same units family, as an
    ''' edit of a cost report row does, and the list is shown again.
    ''' </summary>
    Private Sub BTN_MakeSameUnits_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_MakeSameUnits.Click
        Dim UnitsFamily As Integer
        Dim NewCode As String
        With GRD_OutputTypeParamsShown
            ' Column 0's cell data holds the row's units family. A negative family means the
            ' parameter has no units to share.
            If .Row <= 0 Then Exit Sub
            UnitsFamily = .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, .Row, 0, .Row, 0)
            If UnitsFamily < 0 Then Exit Sub
            ' The units text shown in the row is turned into the internal code for that family,
            ' and that code is then applied to the whole family.
            NewCode = GetRENVEVIAInternalUnit(UnitsFamily, .TextMatrix(.Row, outtypegridcolEnum.outtypegridcolUnits))
        End With
        Call SetAllUnitsForFamily(UnitsFamily, NewCode, False)
        TBS_OutputType_Click(TBS_OutputType, New System.EventArgs())
    End Sub

    Private Sub BTN_ChangeColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_ChangeColor.Click
        With GRD_ScenarioColors
            ' Row 0 is the header, so it cannot be recolored.
            If .Row <= 0 Then
                ShowMessage("No scenario color selected yet. Please click on a color to select it.", MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
                Exit Sub
            End If
            ' Unlike the design alert picker, the dialog is not set to the row's current color
            ' before it opens.
            With FORMMDI.CMDialogColor
                .FullOpen = True
                If .ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub
            End With
            ' The inner With has ended, so .Row is the grid's row here. The chosen color is read
            ' from the dialog by its full name.
            SetScenarioColor(.Row, FORMMDI.CMDialogColor.Color)
        End With
    End Sub

    ''' <summary>
    ''' White is the color a scenario has when none is set.
    ''' </summary>
    Private Sub BTN_ResetColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_ResetColor.Click
        If GRD_ScenarioColors.Row > 0 Then SetScenarioColor(GRD_ScenarioColors.Row, System.Drawing.Color.White)
    End Sub

    Private Sub BTN_ClearColors_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_ClearColors.Click
        ' The loop starts at 1 to skip the header. With no scenario rows it does not run at all.
        For i As Integer = 1 To GRD_ScenarioColors.Rows - 1
            SetScenarioColor(i, System.Drawing.Color.White)
        Next
    End Sub

    ''' <summary>
    ''' The color is kept in the cell data, which the OK transfer reads, and shown as the back color.
    ''' </summary>
    Private Sub SetScenarioColor(ByVal Row As Integer, ByVal NewColor As System.Drawing.Color)
        ' Column 1 is the color column. Its text stays empty, and the color is visible only as the
        ' cell's back color.
        With GRD_ScenarioColors
            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, Row, 1, Row, 1) = NewColor
            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, Row, 1, Row, 1) = NewColor
        End With
    End Sub

    ''' <summary>
    ''' The listed scenarios are preselected. On OK the grid lists the chosen ones in tree order,
    ''' each keeping the color it had.
    ''' </summary>
    Private Sub BTN_SelectScenarios_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_SelectScenarios.Click
        ' Old colors are keyed by scenario index so that they survive the rebuild of the grid.
        Dim OldColors As New Dictionary(Of Integer, Object)
        Dim ScenarioIndex As Integer
        Dim SelectForm As New SelectScenario_Form

        ' The selection set is rebuilt from the grid rows so that the dialog opens with these
        ' scenarios already chosen.
        ScenarioMgr.ClearSelectedScenarios()
        With GRD_ScenarioColors
            For i As Integer = 1 To .Rows - 1
                ScenarioIndex = .RowData(i)
                OldColors(ScenarioIndex) = .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, i, 1, i, 1)
                ScenarioMgr.AddToSelectedScenarios(ScenarioIndex)
            Next
        End With
        ' Any result other than OK leaves the grid as it was.
        If SelectForm.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub

        With GRD_ScenarioColors
            ' Setting Rows to 1 removes every data row and keeps the header.
            .Rows = 1
            For i As Integer = 1 To ScenarioMgr.NumberOfSelectedScenarios
                ScenarioIndex = ScenarioMgr.SelectedScenarios(i)
                ' The two tabs fill columns 0 to 2 with the scenario path and two empty cells.
                .AddItem(ScenarioMgr.Scenario(ScenarioIndex).FullPath & vbTab & vbTab)
                .RowData(.Rows - 1) = ScenarioIndex
                ' A color is restored only when the old cell data holds a Color; new scenarios get
                ' white. For example, if rows 4 (red) and 7 (blue) exist and 7 and 9 are chosen, 7
                ' stays blue, 9 is white and 4 is dropped.
                If OldColors.ContainsKey(ScenarioIndex) AndAlso TypeOf OldColors(ScenarioIndex) Is System.Drawing.Color Then
                    SetScenarioColor(.Rows - 1, OldColors(ScenarioIndex))
                Else
                    SetScenarioColor(.Rows - 1, System.Drawing.Color.White)
                End If
            Next
        End With
        ' The grid is resized after the row count changes.
        SizeMultiScenColorGrid()
    End Sub
End Class
