' Event handlers for the heat exchanger window's loss model, cost, units, design alert, grid and
' tab-marker controls. The loss model option handlers switch control visibility, call
' LossControlArrangement and, outside loading, set the curve fit type on FormJctObj. Unit combo
' handlers use each combo's Tag as the previously applied unit, so typed values can be rescaled
' when the unit changes. Design alert handlers keep LST_DesignAlerts and JctObj(CurrentJctIndex)
' in step. LoadFlag, FormJctObj, CurrentJctIndex, NewGridComboIndex and IsLoadingUnits are state
' shared with the rest of the form.
Imports DevExpress.Utils
Imports EGIS.ShapeFileLib
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Wizard
Imports CodeBase.CommonNumbers
Imports CodeBase.ComponentData
Imports CodeBase.CommonControls
Imports CodeBase.CommonStrings
Imports System.Runtime.InteropServices
Imports CodeBase.Junction_Mod
Imports CodeBase.PumpData_Mod
Imports CodeBase.PipeZeta_Mod
Imports CodeBase.Optimization_Mod

Partial Friend Class HeatExchanger_Form
    Inherits System.Windows.Forms.Form
    Implements iSpecWinOptimization

    ''' <summary>
    ''' Runs on every change of this radio button, checked or unchecked. Cost list controls are
    ''' enabled only for monetary cost data, whichever cost option is now selected.
    ''' </summary>
    Private Sub OPT_IncludeCost_CostReportOnly_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_IncludeCost_CostReportOnly.CheckedChanged
        If CostSettings.CostDataType = optobjCategoryEnum.optobjCatMonetary Then
            LBL_CostDBDesc.Enabled = True
            LST_CostsInfo.Enabled = True
            BTN_SetJctCost.Enabled = True
        Else
            LBL_CostDBDesc.Enabled = False
            LST_CostsInfo.Enabled = False
            BTN_SetJctCost.Enabled = False
        End If

        ' The option checked now picks the arguments for the sizing tab marker: DoNotInclude
        ' passes -1,0, CostReportOnly 0,1 and All 1,2. The same branch appears in the DoNotInclude
        ' handler, so either event leaves the same marker state.
        If OPT_IncludeCost_DoNotInclude.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, 0)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, 0)
        ElseIf OPT_IncludeCost_All.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, 0)
        End If
    End Sub

    ''' <summary>
    ''' Always disables the cost list controls, even when this event fires because the option was
    ''' just unchecked. In that case the other option's handler sets their final state.
    ''' </summary>
    Private Sub OPT_IncludeCost_DoNotInclude_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_IncludeCost_DoNotInclude.CheckedChanged
        LBL_CostDBDesc.Enabled = False
        LST_CostsInfo.Enabled = False
        BTN_SetJctCost.Enabled = False

        If OPT_IncludeCost_DoNotInclude.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, 0)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, 0)
        ElseIf OPT_IncludeCost_All.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, 0)
        End If
    End Sub

    ''' <summary>
    ''' Acts only on the option becoming checked; the event fired for the option being unchecked is
    ''' ignored.
    ''' </summary>
    Private Sub OPT_Loss_KConstant_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_Loss_KConstant.CheckedChanged
        ' Errors are skipped silently only when EXE_Mode is set; otherwise they are raised.
        If EXE_Mode Then
            On Error Resume Next
        End If

        If OPT_Loss_KConstant.Checked Then
            ' While LoadFlag is set the form is filling itself from stored data, so the custom
            ' value check and the fit type reset are skipped. That leaves the stored junction data
            ' unchanged.
            If Not LoadFlag Then
                ChkCustomVal(CMB_CustomList)
            End If

            FRM_TubeMaterial.Visible = False
            FRM_Friction.Visible = False

            TXT_BaseArea.Visible = True
            FRM_BaseAreaType.Visible = True

            If Not LoadFlag Then
                FormJctObj.SpecificJunctionType.CurveFitType = curvefittypeEnums.curvefittypePolynomial
            End If

            ' Mode 0 arranges the loss controls for a single constant K; the curve modes pass 1
            ' and tube configuration passes -1.
            Call LossControlArrangement(Me, 0)

            LBL_Loss.Text = "&K:"

            ' A constant K has no curve, so the graph and parameter pages stay hidden either way.
            ' TAB_Curve itself is shown only when automated sizing is used, leaving page 0 as the
            ' only page open.
            If IsAutomatedSizingUsedAny() Then
                TAB_Curve.Visible = True
                TAB_Curve.SelectedIndex = 0

                TAB_Curve_Graph.TabVisible = False
                TAB_Curve_ParametersAndConstants.TabVisible = False
            Else
                TAB_Curve.Visible = False

                TAB_Curve_Graph.TabVisible = False
                TAB_Curve_ParametersAndConstants.TabVisible = False
            End If

            Call SpecWindowLoadMultiplierHeaders(Me, True, "K", False, False, False, 0)

            With TXT_Loss
                If .Enabled And .Visible Then .Focus()
            End With

            ' Runs only while HighlightOn is set and after all visibility changes, so the toggles
            ' act on the final layout.
            If HighlightOn = True Then
                Call ToggleHighlightTwice()
            End If
        End If
    End Sub

    ''' <summary>
    ''' No Handles clause is attached, so this runs only where it is called directly, and it does
    ''' not test a Checked state.
    ''' </summary>
    Private Sub OPT_Loss_KVariable_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        If EXE_Mode Then
            On Error Resume Next
        End If

        If Not LoadFlag Then ChkCustomVal(CMB_CustomList)

        FRM_TubeMaterial.Visible = False
        FRM_Friction.Visible = False

        TXT_BaseArea.Visible = True
        FRM_BaseAreaType.Visible = True

        ' Variable K is stored as its own fit type, so the constants grid and graph take their
        ' shape from it.
        If Not LoadFlag Then FormJctObj.SpecificJunctionType.CurveFitType = curvefittypeEnums.curvefittypeVariableK
        TAB_Curve.Visible = True

        TAB_Curve_Graph.TabVisible = True
        TAB_Curve_ParametersAndConstants.TabVisible = True

        ' Page 0 is chosen when automated sizing is used and page 2 otherwise. The SelectedTab
        ' assignment further down then switches to the parameters page.
        If IsAutomatedSizingUsedAny() Then
            TAB_Curve.SelectedIndex = 0
        Else
            TAB_Curve.SelectedIndex = 2
        End If

        Call LossControlArrangement(Me, 1)

        Call DisplaySpecWinCurveData(Me, FormJctObj, 0)

        Call SpecWindowLoadMultiplierHeaders(Me, False, "", False, False, False, 0)

        With BTN_Constants
            ' Focus and the flashing hint are given only for user changes, not while the form
            ' loads.
            If .Visible And .Enabled And LoadFlag = False Then
                .Focus()
                Call ButtonFlash(True)
            End If
        End With

        ' Both grids are resized after DisplaySpecWinCurveData has filled them, so the sizing fits
        ' the loaded rows.
        Call SizeGridGeneric(GRD_LossMultiplier, 10, 0, False, False)
        Call SizeGridGeneric(GRD_Constants, 10, 0, False, False)

        TAB_Curve.SelectedTab = TAB_Curve_ParametersAndConstants

        If HighlightOn = True Then
            Call ToggleHighlightTwice()
        End If
    End Sub

    Private Sub OPT_Loss_ResistanceCurve_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_Loss_ResistanceCurve.CheckedChanged
        If EXE_Mode Then
            On Error Resume Next
        End If

        If OPT_Loss_ResistanceCurve.Checked Then
            If Not LoadFlag Then
                ChkCustomVal(CMB_CustomList)
            End If

            FRM_TubeMaterial.Visible = False
            FRM_Friction.Visible = False

            TXT_BaseArea.Visible = True
            FRM_BaseAreaType.Visible = True

            If Not LoadFlag Then
                ' Fit types from polynomial through XY interpolation are kept. Any value outside
                ' that range, such as variable K, is reset to polynomial so the resistance curve
                ' always has a valid fit.
                If FormJctObj.SpecificJunctionType.CurveFitType < curvefittypeEnums.curvefittypePolynomial Or FormJctObj.SpecificJunctionType.CurveFitType > curvefittypeEnums.curvefittypeXYInterpolation Then
                    FormJctObj.SpecificJunctionType.CurveFitType = curvefittypeEnums.curvefittypePolynomial
                End If
            End If

            TAB_Curve.Visible = True

            TAB_Curve_Graph.TabVisible = True
            TAB_Curve_ParametersAndConstants.TabVisible = True

            If IsAutomatedSizingUsedAny() Then
                TAB_Curve.SelectedIndex = 0
            Else
                TAB_Curve.SelectedIndex = 2
            End If

            Call LossControlArrangement(Me, 1)

            Call DisplaySpecWinCurveData(Me, FormJctObj, 0)

            Call SpecWindowLoadMultiplierHeaders(Me, False, "", False, False, False, 0)

            With BTN_Constants
                If .Visible And .Enabled And LoadFlag = False Then
                    .Focus()
                    Call ButtonFlash(True)
                End If
            End With

            Call SizeGridGeneric(GRD_LossMultiplier, 10, 0, False, False)
            Call SizeGridGeneric(GRD_Constants, 10, 0, False, False)

            TAB_Curve.SelectedTab = TAB_Curve_ParametersAndConstants

            If HighlightOn = True Then
                Call ToggleHighlightTwice()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Tube configuration uses tube material and friction inputs in place of a base area and curve.
    ''' </summary>
    Private Sub OPT_Loss_TubeConfiguration_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_Loss_TubeConfiguration.CheckedChanged
        If EXE_Mode Then
            On Error Resume Next
        End If

        If OPT_Loss_TubeConfiguration.Checked Then
            If Not LoadFlag Then ChkCustomVal(CMB_CustomList)

            FRM_TubeMaterial.Visible = False
            FRM_Friction.Visible = False

            ' These are shown here only to be hidden again below, after LossControlArrangement has
            ' run with mode -1.
            TXT_BaseArea.Visible = True
            FRM_BaseAreaType.Visible = True

            If Not LoadFlag Then FormJctObj.SpecificJunctionType.CurveFitType = curvefittypeEnums.curvefittypePolynomial

            Call LossControlArrangement(Me, -1)

            TAB_Curve.Visible = False

            TXT_BaseArea.Visible = False
            FRM_BaseAreaType.Visible = False

            ' The tube material frame takes the fixed spot at top 14, left 192.
            FRM_TubeMaterial.Top = 14
            FRM_TubeMaterial.Left = 192
            FRM_TubeMaterial.Visible = True

            ' The friction frame sits 5 units below the tube material frame. For example, a frame
            ' height of 60 gives 14 + 60 + 5 = 79.
            FRM_Friction.Top = FRM_TubeMaterial.Top + FRM_TubeMaterial.Height + 5
            FRM_Friction.Left = 192
            FRM_Friction.Visible = True

            ' The base area type is reset to the entry that RENVEVIAListGetIndex returns for 0.
            CMB_BaseAreaType.SelectedIndex = CMB_BaseAreaType.RENVEVIAListGetIndex(0)

            If HighlightOn = True Then
                Call ToggleHighlightTwice()
            End If
        End If
    End Sub

    Private Sub mEditGrid_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mEditGrid.Opening
    End Sub

    ''' <summary>
    ''' A double click on the graph does the same as the update button, but only while that button
    ''' is enabled.
    ''' </summary>
    Private Sub GRA_Curve_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles GRA_Curve.DoubleClick
        If BTN_UpdateGraph.Enabled Then Call BTN_UpdateGraph_Click(BTN_UpdateGraph, New EventArgs())
    End Sub

    ''' <summary>
    ''' Both constant grids write to the one shared NewGridComboIndex, so it holds the index from
    ''' whichever combo closed last.
    ''' </summary>
    Private Sub GRD_HeatRateConstants_ComboCloseUp(sender As Object, e As RowColEventArgs) Handles GRD_HeatRateConstants.ComboCloseUp
        NewGridComboIndex = GRD_HeatRateConstants.ComboIndex
    End Sub
    Private Sub GRD_Constants_ComboCloseUp(sender As Object, e As RowColEventArgs) Handles GRD_Constants.ComboCloseUp
        NewGridComboIndex = GRD_Constants.ComboIndex
    End Sub

    ''' <summary>
    ''' Right button down shows the pipe popup for the number in LBL_ConnectedPipe_Downstream,
    ''' anchored to that label. CInt throws on empty or non-numeric text; the exception is caught
    ''' and no popup appears.
    ''' </summary>
    Private Sub LBL_DownstreamPipe_MouseDown(sender As Object, e As MouseEventArgs) Handles LBL_DownstreamPipe.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Try
                Call globalToolTipShow(objtypesEnum.objtypePipe, CInt(LBL_ConnectedPipe_Downstream.Text), LBL_ConnectedPipe_Downstream, PopUpConstants.popupSelectData, False)
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Releasing the right button hides the popup shown on mouse down, so it stays visible only
    ''' while the button is held.
    ''' </summary>
    Private Sub LBL_DownstreamPipe_MouseUp(sender As Object, e As MouseEventArgs) Handles LBL_DownstreamPipe.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            globalToolTip.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the downstream handler for the upstream pipe number and its label.
    ''' </summary>
    Private Sub LBL_UpstreamPipe_MouseDown(sender As Object, e As MouseEventArgs) Handles LBL_UpstreamPipe.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Try
                Call globalToolTipShow(objtypesEnum.objtypePipe, CInt(LBL_ConnectedPipe_Upstream.Text), LBL_ConnectedPipe_Upstream, PopUpConstants.popupSelectData, False)
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub LBL_UpstreamPipe_MouseUp(sender As Object, e As MouseEventArgs) Handles LBL_UpstreamPipe.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            globalToolTip.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Same popup as LBL_DownstreamPipe, raised from the number label itself.
    ''' </summary>
    Private Sub LBL_ConnectedPipe_Downstream_MouseDown(sender As Object, e As MouseEventArgs) Handles LBL_ConnectedPipe_Downstream.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Try
                Call globalToolTipShow(objtypesEnum.objtypePipe, CInt(LBL_ConnectedPipe_Downstream.Text), LBL_ConnectedPipe_Downstream, PopUpConstants.popupSelectData, False)
            Catch ex As Exception
            End Try
        End If
    End Sub
    Private Sub LBL_ConnectedPipe_Downstream_MouseUp(sender As Object, e As MouseEventArgs) Handles LBL_ConnectedPipe_Downstream.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            globalToolTip.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Same popup as LBL_UpstreamPipe, raised from the number label itself.
    ''' </summary>
    Private Sub LBL_ConnectedPipe_Upstream_MouseDown(sender As Object, e As MouseEventArgs) Handles LBL_ConnectedPipe_Upstream.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Try
                Call globalToolTipShow(objtypesEnum.objtypePipe, CInt(LBL_ConnectedPipe_Upstream.Text), LBL_ConnectedPipe_Upstream, PopUpConstants.popupSelectData, False)
            Catch ex As Exception
            End Try
        End If
    End Sub
    Private Sub LBL_ConnectedPipe_Upstream_MouseUp(sender As Object, e As MouseEventArgs) Handles LBL_ConnectedPipe_Upstream.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            globalToolTip.Hide()
        End If
    End Sub

    ''' <summary>
    ''' IsLoadingUnits is held True only while the unit list reloads with mode 1 (pressure). It is
    ''' cleared before ValidateControlInputs runs, so validation sees the new list with the flag
    ''' off.
    ''' </summary>
    Private Sub OPT_InitialPressure_Pressure_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_InitialPressure_Pressure.CheckedChanged
        If OPT_InitialPressure_Pressure.Checked Then
            IsLoadingUnits = True

            Call LoadInitialPressureUnits(1, CMB_InitialPressureUnits, False)

            IsLoadingUnits = False
            ValidateControlInputs()
        End If
    End Sub

    ''' <summary>
    ''' Same sequence as the pressure option, but the units are loaded with mode 0 for head.
    ''' </summary>
    Private Sub OPT_InitialPressure_Head_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_InitialPressure_Head.CheckedChanged
        If OPT_InitialPressure_Head.Checked Then
            IsLoadingUnits = True

            Call LoadInitialPressureUnits(0, CMB_InitialPressureUnits, False)

            IsLoadingUnits = False
            ValidateControlInputs()
        End If
    End Sub

    ''' <summary>
    ''' When EnterToCloseForm is set, Enter presses OK; otherwise Enter has no form-level action.
    ''' </summary>
    Private Sub HexForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If GeneralPref.EnterToCloseForm = True Then
            Me.AcceptButton = BTN_OK
        Else
            Me.AcceptButton = Nothing
        End If

        Call SetFonts(Me)

        ' Two snapshots of the junction are taken at entry: the full build string and the one
        ' built with the second argument True.
        SuppressClearOutput = True
        FullBuildStringUponFormEntry = FormJctObj.BuildData(False, False)
        OutputDependentBuildStringUponEntry = FormJctObj.BuildData(False, True)
    End Sub

    ''' <summary>
    ''' A right click opens the edit menu at the click point and cancels the grid's own mouse
    ''' handling, so the click does not move the selection.
    ''' </summary>
    Private Sub GRD_LossMultiplier_BeforeMouseDown(sender As Object, e As BeforeMouseDownEventArgs) Handles GRD_LossMultiplier.BeforeMouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            mEditGrid.Show(CType(sender, Control), e.X, e.Y)
            e.Cancel = True
        Else

        End If
    End Sub

    ''' <summary>
    ''' The cell editor gets the same menu, so a right click while editing opens it too.
    ''' </summary>
    Private Sub GRD_LossMultiplier_SetupEditor(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_LossMultiplier.SetupEditor
        GRD_LossMultiplier.Editor.ContextMenuStrip = mEditGrid
    End Sub

    ''' <summary>
    ''' ItemCheck fires before the item's state changes, so the new state is read from e.NewValue.
    ''' CBool maps Unchecked to False and Checked or Indeterminate to True.
    ''' </summary>
    Private Sub LST_DesignAlerts_ItemCheck(ByVal sender As Object, ByVal e As ItemCheckEventArgs) Handles LST_DesignAlerts.ItemCheck
        Dim daIndex As Integer, selected As Boolean
        Dim setID As Integer

        If e.Index < 0 Then Exit Sub

        setID = CType(LST_DesignAlerts.Items(e.Index), AFTListItem).Value

        selected = CBool(e.NewValue)
        ' Only a positive index from the set ID lookup updates the junction; any other value
        ' leaves its alert usage unchanged.
        daIndex = DesignAlertMgr.GetDAIndexFromSetID(setID)
        If daIndex > 0 Then
            Call JctObj(CurrentJctIndex).UpdateDesignAlertUsage(daIndex, selected)
        End If

        ' Called while the list still shows the old check state, because ItemCheck comes before
        ' the change is applied.
        Call CheckDesignAlertsOnTab()
    End Sub

    Private Sub LST_DesignAlerts_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles LST_DesignAlerts.SelectedIndexChanged
        Call CheckDesignAlertsOnTab()
    End Sub

    ''' <summary>
    ''' The All, None and Invert buttons pass -1, 0 and 1 to ListSelect, then refresh the tab
    ''' marker.
    ''' </summary>
    Private Sub BTN_DAAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_DAAll.Click
        Call ListSelect(-1, LST_DesignAlerts, True)
        Call CheckDesignAlertsOnTab()
    End Sub

    Private Sub BTN_DANone_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_DANone.Click
        Call ListSelect(0, LST_DesignAlerts, True)
        Call CheckDesignAlertsOnTab()
    End Sub

    Private Sub BTN_DAInvert_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_DAInvert.Click
        Call ListSelect(1, LST_DesignAlerts, True)
        Call CheckDesignAlertsOnTab()
    End Sub

    ''' <summary>
    ''' Opens the manager modally without its object list. The alerts may have changed there, so the
    ''' list is refilled and then re-checked from the current junction.
    ''' </summary>
    Private Sub BTN_DAManager_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_DAManager.Click
        Dim listIndex As Integer, daIndex As Integer
        Dim Design_Alert_Mgr As New DesignAlertMgr_Form

        Design_Alert_Mgr.HideObjectList = True
        Design_Alert_Mgr.ShowDialog(Me)

        Call DesignAlertMgr.FillDesignAlertCheckedList(LST_DesignAlerts, 22, True)

        ' Junction indexes start at 1, so 0 means no current junction and every refilled item
        ' stays unchecked.
        If CurrentJctIndex > 0 Then
            With JctObj(CurrentJctIndex)
                For daIndex = 1 To .NumDesignAlerts
                    ' Each SetItemChecked raises ItemCheck, which writes the usage back to the
                    ' junction as selected. Set IDs not found in the list (index below 0) are
                    ' skipped.
                    listIndex = Find_ListBox_ItemData_ListIndex(LST_DesignAlerts, .DesignAlertSetID(daIndex))

                    If Not listIndex < 0 Then LST_DesignAlerts.SetItemChecked(listIndex, True)
                Next
            End With
        End If

        Call CheckDesignAlertsOnTab()
        ' A form shown with ShowDialog is not disposed on close, so it is released here after its
        ' results are used.
        Design_Alert_Mgr.Dispose()
    End Sub

    ''' <summary>
    ''' A click on the heat rate graph docks it to fill its container.
    ''' </summary>
    Private Sub GRA_HeatRateCurve_Click(ByVal sender As Object, ByVal e As EventArgs) Handles GRA_HeatRateCurve.Click
        GRA_HeatRateCurve.Dock = DockStyle.Fill
    End Sub

    ''' <summary>
    ''' The Tag holds the unit the friction text was last expressed in. The text is converted from
    ''' that unit to the newly selected one.
    ''' </summary>
    Private Sub CMB_FrictionUnits_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CMB_FrictionUnits.SelectedIndexChanged
        Dim unitSTR As String, unitTAG As String
        Dim frictionNUM As Single, outputVal As Single
        Dim unitStrExists As Boolean, tagExists As Boolean

        With CMB_FrictionUnits
            'make sure number (txt_friction) and tag field (sense) line up, if they do carry out the unit conversion
            unitSTR = CMB_FrictionUnits.Text

            'only bother checking if unit conversion needed if database friction option is selected
            If OPT_FrictionDatabase_Database.Checked = True And IsMSTSelected() Then

                ' Conversion runs only for the database friction option with MST selected and a
                ' non-empty value.
                If Not String.IsNullOrEmpty(TXT_Friction.Text) Then
                    unitSTR = CMB_FrictionUnits.Text

                    unitTAG = CStr(CMB_FrictionUnits.Tag)
                    frictionNUM = CSingle(TXT_Friction.Text, False, False)

                    unitStrExists = UnitsExist(unitSTR)
                    tagExists = UnitsExist(unitTAG)

                    ' If the new text is not a known unit but the Tag is, the old unit is kept in
                    ' the Tag. If both are known, the value is scaled through feet. For example, 2
                    ' in a unit worth 0.5 ft with a target of 4 units per foot gives 2 × 0.5 × 4 =
                    ' 4.
                    If unitStrExists = False And tagExists Then
                        unitSTR = unitTAG
                    ElseIf unitStrExists And tagExists Then
                        outputVal = frictionNUM * Convert_To_Feet(unitTAG) * Convert_From_Feet(unitSTR)
                        TXT_Friction.Text = ToSTR(outputVal)
                    End If
                End If
            End If

            ' The Tag is updated even when no conversion ran, so the next change converts from
            ' this unit.
            CMB_FrictionUnits.Tag = unitSTR
        End With
    End Sub

    ''' <summary>
    ''' Same Tag-as-previous-unit scheme as the friction units, for the inner diameter.
    ''' </summary>
    Private Sub CMB_InnerDiameterUnits_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CMB_InnerDiameterUnits.SelectedIndexChanged
        Dim unitTAG As String, unitSTR As String
        Dim outputVal As Single, idNUM As Single

        If EXE_Mode Then
            On Error Resume Next
        End If

        ' An unknown unit exits before the Tag is updated, so the Tag keeps the last known unit.
        If UnitsExist(CMB_InnerDiameterUnits.Text) = False Then Exit Sub

        With CMB_InnerDiameterUnits
            If Not String.IsNullOrEmpty(TXT_InnerDiameter.Text) Then
                If IsMSTSelected() Then
                    unitSTR = CMB_InnerDiameterUnits.Text
                    unitTAG = CStr(CMB_InnerDiameterUnits.Tag)
                    idNUM = CSingle(TXT_InnerDiameter.Text, False, False)

                    ' With both units known, the value is rescaled through feet. If either unit is
                    ' empty, the diameter text is cleared.
                    If Not String.IsNullOrEmpty(unitTAG) And Not String.IsNullOrEmpty(unitSTR) Then
                        outputVal = idNUM * Convert_To_Feet(unitTAG) * Convert_From_Feet(unitSTR)
                        TXT_InnerDiameter.Text = ToSTR(outputVal)
                    Else
                        TXT_InnerDiameter.Text = ""
                    End If
                End If
            End If

            CMB_InnerDiameterUnits.Tag = CMB_InnerDiameterUnits.Text
        End With
    End Sub


    ''' <summary>
    ''' Each wheel step moves five rows, whatever the delta's size. Scrolling up needs TopRow of at
    ''' least 1, and scrolling down stops once BottomRow reaches Rows.
    ''' </summary>
    Private Sub GRD_Constants_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_Constants.MouseWheel
        With GRD_Constants
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 5
            End If
        End With
    End Sub

    Private Sub GRD_HeatRateConstants_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_HeatRateConstants.MouseWheel
        With GRD_HeatRateConstants
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 5
            End If
        End With
    End Sub
    ''' <summary>
    ''' Same wheel handling as the constant grids, but in steps of three rows.
    ''' </summary>
    Private Sub GRD_LossMultiplier_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_LossMultiplier.MouseWheel
        With GRD_LossMultiplier
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 3
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 3
            End If
        End With
    End Sub

    ''' <summary>
    ''' Opens the help topic for the moved layer settings.
    ''' </summary>
    Private Sub LBL_LayersInfoHelp_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles LBL_LayersInfoHelp.LinkClicked
        HelpSource.HelpLinks(HelpSource.HelpEnum.Layers_SettingsMoved).OpenHelpFile()
    End Sub

    ''' <summary>
    ''' Sets the transient tab's marker image from the first transient grid's data.
    ''' </summary>
    Private Sub CheckTransientOnTab()
        Dim transientsExist As Boolean

        With TAB_Transient
            'Create temp rds
            If OPT_ApplyTransient_None.Checked Then
                Dim useRDS As New RawDataSet

                With useRDS
                    ' A grid with 3 columns gives one Y group; any other column count gives two,
                    ' with the second group's units set only above 3 columns.
                    .ResetNumYGroups(If(GRD_TransientData_FirstTransient.Cols = 3, 1, 2))

                    .XUnits = ParameterData.PreferredUnits(24)
                    .YUnits(1) = "None"
                    If GRD_TransientData_FirstTransient.Cols > 3 Then .YUnits(2) = "None"

                    .TransferDataFromGrid(GRD_TransientData_FirstTransient, 1, 1, 1, 0)

                    ' Transients count as present when the first Y group's values vary across the
                    ' grid rows.
                    transientsExist = .YDataVaries(1)
                End With
            Else
                transientsExist = False
            End If

            .Text = TAB_Transient.Text.Trim
            ' Image 1 marks the tab as having transient data; -1 removes the image.
            If transientsExist Then
                .ImageIndex = 1
            Else
                .ImageIndex = -1
            End If
        End With
    End Sub

End Class
