' Partial form code that handles keyboard and mouse-wheel movement in the transient and efficiency
' grids, Ctrl+V pasting into the two transient grids, the surface-pressure option for submerged
' setups, the two event-operator combos and the help messages for reciprocating, slurry and
' viscosity settings. The three edit grids share one navigation rule: Right, Left and Return step
' the selection, and at the grid's edge they commit the edit instead. The operator combos drop
' their Equal entry once another operator is picked, then call EventOperatorUndefinedCheck, which
' flags any combo left without a selection. LoadFlag stops that handling while the form loads.
' Help buttons call GetAppNumber to choose the pump or compressor text and help topic.
Option Compare Text
Option Strict Off
Option Explicit On

Imports DevExpress.XtraCharts
Imports RENVEVIA.Graphics

Partial Friend Class Pump_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iSpecWinCurveData
    Implements Junction_Mod.iCommonJunctionForm
    Implements Junction_Mod.iCommonJunctionTransientform

    ''' <summary>
    ''' Unit combo for the submerged depth, enabled together with its label and text box when the
    ''' surface pressure option is checked.
    ''' </summary>
    Public WithEvents CMB_SubmergedDepthUnits As UnitComboBox
    ''' <summary>
    ''' Label for the submerged depth input, enabled alongside TXT_SubmergedDepth and
    ''' CMB_SubmergedDepthUnits.
    ''' </summary>
    Public WithEvents LBL_SubmergedDepth As System.Windows.Forms.Label

