' Handles the Tank form's UI events for thermal mode, initial conditions, unit selection, grid
' keyboard editing, event operator lists and a help link. The thermal and initial-condition
' handlers act only for two application codes, the second only when XTSEnabled is true. They
' change which transient and tank pressure/temperature controls are shown, enabled or moved, then
' re-run the highlight toggle when HighlightOn is set. Changing a unit combo rebuilds the
' transient grid headers. The event operator handlers do nothing while LoadFlag is set; otherwise
' they drop the Not_Equal entry at index 2 once another entry is chosen.
Option Compare Text

Imports System.Text
Imports Op = CodeBase.Junction_Mod
Partial Friend Class Tank_Form
    Inherits System.Windows.Forms.Form

    Implements Junction_Mod.iCommonJunctionTransientform
    Implements Junction_Mod.iCommonJunctionForm

    'Flag indicates whether form is currently being loaded

    'Highlight variables

    Private Sub OPT_ThermoIsothermal_CheckedChanges() Handles OPT_ThermoIsothermal.CheckedChanged
        ' Exits unless the application code is the first one listed, or the second one with
        ' XTSEnabled true; the same guard opens the other thermal and initial-condition handlers.
        If GetAppNumber <> Op.eAppCode.ECLIPSEPlus AndAlso (GetAppNumber <> Op.eAppCode.Forza OrElse XTSEnabled = False) Then Exit Sub
        ' Only the finite closed reservoir model reacts here. Unchecking isothermal changes
        ' nothing in this handler; OPT_ThermoHeatVol_CheckedChanged shows the transient tab again
        ' when its own option is checked.
        If OPT_ReservoirModel_FiniteClosed.Checked Then
            If OPT_ThermoIsothermal.Checked Then
                TAB_Transient.PageVisible = False
                ' If Known was not already checked, this raises
                ' FiniteInitialCondition_CheckedChanged, which sets the enabled state of the tank
                ' pressure and temperature inputs.
                OPT_InitialCondition_Known.Checked = True
                FRM_InitialConditions.Enabled = False
                EnableControlsInContainer(Me, FRM_InitialConditions, False, False, False)

            End If
            ' Re-runs the highlight toggle so highlighting follows the visibility and enabled
            ' states just changed.
            If HighlightOn Then
                ToggleHighlightTwice()
            End If
        End If
    End Sub

#Region "Thermo Options"

    Private Sub OPT_ThermoHeatVol_CheckedChanged() Handles OPT_ThermoHeatVol.CheckedChanged
        If GetAppNumber <> Op.eAppCode.ECLIPSEPlus AndAlso (GetAppNumber <> Op.eAppCode.Forza OrElse XTSEnabled = False) Then Exit Sub
        If OPT_ThermoHeatVol.Checked Then
            TAB_Transient.PageVisible = True
            LoadTransientGridHeaders()
            LBL_InitialVolume.Text = "Initial Volume:"
            LBL_HeatUnits.Visible = True
            CMB_HeatUnits.Visible = True
            ' The heat unit label goes at a fixed spot, and its combo sits 10 pixels to its right
            ' and 3 pixels higher so the combo text lines up with the label.
            LBL_HeatUnits.Top = 25
            LBL_HeatUnits.Left = 10
            CMB_HeatUnits.Left = LBL_HeatUnits.Right + 10
            CMB_HeatUnits.Top = LBL_HeatUnits.Top - 3
            ' This branch and the Else branch move the same controls by 30 pixels in opposite
            ' directions, so each check/uncheck pair restores the layout. For example, a radio at
            ' Top 100 goes to 130, then back to 100. Both branches must stay exact inverses, or
            ' the layout drifts with every toggle. The grid tab moves down and shrinks to make
            ' room for the heat unit row. The buttons and repeat checkboxes move up by the same 30
            ' to stay inside the shorter grids.
            OPT_AbsoluteTransient_Absolute.Top += 30
            OPT_AbsoluteTransient_Relative.Top += 30
            TAB_TransientData.Height -= 30
            TAB_TransientData.Top += 30
            GRD_TransientData_FirstTransient.Height -= 30
            GRD_TransientData_SecondTransient.Height -= 30
            BTN_EditTransGrid_FirstTransient.Top -= 30
            BTN_EditTransGrid_SecondTransient.Top -= 30
            BTN_ShowGraph_FirstTransient.Top -= 30
            BTN_ShowGraph_SecondTransient.Top -= 30
            CHK_RepeatTransient_FirstTransient.Top -= 30
            CHK_RepeatTransient_SecondTransient.Top -= 30
            ' Heat/volume mode disables the initial conditions frame.
            FRM_InitialConditions.Enabled = False
        Else
            ' The label reads "Fixed Volume" whenever heat/volume mode is off.
            LBL_InitialVolume.Text = "Fixed Volume:"
            LBL_HeatUnits.Visible = False
            CMB_HeatUnits.Visible = False
            OPT_AbsoluteTransient_Absolute.Top -= 30
            OPT_AbsoluteTransient_Relative.Top -= 30
            TAB_TransientData.Height += 30
            TAB_TransientData.Top -= 30
            GRD_TransientData_FirstTransient.Height += 30
            GRD_TransientData_SecondTransient.Height += 30
            BTN_EditTransGrid_FirstTransient.Top += 30
            BTN_EditTransGrid_SecondTransient.Top += 30
            BTN_ShowGraph_FirstTransient.Top += 30
            BTN_ShowGraph_SecondTransient.Top += 30
            CHK_RepeatTransient_FirstTransient.Top += 30
            CHK_RepeatTransient_SecondTransient.Top += 30
        End If
        If HighlightOn Then
            ToggleHighlightTwice()
        End If
    End Sub

