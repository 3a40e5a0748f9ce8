' Handles the user-interface events of the venturi junction's specification window. These cover
' the cost-inclusion and loss-model radio buttons, the initial-pressure basis, the multiplier
' grid's context menu, the connected-pipe labels, design alerts and grid scrolling. Most handlers
' first set which controls are enabled or visible, then pass the work to shared helpers such as
' CheckOptimizationOnTab, LossControlArrangement, SpecWindowLoadMultiplierHeaders and
' CheckDesignAlertsOnTab. The form-level LoadFlag separates filling the controls from user edits:
' while it is set, the loss handlers leave the junction object's curve-fit type and custom-value
' state alone. The Load handler records two build strings of FormJctObj before any edit is made.
Option Compare Text
Option Strict Off
Option Explicit On

Imports DevExpress.Utils
Imports C1.Win.C1FlexGrid
Imports System.ComponentModel

Partial Friend Class Venturi_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm, Junction_Mod.iSpecWinCurveData, Junction_Mod.iSpecWinOptimization

    'date=3/18/09 scope=Venturi datasheet: this variable is for the full build string, 
    'date=3/18/09 scope=Venturi datasheet: which is output when the form is loaded.
    'date=3/18/09 scope=Venturi datasheet: i'm making these form level because a new local variable
    'date=3/18/09 scope=Venturi datasheet: seems to be created each time it's used

#Region "Controls"
#End Region

#Region "Control Events - Common"

#Region "Optimization Radio Button_Include List"

    ''' <summary>
    ''' Monetary cost data enables the cost database label, cost list and junction-cost button, and
    ''' any other cost data type disables them. The handler then passes a pair of codes to
    ''' CheckOptimizationOnTab for the checked option: do-not-include gives (-1, 0), report-only
    ''' gives (0, 1) and include-all gives (1, 2). It also passes the number of selected
    ''' constraints.
    ''' </summary>
    Private Sub OPT_IncludeCost_All_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_IncludeCost_All.CheckedChanged

        If Optimization_Mod.CostSettings.CostDataType = optobjCategoryEnum.optobjCatMonetary Then
            LBL_CostDBDesc.Enabled = True
            LST_CostsInfo.Enabled = True
            BTN_SetJctCost.Enabled = True
        Else
            LBL_CostDBDesc.Enabled = False
            LST_CostsInfo.Enabled = False
            BTN_SetJctCost.Enabled = False
        End If

        ' All three buttons are read again instead of relying on the sender, because
        ' CheckedChanged fires both for the button being cleared and for the one being set.
        ' Whichever button is checked at that moment decides the call.
        If OPT_IncludeCost_DoNotInclude.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If

    End Sub

    ''' <summary>
    ''' Same logic as the include-all handler. Both handlers exist because either button may be the
    ''' one whose state changes.
    ''' </summary>
    Private Sub OPT_IncludeCost_CostReportOnly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_IncludeCost_CostReportOnly.CheckedChanged

        If Optimization_Mod.CostSettings.CostDataType = optobjCategoryEnum.optobjCatMonetary Then
            LBL_CostDBDesc.Enabled = True
            LST_CostsInfo.Enabled = True
            BTN_SetJctCost.Enabled = True
        Else
            LBL_CostDBDesc.Enabled = False
            LST_CostsInfo.Enabled = False
            BTN_SetJctCost.Enabled = False
        End If

        If OPT_IncludeCost_DoNotInclude.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If

    End Sub

    ''' <summary>
    ''' Unlike the other two cost handlers, this one disables the cost controls on every transition,
    ''' whatever the cost data type, and then applies the same code mapping.
    ''' </summary>
    Private Sub OPT_IncludeCost_DoNotInclude_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_IncludeCost_DoNotInclude.CheckedChanged

        LBL_CostDBDesc.Enabled = False
        LST_CostsInfo.Enabled = False
        BTN_SetJctCost.Enabled = False

        If OPT_IncludeCost_DoNotInclude.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If

    End Sub

#End Region

#Region "Loss Coefficient"

#Region "Option Cd"

    ''' <summary>
    ''' Switches the loss input to a single discharge coefficient. LossControlArrangement mode 0
    ''' lays out the single-value controls. With automated sizing only the first curve tab stays
    ''' visible; without it the whole curve tab is hidden.
    ''' </summary>
    Private Sub OPT_Loss_Cd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Loss_Cd.CheckedChanged

        Try

            ' Both junction-side steps are skipped during loading, so filling the form from the
            ' saved junction keeps its stored curve-fit type and custom value.
            If Not LoadFlag Then ChkCustomVal(CMB_CustomList)
            If Not LoadFlag Then FormJctObj.SpecificJunctionType.CurveFitType = curvefittypeEnums.curvefittypePolynomial

            LossControlArrangement(Me, 0)
            LBL_Loss.Text = "Cd:"
            If IsAutomatedSizingUsedAny() Then
                TAB_Curve.SelectedIndex = 0
                TAB_Curve_Graph.TabVisible = False
                TAB_Curve_ParametersAndConstants.TabVisible = False
            Else
                TAB_Curve.Visible = False 'date=6/11/12 ticket=43 desc=Hide TAB_Curve if not using Automated Sizing
            End If
            ' The multiplier grid headers are rebuilt with a Cd value label to match the new mode.
            SpecWindowLoadMultiplierHeaders(Me, True, "Cd", True, False, False, 0)

            With TXT_Loss
                If .Enabled And .Visible Then .Focus()
            End With

            ' Runs after the controls have been rearranged, so it acts on the new layout.
            If HighlightOn = -1 Then ToggleHighlightTwice()

        Catch ex As Exception
            ShowMessage(ex, Me, "")
        End Try

    End Sub

