' Rearranges an editing dialog's controls when the user picks loss, geometry, pressure, cost,
' transient-start and design-alert options, and handles grid, tab and load events for that dialog.
' Each option handler shows, hides, relabels or moves controls, and writes the chosen curve fit
' into FormJctObj.SpecificJunctionType only when LoadFlag is off, so the same handlers can lay out
' the form while stored data is being loaded. Several handlers set another option button's
' Checked, which runs that button's handler before their own code goes on. Most handlers end by
' calling ToggleHighlightTwice when HighlightOn is set, after the new layout is in place. The
' transient-event handlers share PreviousType, and the design-alert handlers write check changes
' back to JctObj(CurrentJctIndex).
Imports System.Runtime.CompilerServices
Imports C1.Win.C1FlexGrid.Classic
Imports EGIS.ShapeFileLib
Imports Northwoods.Go
Imports DevExpress.XtraCharts
Imports DevExpress.XtraGrid.Views.Base
Partial Friend Class Spray_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm
    Implements Junction_Mod.iSpecWinCurveData
    Implements Junction_Mod.iCommonJunctionTransientform
    Implements Junction_Mod.iFillingDraining
#Region "Form control changed"


    ''' <summary>
    ''' PreviousType is 1 after this handler runs and 0 after the time-start handler, so the event
    ''' tabs are rebuilt only on a switch from another mode. Coming from 0, the first-event frame is
    ''' also cleared and its combo reloaded. This handler does not test Checked, so it also runs
    ''' when the button is unchecked.
    ''' </summary>
    Private Sub OPT_StartTransient_Single_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_StartTransient_Single.CheckedChanged

        ' Already in single-event mode (PreviousType = 1), so nothing is rebuilt and the current
        ' event settings stay as they are.
        If PreviousType <> 1 Then
            If PreviousType = 0 Then
                CommonControls.HideAllControlsinFrame(Me, FRM_EventTab_FirstEvent)
                Junction_Mod.LoadEventsinCombo(CMB_EventParameter_FirstEvent)
                FRM_EventTab_FirstEvent.Visible = True
                CMB_EventParameter_FirstEvent.Visible = True
                LBL_EventParameter_FirstEvent.Visible = True
            End If
            TAB_Event_FirstEvent.TabVisible = True
            TAB_Event.SelectedTab = TAB_Event_FirstEvent
            ' Only the first event and first transient tabs stay visible, and their captions drop
            ' any first/second wording.
            TAB_Event_SecondEvent.TabVisible = False
            TAB_TransientData_SecondTransient.TabVisible = False
            TAB_TransientData_FirstTransient.Text = "Transient"
            TAB_Event_FirstEvent.Text = "Event"
            TAB_Event.Visible = True
        End If

        PreviousType = 1

        If HighlightOn Then
            ToggleHighlightTwice()
        End If

    End Sub
    ''' <summary>
    ''' Time-based start hides the whole event tab control and sets PreviousType to 0. A later
    ''' switch back to single-event start will then clear and reload the first-event frame.
    ''' </summary>
    Private Sub OPT_StartTransient_Time_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_StartTransient_Time.CheckedChanged

        TAB_Event.Visible = False
        TAB_TransientData_SecondTransient.TabVisible = False
        TAB_TransientData_FirstTransient.Text = "Transient"
        PreviousType = 0

        If HighlightOn Then
            ToggleHighlightTwice()
        End If
    End Sub

    ''' <summary>
    ''' Cd option: a constant discharge coefficient with a polynomial curve fit and a spray-nozzle
    ''' geometry that shows the flow area. When LoadFlag is set, ChkCustomVal and the curve-fit
    ''' write are skipped, so loading a saved junction only changes the layout.
    ''' </summary>
    Private Sub OPT_Loss_CdSpray_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Loss_CdSpray.CheckedChanged

        'Build Loss Coefficient frame

        If EXE_Mode Then On Error Resume Next

        If Not LoadFlag Then
            Junction_Mod.ChkCustomVal(CMB_CustomList)
        End If

        ' The loss value box is emptied on every switch, so a number typed for one loss model is
        ' not carried into another.
        TXT_Loss.Text = ""

        If Not LoadFlag Then
            FormJctObj.SpecificJunctionType.CurveFitType = curvefittypeEnums.curvefittypePolynomial
        End If

        ConstantLossControlArrangement()

        ' The ampersand in the caption marks the label's access-key letter. The Cd, K and curve
        ' handlers each reassign this caption.
        LBL_Loss.Text = "Cd (Discharge Coe&fficient):"

        'Build Geometry frame
        OPT_Geometry_SprayNozzle.Checked = True
        LBL_Sparger.Text = "Number of Sparger Ho&les:"

        ' The line above has just checked the nozzle option, so this test takes the first branch
        ' and hides the sparger count. Setting Checked also ran the nozzle handler, which cleared
        ' TXT_SpargerHoles.
        If OPT_Geometry_SprayNozzle.Checked Then
            LBL_Sparger.Visible = False
            TXT_SpargerHoles.Visible = False
        Else
            LBL_Sparger.Visible = True
            TXT_SpargerHoles.Visible = True
        End If

        LBL_FlowArea.Visible = True
        TXT_FlowArea.Visible = True
        CMB_FlowAreaUnits.Visible = True

        FRM_Geometry.Visible = True

        With TXT_Loss
            If .Visible And .Enabled Then .Focus()
        End With

        ' The transient grid headers are rebuilt here after the loss model changes. The K handler
        ' does not make this call.
        LoadTransientGridHeaders()

        If HighlightOn Then
            ToggleHighlightTwice()
        End If

    End Sub

    ''' <summary>
    ''' K option: a fire-sprinkler K with a VariableK curve fit. The geometry frame and flow-area
    ''' controls are hidden, and the sparger-hole box is reused as a sprinkler count.
    ''' </summary>
    Private Sub OPT_Loss_KFireSprinkler_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Loss_KFireSprinkler.CheckedChanged

        'Build Loss Coefficient frame

        If EXE_Mode Then On Error Resume Next

        If Not LoadFlag Then
            Junction_Mod.ChkCustomVal(CMB_CustomList)
        End If

        TXT_Loss.Text = ""

        If Not LoadFlag Then
            FormJctObj.SpecificJunctionType.CurveFitType = curvefittypeEnums.curvefittypeVariableK
        End If

        ConstantLossControlArrangement()

        LBL_Loss.Text = "K (Fire Sprinkler):"

        'Build Geometry frame
        FRM_Geometry.Visible = False

        ' Checking the sparger option runs its handler, which makes the count box visible and
        ' relabels the flow area. The caption set below then overrides the sparger wording.
        OPT_Geometry_Sparger.Checked = True

        LBL_FlowArea.Visible = False
        TXT_FlowArea.Visible = False
        CMB_FlowAreaUnits.Visible = False

        ' A missing count is replaced with 1: a count of zero or less becomes "1", and a count of
        ' 3 is kept.
        If CommonNumbers.CInteger(TXT_SpargerHoles.Text, False) <= 0 Then
            TXT_SpargerHoles.Text = "1"
        End If
        LBL_Sparger.Visible = True
        LBL_Sparger.Text = "Number of Sprink&lers:"
        TXT_SpargerHoles.Visible = True

        ' This handler runs on both check and uncheck, so the 75-unit shift is undone when another
        ' loss option replaces K. For example, a box at Left 300 moves to 225 when K is checked
        ' and back to 300 when K is cleared. A check must therefore always be followed by an
        ' uncheck, or the controls drift.
        If OPT_Loss_KFireSprinkler.Checked Then
            TXT_Loss.Left = TXT_Loss.Left - 75
            TXT_SpargerHoles.Left = TXT_SpargerHoles.Left - 75
            CMB_SprinklerFlowUnits.Left = CMB_SprinklerFlowUnits.Left - 75
            CMB_SprinklerPressureUnits.Left = CMB_SprinklerPressureUnits.Left - 75
            LBL_SprinklerPer.Left = LBL_SprinklerPer.Left - 75
        Else
            TXT_Loss.Left = TXT_Loss.Left + 75
            TXT_SpargerHoles.Left = TXT_SpargerHoles.Left + 75
            CMB_SprinklerFlowUnits.Left = CMB_SprinklerFlowUnits.Left + 75
            CMB_SprinklerPressureUnits.Left = CMB_SprinklerPressureUnits.Left + 75
            LBL_SprinklerPer.Left = LBL_SprinklerPer.Left + 75
        End If

        With TXT_Loss
            If .Visible And .Enabled Then .Focus()
        End With

        ' The constants grid is resized and its tab brought forward, so the K parameters are shown
        ' straight away.
        CommonControls.SizeGridGeneric(GRD_Constants, 10, 0, False, False)

        'UPGRADE_WARNING: Couldn't resolve default property of object TAB_Curve.SelectedTab.
        TAB_Curve.SelectedTab = TAB_Curve_ParametersAndConstants

        If HighlightOn Then
            ToggleHighlightTwice()
        End If

    End Sub

    ''' <summary>
    ''' Resistance-curve option: a variable loss read from a fitted curve. This handler does not
    ''' force one curve type; it keeps the stored curve type when it lies in the polynomial to
    ''' XY-interpolation range.
    ''' </summary>
    Private Sub OPT_Loss_ResistanceCurve_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Loss_ResistanceCurve.CheckedChanged

        If EXE_Mode Then On Error Resume Next

        If Not LoadFlag Then
            Junction_Mod.ChkCustomVal(CMB_CustomList)
        End If

        TXT_Loss.Text = ""

        If Not LoadFlag Then
            'UPGRADE_WARNING: Couldn't resolve default property of object FormJctObj.SpecificJunctionType. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6DBD2A14-2675-4E4E-B0B2-4F37AFB8DCD0"'

            If FormJctObj.SpecificJunctionType.CurveFitType < curvefittypeEnums.curvefittypePolynomial Or FormJctObj.SpecificJunctionType.CurveFitType > curvefittypeEnums.curvefittypeXYInterpolation Then
                ' A curve type outside that range, such as the VariableK left by the K option, is
                ' reset to polynomial, so the curve tab always opens with a type it lists.
                FormJctObj.SpecificJunctionType.CurveFitType = curvefittypeEnums.curvefittypePolynomial
            End If
        End If

        ' Tab index 1 is selected before VariableLossControlArrangement runs. The tab is selected
        ' again by name at the end of this handler.
        TAB_Curve.SelectedIndex = 1

        VariableLossControlArrangement()

        TXT_Loss.Text = ""

        ' Outside loading, focus moves to the constants button and ButtonFlash(True) draws the
        ' user to it, because a curve needs its constants entered there.
        If BTN_Constants.Visible And BTN_Constants.Enabled Then
            If Not LoadFlag Then
                BTN_Constants.Focus()
                ButtonFlash(True)
            End If
        End If

        LoadTransientGridHeaders()

        'UPGRADE_WARNING: Couldn't resolve default property of object TAB_Curve.SelectedTab.
        CommonControls.SizeGridGeneric(GRD_Constants, 10, 0, False, False)
        TAB_Curve.SelectedTab = TAB_Curve_ParametersAndConstants

        If HighlightOn Then
            ToggleHighlightTwice()
        End If
    End Sub
    ''' <summary>
    ''' The sparger option relabels the flow area as a single-hole area and shows the hole count.
    ''' The count box keeps its text, unlike in the nozzle handler.
    ''' </summary>
    Private Sub OPT_Geometry_Sparger_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Geometry_Sparger.CheckedChanged

        If Not LoadFlag Then
            Junction_Mod.ChkCustomVal(CMB_CustomList)
        End If

        LBL_FlowArea.Text = "Single Hole Discharge &Flow Area:"
        LBL_Sparger.Visible = True

        TXT_SpargerHoles.Visible = True

        With TXT_SpargerHoles
            If .Visible And .Enabled Then .Focus()
        End With

        If HighlightOn Then
            ToggleHighlightTwice()
        End If

    End Sub

    ''' <summary>
    ''' The nozzle option hides the hole count and clears it, so a stale count is not read for a
    ''' nozzle.
    ''' </summary>
    Private Sub OPT_Geometry_SprayNozzle_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Geometry_SprayNozzle.CheckedChanged

        If Not LoadFlag Then
            Junction_Mod.ChkCustomVal(CMB_CustomList)
        End If

        LBL_FlowArea.Text = "Discharge &Flow Area:"
        LBL_Sparger.Visible = False
        TXT_SpargerHoles.Text = ""
        TXT_SpargerHoles.Visible = False

        If HighlightOn Then
            ToggleHighlightTwice()
        End If
    End Sub

    ''' <summary>
    ''' Exit head and exit pressure share one units combo. Mode 0 here and mode 1 in the pressure
    ''' handler select which unit list LoadInitialPressureUnits puts into it.
    ''' </summary>
    Private Sub OPT_BackPressureType_Head_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_BackPressureType_Head.CheckedChanged

        If OPT_BackPressureType_Head.Checked Then
            ' IsLoadingUnits is on only while the combo is refilled and is turned off before
            ' ValidateControlInputs checks the inputs against the new units.
            IsLoadingUnits = True
            Junction_Mod.LoadInitialPressureUnits(0, CMB_BackPressureUnits, False)
            IsLoadingUnits = False
            ValidateControlInputs()
        End If

        LBL_BackPressure.Text = "Ex&it Head (HGL):"

    End Sub

    Private Sub OPT_BackPressureType_Pressure_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_BackPressureType_Pressure.CheckedChanged

        If OPT_BackPressureType_Pressure.Checked Then
            IsLoadingUnits = True
            Junction_Mod.LoadInitialPressureUnits(1, CMB_BackPressureUnits, False)
            IsLoadingUnits = False
            ValidateControlInputs()
        End If

        LBL_BackPressure.Text = "Exit Press&ure:"

    End Sub
    ''' <summary>
    ''' The three cost handlers do the same work. The cost-database controls are enabled only when
    ''' the cost data type is monetary. The matching option then passes a code pair to
    ''' CheckOptimizationOnTab: (-1, 0) for do-not-include, (0, 1) for report-only and (1, 2) for
    ''' all, together with the number of selected constraints.
    ''' </summary>
    Private Sub OPT_IncludeCost_All_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_IncludeCost_All.CheckedChanged
        If CostSettings.CostDataType = optobjCategoryEnum.optobjCatMonetary Then
            LBL_CostDBDesc.Enabled = True
            LST_CostsInfo.Enabled = True
            BTN_SetJctCost.Enabled = True
        Else
            LBL_CostDBDesc.Enabled = False
            LST_CostsInfo.Enabled = False
            BTN_SetJctCost.Enabled = False
        End If

        If OPT_IncludeCost_DoNotInclude.Checked Then
            Junction_Mod.CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
            Junction_Mod.CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked Then
            Junction_Mod.CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If
    End Sub

    Private Sub OPT_IncludeCost_CostReportOnly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_IncludeCost_CostReportOnly.CheckedChanged
        If CostSettings.CostDataType = optobjCategoryEnum.optobjCatMonetary Then
            LBL_CostDBDesc.Enabled = True
            LST_CostsInfo.Enabled = True
            BTN_SetJctCost.Enabled = True
        Else
            LBL_CostDBDesc.Enabled = False
            LST_CostsInfo.Enabled = False
            BTN_SetJctCost.Enabled = False
        End If
        If OPT_IncludeCost_DoNotInclude.Checked Then
            Junction_Mod.CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
            Junction_Mod.CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked Then
            Junction_Mod.CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If
    End Sub

    ''' <summary>
    ''' Do-not-include always disables the cost-database controls, whatever the cost data type, and
    ''' then runs the same dispatch as the other two options.
    ''' </summary>
    Private Sub OPT_IncludeCost_DoNotInclude_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_IncludeCost_DoNotInclude.CheckedChanged
        LBL_CostDBDesc.Enabled = False
        LST_CostsInfo.Enabled = False
        BTN_SetJctCost.Enabled = False
        If OPT_IncludeCost_DoNotInclude.Checked Then
            Junction_Mod.CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
            Junction_Mod.CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked Then
            Junction_Mod.CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If
    End Sub

    ''' <summary>
    ''' The initial-pressure options use the same reload pattern as the back-pressure options, but
    ''' with their own combo. Head loads unit mode 0 and pressure loads mode 1.
    ''' </summary>
    Private Sub OPT_InitialPressure_Head_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_InitialPressure_Head.CheckedChanged
        If OPT_InitialPressure_Head.Checked Then
            IsLoadingUnits = True
            Junction_Mod.LoadInitialPressureUnits(0, CMB_InitialPressureUnits, False)
            IsLoadingUnits = False
            ValidateControlInputs()
        End If
    End Sub

    Private Sub OPT_InitialPressure_Pressure_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_InitialPressure_Pressure.CheckedChanged
        If OPT_InitialPressure_Pressure.Checked Then
            IsLoadingUnits = True
            Junction_Mod.LoadInitialPressureUnits(1, CMB_InitialPressureUnits, False)
            IsLoadingUnits = False
            ValidateControlInputs()
        End If
    End Sub
