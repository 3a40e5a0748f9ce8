' Handles the orifice junction form's option-button, label, grid and load events, which switch the
' loss model, orifice type, cost inclusion, back-pressure units and flow-area units. Each
' loss-model handler writes the curve fit type to FormJctObj only when LoadFlag is false, then
' calls Junction_Mod to rearrange controls and shows or hides TAB_Curve pages. The orifice-type
' handlers limit which loss models can be chosen, and round and sharp force constant K, which can
' fire that handler. Most handlers finish by calling ToggleHighlightTwice when HighlightOn is -1.
' On load, the form records two build strings from FormJctObj.
Option Compare Text
#Region "Imports Directives"
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid.Classic

#End Region

Partial Friend Class Orifice_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iSpecWinCurveData
    Implements Junction_Mod.iSpecWinOptimization
    Implements Junction_Mod.iFillingDraining
    Implements Junction_Mod.iCommonJunctionForm

    Private Sub OPT_Loss_Cd_Inline_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Loss_Cd_Inline.CheckedChanged
        ' The error-skipping mode applies only when EXE_Mode is true; otherwise an error in the
        ' lines below propagates to the caller.
        If EXE_Mode Then On Error Resume Next
        ' CheckedChanged fires for both the button being cleared and the one being set, so
        ' returning on uncheck lets only the newly selected option rebuild the layout.
        If Not OPT_Loss_Cd_Inline.Checked Then Exit Sub
        ' While the form is being filled from the junction, LoadFlag is true, so the stored curve
        ' fit type is left alone and ChkCustomVal is skipped.
        If LoadFlag = False Then
            Junction_Mod.ChkCustomVal(CMB_CustomList)
            ' Cd inline is stored with the polynomial curve fit type, the same value the
            ' constant-K option writes.
            FormJctObj.SpecificJunctionType.CurveFitType = curvefittypeEnums.curvefittypePolynomial
        End If
        ' Arrangement 0 is used by the single-value loss models (Cd inline, constant K) and
        ' arrangement 1 by the curve models (variable K, resistance curve).
        Junction_Mod.LossControlArrangement(Me, 0)
        LBL_Loss.Text = "Cd:"
        ' With automated sizing in use, the tab control stays visible for page 0, so only the
        ' curve pages 1 and 2 are hidden; otherwise the whole tab control is hidden.
        If IsAutomatedSizingUsedAny() Then
            TAB_Curve.SelectedIndex = 0
            TAB_Curve.TabPages(1).Visible = False
            TAB_Curve.TabPages(2).Visible = False
        Else
            TAB_Curve.Visible = False
        End If
        ' The multiplier grid headers are labelled "Cd"; the grid's Clear menu item repeats this
        ' same call when a Cd option is checked.
        Junction_Mod.SpecWindowLoadMultiplierHeaders(Me, True, "Cd", True, False, False, 0)

        Dim txtBx As TextBox = TXT_Loss
        If txtBx.Enabled And txtBx.Visible Then txtBx.Focus()
        txtBx = Nothing
        ' Called last so it acts on the enabled and visible state this handler has just set.
        If (HighlightOn = -1) Then ToggleHighlightTwice()

    End Sub

    Private Sub OPT_Loss_KConstant_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Loss_KConstant.CheckedChanged
        If EXE_Mode Then On Error Resume Next
        If Not OPT_Loss_KConstant.Checked Then Exit Sub
        If Not LoadFlag Then
            Junction_Mod.ChkCustomVal(CMB_CustomList)
            FormJctObj.SpecificJunctionType.CurveFitType = curvefittypeEnums.curvefittypePolynomial
        End If
        Junction_Mod.LossControlArrangement(Me, 0)
        ' The ampersand makes K the label's access key.
        LBL_Loss.Text = "&K:"
        If IsAutomatedSizingUsedAny() Then
            TAB_Curve.SelectedIndex = 0
            TAB_Curve.TabPages(1).Visible = False
            TAB_Curve.TabPages(2).Visible = False
        Else
            TAB_Curve.Visible = False
        End If
        Junction_Mod.SpecWindowLoadMultiplierHeaders(Me, True, "K", True, False, False, 0)
        Dim txtBx As TextBox = TXT_Loss
        If txtBx.Enabled And txtBx.Visible Then txtBx.Focus()
        txtBx = Nothing
        If (HighlightOn = -1) Then ToggleHighlightTwice()

    End Sub

    ''' <summary>
    ''' There is no Handles clause, so this runs only when attached elsewhere or called directly,
    ''' and it does not test the button's Checked state before acting.
    ''' </summary>
    Private Sub OPT_Loss_KVariable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If EXE_Mode Then On Error Resume Next
        If Not LoadFlag Then
            Junction_Mod.ChkCustomVal(CMB_CustomList)
            ' Variable K is the only loss model here that stores the VariableK curve fit type.
            FormJctObj.SpecificJunctionType.CurveFitType = curvefittypeEnums.curvefittypeVariableK
        End If
        TAB_Curve.Visible = True
        TAB_Curve.TabPages(1).Visible = True
        TAB_Curve.TabPages(2).Visible = True
        ' Without automated sizing, page 2 is opened so the curve data is shown straight away.
        If IsAutomatedSizingUsedAny() Then
            TAB_Curve.SelectedIndex = 0
        Else
            TAB_Curve.SelectedIndex = 2
        End If

        Junction_Mod.LossControlArrangement(Me, 1)
        ' Loads the junction's curve data into the form's curve controls before the grid is sized
        ' below.
        Junction_Mod.DisplaySpecWinCurveData(Me, FormJctObj, 0)
        Junction_Mod.SpecWindowLoadMultiplierHeaders(Me, False, "", True, False, False, 0)
        ' The button is focused and flashed only on a user change, never while LoadFlag is set
        ' during form loading.
        If (BTN_Constants.Visible And BTN_Constants.Enabled) And Not LoadFlag Then
            BTN_Constants.Focus()
            ButtonFlash(True)
        End If
        SizeGridGeneric(GRD_Constants, 10, 0, False, False)
        If (HighlightOn = -1) Then ToggleHighlightTwice()

    End Sub

    Private Sub OPT_Loss_ResistanceCurve_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Loss_ResistanceCurve.CheckedChanged
        If EXE_Mode Then On Error Resume Next
        If Not OPT_Loss_ResistanceCurve.Checked Then Exit Sub
        If Not LoadFlag Then
            Junction_Mod.ChkCustomVal(CMB_CustomList)
            ' An existing curve fit type from polynomial through XYInterpolation inclusive is
            ' kept. Any value outside that range, for example one written by another loss model,
            ' is reset to polynomial.
            If FormJctObj.SpecificJunctionType.CurveFitType < curvefittypeEnums.curvefittypePolynomial Or FormJctObj.SpecificJunctionType.CurveFitType > curvefittypeEnums.curvefittypeXYInterpolation Then
                FormJctObj.SpecificJunctionType.CurveFitType = curvefittypeEnums.curvefittypePolynomial
            End If
        End If
        TAB_Curve.Visible = True
        TAB_Curve.TabPages(1).Visible = True
        TAB_Curve.TabPages(2).Visible = True
        If IsAutomatedSizingUsedAny() Then
            TAB_Curve.SelectedIndex = 0
        Else
            TAB_Curve.SelectedIndex = 2
        End If
        Junction_Mod.LossControlArrangement(Me, 1)
        Junction_Mod.DisplaySpecWinCurveData(Me, FormJctObj, 0)
        Junction_Mod.SpecWindowLoadMultiplierHeaders(Me, False, "", True, False, False, 0)
        If (BTN_Constants.Visible And BTN_Constants.Enabled) And Not LoadFlag Then
            BTN_Constants.Focus()
            ButtonFlash(True)
        End If
        SizeGridGeneric(GRD_Constants, 10, 0, False, False)
        If (HighlightOn = -1) Then ToggleHighlightTwice()
    End Sub
    ''' <summary>
    ''' For a round orifice only constant K stays selectable. R/D entry is enabled, and the loss box
    ''' is emptied, made read-only and greyed.
    ''' </summary>
    Private Sub OPT_OrificeType_Round_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_OrificeType_Round.CheckedChanged
        If EXE_Mode Then On Error Resume Next
        If Not LoadFlag Then Junction_Mod.ChkCustomVal(CMB_CustomList)
        Dim Found As Boolean = False
        OPT_Loss_Cd.Enabled = False
        OPT_Loss_Cd_Inline.Enabled = False
        OPT_Loss_ResistanceCurve.Enabled = False
        LBL_R_D.Enabled = True
        TXT_R_D.Enabled = True
        TXT_Loss.Text = ""
        TXT_Loss.ReadOnly = True
        TXT_Loss.BackColor = System.Drawing.SystemColors.Control
        ' Setting Checked raises the constant-K handler only if the button was not already
        ' checked. If it was already checked, that layout is not rerun.
        OPT_Loss_KConstant.Checked = True
        If Not LoadFlag Then
            Dim txtBx As TextBox = TXT_R_D
            ' Focus moves to R/D only on a user change, not while the form is loading.
            If txtBx.Enabled And txtBx.Visible Then txtBx.Focus()
            txtBx = Nothing
        End If
        ' The flow-area Leave handler is called directly so that its processing reruns for the new
        ' orifice type.
        TXT_FlowArea_Leave(TXT_FlowArea, New System.EventArgs())
        If (HighlightOn = -1) Then ToggleHighlightTwice()
    End Sub
    Private Sub OPT_OrificeType_Sharp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_OrificeType_Sharp.CheckedChanged
        If EXE_Mode Then On Error Resume Next
        If Not LoadFlag Then Junction_Mod.ChkCustomVal(CMB_CustomList)
        Dim Found As Boolean = False
        OPT_Loss_Cd.Enabled = False
        OPT_Loss_Cd_Inline.Enabled = False
        OPT_Loss_ResistanceCurve.Enabled = False
        ' A sharp orifice takes no R/D, so the R/D box is disabled and cleared.
        LBL_R_D.Enabled = False
        TXT_R_D.Enabled = False
        TXT_R_D.Text = ""
        ' With a flow area entered, it is checked to be at least 0 with no maximum. Otherwise the
        ' loss box is cleared.
        If Not String.IsNullOrEmpty(TXT_FlowArea.Text) Then
            CheckParameterMagnitude(TXT_FlowArea, "Flow Area", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, Found, False, True, "")
        Else
            TXT_Loss.Text = ""
        End If
        TXT_Loss.ReadOnly = True
        TXT_Loss.BackColor = System.Drawing.SystemColors.Control
        OPT_Loss_KConstant.Checked = True
        TXT_FlowArea_Leave(TXT_FlowArea, New System.EventArgs())
        If (HighlightOn = -1) Then ToggleHighlightTwice()
    End Sub
    ''' <summary>
    ''' A user-defined orifice re-enables all four loss options and makes the loss box editable
    ''' again.
    ''' </summary>
    Private Sub OPT_OrificeType_User_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_OrificeType_User.CheckedChanged
        If EXE_Mode Then On Error Resume Next
        If Not LoadFlag Then Junction_Mod.ChkCustomVal(CMB_CustomList)
        Dim Found As Boolean = False
        OPT_Loss_Cd.Enabled = True
        OPT_Loss_Cd_Inline.Enabled = True
        OPT_Loss_KConstant.Enabled = True
        OPT_Loss_ResistanceCurve.Enabled = True
        LBL_R_D.Enabled = False
        TXT_R_D.Enabled = False
        TXT_R_D.Text = ""
        ' Enabling buttons raises no CheckedChanged, so the handler of whichever loss option is
        ' already checked is called directly to restore its layout.
        If OPT_Loss_Cd.Checked Then
            OPT_Loss_Cd_CheckedChanged(OPT_Loss_Cd, New System.EventArgs())
        ElseIf OPT_Loss_Cd_Inline.Checked Then
            OPT_Loss_Cd_Inline_CheckedChanged(OPT_Loss_Cd_Inline, New System.EventArgs())
        ElseIf OPT_Loss_KConstant.Checked Then
            OPT_Loss_KConstant_CheckedChanged(OPT_Loss_KConstant, New System.EventArgs())
        ElseIf OPT_Loss_ResistanceCurve.Checked Then
            OPT_Loss_ResistanceCurve_CheckedChanged(OPT_Loss_ResistanceCurve, New System.EventArgs())
        End If
        TXT_Loss.ReadOnly = False
        ' The editable loss box takes the highlight colour when HighlightOn is nonzero, and white
        ' otherwise.
        TXT_Loss.BackColor = If(HighlightOn <> 0, GeneralPref.HighlightColor, Color.White)
        If (HighlightOn = -1) Then ToggleHighlightTwice()
    End Sub
    Private Sub OPT_IncludeCost_All_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_IncludeCost_All.CheckedChanged
        ' The cost database controls are enabled only when the cost data type is monetary.
        If CostSettings.CostDataType = optobjCategoryEnum.optobjCatMonetary Then
            LBL_CostDBDesc.Enabled = True
            LST_CostsInfo.Enabled = True
            BTN_SetJctCost.Enabled = True
        Else
            LBL_CostDBDesc.Enabled = False
            LST_CostsInfo.Enabled = False
            BTN_SetJctCost.Enabled = False
        End If
        ' The argument pairs are -1,0 for do-not-include, 0,1 for report-only and 1,2 for all,
        ' each passed with the count of selected constraints. A switch raises this on both
        ' buttons, and both runs pick the same branch because they read the current state.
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
    Private Sub OPT_IncludeCost_DoNotInclude_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_IncludeCost_DoNotInclude.CheckedChanged
        ' Excluding costs disables the cost database controls whatever the cost data type.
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
    Private Sub OPT_BackPressureType_Head_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_BackPressureType_Head.CheckedChanged
        If EXE_Mode Then On Error Resume Next
        If OPT_BackPressureType_Head.Checked Then
            ' IsLoadingUnits is true only while the units combo is refilled, so code that reads
            ' the flag can tell a reload from a user pick.
            IsLoadingUnits = True
            Units_Mod.Load_Length_Units(CMB_BackPressureUnits)
            IsLoadingUnits = False
            ' Inputs are revalidated after the units combo switches between length and pressure
            ' units.
            ValidateControlInputs()
        End If
        ' The label is set whether or not this button is checked.
        LBL_BackPressure.Text = "Ex&it Head (HGL):"
    End Sub
    Private Sub OPT_BackPressureType_Pressure_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_BackPressureType_Pressure.CheckedChanged
        If EXE_Mode Then On Error Resume Next
        If OPT_BackPressureType_Pressure.Checked Then
            IsLoadingUnits = True
            Units_Mod.Load_Pressure_Units(CMB_BackPressureUnits)
            IsLoadingUnits = False
            ValidateControlInputs()
        End If
        LBL_BackPressure.Text = "Exit Press&ure:"
    End Sub
    Private Sub OPT_FlowAreaType_Area_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_FlowAreaType_Area.CheckedChanged
        If OPT_FlowAreaType_Area.Checked Then
            ' Each flow-area option refills the shared units combo only when it becomes checked:
            ' area units here, diameter units in the next handler.
            Units_Mod.Load_Area_Units(CMB_FlowAreaUnits)
        End If
    End Sub
    Private Sub OPT_FlowAreaType_Diameter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_FlowAreaType_Diameter.CheckedChanged
        If OPT_FlowAreaType_Diameter.Checked Then
            Units_Mod.Load_Diameter_Units(CMB_FlowAreaUnits)
        End If
    End Sub

    ''' <summary>
    ''' The menu is hidden and a wait cursor shown before the action, and the choice is matched by
    ''' the clicked item's Name.
    ''' </summary>
    Private Sub mEditGrid_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mEditGrid.ItemClicked
        Me.Cursor = Cursors.WaitCursor
        mEditGrid.Hide()
        Select Case e.ClickedItem.Name

            Case mPaste.Name
                Junction_Mod.SpecWindowPasteMultipliers(GRD_LossMultiplier, False)

            Case mClear.Name
                ' After clearing, the headers are rebuilt to match the current loss model: "Cd"
                ' for either Cd option, "K" for constant K, and no label for the curve models.
                GRD_LossMultiplier.Clear()
                If OPT_Loss_Cd.Checked Or OPT_Loss_Cd_Inline.Checked Then
                    Junction_Mod.SpecWindowLoadMultiplierHeaders(Me, True, "Cd", True, False, False, 0)
                ElseIf OPT_Loss_KConstant.Checked Then
                    Junction_Mod.SpecWindowLoadMultiplierHeaders(Me, True, "K", True, False, False, 0)
                Else
                    Junction_Mod.SpecWindowLoadMultiplierHeaders(Me, False, "", True, False, False, 0)
                End If
                ' The grid is resized after the headers are reloaded.
                SizeGridGeneric(GRD_LossMultiplier, 10, 0, False, False)

            Case mImport.Name
                Junction_Mod.SpecWindowImportMultipliers(GRD_LossMultiplier, 0, False)

            Case mCopy.Name
                Junction_Mod.SpecWindowCopyMultipliers(GRD_LossMultiplier, False, False)

            Case mChangeMaxDataPoints.Name
                ChangeMaxAllowedDataPoints(GRD_LossMultiplier, Me)

        End Select
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub GRA_Curve_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GRA_Curve.DoubleClick
        ' Double-clicking the graph does the same as pressing Update Graph, but only while that
        ' button is enabled.
        If BTN_UpdateGraph.Enabled Then

            BTN_UpdateGraph_Click(BTN_UpdateGraph, New System.EventArgs())
        End If
    End Sub

    Private Sub LBL_DownstreamPipe_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_DownstreamPipe.MouseDown

        ' On a right-button press, the pipe number is parsed from the connected-pipe label. An
        ' empty or non-numeric label makes CInt throw, the exception is swallowed, and no popup
        ' appears.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Try
                globalToolTipShow(objtypesEnum.objtypePipe, CInt(LBL_ConnectedPipe_Downstream.Text), LBL_ConnectedPipe_Downstream, PopUpConstants.popupSelectData, False)
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub LBL_DownstreamPipe_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_DownstreamPipe.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' The popup stays up only while the right button is held; releasing it hides the
            ' popup.
            globalToolTip.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the downstream handler, using the upstream pipe label.
    ''' </summary>
    Private Sub LBL_UpstreamPipe_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_UpstreamPipe.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Try
                globalToolTipShow(objtypesEnum.objtypePipe, CInt(LBL_ConnectedPipe_Upstream.Text), LBL_ConnectedPipe_Upstream, PopUpConstants.popupSelectData, False)
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub LBL_UpstreamPipe_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_UpstreamPipe.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            globalToolTip.Hide()

        End If
    End Sub

    ''' <summary>
    ''' Right-clicking the number label itself shows the same popup as right-clicking its caption
    ''' label.
    ''' </summary>
    Private Sub LBL_ConnectedPipe_Downstream_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_ConnectedPipe_Downstream.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Try
                Dim PipeID As Integer = CInt(LBL_ConnectedPipe_Downstream.Text)
                globalToolTipShow(objtypesEnum.objtypePipe, CInt(LBL_ConnectedPipe_Downstream.Text), LBL_ConnectedPipe_Downstream, PopUpConstants.popupSelectData, False)
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub LBL_ConnectedPipe_Downstream_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_ConnectedPipe_Downstream.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            globalToolTip.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Same behaviour for the upstream pipe number label.
    ''' </summary>
    Private Sub LBL_ConnectedPipe_Upstream_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_ConnectedPipe_Upstream.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Try
                Dim PipeID As Integer = CInt(LBL_ConnectedPipe_Upstream.Text)
                globalToolTipShow(objtypesEnum.objtypePipe, CInt(LBL_ConnectedPipe_Upstream.Text), LBL_ConnectedPipe_Upstream, PopUpConstants.popupSelectData, False)
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Releasing the right button hides the upstream pipe popup.
    ''' </summary>
    Private Sub LBL_ConnectedPipe_Upstream_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_ConnectedPipe_Upstream.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            globalToolTip.Hide()

        End If
    End Sub

    Private Sub GRD_Constants_ComboCloseUp(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Constants.ComboCloseUp
        ' Records the combo index chosen when the grid's dropdown closes, for use by later code.
        NewGridComboIndex = GRD_Constants.ComboIndex
    End Sub

    Private Sub CHK_ExitOrifice_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHK_ExitOrifice.CheckedChanged

    End Sub

    Private Sub OrificeForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' When the Enter-to-close preference is set, pressing Enter acts as the OK button.
        If GeneralPref.EnterToCloseForm Then AcceptButton = BTN_OK Else AcceptButton = Nothing

        SetFonts(Me)

        '********************************************************************************************
        'Set the Initial Data Build String so that we know to ask them if they want to save on exit
        SuppressClearOutput = True
        ' The first build passes False, False and the second False, True, giving two strings from
        ' the junction's state on entry for later comparison.
        FullBuildStringUponFormEntry = CStr(FormJctObj.BuildData(False, False))
        OutputDependentBuildStringUponEntry = CStr(FormJctObj.BuildData(False, True))
        '********************************************************************************************
    End Sub

    Private Sub GRD_LossMultiplier_BeforeMouseDown(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.BeforeMouseDownEventArgs) Handles GRD_LossMultiplier.BeforeMouseDown
        ' A right-click opens the edit menu at the click point, and setting Cancel stops the grid
        ' from handling that mouse press.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            mEditGrid.Show(CType(sender, Control), e.X, e.Y)
            e.Cancel = True
        Else
        End If
    End Sub
    Private Sub GRD_LossMultiplier_SetupEditor(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_LossMultiplier.SetupEditor
        ' The cell editor gets the same menu, so a right-click while editing a cell still offers
        ' paste, clear, import, copy and max-points.
        GRD_LossMultiplier.Editor.ContextMenuStrip = mEditGrid
    End Sub

End Class