#End Region

#Region "Option K Constant"

    ''' <summary>
    ''' Matches the Cd handler except in two places. The label uses an access-key ampersand, so
    ''' Alt+K moves to the loss input, and the multiplier headers are labelled K.
    ''' </summary>
    Private Sub OPT_Loss_KConstant_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Loss_KConstant.CheckedChanged

        Try

            If Not LoadFlag Then ChkCustomVal(CMB_CustomList)
            If Not LoadFlag Then FormJctObj.SpecificJunctionType.CurveFitType = curvefittypeEnums.curvefittypePolynomial

            LossControlArrangement(Me, 0)
            LBL_Loss.Text = "&K:"
            If IsAutomatedSizingUsedAny() Then
                TAB_Curve.SelectedIndex = 0
                TAB_Curve_Graph.TabVisible = False
                TAB_Curve_ParametersAndConstants.TabVisible = False
            Else
                TAB_Curve.Visible = False 'date=6/11/12 ticket=43 desc=Hide TAB_Curve if not using Automated Sizing
            End If
            SpecWindowLoadMultiplierHeaders(Me, True, "K", True, False, False, 0)

            With TXT_Loss
                If .Enabled And .Visible Then .Focus()
            End With

            If HighlightOn = -1 Then ToggleHighlightTwice()

        Catch ex As Exception
            ShowMessage(ex, Me, "")
        End Try

    End Sub

#End Region

#End Region

