' Lays out the pipe editing form and keeps its pipe data in step with the dialogs it opens. It
' fills the fittings equivalent-length grid, then hides, shows and repositions controls and tabs
' according to global modes: automated sizing, cost calculation mode, complexity level and heat
' transfer availability. It also marks the optional data tab when values differ from their
' defaults. The cost button copies the form's pipe into slot 0 of PipeObj, opens the cost manager
' on that slot and copies the result back only on OK. String comparisons in this file use text
' comparison because of Option Compare Text.
Option Compare Text

Partial Friend Class Pipe_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets handlers in other parts of this partial class attach to these controls
    ''' through Handles clauses.
    ''' </summary>
    Public WithEvents CMB_FillingDraining_InitialGasPressure_UserSpecifiedUnits As CodeBase.UnitComboBox
    Public WithEvents CMB_FillingDraining_InitialGasTemperature_UserSpecifiedUnits As CodeBase.UnitComboBox
    Public WithEvents BTN_IgnoreVarianceHelp As System.Windows.Forms.Button

    ''' <summary>
    ''' Builds a fixed 8-row layout: a header row and 3 elbow, 1 tee and 3 valve rows. Each row's
    ''' RowData holds its fitting group enum, so the group can be read from the row without parsing
    ''' its text.
    ''' </summary>
    Private Sub SetupPipeEquivLengthGrid()
        '************************************************************************************
        'Purpose: Fill Fittings in Equivalent Length Grid
        '
        'Calls: SizeGridGeneric
        '
        'Called By: SetupControls
        '************************************************************************************

        'DESCRIPTION OF VARIABLES
        Dim A As Integer 'loop counter
        Dim B As Integer
        Dim C As Integer
        Dim RowCounter As Integer 'Indexing variable for equivLengthListBox control

        ' Row 0 is the header row and each loop below increments the counter before it writes, so
        ' the first fitting lands in row 1.
        RowCounter = 0
        With Me.GRD_Equivalent_Lengths
            ' vbCrLf splits the longer headers over two lines inside one header cell.
            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, RowCounter, EquivLengthColumnsEnum.equivLengthColumnLossType) = "Fitting Type"
            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, RowCounter, EquivLengthColumnsEnum.equivLengthColumnQuantity) = "Quantity"
            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, RowCounter, EquivLengthColumnsEnum.equivLengthColumnTableValue) = "Equivalent Length" & vbCrLf & "(Table)"
            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, RowCounter, EquivLengthColumnsEnum.equivLengthColumnAdjustedValue) = "Equivalent Length" & vbCrLf & "(Adjusted)"
            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, RowCounter, EquivLengthColumnsEnum.equivLengthColumnTotalAdjustedValue) = "Equivalent Length" & vbCrLf & "(Adjusted, Total)"

            ' Elbow rows are 1 to 3, the tee is row 4 and valves are rows 5 to 7. Row 0 holds the
            ' headers written above.
            For A = 0 To 2
                RowCounter = RowCounter + 1 'Increment Row Counter
                ' Junction_Mod.EquivLengthLossTypeText_Elbows is read at indexes 0 to 2, so it
                ' must have at least three entries. The tee and valve arrays below need one and
                ' three entries.
                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, RowCounter, EquivLengthColumnsEnum.equivLengthColumnLossType) = Junction_Mod.EquivLengthLossTypeText_Elbows(A)
                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpValue, RowCounter, EquivLengthColumnsEnum.equivLengthColumnQuantity) = A
                ' The fitting group is stored per row, separate from the display text and colour.
                .RowData(RowCounter) = GlobalDeclarations.equivLengthFittingTypeEnum.equivLengthFittingTypeElbow
                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, RowCounter, EquivLengthColumnsEnum.equivLengthColumnLossType) = System.Drawing.Color.LightGoldenrodYellow
            Next

            ' The range 0 To 0 runs once, giving the single tee in row 4.
            For B = 0 To 0
                RowCounter = RowCounter + 1 'Increment Row Counter
                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, RowCounter, EquivLengthColumnsEnum.equivLengthColumnLossType) = Junction_Mod.EquivLengthLossTypeText_Tees(B)
                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpValue, RowCounter, EquivLengthColumnsEnum.equivLengthColumnQuantity) = B
                .RowData(RowCounter) = GlobalDeclarations.equivLengthFittingTypeEnum.equivLengthFittingTypeTee
                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, RowCounter, EquivLengthColumnsEnum.equivLengthColumnLossType) = System.Drawing.Color.LightGreen
            Next

            ' Valve rows follow the tee, so with the ranges above they occupy rows 5 to 7.
            For C = 0 To 2
                RowCounter = RowCounter + 1 'Increment Row Counter
                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, RowCounter, EquivLengthColumnsEnum.equivLengthColumnLossType) = Junction_Mod.EquivLengthLossTypeText_Valves(C)
                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpValue, RowCounter, EquivLengthColumnsEnum.equivLengthColumnQuantity) = C
                .RowData(RowCounter) = GlobalDeclarations.equivLengthFittingTypeEnum.equivLengthFittingTypeValve
                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, RowCounter, EquivLengthColumnsEnum.equivLengthColumnLossType) = System.Drawing.Color.LightSkyBlue
            Next

            ' The ranged Cell overload takes top row, left column, bottom row and right column.
            ' Cell (0,0) gets its own colour and header columns 1 to 4 are shaded together.
            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, 0, 0) = System.Drawing.Color.Wheat
            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, 0, 1, 0, 4) = System.Drawing.Color.LightGray
            ' FixedAlignment covers the fixed cells of each column and ColAlignment covers the
            ' rest. Column 0 has its header top-aligned and keeps its default alignment for body
            ' cells, while columns 1 to 4 are centred in both.
            .FixedAlignment(0) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop
            .FixedAlignment(1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
            .FixedAlignment(2) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
            .FixedAlignment(3) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
            .FixedAlignment(4) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
            .ColAlignment(1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
            .ColAlignment(2) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
            .ColAlignment(3) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
            .ColAlignment(4) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
            ' Rows 1 to 7 are exactly the 3 elbow, 1 tee and 3 valve rows filled above, and
            ' columns 2 to 4 are the three equivalent-length columns. If a loop's range changes,
            ' this row range must change with it.
            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, 1, 2, 7, 4) = System.Drawing.SystemColors.ControlLight
            ' Runs only after every cell has its text, colour and alignment, so any sizing it does
            ' works on the finished grid.
            SizeGridGeneric(Me.GRD_Equivalent_Lengths)
        End With
    End Sub

    ''' <summary>
    ''' Steps run in order because later positions are computed from controls set earlier. For
    ''' example, FRM_Design's Left depends on FRM_InitialFlow's width, which is set first.
    ''' </summary>
    Private Sub ArrangeForm()
        '*************************************************************************************
        'Purpose: Format the form
        '
        'Calls:
        '
        'Called By: SetupControls Sub
        '************************************************************************************

        Dim i As Integer
        SetFormStyles(Me, 0)
        Me.Width = 888
        Me.Height = 587

        'deselect pipe elevation checkbox
        Me.CHK_UsePipeElev.CheckState = CheckState.Unchecked

        'Pipeline only
        Me.LBL_WallThickness.Visible = False
        Me.TXT_WallThickness.Visible = False
        Me.CMB_WallThicknessUnits.Visible = False
        Me.LBL_ModulusElasticity.Visible = False
        Me.TXT_ModulusElasticity.Visible = False
        Me.CMB_ModulusElasticityUnits.Visible = False
        Me.LBL_PoissonRatio.Visible = False
        Me.TXT_PoissonRatio.Visible = False

        Me.FRM_Wavespeed.Visible = False


        Me.FRM_Size.Height = 229 'set to max here (smallest value from info frames in next sub, and revise down there

        ArrangeFittings()

        'Heat Transfer Tab
        If XTSEnabled = True Then
            ConfigureHeatTransferTab(0)
        End If


        'filling and draining options
        Me.TAB_FillingDraining.TabVisible = False
        'hide liquid/hydraulic/psig mode
        Me.CMB_FlowParameterType.Visible = False


        Me.FRM_PipeElev.Visible = False
        Me.CHK_UsePipeElev.Visible = False

        Me.FRM_PartiallyFull.Visible = False
        Me.CHK_PartiallyFull.Visible = False

        Me.FRM_RefPressure.Visible = False

        ' Putting the flow text box and its units combo at the same Top keeps them on one row
        ' before the frame width is taken from the combo's right edge.
        Me.TXT_InitialFlow.Top = 33
        Me.CMB_InitialFlowUnits.Top = 33
        ' The frame is made 20 pixels wider than the combo's right edge, and the parallel pipes
        ' frame is then given the same width.
        Me.FRM_InitialFlow.Width = Me.CMB_InitialFlowUnits.Right + 20
        Me.FRM_ParallelPipes.Width = Me.FRM_InitialFlow.Width

        ' This line can only show the special loss frame. When the flag is False, the frame keeps
        ' whatever visibility it already had.
        If PipeStaticPressureBoundaryAvailable = True Then Me.FRM_SpecialLoss.Visible = True

        ' Frames are chained left to right with 7-pixel gaps, each Left taken from the previous
        ' frame's Right. FRM_SpecialLoss then shares FRM_SpecialCondition's Left, so the two stack
        ' in one column.
        Me.FRM_Design.Left = Me.FRM_InitialFlow.Right + 7
        Me.FRM_SpecialCondition.Left = Me.FRM_Design.Right + 7

        Me.FRM_SpecialLoss.Left = Me.FRM_SpecialCondition.Left

        'Variance/ignore uncertainty
        Me.GRP_IgnoreVariance.Visible = False

        'Layers
        Me.LBL_LayersInfoHelp.Left = Me.FRM_ParallelPipes.Left
        ' The layers help label is aligned with the parallel pipes frame and placed 10 pixels
        ' below it.
        Me.LBL_LayersInfoHelp.Top = Me.FRM_ParallelPipes.Bottom + 10


        SetListTabs()
        ' Sets a single tab stop at 55 on the costs list, so tab-separated cost lines line up in
        ' columns.
        i = SetTabStopsInRENVEVIAListBox(Me.LST_CostsInfo, {55})

        Me.TAB_FluidProperties.TabVisible = False


        ' The ampersand makes F the keyboard access key for the heat transfer tab.
        Me.TAB_HeatTransfer.Text = " Heat Trans&fer "


        'Cost analysis
        If IsAutomatedSizingUsedAny() = False Then
            ' This block runs only when no automated sizing is used. In full-cost mode the sizing
            ' tab becomes a cost-report-only tab; in any other cost mode it is hidden.
            If FORMMDI.costcalcMode = costcalcmodeEnum.costcalcFullCost Then

                Me.TAB_Sizing.Text = "  Cost  "
                Me.PNL_SizeLineGraphic.Visible = False
                Me.OPT_IncludeCost_DoNotInclude.Text = "Do Not Inclu&de Cost in &Report"
                Me.OPT_IncludeCost_DoNotInclude.Top = Me.OPT_IncludeCost_DoNotInclude.Top - 2
                Me.OPT_IncludeCost_ReportOnly.Text = "Include Cost in &Report"
                Me.OPT_IncludeCost_ReportOnly.Top = Me.OPT_IncludeCost_ReportOnly.Top - 2 'to get two radiobutton text on one line
                Me.OPT_IncludeCost_All.Visible = False
                ' FRM_Cost is fitted inside the shrunken sizing frame. With a height of 70,
                ' FRM_Cost is 52 high, placed 12 down and 2 in, and 4 narrower than the frame.
                Me.FRM_Sizing.Height = 70
                Me.FRM_Sizing.Text = "Cost Report"
                Me.FRM_Cost.Top = 12
                Me.FRM_Cost.Left = 2
                Me.FRM_Cost.Height = Me.FRM_Sizing.Height - 18
                Me.FRM_Cost.Width = Me.FRM_Sizing.Width - 4
                Me.OPT_Optimize_DoNotOptimize.Visible = False
                Me.OPT_Optimize_Optimize.Visible = False
                Me.TAB_Sizing.TabVisible = True


            Else
                Me.TAB_Sizing.TabVisible = False
            End If


            ' The constraint and size-range controls are hidden in both cost-mode branches, as
            ' long as no automated sizing is used.
            Me.LST_Constraints.Visible = False
            Me.LBL_Constraints.Visible = False
            Me.BTN_SizingSummary.Visible = False
            Me.BTN_Constraints.Visible = False
            Me.BTN_SelectConstraint_All.Visible = False
            Me.BTN_SelectConstraint_None.Visible = False
            Me.BTN_SelectConstraint_Invert.Visible = False

            ' The list height is set before the cost button is placed, because the button's Top is
            ' computed from the list's bottom plus 6.
            Me.LST_CostsInfo.Height = 212
            BTN_SetPipeCost.Top = LST_CostsInfo.Top + LST_CostsInfo.Height + 6

            'size ranges
            Me.LST_SizeRanges.Visible = False
            Me.LBL_SizeRange.Visible = False

            Me.FRM_Linking.Visible = False

            'Zero initial cost check
            Me.CHK_ZeroInitialCost.Visible = False
        End If

        ' This check comes after the cost block, so at level 100 or above it overrides the
        ' TAB_Sizing visibility set to True in full-cost mode.
        If ComplexityLevel >= 100 Then
            'NIC hides most of the tabs, sizing, optimizing, etc
            Me.TAB_FluidProperties.TabVisible = False
            Me.TAB_DesignAlerts.TabVisible = False
            Me.TAB_Sizing.TabVisible = False
        End If

        CommonControls.EnableTextBox(Me.TXT_ViscosityData, False, False, False)
        ' Example: a previous tag of 3 on pipe 5 enables the button with the tooltip "Copy Data
        ' From Previous Pipe 3". A previous tag of 0, or of 5 on pipe 5, leaves it disabled.
        If PreviousPipeTag > 0 And PreviousPipeTag <> FormPipeObj.Number Then ' make same as previous
            Me.BTN_SameAsPrev.Enabled = True
            Me.ToolTip1.SetToolTip(BTN_SameAsPrev, "Copy Data From Previous Pipe " & PreviousPipeTag)

        Else
            Me.BTN_SameAsPrev.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Writes OptimizeFlag only when no automated sizing is in use. Do-not-optimize together with
    ''' do-not-include-cost gives 0. Every other radio-button combination, including costing only,
    ''' gives 2.
    ''' </summary>
    Private Sub TransferOptimizationData()
        '************************************************************************************
        'Purpose: Transfer optimization data into object
        '
        'DESCRIPTION OF VARIABLES
        Dim j As Integer 'loop counter
        Dim localPipeObj As Pipe_Cls

        localPipeObj = FormPipeObj

        If IsAutomatedSizingUsedAny() Then
        Else
            'Not other param optimized
            If OPT_Optimize_DoNotOptimize.Checked And OPT_IncludeCost_DoNotInclude.Checked = True Then
                'set optimize flag
                localPipeObj.OptimizeFlag = 0

            ElseIf OPT_Optimize_DoNotOptimize.Checked And OPT_IncludeCost_ReportOnly.Checked = True Then    'COSTING ONLY
                'set optimize flag
                localPipeObj.OptimizeFlag = 2
            Else
                localPipeObj.OptimizeFlag = 2
            End If
        End If

        ' Clearing the local variable does not change the FormPipeObj variable itself.
        localPipeObj = Nothing
    End Sub

    ''' <summary>
    ''' The first matching condition wins. ImageIndex 4 puts an image on the tab and -1 removes it.
    ''' Because the design factors are compared as text, "1.0" counts as different from "1" and
    ''' flags the tab.
    ''' </summary>
    Private Sub CheckOptionalDataOnTab()
        '**********************************************************************
        'DESCRIPTION
        'This sub checks various input in the Optional Data tab to determine if non-default data
        'was entered. Violations are flagged.

        'COUPLING
        'Inputs: Control values for parallel pipes, design factors, and optimization flags
        'are used.

        'CALLING LOGIC
        'SetupControls
        '**********************************************************************

        Dim localTab As RENVEVIATabPage

        localTab = Me.TAB_Optional
        ' Trimming the tab caption removes any padding spaces before the image is set.
        localTab.Text = TAB_Optional.Text.Trim

        'Check design factors
        If Me.TXT_DesignFactorPipe.Text <> "1" Then
            localTab.ImageIndex = 4
        ElseIf Me.TXT_DesignFactorPipeLosses.Text <> "1" Then
            localTab.ImageIndex = 4
        ElseIf Me.TXT_DesignFactorHeatTransfer.Text <> "1" And Output_Mod.IsHeatTransferModeled() Then
            localTab.ImageIndex = 4
        ElseIf Me.OPT_SpecialCondition_Closed.Checked = True Then
            localTab.ImageIndex = 4
        ElseIf CInteger(Me.TXT_ParallelPipes.Text, False) > 1 Then
            localTab.ImageIndex = 4
        ElseIf Me.CHK_UsePipeElev.CheckState = CheckState.Checked Then
            localTab.ImageIndex = 4
        Else
            localTab.ImageIndex = -1
        End If

        localTab = Nothing
    End Sub

    ''' <summary>
    ''' Slot 0 of PipeObj serves as the working copy that the cost manager edits. It is refilled
    ''' from the form only when CurrentPipeIndex is greater than 0.
    ''' </summary>
    Private Sub BTN_SetPipeCost_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SetPipeCost.Click

        Dim RetVal As DialogResult
        Dim CostForm As CostApplicationMgr_Form
        If CurrentPipeIndex > 0 Then
            ' Before copying, the optimization flags from the radio buttons are written into
            ' FormPipeObj, so the copy carries the current choices. The same copy mode, 2, is used
            ' for the copy back on OK.
            PipeObj(0) = Nothing
            PipeObj(0) = New Pipe_Cls
            'start with current pipe
            If Not IsAutomatedSizingUsedAny() Then TransferOptimizationData()


            'this routine does not call transform so use the transformed pipe data
            PipeObj(0).CopyMeFrom(FormPipeObj, 2)
        End If
        CostForm = New CostApplicationMgr_Form
        CostForm.SetupForm(ComponentData.objtypesEnum.objtypePipe, 0)

        ' On OK, the edited slot-0 pipe replaces the form's pipe data and the costs list is
        ' refilled. On any other result, the form's pipe is left unchanged.
        RetVal = CostForm.ShowDialog(Me)
        If RetVal = DialogResult.OK Then
            FormPipeObj.CopyMeFrom(PipeObj(0), 2)
            FillPipeCostInfo(Me.LST_CostsInfo, FormPipeObj)
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
        ' explicitly.
        CostForm.Dispose()
    End Sub

End Class
