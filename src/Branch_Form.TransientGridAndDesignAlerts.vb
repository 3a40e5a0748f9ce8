' Form event handlers that run the two transient data grids, the pipe data grid, the design alert
' checked list, the event operator combo boxes and field validation. Both transient grids share
' one context menu, mEditGrid. Its item handler works on whichever transient grid is visible and
' passes that grid to shared routines that paste, import, copy, offset or resize the data. The two
' tab controls are kept pointing at the matching event and transient pages. Design alert changes
' are written to JctObj(CurrentJctIndex) and then redrawn through CheckDesignAlertsOnTab. Text and
' combo changes revalidate every field at once, except while IsLoading is set.
Option Compare Text
Option Strict Off
Option Explicit On

Imports DevExpress.Utils
Imports CodeBase.GlobalDeclarations

Partial Friend Class Branch_Form
    Inherits System.Windows.Forms.Form

    Implements iCommonJunctionForm
    Implements iCommonJunctionTransientform


    ''' <summary>
    ''' Cell edit check for the second transient grid. Empty text is accepted and falls through to
    ''' e.Cancel = False. Text that IsNumeric rejects shows a message and sets e.Cancel so the
    ''' editor stays open on the bad value.
    ''' </summary>
    Private Sub GRD_TransientData_SecondTransient_ValidateEdit(sender As Object, e As C1.Win.C1FlexGrid.ValidateEditEventArgs)

        With GRD_TransientData_SecondTransient

            If String.IsNullOrEmpty(.EditText) Then
            ElseIf Not IsNumeric(.EditText) Then

                Dim sMsg As String
                sMsg = "Only real numbers are allowed."
                sMsg = sMsg & " Please enter a new value."
                ShowMessage(sMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                e.Cancel = True
                Exit Sub

            End If

            e.Cancel = False
        End With
    End Sub

    Private Sub mEditGrid_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles mEditGrid.ItemClicked

        Me.Cursor = Cursors.WaitCursor

        ' The menu is shared by both transient grids, so the target is chosen by visibility. If
        ' the first grid is hidden, the second one is used.
        Dim ActiveGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic

        If GRD_TransientData_FirstTransient.Visible = True Then
            ActiveGrid = GRD_TransientData_FirstTransient
        Else
            ActiveGrid = GRD_TransientData_SecondTransient
        End If

        ' The menu is hidden before the action runs, so it does not stay open over any dialog that
        ' the action shows.
        mEditGrid.Hide()

        Select Case e.ClickedItem.Name

            Case mPaste.Name
                SpecWindowPasteMultipliers(ActiveGrid, False)

            Case mClear.Name
                ' Clearing content also removes the header text, so the headers are loaded again
                ' straight after.
                ActiveGrid.Clear(C1.Win.C1FlexGrid.ClearFlags.Content)
                LoadTransientGridHeaders()

            Case mImport.Name
                SpecWindowImportMultipliers(ActiveGrid, 0, False)

            Case mCopy.Name
                SpecWindowCopyMultipliers(ActiveGrid, False, False)

            Case mAddTime.Name
                SpecWindowAddTimeOffset(ActiveGrid, Me)

            Case mChangeMaxDataPoints.Name
                ComponentData.ChangeMaxAllowedDataPoints(ActiveGrid, Me)
        End Select

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' A right click opens the shared edit menu at the mouse position. Setting e.Cancel stops the
    ''' grid from handling the click itself.
    ''' </summary>
    Private Sub GRD_TransientData_FirstTransient_BeforeMouseDown(sender As Object, e As C1.Win.C1FlexGrid.BeforeMouseDownEventArgs) Handles GRD_TransientData_FirstTransient.BeforeMouseDown

        If e.Button = MouseButtons.Right Then
            mEditGrid.Show(sender, e.X, e.Y)
            e.Cancel = True
        Else
        End If

    End Sub

    ''' <summary>
    ''' The cell editor gets the same menu, so a right click inside an open editor shows these grid
    ''' actions.
    ''' </summary>
    Private Sub GRD_TransientData_FirstTransient_SetupEditor(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_TransientData_FirstTransient.SetupEditor

        GRD_TransientData_FirstTransient.Editor.ContextMenuStrip = mEditGrid

    End Sub

    Private Sub GRD_TransientData_SecondTransient_BeforeMouseDown(sender As Object, e As C1.Win.C1FlexGrid.BeforeMouseDownEventArgs) Handles GRD_TransientData_SecondTransient.BeforeMouseDown

        If e.Button = MouseButtons.Right Then
            mEditGrid.Show(sender, e.X, e.Y)
            e.Cancel = True
        Else
        End If

    End Sub

    Private Sub GRD_TransientData_SecondTransient_SetupEditor(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_TransientData_SecondTransient.SetupEditor

        GRD_TransientData_SecondTransient.Editor.ContextMenuStrip = mEditGrid

    End Sub


    ''' <summary>
    ''' Keeps TAB_TransientData on the page that matches the selected event tab. If neither event
    ''' tab reports being selected, it falls back to the first transient page.
    ''' </summary>
    Private Sub TAB_Event_Click(sender As Object, e As EventArgs) Handles TAB_Event.Click

        If TAB_Event_FirstEvent.IsSelected = True Then
            TAB_TransientData.SelectedTab = TAB_TransientData_FirstTransient
        ElseIf TAB_Event_SecondEvent.IsSelected = True Then
            TAB_TransientData.SelectedTab = TAB_TransientData_SecondTransient
        Else
            TAB_TransientData.SelectedTab = TAB_TransientData_FirstTransient
        End If
    End Sub

    ''' <summary>
    ''' Mirror of TAB_Event_Click in the other direction, so either tab control can drive the other.
    ''' </summary>
    Private Sub TAB_TransientData_Click(sender As Object, e As EventArgs) Handles TAB_TransientData.Click

        If TAB_TransientData_FirstTransient.IsSelected = True Then
            TAB_Event.SelectedTab = TAB_Event_FirstEvent
        ElseIf TAB_TransientData_SecondTransient.IsSelected = True Then
            TAB_Event.SelectedTab = TAB_Event_SecondEvent
        Else
            TAB_Event.SelectedTab = TAB_Event_FirstEvent
        End If
    End Sub

    ''' <summary>
    ''' Each of the three list buttons passes a different mode code (-1, 0 or 1) to ListSelect for
    ''' LST_DesignAlerts. It then refreshes the tab state with CheckDesignAlertsOnTab.
    ''' </summary>
    Private Sub BTN_DAAll_Click(sender As Object, e As EventArgs) Handles BTN_DAAll.Click

        ListSelect(-1, LST_DesignAlerts, True)
        CheckDesignAlertsOnTab()

    End Sub

    Private Sub BTN_DANone_Click(sender As Object, e As EventArgs) Handles BTN_DANone.Click

        ListSelect(0, LST_DesignAlerts, True)
        CheckDesignAlertsOnTab()

    End Sub

    Private Sub BTN_DAInvert_Click(sender As Object, e As EventArgs) Handles BTN_DAInvert.Click

        ListSelect(1, LST_DesignAlerts, True)
        CheckDesignAlertsOnTab()

    End Sub

    ''' <summary>
    ''' Opens the design alert manager as a modal dialog and disposes it once it closes. The checked
    ''' list is then rebuilt from DesignAlertMgr, and the current junction's alerts are checked
    ''' again by set ID.
    ''' </summary>
    Private Sub BTN_DAManager_Click(sender As Object, e As EventArgs) Handles BTN_DAManager.Click
        Dim J, lCurrentDA As Integer
        Dim lDAForm As New DesignAlertMgr_Form

        lDAForm.HideObjectList = True
        lDAForm.ShowDialog(Me)
        lDAForm.Dispose()

        ComponentData.DesignAlertMgr.FillDesignAlertCheckedList(LST_DesignAlerts, 1)

        ' The junction index is 1-based. When it is 0 or less, the rebuilt list is left with
        ' nothing checked.
        If CurrentJctIndex > 0 Then
            For J = 1 To JctObj(CurrentJctIndex).NumDesignAlerts
                lCurrentDA = Find_ListBox_ItemData_ListIndex(LST_DesignAlerts, JctObj(CurrentJctIndex).DesignAlertSetID(J))
                ' A set ID with no matching list item returns a negative index and is skipped.
                ' Each SetItemChecked that changes the state raises LST_DesignAlerts_ItemCheck,
                ' which writes that alert's usage back to the junction.
                If lCurrentDA >= 0 Then
                    LST_DesignAlerts.SetItemChecked(lCurrentDA, True)
                End If
            Next
        End If

        CheckDesignAlertsOnTab()
    End Sub

    ''' <summary>
    ''' Writes a single check change into the current junction's design alert usage. ItemCheck is
    ''' raised before the list's own checked state changes, so e.NewValue is the source of the new
    ''' state.
    ''' </summary>
    Private Sub LST_DesignAlerts_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles LST_DesignAlerts.ItemCheck
        Dim UserDesignAlertID As Integer
        Dim DaIndex As Integer
        Dim NewValue As Boolean

        If e.Index < 0 Then
            Exit Sub
        End If

        ' Each list item is an AFTListItem whose Value holds the design alert set ID, not the
        ' manager's index. GetDAIndexFromSetID converts the ID to an index.
        UserDesignAlertID = CType(LST_DesignAlerts.Items.Item(e.Index), AFTListItem).Value
        ' CheckState converts to Boolean, so Unchecked gives False and any other state gives True.
        NewValue = CBool(e.NewValue)
        DaIndex = ComponentData.DesignAlertMgr.GetDAIndexFromSetID(UserDesignAlertID)
        ' Normal design alerts
        If DaIndex > 0 Then
            JctObj(CurrentJctIndex).UpdateDesignAlertUsage(DaIndex, NewValue)

        End If
        CheckDesignAlertsOnTab()

    End Sub

    Private Sub LST_DesignAlerts_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LST_DesignAlerts.SelectedIndexChanged
        CheckDesignAlertsOnTab()
    End Sub


    Private Sub GRD_TransientData_FirstTransient_KeyDownEdit(sender As Object, e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles GRD_TransientData_FirstTransient.KeyDownEdit
        ' Ctrl+V matches only when Control is the sole modifier, so Ctrl+Shift+V falls through.
        ' Focus moves to the edit-control button first, which takes it away from the open cell
        ' editor before the paste fills the grid.
        If e.Modifiers = Keys.Control And e.KeyCode = Keys.V Then
            BTN_EditControlTransGrid_FirstTransient.Focus()
            SpecWindowPasteMultipliers(GRD_TransientData_FirstTransient, False)

        End If

        With GRD_TransientData_FirstTransient
            If e.KeyCode = Keys.Right Then
                ' Right moves one column on from the current column. At the last column (e.Col =
                ' Cols - 1) the cell stays selected and the edit is committed. For example, with
                ' Cols = 3 and the edit in column 2, editing finishes.
                If e.Col < .Cols - 1 Then
                    .Select(e.Row, .Col + 1)
                Else
                    .Select(e.Row, e.Col)
                    .FinishEditing()
                End If
            ElseIf e.KeyCode = Keys.Left Then
                ' Left stops at column 1 and never moves into column 0. Enter moves down one row
                ' in the same column and commits the edit on the last row.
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

    Private Sub GRD_TransientData_SecondTransient_KeyDownEdit(sender As Object, e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles GRD_TransientData_SecondTransient.KeyDownEdit
        ' Same Ctrl+V paste and arrow/Enter navigation as the first transient grid, applied to the
        ' second grid and its own edit-control button.
        If e.Modifiers = Keys.Control And e.KeyCode = Keys.V Then
            BTN_EditControlTransGrid_SecondTransient.Focus()
            SpecWindowPasteMultipliers(GRD_TransientData_SecondTransient, False)


        End If

        With GRD_TransientData_SecondTransient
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

    ''' <summary>
    ''' Scrolls by a fixed 5 rows per wheel event, whatever the size of e.Delta. Upward scrolling
    ''' needs TopRow &gt;= 1, and downward scrolling needs BottomRow &lt; Rows. The two transient
    ''' grids below use the same rule.
    ''' </summary>
    Private Sub GRD_PipeData_MouseWheel(sender As Object, e As MouseEventArgs) Handles GRD_PipeData.MouseWheel

        With GRD_PipeData
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow = .TopRow - 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow = .TopRow + 5
            End If
        End With
    End Sub

    Private Sub GRD_TransientData_FirstTransient_MouseWheel(sender As Object, e As MouseEventArgs) Handles GRD_TransientData_FirstTransient.MouseWheel

        With GRD_TransientData_FirstTransient
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow = .TopRow - 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow = .TopRow + 5
            End If
        End With

    End Sub

    Private Sub GRD_TransientData_SecondTransient_MouseWheel(sender As Object, e As MouseEventArgs) Handles GRD_TransientData_SecondTransient.MouseWheel

        With GRD_TransientData_SecondTransient
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow = .TopRow - 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow = .TopRow + 5
            End If
        End With
    End Sub

    ''' <summary>
    ''' Only hides icons and never shows them. It does nothing unless OPT_ApplyTransient_None is
    ''' checked. Otherwise it clears the undefined icon from each event value box whose operator
    ''' combo has a selection.
    ''' </summary>
    Private Sub EventOperatorUndefinedCheck()
        Dim currControl As TextBox

        If OPT_ApplyTransient_None.Checked = False Then
            Exit Sub
        End If

        If Me.CMB_EventOperator_FirstEvent.SelectedIndex <> -1 Then
            currControl = TXT_EventValue_FirstEvent
            HideControlUndefinedIcon(currControl)
        End If

        If Me.CMB_EventOperator_SecondEvent.SelectedIndex <> -1 Then
            currControl = TXT_EventValue_SecondEvent
            HideControlUndefinedIcon(currControl)
        End If

    End Sub
    Private Sub CMB_EventOperator_FirstEvent_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_EventOperator_FirstEvent.SelectedIndexChanged
        If LoadFlag Then Exit Sub

        ' Item 2 is removed only when it is still the operator whose text is GetOperatorText(2)
        ' and whose value is 2. Once removed, that check fails on later changes, so the removal
        ' happens at most once per list fill.
        If CMB_EventOperator_FirstEvent.SelectedIndex <> 2 Then
            If CMB_EventOperator_FirstEvent.RENVEVIAList(2).Name = GetOperatorText(2) And CMB_EventOperator_FirstEvent.RENVEVIAList(2).Value = 2 Then
                Dim selIndex As Integer = CMB_EventOperator_FirstEvent.SelectedIndex
                CMB_EventOperator_FirstEvent.RENVEVIAList.Remove(CMB_EventOperator_FirstEvent.RENVEVIAList(2))
                'In this case the first and second item is removed but not the x item which now ...
                'gets the 2 index, so if the currently selected index is greator than 2, ...
                'it needs to be decremented to select the corret item, since we've modifed it by removing the x item.
                If selIndex > 2 Then
                    CMB_EventOperator_FirstEvent.SelectedIndex = selIndex - 1
                Else
                    ' Setting SelectedIndex raises this handler again. By then item 2 no longer
                    ' matches, so the re-entry only runs the undefined check.
                    CMB_EventOperator_FirstEvent.SelectedIndex = selIndex
                End If


            End If
        End If


        EventOperatorUndefinedCheck()

    End Sub

    Private Sub CMB_EventOperator_SecondEvent_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_EventOperator_SecondEvent.SelectedIndexChanged
        If LoadFlag Then Exit Sub

        ' Same one-time removal of operator item 2 as the first event combo. For example, with
        ' index 4 selected, item 2 is dropped, the old item 4 moves to 3, and index 3 is selected
        ' again.
        If Me.CMB_EventOperator_SecondEvent.SelectedIndex <> 2 Then
            If Me.CMB_EventOperator_SecondEvent.RENVEVIAList(2).Name = GetOperatorText(2) And CMB_EventOperator_SecondEvent.RENVEVIAList(2).Value = 2 Then
                Dim selIndex As Integer = CMB_EventOperator_SecondEvent.SelectedIndex
                Me.CMB_EventOperator_SecondEvent.RENVEVIAList.Remove(CMB_EventOperator_SecondEvent.RENVEVIAList(2))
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
        HelpSource.HelpLinks(HelpSource.HelpEnum.Layers_SettingsMoved).OpenHelpFile()
    End Sub

    ''' <summary>
    ''' One handler for every listed text box and unit combo, so any single change revalidates all
    ''' fields. Each ValidateInput call gets an ordered list of checks for one control and reports
    ''' through the tt tooltip.
    ''' </summary>
    Private Sub ValidateControlInputs(sender As Object, e As EventArgs) Handles TXT_JctNumber.TextChanged, TXT_Elevation.TextChanged, TXT_EventValue_FirstEvent.TextChanged, TXT_EventValue_SecondEvent.TextChanged, TXT_DesignFactorJct.TextChanged, TXT_InitialTemperature.TextChanged, CMB_InitialTemperatureUnits.SelectedIndexChanged, CMB_InitialPressureUnits.SelectedIndexChanged, TXT_InitialPressure.TextChanged, TXT_Flow.TextChanged, TXT_BoundaryTemperature.TextChanged, CMB_BoundaryTemperatureUnits.SelectedIndexChanged
        If IsLoading Then Exit Sub

        'Elevation
        ValidateInput(TXT_Elevation, New List(Of Func(Of String)) From {
            Function() ValidateRequiredInput(TXT_Elevation),
            Function() ValidateNumericInput(TXT_Elevation)
        }, tt)

        'Branch Event Value One
        ValidateInput(TXT_EventValue_FirstEvent, New List(Of Func(Of String)) From {
            Function() ValidateRequiredInput(TXT_EventValue_FirstEvent),
            Function() ValidateNumericInput(TXT_EventValue_FirstEvent)
        }, tt)

        'Branch Event Value Two
        ValidateInput(TXT_EventValue_SecondEvent, New List(Of Func(Of String)) From {
            Function() ValidateRequiredInput(TXT_EventValue_SecondEvent),
            Function() ValidateNumericInput(TXT_EventValue_SecondEvent)
        }, tt)

        'Branch Flow
        ValidateInput(TXT_Flow, New List(Of Func(Of String)) From {
            Function() ValidateNumericInput(TXT_Flow)
        }, tt)

        'junction number
        ValidateJctNum(Me, tt)

        'Inital Pressure
        ValidateInput(TXT_InitialPressure, New List(Of Func(Of String)) From {
            Function() ValidateNumericInput(TXT_InitialPressure),
            Function() ValidateSpecWinPressure(TXT_InitialPressure, CMB_InitialPressureUnits, "Initial Pressure", True)
        }, tt)

        'Inital Temperature
        ValidateInput(TXT_InitialTemperature, New List(Of Func(Of String)) From {
            Function() ValidateNumericInput(TXT_InitialTemperature),
            Function() ValidateSpecWinTemperature(TXT_InitialTemperature, CMB_InitialTemperatureUnits)
        }, tt)

        ' The boundary box holds a temperature when OPT_Temperature_Temperature is checked, and it
        ' is then checked against its units combo. Otherwise the box is treated as Boundary
        ' Enthalpy, with a magnitude check that uses magnitudeGreaterThan against 0 and
        ' magnitudeNoMinimum.
        If OPT_Temperature_Temperature.Checked = True Then
            'Boundary Temperature
            ValidateInput(TXT_BoundaryTemperature, New List(Of Func(Of String)) From {
                Function() ValidateNumericInput(TXT_BoundaryTemperature),
                Function() ValidateSpecWinTemperature(TXT_BoundaryTemperature, CMB_BoundaryTemperatureUnits)
            }, tt)
        Else
            ValidateInput(TXT_BoundaryTemperature, New List(Of Func(Of String)) From {
                Function() ValidateNumericInput(TXT_BoundaryTemperature),
                Function() ValidateParameterMagnitude(TXT_BoundaryTemperature, "Boundary Enthalpy", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)
            }, tt)
        End If


        'Design factor
        ValidateInput(TXT_DesignFactorJct, New List(Of Func(Of String)) From {
            Function() ValidateNumericInput(TXT_DesignFactorJct),
            Function() ValidateParameterMagnitude(TXT_DesignFactorJct, "Design Factor", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)
        }, tt)

    End Sub


    ''' <summary>
    ''' Draws the undefined icon in data rows (Row &gt; 0) of columns 2 to 4. A non-numeric value
    ''' gets the icon in any of those columns. A negative value gets it only in columns 2 and 3, so
    ''' a negative value in column 4 is drawn normally.
    ''' </summary>
    Private Sub GRD_PipeData_DrawCell(sender As Object, e As C1.Win.C1FlexGrid.OwnerDrawCellEventArgs) Handles GRD_PipeData.OwnerDrawCell

        Dim Value As String
        Dim Icon As Image
        Dim IconSize As Size
        Dim iconX As Integer
        Dim iconY As Integer
        Dim iconBounds As Rectangle

        ' GetData returns an Object, and Option Strict Off lets it go into a String. A cell with
        ' no value ends up empty and exits on the next line.
        Value = GRD_PipeData.GetData(e.Row, e.Col)

        If String.IsNullOrEmpty(Value) Then Exit Sub

        If e.Row > 0 And (e.Col = 2 Or e.Col = 3 Or e.Col = 4) Then
            If IsNumeric(Value) Then
                If CSingle(Value) < 0 And (e.Col = 2 Or e.Col = 3) Then
                    Icon = My.Resources.aft16_AnalysisSetup_Undefined
                    IconSize = New Size(16, 16)
                    iconX = e.Bounds.Right - IconSize.Width - 5
                    ' The icon sits 5 pixels from the cell's right edge and is centred vertically.
                    ' The "/" gives a Double that is rounded to an Integer, so a 21-pixel-high
                    ' cell gives 2.5, which rounds to 2 pixels below the top.
                    iconY = e.Bounds.Top + (e.Bounds.Height - IconSize.Height) / 2
                    iconBounds = New Rectangle(iconX, iconY, IconSize.Width, IconSize.Height)

                    ' The normal cell content is drawn first and the icon is painted over it.
                    ' e.Handled then stops the grid from drawing the cell again and covering the
                    ' icon.
                    e.DrawCell()
                    e.Graphics.DrawImage(Icon, iconBounds)
                    e.Handled = True

                End If
            Else
                Icon = My.Resources.aft16_AnalysisSetup_Undefined
                IconSize = New Size(16, 16)
                iconX = e.Bounds.Right - IconSize.Width - 5
                iconY = e.Bounds.Top + (e.Bounds.Height - IconSize.Height) / 2
                iconBounds = New Rectangle(iconX, iconY, IconSize.Width, IconSize.Height)
                e.DrawCell()
                e.Graphics.DrawImage(Icon, iconBounds)
                e.Handled = True
            End If

        End If


    End Sub
    ''' <summary>
    ''' Shows a hint 10 pixels right of and 30 pixels above the mouse, in screen coordinates.
    ''' AutoHide is off, so the hint stays until GRD_PipeData_LeaveCell calls HideHint.
    ''' </summary>
    Private Sub ShowTooltip(Title As String, Tip As String, Optional Image As Bitmap = Nothing)
        'create location for the tooltip
        Dim p = Cursor.Position
        p.X = p.X + 10
        p.Y = p.Y - 30

        Dim args = New ToolTipControllerShowEventArgs()
        args.AllowHtmlText = DefaultBoolean.True
        args.Title = Title
        args.ToolTip = Tip
        args.ImageOptions.Image = Image
        args.ShowBeak = True
        args.AutoHide = False
        TTController.ShowHint(args, p)
    End Sub
    ''' <summary>
    ''' The tooltip conditions match the drawing conditions in GRD_PipeData_DrawCell, so the hint
    ''' explains why the icon is shown. A cell with no icon shows no hint.
    ''' </summary>
    Private Sub GRD_PipeData_EnterCell(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_PipeData.MouseEnterCell

        Dim Value As String


        Value = GRD_PipeData.GetData(e.Row, e.Col)

        If String.IsNullOrEmpty(Value) Then Exit Sub

        If e.Row > 0 Then

            If e.Col = 2 Or e.Col = 3 Or e.Col = 4 Then
                If Not IsNumeric(Value) Then
                    ShowTooltip("", "Only real numbers are allowed for loss factors.")
                Else
                    If CSingle(Value) < 0 And (e.Col = 2 Or e.Col = 3) Then
                        ShowTooltip("", "Loss factors cannot be negative.")
                    End If
                End If
            End If
        End If

    End Sub

    Private Sub GRD_PipeData_LeaveCell(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_PipeData.MouseLeaveCell
        TTController.HideHint()
    End Sub


End Class
