' Event handlers for the pump form's radio options: pump count, optimization, fixed or variable
' speed, transient start mode, submerged suction input, thermal model and pump model type. They
' share form state. LoadFlag is true while the form is being filled, and in that case handlers
' skip focusing, default values and custom-value checks. PreviousType records which transient
' start mode last built the event tabs. HighlightOn triggers ToggleHighlightTwice so highlighting
' is redrawn for the changed controls. Many handlers exit when their option is being unchecked, so
' only the newly selected option does the work. Several end with LoadTransientGridHeaders so the
' transient grid columns match the new speed or type choice.
Imports EGIS.ShapeFileLib
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors

Imports DevExpress.XtraCharts
Imports System.Math

Partial Friend Class Pump_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A single pump has no pump count, so the count label and combo are disabled; the parallel and
    ''' series handlers enable them again.
    ''' </summary>
    Private Sub OPT_MultiplePumps_OnePump_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_MultiplePumps_OnePump.CheckedChanged

        LBL_NumPumps.Enabled = False
        CMB_NumPumps.Enabled = False


    End Sub
    Private Sub OPT_MultiplePumps_Parallel_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_MultiplePumps_Parallel.CheckedChanged

        LBL_NumPumps.Enabled = True
        CMB_NumPumps.Enabled = True

    End Sub
    Private Sub OPT_MultiplePumps_Series_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_MultiplePumps_Series.CheckedChanged

        LBL_NumPumps.Enabled = True
        CMB_NumPumps.Enabled = True

    End Sub
    ''' <summary>
    ''' With optimization off, the linking frame and pump list are disabled. The custom junction
    ''' list is reloaded only when the form is not loading.
    ''' </summary>
    Private Sub OPT_Optimize_DoNotOptimize_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_Optimize_DoNotOptimize.CheckedChanged

        Dim bOptimize As Boolean
        bOptimize = False
        EnableControlsInContainer(Me, FRM_Linking, bOptimize, False, True)
        LBL_PumpList.Enabled = bOptimize
        LST_PumpList.Enabled = bOptimize
        If LoadFlag = False Then
            LoadCustomJcts()
        End If

    End Sub
    Private Sub OPT_Optimize_Optimize_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_Optimize_Optimize.CheckedChanged

        Dim bOptimize As Boolean
        bOptimize = True
        EnableControlsInContainer(Me, FRM_Linking, bOptimize, False, True)
        LBL_PumpList.Enabled = bOptimize
        LST_PumpList.Enabled = bOptimize
        If LoadFlag = False Then
            LoadCustomJcts()
        End If

    End Sub
    ''' <summary>
    ''' Runs only for the newly checked option. It disables the control-type frame and enables the
    ''' speed box, since fixed speed needs a speed value and no control setpoint.
    ''' </summary>
    Private Sub OPT_Speed_Fixed_CheckedChanged(sender As Object, e As EventArgs)


        If OPT_Speed_Fixed.Checked = False Then
            Exit Sub
        End If

        SetFourQuadrantModelEnableState()
        EnableControlsInContainer(Me, FRM_Control, False, False, True)

        EnableTextBox(TXT_Speed, True, False, False)
        LBL_Speed.Enabled = True

        With TXT_Speed
            ' While loading, the saved speed is left untouched. Otherwise an empty box gets a
            ' default of 100, and focus moves there only if the box can take it.
            If LoadFlag = False Then
                If String.IsNullOrEmpty(.Text) Then
                    .Text = ToSTR(100)
                End If
                If .Visible And .Enabled Then .Focus()
            End If

        End With

        ' The slurry flow-type controls are hidden when slurry mode is off; this handler never
        ' shows them.
        If SlurryMode() = GlobalDeclarations.slurrymodeEnum.slurrymodeNone Then
            LBL_ControlFlowTypeSlurry.Visible = False
            CMB_ControlFlowTypeSlurry.Visible = False
        End If

        LoadTransientGridHeaders()
        If HighlightOn = True Then
            ToggleHighlightTwice()
        End If

    End Sub
    ''' <summary>
    ''' Variable speed enables the control-type frame and disables the fixed speed box.
    ''' </summary>
    Private Sub OPT_Speed_Variable_CheckedChanged(sender As Object, e As EventArgs)

        If OPT_Speed_Variable.Checked = False Then
            Exit Sub
        End If

        ' In EXE_Mode the four-quadrant model cannot be combined with variable speed, so the MC
        ' model is forced and the info label explains why.
        If EXE_Mode Then
            OPT_HydroModel_4Q.Enabled = False
            LBL_4QDisableInfo.Visible = True
            OPT_HydroModel_MC.Checked = True
        End If
        LBL_Speed.Enabled = False

        EnableControlsInContainer(Me, FRM_Control, True, True, True)
        EnableControlsInContainer(Me, FRM_Speed, True, False, True)
        ' The child at index 4 of FRM_Speed is enabled separately as a nested container, so this
        ' depends on the order of that frame's child controls.
        EnableControlsInContainer(Me, FRM_Speed.Controls(4), True, False, True)
        EnableTextBox(TXT_Speed, False, False, False)

        ' GetOption returns the -1 default when no control type is selected; volumetric flow then
        ' becomes the default. If a type is already selected, its controls are set up, except
        ' during load.
        If GetOption(FRM_Control, -1) = -1 Then
            OPT_ControlType_VolumetricFlow.Checked = True
        Else
            If LoadFlag = False Then SetupVariableSpeedControls()
        End If

        ' With the submerged pump box checked, suction head and suction pressure cannot serve as
        ' control types.
        If FRM_SubmergedPump.AFTCheckBox.Checked = True Then
            OPT_ControlType_SuctionHead.Enabled = False
            OPT_ControlType_SuctionPressure.Enabled = False
        Else
            OPT_ControlType_SuctionHead.Enabled = True
            OPT_ControlType_SuctionPressure.Enabled = True

        End If


        If SlurryMode() = GlobalDeclarations.slurrymodeEnum.slurrymodeNone Then
            LBL_ControlFlowTypeSlurry.Visible = False
            CMB_ControlFlowTypeSlurry.Visible = False
        End If

        LoadTransientGridHeaders()
        If HighlightOn = True Then
            ToggleHighlightTwice()
        End If

    End Sub
    ''' <summary>
    ''' Dual cyclic start. PreviousType codes set by these handlers are: 0 time, 1 single, 2 dual
    ''' cyclic, 3 dual sequential. An event frame is rebuilt (hidden, combo refilled, shown) only if
    ''' the previous mode did not already show it. From 0 both frames are rebuilt; from 1 only the
    ''' second; from 3 neither, because both exist.
    ''' </summary>
    Private Sub OPT_StartTransient_DualCyclic_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_StartTransient_DualCyclic.CheckedChanged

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
            ' Both event tabs and both transient-data tabs are renamed from the single-event
            ' wording, and the first transient tab is selected.
            TAB_Event_FirstEvent.Text = "First Event"
            TAB_Event_SecondEvent.Text = "Second Event"
            TAB_TransientData_FirstTransient.Text = "First Transient"
            TAB_TransientData_SecondTransient.Text = "Second Transient"
            TAB_TransientData.SelectedTab = TAB_TransientData_FirstTransient

            CType(TAB_Event, Control).Visible = True
            TAB_PumpModel.TabVisible = True
            TAB_Event.SelectedTab = TAB_Event_FirstEvent
        End If
        ' Recorded even when nothing was rebuilt, so the next mode change knows which frames
        ' exist.
        PreviousType = 2

        If HighlightOn <> 0 Then
            ToggleHighlightTwice()
        End If

    End Sub
    ''' <summary>
    ''' Same frame-rebuild rules as dual cyclic, but records mode 3. Example: switching from single
    ''' (1) rebuilds only the second event frame.
    ''' </summary>
    Private Sub OPT_StartTransient_DualSequential_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_StartTransient_DualSequential.CheckedChanged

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

            CType(TAB_Event, Control).Visible = True
            TAB_PumpModel.TabVisible = True
        End If
        PreviousType = 3
        If HighlightOn <> 0 Then
            ToggleHighlightTwice()
        End If
    End Sub
    ''' <summary>
    ''' Single start needs only the first event. That frame is rebuilt only when coming from time
    ''' mode (0). The second event and second transient tabs are hidden, and the remaining tabs lose
    ''' their First prefix.
    ''' </summary>
    Private Sub OPT_StartTransient_Single_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_StartTransient_Single.CheckedChanged

        If PreviousType <> 1 Then
            If PreviousType = 0 Then
                HideAllControlsinFrame(Me, FRM_EventTab_FirstEvent)
                LoadEventsinCombo(CMB_EventParameter_FirstEvent)
                FRM_EventTab_FirstEvent.Visible = True
                CMB_EventParameter_FirstEvent.Visible = True
                LBL_EventParameter_FirstEvent.Visible = True
            End If
            TAB_Event_FirstEvent.TabVisible = True
            TAB_Event.SelectedTab = TAB_Event_FirstEvent
            TAB_Event_SecondEvent.TabVisible = False
            TAB_TransientData_SecondTransient.TabVisible = False
            TAB_TransientData_FirstTransient.Text = "Transient"
            TAB_Event_FirstEvent.Text = "Event"


            CType(TAB_Event, Control).Visible = True

        End If
        ' The event tab is made visible even when PreviousType was already 1.
        CType(TAB_Event, Control).Visible = True

        PreviousType = 1
        If HighlightOn <> 0 Then
            ToggleHighlightTwice()
        End If


    End Sub
    ''' <summary>
    ''' Time start uses no event, so the event tab and second transient tab are hidden. This handler
    ''' also runs on uncheck.
    ''' </summary>
    Private Sub OPT_StartTransient_Time_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_StartTransient_Time.CheckedChanged

        If OPT_StartTransient_Time.Checked = False Then
            ' On uncheck, row 1 of the first transient grid, from column 1 to the last column,
            ' goes back to a white background. On check, LoadTransientFirstRow sets up that row.
            GRD_TransientData_FirstTransient.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, 1, 1, 1, GRD_TransientData_FirstTransient.Cols - 1) = System.Drawing.Color.White

        Else
            Call LoadTransientFirstRow(GRD_TransientData_FirstTransient)

        End If
        CType(TAB_Event, Control).Visible = False
        TAB_TransientData_SecondTransient.TabVisible = False
        TAB_TransientData_FirstTransient.Text = "Transient"

        PreviousType = 0
        If HighlightOn <> 0 Then
            ToggleHighlightTwice()
        End If

    End Sub
    ''' <summary>
    ''' In EXE_Mode, On Error Resume Next lets any failing statement below be skipped and the
    ''' handler carry on.
    ''' </summary>
    Private Sub OPT_SubmergedPressureType_Head_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_SubmergedPressureType_Head.CheckedChanged

        If EXE_Mode Then
            On Error Resume Next
        End If

        If OPT_SubmergedPressureType_Head.Checked = False Then
            Exit Sub
        End If

        ' A surface HGL input needs no depth, so the depth field is cleared and disabled. The
        ' units combo gets length units, since the value is a head.
        LBL_SubmergedDepth.Enabled = False
        TXT_SubmergedDepth.Text = ""
        TXT_SubmergedDepth.Enabled = False
        CMB_SubmergedDepthUnits.Enabled = False
        Load_Length_Units(CMB_SubmergedPressureUnits)
        LBL_SubmergedPressure.Text = "&Liquid Surface HGL:"

        If HighlightOn <> 0 Then
            ToggleHighlightTwice()
        End If

    End Sub
    ''' <summary>
    ''' Same as the head option, but the value is a suction pressure, so pressure units are loaded.
    ''' </summary>
    Private Sub OPT_SubmergedPressureType_Pressure_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_SubmergedPressureType_Pressure.CheckedChanged

        If EXE_Mode Then
            On Error Resume Next
        End If

        If OPT_SubmergedPressureType_Pressure.Checked = False Then
            Exit Sub
        End If

        LBL_SubmergedDepth.Enabled = False
        TXT_SubmergedDepth.Text = ""
        TXT_SubmergedDepth.Enabled = False
        CMB_SubmergedDepthUnits.Enabled = False
        Load_Pressure_Units(CMB_SubmergedPressureUnits)
        LBL_SubmergedPressure.Text = "&Suction Pressure:"

        If HighlightOn <> 0 Then
            ToggleHighlightTwice()
        End If

    End Sub
    ''' <summary>
    ''' Adiabatic needs no polytropic constant, so the field is blanked and disabled. The comment
    ''' label says efficiency is ignored.
    ''' </summary>
    Private Sub OPT_Thermal_Adiabatic_CheckedChanged(sender As Object, e As EventArgs)

        If OPT_Thermal_Adiabatic.Checked = False Then Exit Sub
        LBL_PolytropicConstant.Enabled = False
        TXT_PolytropicConstant.Text = ""
        TXT_PolytropicConstant.Enabled = False
        EnableTextBox(TXT_PolytropicConstant, False, False, False)

        TXT_PolytropicConstant.Text = ""
        LBL_ThermalComment.Text = "Efficiency data not required and will be ignored. Efficiency is effectively 100%."

        If HighlightOn <> 0 Then
            ToggleHighlightTwice()
        End If

    End Sub
    ''' <summary>
    ''' Efficiency drives the thermal result here, so the constant is disabled and the comment asks
    ''' for efficiency data.
    ''' </summary>
    Private Sub OPT_Thermal_FromEfficiencyData_CheckedChanged(sender As Object, e As EventArgs)

        If OPT_Thermal_FromEfficiencyData.Checked = False Then Exit Sub
        LBL_PolytropicConstant.Enabled = False
        TXT_PolytropicConstant.Text = ""
        TXT_PolytropicConstant.Enabled = False
        EnableTextBox(TXT_PolytropicConstant, False, False, False)
        TXT_PolytropicConstant.Text = ""
        LBL_ThermalComment.Text = "Efficiency data is required. If efficiency is not entered it is assumed to be 100%."

        If HighlightOn <> 0 Then
            ToggleHighlightTwice()
        End If

    End Sub
    ''' <summary>
    ''' Only the polytropic option enables the constant field, and it takes focus when visible and
    ''' enabled.
    ''' </summary>
    Private Sub OPT_Thermal_Polytropic_CheckedChanged(sender As Object, e As EventArgs)
        If OPT_Thermal_Polytropic.Checked = False Then Exit Sub
        LBL_PolytropicConstant.Enabled = True
        TXT_PolytropicConstant.Enabled = True
        LBL_ThermalComment.Text = "Efficiency data not required and will be ignored."
        EnableTextBox(TXT_PolytropicConstant, True, False, False)
        With TXT_PolytropicConstant
            If .Enabled And .Visible Then .Focus()
        End With

        If HighlightOn <> 0 Then
            ToggleHighlightTwice()
        End If
    End Sub


    ''' <summary>
    ''' Fixed head rise: the assigned value is a head, so length units are loaded.
    ''' </summary>
    Private Sub OPT_Type_HeadRiseFixed_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_Type_HeadRiseFixed.CheckedChanged

        If OPT_Type_HeadRiseFixed.Checked = False Then
            Exit Sub
        End If
        If LoadFlag = False Then
            ChkCustomVal(CMB_CustomList)
        End If

        CMB_FlowTypeSlurry.Visible = False
        CMB_FlowPressureUnits.Enabled = True
        LBL_AssignedFlowPressure.Text = "&Fixed Head Rise:"
        Load_Length_Units(CMB_FlowPressureUnits)
        Load_Percent_Units(CMB_NominalEfficiencyUnits, False)

        ' The close-velocity frame appears only below complexity level 100 and for a non-fan
        ' category.
        If ComplexityLevel < 100 Then
            If OPT_Category_Fan.Checked = False Then FRM_CloseVelocity.Visible = True
        End If
        ' The stagnation frame is enabled, but its stagnation option is then disabled and static
        ' forced, so head rise is always static-based here.
        EnableControlsInContainer(Me, FRM_Stagnation, True, True, True)
        OPT_Stagnation_Stagnation.Enabled = False
        OPT_Stagnation_Static.Checked = True
        ' The thermal frame is moved 3 pixels below the type frame, following its current height.
        FRM_Thermal.Top = FRM_Type.Top + FRM_Type.Height + 3


        LoadTransientGridHeaders()

    End Sub
    ''' <summary>
    ''' Fixed mass flow. With interstage bleed flow on, the label says whether the flow is at
    ''' suction or discharge, based on the upstream-junction option.
    ''' </summary>
    Private Sub OPT_Type_MassFlowFixed_CheckedChanged(sender As Object, e As EventArgs)
        Dim bLoadSave As Boolean 'Save the state of LoadFlag

        If OPT_Type_MassFlowFixed.Checked = False Then
            Exit Sub
        End If

        If LoadFlag = False Then
            ChkCustomVal(CMB_CustomList)
        End If
        If FRM_InterstageBleedFlow.AFTChecked Then
            If OPT_UpstreamJct.Checked Then
                LBL_AssignedFlowPressure.Text = "Suction Flow Rate:"
            Else
                LBL_AssignedFlowPressure.Text = "Discharge Flow Rate:"
            End If
        Else
            LBL_AssignedFlowPressure.Text = "Fixed Flow Rate:"
        End If
        ' The slurry flow-type combo appears only in settling slurry mode.
        CMB_FlowTypeSlurry.Visible = (SlurryMode() = GlobalDeclarations.slurrymodeEnum.slurrymodeSettling)
        CMB_FlowPressureUnits.Visible = True

        ' LoadFlag is forced true while the stagnation frame is disabled and units are reloaded.
        ' Any handler raised by those changes that tests LoadFlag then takes its load path. The
        ' saved value is restored afterward.
        bLoadSave = LoadFlag
        LoadFlag = True

        EnableControlsInContainer(Me, FRM_Stagnation, False, True, True)

        Load_MassFlowRate_Units(CMB_FlowPressureUnits)
        Load_Percent_Units(CMB_NominalEfficiencyUnits, False)
        LoadFlag = bLoadSave

        LoadTransientGridHeaders()

    End Sub
    ''' <summary>
    ''' Fixed pressure rise: unlike head rise, both stagnation options stay available, and the
    ''' piping group is hidden.
    ''' </summary>
    Private Sub OPT_Type_PressureRiseFixed_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_Type_PressureRiseFixed.CheckedChanged

        If OPT_Type_PressureRiseFixed.Checked = False Then
            Exit Sub
        End If

        If LoadFlag = False Then
            ChkCustomVal(CMB_CustomList)
        End If
        LBL_AssignedFlowPressure.Text = "&Fixed Pressure Rise:"

        Load_PressureDifferential_Units(CMB_FlowPressureUnits)
        CMB_FlowPressureUnits.Visible = True
        Load_Percent_Units(CMB_NominalEfficiencyUnits, False)

        If ComplexityLevel < 100 Then
            If OPT_Category_Fan.Checked = False Then FRM_CloseVelocity.Visible = True
        End If
        EnableControlsInContainer(Me, FRM_Stagnation, True, True, True)
        OPT_Stagnation_Stagnation.Enabled = True
        FRM_Thermal.Top = FRM_Type.Top + FRM_Type.Height + 3
        FRM_PipingGroup.Visible = False
        If HighlightOn = True Then
            ToggleHighlightTwice()
        End If

        LoadTransientGridHeaders()
    End Sub
    ''' <summary>
    ''' Pump curve model. The unchecked path confirms clearing when switching to a compressor map.
    ''' The checked path restores speed and control choices and prompts for curve data.
    ''' </summary>
    Private Sub OPT_Type_PumpCurve_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_Type_PumpCurve.CheckedChanged
        Dim strQuestion As String
        Dim iMessageResult As DialogResult
        Dim iInteger1 As Integer
        Dim iInteger2 As Integer


        If OPT_Type_PumpCurve.Checked = False Then
            ' Only for non-compressor categories moving to a compressor map with stored configs.
            ' Yes clears the configs, config combos and all three chart series. No re-checks the
            ' pump curve, which raises this handler again on its checked path.
            If FormJctObj.JPump.PumpCategory <> E_PumpCategory.Compressor Then
                If OPT_Type_CompressorMap.Checked = True Then
                    If FormJctObj.JPump.NumConfigs > 0 Then
                        strQuestion = "This will clear the curve data. Do you want to continue?"
                        iMessageResult = ShowMessage(strQuestion, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me, -1, MessageBoxDefaultButton.Button2, Nothing, 0)
                        If iMessageResult = Windows.Forms.DialogResult.Yes Then
                            'Clear out the existing pump data
                            FormJctObj.JPump.ClearConfigs()
                            Call ShowConfigCombos(False)
                            CType(GRA_Curve.Series, CollectionBase).Clear()
                            CType(GRA_Efficiency.Series, CollectionBase).Clear()
                            CType(GRA_NPSHR.Series, CollectionBase).Clear()
                        Else
                            OPT_Type_PumpCurve.Checked = True
                        End If
                    End If

                End If
                ' Non-compressor unchecks end here. For the compressor category the unchecked path
                ' continues into the setup below.
                Exit Sub
            End If
        End If

        If LoadFlag = False Then
            ChkCustomVal(CMB_CustomList)
        End If

        ArrangePumpModelTab(True)
        ClearOptions(FRM_FixedCondition)
        ' The inert speed inputs stay visible only when the compressor map is checked.
        If OPT_Type_CompressorMap.Checked = False Then
            LBL_Inert_PumpSpeed.Visible = False
            TXT_Inert_PumpSpeed.Visible = False
            LBL_Inert_RPM.Visible = False
        End If

        'going from Head rise to Pump curve then change the options back to the default enabled state
        FRM_CloseVelocity.AFTCheckBox.CheckState = CheckState.Unchecked
        ' Values entered for a fixed-condition type are cleared, and the curve configuration
        ' inputs are re-enabled.
        TXT_AssignedFlowPressure.Text = ""
        TXT_NominalEfficiency.Text = ""
        TXT_NominalNPSH.Text = ""
        LBL_RPM.Enabled = True
        CMB_PumpConfig_RPM.Enabled = True
        LBL_ImpellerDia.Enabled = True
        CMB_PumpConfig_Impeller.Enabled = True
        LBL_ConfigName.Enabled = True
        LBL_ConfigNameHeader.Enabled = True

        ' With interstage bleed flow, only fixed speed is allowed. The fixed-speed handler is
        ' called directly so its setup still runs if the option was already checked and no
        ' CheckedChanged fires. Variable speed and the control frame are then disabled.
        If FRM_InterstageBleedFlow.AFTChecked Then
            EnableControlsInContainer(Me, FRM_Speed, True, True, True)
            LBL_Speed.Enabled = True
            OPT_Speed_Fixed.Checked = True
            TXT_ControlSetpoint.Text = ""
            ClearOptions(FRM_Control)
            OPT_Speed_Fixed.Checked = True
            OPT_Speed_Fixed_CheckedChanged(OPT_Speed_Fixed, New System.EventArgs())
            OPT_Speed_Variable.Enabled = False
            EnableControlsInContainer(Me, FRM_Control, False, False, True)
        Else
            'Get the previous values
            iInteger1 = GetOption(FRM_Speed, -1)
            iInteger2 = GetOption(FRM_Control, -1)

            ' No prior selection yields -1, which maps to defaults. Example: speed -1 becomes 0
            ' (fixed), and control -1 becomes 1 (volumetric flow).
            If iInteger1 < 0 Then iInteger1 = 0
            If iInteger2 < 0 Then iInteger2 = 1

            EnableControlsInContainer(Me, FRM_Speed, True, True, True)
            LBL_Speed.Enabled = True
            ' The speed options are cleared before the saved one is checked again. Index 0 is
            ' fixed and 1 is variable.
            ClearOptions(FRM_Speed)
            Select Case iInteger1
                Case 0
                    OPT_Speed_Fixed.Checked = True
                Case 1
                    OPT_Speed_Variable.Checked = True
            End Select
            TXT_ControlSetpoint.Text = ""

            ' Only variable speed restores a control type, using indexes 1 to 6 as listed. It also
            ' resets the exceed option to Always.
            If iInteger1 = 1 Then


                OPT_ControlExceed_Always.Checked = True
                ClearOptions(FRM_Control)
                Select Case iInteger2
                    Case 1
                        OPT_ControlType_VolumetricFlow.Checked = True
                    Case 2
                        OPT_ControlType_MassFlow.Checked = True
                    Case 3
                        OPT_ControlType_DischargeHead.Checked = True
                    Case 4
                        OPT_ControlType_DischargePressure.Checked = True
                    Case 5
                        OPT_ControlType_SuctionHead.Checked = True
                    Case 6
                        OPT_ControlType_SuctionPressure.Checked = True

                End Select

            End If
        End If

        BTN_PumpConfig.Enabled = True
        ' The curve graph is redrawn for index 0.
        Call UpdatePumpCurveGraph(0)

        With BTN_PumpConfig
            ' Outside load, the config button gets focus and flashes to prompt the user to enter
            ' curve data.
            If .Visible And .Enabled And LoadFlag = False Then
                .Focus()
                ButtonFlash(True)
            End If

        End With

        ' The speed frame is enabled again after the branches above. Stagnation availability is
        ' then decided by SetStagnationEnabled.
        EnableControlsInContainer(Me, FRM_Speed, True, False, True)
        EnableControlsInContainer(Me, FRM_Stagnation, True, True, True)

        Call SetStagnationEnabled()

        ' The piping group is shown only when EnableMisaVoFeatures is on.
        If EnableMisaVoFeatures = False Then
            FRM_PipingGroup.Visible = False
        Else
            FRM_PipingGroup.Visible = True
        End If

        If HighlightOn = True Then
            ToggleHighlightTwice()
        End If

        LoadTransientGridHeaders()

    End Sub

End Class