#Region "Option K Variable"

    ''' <summary>
    ''' Puts the junction into variable-K mode. Outside loading, the curve-fit type becomes variable
    ''' K. LossControlArrangement mode 1 lays out the curve controls, the existing curve data is
    ''' shown, and the multiplier headers load with no value label.
    ''' </summary>
    Private Sub OPT_Loss_KVariable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            If Not LoadFlag Then ChkCustomVal(CMB_CustomList)

            If Not LoadFlag Then FormJctObj.SpecificJunctionType.CurveFitType = curvefittypeEnums.curvefittypeVariableK

            'date=7/3/12 ticket=61 scope=K_vs_KBase desc=This is to generate k vs kbase data
            TAB_Curve.Visible = True

            ' Without automated sizing, tab index 2 is chosen first, but the handler later selects
            ' the parameters-and-constants tab in both cases.
            If IsAutomatedSizingUsedAny() Then
                TAB_Curve.SelectedIndex = 0
                TAB_Curve_Graph.TabVisible = True
                TAB_Curve_ParametersAndConstants.TabVisible = True
            Else
                TAB_Curve.SelectedIndex = 2
            End If

            LossControlArrangement(Me, 1)
            DisplaySpecWinCurveData(Me, FormJctObj, 0)
            SpecWindowLoadMultiplierHeaders(Me, False, "", True, False, False, 0)

            'date=7/2/12 ticket=59 desc=Force compute of coefficinets for Variable K
            With BTN_Constants
                ' The compute-constants button gets focus and flashes only on user edits. This
                ' prompts the user to compute the coefficients after the mode change.
                If .Visible And .Enabled And Not LoadFlag Then .Focus() : ButtonFlash(True)
            End With

            ' The constants grid is resized before its tab is brought forward.
            SizeGridGeneric(GRD_Constants, 10, 0, False, False)

            'date=7/2/12 ticket=59 desc=Go to constants tab if constants button clicked
            TAB_Curve.SelectedTab = TAB_Curve_ParametersAndConstants

            If HighlightOn = -1 Then ToggleHighlightTwice()

        Catch ex As Exception
            ShowMessage(ex, Me, "")
        End Try

    End Sub

#End Region

#Region "Loss Coefficient_K vs Rough/D"

    ''' <summary>
    ''' Switches to a resistance curve. The current curve-fit type is kept when its enum value lies
    ''' between polynomial and XY interpolation inclusive; any other value is reset to polynomial.
    ''' Unlike the single-value handlers, a curve-fit choice already in that range survives the
    ''' switch.
    ''' </summary>
    Private Sub OPT_Loss_ResistanceCurve_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Loss_ResistanceCurve.CheckedChanged

        Try

            If Not LoadFlag Then ChkCustomVal(CMB_CustomList)

            If Not LoadFlag Then

                If (FormJctObj.SpecificJunctionType.CurveFitType < curvefittypeEnums.curvefittypePolynomial) Or (FormJctObj.SpecificJunctionType.CurveFitType > curvefittypeEnums.curvefittypeXYInterpolation) Then
                    FormJctObj.SpecificJunctionType.CurveFitType = curvefittypeEnums.curvefittypePolynomial
                End If
            End If

            TAB_Curve.Visible = True
            If IsAutomatedSizingUsedAny() Then
                TAB_Curve.SelectedIndex = 0
                TAB_Curve_Graph.TabVisible = True
                TAB_Curve_ParametersAndConstants.TabVisible = True
            Else
                TAB_Curve.SelectedIndex = 2
            End If

            ' Uses the same curve-mode layout, data display and unlabelled headers as the
            ' variable-K handler.
            LossControlArrangement(Me, 1)
            DisplaySpecWinCurveData(Me, FormJctObj, 0)
            SpecWindowLoadMultiplierHeaders(Me, False, "", True, False, False, 0)

            'date=03/21/18 ticket=1039 scope=Venturi/Orifice/Nozzle datasheet desc=Make Compute Constants button blink
            With BTN_Constants
                ' As in variable-K mode, the flash happens only after user edits, never during
                ' loading.
                If .Visible And .Enabled And Not LoadFlag Then .Focus() : ButtonFlash(True)
            End With

            SizeGridGeneric(GRD_Constants, 10, 0, False, False)

            'date=02/25/14 ticket=366 desc=Go to constants tab if computing constants by calling the method.
            TAB_Curve.SelectedTab = TAB_Curve_ParametersAndConstants

            If HighlightOn = -1 Then ToggleHighlightTwice()

        Catch ex As Exception
            ShowMessage(ex, Me, "")
        End Try

    End Sub

#End Region

#Region "Initial Terminal Pressure"
    ''' <summary>
    ''' Acts only on the button that becomes checked, so each switch reloads the units once.
    ''' Category 0 loads the head units into the combo.
    ''' </summary>
    Private Sub OPT_InitialPressure_Head_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_InitialPressure_Head.CheckedChanged
        If OPT_InitialPressure_Head.Checked Then
            ' IsLoadingUnits wraps the reload and is cleared before ValidateControlInputs runs.
            IsLoadingUnits = True
            LoadInitialPressureUnits(0, CMB_InitialPressureUnits, False)
            IsLoadingUnits = False
            ValidateControlInputs()
        End If
    End Sub
    ''' <summary>
    ''' Pressure counterpart of the head handler, loading category 1 units with the same flag
    ''' bracketing.
    ''' </summary>
    Private Sub OPT_InitialPressure_Pressure_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_InitialPressure_Pressure.CheckedChanged
        If OPT_InitialPressure_Pressure.Checked Then
            IsLoadingUnits = True
            LoadInitialPressureUnits(1, CMB_InitialPressureUnits, False)
            IsLoadingUnits = False
            ValidateControlInputs()

        End If
    End Sub

#End Region

#Region "LS: Multipliers Grid Menu Events"

    ''' <summary>
    ''' Chooses the command by comparing the clicked item's name with each menu item's name. The
    ''' menu is hidden first, and the wait cursor is shown until the command finishes.
    ''' </summary>
    Private Sub mEditGrid_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mEditGrid.ItemClicked
        Me.Cursor = Cursors.WaitCursor
        mEditGrid.Hide()

        Select Case e.ClickedItem.Name

            Case mPaste.Name
                SpecWindowPasteMultipliers(GRD_LossMultiplier, False)

            Case mClear.Name
                ' Clearing the grid removes its headers too, so they are rebuilt for the active
                ' loss option: Cd, K, or unlabelled for the curve modes.
                GRD_LossMultiplier.Clear()
                If OPT_Loss_Cd.Checked Then
                    SpecWindowLoadMultiplierHeaders(Me, True, "Cd", True, False, False, 0)
                ElseIf OPT_Loss_KConstant.Checked Then
                    SpecWindowLoadMultiplierHeaders(Me, True, "K", True, False, False, 0)
                Else
                    SpecWindowLoadMultiplierHeaders(Me, False, "", True, False, False, 0)
                End If

            Case mImport.Name
                SpecWindowImportMultipliers(GRD_LossMultiplier, 0, False)

            Case mCopy.Name
                SpecWindowCopyMultipliers(GRD_LossMultiplier, False, False)

                'date=05/28/16 scope=Checkvalve_Form,ExitLoss_Form,Nozzle_Form
                'date=05/28/16 ticket=766 desc=Change Max Allowable data points for resistance curve.
            Case mChangeMaxDataPoints.Name
                ' Lets the user change the maximum number of data points the multiplier grid
                ' accepts.
                ChangeMaxAllowedDataPoints(GRD_LossMultiplier, Me)

        End Select

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Empty for now; this is where menu items would be enabled or disabled before the menu
    ''' appears.
    ''' </summary>
    Private Sub mEditGrid_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mEditGrid.Opening
        'used when we want to enable/disable grid menu items
    End Sub

#End Region

#Region "DV: Global Data Plot Picture Events"
    ''' <summary>
    ''' A double-click acts like the update button, but only while that button is enabled, so
    ''' refreshing the graph follows the same gating.
    ''' </summary>
    Private Sub GRA_Curve_DoubleClick(sender As Object, e As EventArgs) Handles GRA_Curve.DoubleClick
        If BTN_UpdateGraph.Enabled Then
            BTN_UpdateGraph_Click(BTN_UpdateGraph, New EventArgs())
        End If
    End Sub

#End Region

#Region "DJ: Downstream/Upstream Pipe Link Right Click Events"

    ''' <summary>
    ''' A right-click shows pop-up data for the pipe whose number appears in
    ''' LBL_ConnectedPipe_Downstream. CInt throws if that text is not numeric. Here the exception is
    ''' caught without a message, unlike the other three label handlers.
    ''' </summary>
    Private Sub LBL_DownstreamPipe_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_DownstreamPipe.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Right Then
            Try
                globalToolTipShow(objtypesEnum.objtypePipe, CInt(LBL_ConnectedPipe_Downstream.Text), LBL_ConnectedPipe_Downstream, GlobalDeclarations.PopUpConstants.popupSelectData, False)
            Catch ex As Exception

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Releasing the right button hides the pop-up, so it stays visible only while the button is
    ''' held down.
    ''' </summary>
    Private Sub LBL_DownstreamPipe_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_DownstreamPipe.MouseUp

        If e.Button = Windows.Forms.MouseButtons.Right Then
            globalToolTip.Hide()
        End If

    End Sub

    ''' <summary>
    ''' Upstream version of the caption handler; a failed lookup is reported through ShowMessage.
    ''' </summary>
    Private Sub LBL_UpstreamPipe_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_UpstreamPipe.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Right Then
            Try
                globalToolTipShow(objtypesEnum.objtypePipe, CInt(LBL_ConnectedPipe_Upstream.Text), LBL_ConnectedPipe_Upstream, GlobalDeclarations.PopUpConstants.popupSelectData, False)
            Catch ex As Exception
                ShowMessage(ex, Me, "")
            End Try

        End If

    End Sub

    Private Sub LBL_UpstreamPipe_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_UpstreamPipe.MouseUp

        If e.Button = Windows.Forms.MouseButtons.Right Then
            globalToolTip.Hide()
        End If

    End Sub

    ''' <summary>
    ''' The number labels respond to right-clicks in the same way as their caption labels.
    ''' </summary>
    Private Sub LBL_ConnectedPipe_Downstream_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_ConnectedPipe_Downstream.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Right Then
            Try
                globalToolTipShow(objtypesEnum.objtypePipe, CInt(LBL_ConnectedPipe_Downstream.Text), LBL_ConnectedPipe_Downstream, GlobalDeclarations.PopUpConstants.popupSelectData, False)
            Catch ex As Exception
                ShowMessage(ex, Me, "")
            End Try

        End If

    End Sub

    Private Sub LBL_ConnectedPipe_Downstream_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_ConnectedPipe_Downstream.MouseUp

        If e.Button = Windows.Forms.MouseButtons.Right Then
            globalToolTip.Hide()
        End If

    End Sub

    ''' <summary>
    ''' Upstream number label; it shows the same pop-up and reports errors in the same way.
    ''' </summary>
    Private Sub LBL_ConnectedPipe_Upstream_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_ConnectedPipe_Upstream.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Right Then
            Try
                globalToolTipShow(objtypesEnum.objtypePipe, CInt(LBL_ConnectedPipe_Upstream.Text), LBL_ConnectedPipe_Upstream, GlobalDeclarations.PopUpConstants.popupSelectData, False)
            Catch ex As Exception
                ShowMessage(ex, Me, "")
            End Try

        End If

    End Sub

    Private Sub LBL_ConnectedPipe_Upstream_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_ConnectedPipe_Upstream.MouseUp

        If e.Button = Windows.Forms.MouseButtons.Right Then
            globalToolTip.Hide()
        End If

    End Sub
#End Region

#Region "GridEventsNeededForGridSearchIndexSelectionMethod"
    ''' <summary>
    ''' Stores the combo index when a drop-down in the constants grid closes, so the grid
    ''' search-index selection can read it later.
    ''' </summary>
    Private Sub GRD_Constants_ComboCloseUp(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Constants.ComboCloseUp
        NewGridComboIndex = GRD_Constants.ComboIndex
    End Sub
#End Region


    ''' <summary>
    ''' Enter closes the form through the OK button only when the general preference is turned on.
    ''' </summary>
    Private Sub VenturiForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If GeneralPref.EnterToCloseForm Then
            Me.AcceptButton = BTN_OK
        Else
            Me.AcceptButton = Nothing
        End If

        CommonControls.SetFonts(Me)

        ' SuppressClearOutput is set, and two build strings are taken before any edit: the full
        ' one and the output-dependent one (second argument True).
        SuppressClearOutput = True
        FullBuildStringUponFormEntry = FormJctObj.BuildData(False, False)
        OutputDependentBuildStringUponEntry = FormJctObj.BuildData(False, True)
    End Sub

