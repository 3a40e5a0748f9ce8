' Event handlers of the valve form that keep transient, cost, exit valve and loss-coefficient
' controls in step with the options the user picks. The two transient start options share the
' PreviousType field: 1 is stored after a single-event start and 0 after a time-based start, and
' the single-event handler uses it to decide whether the event frame must be rebuilt. The cost
' options enable the cost list only for monetary cost data and pass a pair of codes for the
' current choice to CheckOptimizationOnTab. Loss handlers block edits to looked-up 3-K or
' equivalent-length values, and CMB_AltLoss refills those boxes when the loss type changes. Many
' handlers end with ToggleHighlightTwice so highlighting reflects the new layout.
Option Strict Off
Option Explicit On

Imports EGIS.ShapeFileLib
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports DevExpress.Utils
Imports ArrowGlobal.ArrowGlobal
Imports DevExpress.XtraSpreadsheet.Layout.Engine
Imports DevExpress.XtraSpreadsheet.Commands
Imports CodeBase.PressureDependentValve_Form

Partial Friend Class Valve_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm
    Implements Junction_Mod.iSpecWinCurveData
    Implements Junction_Mod.iCommonJunctionTransientform
    Implements Junction_Mod.iSpecWinOptimization
    Implements Junction_Mod.iFillingDraining

    ''' <summary>
    ''' Shows the event tabs for a single-event transient start. Work is skipped when PreviousType
    ''' is already 1, so repeated events do not rebuild the tabs. The event frame is rebuilt only
    ''' when coming from a time-based start (PreviousType 0); any other earlier value just re-shows
    ''' the tabs. For example, going from time to single hides the frame's controls, reloads the
    ''' event combo, then reveals the frame.
    ''' </summary>
    Private Sub OPT_StartTransient_Single_CheckedChanged(eventSender As Object, eventArgs As EventArgs) Handles OPT_StartTransient_Single.CheckedChanged

        If PreviousType <> 1 Then
            If PreviousType = 0 Then
                ' Everything in the frame is hidden first so that only the combo and its label,
                ' made visible below, remain shown.
                CommonControls.HideAllControlsinFrame(Me, FRM_EventTab_FirstEvent)

                'Load events in event list for transient optimization
                Junction_Mod.LoadEventsinCombo(CMB_EventParameter_FirstEvent)

                FRM_EventTab_FirstEvent.Visible = True
                CMB_EventParameter_FirstEvent.Visible = True
                LBL_EventParameter_FirstEvent.Visible = True
            End If

            ' Only the first event tab and the first transient tab stay visible, and both get
            ' generic titles, because a single-event start uses one event.
            TAB_Event_FirstEvent.TabVisible = True
            TAB_Event.SelectedTab = TAB_Event_FirstEvent
            TAB_Event_SecondEvent.TabVisible = False
            TAB_TransientData_SecondTransient.TabVisible = False


            TAB_TransientData_FirstTransient.Text = "Transient"
            TAB_Event_FirstEvent.Text = "Event"

            TAB_Event.Visible = True
        End If

        ' Set after the tab work, so the next call can tell whether the tabs were already arranged
        ' for this mode.
        PreviousType = 1
        ' Re-toggling refreshes highlighting for the controls just shown or hidden.
        If HighlightOn Then
            ToggleHighlightTwice()
        End If
    End Sub

    ''' <summary>
    ''' Time-based start. No event is needed, so the event tab is hidden. Setting PreviousType to 0
    ''' makes the next switch to single-event rebuild the event frame.
    ''' </summary>
    Private Sub OPT_StartTransient_Time_CheckedChanged(eventSender As Object, eventArgs As EventArgs) Handles OPT_StartTransient_Time.CheckedChanged


        ' The handler runs on both check and uncheck. When unchecked, row 1 of the first transient
        ' grid, columns 1 to Cols-1, is painted white. When checked, LoadTransientFirstRow
        ' restyles that row for a time-based start.
        If OPT_StartTransient_Time.Checked = False Then
            With GRD_TransientData_FirstTransient
                .set_Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, 1, 1, 1, .Cols - 1, System.Drawing.Color.White)
            End With
        Else
            LoadTransientFirstRow(GRD_TransientData_FirstTransient)
        End If

        TAB_Event.Visible = False
        TAB_TransientData_SecondTransient.TabVisible = False
        TAB_TransientData_FirstTransient.text = "Transient"
        PreviousType = 0

        If HighlightOn Then
            ToggleHighlightTwice()
        End If
    End Sub

    ''' <summary>
    ''' The Xt source frame is enabled only when an absolute transient is combined with the
    ''' Cv-constant or Kv-constant loss model. Headers are reloaded in every case so the grid titles
    ''' match the transient type.
    ''' </summary>
    Private Sub OPT_AbsoluteTransient_Absolute_CheckedChanged(eventSender As Object, eventArgs As EventArgs) Handles OPT_AbsoluteTransient_Absolute.CheckedChanged
        If OPT_Loss_CvConstant.Checked Or OPT_Loss_KvConstant.Checked Then
            FRM_XtSource.Enabled = True
        Else
            FRM_XtSource.Enabled = False
        End If

        LoadTransientGridHeaders()
    End Sub

    ''' <summary>
    ''' Relative transients disable the Xt source frame and force the user-defined option. Any
    ''' earlier source choice is therefore dropped before the headers are rebuilt.
    ''' </summary>
    Private Sub OPT_AbsoluteTransient_Relative_CheckedChanged(eventSender As Object, eventArgs As EventArgs) Handles OPT_AbsoluteTransient_Relative.CheckedChanged


        FRM_XtSource.Enabled = False
        OPT_XtSource_User.Checked = True

        LoadTransientGridHeaders()
    End Sub

    ''' <summary>
    ''' Percent-open transients also force the user-defined source. The percent-open grid is
    ''' recolored before the transient headers are reloaded.
    ''' </summary>
    Private Sub OPT_AbsoluteTransient_OpenPct_CheckedChanged(eventSender As Object, eventArgs As EventArgs) Handles OPT_AbsoluteTransient_OpenPct.CheckedChanged


        'disable  pressure loss method frame and set it to user defined
        FRM_XtSource.Enabled = False
        OPT_XtSource_User.Checked = True

        ColorPctOpenGrid()
        LoadTransientGridHeaders()
    End Sub

    ''' <summary>
    ''' Acts only on the check, not the uncheck. IsLoadingUnits is raised only while the combo is
    ''' refilled and is cleared before ValidateControlInputs runs.
    ''' </summary>
    Private Sub OPT_InitialPressure_Head_CheckedChanged(eventSender As Object, eventArgs As EventArgs) Handles OPT_InitialPressure_Head.CheckedChanged
        If OPT_InitialPressure_Head.Checked = True Then
            IsLoadingUnits = True
            ' Code 0 loads head units; the pressure handler below passes 1 for pressure units into
            ' the same combo.
            LoadInitialPressureUnits(0, CMB_InitialPressureUnits, False)
            IsLoadingUnits = False
            ValidateControlInputs()
        End If
    End Sub

    Private Sub OPT_InitialPressure_Pressure_CheckedChanged(eventSender As Object, eventArgs As EventArgs) Handles OPT_InitialPressure_Pressure.CheckedChanged
        If OPT_InitialPressure_Pressure.Checked = True Then
            IsLoadingUnits = True
            LoadInitialPressureUnits(1, CMB_InitialPressureUnits, False)
            IsLoadingUnits = False
            ValidateControlInputs()
        End If
    End Sub

    ''' <summary>
    ''' Fills the length unit combo using unit category code 0.
    ''' </summary>
    Private Sub LoadEquivLengthUnitBox()
        LoadUnitsInCombo(CMB_LengthUnits, 0)
    End Sub

    ''' <summary>
    ''' The three cost handlers read whichever option is now checked rather than their own option.
    ''' Whichever one fires, on check or uncheck, ends with settings for the current choice. The
    ''' cost list and button are enabled only when CostSettings holds monetary data.
    ''' </summary>
    Private Sub OPT_IncludeCost_All_CheckedChanged(eventSender As Object, eventArgs As EventArgs) Handles OPT_IncludeCost_All.CheckedChanged
        If CostSettings.CostDataType = optobjCategoryEnum.optobjCatMonetary Then
            LBL_CostDBDesc.Enabled = True
            LST_CostsInfo.Enabled = True
            BTN_SetJctCost.Enabled = True
        Else
            LBL_CostDBDesc.Enabled = False
            LST_CostsInfo.Enabled = False
            BTN_SetJctCost.Enabled = False
        End If

        ' Each cost choice maps to a fixed pair of codes passed with the selected constraint
        ' count: do-not-include gives -1 and 0, report-only gives 0 and 1, and all gives 1 and 2.
        If OPT_IncludeCost_DoNotInclude.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If

    End Sub

    Private Sub OPT_IncludeCost_CostReportOnly_CheckedChanged(eventSender As Object, eventArgs As EventArgs) Handles OPT_IncludeCost_CostReportOnly.CheckedChanged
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
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If

    End Sub

    ''' <summary>
    ''' Unlike the other two cost handlers, this one always disables the cost list and button,
    ''' whatever the cost data type.
    ''' </summary>
    Private Sub OPT_IncludeCost_DoNotInclude_CheckedChanged(eventSender As Object, eventArgs As EventArgs) Handles OPT_IncludeCost_DoNotInclude.CheckedChanged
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

    ''' <summary>
    ''' Expands or collapses the exit valve group. Checked sets height 85, loads units, enables the
    ''' inputs, and defaults to head when neither back pressure type is chosen. Unchecked sets
    ''' height 26, clears the text, and disables the inputs. Errors are skipped only in EXE_Mode.
    ''' </summary>
    Private Sub CHK_ExitValve_Click() Handles GRP_ExitValve.CheckedChanged
        If EXE_Mode Then On Error Resume Next
        If GRP_ExitValve.AFTCheckBox.CheckState = CheckState.Checked Then
            GRP_ExitValve.Height = 85
            Load_Pressure_Units(CMB_BackPressureUnits)
            LBL_BackPressure.Enabled = True
            TXT_BackPressure.Enabled = True
            Load_Temperature_Units(CMB_BackTemperatureUnits)
            CMB_BackPressureUnits.Enabled = True
            LBL_BackTemperature.Enabled = True
            TXT_BackTemperature.Enabled = True
            CMB_BackTemperatureUnits.Enabled = True
            If OPT_BackPressureType_Head.Checked = False And OPT_BackPressureType_Pressure.Checked = False Then
                OPT_BackPressureType_Head.Checked = True
            End If

        Else
            GRP_ExitValve.Height = 26
            LBL_BackPressure.Enabled = False
            TXT_BackPressure.Text = ""
            TXT_BackPressure.Enabled = False
            ' Calling BindStart then BindEnd with nothing between them rebinds each unit combo
            ' before it is disabled.
            CMB_BackPressureUnits.BindStart()
            CMB_BackPressureUnits.BindEnd()
            CMB_BackPressureUnits.Enabled = False
            LBL_BackTemperature.Enabled = False
            TXT_BackTemperature.Text = ""
            TXT_BackTemperature.Enabled = False
            CMB_BackTemperatureUnits.BindStart()
            CMB_BackTemperatureUnits.BindEnd()
            CMB_BackTemperatureUnits.Enabled = False

        End If

        ' For one application number only, the resistance curve loss option is disabled while the
        ' exit valve is checked.
        Dim whichDLL As String = ""
        Select Case GetAppNumber(whichDLL)
            Case eRENVEVIAApp.RENVEVIA_Fathom
                OPT_Loss_ResistanceCurve.Enabled = Not GRP_ExitValve.AFTChecked
        End Select

        ' Focus moves to the back pressure box only when it can take input, which is the case in
        ' the checked branch.
        With TXT_BackPressure
            If .Enabled And .Visible Then
                .Focus()
            End If
        End With

        ToggleHighlightTwice()

        ' Pipe labels are refreshed only when CurrentJctIndex is above zero.
        If CurrentJctIndex > 0 Then
            SetConnectedPipeLabels()
        End If

    End Sub

    ''' <summary>
    ''' A double-click on the curve acts like pressing Update Graph, but only while that button is
    ''' enabled.
    ''' </summary>
    Private Sub GRA_Curve_DoubleClick(eventSender As Object, eventArgs As EventArgs)
        If BTN_UpdateGraph.Enabled = True Then
            BTN_UpdateGraph_Click(BTN_UpdateGraph, New System.EventArgs())
        End If
    End Sub

    ''' <summary>
    ''' A right-button press shows pop-up data for the downstream pipe. The number is read from
    ''' LBL_ConnectedPipe_Downstream, not from this label. Text that CInt cannot parse throws an
    ''' exception, the empty Catch absorbs it, and no tooltip appears.
    ''' </summary>
    Private Sub LBL_DownstreamPipe_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles LBL_DownstreamPipe.MouseDown

        Dim Index As Integer
        Dim ex As Exception
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then

            Try

                Index = CInt(LBL_ConnectedPipe_Downstream.Text)
                globalToolTipShow(objtypesEnum.objtypePipe, Index, LBL_ConnectedPipe_Downstream, PopUpConstants.popupSelectData, False)

            Catch ex

            End Try
        End If

    End Sub

    ''' <summary>
    ''' Releasing the right button hides the tooltip that the matching MouseDown showed.
    ''' </summary>
    Private Sub LBL_DownstreamPipe_MouseUp(eventSender As Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles LBL_DownstreamPipe.MouseUp

        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
            globalToolTip.Hide()
        End If

    End Sub

    ''' <summary>
    ''' Same as the downstream handler, using the upstream connected-pipe label's number. Unparsable
    ''' text shows nothing.
    ''' </summary>
    Private Sub LBL_UpstreamPipe_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles LBL_UpstreamPipe.MouseDown

        Dim Index As Integer
        Dim ex As Exception
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then

            Try

                Index = CInt(LBL_ConnectedPipe_Upstream.Text)
                globalToolTipShow(objtypesEnum.objtypePipe, Index, LBL_ConnectedPipe_Upstream, PopUpConstants.popupSelectData, False)

            Catch ex

            End Try
        End If

    End Sub

    Private Sub LBL_UpstreamPipe_MouseUp(eventSender As Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles LBL_UpstreamPipe.MouseUp

        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
            globalToolTip.Hide()
        End If

    End Sub

    ''' <summary>
    ''' Right-clicking the number label itself shows that pipe's data. CInt runs twice on the same
    ''' text, so a bad value throws before the tooltip call.
    ''' </summary>
    Private Sub LBL_ConnectedPipe_Downstream_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles LBL_ConnectedPipe_Downstream.MouseDown

        Dim Index As Integer
        Dim ex As Exception
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then

            Try

                Index = CInt(LBL_ConnectedPipe_Downstream.Text)
                globalToolTipShow(objtypesEnum.objtypePipe, CInt(LBL_ConnectedPipe_Downstream.Text), LBL_ConnectedPipe_Downstream, PopUpConstants.popupSelectData, False)

            Catch ex

            End Try
        End If

    End Sub
    Private Sub LBL_ConnectedPipe_Downstream_MouseUp(eventSender As Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles LBL_ConnectedPipe_Downstream.MouseUp

        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
            globalToolTip.Hide()
        End If

    End Sub
    ''' <summary>
    ''' Upstream counterpart of the handler above, with the same parse-and-swallow behavior.
    ''' </summary>
    Private Sub LBL_ConnectedPipe_Upstream_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles LBL_ConnectedPipe_Upstream.MouseDown

        Dim Index As Integer
        Dim ex As Exception
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then

            Try

                Index = CInt(LBL_ConnectedPipe_Upstream.Text)
                globalToolTipShow(objtypesEnum.objtypePipe, CInt(LBL_ConnectedPipe_Upstream.Text), LBL_ConnectedPipe_Upstream, PopUpConstants.popupSelectData, False)

            Catch ex

            End Try
        End If

    End Sub
    Private Sub LBL_ConnectedPipe_Upstream_MouseUp(eventSender As Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles LBL_ConnectedPipe_Upstream.MouseUp

        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
            globalToolTip.Hide()
        End If

    End Sub

    ''' <summary>
    ''' Stores the combo index when a dropdown in the constants grid closes, so it can be read after
    ''' the edit.
    ''' </summary>
    Private Sub GRD_Constants_ComboCloseUp(eventSender As Object, eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Constants.ComboCloseUp
        NewGridComboIndex = GRD_Constants.ComboIndex
    End Sub

    ''' <summary>
    ''' The label switches between Kv and Cv on both check and uncheck. The rest runs only when Kv
    ''' is checked, in this order: arrange the layout, check the custom list unless loading, set the
    ''' Kv fields, then check the transient tab.
    ''' </summary>
    Private Sub OPT_Loss_KvConstant_CheckedChanged(eventSender As Object, eventArgs As EventArgs)
        If EXE_Mode Then On Error Resume Next
        If OPT_Loss_KvConstant.Checked Then
            LBL_CharacteristicCV.Text = "Full Open Kv:"
        Else
            LBL_CharacteristicCV.Text = "Full Open Cv:"
        End If

        If OPT_Loss_KvConstant.Checked = False Then Exit Sub

        ArrangeFormForLossModel()

        If LoadFlag = False Then
            ChkCustomVal(CMB_CustomList)
        End If

        SetLossModelFields(lossModelEnum.lossModelKv_metric)

        CheckTransientOnTab() 'must come before toggle highlight
        ToggleHighlightTwice()

    End Sub

    ''' <summary>
    ''' When the angle is the same on both sides, the outlet box is disabled and the inlet box
    ''' enabled. When unchecked, the outlet box is enabled and seeded with the inlet text so it
    ''' starts equal. Indeterminate does nothing before the loss model is reconfigured.
    ''' </summary>
    Private Sub CHK_AngleSame_CheckedChanged(eventSender As Object, eventArgs As EventArgs)

        Select Case CHK_AngleSame.CheckState
            Case System.Windows.Forms.CheckState.Checked 'if angle is constant then disable the out textbox
                CommonControls.EnableTextBox(TXT_OutletAngle, False, False, True)
                CommonControls.EnableTextBox(TXT_InletAngle, True, True, False)
            Case System.Windows.Forms.CheckState.Unchecked 'if angle is variable then enable the out textbox
                CommonControls.EnableTextBox(TXT_OutletAngle, True, True, False)
                TXT_OutletAngle.Text = TXT_InletAngle.Text
                With TXT_OutletAngle
                    If .Enabled And .Visible Then
                        .Focus()
                    End If
                End With
        End Select

        ConfigureRedPortLossModel(False)

    End Sub

    Private Sub CMB_RedPortType_Leave(eventSender As Object, eventArgs As EventArgs)
        ConfigureRedPortLossModel(False)
    End Sub

    ''' <summary>
    ''' While LoadFlag is set, the change is ignored. Otherwise SymetricReduction runs before the
    ''' loss model is reconfigured, so the model sees the adjusted port data.
    ''' </summary>
    Private Sub CMB_RedPortType_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs)

        If LoadFlag Then
            Exit Sub
        Else
            SymetricReduction()
            ConfigureRedPortLossModel(False)
        End If

    End Sub

    ''' <summary>
    ''' Starts the flyout timer when the pointer enters the port type image.
    ''' </summary>
    Private Sub IMG_RedPortType_MouseEnter(eventSender As Object, eventArgs As EventArgs)
        TIM_Flyout.Start()
    End Sub

    ''' <summary>
    ''' Each of these port-data events reconfigures the reduced port loss model, so it tracks
    ''' diameter, angle and unit edits.
    ''' </summary>
    Private Sub TXT_PortDia_Leave(eventSender As Object, eventArgs As EventArgs)
        ConfigureRedPortLossModel(False)
    End Sub

    Private Sub TXT_InletAngle_KeyUp(eventSender As Object, eventArgs As EventArgs)
        ConfigureRedPortLossModel(False)
    End Sub

    Private Sub TXT_OutletAngle_KeyUp(eventSender As Object, eventArgs As EventArgs)
        ConfigureRedPortLossModel(False)
    End Sub

    Private Sub CMB_RedPortUnits_Leave(eventSender As Object, eventArgs As EventArgs)
        ConfigureRedPortLossModel(False)
    End Sub

    ''' <summary>
    ''' Sets the Enter key to close the form only if the preference asks for it. Two build strings
    ''' are then captured from FormJctObj before any user edit: one with the second flag False and
    ''' one with it True.
    ''' </summary>
    Private Sub ValveForm_Load(eventSender As Object, eventArgs As EventArgs) Handles MyBase.Load


        If GeneralPref.EnterToCloseForm Then
            Me.AcceptButton = BTN_OK
        Else
            Me.AcceptButton = Nothing
        End If

        CommonControls.SetFonts(Me)

        SuppressClearOutput = True

        FullBuildStringUponFormEntry = FormJctObj.BuildData(False, False)

        OutputDependentBuildStringUponEntry = FormJctObj.BuildData(False, True)

    End Sub


    ''' <summary>
    ''' Grid cell editors share the mEditGrid context menu in place of the default one.
    ''' </summary>
    Private Sub GRD_TransientData_FirstTransient_SetupEditor(eventSender As Object, eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_TransientData_FirstTransient.SetupEditor
        GRD_TransientData_FirstTransient.Editor.ContextMenuStrip = mEditGrid
    End Sub

    Private Sub GRD_TransientData_SecondTransient_SetupEditor(eventSender As Object, eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_TransientData_SecondTransient.SetupEditor
        GRD_TransientData_SecondTransient.Editor.ContextMenuStrip = mEditGrid
    End Sub

    Private Sub GRD_PctOpen_SetupEditor(eventSender As Object, eventArgs As C1.Win.C1FlexGrid.RowColEventArgs)
        GRD_PctOpen.Editor.ContextMenuStrip = mEditGrid
    End Sub

    ''' <summary>
    ''' Keeps the two tab strips paired: selecting an event tab selects the matching transient data
    ''' tab. Any other state falls back to the first tab.
    ''' </summary>
    Private Sub TAB_Event_Click(eventSender As Object, eventArgs As EventArgs) Handles TAB_Event.Click

        If TAB_Event_FirstEvent.IsSelected = True Then
            TAB_TransientData.SelectedTab = TAB_TransientData_FirstTransient
        ElseIf TAB_Event_SecondEvent.IsSelected = True Then
            TAB_TransientData.SelectedTab = TAB_TransientData_SecondTransient
        Else
            TAB_TransientData.SelectedTab = TAB_TransientData_FirstTransient
        End If
    End Sub
    ''' <summary>
    ''' The reverse pairing: the transient data tab drives the event tab, again falling back to the
    ''' first.
    ''' </summary>
    Private Sub TAB_TransientData_Click(eventSender As Object, eventArgs As EventArgs) Handles TAB_TransientData.Click
        If TAB_TransientData_FirstTransient.IsSelected = True Then
            TAB_Event.SelectedTab = TAB_Event_FirstEvent
        ElseIf TAB_TransientData_SecondTransient.IsSelected = True Then
            TAB_Event.SelectedTab = TAB_Event_SecondEvent
        Else
            TAB_Event.SelectedTab = TAB_Event_FirstEvent
        End If
    End Sub

    ''' <summary>
    ''' Under Darby 3-K with a library type, Delete and Insert are blocked unless the user-defined
    ''' source is checked. Under adjusted equivalent length, they are always blocked.
    ''' SuppressKeyPress stops the key from reaching the box; setting KeyCode to 0 changes only the
    ''' local copy.
    ''' </summary>
    Private Sub TXT_Loss2_KeyDown(eventSender As Object, eventArgs As System.Windows.Forms.KeyEventArgs)
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        If OPT_ValveSource_Darby3K.Checked Then
            If (KeyCode = System.Windows.Forms.Keys.Delete Or KeyCode = System.Windows.Forms.Keys.Insert) AndAlso (CMB_AltLoss.RENVEVIAListSelectedValue <> LossMethodType.LossMethodType_3K_user) AndAlso OPT_ValveSource_User.Checked = False Then
                ShowMessage("3-K valve losses cannot be modified. To enter custom loss coefficients select the User Defined 3-K type.", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, Me, -1, System.Windows.Forms.MessageBoxDefaultButton.Button1, Nothing, 0)
                KeyCode = 0
                eventArgs.SuppressKeyPress = True
            End If
        ElseIf OPT_ValveSource_EquivLength.Checked Then
            If KeyCode = System.Windows.Forms.Keys.Delete Or KeyCode = System.Windows.Forms.Keys.Insert Then
                ShowMessage("Adjusted Equivalent Length valve losses cannot be modified.", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, Me, -1, System.Windows.Forms.MessageBoxDefaultButton.Button1, Nothing, 0)
                KeyCode = 0
                eventArgs.SuppressKeyPress = True
            End If
        Else
        End If

    End Sub

    ''' <summary>
    ''' Character-level guard, attached here to the adjusted length box. Under the same conditions
    ''' as above, the typed character becomes code 0 and Handled is set, so the box ignores it.
    ''' </summary>
    Private Sub TXT_Loss2_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TXT_AdjustedLengthVal.KeyPress

        Dim KeyAscii As Integer = Convert.ToInt32(eventArgs.KeyChar)

        If OPT_ValveSource_Darby3K.Checked Then
            If (CMB_AltLoss.RENVEVIAListSelectedValue <> LossMethodType.LossMethodType_3K_user) AndAlso OPT_ValveSource_User.Checked = False Then
                ShowMessage("3-K valve losses cannot be modified. To enter custom loss coefficients select the User Defined 3-K type.", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, Me, -1, System.Windows.Forms.MessageBoxDefaultButton.Button1, Nothing, 0)
                KeyAscii = 0
            End If
        ElseIf OPT_ValveSource_EquivLength.Checked Then
            ShowMessage("Adjusted Equivalent Length valve losses cannot be modified.", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, Me, -1, System.Windows.Forms.MessageBoxDefaultButton.Button1, Nothing, 0)
            KeyAscii = 0
        Else
        End If

        ' The character is written back in every case. For allowed keys this is the original
        ' character, since KeyAscii is unchanged.
        eventArgs.KeyChar = Convert.ToChar(KeyAscii)

        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Same Delete/Insert guard for the third loss box, applied only under Darby 3-K. Equivalent
    ''' length does not block here.
    ''' </summary>
    Private Sub TXT_Loss3_KeyDown(eventSender As Object, eventArgs As System.Windows.Forms.KeyEventArgs)
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        If OPT_ValveSource_Darby3K.Checked Then
            If (KeyCode = System.Windows.Forms.Keys.Delete Or KeyCode = System.Windows.Forms.Keys.Insert) AndAlso (CMB_AltLoss.RENVEVIAListSelectedValue <> LossMethodType.LossMethodType_3K_user) AndAlso OPT_ValveSource_User.Checked = False Then
                ShowMessage("3-K valve losses cannot be modified. To enter custom loss coefficients select the User Defined 3-K type.", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, Me, -1, System.Windows.Forms.MessageBoxDefaultButton.Button1, Nothing, 0)
                KeyCode = 0
                eventArgs.SuppressKeyPress = True
            End If
        Else
        End If

    End Sub

    ''' <summary>
    ''' Blocks typing in the third loss box for non-user 3-K types only.
    ''' </summary>
    Private Sub TXT_Loss3_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Convert.ToInt32(eventArgs.KeyChar)

        If OPT_ValveSource_Darby3K.Checked Then
            If (CMB_AltLoss.RENVEVIAListSelectedValue <> LossMethodType.LossMethodType_3K_user) AndAlso OPT_ValveSource_User.Checked = False Then
                ShowMessage("3-K valve losses cannot be modified. To enter custom loss coefficients select the User Defined 3-K type.", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, Me, -1, System.Windows.Forms.MessageBoxDefaultButton.Button1, Nothing, 0)
                KeyAscii = 0
            End If
        Else
        End If

        eventArgs.KeyChar = Convert.ToChar(KeyAscii)

        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Fills the loss boxes for the newly selected loss type. All five boxes are cleared first so
    ''' no stale values remain. A negative selection exits with the boxes empty.
    ''' </summary>
    Private Sub CMB_AltLoss_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles CMB_AltLoss.SelectedIndexChanged
        Dim K1 As Single
        Dim K2 As Single
        Dim K3 As Single
        Dim L As Single
        Dim LAdj As Single
        Dim LengthLossType As Integer
        Dim UpstreamPipe As Integer

        TXT_Loss.Text = ""
        TXT_Loss2.Text = ""
        TXT_Loss3.Text = ""
        TXT_LengthVal.Text = ""
        TXT_AdjustedLengthVal.Text = ""

        LengthLossType = CMB_AltLoss.RENVEVIAListSelectedValue
        If LengthLossType < 0 Then
            Exit Sub
        End If

        Select Case LocalAltLossFactorMethod
            Case GlobalDeclarations.alternateLossMethodEnum.alternateLossMethod3K
                ' A library 3-K type loads K1, K2 and K3 into the three boxes. The user-defined
                ' 3-K type leaves them empty for manual entry.
                If LengthLossType <> LossMethodType.LossMethodType_3K_user Then
                    Junction_Mod.Darby3KLossTypeValues_Valves(LengthLossType, K1, K2, K3)
                    TXT_Loss.Text = ToSTR(K1)
                    TXT_Loss2.Text = ToSTR(K2)
                    TXT_Loss3.Text = ToSTR(K3)
                Else
                    TXT_Loss.Text = ""
                    TXT_Loss2.Text = ""
                    TXT_Loss3.Text = ""
                End If
            Case GlobalDeclarations.alternateLossMethodEnum.alternateLossMethodEquivLength, GlobalDeclarations.alternateLossMethodEnum.alternateLossMethodEquivLengthAlt
                ' Type 3 leaves both length boxes empty. Any other type needs an upstream pipe: an
                ' index of 0 or less shows N/A in both boxes.
                If LengthLossType <> 3 Then
                    UpstreamPipe = FormJctObj.GetUpstreamPipeIndex(False)
                    If UpstreamPipe > 0 Then
                        If PipeObj(UpstreamPipe).RoughnessType = 3 Then
                            'If the pipe roughness type is nikuradse, we do not
                            'want to use any equivalent length table values.
                            'since these depend on roughness.
                            Junction_Mod.EquivLengthLossTypeValues_Valves(LengthLossType, PipeObj(UpstreamPipe).IDFeet(diaChangeEnum.diaSolverReduced) * 12, L, LAdj, PipeObj(UpstreamPipe).Roughness)
                        Else
                            ' The pipe diameter in feet times 12 is passed, for example 0.5 ft
                            ' gives 6. A fixed 120 is passed as the last argument when the
                            ' roughness type is not 3.
                            Junction_Mod.EquivLengthLossTypeValues_Valves(LengthLossType, PipeObj(UpstreamPipe).IDFeet(diaChangeEnum.diaSolverReduced) * 12, L, LAdj, 120)
                        End If

                        ' A negative L returned by the lookup shows N/A for both lengths instead
                        ' of a number.
                        If L < 0 Then
                            TXT_LengthVal.Text = GetSpecialOutputTextNA()
                            TXT_AdjustedLengthVal.Text = GetSpecialOutputTextNA()
                        Else
                            TXT_LengthVal.Text = ToSTR(L)
                            TXT_AdjustedLengthVal.Text = ToSTR(LAdj)
                        End If
                    Else
                        TXT_LengthVal.Text = GetSpecialOutputTextNA()
                        TXT_AdjustedLengthVal.Text = GetSpecialOutputTextNA()
                    End If
                    ' The lengths are converted for display after filling, including when N/A was
                    ' written.
                    ConvertEquivLengthUnitsForForm(True)
                Else
                    TXT_LengthVal.Text = ""
                    TXT_AdjustedLengthVal.Text = ""
                End If
            Case Else
        End Select

        If HighlightOn Then
            ToggleHighlightTwice()
        End If

    End Sub

End Class