#End Region

#Region "Initial Conditions"

    Private Sub FiniteInitialCondition_CheckedChanged() Handles OPT_InitialCondition_Known.CheckedChanged, OPT_InitialCondition_SS.CheckedChanged
        If GetAppNumber <> Op.eAppCode.ECLIPSEPlus AndAlso (GetAppNumber <> Op.eAppCode.Forza OrElse XTSEnabled = False) Then Exit Sub
        ' Pressure and temperature inputs are disabled only for the finite closed model together
        ' with the SS initial condition. Every other combination enables them.
        If OPT_ReservoirModel_FiniteClosed.Checked AndAlso OPT_InitialCondition_SS.Checked Then
            LBL_TankPressure.Enabled = False
            LBL_TankTemperature.Enabled = False
            TXT_TankPressure.Enabled = False
            TXT_TankTemperature.Enabled = False
            CMB_TankPressureUnits.Enabled = False
            CMB_TankTemperatureUnits.Enabled = False
        Else
            LBL_TankPressure.Enabled = True
            LBL_TankTemperature.Enabled = True
            TXT_TankPressure.Enabled = True
            TXT_TankTemperature.Enabled = True
            CMB_TankPressureUnits.Enabled = True
            CMB_TankTemperatureUnits.Enabled = True
        End If
        If HighlightOn Then
            ToggleHighlightTwice()
        End If
    End Sub

#End Region

#Region "Unit Comboboxes"

    Private Sub CMB_TankPressureUnits_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_TankPressureUnits.SelectedIndexChanged
        ' An index of -1 means no unit is selected, so there is nothing to build headers from. The
        ' same guard appears in the two handlers below.
        If CMB_TankPressureUnits.SelectedIndex < 0 Then Exit Sub
        ' The transient grid headers depend on the selected units, so they are rebuilt after each
        ' unit change.
        LoadTransientGridHeaders()
    End Sub

    Private Sub CMB_TankTemperatureUnits_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_TankTemperatureUnits.SelectedIndexChanged
        If CMB_TankTemperatureUnits.SelectedIndex < 0 Then Exit Sub
        LoadTransientGridHeaders()
    End Sub

    Private Sub CMB_HeatUnits_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_HeatUnits.SelectedIndexChanged
        If CMB_HeatUnits.SelectedIndex < 0 Then Exit Sub
        LoadTransientGridHeaders()
    End Sub

#End Region
    Private Sub BTN_TransAccInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_TransAccInfo.Click
        Dim msg As New StringBuilder
        msg.AppendLine("The Standard accuracy method is an explicit solution which only uses results from the previous time step.")
        msg.AppendLine()
        msg.AppendLine("The High accuracy method is an implicit solution which iterates on results from the previous and current time step.")
        msg.AppendLine()
        msg.Append("The Standard method provides sufficient accuracy in most situations due to the inherently small time steps in xStream.")
        msg.Append(" The High accuracy method will provide additional accuracy, but will lead to significantly longer run times.")

        ' Shows the accuracy explanation as an information box owned by this form.
        ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Information, Me)
    End Sub

