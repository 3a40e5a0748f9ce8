' Lays out and runs the relief valve junction editor. ArrangeForm hides the unused elevation,
' timing, low-setpoint and sizing controls, then restacks the rest by working from neighbouring
' controls' Top, Height and Left, so any statement that reads a position must come after the
' statements that move it. The loss multiplier grid's BeforeEdit and AfterEdit handlers share
' RowOnFocus and ColOnFocus, and ValidateEdit cancels any cell that is not numeric or fails the
' range check. The grid context menu picks its target grid from the selected spec tab and passes
' each action to shared spec-window routines. Cost data flows through FormJctObj, and the cost
' manager works on a copy in JctObj slot 0 that is copied back only when the user presses OK.
Option Compare Text
#Region "Imports"
Option Strict Off
Option Explicit On

#End Region

Partial Friend Class ReliefValve_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm
    Implements iSpecWinCurveData
    Implements iSpecWinOptimization
    Implements iFillingDraining

    ''' <summary>
    ''' Runs once to fit the shared junction layout to a relief valve. Most of the positions below
    ''' are computed from other controls, so several blocks depend on the blocks before them having
    ''' already moved or resized those controls.
    ''' </summary>
    Private Sub ArrangeForm()

        ' Arrange form for reliefvalve (control are now created in the designer)
        ' set maximum # rows for specific data grid (controls scroll up-down)
        CommonControls.SetGridMaxRows(GRD_LossMultiplier, 1)
        ' Applies the common form styling before any relief-valve-specific repositioning, so the
        ' offsets below are measured against the styled controls.
        CommonControls.SetFormStyles(Me, 0)

        TAB_Transient.TabVisible = False

        ' arrange specs tab
        With TAB_Specs
            .Height = .Height + 12
        End With

        ' Manage elevations
        LBL_ElevationIn.Visible = False
        LBL_ElevationOut.Visible = False
        TXT_ElevationOut.Visible = False
        CHK_ElevationSame.Visible = False

        ' Align or just realign the 1 existing
        TXT_Elevation.Left = 18
        CMB_ElevationUnits.Left = 85

        ' Shrink form height once ArrangeForm sets it
        FRM_Elevation.Height = Graphics.ConvertToPixelsUserHeight(765, 8220, 548)

        ' Turn off and hide from software any pipe elevation references
        Dim IsPipeElevationUsed_MULTIPLE As Boolean = False
        LST_Profiles.Visible = False
        LBL_TimeDataNote.Visible = False

        'raise transient specifications on the form (not time limited)
        FRM_ClosingType.Left = FRM_OpeningType.Left
        FRM_OpeningType.Left = LST_Profiles.Left

        FRM_ClosingType.Top = FRM_ClosingType.Top + 5
        FRM_OpeningType.Top = FRM_OpeningType.Top + 5

        ' Each frame shrinks by exactly the height of its time option, which is hidden just below,
        ' so no gap is left where that option was.
        FRM_ClosingType.Height = FRM_ClosingType.Height - OPT_CloseType_Time.Height
        FRM_OpeningType.Height = FRM_OpeningType.Height - OPT_OpenType_Time.Height

        'remove time as an option for opening and closing specifications
        OPT_OpenType_Time.Visible = False
        OPT_CloseType_Time.Visible = False

        'Move pressure closing option to where time was
        OPT_OpenType_Pressure.Top = OPT_OpenType_Time.Top
        OPT_CloseType_Never.Top = OPT_CloseType_Pressure.Top
        OPT_CloseType_Pressure.Top = OPT_CloseType_Time.Top

        'move pressure boundary down a little bit on valve tab
        FRM_ExitPressure.Top = LBL_PressureControlType.Top
        FRM_RemoteSensing.Visible = True
        CHK_RemoteSensing.Visible = True
        CHK_SurgeAnticipation.Visible = False

        'remove low setpoint data
        LBL_RemoteSetpoint_Low.Visible = False
        TXT_RemoteSetpoint_Low.Visible = False
        CMB_RemoteSetpointUnits_Low.Visible = False
        ' With the low setpoint row hidden, the setpoint frame ends 15 pixels below the bottom of
        ' the high setpoint units combo.
        FRM_RemoteSetPoints.Height = CMB_RemoteSetpointUnits_High.Top + CMB_RemoteSetpointUnits_High.Height + 15
        'setup location for remote pipe data
        LBL_RemotePipe.Top = FRM_RemoteSetPoints.Top + FRM_RemoteSetPoints.Height + 10
        CMB_RemotePipe.Top = FRM_RemoteSetPoints.Top + FRM_RemoteSetPoints.Height + 6
        OPT_RemoteInlet.Top = CMB_RemotePipe.Top + CMB_RemotePipe.Height + 3
        OPT_RemoteOutlet.Top = CMB_RemotePipe.Top + CMB_RemotePipe.Height + 3
        ' The sensing frame ends 15 pixels below the inlet option. If the options' Top is 100 and
        ' their Height is 17, the frame is 132 pixels tall.
        FRM_RemoteSensing.Height = OPT_RemoteInlet.Top + OPT_RemoteInlet.Height + 15

        ' Rename remote setpoint data, move interval setpoint data
        FRM_RemoteSetPoints.Text = "Setpoint"
        LBL_RemoteSetpoint_High.Text = "Remote Pressure:"
        LBL_RemoteSetpoint_High.Left = 5
        FRM_RemoteSensing.Top = FRM_ExitPressure.Top
        CHK_RemoteSensing.Top = FRM_RemoteSensing.Top - 1

        ' Each disable-info label's Top is the sum of the Tops of the frames it is meant to line
        ' up with. The frames must therefore already be in their final places when these lines
        ' run.
        LBL_DisableInfo_RemoteSensing.Top = FRM_RemoteSensing.Top + FRM_ValveSetpoints.Top
        LBL_DisableInfo_RemoteSensing_NoPipes.Top = FRM_RemoteSetPoints.Top + FRM_RemoteSensing.Top + FRM_ValveSetpoints.Top


        ' RVs Back pressure, (Gate Valve is overridden to remove this)
        ' Adjust Elevation form for Back Pressure, then Move Exit Temp from Pressure Form (once it is readjusted)
        FRM_ExitPressure.Controls.Add(PNL_ExitTemperature)
        PNL_ExitTemperature.Location = New System.Drawing.Point(LBL_BackPressure.Left - 6, LBL_BackPressure.Bottom + 6)
        PNL_ExitTemperature.Visible = True
        TXT_ExitTemperature.Left = TXT_BackPressure.Left - 4
        CMB_ExitTemperatureUnits.Left = CMB_BackPressureUnits.Left - 4

        ' The exit pressure frame grows by the panel height plus 3. The pressure frame then starts
        ' at the frame's new Bottom, so the growth must happen first.
        Dim MoveDown As Integer = PNL_ExitTemperature.Height + 3
        FRM_ExitPressure.Height += MoveDown
        FRM_Pressure.Top = FRM_ExitPressure.Bottom
        FRM_ValveSetpoints.Height += 13

        'form height
        Me.Height = 708

        ' Move Constants Option down one and shrink the Variable data frame by that amount
        OPT_Loss_CvVariable.Top = BTN_ConstantsArrow.Top + BTN_ConstantsArrow.Height + 5
        OPT_Loss_KvVariable.Top = OPT_Loss_CvVariable.Top + OPT_Loss_CvVariable.Height
        FRM_VariableLossData.Top = OPT_Loss_KvVariable.Top + OPT_Loss_KvVariable.Height + 5
        FRM_LossModel.Height += BTN_ConstantsArrow.Height + 5

        OPT_Loss_ResistanceCurve.Visible = True
        OPT_Loss_CvConstant.Text = "Cv (A&NSI/ISA)"
        Dim UseCntrlSt7 As Boolean = False
        BTN_ConstantsArrow.Visible = True

        ' raise the base area data
        FRM_BaseAreaType.Top = FRM_LossModel.Top + FRM_LossModel.Height + 8
        TXT_BaseArea.Top = FRM_BaseAreaType.Top + FRM_BaseAreaType.Height + 8
        FRM_RestrictedArea.Top = TXT_BaseArea.Top - 6

        ' Section Subsonic Losses appropriately
        FRM_LossModel.Text = "Subsonic Loss Model"
        FRM_RestrictedArea.Text = "C&dA (for Sonic Choking - Optional)"

        ' Make rate limit frame invisible (this property is overridden to set it false)
        FRM_RateLimits.Visible = False
        ' Make the other form items on the sizing tab to change the form height invisible (those overridden to restore)
        OPT_InitialPressure_Head.Visible = False
        OPT_InitialPressure_Pressure.Visible = False
        OPT_SpecialCondition_Ignore.Visible = False
        FRM_FillingDrainingVentProperties.Visible = False
        ' finally, adjust form so no blank space is seen
        FRM_Display.Height = 72
        FRM_SpecialCondition.Height = FRM_Display.Height

        TAB_Transient.TabVisible = False

        ' if Not automated sizing, hide the sizing items (automated sizing will hide tab)
        If Not IsAutomatedSizingUsedAny() Then

            If FORMMDI.costcalcMode = costcalcmodeEnum.costcalcFullCost Then
                'change text for cost (convert tab to cost tab)
                TAB_Sizing.Text = "Cost"
                OPT_IncludeCost_DoNotInclude.Text = "Do Not Inclu&de Cost in &Report"
                OPT_IncludeCost_CostReportOnly.Text = "Include Cost in &Report"
                OPT_IncludeCost_All.Visible = False
                FRM_Sizing.Height = FRM_Sizing.Height - 20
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
            LBL_CostDBDesc.Top = LBL_CostDBDesc.Top + 8
            LST_CostsInfo.Top = LST_CostsInfo.Top + 8
            LST_CostsInfo.Height = 212
            BTN_SetJctCost.Top = LST_CostsInfo.Top + LST_CostsInfo.Height + 6
            TAB_Curve_LossMultipliers.TabVisible = False
        Else
            TAB_Sizing.TabVisible = False
        End If

        ' Set the tabs for the cost list box
        Dim TAB_vals(0) As Integer
        TAB_vals(0) = 50
        Dim Rtn As Integer = SetTabStopsInRENVEVIAListBox(LST_CostsInfo, TAB_vals)

        ' At a complexity level of 100 or more, remote sensing, design alerts, sizing and initial
        ' temperature are hidden. This hides the sizing tab even if the cost branch above kept it
        ' visible.
        If ComplexityLevel >= 100 Then

            CHK_RemoteSensing.Visible = False
            FRM_RemoteSensing.Visible = False
            TAB_DesignAlerts.TabVisible = False

            TAB_Sizing.TabVisible = False

            LBL_InitialTemperature.Visible = False
            TXT_InitialTemperature.Visible = False
            CMB_InitialTemperatureUnits.Visible = False

            ' Initial pressure
            TXT_InitialPressure.Top = TXT_InitialPressure.Top + 5
            CMB_InitialPressureUnits.Top = CMB_InitialPressureUnits.Top + 5
            ' The initial pressure frame takes FRM_Display's 72-pixel height, and the icon frame
            ' is then placed 7 pixels below that frame's new bottom.
            FRM_InitialPressure.Height = FRM_Display.Height
            ' Move icon down to avoid overlapping the box.
            FRM_Design.Visible = False
            FRM_Icon.Top = FRM_InitialPressure.Top + FRM_InitialPressure.Height + 7

        End If
        ' Give focus to the specifications tab.
        TAB_Specs.SelectedIndex = 0
    End Sub 'ArrangeForm

    ''' <summary>
    ''' Maps the three cost options to OptimizeFlag values 0, 2 and 3 on FormJctObj's relief valve.
    ''' If none of the options is checked, the flag keeps its previous value.
    ''' </summary>
    Private Sub TransferOptimizationData()
        ' ********************************************************************************************
        ' * Purpose:  This routine transfers the cost option to the current jct object.
        ' ********************************************************************************************
        If EXE_Mode Then
            On Error Resume Next
        End If

        With FormJctObj.JReliefValve

            ' *** Transfer Economics flag ***
            If OPT_IncludeCost_DoNotInclude.Checked Then
                .OptimizeFlag = 0
            ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
                .OptimizeFlag = 2
            ElseIf OPT_IncludeCost_All.Checked Then
                .OptimizeFlag = 3
            End If

        End With
    End Sub 'TransferOptimizationData

    ' Purpose: This routine formats the design alerts tab based on whether anything is checked
    Private Sub CheckDesignAlertsOnTab()
        With TAB_DesignAlerts
            ' The tab text is trimmed on every call, so repeated calls leave it unchanged.
            .Text = TAB_DesignAlerts.Text.Trim

            ' Any checked alert shows image index 3 on the tab. An index of -1 removes the tab
            ' image when nothing is checked.
            If LST_DesignAlerts.CheckedItems.Count > 0 Then
                .ImageIndex = 3
            Else
                .ImageIndex = -1
            End If

        End With
    End Sub 'CheckDesignAlertsOnTab

    ''' <summary>
    ''' Opens the guide dialog modally. Cancel returns without touching the three fields. On any
    ''' other result, FD, xT and FL are cleared, and each is refilled only when the guide's value is
    ''' greater than zero, so a zero or negative value leaves that field blank.
    ''' </summary>
    Private Sub BTN_CVGuide_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BTN_CVGuide.Click
        If EXE_Mode Then
            On Error Resume Next
        End If

        Dim ValveXtGuideForm As New ValveXtGuide_Form
        ValveXtGuideForm.ShowDialog(Me)

        If (ValveXtGuideForm.DialogResult = Windows.Forms.DialogResult.Cancel) Then
            ' The dialog is disposed on both exit paths, because ShowDialog does not dispose the
            ' form.
            ValveXtGuideForm.Dispose()
            Exit Sub
        End If

        TXT_FD.Text = ""
        TXT_xt.Text = ""
        TXT_FL.Text = ""

        If ValveXtGuideForm.FD > 0 Then : TXT_FD.Text = ToSTR(ValveXtGuideForm.FD) : End If
        If ValveXtGuideForm.FL > 0 Then : TXT_FL.Text = ToSTR(ValveXtGuideForm.FL) : End If
        If ValveXtGuideForm.XT > 0 Then : TXT_xt.Text = ToSTR(ValveXtGuideForm.XT) : End If
        ValveXtGuideForm.Dispose()

    End Sub

    Private Sub BTN_CVInfo_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs)

        ' Append continues the current paragraph and AppendLine ends it. The bare AppendLine calls
        ' insert a blank line between paragraphs.
        Dim sbMsg As New Text.StringBuilder
        sbMsg.Append("Cv and xT as defined in ANSI/ISA-75.01.01-2012 (60534-2-1 MOD), Flow Equations for Sizing Control Valves,")
        sbMsg.Append(" Approved August 27, 2012. Note that there are numerous other definitions of Cv")
        sbMsg.Append(" for gas valves which yield different pressure drop predictions than ANSI/ISA-75.01.01-2012 (60534-2-1 MOD).")
        sbMsg.Append(" Data for valve Kv, if defined according to ANSI/ISA-75.01.01-2012 (60534-2-1 MOD), can be converted to Cv")
        sbMsg.AppendLine(" by the following relationship: Kv = 0.865 * Cv")
        sbMsg.AppendLine()
        sbMsg.Append("FL and FD are correction factors to Cv for non-turbulent flow, also defined in ANSI/ISA-75.01.01-2012 (60534-2-1 MOD).")
        sbMsg.AppendLine(" If the flow is turbulent, FD and FL do not impact results.")
        sbMsg.AppendLine()
        sbMsg.Append("Entering valve inner diameter allows calculation of pressure losses due to inlet and outlet")
        sbMsg.AppendLine(" pipe area changes, as specified in ANSI/ISA-75.01.01-2012 (60534-2-1 MOD).")

        ShowMessage(sbMsg, MessageBoxButtons.OK, MessageBoxIcon.Information, Me)

    End Sub

    Private Sub BTN_FDInfo_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BTN_FDInfo.Click


        ' Builds a fixed two-paragraph message about FD and shows it through ShowMessage with this
        ' form as owner.
        Dim sbMsg As New Text.StringBuilder
        sbMsg.Append("FD is a correction factor to Cv for non-turbulent flow, defined in ANSI/ISA-75.01.01-2012 (60534-2-1 MOD).")
        sbMsg.AppendLine(" If this value is available from the manufacturer, the manufacturer value should be used.")
        sbMsg.AppendLine()
        sbMsg.AppendLine("If the flow is turbulent, FD does not impact results and is thus not needed.")

        ShowMessage(sbMsg, MessageBoxButtons.OK, MessageBoxIcon.Information, Me)

    End Sub

    Private Sub BTN_FLInfo_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BTN_FLInfo.Click

        Dim sbMsg As New Text.StringBuilder
        sbMsg.Append("FL is a correction factor to Cv for non-turbulent flow, defined in ANSI/ISA-75.01.01-2012 (60534-2-1 MOD).")
        sbMsg.AppendLine(" If this value is available from the manufacturer, the manufacturer value should be used.")
        sbMsg.AppendLine()
        sbMsg.AppendLine("If the flow is turbulent, FL does not impact results and is thus not needed.")

        ShowMessage(sbMsg, MessageBoxButtons.OK, MessageBoxIcon.Information, Me)

    End Sub

    Private Sub BTN_IDInfo_Click(sender As Object, e As EventArgs) Handles BTN_IDInfo.Click

        ' Same pattern as the other info buttons. It builds a fixed explanation of the valve inner
        ' diameter field and shows it modally.
        Dim sbMsg As New Text.StringBuilder
        sbMsg.Append("Entering valve inner diameter allows calculation of pressure losses due to inlet and outlet")
        sbMsg.Append(" pipe area changes, as specified in ANSI/ISA-75.01.01-2012 (60534-2-1 MOD). If the pipe and valve diameters are the same")
        sbMsg.AppendLine(" this data will have no effect.")
        sbMsg.AppendLine()
        sbMsg.AppendLine("If area change losses are accounted for elsewhere, this field should be left blank.")

        ShowMessage(sbMsg, MessageBoxButtons.OK, MessageBoxIcon.Information, Me)

    End Sub

    Private Sub BTN_SizingSummary_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BTN_SizingSummary.Click
        ' The summary form is shown modally and disposed as soon as it closes.
        Dim CostForm As New CostSummary_Form
        CostForm.ShowDialog(Me)
        CostForm.Dispose()
    End Sub

    ''' <summary>
    ''' The cost manager edits the junction in JctObj slot 0, not FormJctObj directly. Changes reach
    ''' the form only when the user presses OK.
    ''' </summary>
    Private Sub BTN_SetJctCost_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BTN_SetJctCost.Click
        ' *********************************************************************************************
        ' * Purpose:  This routine opens the cost application manager for this junction.
        ' *********************************************************************************************
        Dim DialogRslt As Windows.Forms.DialogResult
        Const FirstNode As Integer = 0

        ' When CurrentJctIndex is greater than 0, slot 0 is rebuilt as a new junction of the same
        ' type and filled from FormJctObj with CopyMeFrom option 9. When the index is 0 or less,
        ' slot 0 is used as it stands.
        If CurrentJctIndex > 0 Then
            'Transfer original node data into the form and the copy
            ' node object to preserve data as needed when cancel or ok is pressed.
            JctObj(FirstNode) = Nothing
            JctObj(FirstNode) = New JunctionCommon
            JctObj(FirstNode).InitializeJctType(FormJctObj.JctType)
            JctObj(FirstNode).CopyMeFrom(FormJctObj, 9)
        End If

        Dim CostAppMgr_formRv As New CostApplicationMgr_Form
        CostAppMgr_formRv.SetupForm(ComponentData.objtypesEnum.objtypeJct, 0)

        ' Display form
        DialogRslt = CostAppMgr_formRv.ShowDialog(Me)

        ' again the data is copied using CopyMeFrom
        If DialogRslt = Windows.Forms.DialogResult.OK Then
            ' This copies back with the same option 9 used for the outbound copy, then refreshes
            ' the cost list from the updated FormJctObj. On cancel, FormJctObj is left unchanged.
            FormJctObj.CopyMeFrom(JctObj(FirstNode), 9)

            FillJctCostInfo(LST_CostsInfo, FormJctObj)
        End If

        CostAppMgr_formRv.Dispose()
    End Sub

    ''' <summary>
    ''' Handles the shared grid context menu and sets a wait cursor for the duration of the action.
    ''' The Cv-vs-time case works on whichever transient grid is visible and writes the result into
    ''' FormJctObj's TransientData.
    ''' </summary>
    Private Sub mEditGrid_ItemClicked(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs)

        ' Purpose: When grid menu item is clicked, determine whether the grid is the 
        ' loss multiplier grid, a transient data grid or the Cv-xT grid, then route accordingly

        Me.Cursor = Cursors.WaitCursor

        Dim GridObj As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic

        ' The target grid follows the selected spec tab. On the transient tab, the opening grid is
        ' chosen when it is visible, and the closing grid otherwise.
        If TAB_Specs.SelectedTab Is TAB_LossModel Then 'GRD_LossMultiplier
            GridObj = GRD_LossMultiplier
        ElseIf TAB_Specs.SelectedTab Is TAB_Transient Then
            If GRD_TransientData_OpeningTransient.Visible Then
                GridObj = GRD_TransientData_OpeningTransient
            Else
                GridObj = GRD_TransientData_ClosingTransient
            End If
        ElseIf TAB_Specs.SelectedTab Is TAB_Optional Then
            GridObj = GRD_Cv_Xt
        End If

        ' The menu is hidden before the action runs, so it does not stay open behind any dialog
        ' the action shows.
        mEditGrid.Hide()

        Select Case e.ClickedItem.Name
            Case mPaste.Name
                SpecWindowPasteMultipliers(GridObj)
            Case mClear.Name
                ' Clearing the content also removes the header text, so the headers are reloaded
                ' for the current loss model. The Cv constant model passes the extra flags and 21.
                ' The Kv and K models pass their label, and the remaining models pass an empty
                ' label.
                GridObj.Clear(C1.Win.C1FlexGrid.ClearFlags.Content)
                If TAB_Specs.SelectedTab Is TAB_LossModel Then
                    If OPT_Loss_CvConstant.Checked = True Then
                        SpecWindowLoadMultiplierHeaders(Me, True, "Cv", True, True, True, 21)
                    ElseIf OPT_Loss_KvConstant.Checked = True Then
                        SpecWindowLoadMultiplierHeaders(Me, True, "Kv", True, False, False, 0)
                    ElseIf OPT_Loss_KConstant.Checked = True Then
                        SpecWindowLoadMultiplierHeaders(Me, True, "K", True, False, False, 0)
                    Else
                        SpecWindowLoadMultiplierHeaders(Me, False, "", True, False, False, 0)
                    End If
                    ' After the headers are rebuilt, only the loss model grid is resized, using 10
                    ' and 0.
                    SizeGridGeneric(GridObj, 10, 0)
                ElseIf TAB_Specs.SelectedTab Is TAB_Transient Then
                    LoadTransientGridHeaders()
                ElseIf TAB_Specs.SelectedTab Is TAB_Optional Then
                    LoadCvXtGridHeaders()
                End If
            Case mImport.Name
                SpecWindowImportMultipliers(GridObj)
            Case mCopy.Name
                SpecWindowCopyMultipliers(GridObj)
            Case mAddTime.Name
                SpecWindowAddTimeOffset(GridObj, Me)
            Case mCvVsTime.Name
                Dim CvVsTime_CvVsTime_Form As New CreateCvVsTime_Form
                Dim ValveType As Integer
                ' Either Kv option sends valve type 7 to the Cv-vs-time form. All other loss
                ' models send 0.
                If OPT_Loss_KvConstant.Checked Or OPT_Loss_KvVariable.Checked Then
                    ValveType = 7
                Else
                    ValveType = 0
                End If
                ' The form is set up for closing when the closing grid is visible, and for opening
                ' when the opening grid is visible.
                If GRD_TransientData_ClosingTransient.Visible Then
                    CvVsTime_CvVsTime_Form.SetUpFormBeforeLoad(ValveType, Nothing,, CreateCvVsTime_Form.cvtimeTypeEnum.cvtimeClosing)
                ElseIf GRD_TransientData_OpeningTransient.Visible Then
                    CvVsTime_CvVsTime_Form.SetUpFormBeforeLoad(ValveType, Nothing,, CreateCvVsTime_Form.cvtimeTypeEnum.cvtimeOpening)
                End If
                CvVsTime_CvVsTime_Form.ShowDialog()
                If CvVsTime_CvVsTime_Form.DialogResult() = Windows.Forms.DialogResult.OK Then
                    If GRD_TransientData_OpeningTransient.Visible Then
                        ' Clear wipes the grid, so LoadTransientGridHeaders must run after it.
                        ' TransientData index 0 holds the opening curve, and index 1 holds the
                        ' closing curve filled in the Else branch.
                        GRD_TransientData_OpeningTransient.Clear()
                        Dim CvVsTime As RawDataSet = FormJctObj.JReliefValve.TransientData(0)
                        CvVsTime.CopyMeFrom(CvVsTime_CvVsTime_Form.LocalCvVsTime)

                        ' Load grid and dialog based on current function
                        LoadTransientGridHeaders()

                        ' Then set max rows needed
                        ResetMaxGridRowsOnDataLoad(GRD_TransientData_OpeningTransient, CvVsTime.NumDataPoints, 1, True)
                        For RowCnt As Integer = 1 To CvVsTime.NumDataPoints
                            GRD_TransientData_OpeningTransient.TextMatrix(RowCnt, 1) = ToSTR(CvVsTime.XValue(RowCnt))
                            ' Change singularity to null value if necessary
                            If CvVsTime.YValue(RowCnt, 1) > GetSpecialOutputFlags(0, True) Then
                                GRD_TransientData_OpeningTransient.TextMatrix(RowCnt, 2) = ToSTR(CvVsTime.YValue(RowCnt, 1))
                            Else
                                GRD_TransientData_OpeningTransient.TextMatrix(RowCnt, 2) = ""
                            End If
                        Next
                    Else
                        GRD_TransientData_ClosingTransient.Clear()
                        Dim CvVsTime As RawDataSet = FormJctObj.JReliefValve.TransientData(1)
                        CvVsTime.CopyMeFrom(CvVsTime_CvVsTime_Form.LocalCvVsTime)

                        ' Load grid and dialog based on current function
                        LoadTransientGridHeaders()

                        ' Then set max rows needed
                        ResetMaxGridRowsOnDataLoad(GRD_TransientData_ClosingTransient, CvVsTime.NumDataPoints, 1, True)
                        For RowCnt As Integer = 1 To CvVsTime.NumDataPoints
                            GRD_TransientData_ClosingTransient.TextMatrix(RowCnt, 1) = ToSTR(CvVsTime.XValue(RowCnt))
                            ' Change singularity to null value if necessary
                            If CvVsTime.YValue(RowCnt, 1) > GetSpecialOutputFlags(0, True) Then
                                GRD_TransientData_ClosingTransient.TextMatrix(RowCnt, 2) = ToSTR(CvVsTime.YValue(RowCnt, 1))
                            Else
                                GRD_TransientData_ClosingTransient.TextMatrix(RowCnt, 2) = ""
                            End If
                        Next
                    End If
                End If

            Case mChangeMaxDataPoints.Name
                ComponentData.ChangeMaxAllowedDataPoints(GridObj, Me)

        End Select

        ' The cursor is restored after every menu item, including items that show their own
        ' dialogs.
        Me.Cursor = Cursors.Default

    End Sub

    ' This subroutine handles the Editing of the multipliers grid
    Private Sub GRD_LossMultiplier_AfterEdit(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_LossMultiplier.AfterEdit

        ' ********************************************************************************************
        ' * Purpose:  This routine handles the Editing of the multipliers grid.
        ' ********************************************************************************************

        ' Reset flags
        RowOnFocus = 0
        ' Resetting both values to 0 lets the next BeforeEdit record a new cell, because 0,0 means
        ' no cell is recorded.
        ColOnFocus = 0

    End Sub 'GRD_LossMultiplier_AfterEdit

    'This sub handles setting the first cell row and col focus
    Private Sub GRD_LossMultiplier_BeforeEdit(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_LossMultiplier.BeforeEdit

        ' ********************************************************************************************
        ' * Purpose:  This routine determines if mousedown before data entry based on row/col ID
        ' ********************************************************************************************

        If ColOnFocus = 0 And RowOnFocus = 0 Then
            ' The first cell is recorded only while both values are still 0, and EditCell then
            ' opens the editor on it. Further BeforeEdit events before AfterEdit leave the
            ' recorded cell unchanged.
            ColOnFocus = eventArgs.Col
            RowOnFocus = eventArgs.Row
            GRD_LossMultiplier.EditCell()
        End If

    End Sub 'GRD_LossMultiplier_BeforeEdit

    Private Sub GRD_LossMultiplier_KeyDownEdit(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles GRD_LossMultiplier.KeyDownEdit

        ' ********************************************************************************************
        ' * Purpose:  This routine accepts a copy of loss multiplier data from the clipboard
        ' ********************************************************************************************
        ' NOTE: imports handle updating the sort flag

        If eventArgs.Modifiers = System.Windows.Forms.Keys.Control And eventArgs.KeyCode = Keys.V Then
            'remove focus from grid first (and placed on opposite button)
            BTN_EditLossGrid.Focus()
            SpecWindowPasteMultipliers(GRD_LossMultiplier)
        End If

    End Sub 'GRD_LossMultiplier_KeyDownEdit

    Private Sub GRD_LossMultiplier_ValidateEdit(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles GRD_LossMultiplier.ValidateEdit
        ' ********************************************************************************************
        ' * Purpose:  This routine handles the Editing of the multipliers grid.
        ' ********************************************************************************************

        With GRD_LossMultiplier
            Dim AnyInputErrors As Boolean

            ' Empty text is always accepted and clears the cell. Because this file uses Option
            ' Compare Text, this is a text comparison.
            If Not .EditText = System.String.Empty Then
                Dim TempString As String = .EditText
                Dim TempDouble As Double = 0
                ' TryParse uses the current culture, so "1.5" and "1,5" are accepted or rejected
                ' depending on the user's locale settings.
                If Not Double.TryParse(TempString, TempDouble) Then
                    Dim ErrMsg As String = "Only real numbers are allowed. Please enter a new value."
                    ShowMessage(ErrMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                    eventArgs.Cancel = True
                    Exit Sub
                End If

                AnyInputErrors = False

                ' CheckParameterMagnitude works on a text box, so the edit text is copied into
                ' TXT_Check to be checked there.
                TXT_Check.Text = .EditText
                Select Case eventArgs.Col
                    Case 1 'diameter
                        CheckParameterMagnitude(TXT_Check, "Diameter", 0, , , magnitudeValueTypeEnum.magnitudeNoMaximum, AnyInputErrors)
                    Case 2 'multiplier
                        CheckParameterMagnitude(TXT_Check, "Multiplier", 0, , , magnitudeValueTypeEnum.magnitudeNoMaximum, AnyInputErrors)

                    Case 3 'adder
                        ' Column 3 is checked only when a constant Cv, K or Kv model is selected.
                        ' Its display name comes from the header text in row 0. Columns other than
                        ' 1, 2 and 3 get only the numeric check.
                        If OPT_Loss_CvConstant.Checked Or OPT_Loss_KConstant.Checked Or OPT_Loss_KvConstant.Checked Then
                            CheckParameterMagnitude(TXT_Check, .TextMatrix(0, 3), 0, , , magnitudeValueTypeEnum.magnitudeNoMaximum, AnyInputErrors)
                        End If
                End Select

                If AnyInputErrors Then
                    eventArgs.Cancel = True
                    Exit Sub
                End If
            End If
            ' Reached for empty text, or for a number that passed the checks for its column.
            eventArgs.Cancel = False
        End With

    End Sub 'GRD_LossMultiplier_ValidateEdit

    Private Sub BTN_GetNominalID_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BTN_GetNominalID.Click
        GetNominalID(Me)
    End Sub

    Private Sub BTN_ScaleMultiplier_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BTN_ScaleMultiplier.Click

        ' Scaling is handed to the shared spec-window routine with "cost", 2 and 3.
        SpecWindowMultiplierScale(GRD_LossMultiplier, "cost", 2, 3)

    End Sub 'BTN_ScaleMultiplier_Click

    Private Sub LST_Constraints_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles LST_Constraints.SelectedIndexChanged

        ' Each cost option sends its own pair of values (-1 and 0, 0 and 1, or 1 and 2) together
        ' with the count of selected constraints. If no cost option is checked, the tab is left as
        ' it is.
        If OPT_IncludeCost_DoNotInclude.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If
    End Sub

    Private Sub GRD_TransientData_ClosingTransient_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_TransientData_ClosingTransient.BeforeEdit
        ' Only column 0 and below are blocked from editing. Columns 1 and up proceed to the normal
        ' editor.
        If e.Col < 1 Then
            e.Cancel = True
        Else

        End If
    End Sub

    Private Sub GRD_TransientData_OpeningTransient_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_TransientData_OpeningTransient.BeforeEdit
        ' Same rule as the closing grid: edits in column 0 are cancelled, and all other columns
        ' can be edited.
        If e.Col < 1 Then
            e.Cancel = True
        Else

        End If
    End Sub

End Class