#Region "Design Alerts"
    ''' <summary>
    ''' ItemCheck fires before the check state changes, so e.NewValue gives the new setting. Any
    ''' nonzero CheckState, checked or indeterminate, counts as checked.
    ''' </summary>
    Private Sub LST_DesignAlerts_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles LST_DesignAlerts.ItemCheck
        If e.Index < 0 Then Exit Sub

        Dim SetID, DA_Index As Integer
        Dim Check As Boolean
        ' The item's Value is a set ID, which is mapped to a design-alert index. Only a positive
        ' index updates the current junction, so an unknown set ID leaves the junction unchanged.
        SetID = CType(LST_DesignAlerts.Items(e.Index), AFTListItem).Value
        Check = e.NewValue <> 0
        DA_Index = DesignAlertMgr.GetDAIndexFromSetID(SetID)

        If DA_Index > 0 Then JctObj(CurrentJctIndex).UpdateDesignAlertUsage(DA_Index, Check)

        CheckDesignAlertsOnTab()
    End Sub

    Private Sub LST_DesignAlerts_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LST_DesignAlerts.SelectedIndexChanged
        CheckDesignAlertsOnTab()
    End Sub

    ''' <summary>
    ''' The All, None and Invert buttons pass -1, 0 and 1 to ListSelect, then refresh the tab
    ''' indicator.
    ''' </summary>
    Private Sub BTN_DAAll_Click(sender As Object, e As EventArgs) Handles BTN_DAAll.Click
        ListSelect(-1, LST_DesignAlerts, True)
        CheckDesignAlertsOnTab()
    End Sub

    Private Sub BTN_DANone_Click(sender As Object, e As EventArgs) Handles BTN_DANone.Click
        ListSelect(0, LST_DesignAlerts, True)
        CheckDesignAlertsOnTab()
    End Sub

    Private Sub BTN_DAInvert_Click(sender As Object, e As EventArgs) Handles BTN_DAInvert.Click
        ListSelect(1, LST_DesignAlerts, True)
        CheckDesignAlertsOnTab()
    End Sub

    ''' <summary>
    ''' Opens the manager modally with its object list hidden, then rebuilds the checked list and
    ''' checks each alert assigned to the current junction again. A CurrentJctIndex of 0 or less
    ''' leaves the list unchecked. The dialog is disposed only after the list has been refreshed.
    ''' </summary>
    Private Sub BTN_DAManager_Click(sender As Object, e As EventArgs) Handles BTN_DAManager.Click
        Dim Idx, i As Integer
        Dim MgrForm As New DesignAlertMgr_Form
        MgrForm.HideObjectList = True
        MgrForm.ShowDialog(Me)

        DesignAlertMgr.FillDesignAlertCheckedList(LST_DesignAlerts, 1)

        If CurrentJctIndex > 0 Then
            ' Alerts are read through the junction's default indexed property, from 1 to
            ' NumDesignAlerts.
            For i = 1 To JctObj(CurrentJctIndex).NumDesignAlerts
                Idx = Find_ListBox_ItemData_ListIndex(LST_DesignAlerts, JctObj(CurrentJctIndex)(i))

                ' An alert that is not in the list gives -1 and is skipped. SetItemChecked raises
                ' ItemCheck, so each re-check goes back through the handler above and marks that
                ' alert as used.
                If Idx >= 0 Then
                    LST_DesignAlerts.SetItemChecked(Idx, True)
                End If
            Next
        End If

        CheckDesignAlertsOnTab()
        MgrForm.Dispose()
    End Sub
#End Region

#Region "Mouse Wheel Adjust"
    ''' <summary>
    ''' Moves TopRow by five rows per wheel event in the direction of the delta, ignoring its size.
    ''' For example, TopRow 10 with a downward wheel becomes 15. Moving up needs TopRow to be at
    ''' least 1, and moving down needs BottomRow to be below the grid's Rows.
    ''' </summary>
    Private Sub GRD_Constants_MouseWheel(sender As Object, e As MouseEventArgs) Handles GRD_Constants.MouseWheel
        With GRD_Constants
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 5
            End If
        End With
    End Sub
    ''' <summary>
    ''' Same scrolling scheme as the constants grid, with steps of three rows.
    ''' </summary>
    Private Sub GRD_LossMultiplier_MouseWheel(sender As Object, e As MouseEventArgs) Handles GRD_LossMultiplier.MouseWheel
        With GRD_LossMultiplier
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 3
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 3
            End If
        End With
    End Sub
#End Region
    ''' <summary>
    ''' Opens the help topic for layer settings through the shared help-link table.
    ''' </summary>
    Private Sub LBL_LayersInfoHelp_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LBL_LayersInfoHelp.LinkClicked
        HelpSource.HelpLinks(HelpSource.HelpEnum.Layers_SettingsMoved).OpenHelpFile()
    End Sub
#End Region
End Class
