' Handles the events of the general component junction window for cost inclusion, initial pressure
' units, the loss model choice, connected pipe pop-ups, design alerts and grid scrolling. Each
' handler reacts to one control and pushes the change either into the junction objects
' (FormJctObj, or JctObj(CurrentJctIndex) for design alerts) or into shared helpers such as
' CheckOptimizationOnTab, LossControlArrangement and CheckDesignAlertsOnTab, which refresh the tab
' state. While LoadFlag is set, the loss option handlers still rearrange controls, but they leave
' the junction's custom list check and curve fit type alone. The load handler records two build
' strings of the junction's data at entry.
Option Explicit On

#Region "Imports"
Imports System.Math
Imports System.ComponentModel
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Native
Imports CustomListFunctions
Imports TankCalcsWrapper
Imports ResistanceCurvesWrapper
Imports CurveFitResistanceDataWrapper
#End Region

#Region "GeneralComponentForm"
Partial Friend Class GeneralComponent_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm, iSpecWinOptimization, iSpecWinCurveData

#Region "Variables"

    'Variables to keep track of what item and which multiplier was selected last for highlighting purposes

    'used to check whether any output that could be affected by a change has been modified.

    Public WithEvents LST_DesignAlerts As RENVEVIACheckedListBox

#End Region

#Region "Interface Sub Routines"

#Region "Optimization"
    Private Sub OPT_IncludeCost_CostReportOnly_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_IncludeCost_CostReportOnly.CheckedChanged
        ' The cost database controls follow only the cost data type, so they are enabled for
        ' monetary costs whichever include option is checked.
        If CostSettings.CostDataType = optobjCategoryEnum.optobjCatMonetary Then
            LBL_CostDBDesc.Enabled = True
            LST_CostsInfo.Enabled = True
            BTN_SetJctCost.Enabled = True
        Else
            LBL_CostDBDesc.Enabled = False
            LST_CostsInfo.Enabled = False
            BTN_SetJctCost.Enabled = False
        End If
        ' This handler fires when the option is checked and when it is unchecked, so it reads
        ' whichever include option is now checked. Cost report only passes 0 and 1 to
        ' CheckOptimizationOnTab, along with the number of selected constraints; if no option is
        ' checked, nothing is called.
        If OPT_IncludeCost_DoNotInclude.Checked = True Then
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked = True Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked = True Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If
    End Sub

    Private Sub OPT_IncludeCost_DoNotInclude_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_IncludeCost_DoNotInclude.CheckedChanged

        ' Choosing not to include cost disables the cost database controls unconditionally, before
        ' the same three-way re-evaluation as the report-only handler.
        LBL_CostDBDesc.Enabled = False
        LST_CostsInfo.Enabled = False
        BTN_SetJctCost.Enabled = False
        If OPT_IncludeCost_DoNotInclude.Checked = True Then
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked = True Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked = True Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If
    End Sub


    Private Sub OPT_InitialPressure_Head_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_InitialPressure_Head.CheckedChanged
        If OPT_InitialPressure_Head.Checked = True Then
            ' IsLoadingUnits is held True only while the combo is refilled with head units (mode
            ' 0), and validation runs after the flag is cleared.
            IsLoadingUnits = True
            LoadInitialPressureUnits(0, CMB_InitialPressureUnits, False)
            IsLoadingUnits = False
            ValidateControlInputs()
        End If
    End Sub

    Private Sub OPT_InitialPressure_Pressure_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_InitialPressure_Pressure.CheckedChanged
        If OPT_InitialPressure_Pressure.Checked = True Then
            IsLoadingUnits = True
            ' This mirrors the head handler, but mode 1 fills the combo with pressure units.
            LoadInitialPressureUnits(1, CMB_InitialPressureUnits, False)
            IsLoadingUnits = False
            ValidateControlInputs()
        End If
    End Sub
#End Region

