' Drives the tank junction form's setup and its interactive behaviour. It sets the form up at
' load, and it switches the event and transient tabs between a time start, a single event and two
' sequential events, using PreviousType as the shared record of which layout is already built. It
' keeps the per-pipe depth column 6 of GRD_PipeData and TXT_PipeDepth in step, using
' CHK_SamePipeElev. It gives the grids a shared right-click menu, arrow-key and Enter movement
' while editing, and fixed-step wheel scrolling. It syncs the design alert list with the current
' junction, and it enables finite-tank and initial-condition controls from the reservoir model and
' thermal options. Option Compare Text makes the string comparisons here, such as the control-name
' test and the empty-cell test, case-insensitive.
Option Compare Text

#Region "Imports"
Imports System.ComponentModel
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports DevExpress.XtraEditors
#End Region

Partial Friend Class Tank_Form
    Inherits System.Windows.Forms.Form

#Region "Event Handlers"

#Region "First Transient"

#Region "Control Change Events"

    ''' <summary>
    ''' The handler does not test Checked, so both checking and unchecking this option end with
    ''' PreviousType set to 3. Frames are rebuilt only for layouts that the previous type had not
    ''' yet built.
    ''' </summary>
    Private Sub OPT_StartTransient_DualSequential_CheckedChanged(
            sender As Object,
            e As EventArgs) _
            Handles OPT_StartTransient_DualSequential.CheckedChanged

        If PreviousType <> 3 Then

            ' Coming from a time start (0), the first-event frame has never been prepared for this
            ' layout, so it is cleared and its event list reloaded. Coming from single (1), it is
            ' kept, so an event already chosen there survives the switch.
            If PreviousType = 0 Then
                Call HideAllControlsinFrame(Me, FRM_EventTab_FirstEvent)
                Call LoadEventsinCombo(CMB_EventParameter_FirstEvent)

                With FRM_EventTab_FirstEvent
                    .Visible() = True
                    CMB_EventParameter_FirstEvent.Visible() = True
                    LBL_EventParameter_FirstEvent.Visible() = True
                End With

            End If

            ' Both a time start (0) and a single start (1) lack a second event, so the second
            ' frame is cleared and loaded in either case. Coming from 2 or any other value would
            ' skip it.
            If PreviousType <= 1 Then
                Call HideAllControlsinFrame(Me, FRM_EventTab_SecondEvent)
                Call LoadEventsinCombo(CMB_EventParameter_SecondEvent)

                With FRM_EventTab_SecondEvent
                    .Visible() = True
                    CMB_EventParameter_SecondEvent.Visible() = True
                    LBL_EventParameter_SecondEvent.Visible() = True
                End With

            End If

            ' With two transients, both event tabs and the second transient tab are shown and the
            ' titles are numbered. The first pair is selected so the two tab strips start matched.
            TAB_Event_FirstEvent.TabVisible() = True
            TAB_Event.SelectedTab() = TAB_Event_FirstEvent
            TAB_Event_SecondEvent.TabVisible() = True
            TAB_TransientData_SecondTransient.TabVisible() = True
            TAB_TransientData_FirstTransient.Text = "First Transient"
            TAB_TransientData_SecondTransient.Text = "Second Transient"
            TAB_Event_FirstEvent.Text = "First Event"
            TAB_Event_SecondEvent.Text = "Second Event"
            TAB_TransientData.SelectedTab() = TAB_TransientData_FirstTransient

            TAB_Event.Visible() = True

        End If

        PreviousType = 3

        If HighlightOn Then Call ToggleHighlightTwice()

    End Sub

    ''' <summary>
    ''' Builds the one-event layout. Like the dual handler, it sets PreviousType to 1 whether the
    ''' option was checked or unchecked.
    ''' </summary>
    Private Sub OPT_StartTransient_Single_CheckedChanged(
            sender As Object,
            e As EventArgs) _
            Handles OPT_StartTransient_Single.CheckedChanged

        If PreviousType <> 1 Then

            ' Only a switch from a time start needs the first frame reset. A switch from dual (3)
            ' keeps the first event and only hides the second tabs, so the second frame's content
            ' stays for a later return to dual.
            If PreviousType = 0 Then
                Call HideAllControlsinFrame(Me, FRM_EventTab_FirstEvent)
                Call LoadEventsinCombo(CMB_EventParameter_FirstEvent)

                With FRM_EventTab_FirstEvent
                    .Visible() = True
                    CMB_EventParameter_FirstEvent.Visible() = True
                    LBL_EventParameter_FirstEvent.Visible() = True
                End With

            End If

            TAB_Event_FirstEvent.TabVisible() = True
            TAB_Event.SelectedTab() = TAB_Event_FirstEvent
            TAB_Event_SecondEvent.TabVisible() = False
            TAB_TransientData_SecondTransient.TabVisible() = False
            ' With a single transient the titles drop their numbering, matching the time-start
            ' layout.
            TAB_TransientData_FirstTransient.Text = "Transient"
            TAB_Event_FirstEvent.Text = "Event"

            TAB_Event.Visible() = True

        End If

        PreviousType = 1

        If HighlightOn Then Call ToggleHighlightTwice()

    End Sub

    ''' <summary>
    ''' Setting PreviousType to 0 means that the next move to single or dual clears and reloads the
    ''' event frames, so earlier event choices are discarded.
    ''' </summary>
    Private Sub OPT_StartTransient_Time_CheckedChanged(
            sender As Object,
            e As EventArgs) _
            Handles OPT_StartTransient_Time.CheckedChanged

        TAB_Event.Visible() = False
        TAB_TransientData_SecondTransient.TabVisible() = False
        TAB_TransientData_FirstTransient.Text = "Transient"

        PreviousType = 0

        ' Unchecking paints row 1, from column 1 to the last column, white. Checking reloads the
        ' first row through LoadTransientFirstRow. The second transient grid is left untouched
        ' either way.
        If OPT_StartTransient_Time.Checked = False Then
            GRD_TransientData_FirstTransient.Cell(CellPropertySettings.flexcpBackColor,
                                                  1,
                                                  1,
                                                  1,
                                                  GRD_TransientData_FirstTransient.Cols() - 1) = Color.White
        Else
            Call LoadTransientFirstRow(GRD_TransientData_FirstTransient)
        End If

        If HighlightOn Then Call ToggleHighlightTwice()

    End Sub

#End Region

#End Region

    ''' <summary>
    ''' When the preference is on, the Enter key clicks BTN_OK through AcceptButton. Otherwise Enter
    ''' has no form-level default.
    ''' </summary>
    Private Sub TankForm_Load(ByVal sender As System.Object,
                              ByVal e As System.EventArgs) Handles MyBase.Load

        If GeneralPref.EnterToCloseForm Then
            Me.AcceptButton() = BTN_OK
        Else
            Me.AcceptButton() = Nothing
        End If

        Call SetFonts(Me)

        ' The pipe count comes from JctObj(CurrentJctIndex), while the depths come from
        ' FormJctObj.JTank. Every pair of pipes is compared and the scan stops at the first
        ' mismatch. Example: depths 5, 5, 7 give a mismatch at x=1, y=3, so the box is unchecked.
        If JctObj(CurrentJctIndex).NumberOfPipes > 1 Then
            Dim DepthValuesDontMatch As Boolean = False

            For x = 1 To JctObj(CurrentJctIndex).NumberOfPipes
                For y = 1 To JctObj(CurrentJctIndex).NumberOfPipes

                    If FormJctObj.JTank.PipeDepthElev(x) <> FormJctObj.JTank.PipeDepthElev(y) Then
                        DepthValuesDontMatch = True
                        Exit For
                    End If

                Next

                If DepthValuesDontMatch = True Then Exit For
            Next

            ' If this assignment changes Checked, CHK_SamePipeElev_CheckedChanged runs at once and
            ' uses the grid values. With all depths equal, the text box then shows pipe 1's value.
            If DepthValuesDontMatch Then
                CHK_SamePipeElev.Checked = False
            Else
                CHK_SamePipeElev.Checked = True
                TXT_PipeDepth.Text() = CStr(FormJctObj.JTank.PipeDepthElev(1))
            End If

        End If

        ' Taken after the checkbox and depth setup above, so both strings reflect the form as
        ' first loaded. The two BuildData calls differ only in their second argument.
        SuppressClearOutput = True
        FullBuildStringUponFormEntry = FormJctObj.BuildData(False, False)
        OutputDependentBuildStringUponEntry = FormJctObj.BuildData(False, True)

    End Sub

    ''' <summary>
    ''' Unlike the load check, this reads the grid's column 6 rather than the junction object, so it
    ''' sees unsaved edits. With zero or one pipe it returns False without looking at the grid.
    ''' </summary>
    Private Function DissimilarPipeDepthValues() As Boolean

        If JctObj(CurrentJctIndex).NumberOfPipes <= 1 Then Return False

        ' Returns True at the first pair of unequal cells. An empty cell next to a filled one
        ' counts as a difference.
        For i As Integer = 1 To JctObj(CurrentJctIndex).NumberOfPipes
            For j As Integer = 1 To JctObj(CurrentJctIndex).NumberOfPipes
                If GRD_PipeData(i, 6) <> GRD_PipeData(j, 6) Then
                    Return True
                End If
            Next
        Next

        Return False

    End Function

#Region "Resize Form EventS"

    ''' <summary>
    ''' Marks that the form has been displayed. Until this event, isShown keeps whatever value it
    ''' had before.
    ''' </summary>
    Private Sub TankForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        isShown = True
    End Sub

    ''' <summary>
    ''' Coming back to the window redraws the highlighting of the required inputs, as a change of
    ''' them does.
    ''' </summary>
    Private Sub TankForm_Enter(sender As Object, e As EventArgs) Handles Me.Enter
        If HighlightOn Then ToggleHighlightTwice()
    End Sub

#End Region

#Region "Flex Grid Events"

#Region "Transient Data"

#Region "BeforeMouseDown, SetupEditor"

    ''' <summary>
    ''' A right click opens the shared mEditGrid menu at the pointer. Cancel stops the grid from
    ''' handling the press itself. The time item is made visible on every open because the tank
    ''' volume grid hides it on the same menu.
    ''' </summary>
    Private Sub GRD_TransientData_FirstTransient_BeforeMouseDown(
                sender As System.Object,
                e As BeforeMouseDownEventArgs) _
                Handles GRD_TransientData_FirstTransient.BeforeMouseDown

        If e.Button = MouseButtons.Right Then
            mAddTime.Visible() = True
            mEditGrid.Show(sender, e.X, e.Y)
            e.Cancel() = True
        Else
            'do nothing
        End If

    End Sub

    Private Sub GRD_TransientData_FirstTransient_SetupEditor(
                sender As System.Object,
                e As RowColEventArgs) _
                Handles GRD_TransientData_FirstTransient.SetupEditor

        ' Gives the in-cell editor the same menu, so a right click while typing shows the grid
        ' menu and not the editor's own.
        GRD_TransientData_FirstTransient.Editor.ContextMenuStrip() = mEditGrid

    End Sub

    ''' <summary>
    ''' Same as the first transient grid. The menu is shared, and mAddTime is set again each time.
    ''' </summary>
    Private Sub GRD_TransientData_SecondTransient_BeforeMouseDown(
                sender As System.Object,
                e As BeforeMouseDownEventArgs) _
                Handles GRD_TransientData_SecondTransient.BeforeMouseDown

        If e.Button = MouseButtons.Right Then
            mAddTime.Visible() = True
            mEditGrid.Show(sender, e.X, e.Y)
            e.Cancel() = True
        Else
            'do nothing
        End If

    End Sub

    Private Sub GRD_TransientData_SecondTransient_SetupEditor(
                sender As System.Object,
                e As RowColEventArgs) _
                Handles GRD_TransientData_SecondTransient.SetupEditor

        GRD_TransientData_SecondTransient.Editor.ContextMenuStrip() = mEditGrid

    End Sub

#End Region

#End Region

#Region "Tank Volume"

    ''' <summary>
    ''' The volume table uses the shared menu but hides mAddTime. Each opener sets that item's
    ''' visibility before showing, so the last caller decides it.
    ''' </summary>
    Private Sub GRD_TankVolume_BeforeMouseDown(
                sender As System.Object,
                e As BeforeMouseDownEventArgs)

        If e.Button = MouseButtons.Right Then
            mAddTime.Visible() = False
            mEditGrid.Show(sender, e.X, e.Y)
            e.Cancel() = True
        Else
            'do nothing
        End If

    End Sub

    ''' <summary>
    ''' Attaches the shared menu to the volume grid's in-cell editor, so a right click while typing
    ''' opens it there too.
    ''' </summary>
    Private Sub GRD_TankVolume_SetupEditor(
                sender As System.Object,
                e As RowColEventArgs)

        GRD_TankVolume.Editor.ContextMenuStrip() = mEditGrid

    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Keeps the transient data tab matched to the selected event tab. Anything other than the
    ''' second event falls back to the first pair.
    ''' </summary>
    Private Sub TAB_Event_Click(sender As Object, e As EventArgs) Handles TAB_Event.Click

        If TAB_Event_FirstEvent.IsSelected() = True Then
            TAB_TransientData.SelectedTab() = TAB_TransientData_FirstTransient
        ElseIf TAB_Event_SecondEvent.IsSelected() = True Then
            TAB_TransientData.SelectedTab() = TAB_TransientData_SecondTransient
        Else
            TAB_TransientData.SelectedTab() = TAB_TransientData_FirstTransient
        End If

    End Sub

    ''' <summary>
    ''' Mirror of TAB_Event_Click: the selected transient tab picks the matching event tab, with the
    ''' first pair as the fallback.
    ''' </summary>
    Private Sub TAB_TransientData_Click(sender As Object,
                                        e As EventArgs)

        If TAB_TransientData_FirstTransient.IsSelected() = True Then
            TAB_Event.SelectedTab() = TAB_Event_FirstEvent
        ElseIf TAB_TransientData_SecondTransient.IsSelected() = True Then
            TAB_Event.SelectedTab() = TAB_Event_SecondEvent
        Else
            TAB_Event.SelectedTab() = TAB_Event_FirstEvent
        End If

    End Sub

    ''' <summary>
    ''' Only numeric text reaches the grid. With several pipes it is copied to every row only while
    ''' the common-elevation box is checked. CheckForPipeDepths runs even when the text is not
    ''' numeric.
    ''' </summary>
    Private Sub TXT_PipeDepth_Validated(ByVal sender As Object,
                                        ByVal e As System.EventArgs) Handles TXT_PipeDepth.Validated

        If IsNumeric(TXT_PipeDepth.Text) Then

            If JctObj(CurrentJctIndex).NumberOfPipes = 1 Then
                GRD_PipeData(1, 6) = TXT_PipeDepth.Text

            ElseIf JctObj(CurrentJctIndex).NumberOfPipes > 1 And CHK_SamePipeElev.Checked Then

                For Rw = 1 To JctObj(CurrentJctIndex).NumberOfPipes
                    GRD_PipeData(Rw, 6) = TXT_PipeDepth.Text()
                Next

            End If

        End If

        CheckForPipeDepths()

    End Sub

