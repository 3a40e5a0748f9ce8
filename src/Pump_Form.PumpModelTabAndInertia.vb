' Lays out and drives the pump model tab of the junction form. ArrangePumpModelTab shows, hides
' and stacks frames for the positive displacement, centrifugal or fan category. The change
' handlers adjust dependent controls, and most of them end with a relayout or highlight pass.
' LoadPumpDataList rebuilds an RTF summary of the current choices.
' CanTotalRotatingInertiaBeCalculated_Form decides whether the estimated inertia option may be
' offered. BTN_StartStopAnim_Click and TIM_AnimDiag_Tick share the renderAnim, anim* and _4q*
' fields, and each tick ends with DrawPumpDiagram. Option Compare Text makes string comparisons
' here case-insensitive.
Option Compare Text

Partial Friend Class Pump_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm, iSpecWinCurveData, iCommonJunctionTransientform

    ''' <summary>
    ''' Uses three separate If blocks, one for each category option, so each block sets its own
    ''' frame visibility and positions when its option is checked. Frames are stacked by setting Top
    ''' from the frame above plus a pixel gap.
    ''' </summary>
    Private Sub ArrangePumpModelTab(Optional ChangeValues As Boolean = True)

        ' Vertical gap in pixels placed between FRM_FixedCondition and FRM_AssignedFlowPressure
        ' when they are stacked.
        Dim frmSpacing As Integer = 3

        Dim updateTextBoxes As Boolean = False

        '****************************************************************************************************************
        'Positive Displacement Pump Model

        If OPT_Category_PD.Checked = True Then
            ' The positive displacement layout swaps the curve, type, impeller ratio and bleed
            ' frames for the acceleration head and sizing frames.
            FRM_PumpCurve.Visible = False
            FRM_Type.Visible = False
            FRM_ImpellerRatio.Visible = False
            FRM_InterstageBleedFlow.Visible = False

            OPT_Type_HeadRiseFixed.Visible = False
            OPT_Type_PressureRiseFixed.Visible = False
            OPT_Type_FixedCompressionRatio.Visible = False

            FRM_PDAccHead.Visible = True
            FRM_PumpSizing.Visible = True
            FRM_PumpSizing.BringToFront()
            ' Clearing AFTChecked before hiding the frame leaves no check valve in effect, so
            ' ConfigurationAllowsBackflow returns True for this category.
            FRM_CloseVelocity.AFTChecked = False
            FRM_CloseVelocity.Visible = False
            CHK_PreventBackRotation.Visible = False
            FRM_SubmergedPump.Enabled = True

            ' The submerged temperature row appears only when heat transfer is modeled, and the
            ' frame is made 25 pixels taller (125 instead of 100) to fit it.
            If IsHeatTransferModeled() Then
                LBL_SubmergedTemperature.Visible = True
                TXT_SubmergedTemperature.Visible = True
                CMB_SubmergedTemperatureUnits.Visible = True

                FRM_SubmergedPump.Height = 125
            Else
                LBL_SubmergedTemperature.Visible = False
                TXT_SubmergedTemperature.Visible = False
                CMB_SubmergedTemperatureUnits.Visible = False

                FRM_SubmergedPump.Height = 100
            End If

            LBL_SubmergedNotAvailable.Visible = False
            OPT_SubmergedPressureType_Head.Visible = True
            OPT_SubmergedPressureType_Pressure.Visible = True
            OPT_SubmergedPressureType_Surface.Visible = True


            ' FRM_Type is hidden in this branch, so the submerged frame takes over its slot.
            FRM_SubmergedPump.Top = FRM_Type.Top
            FRM_SubmergedPump.Refresh()

            ' Worked example: if FRM_FixedCondition.Top is 20, the assigned frame's Top becomes 20
            ' + 63 + 3 = 86, and the sizing frame height becomes 86 + 75 + 10 = 171, enclosing
            ' both frames with 10 pixels of padding.
            FRM_FixedCondition.Height = 63
            FRM_AssignedFlowPressure.Height = 75
            FRM_AssignedFlowPressure.Top = FRM_FixedCondition.Top + FRM_FixedCondition.Height + frmSpacing

            FRM_PumpSizing.Height = FRM_AssignedFlowPressure.Top + FRM_AssignedFlowPressure.Height + 10

            ' Stagnation is hidden for this category, and the thermodynamics frame moves into
            ' FRM_Type's position.
            FRM_Stagnation.Visible = False
            FRM_CompressionThermodynamics.Visible = True
            FRM_CompressionThermodynamics.Top = FRM_Type.Top
            FRM_CompressionThermodynamics.Left = FRM_Type.Left

        End If

        '****************************************************************************************************************
        'Centrifugal Pump Model

        If OPT_Category_Centrifugal.Checked = True Then

            ' Centrifugal shows the curve frame in front, together with the type frame and the
            ' check valve frame.
            FRM_PumpCurve.Visible = True
            FRM_PumpSizing.Visible = False
            FRM_PumpCurve.BringToFront()
            FRM_Type.Visible = True
            FRM_SubmergedPump.Visible = False
            FRM_CloseVelocity.Visible = True

            'Set default heights
            FRM_FixedCondition.Height = 116
            FRM_PumpSizing.Height = 228

            FRM_Stagnation.Visible = True
            ' The thermodynamics frame is stacked 7 pixels below the stagnation frame.
            FRM_CompressionThermodynamics.Top = FRM_Stagnation.Top + FRM_Stagnation.Height + 7

            FRM_AssignedFlowPressure.Top = FRM_FixedCondition.Top + FRM_FixedCondition.Height + frmSpacing

            FRM_PumpSizing.Height = FRM_AssignedFlowPressure.Top + FRM_AssignedFlowPressure.Height + 10

            ' Curve and compressor map types share one layout. Here the check valve frame is reset
            ' and then placed under the thermodynamics frame, so this placement is what remains.
            If OPT_Type_PumpCurve.Checked = True Or OPT_Type_CompressorMap.Checked = True Then

                'Pump Curve frame visible but pump sizing not
                FRM_PumpCurve.Visible = True
                FRM_PumpSizing.Visible = False
                FRM_InterstageBleedFlow.Visible = False

                'Set close frame back to default initial state
                ResetCloseVelocityFrame()
                FRM_CloseVelocity.Left = FRM_Type.Left
                FRM_CloseVelocity.Top = FRM_CompressionThermodynamics.Top + FRM_CompressionThermodynamics.Height + 7
                FRM_CloseVelocity.Refresh()

            Else

                'Pump curve frame not visible but pump sizing is
                FRM_PumpCurve.Visible = False
                FRM_PumpSizing.Visible = True
                FRM_PDAccHead.Visible = False
                OPT_Type_HeadRiseFixed.Visible = True
                OPT_Type_PressureRiseFixed.Visible = True

                'Set close frame back to default initial state
                ResetCloseVelocityFrame()

            End If

        End If

        '****************************************************************************************************************
        'Fan Model
        If OPT_Category_Fan.Checked = True Then

            ' The fan layout matches centrifugal except that stagnation is hidden. The
            ' thermodynamics frame is still positioned from the hidden stagnation frame's Top and
            ' Height.
            FRM_Type.Visible = True
            FRM_PumpCurve.Visible = True
            FRM_PumpSizing.Visible = False
            FRM_PumpCurve.BringToFront()
            FRM_Type.Visible = True
            FRM_SubmergedPump.Visible = False

            FRM_FixedCondition.Height = 116
            FRM_PumpSizing.Height = 228

            FRM_Stagnation.Visible = False
            FRM_CompressionThermodynamics.Top = FRM_Stagnation.Top + FRM_Stagnation.Height + 7

            FRM_AssignedFlowPressure.Top = FRM_FixedCondition.Top + FRM_FixedCondition.Height + frmSpacing

            FRM_PumpSizing.Height = FRM_AssignedFlowPressure.Top + FRM_AssignedFlowPressure.Height + 10

            ' Only the curve and sizing types are handled for fans. Any other checked type, such
            ' as a compressor map left over from another category, is replaced by the curve type.
            If OPT_Type_PumpCurve.Checked = True Then

                'Pump Curve frame visible but pump sizing not
                FRM_PumpCurve.Visible = True
                FRM_PumpSizing.Visible = False

            ElseIf OPT_Type_Sizing.Checked = True Then

                'Pump curve frame not visible but pump sizing is
                FRM_PumpCurve.Visible = False
                FRM_PumpSizing.Visible = True
                FRM_PDAccHead.Visible = False
                OPT_Type_HeadRiseFixed.Visible = True
                OPT_Type_PressureRiseFixed.Visible = True
                ' Fan sizing is the only layout in this method that also shows the fixed
                ' compression ratio option.
                OPT_Type_FixedCompressionRatio.Visible = True

            Else
                'Default to Pump Curve (FAN CURVE)
                OPT_Type_PumpCurve.Checked = True
            End If

        End If


    End Sub


    ''' <summary>
    ''' Relays out the tab first, then applies the bleed-specific locks. With bleed on, the upstream
    ''' junction, same elevation and a single pump are forced, and viscosity correction is turned
    ''' off. With bleed off, these controls are unlocked and both junction buttons are cleared.
    ''' </summary>
    Private Sub FRM_InterstageBleedFlow_CheckedChanged()

        ArrangePumpModelTab()

        If FRM_InterstageBleedFlow.AFTChecked = True Then
            OPT_UpstreamJct.Checked = True
            CHK_ElevationSame.Checked = True
            CHK_ElevationSame.Enabled = False

            CHK_ViscosityCorrection.Checked = False
            CHK_ViscosityCorrection.Enabled = False
            FRM_Viscosity.Enabled = False

            OPT_MultiplePumps_OnePump.Checked = True
            FRM_NumParallelPumps.Enabled = False
            FRM_Type.Visible = True

            ' Black borders mark the junction selector buttons as in use while bleed is on. Light
            ' gray restores them when it is off.
            OPT_UpstreamJct.FlatAppearance.BorderColor = System.Drawing.Color.Black
            OPT_DownstreamJct.FlatAppearance.BorderColor = System.Drawing.Color.Black

            LBL_InterstagePumpCurve.Visible = True

        Else

            CHK_ElevationSame.Enabled = True
            CHK_PreventBackRotation.Enabled = True
            CHK_ViscosityCorrection.Enabled = True
            FRM_Viscosity.Enabled = True
            FRM_NumParallelPumps.Enabled = True
            FRM_Type.Visible = True
            OPT_UpstreamJct.Checked = False
            ' Unchecking both junction buttons goes together with restoring their back and front
            ' images.
            OPT_UpstreamJct.Image = My.Resources.Resources.Interstage_Bleed_60x60_back_Transparent
            OPT_DownstreamJct.Checked = False
            OPT_DownstreamJct.Image = My.Resources.Resources.Interstage_Bleed_60x60_Front_Transparent
            OPT_UpstreamJct.FlatAppearance.BorderColor = System.Drawing.Color.LightGray
            OPT_DownstreamJct.FlatAppearance.BorderColor = System.Drawing.Color.LightGray

            LBL_InterstagePumpCurve.Visible = False

        End If

        ' Runs last so the final layout sees the visibility set above.
        ResizeAndLayoutPumpModelFrames_Fathom()

    End Sub

    Private Sub CMB_SelectDownstreamJct_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A value below zero means no downstream junction is selected, so there is nothing to jump
        ' to.
        If CMB_SelectDownstreamJct.RENVEVIAListSelectedValue < 0 Then
            BTN_JumpToDischarge.Enabled = False
        Else
            BTN_JumpToDischarge.Enabled = True
        End If
    End Sub


    Private Sub CMB_SelectUpstreamJct_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Same rule for the suction side: a value below zero disables the jump button.
        If CMB_SelectUpstreamJct.RENVEVIAListSelectedValue < 0 Then
            BTN_JumpToSuction.Enabled = False
        Else
            BTN_JumpToSuction.Enabled = True
        End If
    End Sub


    Private Sub CMB_AccHead_PumpType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Index 0 is Custom: the C box is emptied and enabled for user entry. Any other index
        ' fills C from Get_PDAccHead_C_Value and disables the box, so the stored value follows the
        ' combo.
        Dim intPDAccPumpType As Integer = CMB_AccHead_PumpType.RENVEVIAListSelectedValue
        If intPDAccPumpType = 0 Then 'Custom 
            'Show C value textbox.
            TXT_AccHead_C.Text = ""
            TXT_AccHead_C.Enabled = True
        Else
            'Disable Textbox. The selected item on the combo box is the text of the textbox.
            TXT_AccHead_C.Enabled = False
            TXT_AccHead_C.Text = Get_PDAccHead_C_Value(intPDAccPumpType)
        End If
        ToggleHighlightTwice()
    End Sub

    Private Sub CMB_AccHead_FluidType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Mirrors the pump type handler for the K constant. Index 0 opens the box for entry, and
        ' other indexes take the value from Get_PDAccHead_K_Value.
        Dim intPDAccFluidType As Integer = CMB_AccHead_FluidType.RENVEVIAListSelectedValue
        If intPDAccFluidType = 0 Then 'Custom 
            TXT_AccHead_K.Text = ""
            TXT_AccHead_K.Enabled = True
        Else
            'Disable Textbox. The selected item on the combo box is the text of the textbox.
            TXT_AccHead_K.Enabled = False
            TXT_AccHead_K.Text = Get_PDAccHead_K_Value(intPDAccFluidType)
        End If
        ToggleHighlightTwice()
    End Sub

    Private Sub FRM_PDAccHead_CheckedChanged()
        'Clear textboxes and boxes
        If FRM_PDAccHead.AFTChecked = False Then
            TXT_AccHead_C.Text = ""
            TXT_AccHead_K.Text = ""
            TXT_AccHead_SpeedRPM.Text = ""
            CMB_AccHead_PumpType.RENVEVIAListSetSelectedItem(0, True) 'attempt to select the Item directly
            CMB_AccHead_FluidType.RENVEVIAListSetSelectedItem(0, True) 'attempt to select the Item directly
        End If
        ToggleHighlightTwice()
    End Sub

    Private Sub BTN_Help_TakeoffFlow_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Opens the help topic for the interstage bleed pump.
        HelpLinks(HelpEnum.Interstage_Bleed_Pump).OpenHelpFile()
    End Sub

    Private Sub BTN_PDAccHead_Help_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        HelpLinks(HelpEnum.Pump_Acceleration_Head).OpenHelpFile()
    End Sub


    Private Sub OPT_HydroModel_4Q_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub OPT_HydroModel_4Q_Automatic_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub OPT_HydroModel_4Q_UserSelected_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub OPT_HydroModel_MC_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Backflow is refused only when the check valve frame is checked and its text is not a
    ''' negative number. Examples: frame unchecked gives True; "0.5" gives False; "0" gives False;
    ''' "-1" gives True; "abc" gives False. The animation tick uses this to pick the slowed
    ''' rotation.
    ''' </summary>
    Private Function ConfigurationAllowsBackflow() As Boolean
        'See if check valve is modeled 
        'Bi-directional flow in a pipeline system not permitted - Backflow is not allowed for pumps until a defined check valve controls the disk diameter/percent open during backflow conditions.
        If FRM_CloseVelocity.AFTChecked = True Then
            If IsNumeric(TXT_CloseVelocity.Text) = True Then
                If CDbl(TXT_CloseVelocity.Text) >= 0 Then
                    Return False
                Else
                    Return True
                End If
            Else
                Return False
            End If
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' When enabled, trip is always turned back on, but startup only when speed is not variable.
    ''' When disabled, both are turned off, and if either was selected the selection moves to
    ''' OPT_Trans_vTime so no disabled option stays checked. Always returns True.
    ''' </summary>
    Private Function EnableOrDisableInertialTransientModels(enabled As Boolean) As Boolean

        If enabled = True Then
            'Turn everything back on
            If OPT_Speed_Variable.Checked = False Then
                OPT_Trans_Startup.Enabled = True
                LBL_trans_Startup.Enabled = True
            End If
            OPT_Trans_Trip.Enabled = True
            LBL_trans_Trip.Enabled = True
            LBL_trans_wInertSep.BackColor = System.Drawing.Color.Black
            LBL_trans_WithInert.Enabled = True

        Else

            'Turn off inertial transient models (start up and trip)
            OPT_Trans_Startup.Enabled = False
            LBL_trans_Startup.Enabled = False

            OPT_Trans_Trip.Enabled = False
            LBL_trans_Trip.Enabled = False

            LBL_trans_wInertSep.BackColor = System.Drawing.SystemColors.Control
            LBL_trans_WithInert.Enabled = False

            'New index of checked trans model
            If OPT_Trans_Startup.Checked = True Or OPT_Trans_Trip.Checked = True Then OPT_Trans_vTime.Checked = True

        End If

        ' The info label shows exactly when the inertial models are disabled.
        LBL_wInertDisableInfo.Visible = Not enabled

        Return True

    End Function

    ''' <summary>
    ''' Calls the four start-transient handlers directly with Me as sender, so each refreshes its
    ''' dependent controls without a check change.
    ''' </summary>
    Private Sub FireStartTransientRadioButtonEvents()
        OPT_StartTransient_Time_CheckedChanged(Me, New EventArgs)
        OPT_StartTransient_Single_CheckedChanged(Me, New EventArgs)
        OPT_StartTransient_DualSequential_CheckedChanged(Me, New EventArgs)
        OPT_StartTransient_DualCyclic_CheckedChanged(Me, New EventArgs)
    End Sub

    Private Sub OPT_Category_PAT_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _FRM_TabFolder_0.Visible = True
    End Sub

    ''' <summary>
    ''' Builds one RTF document section by section: model, variable speed (centrifugal only), slurry
    ''' derating (slurry mode only), then optional settings. Headers use \b ... \b0. Each line
    ''' starts with \par and three spaces of indent.
    ''' </summary>
    Private Sub LoadPumpDataList()
        Dim printString As New Text.StringBuilder

        printString.Append("{\rtf1\ansi")

        ' The header reads FAN only for the fan category. Every other category is labeled
        ' COMPRESSOR.
        printString.Append("\par " & "\b " & " -" & If(OPT_Category_Fan.Checked, "FAN", "COMPRESSOR") & " MODEL- \b0 " & "\par")

        If OPT_Category_Centrifugal.Checked = True Then
            If OPT_Type_PumpCurve.Checked = True Then
                printString.Append("\par " & " " & " " & " Compressor performance will be simulated by using the entered Compressor Curve data.")
            ElseIf OPT_Type_Sizing.Checked = True Then
                printString.Append("\par " & " " & " " & " Compressor performance will be simulated by using the entered fixed flow data.")
            End If


            If FRM_CloseVelocity.AFTChecked = True Then
                printString.Append("\par " & " " & " " & " The check valve modeled within the compressor junction will prevent all reverse flow.")
            End If

            If FRM_SubmergedPump.AFTChecked Then
                printString.Append("\par " & " " & " " & " The compressor junction will be modeled as a submerged centrifugal compressor.")
            End If

        ElseIf OPT_Category_Fan.Checked = True Then
            If OPT_Type_PumpCurve.Checked = True Then
                printString.Append("\par " & " " & " " & " Fan performance will be simulated by using the entered Fan Curve data.")
            ElseIf OPT_Type_Sizing.Checked = True Then
                printString.Append("\par " & " " & " " & " Fan performance will be simulated by using the entered fixed flow data.")
            End If

        ElseIf OPT_Category_PD.Checked = True Then
            If OPT_ReciprocatingCompressor.Checked = True Then
                ' The steady-state pressure ratio sentence is added only when a ratio has been
                ' typed.
                If Not String.IsNullOrEmpty(TXT_RecipPressureRatio.Text) Then
                    printString.Append("\par " & " " & " " & " The compressor will operate with a fixed stagnation pressure ratio of " + TXT_RecipPressureRatio.Text + ":1 for the steady state.")

                End If

                Dim RecipCompressorType As String
                If OPT_RecipDoubleActing.Checked = False Then
                    RecipCompressorType = "single-acting"
                Else
                    RecipCompressorType = "double-acting"
                End If

                ' CMB_NumHeads.Text must hold an integer, since CInt raises on non-numeric text.
                ' Empty RPM and stroke fall back to "Undefined".
                Dim numHeads As Integer = CInt(CMB_NumHeads.Text)
                Dim RPM As String = TXT_FixedCond_PeriodicRPM.Text
                If String.IsNullOrEmpty(RPM) Then
                    RPM = "Undefined"
                End If
                Dim LengthUnits As String = CMB_StrokeUnits.Text
                Dim strokeLength As String = TXT_Stroke.Text
                If String.IsNullOrEmpty(strokeLength) Then
                    strokeLength = "Undefined"
                End If
                ' Picks singular or plural wording. Example: 2 heads, double-acting, RPM "300",
                ' stroke "4" in "in" gives "2 double-acting cylinders are reciprocating at 300 RPM
                ' with a stroke of 4 in."
                If numHeads = 1 Then
                    printString.Append("\par " & " " & " " & " For the transient, a " + RecipCompressorType + " cylinder is reciprocating at " + RPM + " RPM with a stroke of " + strokeLength + " " + LengthUnits + ".")
                Else
                    printString.Append("\par " & " " & " " & " For the transient, " + CStr(numHeads) + " " + RecipCompressorType + " cylinders are reciprocating at " + RPM + " RPM with a stroke of " + strokeLength + " " + LengthUnits + ".")
                End If

            Else
                ' Non-reciprocating positive displacement reports the assigned value with the unit
                ' text from CMB_FlowPressureUnits. An empty box reads "(undefined)".
                printString.Append("\par " & " " & " " & " The compressor will operate with a fixed flow of " & GetTextBoxParameterTextForPumpDataList(TXT_AssignedFlowPressure) & " " & CMB_FlowPressureUnits.SelectedItem.ToString() & ".")
            End If

            If FRM_SubmergedPump.AFTChecked = True Then
                printString.Append("\par " & " " & " " & " The compressor junction will be modeled as a submerged positive displacement compressor.")
            End If
        End If

        ' The speed section is written only for centrifugal. Fixed speed is a percent of rated
        ' speed for a compressor map and a percent of the curve or flow rate otherwise.
        If OPT_Category_Centrifugal.Checked = True Then
            'Variable speed
            printString.Append("\par \par \b  -VARIABLE SPEED- \b0 \par")
            If OPT_Speed_Fixed.Checked = True Then

                printString.Append("\par " & " " & " " & " Compressor Speed will be fixed at ")
                printString.Append(GetTextBoxParameterTextForPumpDataList(TXT_Speed))

                If OPT_Type_CompressorMap.Checked Then
                    printString.Append(" percent of the rated speed.")
                Else
                    printString.Append(" percent of the compressor curve/flow rate.")
                End If
            ElseIf OPT_Speed_Variable.Checked = True Then

                printString.Append("\par " & " " & " " & " Compressor speed will vary with respect to ")
                'Check control variable
                Select Case GetOption(FRM_Control, -1)
                    Case ControlEnum.tpcControlHead
                        printString.Append("discharge head.")
                    Case ControlEnum.tpcControlPressure
                        printString.Append("discharge pressure.")
                    Case ControlEnum.tpcControlFlow
                        printString.Append("volumetric flow rate.")
                    Case ControlEnum.tpcControlMassFlow
                        printString.Append("mass flow rate.")
                    Case ControlEnum.tpcControlSuctionHead
                        printString.Append("suction head.")
                    Case ControlEnum.tpcControlSuctionPressure
                        printString.Append("suction pressure.")
                End Select

            End If
        End If

        ' The derating sentence is chosen by the combo's SelectedValue compared against
        ' SlurryDerateMethodEnum.
        If SlurryMode() Then
            printString.Append("\par \par \b  -SLURRY DERATING- \b0 \par")
            Select Case CMB_DeratingMethod.SelectedValue
                Case SlurryDerateMethodEnum.SlurryDerateMethodNone
                    printString.Append("\par " & " " & " " & " Slurry derating will not be applied.")

                Case SlurryDerateMethodEnum.SlurryDerateMethodHI
                    printString.Append("\par " & " " & " " & " Slurry derating will be applied by using ANSI/HI Standard 12.1-12.6-2016.")

                Case SlurryDerateMethodEnum.SlurryDerateMethod4CMHI
                    printString.Append("\par " & " " & " " & " Slurry derating will be applied by using 4-Component version of ANSI/HI Standard 12.1-12.6-2016.")

                Case SlurryDerateMethodEnum.SlurryDerateMethodWarman
                    printString.Append("\par " & " " & " " & " Slurry derating will be applied by using the Warman method.")

                Case SlurryDerateMethodEnum.SlurryDerateMethodUser
                    printString.Append("\par " & " " & " " & " Slurry derating will be applied by using user-supplied head, flow, and efficiency derating values.")
            End Select
        End If

        ' Records whether any optional line was written, so that "None." appears only when the
        ' section would otherwise be empty.
        Dim blOptional As Boolean = False

        printString.Append("\par \par \b  -OPTIONAL- \b0 \par")

        If OPT_MultiplePumps_Parallel.Checked = True Then
            printString.Append("\par " & " " & " " & " " & CMB_NumPumps.SelectedItem.ToString() & " compressor(s) will be simulated in parallel.")
            blOptional = True
        ElseIf OPT_MultiplePumps_Series.Checked = True Then
            printString.Append("\par " & " " & " " & " " & CMB_NumPumps.SelectedItem.ToString() & " compressor(s) will be simulated in series.")
            blOptional = True
        End If

        ' The design factor is parsed with CommonNumbers.CSingle and reported only when
        ' NearRealNumbers does not treat it as 1. For example, "1.2" adds the line and "1" does
        ' not.
        If Not CommonNumbers.NearRealNumbers(CommonNumbers.CSingle(TXT_DesignFactorJct.Text, False, False), 1.0, 0.99999) Then
            printString.Append("\par " & " " & " " & " A design factor of " & TXT_DesignFactorJct.Text & " is being applied to the compressor added pressure/head.")
            blOptional = True
        End If

        If CHK_ViscosityCorrection.Checked = True Then
            printString.Append("\par " & " " & " " & " Viscosity corrections will be applied to the compressor calculations according to ANSI/HI 9.6.7-2015")
            blOptional = True
        End If

        If blOptional = False Then
            printString.Append("\par " & " " & " " & " None.")
        End If

        printString.Append("\par \par")
        printString.Append("}")
        ' The closing brace ends the group opened by {\rtf1\ansi. The RichTextBox is assigned
        ' once, with the full string.
        TXT_PumpData.Rtf = printString.ToString()

    End Sub

    ''' <summary>
    ''' Chooses the proper text to be printed for the ROE.
    ''' </summary>
    ''' <param name="TXT">The pump form
    ''' Textbox.</param>
    Private Function GetTextBoxParameterTextForPumpDataList(ByVal TXT As TextBox) As String
        ' Empty or Nothing text gives "(undefined)", so the summary sentence still reads as a
        ' whole.
        If Not String.IsNullOrEmpty(TXT.Text) Then
            Return TXT.Text
        Else
            Return "(undefined)"
        End If
    End Function

    Private Sub TXT_CloseVelocity_TextChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub OPT_Trans_None_CheckedChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub OPT_Trans_vTime_CheckedChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub OPT_Trans_Trip_CheckedChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub OPT_Trans_Startup_CheckedChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub OPT_InertRot_Estimated_CheckedChanged(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Offers the estimated inertia only when the pump has efficiency data, flow, head and
    ''' efficiency values that are not negative, and existing units. Volumetric flow also needs a
    ''' density. The category must not be PAT, and the speed text must be numeric. As a side effect,
    ''' it enables or disables the option and shifts the inertia text box and units to match.
    ''' </summary>
    Private Function CanTotalRotatingInertiaBeCalculated_Form() As Boolean
        ' Only an index above zero counts as a usable upstream pipe for density.
        Dim upCGJindex As Integer = FormJctObj.GetUpstreamPipeIndex(False)

        Dim result As Boolean = True

        Dim myPump As Pump = FormJctObj.JPump

        With myPump
            If Not .EfficiencyDataExists(0) Then
                result = False
            Else
                Dim thereIsAProblem As Boolean = False
                Select Case .FlowType
                    ' Mass flow needs only its flow units. Volumetric flow needs a density, taken
                    ' from the upstream pipe when density varies and from SystemData otherwise,
                    ' plus a best efficiency flow.
                    Case pdUnitTypeEnum.tpmUnitTypeMassFlow
                        If Not UnitsExist(.FlowUnits) Then
                            thereIsAProblem = True
                        End If
                    Case pdUnitTypeEnum.tpmUnitTypeVolumetric
                        If SystemData.VariableProperties = VariableProperties.tpgVariablePropertyDensity Then
                            If upCGJindex > 0 Then
                                With PipeObj(upCGJindex)
                                    If .FluidDensity < 0 Then
                                        thereIsAProblem = True
                                    End If
                                    If Not UnitsExist(.FluidDensityUnits) Then
                                        thereIsAProblem = True
                                    End If
                                End With
                            Else
                                thereIsAProblem = True
                            End If
                        Else
                            With SystemData
                                If .Density < 0 Or Not UnitsExist(.DensityUnits) Then
                                    thereIsAProblem = True
                                End If
                            End With
                        End If
                        If .BEP_Flow < 0 Or Not UnitsExist(.FlowUnits) Then
                            thereIsAProblem = True
                        End If
                End Select
                ' Head, pressure units and maximum efficiency are checked for every flow type, but
                ' only when efficiency data exists.
                If .BEP_DH < 0 Or Not UnitsExist(.PressureUnits) Then
                    thereIsAProblem = True
                End If
                If .MaxEfficiency < 0 Then
                    thereIsAProblem = True
                End If
                If thereIsAProblem Then
                    result = False
                End If
            End If
        End With

        If OPT_Category_PAT.Checked Then
            result = False
        Else
            If Not String.IsNullOrEmpty(TXT_Inert_PumpSpeed.Text) Then
                If Not IsNumeric(TXT_Inert_PumpSpeed.Text) Then
                    result = False
                End If
            Else
                result = False
            End If
        End If

        If Not (UnitsExist(SystemData.DensityUnits)) Then
            result = False
        End If

        ' The two layouts differ by 70 pixels: the text box sits at 123 and the units at 194 when
        ' estimation is allowed, and at 193 and 264 when it is not.
        If result Then
            OPT_InertRot_Estimated.Enabled = True
            TXT_InertRot.Left = 123
            CMB_InertRotUnits.Left = 194
            LBL_EstDisableInfo.Visible = False
            Return True
        Else
            ' Disable the estimated option.
            OPT_InertRot_Estimated.Enabled = False
            ' An estimated option that is now disabled cannot stay selected, so custom entry is
            ' forced.
            If OPT_InertRot_Estimated.Checked Then
                OPT_InertRot_Custom.Checked = True
            End If

            TXT_InertRot.Left = 193
            CMB_InertRotUnits.Left = 264
            LBL_EstDisableInfo.Visible = True
            Return False

        End If
    End Function

    Private Sub OPT_InertRot_Custom_CheckedChanged(sender As Object, e As EventArgs)
        ' Acts only on becoming checked, making the inertia box editable with a white background
        ' and focused.
        If OPT_InertRot_Custom.Checked = False Then Exit Sub
        TXT_InertRot.ReadOnly = False
        TXT_InertRot.BackColor = System.Drawing.Color.White
        TXT_InertRot.Focus()
    End Sub

    Private Sub BTN_StartStopAnim_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Toggles animation. Starting sets a 20 ms timer interval and resets the cycle and
        ' highlight counters. Stopping sets 100 ms and restores every step field to its idle
        ' value, so the next start begins from the same frame.
        renderAnim = Not renderAnim

        If renderAnim = True Then
            ToolTip1.SetToolTip(BTN_StartStopAnim, "Stop Animation")
            TIM_AnimDiag.Interval = 20
            BTN_StartStopAnim.Image = animPause
            _4qRecentOptionChange = True
            _4qHiliteCycles = 0
            animCycles = 0
        Else
            ToolTip1.SetToolTip(BTN_StartStopAnim, "Start Animation")
            TIM_AnimDiag.Interval = 100
            BTN_StartStopAnim.Image = animStart

            animStepTranslate = 0
            animStepRot = 0
            ' The arrows stop at 250 and rotations at 70, so on restart the first tick pushes the
            ' arrow fade to its hold at 255.
            animStepArrowFade = 250
            isAscArr = True
            isArrForward = True
            animDurArrowShowHide = 0
            animStepRotFade = 70
            animDurRotShowHide = 0
            isAscRot = True
            isRotForward = True
            animStepRotTranslate = 0
            animStepSubShaftRot = 0
            animStepSubRotFade = 255
            animStepSlowRot = 0
            _4qRedBoxHilite = 0
        End If

    End Sub

    ''' <summary>
    ''' Each tick advances the counters only while renderAnim is set, but always redraws, so the
    ''' idle pose reset in the Else branch is painted too.
    ''' </summary>
    Private Sub TIM_AnimDiag_Tick(sender As Object, e As EventArgs)

        If renderAnim = True Then

            'Increment translate arrows and reverse when they reach the end
            animStepTranslate += 1
            ' The translate counter cycles 0 through 12.
            If animStepTranslate = 13 Then animStepTranslate = 0

            'Increment the outer rotations
            If isArrForward = isRotForward = False And Not CHK_PreventBackRotation.Checked Then
                animStepRot += 1
            ElseIf Not isArrForward And ConfigurationAllowsBackflow() And CHK_PreventBackRotation.Checked Then
                'Backflow -- Slow the rotation speed half only if Prevent Back-Rotation is Checked
                animStepSlowRot += 1
                If animStepSlowRot > 20 And animStepSlowRot < 41 Then
                    If animStepTranslate Mod 2 = 0 Then animStepRot += 1
                ElseIf animStepSlowRot <= 40 Then
                    'default rot
                    animStepRot += 1
                End If
            Else
                ' The default rotation steps by 2 and wraps through Mod 20.
                animStepRot = (animStepRot + 2) Mod 20
            End If
            ' Wraps the single-step branches, which can reach exactly 20.
            If animStepRot = 20 Then animStepRot = 0

            'Adjust the opacity of the arrows depending on whether they are becoming opaque or translucent
            If isAscArr = True And animDurArrowShowHide = 0 Then
                'Gradually increasing opacity if arrows are fading in
                animStepArrowFade += 10
            ElseIf animDurArrowShowHide = 0 Then
                'Gradually decreasing opacity if arrows are fading out
                animStepArrowFade -= 10
            End If

            'Set boolean flag to show or hide arrows depending on opacity
            '- sets variables for next animation cycle
            If animStepArrowFade <= 5 And animDurArrowShowHide = 0 Then
                ' At the faded-out bottom, the arrows hide for 5 ticks, then fade back in. The
                ' direction flips unless the category is PAT. Each bottom counts one animation
                ' cycle.
                animStepArrowFade = 0
                animDurArrowShowHide = 5
                isAscArr = True
                If Not OPT_Category_PAT.Checked Then
                    isArrForward = Not isArrForward
                End If
                animStepSlowRot = 0

                'Track animation cycles
                animCycles += 1

            ElseIf animStepArrowFade >= 250 And animDurArrowShowHide = 0 Then
                ' At the top, the fade is clamped to 255 and held about 20 ticks, roughly 400 ms
                ' at the 20 ms interval, before fading out.
                animStepArrowFade = 255

                'Stay shown for given duration before disappearing (time = duration * timer interval)
                animDurArrowShowHide = 20
                isAscArr = False
            End If
            If animDurArrowShowHide <> 0 Then animDurArrowShowHide -= 1

            'Adjust the opacity of the outer rotations depending on whether they are becoming opaque or translucent
            If isAscRot = True And animDurRotShowHide = 0 Then
                'Gradually increasing opacity if rotations are fading in
                animStepRotFade += 10
            ElseIf animDurRotShowHide = 0 Then
                'Gradually decreasing opacity if rotations are fading out
                animStepRotFade -= 10
            End If

            'Set boolean flag to show or hide rotations depending on opacity
            '- sets variables for next animation cycle
            If animStepRotFade <= 5 And animDurRotShowHide = 0 Then
                ' Rotation fade follows the same bottom and top rules as the arrows, flipping
                ' rotation direction (except for PAT) and restarting the shaft translate.
                animStepRotFade = 0
                animDurRotShowHide = 5
                isAscRot = True
                If Not OPT_Category_PAT.Checked Then
                    isRotForward = Not isRotForward
                End If
                animStepRotTranslate = 0

            ElseIf animStepRotFade >= 250 And animDurRotShowHide = 0 Then
                animStepRotFade = 255

                'Stay shown for given duration before disappearing (time = duration * timer interval)
                animDurRotShowHide = 20
                isAscRot = False
            End If
            If animDurRotShowHide <> 0 Then animDurRotShowHide -= 1

            'Submerged Pump Rotating Shaft
            If FRM_SubmergedPump.AFTChecked = True Or hoverTank = True Then
                'Shaft: Translate and rotate arrows. Reverse when they reach the end.
                If animStepRotTranslate > 28 Then
                    animStepRotTranslate = 0
                Else
                    animStepRotTranslate += 1

                    'Set transparencies for Overlap
                    If animStepRotTranslate < 14 Then
                        ' Opacity ramps up over the first half and down over the second. Examples:
                        ' t = 7 gives Floor(7/14*255) = 127; t = 21 gives Floor(8/14*255) = 145; t
                        ' = 14 gives the full 255.
                        animStepSubRotFade = CInt(Math.Floor(animStepRotTranslate / 14 * 255))
                    ElseIf animStepRotTranslate > 14 Then
                        animStepSubRotFade = CInt(Math.Floor(((29 - animStepRotTranslate) / 14) * 255))
                    Else
                        'Full definition
                        animStepSubRotFade = 255
                    End If

                End If

                'Rotate Shaft Arc twice as fast as arrows
                If animStepSubShaftRot > 5 Then
                    animStepSubShaftRot = 0
                Else
                    animStepSubShaftRot += 1
                End If
            End If

            'Detect when to stop animation cycle
            If animCycles > 3 Then
                animCycles = 0

                BTN_StartStopAnim_Click(Me, New System.EventArgs)
            End If

        Else
            'Turn rotating machinery to face (0 degrees)
            animStepSubShaftRot = 0
            animStepSubRotFade = 255

        End If

        If renderAnim = True Then
            ' While _4qRecentOptionChange is set, the red box pulses between 0 and 255 in steps of
            ' 10. Each return to 0 counts one highlight cycle. Nothing in this method clears the
            ' flag.
            If _4qRecentOptionChange Then
                If _4qIsAsc Then
                    _4qRedBoxHilite += 10
                    If _4qRedBoxHilite >= 255 Then
                        _4qIsAsc = False
                        _4qRedBoxHilite = 255
                    End If
                Else
                    _4qRedBoxHilite -= 10
                    If _4qRedBoxHilite <= 0 Then
                        _4qIsAsc = True
                        _4qRedBoxHilite = 0
                        _4qHiliteCycles += 1
                    End If
                End If
            End If
        End If

        ' Painting happens after all counters are updated, so each frame reflects this tick's
        ' values.
        DrawPumpDiagram()

    End Sub

End Class