#Region "Values Table"

    ''' <summary>
    ''' Arrow keys and Enter move the selection while a cell is being edited. At the grid edge the
    ''' selection stays on the current cell and editing finishes. Right stops at the last column,
    ''' Left stops at column 1, and Enter stops at the last row.
    ''' </summary>
    Private Sub GRD_PipeData_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles GRD_PipeData.KeyDownEdit
        With GRD_PipeData
            If e.KeyCode = Keys.Right Then
                If e.Col < .Cols - 1 Then
                    .Select(e.Row, .Col + 1)
                Else
                    .Select(e.Row, e.Col)
                    .FinishEditing()
                End If
            ElseIf e.KeyCode = Keys.Left Then
                If e.Col > 1 Then
                    .Select(e.Row, .Col - 1)
                Else
                    .Select(e.Row, e.Col)
                    .FinishEditing()
                End If
            ElseIf e.KeyCode = Keys.Enter Then
                If e.Row < .Rows - 1 Then
                    .Select(e.Row + 1, .Col)
                Else
                    .Select(e.Row, e.Col)
                    .FinishEditing()
                End If
            End If
        End With
    End Sub

#End Region

#Region "External Events"
    Private Sub EventOperatorUndefinedCheck()
        If Not OPT_ApplyTransient_None.Checked Then Exit Sub
        If CMB_EventOperator_FirstEvent.SelectedIndex = -1 Then

        Else

        End If
        If CMB_EventOperator_SecondEvent.SelectedIndex = -1 Then

        Else

        End If

    End Sub


    Private Sub CMB_EventOperator_FirstEvent_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_EventOperator_FirstEvent.SelectedIndexChanged
        ' Skipped while the form is loading, so filling the combo does not remove entries.
        If LoadFlag = True Then Exit Sub
        ' Index 2 is where Not_Equal may sit. It is removed as soon as any other entry is
        ' selected.
        If CMB_EventOperator_FirstEvent.SelectedIndex <> 2 Then
            ' Both the name and the value are checked, so only the real Not_Equal entry is
            ' removed. This check needs at least three entries in the list.
            If CMB_EventOperator_FirstEvent.RENVEVIAList(2).Name = Junction_Mod.GetOperatorText(Junction_Mod.eEventOperator.Not_Equal) And CMB_EventOperator_FirstEvent.RENVEVIAList(2).Value = Junction_Mod.eEventOperator.Not_Equal Then
                Dim selIndex As Integer = CMB_EventOperator_FirstEvent.SelectedIndex
                CMB_EventOperator_FirstEvent.RENVEVIAList.Remove(CMB_EventOperator_FirstEvent.RENVEVIAList(2))
                ' Removing index 2 moves later entries up by one, so the selection is adjusted to
                ' keep the same operator. For example, index 4 becomes 3, while index 1 stays 1.
                ' Setting SelectedIndex raises this handler again, but index 2 no longer matches
                ' Not_Equal, so nothing more is removed.
                If selIndex > 2 Then
                    CMB_EventOperator_FirstEvent.SelectedIndex = selIndex - 1
                Else
                    CMB_EventOperator_FirstEvent.SelectedIndex = selIndex
                End If
            End If
        End If
        EventOperatorUndefinedCheck()
    End Sub

    Private Sub CMB_EventOperator_SecondEvent_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_EventOperator_SecondEvent.SelectedIndexChanged
        If LoadFlag = True Then Exit Sub
        ' Same removal and selection adjustment as for the first event, applied to the second
        ' event's combo.
        If CMB_EventOperator_SecondEvent.SelectedIndex <> 2 Then
            If CMB_EventOperator_SecondEvent.RENVEVIAList(2).Name = Junction_Mod.GetOperatorText(Junction_Mod.eEventOperator.Not_Equal) And CMB_EventOperator_SecondEvent.RENVEVIAList(2).Value = Junction_Mod.eEventOperator.Not_Equal Then
                Dim selIndex As Integer = CMB_EventOperator_SecondEvent.SelectedIndex
                CMB_EventOperator_SecondEvent.RENVEVIAList.Remove(CMB_EventOperator_SecondEvent.RENVEVIAList(2))
                If selIndex > 2 Then
                    CMB_EventOperator_SecondEvent.SelectedIndex = selIndex - 1
                Else
                    CMB_EventOperator_SecondEvent.SelectedIndex = selIndex
                End If
            End If
        End If
        EventOperatorUndefinedCheck()
    End Sub


#End Region

#Region "Object Layers"
    Private Sub LBL_LayersInfoHelp_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LBL_LayersInfoHelp.LinkClicked
        ' Opens the help entry for the layer settings.
        HelpSource.HelpLinks(HelpSource.HelpEnum.Layers_SettingsMoved).OpenHelpFile()
    End Sub
#End Region

End Class
