' Handles events on the pump junction form: the two transient data grids, the two event-parameter
' combos, the pump curve axis limits, the speed and impeller configuration combos, the sizing,
' cost and constraint options, and the check valve close-velocity frame. Most handlers read or
' write the pump held in FormJctObj.JPump, and graph limits go to the configuration selected by
' CurrentConfig. The axis textboxes store a positive limit at once and turn on the three update
' buttons. Each update button then redraws the curves and turns all three buttons off again. A
' speed selection repopulates the impeller combo and picks its first entry; an impeller value
' above zero becomes CurrentConfig and is loaded.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Math
Imports C1.Win.C1FlexGrid

Partial Friend Class Pump_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm
    Implements iSpecWinCurveData
    Implements iCommonJunctionTransientform


#Region "Event Handlers"
    ''' <summary>
    ''' Maps the selected sizing option index (0, 1 or 2) onto the pump's OptimizeFlag. Any other
    ''' result from GetOption leaves the flag unchanged. In EXE_Mode, errors are skipped rather than
    ''' raised.
    ''' </summary>
    Private Sub TransferOptimizationData()
        If EXE_Mode Then On Error Resume Next
        With FormJctObj.JPump
            Select Case GetOption(FRM_Sizing, -1)
                Case 0
                    .OptimizeFlag = optobjMandatoryNoObjective
                Case 1
                    .OptimizeFlag = optobjMandatoryObjective
                Case 2
                    .OptimizeFlag = optobjNonMandatoryObjective
            End Select
        End With
    End Sub
    ''' <summary>
    ''' Shows or hides the configuration combos and labels together, then adjusts the layout for
    ''' compressor maps and resizes the curve frame.
    ''' </summary>
    Private Sub ShowConfigCombos(ByRef State As Boolean)
        CMB_PumpConfig_RPM.Visible = State
        CMB_PumpConfig_Impeller.Visible = State
        LBL_RPM.Visible = State
        LBL_ImpellerDia.Visible = State
        LBL_ConfigName.Visible = State
        LBL_ConfigNameHeader.Visible = State

        ' A compressor map has only a speed choice, so the impeller row is hidden and the
        ' configuration name moves up into its slot. This applies whether State is True or False.
        If OPT_Type_CompressorMap.Checked OrElse FormJctObj.JPump.PumpCategory = PumpCategoryEnum.CompressorMap Then
            LBL_RPM.Text = "Speed:"
            LBL_RPM.Width = 43
            LBL_ImpellerDia.Visible = False
            CMB_PumpConfig_Impeller.Visible = False
            LBL_ConfigNameHeader.Top = LBL_ImpellerDia.Top
            LBL_ConfigName.Top = CMB_PumpConfig_Impeller.Top
        End If

        ' The frame is 32 pixels taller and the curve tab sits 28 pixels lower when the combos
        ' show, leaving room for them.
        If State = False Then
            FRM_PumpCurve.Height = 330
            TAB_Curve.Top = 75
        Else
            FRM_PumpCurve.Height = 362
            TAB_Curve.Top = 103
        End If

        ' Runs on every call, so this option always sits 20 pixels below the fixed pressure rise
        ' option.
        OPT_Type_FixedCompressionRatio.Top = OPT_Type_PressureRiseFixed.Top + 20

    End Sub
    ''' <summary>
    ''' Puts icon 11 on the variable speed tab when speed differs from the default. For example,
    ''' fixed speed with "95" shows the icon, while "" or "100" clears it. The comparison is on
    ''' text, so "100.0" also shows it.
    ''' </summary>
    Private Sub CheckVariableSpeedOnTab()

        With TAB_VariableSpeed

            .Text = TAB_VariableSpeed.Text.Trim


            Select Case GetOption(FRM_Speed, -1)
                Case 0 'Fixed
                    If String.IsNullOrEmpty(TXT_Speed.Text) = False And TXT_Speed.Text <> "100" Then
                        .ImageIndex = 11
                    Else
                        .ImageIndex = -1
                    End If

                Case 1 'Variable
                    .ImageIndex = 11
            End Select

        End With
    End Sub