#Region "Design Alerts Tab"

    ''' <summary>
    ''' e.Index below zero means no item, so nothing is updated.
    ''' </summary>
    Private Sub LST_DesignAlerts_ItemCheck(
                ByVal sender As System.Object,
                ByVal e As System.Windows.Forms.ItemCheckEventArgs)

        If e.Index < 0 Then
            Exit Sub
        End If

        ' ItemCheck fires before the item changes, so the new state comes from e.NewValue.
        ' Converting the CheckState gives False only for Unchecked, so Indeterminate counts as
        ' checked.
        Dim DA_SetID As Integer = CType(LST_DesignAlerts.Items(e.Index), AFTListItem).Value()
        Dim Checked As Boolean = CType(e.NewValue(), Boolean)

        Dim DAIndex As Integer = DesignAlertMgr.GetDAIndexFromSetID(DA_SetID)

        ' A set ID that the manager cannot map gives an index of 0 or less, and the junction is
        ' then left unchanged.
        If DAIndex > 0 Then
            JctObj(CurrentJctIndex).UpdateDesignAlertUsage(DAIndex, Checked)
        End If

        Call CheckDesignAlertsOnTab()

    End Sub

    Private Sub LST_DesignAlerts_SelectedIndexChanged(
                ByVal sender As System.Object,
                ByVal e As System.EventArgs)

        Call CheckDesignAlertsOnTab()

    End Sub

    ''' <summary>
    ''' The three selection buttons pass mode codes to ListSelect: -1 for All, 0 for None and 1 for
    ''' Invert. Each then refreshes the tab through CheckDesignAlertsOnTab.
    ''' </summary>
    Private Sub BTN_DAAll_Click(
                sender As System.Object,
                e As EventArgs)

        Call ListSelect(-1, LST_DesignAlerts, True)
        Call CheckDesignAlertsOnTab()

    End Sub

    Private Sub BTN_DANone_Click(
                sender As System.Object,
                e As EventArgs)

        Call ListSelect(0, LST_DesignAlerts, True)
        Call CheckDesignAlertsOnTab()

    End Sub

    Private Sub BTN_DAInvert_Click(
                sender As System.Object,
                e As EventArgs)

        Call ListSelect(1, LST_DesignAlerts, True)
        Call CheckDesignAlertsOnTab()

    End Sub

    Private Sub BTN_DAManager_Click(
                sender As System.Object,
                e As EventArgs)

        Dim ListIndex As Integer

        'Open the Design Alert manager.(Must be modal)
        Dim ManagerForm As New DesignAlertMgr_Form()
        ManagerForm.HideObjectList = True
        ManagerForm.ShowDialog(Me)

        'Re-load the list ' Retain existing selections
        DesignAlertMgr.FillDesignAlertCheckedList(LST_DesignAlerts, hydTypeAll, True)

        'Set the list to reflect current design alert selections:
        If CurrentJctIndex > 0 Then
            'Loop through all design alerts selected:
            For DefinedIndex As Integer = 1 To JctObj(CurrentJctIndex).NumDesignAlerts
                'Find the index of the selected design alert:
                ListIndex = Find_ListBox_ItemData_ListIndex(LST_DesignAlerts, JctObj(CurrentJctIndex)(DefinedIndex))
                'Check the listbox if en element exists (-1 if no such element exists)
                If ListIndex >= 0 Then LST_DesignAlerts.SetItemChecked(ListIndex, True)
            Next
        End If

        Call CheckDesignAlertsOnTab()


                ' A form opened with ShowDialog is hidden, not disposed, when it closes, so it is
                ' released here after the list has been rebuilt.
                ManagerForm.Dispose()
    End Sub

#End Region

    ''' <summary>
    ''' A change of Checked made inside this handler raises it again at once. Both the forced check
    ''' below and the reset after a No answer therefore re-enter it before the outer call continues.
    ''' </summary>
    Private Sub CHK_SamePipeElev_CheckedChanged(
                ByVal sender As System.Object,
                ByVal e As System.EventArgs) Handles CHK_SamePipeElev.CheckedChanged

        Dim Response As DialogResult
        Dim Msg As New System.Text.StringBuilder()
        Dim ElevType As String

        ' With no current junction (index 0) there are no pipe rows to read, so nothing is
        ' changed.
        If CurrentJctIndex = 0 Then Exit Sub

        Try

            ' sender is read late-bound by name. When it is the make-same button, the box is
            ' forced on, which also re-enters this handler if the box was off.
            If sender.name() = BTN_MakePipesSame.Name Then CHK_SamePipeElev.Checked() = True

            ' The warning appears only when turning the option on would overwrite values that
            ' differ.
            If CHK_SamePipeElev.Checked() And DissimilarPipeDepthValues() Then

                If OPT_DepthType_Elevation.Checked Then
                    ElevType = "elevation"
                Else
                    ElevType = "depth"
                End If

                Msg.Append("Setting all pipe ").Append(ElevType).Append("s to a common value will cause previously entered pipe ").Append(ElevType).AppendLine(" information to be lost:").AppendLine()

                ' Example: pipe 1 = 10 and pipe 2 = 12 in feet. Both lines are listed, and the
                ' summary says that all pipes will be set to 10 ft, the value of row 1.
                For row As Integer = 1 To JctObj(CurrentJctIndex).NumberOfPipes()
                    ' An empty value is skipped, so the message lists only the pipes that hold a
                    ' value.
                    If GRD_PipeData(row, 6) = "" Then Continue For

                    Msg.Append(Convert.ToChar(9)).Append("Pipe ").Append(row).Append(" ").Append(ElevType).Append(" = ").Append(GRD_PipeData(row, 6)).Append(" ").AppendLine(CMB_PipeDepthUnits.Text())
                Next

                Msg.AppendLine()
                Msg.Append("All pipe ").Append(ElevType).Append("s will be set to: ").Append(GRD_PipeData(1, 6)).Append(" ").AppendLine(CMB_PipeDepthUnits.Text())
                Msg.AppendLine("Would you like to continue?")

                ' Button2 makes No the default, so pressing Enter keeps the separate values.
                Response = ShowMessage(Msg, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me,, MessageBoxDefaultButton.Button2, Nothing)

                ' Unchecking here re-enters the handler with Checked False. That inner call makes
                ' the text box read-only with "See Table" and redraws, and this call then stops
                ' before copying anything.
                If Response = DialogResult.No Then
                    CHK_SamePipeElev.Checked = False
                    Exit Sub
                End If

            End If

            ' Row 1's value becomes the common value and is copied to every pipe row. When the
            ' option is turned off, the grid values are left as they are and the text box only
            ' shows "See Table".
            If CHK_SamePipeElev.Checked Then
                TXT_PipeDepth.ReadOnly() = False
                TXT_PipeDepth.Text() = GRD_PipeData.Item(1, 6)

                For row As Integer = 1 To JctObj(CurrentJctIndex).NumberOfPipes
                    GRD_PipeData(row, 6) = GRD_PipeData.Item(1, 6)
                Next
            Else
                TXT_PipeDepth.ReadOnly() = True
                TXT_PipeDepth.Text() = "See Table"
            End If

            ToggleHighlightTwice()
            UpdateReservoirFormLayout()

        Catch ex As Exception

            ' Any exception from the steps above is reported to the user through ShowMessage
            ' instead of leaving the handler.
            Call ShowMessage(ex, Me, "")

        End Try

    End Sub

    ''' <summary>
    ''' Column 1 is read as the liquid height and column 2 as the volume of the selected row. The
    ''' CrLf puts each value under its caption.
    ''' </summary>
    Private Sub GRD_TankVolume_SelChange(
                ByVal sender As System.Object,
                ByVal e As System.EventArgs) Handles GRD_TankVolume.SelChange

        Dim TankLevel As String = GRD_TankVolume.TextMatrix(GRD_TankVolume.Row(), 1)
        Dim TankVolume As String = GRD_TankVolume.TextMatrix(GRD_TankVolume.Row(), 2)

        LBL_TankVolume.Text = "Liquid Volume:" & ControlChars.CrLf & TankVolume
        LBL_TankLevel.Text = "Liquid Height:" & ControlChars.CrLf & TankLevel

    End Sub

    ''' <summary>
    ''' The saved default comes from the option on the table tab, not from OPT_DepthType_Elevation.
    ''' It is written to the INI file at once.
    ''' </summary>
    Private Sub BTN_DepthDefault_Click(
                ByVal sender As System.Object,
                ByVal e As System.EventArgs) Handles BTN_DepthDefault.Click

        If OPT_TableTab_DepthType_Elevation.Checked Then
            ParameterData.TankDefaultUseElevation = True
        Else
            ParameterData.TankDefaultUseElevation = False
        End If

        Write_INI_TankDefaultUseElevation()

    End Sub

#Region "Change of Heat Transfer Unit"

    Private Sub OPT_HeatType_Temperature_CheckedChanged(
                sender As Object,
                e As EventArgs) Handles OPT_HeatType_Temperature.CheckedChanged

    End Sub

    Private Sub OPT_HeatType_Enthalpy_CheckedChanged(
                sender As Object,
                e As EventArgs) Handles OPT_HeatType_Enthalpy.CheckedChanged

    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Ctrl+V moves focus to the edit button before calling SpecWindowPasteMultipliers on the grid.
    ''' </summary>
    Private Sub GRD_TransientData_FirstTransient_KeyDownEdit(
                sender As System.Object,
                e As KeyEditEventArgs) _
                Handles GRD_TransientData_FirstTransient.KeyDownEdit


        If e.Modifiers = Keys.Control And e.KeyCode = Keys.V Then
            BTN_EditTransGrid_FirstTransient.Focus()

            SpecWindowPasteMultipliers(GRD_TransientData_FirstTransient, False)
        End If

        ' While editing, Right and Left move one column, and Enter moves one row down. At the
        ' edges (the last column, column 1, the last row) the cell stays selected and editing is
        ' finished. Example: with 3 columns, Right in column 2 finishes the edit in place.
        With GRD_TransientData_FirstTransient
            Select Case e.KeyCode
                Case Keys.Right
                    If e.Col < (.Cols() - 1) Then
                        .Select(e.Row, .Col() + 1)
                    Else
                        .Select(e.Row, e.Col)
                        .FinishEditing()
                    End If
                Case Keys.Left
                    If e.Col > 1 Then
                        .Select(e.Row, .Col() - 1)
                    Else
                        .Select(e.Row, e.Col)
                        .FinishEditing()
                    End If
                Case Keys.Enter, Keys.Return
                    If e.Row < (.Rows() - 1) Then
                        .Select(e.Row + 1, .Col())
                    Else
                        .Select(e.Row, e.Col)
                        .FinishEditing()
                    End If
            End Select
        End With

    End Sub

    ''' <summary>
    ''' Same paste and arrow-key rules as the first transient grid, applied to the second one.
    ''' </summary>
    Private Sub GRD_TransientData_SecondTransient_KeyDownEdit(
                sender As System.Object,
                e As KeyEditEventArgs) _
                Handles GRD_TransientData_SecondTransient.KeyDownEdit

        If e.Modifiers = Keys.Control And e.KeyCode = Keys.V Then
            BTN_EditTransGrid_SecondTransient.Focus()

            SpecWindowPasteMultipliers(GRD_TransientData_SecondTransient, False)
        End If

        With GRD_TransientData_SecondTransient
            Select Case e.KeyCode
                Case Keys.Right
                    If e.Col < (.Cols() - 1) Then
                        .Select(e.Row, .Col() + 1)
                    Else
                        .Select(e.Row, e.Col)
                        .FinishEditing()
                    End If
                Case Keys.Left
                    If e.Col > 1 Then
                        .Select(e.Row, .Col() - 1)
                    Else
                        .Select(e.Row, e.Col)
                        .FinishEditing()
                    End If
                Case Keys.Enter, Keys.Return
                    If e.Row < (.Rows() - 1) Then
                        .Select(e.Row + 1, .Col())
                    Else
                        .Select(e.Row, e.Col)
                        .FinishEditing()
                    End If
            End Select
        End With

    End Sub

    ''' <summary>
    ''' Each wheel event scrolls a fixed 5 rows, whatever the size of Delta. Positive Delta means
    ''' wheel up, allowed while TopRow is at least 1. Downward scrolling is allowed while BottomRow
    ''' is below Rows.
    ''' </summary>
    Private Sub GRD_PipeData_MouseWheel(sender As Object,
                                        e As MouseEventArgs) Handles GRD_PipeData.MouseWheel

        With GRD_PipeData

            If e.Delta() > 0 And .TopRow() >= 1 Then
                .TopRow() -= 5
                Exit Sub
            ElseIf e.Delta() < 0 And .BottomRow() < .Rows() Then
                .TopRow() += 5
                Exit Sub
            End If

        End With

    End Sub

    ''' <summary>
    ''' Same wheel logic as the pipe grid, but with a 3-row step.
    ''' </summary>
    Private Sub GRD_TankVolume_MouseWheel(
                sender As Object,
                e As MouseEventArgs) Handles GRD_TankVolume.MouseWheel

        With GRD_TankVolume

            If e.Delta() > 0 And .TopRow() >= 1 Then
                .TopRow() -= 3
                Exit Sub
            ElseIf e.Delta() < 0 And .BottomRow() < .Rows() Then
                .TopRow() += 3
                Exit Sub
            End If

        End With

    End Sub

    ''' <summary>
    ''' Wheel scrolling for the first transient grid, with the same 5-row step and limits as the
    ''' pipe grid.
    ''' </summary>
    Private Sub GRD_TransientData_FirstTransient_MouseWheel(
                sender As Object,
                e As MouseEventArgs) Handles GRD_TransientData_FirstTransient.MouseWheel

        With GRD_TransientData_FirstTransient

            If e.Delta() > 0 And .TopRow() >= 1 Then
                .TopRow() -= 5
                Exit Sub
            ElseIf e.Delta() < 0 And .BottomRow() < .Rows() Then
                .TopRow() += 5
                Exit Sub
            End If

        End With

    End Sub

    ''' <summary>
    ''' Same 5-row wheel scrolling for the second transient grid.
    ''' </summary>
    Private Sub GRD_TransientData_SecondTransient_MouseWheel(
                sender As Object,
                e As MouseEventArgs) Handles GRD_TransientData_SecondTransient.MouseWheel

        With GRD_TransientData_SecondTransient

            If e.Delta() > 0 And .TopRow() >= 1 Then
                .TopRow() -= 5
                Exit Sub
            ElseIf e.Delta() < 0 And .BottomRow() < .Rows() Then
                .TopRow() += 5
                Exit Sub
            End If

        End With

    End Sub