#Region "Common Controls Code"

    ''' <summary>
    ''' Edit-time key handling for the first transient grid: Ctrl+V pastes multipliers, and arrow
    ''' and Return keys move between cells without leaving the grid.
    ''' </summary>
    Private Sub GRD_TransientData_FirstTransient_KeyDownEdit(sender As Object, e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles GRD_TransientData_FirstTransient.KeyDownEdit
        If (e.Modifiers = Keys.Control And e.KeyCode = Keys.V) Then
            ' Focus is moved to the grid's edit button before pasting, so the grid is not the
            ' focused control while SpecWindowPasteMultipliers fills it.
            BTN_EditTransGrid_FirstTransient.Focus()
            SpecWindowPasteMultipliers(GRD_TransientData_FirstTransient, False)
        End If

        'Do Key Navigation Stuff
        With GRD_TransientData_FirstTransient

            ' The target column is one past the grid's current Col, not past e.Col. At the last
            ' column (for example Cols = 4 and e.Col = 3, where 3 < 3 fails), the cell is
            ' reselected and FinishEditing commits the value rather than moving off the grid.
            If e.KeyCode = Keys.Right Then
                'Moving right
                If e.Col < .Cols - 1 Then
                    .Select(e.Row, .Col + 1)
                Else
                    .Select(e.Row, e.Col)
                    .FinishEditing()
                End If
            ElseIf e.KeyCode = Keys.Left Then
                'Moving Left
                If e.Col > 1 Then
                    ' Left movement stops at column 1, so the selection is never moved into column
                    ' 0 from here; at column 1 the edit is committed in place.
                    .Select(e.Row, .Col - 1)
                Else
                    .Select(e.Row, e.Col)
                    .FinishEditing()
                End If
            ElseIf e.KeyCode = Keys.Return Then
                'Entering down
                If e.Row < .Rows - 1 Then
                    ' Return moves one row down in the same column until the last row (e.Row =
                    ' Rows - 1), where it commits the edit instead.
                    .Select(e.Row + 1, .Col)
                Else
                    .Select(e.Row, e.Col)
                    .FinishEditing()
                End If
            End If
        End With

    End Sub

    ''' <summary>
    ''' Same paste and navigation rules as the first transient grid, applied to the second transient
    ''' grid and its edit button.
    ''' </summary>
    Private Sub GRD_TransientData_SecondTransient_KeyDownEdit(sender As Object, e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles GRD_TransientData_SecondTransient.KeyDownEdit
        If (e.Modifiers = Keys.Control And e.KeyCode = Keys.V) Then
            BTN_EditTransGrid_SecondTransient.Focus()
            SpecWindowPasteMultipliers(GRD_TransientData_SecondTransient, False)
        End If

        'Do Key Navigation Stuff
        With GRD_TransientData_SecondTransient

            If e.KeyCode = Keys.Right Then
                'Moving right
                If e.Col < .Cols - 1 Then
                    .Select(e.Row, .Col + 1)
                Else
                    .Select(e.Row, e.Col)
                    .FinishEditing()
                End If
            ElseIf e.KeyCode = Keys.Left Then
                'Moving Left
                If e.Col > 1 Then
                    .Select(e.Row, .Col - 1)
                Else
                    .Select(e.Row, e.Col)
                    .FinishEditing()
                End If
            ElseIf e.KeyCode = Keys.Return Then
                'Entering down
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
    ''' Scrolls GRD_Constants five rows per wheel notch. A positive Delta scrolls up while TopRow is
    ''' at least 1, and a negative Delta scrolls down while rows remain below BottomRow; for
    ''' example, TopRow 10 becomes 5 on one upward notch.
    ''' </summary>
    Private Sub GRD_Constants_MouseWheel(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        With GRD_Constants
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow = .TopRow - 5
            ElseIf e.Delta < 0 And .BottomRow < GRD_Constants.Rows Then
                .TopRow = .TopRow + 5
            End If
        End With
    End Sub

    ''' <summary>
    ''' The efficiency grid scrolls in steps of two rows rather than five, with the same up and down
    ''' limits as the other grids.
    ''' </summary>
    Private Sub GRD_EfficiencyData_MouseWheel(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles GRD_EfficiencyData.MouseWheel
        With GRD_EfficiencyData
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow = .TopRow - 2
            ElseIf e.Delta < 0 And .BottomRow < GRD_EfficiencyData.Rows Then
                .TopRow = .TopRow + 2
            End If
        End With
    End Sub

    ''' <summary>
    ''' Five-row wheel scrolling for the first transient grid, limited by TopRow at the top and by
    ''' BottomRow against Rows at the bottom.
    ''' </summary>
    Private Sub GRD_TransientData_FirstTransient_MouseWheel(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles GRD_TransientData_FirstTransient.MouseWheel
        With GRD_TransientData_FirstTransient
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow = .TopRow - 5
            ElseIf e.Delta < 0 And .BottomRow < GRD_TransientData_FirstTransient.Rows Then
                .TopRow = .TopRow + 5
            End If
        End With
    End Sub

    ''' <summary>
    ''' Five-row wheel scrolling for the second transient grid, with the same limits as the first.
    ''' </summary>
    Private Sub GRD_TransientData_SecondTransient_MouseWheel(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles GRD_TransientData_SecondTransient.MouseWheel
        With GRD_TransientData_SecondTransient
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow = .TopRow - 5
            ElseIf e.Delta < 0 And .BottomRow < GRD_TransientData_SecondTransient.Rows Then
                .TopRow = .TopRow + 5
            End If
        End With
    End Sub

    Private Sub LBL_FixedSpeedDisableInfo_Click(sender As Object, e As EventArgs)
        ' Explains on click why the controlled pump choice is unavailable while a Four Quadrant
        ' Curve is selected.
        ShowMessage("Controlled Pump cannot be used when Four Quadrant Curve is selected.", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub QG_AxisScaleChanged(sender As Object, e As AxisScaleChangedEventArgs)
        ' Hands axis scale changes on to the shared quick-graph handler in CommonControls.
        CommonControls.QuickGraphAxisChangedEvent(sender, e)
    End Sub

    Private Sub OPT_SubmergedPressureType_Surface_CheckedChanged(sender As Object, e As EventArgs)

        ' When EXE_Mode is set, errors in the rest of this handler are skipped rather than raised.
        If EXE_Mode Then On Error Resume Next

        ' Only the checked state is handled; unchecking the surface option changes nothing here.
        If OPT_SubmergedPressureType_Surface.Checked = True Then

            'load all pressure units
            Load_Pressure_Units(CMB_SubmergedPressureUnits)
            LBL_SubmergedPressure.Text = "&Surface Pressure:"

            ' Choosing surface pressure enables the depth label, text box and unit combo.
            LBL_SubmergedDepth.Enabled = True
            TXT_SubmergedDepth.Enabled = True
            CMB_SubmergedDepthUnits.Enabled = True

            ' The layout is redone after the depth controls are enabled, and then the highlight is
            ' toggled.
            ResizeAndLayoutPumpModelFrames_Fathom()
            ToggleHighlightTwice()

        End If

    End Sub

    ''' <summary>
    ''' Edit-time navigation for the efficiency grid, with the same Right, Left and Return edge
    ''' rules as the transient grids but no paste handling.
    ''' </summary>
    Private Sub GRD_EfficiencyData_KeyDownEdit(sender As Object, e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles GRD_EfficiencyData.KeyDownEdit

        'Do Key Navigation Stuff
        With GRD_EfficiencyData

            If e.KeyCode = Keys.Right Then
                'Moving right
                If e.Col < .Cols - 1 Then
                    .Select(e.Row, .Col + 1)
                Else
                    .Select(e.Row, e.Col)
                    .FinishEditing()
                End If
            ElseIf e.KeyCode = Keys.Left Then
                'Moving Left
                If e.Col > 1 Then
                    .Select(e.Row, .Col - 1)
                Else
                    .Select(e.Row, e.Col)
                    .FinishEditing()
                End If
            ElseIf e.KeyCode = Keys.Return Then
                'Entering down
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
    ''' A click on the drop-down area of the first transient edit button performs a normal click on
    ''' that button.
    ''' </summary>
    Private Sub BTN_EditTransGrid_FirstTransient_DropdownRectangleClicked(o As Object, e As System.EventArgs)
        BTN_EditTransGrid_FirstTransient.PerformClick()
    End Sub

    ''' <summary>
    ''' A click on the drop-down area of the second transient edit button performs a normal click on
    ''' that button.
    ''' </summary>
    Private Sub BTN_EditTransGrid_SecondTransient_DropdownRectangleClicked(o As Object, e As System.EventArgs)
        BTN_EditTransGrid_SecondTransient.PerformClick()
    End Sub

    ''' <summary>
    ''' Shows or hides the undefined marker beside each event value box, depending on whether its
    ''' operator combo has a selection.
    ''' </summary>
    Private Sub EventOperatorUndefinedCheck()
        'Nothing to do if we are using the timer.
        If Me.CMB_TransientModel.RENVEVIAListSelectedValue() = RENVEVIAEventTransientControlEnums.TimeOnly Or Me.CMB_TransientModel.RENVEVIAListSelectedValue() = RENVEVIAEventTransientControlEnums.ControlledPump Then
            ' For the TimeOnly and ControlledPump transient models the markers are not updated at
            ' all, so they keep whatever state they already had.
            Exit Sub
        End If

        ' A SelectedIndex of -1 means no operator is chosen, so the marker and its tooltip are
        ' shown next to the first event's value box.
        If Me.CMB_EventOperator_FirstEvent.SelectedIndex = -1 Then
            ShowControlUndefinedIcon(Me.TXT_EventValue_FirstEvent, ArrowDirection.Right, ToolTip1, "Equal To is no longer available as an Event Condition")
        Else
            HideControlUndefinedIcon(Me.TXT_EventValue_FirstEvent)
        End If

        ' The second event's operator combo is checked separately, so each value box gets its own
        ' marker.
        If Me.CMB_EventOperator_SecondEvent.SelectedIndex = -1 Then
            ShowControlUndefinedIcon(Me.TXT_EventValue_SecondEvent, ArrowDirection.Right, ToolTip1, "Equal To is no longer available as an Event Condition")
        Else
            HideControlUndefinedIcon(Me.TXT_EventValue_SecondEvent)
        End If
    End Sub
    ''' <summary>
    ''' Removes the Equal entry from the first event's operator list once a different operator is
    ''' chosen, keeping the same operator selected, and then refreshes the undefined markers.
    ''' </summary>
    Private Sub CMB_EventOperator_FirstEvent_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_EventOperator_FirstEvent.SelectedIndexChanged
        ' Selections made while the form is loading are ignored, so the saved operator list stays
        ' as it was loaded.
        If LoadFlag Then Exit Sub
        'Remove the equal to option if it is not selected.
        If CMB_EventOperator_FirstEvent.SelectedIndex <> EventOperators_Enum.Equal Then
            ' Removal happens only if the item at the Equal position still has Equal's name and
            ' value. After one removal, the next entry shifts into that position, this test fails,
            ' and nothing more is removed.
            If CMB_EventOperator_FirstEvent.RENVEVIAList.Item(EventOperators_Enum.Equal).Name = GetOperatorText(EventOperators_Enum.Equal) And CMB_EventOperator_FirstEvent.RENVEVIAList.Item(EventOperators_Enum.Equal).Value = EventOperators_Enum.Equal Then
                Dim selIndex As Integer = CMB_EventOperator_FirstEvent.SelectedIndex
                CMB_EventOperator_FirstEvent.RENVEVIAList.Remove(CMB_EventOperator_FirstEvent.RENVEVIAList.Item(EventOperators_Enum.Equal))
                ' Entries after the removed one shift down by one position. For example, if Equal
                ' sat at position 2 and position 4 was selected, the selection becomes 3 so the
                ' same operator stays chosen.
                If selIndex > EventOperators_Enum.Equal Then
                    CMB_EventOperator_FirstEvent.SelectedIndex = selIndex - 1
                Else
                    CMB_EventOperator_FirstEvent.SelectedIndex = selIndex
                End If
            End If
        End If
        ' Runs after any removal, so a combo left with no selection is still flagged.
        EventOperatorUndefinedCheck()
    End Sub

    ''' <summary>
    ''' The same Equal removal and selection shift, applied to the second event's operator combo.
    ''' </summary>
    Private Sub CMB_EventOperator_SecondEvent_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_EventOperator_SecondEvent.SelectedIndexChanged
        ' The second combo's changes are ignored while the form is loading, as for the first.
        If LoadFlag Then Exit Sub
        'Remove the equal to option if it is not selected.
        If CMB_EventOperator_SecondEvent.SelectedIndex <> EventOperators_Enum.Equal Then
            ' The name and value test ensures this list loses its Equal entry only once.
            If CMB_EventOperator_SecondEvent.RENVEVIAList.Item(EventOperators_Enum.Equal).Name = GetOperatorText(EventOperators_Enum.Equal) And CMB_EventOperator_SecondEvent.RENVEVIAList.Item(EventOperators_Enum.Equal).Value = EventOperators_Enum.Equal Then
                Dim selIndex As Integer = CMB_EventOperator_SecondEvent.SelectedIndex
                CMB_EventOperator_SecondEvent.RENVEVIAList.Remove(CMB_EventOperator_SecondEvent.RENVEVIAList.Item(EventOperators_Enum.Equal))
                ' Keeps the same operator selected after the entries shift down by one position.
                If selIndex > EventOperators_Enum.Equal Then
                    CMB_EventOperator_SecondEvent.SelectedIndex = selIndex - 1
                Else
                    CMB_EventOperator_SecondEvent.SelectedIndex = selIndex
                End If
            End If
        End If
        ' The undefined markers for both events are refreshed after the second combo changes.
        EventOperatorUndefinedCheck()
    End Sub

    Private Sub OPT_FixedFlowRate_CheckedChanged(sender As Object, e As EventArgs)


    End Sub

#End Region

#Region " Reciprocating Compressor Related Events "
    Private Sub OPT_ReciprocatingCompressor_CheckedChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub OPT_RecipSingleActing_CheckedChanged(sender As Object, e As EventArgs)


    End Sub
    Private Sub OPT_RecipDoubleActing_CheckedChanged(sender As Object, e As EventArgs)

    End Sub
    Private Sub CMB_RecipCylinderArrangement_SelectedIndexChanged(sender As Object, e As EventArgs)


    End Sub
    Private Sub CMB_NumHeads_SelectedIndexChanged(sender As Object, e As EventArgs)


    End Sub

    Private Sub TXT_FixedCond_NumHeads_Leave(sender As Object, e As EventArgs)


    End Sub
    Private Sub TXT_FixedCond_PeriodicRPM_Leave(sender As Object, e As EventArgs)

    End Sub

    Private Sub TXT_Bore_Leave(sender As Object, e As EventArgs)


    End Sub

    Private Sub CMB_BoreUnits_SelectedIndexChanged(sender As Object, e As EventArgs)


    End Sub

    Private Sub TXT_Stroke_Leave(sender As Object, e As EventArgs)


    End Sub

    Private Sub CMB_StrokeUnits_SelectedIndexChanged(sender As Object, e As EventArgs)


    End Sub

    Private Sub TXT_RodLength_Leave(sender As Object, e As EventArgs)


    End Sub

    Private Sub CMB_RodLengthUnits_SelectedIndexChanged(sender As Object, e As EventArgs)


    End Sub

    Private Sub TXT_RecipRodDiameter_Leave(sender As Object, e As EventArgs)


    End Sub

    Private Sub CMB_RecipRodDiameterUnits_SelectedIndexChanged(sender As Object, e As EventArgs)


    End Sub

    Private Sub TXT_CylinderClearance_Leave(sender As Object, e As EventArgs)


    End Sub

    Private Sub CMB_CylinderClearanceUnits_SelectedIndexChanged(sender As Object, e As EventArgs)


    End Sub

    Private Sub TXT_CrankEndClearance_Leave(sender As Object, e As EventArgs)


    End Sub

    Private Sub CMB_CrankEndClearanceUnits_SelectedIndexChanged(sender As Object, e As EventArgs)


    End Sub

    Private Sub TXT_AssignedFlowPressure_Leave(sender As Object, e As EventArgs)


    End Sub

    Private Sub TXT_RecipPressureInitialCrankAngle_TextChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub TXT_SuctionValveOpeningAngle_TextChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub TXT_SuctionValveClosingAngle_TextChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub TXT_DischargeValveOpeningAngle_TextChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub TXT_DischargeValveClosingAngle_TextChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub LBL_LayersInfoHelp_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)
        ' Opens the help topic for the layer settings.
        HelpLinks(HelpEnum.Layers_SettingsMoved).OpenHelpFile()
    End Sub

    Private Sub BTN_Help_RecipSuctionTiming_Click_1(sender As Object, e As EventArgs)

        ' The text variable is first passed to GetAppNumber, after being reset to empty, and is
        ' later overwritten with the message.
        Dim text As String
        Dim HelpTopic As HelpEnum
        text = ""
        ' The help topic depends on the application. If the application is neither the pump nor
        ' the compressor, HelpTopic keeps HelpEnum's default value.
        If GetAppNumber(text) = RENVEVIAApplication.Pump Then
            HelpTopic = HelpEnum.Pump_Acceleration_Head
        Else
            text = ""
            If GetAppNumber(text) = RENVEVIAApplication.Compressor Then
                HelpTopic = HelpEnum.ReciprocatingCompressor
            Else
                'Do nothing
            End If
        End If

        ' The valve timing explanation is the same for both applications; only the linked help
        ' topic differs.
        text = "The angle of the crank at which the suction and discharge valves are designed to open or close. A value of zero degrees is the angle at which the fluid's volume is the smallest." & vbCrLf & vbCrLf
        text = text & "For single-acting cylinders and the head end of double-acting cylinders, zero degrees represents when the piston is at Top Dead Center." & vbCrLf & vbCrLf
        text = text & "For the crank end of double-acting cylinders, zero degrees represents when the piston is at Bottom Dead Center."

        ShowMessage(text, MessageBoxButtons.OK, MessageBoxIcon.Information,
                            Me, HelpTopic)
    End Sub

    ''' <summary>
    ''' Shows the initial condition notes for the current application. The compressor text also
    ''' covers the pressure ratio, and any other application shows nothing.
    ''' </summary>
    Private Sub BTN_Help_RecipInitialConditions_Click(sender As Object, e As EventArgs)
        Dim text As String

        ' text is reset before each GetAppNumber call, as in the other help handlers.
        text = ""
        If GetAppNumber(text) = RENVEVIAApplication.Pump Then
            text = "Crankshaft Phase Shift:" & vbCrLf
            text = text & "Represents how out of phase the reciprocating pump’s crankshaft is rotating compared to a reciprocating pump that is rotating completely in phase. This value can be used to make a reciprocating pump run a set amount out of phase from another reciprocating compressor on the workspace by setting one to 0 degrees and the other to desired degrees out of phase."
            ShowMessage(text, MessageBoxButtons.OK, MessageBoxIcon.Information,
                                Me, HelpEnum.Pump_Acceleration_Head)
        Else

            text = ""
            If GetAppNumber(text) = RENVEVIAApplication.Compressor Then
                text = "Pressure Ratio:" & vbCrLf
                text = text & "The ratio of discharge stagnation pressure to suction stagnation pressure of the reciprocating compressor. This value is just used during steady state calculations. The pressure ratio during the transient is dependent on the compressor configuration and the amount of mass and energy being pulled into the reciprocating compressor from the suction side." & vbCrLf & vbCrLf
                text = text & "Crankshaft Phase Shift:" & vbCrLf
                text = text & "Represents how out of phase the reciprocating compressor’s crankshaft is rotating compared to a reciprocating compressor that is rotating completely in phase. This value can be used to make a reciprocating compressor run a set amount out of phase from another reciprocating compressor on the workspace by setting one to 0 degrees and the other to desired degrees out of phase."
                ShowMessage(text, MessageBoxButtons.OK, MessageBoxIcon.Information,
                                    Me, HelpEnum.ReciprocatingCompressor)
            Else
                'Do nothing.

            End If
        End If

    End Sub

    ''' <summary>
    ''' Opens the pump or compressor help file directly; for any other application no file is
    ''' opened.
    ''' </summary>
    Private Sub BTN_Help_RecipCompressorConfig_Click(sender As Object, e As EventArgs)

        Dim text As String

        text = ""
        If GetAppNumber(text) = RENVEVIAApplication.Pump Then
            HelpLinks(HelpEnum.Pump_Acceleration_Head).OpenHelpFile()
        Else
            text = ""
            If GetAppNumber(text) = RENVEVIAApplication.Compressor Then
                'Opens compressor help file
                HelpLinks(HelpEnum.ReciprocatingCompressor).OpenHelpFile()
            Else
                ' Do nothing.
            End If
        End If

    End Sub

    ''' <summary>
    ''' Fixed explanation of the 4-Component slurry derating, linked to the FourComponentSlurryModel
    ''' help topic.
    ''' </summary>
    Private Sub BTN_Help_4CMEfficiencyDerating_Click(sender As Object, e As EventArgs)

        Dim strTemp As String
        strTemp = "The 4-Component Slurry Model Pump Derating applies a head derating factor using weighted contributions from only the pseudohomogeneous, heterogeneous, and fully stratified 4-Component flow regimes according to ANSI/HI Standard 12.1-12.6-2016. Following this derating method, the corresponding efficiency derating factor is assumed to be equivalent to the calculated head derating factor. " &
            vbCrLf & vbCrLf &
            "However, the 4-Component slurry derating method may be used in conjunction with the ANSI/HI Standard 9.6.7-2021 Viscosity Correction accessible on the Optional panel. Applying both simultaneously applies the Viscosity Correction using properties of the carrier fluid 4-Component flow regime, computing separate head, efficiency, and flowrate derating factors. These separate factors are weighted into the total derating factors."
        ShowMessage(strTemp, MessageBoxButtons.OK, MessageBoxIcon.Information,
                            Me, HelpEnum.FourComponentSlurryModel)
    End Sub

    Private Sub BTN_ViscCorrectionHelp_Click(sender As Object, e As EventArgs)
        ' The viscosity correction notes are built line by line with blank lines between
        ' paragraphs, and the StringBuilder is passed to ShowMessage as it is.
        Dim sb As New System.Text.StringBuilder
        sb.AppendLine("Applies the ANSI/HI 9.6.7 Guideline for Effects of Liquid Viscosity on Rotodynamic Pump Performance.")
        sb.AppendLine()
        sb.AppendLine("The Guideline characterizes pump performance based on the 'B' Parameter. 'B' is a dimensionless value formed via combination of the Specific Speed and Reynolds Number. It characterizes the performance under water conditions. Therefore, to correct water performance to viscous performance, the water BEP must be provided.")
        sb.AppendLine()
        sb.AppendLine("If efficiency/power data is provided water BEP can be calculated automatically. If no efficiency/power data is provided, then you must specify water BEP directly, or assume that the pump is operating at BEP.")
        sb.AppendLine()
        sb.AppendLine("If you are sizing a pump, 'Assume Pump is Operating at BEP' is selected.")
        ShowMessage(sb, MessageBoxButtons.OK, MessageBoxIcon.Information, Me, HelpEnum.ViscosityCorrection)
    End Sub
#End Region
End Class
