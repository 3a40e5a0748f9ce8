' Lays out and maintains the spray junction's specification window: ArrangeForm hides, resizes and
' stacks controls once, tab-change handlers refresh transient headers, the status list and tab
' icons, and control handlers keep the pipe grid, the two transient multiplier grids, the event
' frames and the constraint list consistent. Several pieces of form state are shared between
' handlers: PreviousType records which transient start mode was last set up, ButtonFlashCount is
' shared by ButtonFlash and the flash timer, and slot 2 of RowOnFocus and ColOnFocus is reset by
' the pipe grid's edit handlers. The cost radio buttons decide both the OptimizeFlag written to
' the junction and the arguments passed to CheckOptimizationOnTab.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System
Imports System.Math
Imports C1.Win.C1FlexGrid
Imports VB = Microsoft.VisualBasic
Imports MatLibArrow11
Imports DevExpress.Spreadsheet
Imports GenericRelationBaseClass

Partial Friend Class Spray_Form
	Inherits System.Windows.Forms.Form
	Implements iCommonJunctionForm, iSpecWinCurveData, iCommonJunctionTransientform, iFillingDraining
	
	
	''' <summary>
	''' Hides the loss, flow area, sparger and geometry inputs, fixes the geometry to spray nozzle
	''' and exposes the curve tab and constants button, then displays curve data for index 0 once
	''' the controls are in their final state.
	''' </summary>
	Private Sub VariableLossControlArrangement()
		
		
        ' Errors are skipped only when EXE_Mode is True, so one failing control setting does not
        ' stop the rest; in any other mode an error is raised to the caller.
        If EXE_Mode = True Then On Error Resume Next
		
		LBL_Loss.Visible = False
		LBL_FlowArea.Visible = False
		TXT_Loss.Visible = False
		TXT_FlowArea.Visible = False
		CMB_FlowAreaUnits.Visible = False
		TXT_SpargerHoles.Visible = False
		LBL_Sparger.Visible = False
		FRM_Geometry.Visible = False
		' The geometry frame has just been hidden, so the spray nozzle option is set in code
		' rather than by the user.
		OPT_Geometry_SprayNozzle.Checked = True
		LBL_Loss.Enabled = False
		TXT_Loss.Enabled = False
        BTN_Constants.Enabled = True
		TAB_Curve.Visible = True
		BTN_Constants.Visible = True
		' Called last, after TAB_Curve and BTN_Constants are visible.
		DisplaySpecWinCurveData(Me, FormJctObj, 0)
		
	End Sub
	
	''' <summary>
	''' Marks the design alerts tab with image 3 when at least one alert is checked, and clears the
	''' image with -1 when none is checked.
	''' </summary>
	Private Sub CheckDesignAlertsOnTab()
		
		With TAB_DesignAlerts
			.Text = TAB_DesignAlerts.Text.Trim
			If LST_DesignAlerts.CheckedItems.Count > 0 Then
				.ImageIndex = 3
			Else
				.ImageIndex = -1
			End If
		End With
		
	End Sub
	
    ''' <summary>
    ''' DisableTabs runs before anything else on every page change, including while the window is
    ''' still opening.
    ''' </summary>
    Private Sub TAB_Specs_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TAB_Specs.SelectedPageChanged
        Call DisableTabs(TAB_Specs)

        ' While the spec window is being opened, only pending messages are processed and the
        ' heavier refreshes below are skipped.
        If FORMWorkspace.OpeningSpecWindow = True Then
            System.Windows.Forms.Application.DoEvents()
            Exit Sub
        End If

        'loading everything on TAB_Specs.SelectedIndexChanged is too slow. this should be performed on demand  05/02/07
        If OPT_Loss_ResistanceCurve.Checked = True Then Call LoadTransientGridHeaders()

        ' The status list is refreshed only when the last tab page is the one selected.
        If TAB_Specs.SelectedIndex = TAB_Specs.TabPages.Count - 1 Then Call UpdateStatusList()

        ' The tab icons are refreshed before the transient first row is loaded at the end.
        Call CheckTransientOnTab()
        Call CheckOptionalDataOnTab()

        CheckDesignAlertsOnTab()

        Call LoadTransientFirstRow()
    End Sub
	
    Private Sub TXT_MaxAxisValue_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_MaxAxisValue.TextChanged
		
        ' MaxGraphX is updated on every keystroke, but the graph is not redrawn here; enabling
        ' BTN_UpdateGraph leaves the redraw to the user.
        FormJctObj.SpecificJunctionType.MaxGraphX = CSingle(TXT_MaxAxisValue.Text, False, False)
        BTN_UpdateGraph.Enabled = True
    End Sub
	
    Private Sub GRD_PipeData_KeyDownEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles GRD_PipeData.KeyDownEdit
    End Sub
	
	
	
	''' <summary>
	''' Maps the cost radio buttons to OptimizeFlag: Do Not Include gives 0, Cost Report Only gives
	''' 2, All gives 3. If none is checked, the flag keeps its previous value, and 1 is never
	''' written here.
	''' </summary>
	Private Sub TransferOptimizationData()
		
		
        If EXE_Mode = True Then On Error Resume Next
		
		With FormJctObj.JSpray
			
			If OPT_IncludeCost_DoNotInclude.Checked = True Then
				.OptimizeFlag = 0
			ElseIf OPT_IncludeCost_CostReportOnly.Checked = True Then 
				.OptimizeFlag = 2
			ElseIf OPT_IncludeCost_All.Checked = True Then 
				.OptimizeFlag = 3
			End If
			
			
		End With
		
	End Sub
	
    ''' <summary>
    ''' The dialog is disposed explicitly because a form shown with ShowDialog is only hidden when
    ''' it closes, not disposed.
    ''' </summary>
    Private Sub BTN_SizingSummary_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SizingSummary.Click

        Dim CostSummaryFormObj As CostSummary_Form = New CostSummary_Form
        Call CostSummaryFormObj.ShowDialog(Me)
        CostSummaryFormObj.Dispose()

    End Sub
	
    ''' <summary>
    ''' Flashes BTN_Constants only while it is visible, enabled and the form is not loading; ticks
    ''' that fail this test change nothing but leave the timer running.
    ''' </summary>
    Private Sub TIM_ButtonFlash_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TIM_ButtonFlash.Tick
        With BTN_Constants
            If .Visible = True And .Enabled = True And LoadFlag = False Then
                ' The count rises only when the flash colour is switched on, so one flash takes
                ' two ticks. With NumFlashes = 3: ticks 1, 3 and 5 set the flash colour (count 1,
                ' 2, 3), ticks 2, 4 and 6 restore it, and tick 7 finds 3 not < 3, resets the count
                ' and stops the timer, about 1.75 s at 250 ms.
                If ButtonFlashCount < GeneralPref.NumFlashes Then
                    If .BackColor = System.Drawing.SystemColors.Control Then
                        ButtonFlashCount = ButtonFlashCount + 1
                        .BackColor = FlashColor
                    Else
                        .BackColor = System.Drawing.SystemColors.Control
                    End If
                Else
                    ButtonFlashCount = 0
                    Me.TIM_ButtonFlash.Enabled = False
                    .BackColor = System.Drawing.SystemColors.Control
                End If
            End If
        End With

    End Sub
	
	''' <summary>
	''' Starts the flash timer only when State is True and the timer is idle; every other call,
	''' including a second True call while it runs, stops it and restores the normal back colour.
	''' </summary>
	Private Sub ButtonFlash(ByRef State As Boolean)
        ' With NumFlashes at 0 the method returns before touching the count, the timer or the
        ' button colour.
        If GeneralPref.NumFlashes = 0 Then Exit Sub
		
		ButtonFlashCount = 0
        With Me.TIM_ButtonFlash
            If State = True And .Enabled = False Then
                ' The 250 ms interval sets the pace of each colour change in TIM_ButtonFlash_Tick.
                .Interval = 250
                .Enabled = True
            Else
                .Enabled = False
                BTN_Constants.BackColor = System.Drawing.SystemColors.Control
            End If
        End With
	End Sub
	
    ''' <summary>
    ''' Leaving the button stops any flashing.
    ''' </summary>
    Private Sub BTN_Constants_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Constants.Leave
		Dim State As Boolean
		
		State = False
		Call ButtonFlash(State)
		
	End Sub
	
    Private Sub GRD_PipeData_SelChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GRD_PipeData.SelChange
        If EXE_Mode = True Then On Error Resume Next

        ' Popup = -1 suppresses updating the button text for selection changes.
        If Popup = -1 Then Exit Sub
        Select Case GRD_PipeData.Col
            ' The K factor column and the diameter column both offer the same K factor label, and
            ' the & marks the access key.
            Case ColNo.K_Value_Pipe, ColNo.DiameterPipe
                BTN_MakePipesSame.Text = "Make All Pipes Same &K Factor"
                BTN_MakePipesSame.Enabled = True
            Case ColNo.PipeInletHeight
                BTN_MakePipesSame.Text = "Ma&ke All Pipes Same Elevation"
                BTN_MakePipesSame.Enabled = True
            Case Else
                BTN_MakePipesSame.Enabled = False
        End Select
    End Sub
	
    ''' <summary>
    ''' The pairs (-1, 0), (0, 1) and (1, 2) passed to CheckOptimizationOnTab follow the cost
    ''' option, together with the selected constraint count. The select all, invert and none buttons
    ''' repeat this mapping, so every copy must change together.
    ''' </summary>
    Private Sub LST_Constraints_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_Constraints.SelectedIndexChanged
        If OPT_IncludeCost_DoNotInclude.Checked = True Then
            Call CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked = True Then
            Call CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked = True Then
            Call CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If
    End Sub
	
    ''' <summary>
    ''' Copies the text of the current cell into the same column of every row from 1 down, leaving
    ''' row 0 as the header.
    ''' </summary>
    Private Sub BTN_MakePipesSame_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_MakePipesSame.Click
        Dim RowIndex As Integer
        Dim ValueToSet As String

        With GRD_PipeData
            ' Columns to the left of DiameterPipe are ignored, matching the columns that
            ' BeforeEdit makes read-only.
            If .Col < ColNo.DiameterPipe Then Exit Sub

            ValueToSet = .TextMatrix(.Row, .Col)
            For RowIndex = 1 To .Rows - 1
                .TextMatrix(RowIndex, .Col) = ValueToSet
            Next
        End With
    End Sub
	
    Private Sub GRD_PipeData_AfterEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_PipeData.AfterEdit
        ' Clears slot 2 of the focus arrays once an edit ends.
        RowOnFocus(2) = 0
        ColOnFocus(2) = 0
    End Sub
	
    Private Sub GRD_PipeData_BeforeEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_PipeData.BeforeEdit
        ' Cancelling the edit makes every column left of DiameterPipe read-only, and the focus
        ' slot is cleared as well.
        If eventArgs.Col < ColNo.DiameterPipe Then
            ColOnFocus(2) = 0
            RowOnFocus(2) = 0
            eventArgs.Cancel = True
        Else
        End If
    End Sub
	
	
	
	
	''' <summary>
	''' Sets up the window once: it hides the fire sprinkler and head/pressure options, then stacks
	''' controls top to bottom, with each Top derived from the control above it, so a changed height
	''' moves everything below it.
	''' </summary>
	Private Sub ArrangeForm()
		
        SetFormStyles(Me, 0)

        OPT_Loss_KFireSprinkler.Visible = False
        OPT_BackPressureType_Head.Visible = False
        OPT_BackPressureType_Pressure.Visible = False
        LBL_SprinklerPer.Visible = False
        CMB_SprinklerPressureUnits.Visible = False
		CMB_SprinklerFlowUnits.Visible = False
        CMB_ElevDeltaUnits.Visible = False

        FRM_LossModel.Height = 89
        OPT_Loss_ResistanceCurve.Top = 40
        BTN_Constants.Top = 60

        ' Geometry Frame
        FRM_Geometry.Height = 89
        LBL_BackPressure.Top = 27
        TXT_BackPressure.Top = 27
        CMB_BackPressureUnits.Top = 27
        LBL_BackTemperature.Top = 50
        TXT_BackTemperature.Top = 50
        CMB_BackTemperatureUnits.Top = 50

        ' FRM_LossModel.Height has to be set before this line. For example, with FRM_LossModel.Top
        ' = 10, the exit valve frame starts at 10 + 89 + 5 = 104, and its height reaches 12 below
        ' the back temperature box at Top 50.
        FRM_ExitValve.Top = FRM_LossModel.Top + FRM_LossModel.Height + 5
        FRM_ExitValve.Height = TXT_BackTemperature.Top + TXT_BackTemperature.Height + 12
		

        ' The label sits 2 units lower than its text box, for vertical alignment; the flow area
        ' and sparger rows below keep the same offset.
        LBL_Loss.Top = FRM_ExitValve.Top + FRM_ExitValve.Height + 10
        TXT_Loss.Top = FRM_ExitValve.Top + FRM_ExitValve.Height + 8
		
        LBL_FlowArea.Top = LBL_Loss.Top + LBL_Loss.Height + 6
        TXT_FlowArea.Top = TXT_Loss.Top + TXT_Loss.Height + 4
        CMB_FlowAreaUnits.Top = TXT_FlowArea.Top

        LBL_FlowArea.Top = LBL_Loss.Top + LBL_Loss.Height + 6
        TXT_FlowArea.Top = TXT_Loss.Top + TXT_Loss.Height + 4
        CMB_FlowAreaUnits.Top = TXT_FlowArea.Top

        LBL_Sparger.Top = LBL_FlowArea.Top + LBL_FlowArea.Height + 6
        TXT_SpargerHoles.Top = TXT_FlowArea.Top + TXT_FlowArea.Height + 4
		
        ' The restricted area frame is placed directly below the sparger label.
        FRM_RestrictedArea.Top = LBL_Sparger.Top + LBL_Sparger.Height + 4

        FRM_LossModel.Text = "Subsonic Loss Model"

		
        OPT_InitialPressure_Head.Visible = False
        OPT_InitialPressure_Pressure.Visible = False

		FRM_FillingDrainingVentProperties.Visible = False

        'Set Tab Button Images
        TAB_Event_FirstEvent.Image = My.Resources.aft16_Flag_Blue
        TAB_Event_SecondEvent.Image = My.Resources.aft16_Flag_Green

        TAB_TransientData_FirstTransient.Image = My.Resources.aft16_Flag_Blue
        TAB_TransientData_SecondTransient.Image = My.Resources.aft16_Flag_Green
		
        ' Without XTS the whole transient tab is hidden; the widening below still runs.
        If XTSEnabled = False Then
            TAB_Transient.TabVisible = False
        End If

        ' The frame, both grids and their tab container each widen by 100 together, so the grids
        ' still fit inside.
        With FRM_TransientData
            .Width = .Width + 100
        End With
        With GRD_TransientData_FirstTransient
            .Width = .Width + 100
        End With
        With GRD_TransientData_SecondTransient
            .Width = .Width + 100
        End With
        With TAB_TransientData
            .Width = .Width + 100
        End With
		
		
        ' When no automated sizing is in use, full cost mode turns the sizing tab into a cost
        ' report tab and any other mode hides it. When sizing is used, this method hides the tab
        ' as well.
        If IsAutomatedSizingUsedAny() = False Then
            If FORMMDI.costcalcMode = costcalcmodeEnum.costcalcFullCost Then
                TAB_Sizing.Text = "Cost"
                OPT_IncludeCost_DoNotInclude.Text = "Do Not Inclu&de Cost in &Report"
                OPT_IncludeCost_CostReportOnly.Text = "Include Cost in &Report"
                OPT_IncludeCost_All.Visible = False

                ' The frame shrinks by 20 to close the gap left by hiding the third cost option.
                FRM_Sizing.Height -= 20
                FRM_Sizing.Text = "Cost Report"
            Else
                TAB_Sizing.TabVisible = False
            End If
            LST_Constraints.Visible = False
            LBL_Constraints.Visible = False
            BTN_SizingSummary.Visible = False
            BTN_Constraints.Visible = False

            BTN_SelectConstraint_All.Visible = False
            BTN_SelectConstraint_None.Visible = False
            BTN_SelectConstraint_Invert.Visible = False


            ' Moves the cost list up the form and enlarges it to fill the space of the hidden
            ' constraint controls, with the set cost button placed 6 below it.
            LBL_CostDBDesc.Top += 8
            LST_CostsInfo.Top += 8

            LST_CostsInfo.Height = 212
            BTN_SetJctCost.Top = LST_CostsInfo.Top + LST_CostsInfo.Height + 6
            
        Else
            TAB_Sizing.TabVisible = False
        End If

        ' One tab stop at 50 aligns the columns of the cost information list.
        Dim TabStop() As Integer = {50}
        Dim NumberTabsSet As Integer = SetTabStopsInRENVEVIAListBox(LST_CostsInfo, TabStop)

        ' Complexity level 100 or above hides design alerts, sizing and initial temperature. The
        ' initial pressure frame is then matched to the display frame's height and the icon frame
        ' moved up beneath it.
        If ComplexityLevel >= 100 Then
            TAB_DesignAlerts.TabVisible = False
            TAB_Sizing.TabVisible = False

            'Hide Initial temperature
            LBL_InitialTemperature.Visible = False
            TXT_InitialTemperature.Visible = False
            CMB_InitialTemperatureUnits.Visible = False

            TXT_InitialPressure.Top += 5
            CMB_InitialPressureUnits.Top += 5

            FRM_InitialPressure.Height = FRM_Display.Height

            FRM_Design.Visible = False
            FRM_Icon.Top = FRM_InitialPressure.Top + FRM_InitialPressure.Height + 7
        End If

        ' The window always opens on the first tab.
        TAB_Specs.SelectedIndex = 0

	End Sub
	
    ''' <summary>
    ''' In the first transient grid, column 0 and rows 0 and 1 cannot be edited; the second grid
    ''' only blocks column 0.
    ''' </summary>
    Private Sub GRD_TransientData_FirstTransient_BeforeEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_TransientData_FirstTransient.BeforeEdit
        If e.Col < 1 OrElse e.Row < 2 Then
            e.Cancel = True
        Else
        End If
    End Sub

    Private Sub GRD_TransientData_SecondTransient_BeforeEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_TransientData_SecondTransient.BeforeEdit
        If e.Col < 1 Then
            e.Cancel = True
        Else
        End If
    End Sub

    ''' <summary>
    ''' An empty entry is accepted, and any other text must parse as a Double in the current
    ''' culture. The parsed value is discarded, because only the success of the parse matters.
    ''' </summary>
    Private Sub GRD_TransientData_FirstTransient_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs)
        With GRD_TransientData_FirstTransient
            If String.IsNullOrEmpty(.EditText) = False Then
                If Double.TryParse(.EditText, 0) = False Then
                    ShowMessage("Only real numbers are allowed. Please enter a new value.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                    e.Cancel = True
                    Exit Sub
                End If
            End If
            e.Cancel = False
        End With
    End Sub

    Private Sub GRD_TransientData_SecondTransient_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs)
        With GRD_TransientData_SecondTransient
            If String.IsNullOrEmpty(.EditText) = False Then
                If Double.TryParse(.EditText, 0) = False Then
                    ShowMessage("Only real numbers are allowed. Please enter a new value.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                    e.Cancel = True
                    Exit Sub
                End If
            End If
            e.Cancel = False
        End With
    End Sub

    ''' <summary>
    ''' Drops the edit menu directly below the clicked button.
    ''' </summary>
    Private Sub BTN_EditTransGrid_FirstTransient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_EditTransGrid_FirstTransient.Click
        mEditGrid.Show(DirectCast(sender, Control), 0, DirectCast(sender, Button).Height)
    End Sub

    Private Sub BTN_EditTransGrid_SecondTransient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_EditTransGrid_SecondTransient.Click
        mEditGrid.Show(DirectCast(sender, Control), 0, DirectCast(sender, Button).Height)
    End Sub

    ''' <summary>
    ''' Applies the chosen menu action to whichever transient grid is visible, the first one taking
    ''' precedence, and matches the clicked item by its Name.
    ''' </summary>
    Private Sub mEditGrid_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mEditGrid.ItemClicked
        Me.Cursor = Cursors.WaitCursor
        Dim TargetGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        If GRD_TransientData_FirstTransient.Visible Then
            TargetGrid = GRD_TransientData_FirstTransient
        Else
            TargetGrid = GRD_TransientData_SecondTransient
        End If
		
        mEditGrid.Hide()

        Dim s As String = e.ClickedItem.Name
        If s = mPaste.Name Then
            SpecWindowPasteMultipliers(TargetGrid, False)
        ElseIf s = mClear.Name Then
            ' Clearing content also erases the header text, so the headers are rebuilt straight
            ' after.
            TargetGrid.Clear(ClearFlags.Content)
            LoadTransientGridHeaders()
        ElseIf s = mImport.Name Then
            SpecWindowImportMultipliers(TargetGrid, 0, False)
        ElseIf s = mCopy.Name Then
            SpecWindowCopyMultipliers(TargetGrid, False, False)
        ElseIf s = mAddTime.Name Then
            SpecWindowAddTimeOffset(TargetGrid, Me)
        ElseIf s = mChangeMaxDataPoints.Name Then
            ChangeMaxAllowedDataPoints(TargetGrid, Me)
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Index 0 selects the first transient's graph and 1 the second.
    ''' </summary>
    Private Sub BTN_ShowGraph_FirstTransient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_ShowGraph_FirstTransient.Click
        UpdateTransGraph(0)
    End Sub

    Private Sub BTN_ShowGraph_SecondTransient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_ShowGraph_SecondTransient.Click
        UpdateTransGraph(1)
    End Sub

    ''' <summary>
    ''' Clicking either transient frame enables it and disables the other, so only one is editable
    ''' at a time; the event frames below work the same way.
    ''' </summary>
    Private Sub FRM_TransientTab_FirstTransient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FRM_TransientTab_FirstTransient.Click
        FRM_TransientTab_FirstTransient.Enabled = True
        FRM_TransientTab_SecondTransient.Enabled = False
    End Sub

    Private Sub FRM_TransientTab_SecondTransient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FRM_TransientTab_SecondTransient.Click
        FRM_TransientTab_FirstTransient.Enabled = False
        FRM_TransientTab_SecondTransient.Enabled = True
    End Sub

    Private Sub CMB_EventParameter_FirstEvent_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_EventParameter_FirstEvent.SelectedIndexChanged
        With CMB_EventParameter_FirstEvent
            ' SelectedIndex is -1 when nothing is selected, in which case the event fields are not
            ' loaded; the trailing 0 or 1 tells LoadFieldsforEvent which event slot to fill.
            If .SelectedIndex >= 0 Then
                LoadFieldsforEvent(.RENVEVIAListSelectedValue(), FRM_EventTab_FirstEvent, Me, 0)
            End If
        End With
    End Sub

    Private Sub CMB_EventParameter_SecondEvent_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_EventParameter_SecondEvent.SelectedIndexChanged
        With CMB_EventParameter_SecondEvent
            If .SelectedIndex >= 0 Then
                LoadFieldsforEvent(.RENVEVIAListSelectedValue(), FRM_EventTab_SecondEvent, Me, 1)
            End If
        End With
    End Sub

    Private Sub FRM_EventTab_FirstEvent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FRM_EventTab_FirstEvent.Click
        FRM_EventTab_FirstEvent.Enabled = True
        FRM_EventTab_SecondEvent.Enabled = False
    End Sub

    Private Sub FRM_EventTab_SecondEvent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FRM_EventTab_SecondEvent.Click
        FRM_EventTab_FirstEvent.Enabled = False
        FRM_EventTab_SecondEvent.Enabled = True
    End Sub

    Private Sub BTN_SelectConstraint_All_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectConstraint_All.Click
        ' The first argument chooses the action of each select button: -1 selects all, 1 inverts
        ' and 0 clears.
        ListSelect(-1, LST_Constraints, True)
        If OPT_IncludeCost_DoNotInclude.Checked = True Then
            Call CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked = True Then
            Call CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked = True Then
            Call CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If
    End Sub

    Private Sub BTN_SelectConstraint_Invert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectConstraint_Invert.Click
        ListSelect(1, LST_Constraints, True)
        If OPT_IncludeCost_DoNotInclude.Checked = True Then
            Call CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked = True Then
            Call CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked = True Then
            Call CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If
    End Sub

    Private Sub BTN_SelectConstraint_None_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectConstraint_None.Click
        ListSelect(0, LST_Constraints, True)
        If OPT_IncludeCost_DoNotInclude.Checked = True Then
            Call CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked = True Then
            Call CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked = True Then
            Call CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If
    End Sub

    ''' <summary>
    ''' The absolute option reloads both the headers and the first row, while the relative option
    ''' below reloads only the headers.
    ''' </summary>
    Private Sub OPT_AbsoluteTransient_Absolute_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_AbsoluteTransient_Absolute.CheckedChanged
        LoadTransientGridHeaders()
        LoadTransientFirstRow()
    End Sub

    Private Sub OPT_AbsoluteTransient_Relative_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_AbsoluteTransient_Relative.CheckedChanged
        LoadTransientGridHeaders()
    End Sub

    ''' <summary>
    ''' Rebuilds only what PreviousType shows is missing. From 0 both event frames are hidden,
    ''' refilled and shown; from 1 only the second; from 3, switching from dual sequential, neither,
    ''' so existing event selections stay and only tab captions, visibility and selection are reset.
    ''' </summary>
    Private Sub OPT_StartTransient_DualCyclic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_StartTransient_DualCyclic.CheckedChanged
        If PreviousType <> 2 Then

            If PreviousType = 0 Then
                HideAllControlsinFrame(Me, FRM_EventTab_FirstEvent)
                LoadEventsinCombo(CMB_EventParameter_FirstEvent)
                FRM_EventTab_FirstEvent.Visible = True
                CMB_EventParameter_FirstEvent.Visible = True
                LBL_EventParameter_FirstEvent.Visible = True
            End If
            If PreviousType <= 1 Then
                HideAllControlsinFrame(Me, FRM_EventTab_SecondEvent)
                LoadEventsinCombo(CMB_EventParameter_SecondEvent)
                FRM_EventTab_SecondEvent.Visible = True
                CMB_EventParameter_SecondEvent.Visible = True
                LBL_EventParameter_SecondEvent.Visible = True
            End If

            TAB_Event_FirstEvent.TabVisible = True
            TAB_Event_SecondEvent.TabVisible = True
            TAB_TransientData_SecondTransient.TabVisible = True

            TAB_Event_FirstEvent.Text = "First Event"
            TAB_Event_SecondEvent.Text = "Second Event"

            TAB_TransientData_FirstTransient.Text = "First Transient"
            TAB_TransientData_SecondTransient.Text = "Second Transient"

            TAB_TransientData.SelectedTab = TAB_TransientData_FirstTransient

            ' Set up Tab strips
            TAB_Event.Visible = True
            TAB_Event.SelectedTab = TAB_Event_FirstEvent
        End If

        ' Recorded even when the mode does not change, so the next handler sees 2.
        PreviousType = 2

        ' When highlighting is on, it is toggled twice so the highlight reflects the new controls.
        If HighlightOn <> 0 Then Call ToggleHighlightTwice()

    End Sub

    ''' <summary>
    ''' Same staged rebuild as the dual cyclic handler, with 3 as the recorded mode; switching from
    ''' dual cyclic (2) only resets tab captions, visibility and selection.
    ''' </summary>
    Private Sub OPT_StartTransient_DualSequential_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_StartTransient_DualSequential.CheckedChanged
        If PreviousType <> 3 Then

            If PreviousType = 0 Then
                HideAllControlsinFrame(Me, FRM_EventTab_FirstEvent)
                LoadEventsinCombo(CMB_EventParameter_FirstEvent)
                FRM_EventTab_FirstEvent.Visible = True
                CMB_EventParameter_FirstEvent.Visible = True
                LBL_EventParameter_FirstEvent.Visible = True
            End If
            If PreviousType <= 1 Then
                HideAllControlsinFrame(Me, FRM_EventTab_SecondEvent)
                LoadEventsinCombo(CMB_EventParameter_SecondEvent)
                FRM_EventTab_SecondEvent.Visible = True
                CMB_EventParameter_SecondEvent.Visible = True
                LBL_EventParameter_SecondEvent.Visible = True
            End If
            TAB_Event_FirstEvent.TabVisible = True
            TAB_Event.SelectedTab = TAB_Event_FirstEvent
            TAB_Event_SecondEvent.TabVisible = True

            TAB_TransientData_SecondTransient.TabVisible = True
            TAB_TransientData_FirstTransient.Text = "First Transient"
            TAB_TransientData_SecondTransient.Text = "Second Transient"

            TAB_Event_FirstEvent.Text = "First Event"
            TAB_Event_SecondEvent.Text = "Second Event"

            TAB_TransientData.SelectedTab = TAB_TransientData_FirstTransient

            ' Set up Tab strips
            TAB_Event.Visible = True
        End If
        PreviousType = 3

        If HighlightOn <> 0 Then Call ToggleHighlightTwice()

    End Sub
End Class