#Region "Radio button"

    ''' <summary>
    ''' Wired to both model buttons, so one switch can raise it twice. The branch depends only on
    ''' the buttons' current Checked states, not on sender.
    ''' </summary>
    Private Sub FiniteInfinite_CheckedChanged() _
            Handles OPT_ReservoirModel_FiniteClosed.CheckedChanged,
                                OPT_ReservoirModel_InfiniteReservoir.CheckedChanged

        Dim JunctionType As String = ""
        Dim JunctionTypeNumber As Integer = GetAppNumber(JunctionType)
        Dim CanDoFiniteInfinite As Boolean

        ' Finite/infinite handling applies when GetAppNumber returns 20, or when it returns 6
        ' while XTSEnabled is set. In any other case the handler changes nothing.
        If JunctionTypeNumber <> 20 Then

            JunctionType = ""
            JunctionTypeNumber = GetAppNumber(JunctionType)

            CanDoFiniteInfinite = (JunctionTypeNumber = 6) AndAlso (XTSEnabled)
        Else
            CanDoFiniteInfinite = True
        End If

        If CanDoFiniteInfinite Then

            ' An infinite reservoir disables the finite parameters, forces known initial
            ' conditions and adiabatic behaviour, shows the transient tab and reloads its grid
            ' headers.
            If OPT_ReservoirModel_InfiniteReservoir.Checked Then
                EnableControlsInContainer(Me,
                                          FRM_FiniteTankParameters,
                                          False,
                                          False,
                                          False)

                FRM_TankConditions.Text = "Fixed Conditions"
                OPT_InitialCondition_Known.Checked = True
                OPT_ThermoAdiabatic.Checked = True
                TAB_Transient.PageVisible = True
                Call LoadTransientGridHeaders()
            Else
                ' A finite tank enables its parameters and keeps the transient tab visible only
                ' while the heat/volume option is checked.
                EnableControlsInContainer(Me,
                                          FRM_FiniteTankParameters,
                                          True,
                                          False,
                                          False)

                FRM_TankConditions.Text = "Initial Conditions"

                If OPT_ThermoHeatVol.Checked = False Then
                    TAB_Transient.PageVisible = False
                End If

            End If

            If HighlightOn Then Call ToggleHighlightTwice()

        End If

    End Sub

    ''' <summary>
    ''' Uses the same 20, or 6 with XTSEnabled, test as FiniteInfinite_CheckedChanged, and acts only
    ''' for a finite closed tank.
    ''' </summary>
    Private Sub OPT_ThermoAdiabatic_CheckedChanged() _
        Handles OPT_ThermoAdiabatic.CheckedChanged

        Dim JunctionType As String = ""
        Dim JunctionTypeNumber As Integer = GetAppNumber(JunctionType)
        Dim CanDoFiniteInfinite As Boolean

        If JunctionTypeNumber <> 20 Then

            JunctionType = ""
            JunctionTypeNumber = GetAppNumber(JunctionType)

            CanDoFiniteInfinite = (JunctionTypeNumber = 6) AndAlso (XTSEnabled)
        Else
            CanDoFiniteInfinite = True
        End If

        If CanDoFiniteInfinite = False Then Return

        If OPT_ReservoirModel_FiniteClosed.Checked Then

            ' Adiabatic enables the initial-conditions frame and hides the transient tab.
            ' Otherwise known initial conditions are forced and the frame's controls are disabled,
            ' while TAB_Transient is left as it was.
            If OPT_ThermoAdiabatic.Checked Then
                EnableControlsInContainer(Me,
                                          FRM_InitialConditions,
                                          True,
                                          False,
                                          False)

                TAB_Transient.PageVisible = False
                FRM_InitialConditions.Enabled = True
            Else
                OPT_InitialCondition_Known.Checked = True
                EnableControlsInContainer(Me,
                                          FRM_InitialConditions,
                                          False,
                                          False,
                                          False)

            End If

            If HighlightOn Then Call ToggleHighlightTwice()

        End If

    End Sub

#End Region

End Class
