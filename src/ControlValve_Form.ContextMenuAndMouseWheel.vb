' Handles the control valve form's UI events: it fills and shows the grid edit context menu,
' switches transient parameter options, handles keyboard navigation and pasting in the rate limit
' grid, scrolls the data grids by fixed steps on the mouse wheel, and trims the event operator
' combo lists. ShowContextMenu sets which menu items are visible for the control that raised the
' event. BTN_CreateCvOpenPct_Click then reads that visibility to decide which menu action to run.
' Option Compare Text makes string comparisons, including the Select Case on control names, ignore
' case.
Option Compare Text

Partial Class ControlValve_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm
    Implements iCommonJunctionTransientform

    Public WithEvents OPT_AbsoluteTransient_Relative As System.Windows.Forms.RadioButton
    Public WithEvents BTN_ClearRateLimitTable As System.Windows.Forms.Button
    Public WithEvents OPT_TransientParameter_Cv As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' When the Cv parameter is checked, the mode is forced to absolute and relative is disabled.
    ''' Row 1 of the first transient grid is also reset: the back color of columns 1 through the
    ''' last column becomes white, and the text in columns 1 and 2 is cleared. The headers are
    ''' reloaded in every case, so they follow the current option.
    ''' </summary>
    Private Sub OPT_TransientParameter_SetPoint_CheckedChanged(sender As Object, e As EventArgs)
        If Me.OPT_TransientParameter_Cv.Checked Then
            Me.OPT_AbsoluteTransient_Absolute.Checked = True
            Me.OPT_AbsoluteTransient_Relative.Enabled = False
            'Additional code to clear data for setpoints
            With Me.GRD_ControlTransientData_FirstTransient
                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, 1, 1, 1, .Cols - 1) = System.Drawing.Color.White
                .TextMatrix(1, 1) = ""
                .TextMatrix(1, 2) = ""
            End With
        Else
            Me.OPT_AbsoluteTransient_Relative.Enabled = True
        End If
        LoadTransientGridHeaders()
    End Sub
    ''' <summary>
    ''' The menu item to run depends on which item ShowContextMenu last made visible. Cv vs time
    ''' wins if it is visible; otherwise Cv vs % open is used. The item is passed to
    ''' mEditGrid_ItemClicked with new click event args, as if the user had clicked it.
    ''' </summary>
    Private Sub BTN_CreateCvOpenPct_Click(sender As Object, e As EventArgs)
        Dim sender1 As System.Windows.Forms.ToolStripMenuItem
        If Me.mCvVsTime.Visible = True Then
            sender1 = mCvVsTime
        Else
            sender1 = mCvVsOpenPct
        End If
        mEditGrid_ItemClicked(sender1, New System.Windows.Forms.ToolStripItemClickedEventArgs(sender1))
    End Sub

    ''' <summary>
    ''' ShowContextMenu first sets the item visibility for this button. The menu then opens at x =
    ''' 0, y = button height, which puts it directly under the button's left edge.
    ''' </summary>
    Private Sub ShowContextMenuOnButton(sender As Object, e As EventArgs) Handles BTN_EditLossGrid.Click
        ShowContextMenu(sender, e)
        Me.mEditGrid.Show(sender, 0, CType(sender, Windows.Forms.Button).Height)
    End Sub

    ''' <summary>
    ''' Events raised by the menu itself are ignored. For button names, only the item visibility is
    ''' set and no menu is opened here. For grid names, the menu opens only on a right mouse click.
    ''' A sender whose name matches no case leaves visibility as it was and shows nothing.
    ''' </summary>
    Private Sub ShowContextMenu(sender As Object, e As EventArgs) Handles GRD_ControlTransientData_FirstTransient.BeforeMouseDown, GRD_PctOpen.BeforeMouseDown, GRD_ControlTransientData_SecondTransient.BeforeMouseDown, BTN_EditLossGrid.Click, BTN_EditLossGrid.DropdownRectangleClicked
        If Not TypeOf (sender) Is ContextMenuStrip Then
            Dim showMenu As Boolean = False
            ' sender is typed Object, so Name is resolved at run time.
            Select Case sender.name
                Case "BTN_EditControlTransGrid_FirstTransient", "BTN_EditControlTransGrid_SecondTransient"
                    Me.mAddTime.Visible = True
                    Me.mCvVsTime.Visible = False
                    Me.mCvVsOpenPct.Visible = False
                Case "BTN_EditFailureTransGrid_ClosingTransient"
                    Me.mAddTime.Visible = True
                    Me.mCvVsTime.Visible = True
                    Me.mCvVsOpenPct.Visible = False
                Case "BTN_EditFailureTransGrid_OpeningTransient"
                    Me.mAddTime.Visible = True
                    Me.mCvVsTime.Visible = True
                    Me.mCvVsOpenPct.Visible = False
                Case "BTN_EditLossGrid"
                    Me.mAddTime.Visible = False
                    Me.mCvVsTime.Visible = False
                    Me.mCvVsOpenPct.Visible = True
                Case "GRD_ControlTransientData_FirstTransient", "GRD_ControlTransientData_SecondTransient"
                    showMenu = True
                    Me.mAddTime.Visible = True
                    Me.mCvVsTime.Visible = False
                    Me.mCvVsOpenPct.Visible = False
                Case "GRD_PctOpen"
                    showMenu = True

                    Me.mAddTime.Visible = False
                    Me.mCvVsTime.Visible = False
                    Me.mCvVsOpenPct.Visible = True

            End Select
            If showMenu Then
                ' Only the grid cases set showMenu, and those grids raise BeforeMouseDown, so e
                ' carries mouse data here.
                Dim eMouse = DirectCast(e, C1.Win.C1FlexGrid.BeforeMouseDownEventArgs)
                If eMouse.Button = Windows.Forms.MouseButtons.Right Then
                    Me.mEditGrid.Show(sender, eMouse.X, eMouse.Y)
                    ' Cancelling the event stops the grid from acting on the right click itself,
                    ' for example by moving its selection.
                    eMouse.Cancel = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only the labels change, not which option is checked. With head control the two options read
    ''' EGL and HGL; otherwise they read Stagnation and Static.
    ''' </summary>
    Private Sub UpdateStagnationSetpointRadioButtons()
        If OPT_ControlType_Head.Checked Then
            OPT_Stagnation_Stagnation.Text = "EGL"
            OPT_Stagnation_Static.Text = "HGL"
        Else
            OPT_Stagnation_Stagnation.Text = "Stagnation"
            OPT_Stagnation_Static.Text = "Static"
        End If
    End Sub

    Private Sub GRD_RateLimits_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs)
        ' Before pasting, focus moves to the clear button so that it leaves the grid's editor. The
        ' paste is then done through Junction_Mod.
        If e.Modifiers = Windows.Forms.Keys.Control And e.KeyCode = Keys.V Then
            Me.BTN_ClearRateLimitTable.Focus()
            Junction_Mod.SpecWindowPasteMultipliers(Me.GRD_RateLimits, False)
        End If

        With Me.GRD_RateLimits
            ' Arrow keys and Enter move the editor to the next cell, but never past the last
            ' column, column 1, or the last row. At a boundary the current cell is reselected and
            ' editing ends, which commits the value. Example: with Cols = 4 and editing in column
            ' 3, Right fails the test 3 < 3, so the edit finishes in place.
            If e.KeyCode = Keys.Right Then
                If e.Col < .Cols - 1 Then
                    .Select(e.Row, .Col + 1)
                Else
                    .[Select](e.Row, e.Col)
                    .FinishEditing()
                End If
            ElseIf e.KeyCode = Keys.Left Then
                If e.Col > 1 Then
                    .Select(e.Row, .Col - 1)
                Else
                    .[Select](e.Row, e.Col)
                    .FinishEditing()
                End If
            ElseIf e.KeyCode = Keys.Enter Then
                If e.Row < .Rows - 1 Then
                    .Select(e.Row + 1, .Col)
                Else
                    .[Select](e.Row, e.Col)
                    .FinishEditing()
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Each wheel event moves the top row by a fixed 5 rows, whatever the size of Delta. Scrolling
    ''' up happens only while TopRow is at least 1; scrolling down happens only while BottomRow is
    ''' below Rows.
    ''' </summary>
    Private Sub GRD_ControlTransientData_FirstTransient_MouseWheel(sender As Object, e As MouseEventArgs) Handles GRD_ControlTransientData_FirstTransient.MouseWheel
        With GRD_ControlTransientData_FirstTransient
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow = .TopRow - 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow = .TopRow + 5
            End If
        End With
    End Sub
    Private Sub GRD_ControlTransientData_SecondTransient_MouseWheel(sender As Object, e As MouseEventArgs) Handles GRD_ControlTransientData_SecondTransient.MouseWheel
        With GRD_ControlTransientData_SecondTransient
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow = .TopRow - 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow = .TopRow + 5
            End If
        End With
    End Sub

    ''' <summary>
    ''' Uses the same fixed 5-row step and the same bounds as the control transient grids. No
    ''' Handles clause is attached here, so this runs only if it is wired to the grid in another
    ''' place.
    ''' </summary>
    Private Sub GRD_FailureTransientData_ClosingTransient_MouseWheel(sender As Object, e As MouseEventArgs)
        With GRD_FailureTransientData_ClosingTransient
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow = .TopRow - 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow = .TopRow + 5
            End If
        End With
    End Sub
    Private Sub GRD_FailureTransientData_OpeningTransient_MouseWheel(sender As Object, e As MouseEventArgs)
        With GRD_FailureTransientData_OpeningTransient
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow = .TopRow - 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow = .TopRow + 5
            End If
        End With
    End Sub
    ''' <summary>
    ''' The percent-open grid scrolls by 3 rows per wheel event instead of 5.
    ''' </summary>
    Private Sub GRD_PctOpen_MouseWheel(sender As Object, e As MouseEventArgs) Handles GRD_PctOpen.MouseWheel
        With GRD_PctOpen
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow = .TopRow - 3
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow = .TopRow + 3
            End If
        End With
    End Sub

    ''' <summary>
    ''' Uses a 3-row step like GRD_PctOpen. With no Handles clause, this runs only if it is wired to
    ''' the grid in another place.
    ''' </summary>
    Private Sub GRD_RateLimits_MouseWheel(sender As Object, e As MouseEventArgs)
        With GRD_RateLimits
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow = .TopRow - 3
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow = .TopRow + 3
            End If
        End With
    End Sub

    Private Sub EventOperatorUndefinedCheck()
    End Sub


    Private Sub CMB_EventOperator_FirstEvent_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_EventOperator_FirstEvent.SelectedIndexChanged
        ' LoadFlag skips this logic while the form is being filled.
        If LoadFlag Then Exit Sub
        ' If any entry other than index 2 is chosen, and entry 2 is still the operator for value
        ' 2, that entry is removed. The selection is then moved so it stays on the same item.
        ' Example: with index 4 selected, the item moves to index 3 after the removal, so the code
        ' sets index 3. Indexes 0 and 1 are left unchanged.
        If Not (CMB_EventOperator_FirstEvent.SelectedIndex = 2) Then
            If CMB_EventOperator_FirstEvent.RENVEVIAList(2).Name = Junction_Mod.GetOperatorText(2) And CMB_EventOperator_FirstEvent.RENVEVIAList(2).Value = 2 Then
                Dim selIndex As Integer = CMB_EventOperator_FirstEvent.SelectedIndex
                CMB_EventOperator_FirstEvent.RENVEVIAList.Remove(CMB_EventOperator_FirstEvent.RENVEVIAList(2))
                If selIndex > 2 Then
                    CMB_EventOperator_FirstEvent.SelectedIndex = selIndex - 1
                Else
                    CMB_EventOperator_FirstEvent.SelectedIndex = selIndex
                End If
            End If
        End If
        EventOperatorUndefinedCheck()
    End Sub

    Private Sub CMB_EventOperator_SecondEvent_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_EventOperator_SecondEvent.SelectedIndexChanged
        ' Same removal and index adjustment as the first event combo, applied to the second
        ' event's list.
        If LoadFlag Then Exit Sub
        If Not (CMB_EventOperator_SecondEvent.SelectedIndex = 2) Then
            If CMB_EventOperator_SecondEvent.RENVEVIAList(2).Name = Junction_Mod.GetOperatorText(2) And CMB_EventOperator_SecondEvent.RENVEVIAList(2).Value = 2 Then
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

    Private Sub LBL_LayersInfoHelp_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LBL_LayersInfoHelp.LinkClicked
        ' The help entry opened is the one keyed by Layers_SettingsMoved in HelpSource.HelpLinks.
        HelpSource.HelpLinks(HelpSource.HelpEnum.Layers_SettingsMoved).OpenHelpFile()
    End Sub

End Class