#End Region
#Region "iCommonJunctionEventHandlers"

    Private Sub GRD_TransientData_FirstTransient_BeforeEdit(sender As System.Object, e As RowColEventArgs) Handles GRD_TransientData_FirstTransient.BeforeEdit

        ' With a time-based start, rows 0 and 1 are locked; otherwise only row 0 is. The check is
        ' on the row only.
        If e.Row < If(OPT_StartTransient_Time.Checked, 2, 1) Then
            'Disable any editing in the first row (time or event) or in the first column
            e.Cancel = True
            Return
        Else
        End If


    End Sub
    Private Sub GRD_TransientData_SecondTransient_BeforeEdit(sender As System.Object, e As RowColEventArgs) Handles GRD_TransientData_SecondTransient.BeforeEdit

        ' Only column 0 is locked in this grid; every row can be edited.
        If e.Col < 1 Then
            'Disable any editing in the first row (time or event) or in the first column
            e.Cancel = True
            Return
        Else
        End If


    End Sub
    ''' <summary>
    ''' Empty text is accepted as is. Non-numeric text is refused and the editor stays open. A
    ''' negative value in column 2 is refused only when the transient is time-based, speed is fixed
    ''' and the MC hydraulic model is selected.
    ''' </summary>
    Private Sub GRD_TransientData_FirstTransient_ValidateEdit(sender As System.Object, e As C1.Win.C1FlexGrid.ValidateEditEventArgs)

        Dim Message As String
        With GRD_TransientData_FirstTransient

            If Not String.IsNullOrEmpty(.EditText) Then
                Dim sText As String = CType(.EditText, String)
                ' The literal 0 only takes TryParse's output, so the parsed value is discarded
                ' here and converted again below.
                If Double.TryParse(sText, 0) = False Then
                    Message = "Only real numbers are allowed. Please enter a new value."
                    ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                    e.Cancel = True
                    Return
                End If
                If OPT_Trans_vTime.Checked And OPT_Speed_Fixed.Checked And OPT_HydroModel_MC.Checked Then
                    If CType(.EditText, Double) < 0 And .Col = 2 Then
                        Message = "Only positive numbers are allowed for Speed with a Standard Pump Curve. Please enter a new value."
                        ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                        e.Cancel = True
                        Return
                    End If
                End If
            End If

            ' Reached only when every check passed, so the edit is committed.
            e.Cancel = False


        End With

    End Sub
    ''' <summary>
    ''' Applies the same validation rules as the first transient grid, but to the second grid.
    ''' </summary>
    Private Sub GRD_TransientData_SecondTransient_ValidateEdit(sender As System.Object, e As C1.Win.C1FlexGrid.ValidateEditEventArgs)

        Dim Message As String
        With GRD_TransientData_SecondTransient

            If Not String.IsNullOrEmpty(.EditText) Then
                Dim sText As String = CType(.EditText, String)
                If Double.TryParse(sText, 0) = False Then
                    Message = "Only real numbers are allowed. Please enter a new value."
                    ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                    e.Cancel = True
                    Return
                End If
                If OPT_Trans_vTime.Checked And OPT_Speed_Fixed.Checked And OPT_HydroModel_MC.Checked Then
                    If CType(.EditText, Double) < 0 And .Col = 2 Then
                        Message = "Only positive numbers are allowed for Speed with a Standard Pump Curve. Please enter a new value."
                        ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                        e.Cancel = True
                        Return
                    End If
                End If
            End If

            e.Cancel = False

        End With

    End Sub
    ''' <summary>
    ''' Shows the shared grid edit menu just below the clicked button. The add-time item and its
    ''' separator show only for time-based transients and are reset on every click.
    ''' </summary>
    Private Sub BTN_EditTransGrid_FirstTransient_Click(sender As System.Object, e As System.EventArgs)

        If OPT_Trans_vTime.Checked Then
            ToolStripSeparator1.Visible = True
            mAddTime.Visible = True
            mAddTime.Enabled = True
        Else
            ToolStripSeparator1.Visible = False
            mAddTime.Visible = False
        End If

        mEditGrid.Show(CType(sender, System.Windows.Forms.Control), 0, CType(sender, Button).Height)

    End Sub
    ''' <summary>
    ''' Prepares the same shared menu as the first transient's button, so the menu's visibility is
    ''' recomputed for whichever grid's button was clicked.
    ''' </summary>
    Private Sub BTN_EditTransGrid_SecondTransient_Click(sender As System.Object, e As System.EventArgs)

        If OPT_Trans_vTime.Checked Then
            ToolStripSeparator1.Visible = True
            mAddTime.Visible = True
            mAddTime.Enabled = True
        Else
            ToolStripSeparator1.Visible = False
            mAddTime.Visible = False
        End If

        mEditGrid.Show(CType(sender, System.Windows.Forms.Control), 0, CType(sender, Button).Height)

    End Sub
    ''' <summary>
    ''' Enables only the frame of the selected tab, so only one transient grid accepts input at a
    ''' time.
    ''' </summary>
    Private Sub TAB_TransientData_FirstTransient_Click(sender As System.Object, e As System.EventArgs) Handles TAB_TransientData_FirstTransient.Click
        FRM_TransientTab_FirstTransient.Enabled = True
        FRM_TransientTab_SecondTransient.Enabled = False
    End Sub
    Private Sub TAB_TransientData_SecondTransient_Click(sender As System.Object, e As System.EventArgs) Handles TAB_TransientData_SecondTransient.Click
        FRM_TransientTab_FirstTransient.Enabled = False
        FRM_TransientTab_SecondTransient.Enabled = True
    End Sub
    Private Sub BTN_ShowGraph_FirstTransient_Click(sender As System.Object, e As System.EventArgs) Handles BTN_ShowGraph_FirstTransient.Click
        ' Index 0 selects the first transient's data for the graph; the second transient's button
        ' passes 1.
        UpdateTransGraph(0)
    End Sub
    Private Sub BTN_ShowGraph_SecondTransient_Click(sender As System.Object, e As System.EventArgs) Handles BTN_ShowGraph_SecondTransient.Click
        UpdateTransGraph(1)
    End Sub
    Private Sub CMB_EventParameter_FirstEvent_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CMB_EventParameter_FirstEvent.SelectedIndexChanged

        ' Index 0 restores the tall layout (370/300). Any other choice shrinks the frames to
        ' 240/170. In the dual modes, the frames shrink only if the other event's combo is also
        ' off index 0. For example, dual cyclic with first=2 and second=0 stays tall.
        If CMB_EventParameter_FirstEvent.SelectedIndex = 0 Then 'Add the Additional space back
            FRM_Event.Height = 370
            TAB_Event.Height = 300
        Else
            If OPT_StartTransient_DualCyclic.Checked Or OPT_StartTransient_DualSequential.Checked Then

                If CMB_EventParameter_SecondEvent.SelectedIndex <> 0 Then

                    FRM_Event.Height = 240
                    TAB_Event.Height = 170
                End If
            Else
                FRM_Event.Height = 240
                TAB_Event.Height = 170
            End If
        End If


        With CMB_EventParameter_FirstEvent

            If .SelectedIndex >= 0 Then

                ' Builds the event fields for the first event (slot 0) from the selected list
                ' value.
                LoadFieldsforEvent(CMB_EventParameter_FirstEvent.RENVEVIAListSelectedValue, FRM_EventTab_FirstEvent, Me, 0)
                ' While LoadFlag is set, each event panel in the tab is made 36 pixels shorter
                ' after its fields are built.
                If LoadFlag Then
                    For Each EventUC As System.Windows.Forms.Control In FRM_EventTab_FirstEvent.Controls
                        If TypeOf (EventUC) Is EventPanel_UC Then
                            With EventUC
                                .Height -= 36
                            End With
                        End If
                    Next
                End If
            End If

        End With

    End Sub
    Private Sub CMB_EventParameter_SecondEvent_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CMB_EventParameter_SecondEvent.SelectedIndexChanged
        ' Uses the same height rules as the first event combo, testing the first event's selection
        ' in the dual modes.
        If CMB_EventParameter_SecondEvent.SelectedIndex = 0 Then 'Add the Additional space back
            FRM_Event.Height = 370
            TAB_Event.Height = 300
        Else
            If OPT_StartTransient_DualCyclic.Checked Or OPT_StartTransient_DualSequential.Checked Then
                If CMB_EventParameter_FirstEvent.SelectedIndex <> 0 Then

                    FRM_Event.Height = 240
                    TAB_Event.Height = 170
                End If
            Else
                FRM_Event.Height = 240
                TAB_Event.Height = 170
            End If
        End If

        With CMB_EventParameter_SecondEvent
            If .SelectedIndex >= 0 Then

                ' Builds the fields for the second event (slot 1) in its own tab.
                LoadFieldsforEvent(CMB_EventParameter_SecondEvent.RENVEVIAListSelectedValue, FRM_EventTab_SecondEvent, Me, 1)
                If LoadFlag Then
                    For Each EventUC As System.Windows.Forms.Control In FRM_EventTab_SecondEvent.Controls
                        If TypeOf (EventUC) Is EventPanel_UC Then
                            With EventUC
                                .Height -= 36
                            End With
                        End If
                    Next
                End If
            End If

        End With
    End Sub
    ''' <summary>
    ''' The label holds the connected pipe's number, which is converted to a pipe index. The jump
    ''' button's handler is reused so the jump follows that same path.
    ''' </summary>
    Private Sub LBL_ConnectedPipe_Downstream_DoubleClick(sender As System.Object, e As System.EventArgs) Handles LBL_ConnectedPipe_Downstream.DoubleClick

        'Added double-click to load connected downstream Pipe and select it in the workspace
        If LBL_ConnectedPipe_Downstream.Text = "None" Then Return

        JumpToPipeIndex = PipeIndexFromTag(CInteger(LBL_ConnectedPipe_Downstream.Text))
        BTN_Jump_Click(BTN_Jump, New EventArgs)

    End Sub
    Private Sub LBL_ConnectedPipe_Upstream_DoubleClick(sender As System.Object, e As System.EventArgs) Handles LBL_ConnectedPipe_Upstream.DoubleClick

        'Added double-click to load connected upstream Pipe and select it in the workspace
        If LBL_ConnectedPipe_Upstream.Text = "None" Then Return

        JumpToPipeIndex = PipeIndexFromTag(CInteger(LBL_ConnectedPipe_Upstream.Text))
        BTN_Jump_Click(BTN_Jump, New EventArgs)
    End Sub



    Private Sub CMB_PumpConfig_Impeller_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)


        If EXE_Mode Then On Error Resume Next

        With CMB_PumpConfig_Impeller

            ' Only positive list values count as configurations; zero or negative selections leave
            ' CurrentConfig and the loaded data as they are.
            If .RENVEVIAListSelectedValue > 0 Then
                FormJctObj.JPump.CurrentConfig = .RENVEVIAListSelectedValue
                LoadCurrentConfig()

            End If
        End With


    End Sub

    Private Sub CMB_PumpConfig_RPM_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)


        If EXE_Mode Then On Error Resume Next

        ' Mode 1 repopulates the impeller combo for the chosen speed. Its first entry is selected
        ' so a configuration is picked without a second click.
        LoadConfigCombos(1)
        If CMB_PumpConfig_Impeller.RENVEVIAList.Count > 0 Then
            CMB_PumpConfig_Impeller.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Stores this textbox's limit as the current configuration's maximum graph X, redraws the
    ''' curves and turns off all three update buttons until a limit changes again. No configuration
    ''' means the redraw uses the existing limit.
    ''' </summary>
    Private Sub BTN_UpdateGraph_Efficiency_Click(sender As System.Object, e As System.EventArgs)
        With FormJctObj.JPump
            If .CurrentConfig > 0 Then .PumpConfig(.CurrentConfig).MaxGraphX = CSingle(TXT_MaxAxisValue_Efficiency.Text)
        End With
        UpdatePumpCurveGraph(False)
        BTN_UpdateGraph_Pump.Enabled = False
        BTN_UpdateGraph_NPSHR.Enabled = False
        BTN_UpdateGraph_Efficiency.Enabled = False
    End Sub

    ''' <summary>
    ''' Applies the NPSHR textbox's limit the same way as the efficiency update button does.
    ''' </summary>
    Private Sub BTN_UpdateGraph_NPSHR_Click(sender As System.Object, e As System.EventArgs)
        With FormJctObj.JPump
            If .CurrentConfig > 0 Then .PumpConfig(.CurrentConfig).MaxGraphX = CSingle(TXT_MaxAxisValue_NPSHR.Text)
        End With
        UpdatePumpCurveGraph(False)

        BTN_UpdateGraph_Pump.Enabled = False
        BTN_UpdateGraph_NPSHR.Enabled = False
        BTN_UpdateGraph_Efficiency.Enabled = False
    End Sub

    ''' <summary>
    ''' Applies the pump curve textbox's limit the same way as the other two update buttons do.
    ''' </summary>
    Private Sub BTN_UpdateGraph_Pump_Click(sender As System.Object, e As System.EventArgs)
        With FormJctObj.JPump
            If .CurrentConfig > 0 Then .PumpConfig(.CurrentConfig).MaxGraphX = CSingle(TXT_MaxAxisValue_Pump.Text)
        End With
        UpdatePumpCurveGraph(False)
        BTN_UpdateGraph_Pump.Enabled = False
        BTN_UpdateGraph_NPSHR.Enabled = False
        BTN_UpdateGraph_Efficiency.Enabled = False
    End Sub
    ''' <summary>
    ''' Keeps the three axis limits equal. A positive value is stored in the current configuration,
    ''' copied into the other two boxes and turns on the update buttons.
    ''' </summary>
    Private Sub TXT_MaxAxisValue_Efficiency_TextChanged(sender As System.Object, e As System.EventArgs)
        If EXE_Mode Then On Error Resume Next

        Dim temp As Single
        With TXT_MaxAxisValue_Efficiency
            ' In EXE_Mode, text that cannot convert leaves temp at 0, so the check below skips
            ' everything. "0" or "-5" are skipped the same way, and the buttons stay as they were.
            temp = CSingle(.Text)
            If temp > 0 Then
                With FormJctObj.JPump
                    If .CurrentConfig > 0 Then .PumpConfig(.CurrentConfig).MaxGraphX = temp
                End With

                TXT_MaxAxisValue_Pump.Text = .Text
                TXT_MaxAxisValue_NPSHR.Text = .Text

                BTN_UpdateGraph_Pump.Enabled = True
                BTN_UpdateGraph_NPSHR.Enabled = True
                BTN_UpdateGraph_Efficiency.Enabled = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' Follows the same rules as the efficiency limit, copying the value into the pump and
    ''' efficiency boxes.
    ''' </summary>
    Private Sub TXT_MaxAxisValue_NPSHR_TextChanged(sender As System.Object, e As System.EventArgs)
        If EXE_Mode Then On Error Resume Next

        Dim temp As Single
        With TXT_MaxAxisValue_NPSHR
            temp = CSingle(.Text)
            If temp > 0 Then
                With FormJctObj.JPump
                    If .CurrentConfig > 0 Then .PumpConfig(.CurrentConfig).MaxGraphX = temp
                End With

                TXT_MaxAxisValue_Pump.Text = .Text
                TXT_MaxAxisValue_Efficiency.Text = .Text

                BTN_UpdateGraph_Pump.Enabled = True
                BTN_UpdateGraph_NPSHR.Enabled = True
                BTN_UpdateGraph_Efficiency.Enabled = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' Follows the same rules as the efficiency limit, copying the value into the NPSHR and
    ''' efficiency boxes.
    ''' </summary>
    Private Sub TXT_MaxAxisValue_Pump_TextChanged(sender As System.Object, e As System.EventArgs)
        If EXE_Mode Then On Error Resume Next

        Dim temp As Single
        With TXT_MaxAxisValue_Pump
            temp = CSingle(.Text)
            If temp > 0 Then
                With FormJctObj.JPump
                    If .CurrentConfig > 0 Then .PumpConfig(.CurrentConfig).MaxGraphX = temp
                End With

                TXT_MaxAxisValue_NPSHR.Text = .Text
                TXT_MaxAxisValue_Efficiency.Text = .Text

                BTN_UpdateGraph_Pump.Enabled = True
                BTN_UpdateGraph_NPSHR.Enabled = True
                BTN_UpdateGraph_Efficiency.Enabled = True
            End If
        End With
    End Sub
    Private Sub BTN_SelectConstraint_All_Click(sender As System.Object, e As System.EventArgs) Handles BTN_SelectConstraint_All.Click
        ' Mode -1 selects all constraints. The sizing tab indicator is then refreshed from the
        ' sizing option and the count of selected constraints.
        ListSelect(-1, LST_Constraints, True)
        CheckOptimizationOnTab(TAB_Sizing, GetOption(FRM_Sizing, -1) - 1, GetOption(FRM_Sizing, -1), LST_Constraints.SelectedItems.Count)
    End Sub
    Private Sub BTN_SelectConstraint_Invert_Click(sender As System.Object, e As System.EventArgs) Handles BTN_SelectConstraint_Invert.Click
        ' Mode 1 inverts the selection before the tab indicator is refreshed in the same way.
        ListSelect(1, LST_Constraints, True)
        CheckOptimizationOnTab(TAB_Sizing, GetOption(FRM_Sizing, -1) - 1, GetOption(FRM_Sizing, -1), LST_Constraints.SelectedItems.Count)
    End Sub
    Private Sub BTN_SelectConstraint_None_Click(sender As System.Object, e As System.EventArgs) Handles BTN_SelectConstraint_None.Click
        ' Mode 0 clears the selection, so the indicator gets a count of zero.
        ListSelect(0, LST_Constraints, True)
        CheckOptimizationOnTab(TAB_Sizing, GetOption(FRM_Sizing, -1) - 1, GetOption(FRM_Sizing, -1), LST_Constraints.SelectedItems.Count)
    End Sub
    Private Sub OPT_AbsoluteTransient_Absolute_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles OPT_AbsoluteTransient_Absolute.CheckedChanged
        ' CheckedChanged also fires on the button being cleared, so only the newly checked option
        ' rebuilds the grid headers.
        If OPT_AbsoluteTransient_Absolute.Checked = False Then Return
        LoadTransientGridHeaders()

    End Sub
    Private Sub OPT_AbsoluteTransient_Relative_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles OPT_AbsoluteTransient_Relative.CheckedChanged
        If OPT_AbsoluteTransient_Relative.Checked = False Then Return
        LoadTransientGridHeaders()

    End Sub
    Private Sub OPT_BEPFlow_Calculated_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles OPT_BEPFlow_Calculated.CheckedChanged
        ' Acts only when this option becomes checked. The flow becomes read-only and shows the
        ' pump's calculated best efficiency flow.
        If OPT_BEPFlow_Calculated.Checked = False Then Return

        EnableTextBox(TXT_MaxEffFlowRate, False, False, True)
        EnableUnitComboBox(CMB_MaxEffFlowRateUnits, False, False)

        With FormJctObj.JPump

            Dim customType As Integer

            Dim BaseUnits = .FlowUnits
            ' The custom unit type follows the pump's flow type. A flow type that is neither
            ' volumetric nor mass leaves customType at 0.
            If FormJctObj.JPump.FlowType = PUD.FlowTypeEnum.ftVolumetric Then
                customType = pudCustomDisplayUnitTypeEnum.pudCustomRateOfFlow
            ElseIf FormJctObj.JPump.FlowType = PUD.FlowTypeEnum.ftMass Then
                customType = pudCustomDisplayUnitTypeEnum.pudCustomMassFlowRate
            End If
            Dim customunits = GetCustomDisplayUnit(customType, BaseUnits)

            ' The unit combo gets a single entry for the pump's own flow units, so the shown value
            ' needs no conversion. Without a configuration, both the combo and the text stay
            ' unchanged.
            If .CurrentConfig > 0 Then
                With CMB_MaxEffFlowRateUnits
                    .BindStart()
                    .RENVEVIAListAdd(customunits, BaseUnits, -1)
                    .BindEnd()
                    .SelectedIndex = 0
                End With

                ' The round trip through text, Single and text again formats BEP_Flow at single
                ' precision for display.
                TXT_MaxEffFlowRate.Text = ToSTR(CSingle(ToSTR(.BEP_Flow)))
            End If

        End With

        If HighlightOn Then ToggleHighlightTwice()

    End Sub
    Private Sub OPT_BEPFlow_UserSpecified_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles OPT_BEPFlow_UserSpecified.CheckedChanged
        ' Makes the flow editable and, when the textbox can take input, moves the focus to it.
        If OPT_BEPFlow_UserSpecified.Checked = False Then Return

        EnableTextBox(TXT_MaxEffFlowRate, True, False, True)
        EnableUnitComboBox(CMB_MaxEffFlowRateUnits, True, False)

        'Change from mass to volumetric to avoid conversion errors
        With CMB_MaxEffFlowRateUnits
            Load_VolumetricFlowRate_Units(CMB_MaxEffFlowRateUnits)
        End With
        With TXT_MaxEffFlowRate
            If .Enabled And .Visible Then .Focus()
        End With
        If HighlightOn Then ToggleHighlightTwice()

    End Sub

    Private Sub OPT_ControlType_DischargeHead_CheckedChanged(sender As System.Object, e As System.EventArgs)

        ' The controlled parameter decides both the variable speed controls and the transient grid
        ' headers, so both are rebuilt. These handlers carry no checked-state test and run on
        ' every change.
        SetupVariableSpeedControls()
        LoadTransientGridHeaders()


    End Sub
    Private Sub OPT_ControlType_DischargePressure_CheckedChanged(sender As System.Object, e As System.EventArgs)

        SetupVariableSpeedControls()
        LoadTransientGridHeaders()

    End Sub
    Private Sub OPT_ControlType_MassFlow_CheckedChanged(sender As System.Object, e As System.EventArgs)

        SetupVariableSpeedControls()
        LoadTransientGridHeaders()

    End Sub
    Private Sub OPT_ControlType_SuctionHead_CheckedChanged(sender As System.Object, e As System.EventArgs)

        SetupVariableSpeedControls()
        LoadTransientGridHeaders()

    End Sub
    Private Sub OPT_ControlType_SuctionPressure_CheckedChanged(sender As System.Object, e As System.EventArgs)

        SetupVariableSpeedControls()
        LoadTransientGridHeaders()

    End Sub
    Private Sub OPT_ControlType_VolumetricFlow_CheckedChanged(sender As System.Object, e As System.EventArgs)

        SetupVariableSpeedControls()
        LoadTransientGridHeaders()

    End Sub

    ''' <summary>
    ''' Turns the check valve close-velocity input off with Sizing, or when the interstage bleed is
    ''' on and the upstream junction is selected. Otherwise it turns the input on.
    ''' </summary>
    Private Sub ResetCloseVelocityFrame()

        Dim disableVelocity As Boolean

        If OPT_Type_Sizing.Checked Then
            disableVelocity = True
            LBL_CheckValveNotAvaiable.Text = "Not available with the Sizing option"


        ElseIf FRM_InterstageBleedFlow.AFTChecked Then

            If OPT_UpstreamJct.Checked Then
                disableVelocity = True
                LBL_CheckValveNotAvaiable.Text = "Only available at the interstage bleed discharge"
            End If
        End If

        If disableVelocity Then
            ' Disabling also clears the frame's checkbox, so no close velocity stays active while
            ' it is hidden.
            FRM_CloseVelocity.AFTChecked = False
            FRM_CloseVelocity.Enabled = False
            LBL_CloseVelocity.Visible = False
            TXT_CloseVelocity.Visible = False
            CMB_CloseVelocityUnits.Visible = False
            ' The collapsed height of 45 leaves room only for the "not available" label; 114 shows
            ' the full input row.
            FRM_CloseVelocity.Height = 45
            LBL_CheckValveNotAvaiable.Visible = True
        Else
            FRM_CloseVelocity.Enabled = True
            LBL_CloseVelocity.Visible = True
            TXT_CloseVelocity.Visible = True
            CMB_CloseVelocityUnits.Visible = True
            FRM_CloseVelocity.Height = 114
            LBL_CheckValveNotAvaiable.Visible = False
        End If

        FRM_CloseVelocity.Refresh()

    End Sub
    Private Sub OPT_DeltaPressureType_Head_CheckedChanged(sender As System.Object, e As System.EventArgs)
        If EXE_Mode Then On Error Resume Next
        ' Head mode relabels the field and loads length units; pressure mode loads
        ' pressure-difference units.
        LBL_DeltaPressure.Text = "Delta Head to Re-Open"
        Load_Length_Units(CMB_DeltaPressureUnits)

        If HighlightOn Then ToggleHighlightTwice()
    End Sub
    Private Sub OPT_DeltaPressureType_Pressure_CheckedChanged(sender As System.Object, e As System.EventArgs)
        If EXE_Mode Then On Error Resume Next
        LBL_DeltaPressure.Text = "Delta Pressure to Re-Open"
        Load_PressureDifferential_Units(CMB_DeltaPressureUnits)

        If HighlightOn Then ToggleHighlightTwice()
    End Sub

    Private Sub OPT_IncludeCost_All_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_IncludeCost_All.CheckedChanged

        ' Cost details can be edited only when the cost data is monetary. This handler then
        ' refreshes the sizing tab indicator, and it runs on both checking and clearing.
        If CostSettings.CostDataType = optobjCategoryEnum.optobjCatMonetary Then
            LBL_CostDBDesc.Enabled = True
            LST_CostsInfo.Enabled = True
            BTN_SetJctCost.Enabled = True
        Else
            LBL_CostDBDesc.Enabled = False
            LST_CostsInfo.Enabled = False
            BTN_SetJctCost.Enabled = False

        End If

        CheckOptimizationOnTab(TAB_Sizing, GetOption(FRM_Sizing, -1) - 1, GetOption(FRM_Sizing, -1), LST_Constraints.SelectedItems.Count)

    End Sub

    ''' <summary>
    ''' Uses the same monetary rule as the "all costs" option, then refreshes the sizing indicator.
    ''' </summary>
    Private Sub OPT_IncludeCost_CostReportOnly_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_IncludeCost_CostReportOnly.CheckedChanged

        If CostSettings.CostDataType = optobjCategoryEnum.optobjCatMonetary Then
            LBL_CostDBDesc.Enabled = True
            LST_CostsInfo.Enabled = True
            BTN_SetJctCost.Enabled = True
        Else
            LBL_CostDBDesc.Enabled = False
            LST_CostsInfo.Enabled = False
            BTN_SetJctCost.Enabled = False

        End If

        CheckOptimizationOnTab(TAB_Sizing, GetOption(FRM_Sizing, -1) - 1, GetOption(FRM_Sizing, -1), LST_Constraints.SelectedItems.Count)

    End Sub
    Private Sub OPT_IncludeCost_DoNotInclude_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_IncludeCost_DoNotInclude.CheckedChanged

        ' Turns off the cost details whatever the cost data type is.
        LBL_CostDBDesc.Enabled = False
        LST_CostsInfo.Enabled = False
        BTN_SetJctCost.Enabled = False

        CheckOptimizationOnTab(TAB_Sizing, GetOption(FRM_Sizing, -1) - 1, GetOption(FRM_Sizing, -1), LST_Constraints.SelectedItems.Count)

    End Sub

    Private Sub OPT_InitialPressure_Head_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_InitialPressure_Head.CheckedChanged
        'Load units
        If OPT_InitialPressure_Head.Checked Then
            ' IsLoadingUnits is True only during the unit reload (mode 0 is head) and is cleared
            ' before the inputs are validated.
            IsLoadingUnits = True
            LoadInitialPressureUnits(0, CMB_InitialPressureUnits)
            IsLoadingUnits = False
            ValidateControlInputs()
        End If
    End Sub
    Private Sub OPT_InitialPressure_Pressure_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_InitialPressure_Pressure.CheckedChanged
        'Load the units
        If OPT_InitialPressure_Pressure.Checked Then
            IsLoadingUnits = True
            ' Mode 1 loads pressure units under the same IsLoadingUnits flag, which is cleared
            ' before validation.
            LoadInitialPressureUnits(1, CMB_InitialPressureUnits)
            IsLoadingUnits = False
            ValidateControlInputs()
        End If
    End Sub

#End Region

End Class