#Region "Loss Tab"

    Private Sub OPT_Loss_KConstant_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_Loss_KConstant.CheckedChanged
        ' In EXE_Mode, runtime errors in this handler are skipped line by line instead of raised.
        If EXE_Mode Then On Error Resume Next
        If OPT_Loss_KConstant.Checked = True Then
            ' While the form is loading, the junction keeps its stored custom list value and curve
            ' fit type; only the display is rearranged.
            If Not LoadFlag Then
                ChkCustomVal(CMB_CustomList)
            End If

            If Not LoadFlag Then
                FormJctObj.SpecificJunctionType.CurveFitType = curvefittypeEnums.curvefittypePolynomial
            End If

            LossControlArrangement(Me, 0)
            LBL_Loss.Text = "&K:"

            ' With automated sizing, the curve tab stays visible but is pinned to its first page,
            ' with the graph and parameters pages hidden. Otherwise the whole curve tab is hidden,
            ' because a constant K needs no curve.
            If IsAutomatedSizingUsedAny() Then
                TAB_Curve.SelectedIndex = 0
                TAB_Curve_Graph.TabVisible = False
                TAB_Curve_Graph.Visible = False
                TAB_ParametersAndConstants.Visible = False
                TAB_ParametersAndConstants.TabVisible = False
            Else
                TAB_Curve.Visible = False
            End If

            ' The multiplier grid headers are labelled for K here, while the curve-based options
            ' pass an empty label.
            SpecWindowLoadMultiplierHeaders(Me, True, "K", True, False, False, 0)

            With TXT_Loss
                If .Enabled And .Visible Then .Focus()
            End With

            ' Highlighting is refreshed only when it is already on, so the rearranged controls
            ' pick it up.
            If HighlightOn = True Then ToggleHighlightTwice()
        End If
    End Sub

    Private Sub OPT_Loss_KVariable_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Unlike the other two loss handlers, this body does not test a Checked state, so every
        ' call switches the junction to variable K outside of loading.
        If EXE_Mode Then On Error Resume Next

        If Not LoadFlag Then
            ChkCustomVal(CMB_CustomList)
        End If

        If Not LoadFlag Then
            FormJctObj.SpecificJunctionType.CurveFitType = curvefittypeEnums.curvefittypeVariableK
        End If
        TAB_Curve.Visible = True
        TAB_Curve_Graph.TabVisible = True
        TAB_ParametersAndConstants.TabVisible = True

        ' Page 0 is shown when automated sizing is used; otherwise the user lands on page 2.
        If IsAutomatedSizingUsedAny() Then
            TAB_Curve.SelectedIndex = 0
        Else
            TAB_Curve.SelectedIndex = 2
        End If

        LossControlArrangement(Me, 1)
        DisplaySpecWinCurveData(Me, FormJctObj, 0)
        SpecWindowLoadMultiplierHeaders(Me, False, "", True, False, False, 0)
        With BTN_Constants
            ' The constants button is flashed only for a user action, never while the form is
            ' loading.
            If .Visible And .Enabled And Not LoadFlag Then
                .Focus()
                ButtonFlash(True)
            End If
        End With
        SizeGridGeneric(GRD_Constants, 10, 0, False, False)

        If HighlightOn = True Then ToggleHighlightTwice()
    End Sub

    Private Sub OPT_Loss_ResistanceCurve_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_Loss_ResistanceCurve.CheckedChanged
        If EXE_Mode Then On Error Resume Next

        If OPT_Loss_ResistanceCurve.Checked = True Then
            If Not LoadFlag Then
                ChkCustomVal(CMB_CustomList)
            End If

            If Not LoadFlag Then
                With FormJctObj.SpecificJunctionType
                    ' The junction's existing curve fit type is kept when it lies within the
                    ' inclusive range from polynomial to XY interpolation. Any type outside that
                    ' range falls back to polynomial.
                    If .CurveFitType < curvefittypeEnums.curvefittypePolynomial Or .CurveFitType > curvefittypeEnums.curvefittypeXYInterpolation Then .CurveFitType = curvefittypeEnums.curvefittypePolynomial
                End With
            End If

            TAB_Curve.Visible = True
            TAB_Curve_Graph.TabVisible = True
            TAB_ParametersAndConstants.TabVisible = True

            ' Page selection follows the same rule as the variable K handler: page 0 under
            ' automated sizing, page 2 otherwise.
            If IsAutomatedSizingUsedAny() Then
                TAB_Curve.SelectedIndex = 0
            Else
                TAB_Curve.SelectedIndex = 2
            End If

            LossControlArrangement(Me, 1)
            DisplaySpecWinCurveData(Me, FormJctObj, 0)
            SpecWindowLoadMultiplierHeaders(Me, False, "", True, False, False, 0)

            With BTN_Constants
                If .Visible And .Enabled And Not LoadFlag Then
                    .Focus()
                    ButtonFlash(True)
                End If
            End With

            ' The constants grid is resized after the curve data is displayed, so it is sized to
            ' the loaded rows.
            SizeGridGeneric(GRD_Constants, 10, 0, False, False)

            If HighlightOn = True Then ToggleHighlightTwice()
        End If
    End Sub

    Private Sub mEditGrid_Opening(sender As Object, e As CancelEventArgs) Handles mEditGrid.Opening

    End Sub
    Private Sub GRA_Curve_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles GRA_Curve.DoubleClick
        ' Double-clicking the graph acts as pressing the update button, but only while that button
        ' is enabled.
        If BTN_UpdateGraph.Enabled Then BTN_UpdateGraph_Click(BTN_UpdateGraph, New EventArgs())
    End Sub
    Private Sub GRD_Constants_ComboCloseUp(ByVal sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Constants.ComboCloseUp
        ' The combo index is stored at close-up, before any later grid events can change it.
        NewGridComboIndex = GRD_Constants.ComboIndex
    End Sub

    Private Sub LBL_DownstreamPipe_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles LBL_DownstreamPipe.MouseDown
        ' The pipe number comes from the connected pipe label's text. If CInt cannot convert it,
        ' for example when the text is empty, the exception is swallowed and no pop-up appears.
        If e.Button = MouseButtons.Right Then
            Try
                globalToolTipShow(objtypesEnum.objtypePipe, CInt(LBL_ConnectedPipe_Downstream.Text), LBL_ConnectedPipe_Downstream, PopUpConstants.popupSelectData, False)
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub LBL_DownstreamPipe_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles LBL_DownstreamPipe.MouseUp
        If e.Button = MouseButtons.Right Then
            ' The pop-up is shown only while the right button is held down.
            globalToolTip.Hide()
        End If
    End Sub

    Private Sub LBL_UpstreamPipe_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles LBL_UpstreamPipe.MouseDown
        If e.Button = MouseButtons.Right Then
            Try
                ' The caption label reuses the upstream number label both as the pipe number
                ' source and as the pop-up anchor.
                globalToolTipShow(objtypesEnum.objtypePipe, CInt(LBL_ConnectedPipe_Upstream.Text), LBL_ConnectedPipe_Upstream, PopUpConstants.popupSelectData, False)
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub LBL_UpstreamPipe_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles LBL_UpstreamPipe.MouseUp
        ' The pop-up closes on release, pairing with the mouse down handler.
        If e.Button = MouseButtons.Right Then
            globalToolTip.Hide()
        End If
    End Sub

    Private Sub LBL_ConnectedPipe_Downstream_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles LBL_ConnectedPipe_Downstream.MouseDown
        If e.Button = MouseButtons.Right Then
            Try
                globalToolTipShow(objtypesEnum.objtypePipe, CInt(LBL_ConnectedPipe_Downstream.Text), LBL_ConnectedPipe_Downstream, PopUpConstants.popupSelectData, False)
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub LBL_ConnectedPipe_Downstream_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles LBL_ConnectedPipe_Downstream.MouseUp
        If e.Button = MouseButtons.Right Then
            globalToolTip.Hide()
        End If
    End Sub

    Private Sub LBL_ConnectedPipe_Upstream_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles LBL_ConnectedPipe_Upstream.MouseDown
        If e.Button = MouseButtons.Right Then
            Try
                globalToolTipShow(objtypesEnum.objtypePipe, CInt(LBL_ConnectedPipe_Upstream.Text), LBL_ConnectedPipe_Upstream, PopUpConstants.popupSelectData, False)
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub LBL_ConnectedPipe_Upstream_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles LBL_ConnectedPipe_Upstream.MouseUp
        If e.Button = MouseButtons.Right Then
            globalToolTip.Hide()
        End If
    End Sub


#End Region

#Region "Form Specific Events"
    Private Sub GeneralComponentForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load      'the form_load event
        '---set buttons-----------
        If GeneralPref.EnterToCloseForm Then
            ' Enter presses OK only when the general preference allows it; otherwise Enter has no
            ' default button.
            Me.AcceptButton = BTN_OK
        Else
            Me.AcceptButton = Nothing
        End If
        SetFonts(Me)
        ' SuppressClearOutput is set True for the rest of the session from load onward.
        SuppressClearOutput = True

        ' BuildData is called twice, differing only in its second flag, which gives a full
        ' snapshot and an output-dependent snapshot of the junction as it was on entry.
        FullBuildStringUponFormEntry = FormJctObj.BuildData(False, False)
        OutputDependentBuildStringUponEntry = FormJctObj.BuildData(False, True)
    End Sub
    Private Sub GRD_LossMultiplier_BeforeMouseDown(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.BeforeMouseDownEventArgs) Handles GRD_LossMultiplier.BeforeMouseDown
        ' A right click opens the edit menu at the click point and cancels the event, so the grid
        ' does not also act on the click. Other buttons pass through untouched.
        If e.Button = MouseButtons.Right Then
            'display context menu
            mEditGrid.Show(CType(sender, Control), e.X, e.Y)
            e.Cancel = True

        Else

            Exit Sub
        End If
    End Sub

    Private Sub GRD_LossMultiplier_SetupEditor(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_LossMultiplier.SetupEditor
        ' The cell editor gets the same menu, so right-clicking while editing a cell shows it too.
        GRD_LossMultiplier.Editor.ContextMenuStrip = mEditGrid
    End Sub

#End Region

#Region "Design Alert"
    Private Sub LST_DesignAlerts_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles LST_DesignAlerts.ItemCheck
        Dim ID As Integer
        Dim value As Boolean
        Dim da_index As Integer

        ' A negative index carries no list item, so there is nothing to map.
        If e.Index < 0 Then Exit Sub

        ID = CType(LST_DesignAlerts.Items(e.Index), AFTListItem).Value
        ' e.NewValue is the state the item is about to take, because ItemCheck fires before the
        ' checked state changes.
        value = CBool(e.NewValue)
        ' The list item holds a set ID, which is mapped to a design alert index. Only a positive
        ' index updates the current junction; 0 or less skips the update but still refreshes the
        ' tab.
        da_index = DesignAlertMgr.GetDAIndexFromSetID(ID)

        If da_index > 0 Then
            CType(JctObj(CurrentJctIndex), JunctionCommon).UpdateDesignAlertUsage(da_index, value)
        End If

        CheckDesignAlertsOnTab()
    End Sub

    Private Sub LST_DesignAlerts_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles LST_DesignAlerts.SelectedIndexChanged
        CheckDesignAlertsOnTab()
    End Sub

    Private Sub BTN_DAAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_DAAll.Click
        ' ListSelect gets -1 for the all button, 0 for none and 1 for invert, and the tab is
        ' refreshed after each.
        ListSelect(-1, LST_DesignAlerts, True)
        CheckDesignAlertsOnTab()
    End Sub

    Private Sub BTN_DANone_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_DANone.Click
        ListSelect(0, LST_DesignAlerts, True)
        CheckDesignAlertsOnTab()
    End Sub

    Private Sub BTN_DAInvert_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_DAInvert.Click
        ListSelect(1, LST_DesignAlerts, True)
        CheckDesignAlertsOnTab()
    End Sub

    Private Sub BTN_DAManager_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_DAManager.Click
        Dim index As Integer
        Dim i As Integer, n As Integer
        Dim frm As New DesignAlertMgr_Form
        frm.HideObjectList = True
        ' The manager is modal, so the list is refilled only after the user closes it.
        frm.ShowDialog(Me)

        DesignAlertMgr.FillDesignAlertCheckedList(LST_DesignAlerts, 1, False)

        ' The junction's own alerts are re-checked on the refilled list only when CurrentJctIndex
        ' is positive. Alerts no longer in the list give an index below 0 and are skipped.
        If CurrentJctIndex > 0 Then
            n = CType(JctObj(CurrentJctIndex), JunctionCommon).NumDesignAlerts
            For i = 1 To n
                index = Find_ListBox_ItemData_ListIndex(LST_DesignAlerts, CType(JctObj(CurrentJctIndex), JunctionCommon)(i))
                If index >= 0 Then
                    LST_DesignAlerts.SetItemChecked(index, True)
                End If
            Next
        End If
        CheckDesignAlertsOnTab()
        ' The dialog is disposed only after its results have been applied to the list.
        frm.Dispose()
    End Sub
#End Region

#Region "Constants Grid Events"

    Private Sub GRD_Constants_MouseWheel(sender As Object, e As MouseEventArgs) Handles GRD_Constants.MouseWheel
        With GRD_Constants
            ' The wheel scrolls five rows per notch. Scrolling up happens only when the top row is
            ' at least 1, and scrolling down only while the bottom row is below the row count.
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 5

            ElseIf e.Delta < 0 And .BottomRow < .Rows Then

                .TopRow += 5
            End If
        End With
    End Sub

#End Region

#Region "Loss Multiplier Grid Events"

    Private Sub GRD_LossMultiplier_MouseWheel(sender As Object, e As MouseEventArgs) Handles GRD_LossMultiplier.MouseWheel
        With GRD_LossMultiplier
            ' This uses the same five-row wheel stepping and bounds as the constants grid.
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 5
            End If
        End With
    End Sub
#End Region

#Region "Curve Data Events"


    Private Sub LBL_LayersInfoHelp_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LBL_LayersInfoHelp.LinkClicked
        ' Opens the help topic for the layer settings.
        HelpLinks(HelpSource.HelpEnum.Layers_SettingsMoved).OpenHelpFile()
    End Sub
#End Region


#End Region

End Class
#End Region
