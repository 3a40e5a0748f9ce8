' Option Compare Text makes string `=` tests in this file case-insensitive, including the
' operator-name test on event combo item 2. This part of the assigned pressure junction form
' handles its two transient grids, its event-operator combos and its live input validation. Grid
' handlers add Ctrl+V paste, arrow and Enter navigation, wheel scrolling, an icon and tooltip on
' non-numeric cells, and a save-time scan that rejects them. The first grid's data starts at row 2
' when OPT_StartTransient_Time is checked, otherwise at row 1, and the scan, drawing and tooltip
' code all use that rule. LoadFlag and LoadingUnits suppress the combo and validation handlers
' while the form is being filled.
Option Compare Text

Partial Friend Class AssignedPressure_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm
    Implements Junction_Mod.iCommonJunctionTransientform
    Implements Junction_Mod.iFillingDraining

    ''' <summary>
    ''' Opens the design alert manager modally, then rebuilds LST_DesignAlerts and re-checks each
    ''' alert set the current junction holds. The list is rebuilt because the dialog may have
    ''' changed the available alerts.
    ''' </summary>
    Private Sub BTN_DAManager_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_DAManager.Click
        Dim index1, index2 As Integer
        Dim SelectDA As New DesignAlertMgr_Form
        SelectDA.HideObjectList = True
        SelectDA.ShowDialog(Me)
        ComponentData.DesignAlertMgr.FillDesignAlertCheckedList(LST_DesignAlerts, 1, False)
        ' An index of zero or less means there is no current junction to read from, so the
        ' re-checking loop is skipped; the tab check and dispose still run at jump.
        If CurrentJctIndex <= 0 Then GoTo jump
        For index2 = 1 To JctObj(CurrentJctIndex).NumDesignAlerts
            ' The search gives a negative index when an alert ID is no longer in the rebuilt list,
            ' and that alert is left unchecked.
            index1 = Find_ListBox_ItemData_ListIndex(LST_DesignAlerts, JctObj(CurrentJctIndex).DesignAlertSetID(index2))
            If index1 >= 0 Then LST_DesignAlerts.SetItemChecked(index1, True)
        Next
jump:
        CheckDesignAlertsOnTab()
        SelectDA.Dispose()
    End Sub

    Private Sub OPT_HeatType_Temperature_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_HeatType_Temperature.CheckedChanged

        If Not OPT_HeatType_Temperature.Checked Then Exit Sub

    End Sub

    Private Sub OPT_HeatType_Enthalpy_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_HeatType_Enthalpy.CheckedChanged
        If Not OPT_HeatType_Enthalpy.Checked Then Exit Sub

    End Sub

    ''' <summary>
    ''' Ctrl+V moves focus to the edit button before the grid-wide paste of multipliers. The arrow
    ''' and Enter keys keep editing moving across cells instead of leaving the editor.
    ''' </summary>
    Private Sub GRD_TransientData_FirstTransient_KeyDownEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles GRD_TransientData_FirstTransient.KeyDownEdit
        If e.Modifiers = Keys.Control And e.KeyCode = Keys.V Then
            BTN_EditTransGrid_FirstTransient.Focus()
            SpecWindowPasteMultipliers(GRD_TransientData_FirstTransient, False)
        End If

        With GRD_TransientData_FirstTransient
            If e.KeyCode = Keys.Right Then

                ' Right moves one column on until the last column, where the editor is closed in
                ' place. With 3 columns (0 to 2), Right on column 2 finishes editing.
                If e.Col < .Cols - 1 Then
                    .Select(e.Row, .Col + 1)
                Else
                    .Select(e.Row, e.Col)
                    .FinishEditing()
                End If
            ElseIf e.KeyCode = Keys.Left Then
                ' Left stops at column 1 rather than 0, so the editor never moves into column 0 by
                ' keyboard.
                If e.Col > 1 Then
                    .Select(e.Row, .Col - 1)
                Else
                    .Select(e.Row, e.Col)
                    .FinishEditing()
                End If
            ElseIf e.KeyCode = Keys.Enter Then
                ' Enter moves down one row, and on the last row it closes the editor without
                ' moving.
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
    ''' Same paste and navigation rules as the first transient grid, applied to the second grid and
    ''' its own edit button.
    ''' </summary>
    Private Sub GRD_TransientData_SecondTransient_KeyDownEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles GRD_TransientData_SecondTransient.KeyDownEdit
        If e.Modifiers = Keys.Control And e.KeyCode = Keys.V Then
            BTN_EditTransGrid_SecondTransient.Focus()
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
    ''' Scrolls by a fixed 3 rows per wheel event whatever the size of e.Delta. Scrolling up needs
    ''' TopRow at least 1, and scrolling down stops once BottomRow reaches the row count.
    ''' </summary>
    Private Sub GRD_PipeData_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_PipeData.MouseWheel
        With GRD_PipeData
            If (e.Delta > 0) And (.TopRow >= 1) Then
                .TopRow -= 3
            ElseIf (e.Delta < 0) And (.BottomRow < .Rows) Then
                .TopRow += 3
            End If
        End With
    End Sub
    ''' <summary>
    ''' The transient grids use the same wheel rule but step 5 rows at a time.
    ''' </summary>
    Private Sub GRD_TransientData_FirstTransient_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_TransientData_FirstTransient.MouseWheel
        With GRD_TransientData_FirstTransient
            If (e.Delta > 0) And (.TopRow >= 1) Then
                .TopRow -= 5
            ElseIf (e.Delta < 0) And (.BottomRow < .Rows) Then
                .TopRow += 5
            End If
        End With
    End Sub
    Private Sub GRD_TransientData_SecondTransient_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_TransientData_SecondTransient.MouseWheel
        With GRD_TransientData_SecondTransient
            If (e.Delta > 0) And (.TopRow >= 1) Then
                .TopRow -= 5
            ElseIf (e.Delta < 0) And (.BottomRow < .Rows) Then
                .TopRow += 5
            End If
        End With
    End Sub
    ''' <summary>
    ''' Rebuilds the transient grid headers when the temperature unit box loses focus.
    ''' </summary>
    Private Sub CMB_TemperatureUnits_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_TemperatureUnits.Leave

        LoadTransientGridHeaders()

    End Sub

    ''' <summary>
    ''' Only applies when OPT_ApplyTransient_None is checked. A SelectedIndex of -1 means no
    ''' operator is chosen, which puts the undefined icon and its tooltip beside that event's value
    ''' box. When the option is not checked, icons are left as they were.
    ''' </summary>
    Private Sub EventOperatorUndefinedCheck()
        If OPT_ApplyTransient_None.Checked = True Then
            'First Event Value, only if undefined Operator
            If CMB_EventOperator_FirstEvent.SelectedIndex = -1 Then
                ShowControlUndefinedIcon(TXT_EventValue_FirstEvent, ArrowDirection.Right, ToolTip1, "Equal To is no longer available as an Event Condition")
            Else
                HideControlUndefinedIcon(TXT_EventValue_FirstEvent)
            End If

            'Second Event Value, only if undefined Operator
            If CMB_EventOperator_SecondEvent.SelectedIndex = -1 Then
                ShowControlUndefinedIcon(TXT_EventValue_SecondEvent, ArrowDirection.Right, ToolTip1, "Equal To is no longer available as an Event Condition")
            Else
                HideControlUndefinedIcon(TXT_EventValue_SecondEvent)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Skipped while LoadFlag is set, so loading a saved operator, including the one at index 2,
    ''' does not trigger removal.
    ''' </summary>
    Private Sub CMB_EventOperator_FirstEvent_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_EventOperator_FirstEvent.SelectedIndexChanged

        If LoadFlag = True Then
            Exit Sub
        End If

        'remove the equal to sign, but keep it if its equal to 
        If CMB_EventOperator_FirstEvent.SelectedIndex <> 2 Then
            If CMB_EventOperator_FirstEvent.RENVEVIAList.Item(2).Name = GetOperatorText(2) And CMB_EventOperator_FirstEvent.RENVEVIAList.Item(2).Value = 2 Then
                Dim selIndex As Integer = CMB_EventOperator_FirstEvent.SelectedIndex
                CMB_EventOperator_FirstEvent.RENVEVIAList.Remove(CMB_EventOperator_FirstEvent.RENVEVIAList.Item(2))
                ' Removing item 2 shifts later items up one place, so the selection is moved back
                ' to stay on the same operator. For example, a selection at 4 becomes 3, while 0,
                ' 1 or -1 are kept unchanged.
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

        If LoadFlag = True Then
            Exit Sub
        End If

        'remove the equal to sign, but keep it if its equals to.
        If CMB_EventOperator_SecondEvent.SelectedIndex <> 2 Then    'Not Equal To
            ' Same removal and reselection rule as the first event's combo, applied to the second
            ' event.
            If CMB_EventOperator_SecondEvent.RENVEVIAList.Item(2).Name = GetOperatorText(2) And CMB_EventOperator_SecondEvent.RENVEVIAList.Item(2).Value = 2 Then
                Dim selIndex As Integer = CMB_EventOperator_SecondEvent.SelectedIndex
                CMB_EventOperator_SecondEvent.RENVEVIAList.Remove(CMB_EventOperator_SecondEvent.RENVEVIAList.Item(2))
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
    ''' Runs on every change to the listed controls and is skipped while LoadingUnits is set. Each
    ''' control gets a list of checks wrapped as lambdas, so they run only when ValidateInput calls
    ''' them. Errors are shown through TTP_InputInvalid.
    ''' </summary>
    Private Sub ValidateControlInputs() Handles TXT_JctNumber.TextChanged, TXT_Elevation.TextChanged, TXT_Temperature.TextChanged,
                                                CMB_TemperatureUnits.SelectedIndexChanged, CMB_PressureUnits.SelectedIndexChanged,
                                                TXT_Pressure.TextChanged, TXT_DesignFactorJct.TextChanged
        If LoadingUnits Then Exit Sub

        'Validate Junction Number
        ValidateJctNum(Me, TTP_InputInvalid)

        'Validate Elevation
        ValidateInput(TXT_Elevation, New List(Of Func(Of String))() From {
                      Function() ValidateRequiredInput(TXT_Elevation),
                      Function() ValidateNumericInput(TXT_Elevation)},
                       TTP_InputInvalid)
        'Validate Pressure
        ValidateInput(TXT_Pressure, New List(Of Func(Of String))() From {
                      Function() ValidateRequiredInput(TXT_Pressure),
                      Function() ValidateNumericInput(TXT_Pressure),
                      Function() ValidateSpecWinPressure(TXT_Pressure, CMB_PressureUnits, "junction pressure", True)},
                      TTP_InputInvalid)
        'Validate Temperature
        ValidateInput(TXT_Temperature, New List(Of Func(Of String))() From {
                      Function() ValidateRequiredInput(TXT_Temperature),
                      Function() ValidateNumericInput(TXT_Temperature),
                      Function() If(OPT_HeatType_Enthalpy.Checked = False,
                                    ValidateSpecWinTemperature(TXT_Temperature, CMB_TemperatureUnits),
                                    ValidateSpecWinEnthalpy(TXT_Temperature, CMB_TemperatureUnits))},
                      TTP_InputInvalid)

        'Validate Design Factor
        ValidateInput(TXT_DesignFactorJct, New List(Of Func(Of String))() From {
                      Function() ValidateNumericInput(TXT_DesignFactorJct),
                      Function() ValidateParameterMagnitude(TXT_DesignFactorJct, "Design Factor", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)},
                      TTP_InputInvalid)

        'Validate CdA
        ValidateInput(TXT_CdA, New List(Of Func(Of String))() From {
                      Function() ValidateNumericInput(TXT_CdA),
                      Function() ValidateParameterMagnitude(TXT_CdA, "CdA", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMinimum)},
                      TTP_InputInvalid)
    End Sub

    ''' <summary>
    ''' ErrorsExist is only ever set to True here and never cleared, so the caller's starting value
    ''' is kept when all cells pass. The scan stops at the first non-empty, non-numeric cell and
    ''' shows a single message. Empty cells pass, and column 0 is included.
    ''' </summary>
    Private Sub CheckGRDS_Transient(ByRef ErrorsExist As Boolean)
        Dim TempStr As String = ""

        '-----------------------------------------------------------------
        'Check First Transient Grid
        '---------------------------

        For iRow = If(OPT_StartTransient_Time.Checked, 2, 1) To GRD_TransientData_FirstTransient.Rows - 1
            For iCol = 0 To GRD_TransientData_FirstTransient.Cols - 1
                Dim Data As String = GRD_TransientData_FirstTransient.GetData(iRow, iCol)
                If Not String.IsNullOrEmpty(Data) AndAlso Not IsNumeric(Data) Then
                    TempStr = "Only real numbers are allowed for transient data fields."
                    ErrorsExist = True
                    ShowMessage(TempStr, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                    Exit Sub
                End If
            Next iCol
        Next iRow

        '-----------------------------------------------------------------
        'Check Second Transient Grid
        '---------------------------

        For iRow = 1 To GRD_TransientData_SecondTransient.Rows - 1
            For iCol = 0 To GRD_TransientData_SecondTransient.Cols - 1
                Dim Data As String = GRD_TransientData_SecondTransient.GetData(iRow, iCol)
                If Not String.IsNullOrEmpty(Data) AndAlso Not IsNumeric(Data) Then
                    TempStr = "Only real numbers are allowed for transient data fields."
                    ErrorsExist = True
                    ShowMessage(TempStr, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                    Exit Sub
                End If
            Next iCol
        Next iRow
    End Sub

    Private Sub GRD_Transient_DrawCell(sender As C1.Win.C1FlexGrid.C1FlexGrid, e As C1.Win.C1FlexGrid.OwnerDrawCellEventArgs) Handles GRD_TransientData_FirstTransient.OwnerDrawCell, GRD_TransientData_SecondTransient.OwnerDrawCell
        ' The first grid's time-start row is handled like the header row, matching the rows
        ' checked by CheckGRDS_Transient. Those rows return before e.DrawCell or any icon is
        ' drawn.
        Dim oData As String = sender.GetData(e.Row, e.Col)
        If e.Row < 1 OrElse (e.Row < 2 AndAlso sender Is GRD_TransientData_FirstTransient AndAlso OPT_StartTransient_Time.Checked) Then Exit Sub
        e.DrawCell()

        ' After the cell is drawn, a 16 by 16 undefined icon is drawn over any non-empty,
        ' non-numeric cell.
        If Not String.IsNullOrEmpty(oData) AndAlso Not IsNumeric(oData) Then
            Dim grdIcon = New Size(16, 16)
            ' The icon starts 6 px left of the cell edge, since 16 is taken off and 10 added back.
            ' For a cell at x 100, the icon spans 94 to 110.
            Dim left = e.Bounds.Left - grdIcon.Width + 10
            ' The `/` gives a floating result that is rounded to Integer. For a cell 20 high the
            ' offset is (20-16)/2 = 2. For a cell 21 high, 2.5 rounds to even, giving 2.
            Dim top As Integer = e.Bounds.Top + ((e.Bounds.Height - grdIcon.Height) / 2)
            Dim iconDrawLocation = New Rectangle(left, top, grdIcon.Width, grdIcon.Height)
            e.Graphics.DrawImage(My.Resources.aft16_AnalysisSetup_Undefined, iconDrawLocation)
        End If
    End Sub

    Private Sub GRD_Transient_EnterCell(sender As C1.Win.C1FlexGrid.C1FlexGrid, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_TransientData_FirstTransient.MouseEnterCell, GRD_TransientData_SecondTransient.MouseEnterCell
        ' Uses the same row rule as the drawing code, so only cells that can show an icon get the
        ' hover tooltip.
        If e.Row < 1 OrElse (e.Row < 2 AndAlso sender Is GRD_TransientData_FirstTransient AndAlso OPT_StartTransient_Time.Checked) Then Exit Sub
        Dim oData As String = sender.GetData(e.Row, e.Col)
        If Not String.IsNullOrEmpty(oData) Then
            If Not IsNumeric(oData) Then ShowTooltip("", "Only real numbers are allowed.", Nothing)
        End If
    End Sub

    Private Sub CHK_FillingDrainingVentProperties_CheckStateChanged(sender As Object, e As EventArgs) Handles CHK_FillingDrainingVentProperties.CheckStateChanged
        SetFillingDrainingVentInformation()
    End Sub

    Private Sub SetFillingDrainingVentInformation()
        ' Does nothing unless the filling/draining cavitation model is active, so the panel and
        ' warning stay as they were under other models.
        If ComponentData.TransientControl.CavitationModel <> cavitationModelEnum.cavitationModelFillingDraining Then Exit Sub

        ' Checked expands the vent panel to 96 and shows the transient warning. Unchecked
        ' collapses the panel to 26 and hides the warning.
        If CHK_FillingDrainingVentProperties.Checked Then
            FRM_FillingDrainingVentProperties.Height = 96
            LBL_FillingDrainingTransientWarning.Visible = True
        Else
            FRM_FillingDrainingVentProperties.Height = 26
            LBL_FillingDrainingTransientWarning.Visible = False
        End If
    End Sub

End Class