#End Region
    ''' <summary>
    ''' A double-click on the chart reuses the Update Graph button's click code, and only while that
    ''' button is enabled, so a graph cannot be rebuilt when the button is unavailable.
    ''' </summary>
    Private Sub GRA_Curve_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GRA_Curve.DoubleClick

        If BTN_UpdateGraph.Enabled Then
            BTN_UpdateGraph_Click(BTN_UpdateGraph, New System.EventArgs())
        End If

    End Sub

    ''' <summary>
    ''' On load, Enter closes the form through BTN_OK only when the EnterToCloseForm preference is
    ''' set.
    ''' </summary>
    Private Sub SprayForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If Not GeneralPref.EnterToCloseForm Then
            AcceptButton = Nothing
        Else
            AcceptButton = BTN_OK
        End If

        CommonControls.SetFonts(Me)
        'UPGRADE_ISSUE: Manager property ManagerSuppressPopups was not upgraded. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="CE50D561-E3FE-47BD-B60D-2D3050D62FB2"'
        SuppressClearOutput = True
        ' Two build strings of the junction data are taken before any edit: one full and one with
        ' True as the second argument. They record the data as it was when the form opened.
        FullBuildStringUponFormEntry = FormJctObj.BuildData(False, False)
        OutputDependentBuildStringUponEntry = FormJctObj.BuildData(False, True)

    End Sub
    ''' <summary>
    ''' A right-click opens the mEditGrid menu at the pointer. Setting e.Cancel stops the grid from
    ''' acting on that press, such as moving the selection.
    ''' </summary>
    Private Sub GRD_TransientData_FirstTransient_BeforeMouseDown(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.BeforeMouseDownEventArgs) Handles GRD_TransientData_FirstTransient.BeforeMouseDown

        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            mEditGrid.Show(CType(sender, System.Windows.Forms.Control), e.X, e.Y)
            e.Cancel = True
        Else
            'Do nothing
        End If
    End Sub

    Private Sub GRD_TransientData_FirstTransient_SetupEditor(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_TransientData_FirstTransient.SetupEditor

        ' The same menu is attached to the cell editor, so a right-click while typing in a cell
        ' shows the grid menu too.
        GRD_TransientData_FirstTransient.Editor.ContextMenuStrip = mEditGrid
    End Sub

    Private Sub GRD_TransientData_SecondTransient_BeforeMouseDown(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.BeforeMouseDownEventArgs) Handles GRD_TransientData_SecondTransient.BeforeMouseDown

        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            mEditGrid.Show(CType(sender, System.Windows.Forms.Control), e.X, e.Y)
            e.Cancel = True
        Else
            'Do nothing
        End If
    End Sub

    Private Sub GRD_TransientData_SecondTransient_SetupEditor(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_TransientData_SecondTransient.SetupEditor
        GRD_TransientData_SecondTransient.Editor.ContextMenuStrip = mEditGrid
    End Sub
    ''' <summary>
    ''' This handler and the next keep the event tabs and the transient-data tabs in step: first
    ''' event with first transient, and second with second. If neither tab is reported as selected,
    ''' both fall back to the first pair.
    ''' </summary>
    Private Sub TAB_Event_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TAB_Event.Click
        If TAB_Event_FirstEvent.IsSelected Then
            TAB_TransientData.SelectedTab = TAB_TransientData_FirstTransient
        ElseIf TAB_Event_SecondEvent.IsSelected Then
            TAB_TransientData.SelectedTab = TAB_TransientData_SecondTransient
        Else
            TAB_TransientData.SelectedTab = TAB_TransientData_FirstTransient
        End If
    End Sub

    Private Sub TAB_TransientData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TAB_TransientData.Click

        If TAB_TransientData_FirstTransient.IsSelected Then
            TAB_Event.SelectedTab = TAB_Event_FirstEvent
        ElseIf TAB_TransientData_SecondTransient.IsSelected Then
            TAB_Event.SelectedTab = TAB_Event_SecondEvent
        Else
            TAB_Event.SelectedTab = TAB_Event_FirstEvent
        End If

    End Sub

    ''' <summary>
    ''' ItemCheck fires before the list changes its check state, so e.NewValue gives the new state.
    ''' CBool turns Unchecked (0) into False, and Checked (1) or Indeterminate (2) into True.
    ''' </summary>
    Private Sub LST_DesignAlerts_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles LST_DesignAlerts.ItemCheck

        Dim SetID As Integer, DAIndex As Integer
        Dim BlnSel As Boolean

        If e.Index < 0 Then
            Exit Sub
        End If

        ' Each list item is an AFTListItem whose Value holds the design alert set ID. That ID is
        ' mapped to an index in the design alert manager.
        SetID = CType(LST_DesignAlerts.Items.Item(e.Index), AFTListItem).Value

        BlnSel = CBool(e.NewValue)
        DAIndex = DesignAlertMgr.GetDAIndexFromSetID(SetID)

        ' Usage is recorded on the current junction only for a positive index. Zero or less leaves
        ' the junction unchanged, but the tab check still runs.
        If DAIndex > 0 Then
            JctObj(CurrentJctIndex).UpdateDesignAlertUsage(DAIndex, BlnSel)
        End If

        CheckDesignAlertsOnTab()

    End Sub

    Private Sub LST_DesignAlerts_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LST_DesignAlerts.SelectedIndexChanged

        CheckDesignAlertsOnTab()

    End Sub
    ''' <summary>
    ''' The All, None and Invert buttons pass the codes -1, 0 and 1 to ListSelect. Each then
    ''' refreshes the tab state, because the check changes alone may not reach
    ''' CheckDesignAlertsOnTab.
    ''' </summary>
    Private Sub BTN_DAAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_DAAll.Click

        CommonControls.ListSelect(-1, LST_DesignAlerts, True)
        CheckDesignAlertsOnTab()

    End Sub
    Private Sub BTN_DANone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_DANone.Click

        CommonControls.ListSelect(0, LST_DesignAlerts, True)
        CheckDesignAlertsOnTab()

    End Sub
    Private Sub BTN_DAInvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_DAInvert.Click

        CommonControls.ListSelect(1, LST_DesignAlerts, True)
        CheckDesignAlertsOnTab()

    End Sub


    ''' <summary>
    ''' The design alert manager opens modally with its object list hidden. When it closes, the
    ''' checked list is rebuilt from scratch, since sets may have been added or removed.
    ''' </summary>
    Private Sub BTN_DAManager_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_DAManager.Click

        Dim Frm As New DesignAlertMgr_Form
        Dim X As Integer
        Dim i As Integer

        Frm.HideObjectList = True
        Frm.ShowDialog(Me)

        LST_DesignAlerts.Items.Clear()

        DesignAlertMgr.FillDesignAlertCheckedList(LST_DesignAlerts, 1, False)

        If CurrentJctIndex > 0 Then

            ' Design alert slots are numbered from 1. Each set ID is looked up by item data, and X
            ' is below zero when the set is no longer listed. SetItemChecked raises ItemCheck,
            ' which writes the same usage back to the junction.
            For i = 1 To JctObj(CurrentJctIndex).NumDesignAlerts
                X = CommonControls.Find_ListBox_ItemData_ListIndex(LST_DesignAlerts, JctObj(CurrentJctIndex).DesignAlertSetID(i))
                If X >= 0 Then
                    LST_DesignAlerts.SetItemChecked(X, True)
                End If
            Next
        End If

        CheckDesignAlertsOnTab()

        ' The dialog is disposed only after the list is rebuilt.
        Frm.Dispose()
    End Sub
    ''' <summary>
    ''' Ctrl+V moves focus off the grid to the edit button first, so the open cell editor is left
    ''' before SpecWindowPasteMultipliers pastes into the grid.
    ''' </summary>
    Private Sub GRD_TransientData_FirstTransient_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles GRD_TransientData_FirstTransient.KeyDownEdit
        If e.Modifiers = System.Windows.Forms.Keys.Control And e.KeyCode = System.Windows.Forms.Keys.V Then
            'Shift focus from GRID to BUTTON
            BTN_EditTransGrid_FirstTransient.Focus()
            Junction_Mod.SpecWindowPasteMultipliers(GRD_TransientData_FirstTransient, False)
        End If
        ' Arrow and Enter keys move between cells while editing. At the edge the cell stays
        ' selected and editing ends. For example, with Cols = 4, Right in column 3 finishes the
        ' edit instead of moving, and Left stops at column 1.
        With GRD_TransientData_FirstTransient
            If e.KeyCode = System.Windows.Forms.Keys.Right Then
                If e.Col < .Cols - 1 Then
                    .Select(e.Row, .Col + 1)
                Else
                    .Select(e.Row, e.Col)
                    .FinishEditing()
                End If
            ElseIf e.KeyCode = System.Windows.Forms.Keys.Left Then
                If e.Col > 1 Then
                    .Select(e.Row, .Col - 1)
                Else
                    .Select(e.Row, e.Col)
                    .FinishEditing()
                End If
            ElseIf e.KeyCode = System.Windows.Forms.Keys.Enter Then
                ' Enter moves one row down. On the last row (Rows - 1) it ends the edit in place.
                If e.Row < .Rows - 1 Then
                    .Select(e.Row + 1, .Col)
                Else
                    .Select(e.Row, e.Col)
                    .FinishEditing()
                End If
            End If
        End With


    End Sub
    ''' <summary>
    ''' This has the same paste and navigation rules as the first transient grid, but it acts on the
    ''' second grid and its own edit button.
    ''' </summary>
    Private Sub GRD_TransientData_SecondTransient_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles GRD_TransientData_SecondTransient.KeyDownEdit
        If e.Modifiers = System.Windows.Forms.Keys.Control And e.KeyCode = System.Windows.Forms.Keys.V Then
            'Shift focus from GRID to BUTTON
            BTN_EditTransGrid_SecondTransient.Focus()
            Junction_Mod.SpecWindowPasteMultipliers(GRD_TransientData_SecondTransient, False)
        End If
        With GRD_TransientData_SecondTransient
            If e.KeyCode = System.Windows.Forms.Keys.Right Then
                If e.Col < .Cols - 1 Then
                    .Select(e.Row, .Col + 1)
                Else
                    .Select(e.Row, e.Col)
                    .FinishEditing()
                End If
            ElseIf e.KeyCode = System.Windows.Forms.Keys.Left Then
                If e.Col > 1 Then
                    .Select(e.Row, .Col - 1)
                Else
                    .Select(e.Row, e.Col)
                    .FinishEditing()
                End If
            ElseIf e.KeyCode = System.Windows.Forms.Keys.Enter Then
                If e.Row < .Rows - 1 Then
                    .Select(e.Row + 1, .Col)
                Else
                    .Select(e.Row, e.Col)
                    .FinishEditing()
                End If
            End If
        End With


    End Sub
    ''' <summary>
    ''' Each wheel notch moves the constants grid by 5 rows, whatever the size of Delta. With TopRow
    ''' 10, scrolling up sets 5. Up is allowed only while TopRow is at least 1, and down only while
    ''' BottomRow is below Rows.
    ''' </summary>
    Private Sub GRD_Constants_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_Constants.MouseWheel

        With GRD_Constants
            If e.Delta > 0 And .TopRow >= 1 Then
                'reduce rows
                .TopRow = .TopRow - 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                'increase rows
                .TopRow = .TopRow + 5
            End If
        End With
    End Sub

    ''' <summary>
    ''' The pipe data grid uses a 3-row step with the same limits, so a wheel move from TopRow 6
    ''' upward gives 3.
    ''' </summary>
    Private Sub GRD_PipeData_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_PipeData.MouseWheel

        With GRD_PipeData
            If e.Delta > 0 And .TopRow >= 1 Then
                'reduce rows
                .TopRow = .TopRow - 3
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                'increase rows
                .TopRow = .TopRow + 3
            End If
        End With
    End Sub
    ''' <summary>
    ''' The first transient grid scrolls 5 rows per wheel event, using the same top and bottom
    ''' limits as the constants grid.
    ''' </summary>
    Private Sub GRD_TransientData_FirstTransient_MouseWheel(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles GRD_TransientData_FirstTransient.MouseWheel
        With GRD_TransientData_FirstTransient
            If e.Delta > 0 And .TopRow >= 1 Then
                'reduce rows
                .TopRow = .TopRow - 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                'increase rows
                .TopRow = .TopRow + 5
            End If
        End With
    End Sub
End Class
