' Handles part of the valve junction form's editing. It filters keystrokes in the loss fields
' according to the chosen valve data source, copies the percent-open table and the two transient
' grids into FormJctObj.JValve, and refreshes tab icons, graphs and derived loss values. The grids
' are the user's working copy and JValve is the stored model: TransferOpenPctData and
' TransferTransientData rebuild the model from the grids each time they run rather than merging.
' Interpolated read-outs depend on that order, so OpenPctInfo must be refilled from GRD_PctOpen
' before GetInterpolatedValue is queried. LoadFlag holds back that recalculation while it is set.
Option Compare Text
Option Strict Off
Option Explicit On

Imports DevExpress.Utils
Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class Valve_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm
    Implements iSpecWinCurveData
    Implements iCommonJunctionTransientform
    Implements iSpecWinOptimization
    Implements iFillingDraining

    'Do not try to activate this form using .show
    'It is activated using the iCommonJunctionForm interface


    Private Sub CheckDesignAlertsOnTab()

        ' The tab caption is trimmed on each refresh. An empty or null caption becomes an empty
        ' string, so Trim is never called on Nothing.
        With TAB_DesignAlerts
            .Text = If(String.IsNullOrEmpty(TAB_DesignAlerts.Text), "", TAB_DesignAlerts.Text.Trim)

            ' Image index 3 marks the tab when at least one design alert is checked. Index -1
            ' removes the marker, so unchecking the last alert clears it on the next refresh.
            If LST_DesignAlerts.CheckedItems.Count > 0 Then
                .ImageIndex = 3
            Else
                .ImageIndex = -1
            End If

        End With

    End Sub

    Private Sub BTN_ChangeIcon_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ChangeIcon.Click

        ' The picture box and the junction object are passed to ChangeJctIcon together, so the
        ' displayed icon stays paired with the junction being edited.
        ChangeJctIcon(IMG_Icon, FormJctObj)

    End Sub

    Private Sub TAB_Specs_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TAB_Specs.SelectedPageChanged

        ' Runs on every page change of TAB_Specs. Only the status and transient pages trigger a
        ' data refresh; other pages fall through to the tab-state checks below.
        If TAB_Status.IsSelected Then UpdateStatusList()

        ' Entering the transient page first rebuilds OpenPctInfo from the percent-open grid.
        ' Transient settings then work against the current table instead of points stored before
        ' the last grid edit.
        If TAB_Transient.IsSelected Then TransferOpenPctData()

        CheckTransientOnTab() 'enable/disable transient tab
        CheckOptionalDataOnTab() 'enable/disable transient tab
        CheckDesignAlertsOnTab()

        ' LoadTransientFirstRow runs with the first transient grid on every page change, whichever
        ' page is now selected.
        LoadTransientFirstRow(GRD_TransientData_FirstTransient)

        ' The loss-model page redraws its graph here, with False as the argument.
        If TAB_LossModel.IsSelected Then UpdateTransientGraph(False)

    End Sub

    Private Sub LST_Undefined_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_Undefined.SelectedIndexChanged

        With LST_Undefined

            ' Any selection made in the list is undone at once while the list holds items, so it
            ' acts as a read-only display. An empty list is left alone.
            If .RENVEVIAList.Count > 0 Then .SelectedIndex = -1

        End With

    End Sub

    '================================================================================================
    'Allows numeric input in the Loss/Cv coefficient text box.  Letters and special keys not allowed.
    '================================================================================================
    Private Sub TXT_LengthVal_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TXT_LengthVal.KeyPress

        ' The typed character is held as its code, so that setting it to 0 below both blanks the
        ' character and signals that it was rejected.
        Dim KeyAscii As Integer = Convert.ToInt32(eventArgs.KeyChar)

        ' While the handbook source is checked, every key is rejected. The message text depends on
        ' which of the 3-K or equivalent-length options is also checked.
        If OPT_ValveSource_Handbook.Checked Then

            If OPT_ValveSource_Darby3K.Checked Then
                ShowMessage("3-K valve losses cannot be modified. To enter custom loss coefficients select the User-Specified 3-K type.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            ElseIf OPT_ValveSource_EquivLength.Checked Then
                ShowMessage("Equivalent Length valve losses cannot be modified. To enter custom equivalent length value select the User-Specified Equivalent Loss type.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            Else
                ShowMessage("Handbook losses cannot be modified. To enter a custom loss coefficient select the User Specified option in Valve Data Source.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            End If

            KeyAscii = 0

        ElseIf OPT_ValveSource_User.Checked Then
            'allowed
        ElseIf OPT_ValveSource_Darby3K.Checked Then

            ' Under the 3-K source, keys pass only when the alternate-loss combo has value 11
            ' selected. Any other selection shows the message and rejects the key.
            If CMB_AltLoss.RENVEVIAListSelectedValue <> 11 Then
                ShowMessage("3-K valve losses cannot be modified. To enter custom loss coefficients select the User Defined 3-K type.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                KeyAscii = 0

            End If

        ElseIf OPT_ValveSource_EquivLength.Checked Then

            ' Under the equivalent-length source, only combo value 3 lets keys through; any other
            ' value rejects them with a message.
            If CMB_AltLoss.RENVEVIAListSelectedValue <> 3 Then
                ShowMessage("Equivalent Length valve losses cannot be modified. To enter custom equivalent length value select the User Defined Equivalent Loss type.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                KeyAscii = 0
            End If

        End If

        ' Writing the code back leaves an accepted key unchanged. A rejected key becomes character
        ' 0 and is also marked handled, so the text box never inserts it.
        eventArgs.KeyChar = Convert.ToChar(KeyAscii)
        'Prevents the key from reaching the textbox
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    '================================================================================================
    'Allows numeric input in the Loss/Cv coefficient text box.  Letters and special keys not allowed.
    '================================================================================================
    Private Sub TXT_Loss_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)

        ' KeyPress is not raised for Delete or Insert, which is why these two keys are checked on
        ' KeyDown. Every other key passes this handler untouched.
        Dim KeyCode As Integer = eventArgs.KeyCode

        ' Integer division by &H10000 moves the modifier bits of KeyData down: Shift gives 1,
        ' Control 2 and Alt 4. For example, Ctrl+Shift+Delete yields 3.
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        ' Unlike the KeyPress filter, the 3-K and equivalent-length branches here block Delete and
        ' Insert whatever the alternate-loss combo has selected.
        If OPT_ValveSource_Handbook.Checked Then

            'Disallow the use of Delete and Insert keys
            If KeyCode = System.Windows.Forms.Keys.Delete Or KeyCode = System.Windows.Forms.Keys.Insert Then
                ShowMessage("Handbook losses cannot be modified. To enter a custom loss coefficient select the User Specified option in Valve Data Source.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                KeyCode = 0
            End If

        ElseIf OPT_ValveSource_User.Checked Then
            'allowed
        ElseIf OPT_ValveSource_Darby3K.Checked Then

            'Disallow the use of Delete and Insert keys
            If KeyCode = System.Windows.Forms.Keys.Delete Or KeyCode = System.Windows.Forms.Keys.Insert Then
                ShowMessage("3-K valve losses cannot be modified. To enter custom loss coefficients select the User Defined 3-K type.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                KeyCode = 0
            End If

        ElseIf OPT_ValveSource_EquivLength.Checked Then

            'Disallow the use of Delete and Insert keys
            If KeyCode = System.Windows.Forms.Keys.Delete Or KeyCode = System.Windows.Forms.Keys.Insert Then
                ShowMessage("Equivalent Length valve losses cannot be modified. To enter custom equivalent length value select the User Defined Equivalent Loss type.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                KeyCode = 0
            End If

        End If

        'Prevents the key from reaching the textbox
        If KeyCode = 0 Then
            ' Setting SuppressKeyPress as well stops the KeyPress event from following, so the key
            ' never reaches the text box.
            eventArgs.Handled = True
            eventArgs.SuppressKeyPress = True
        End If

    End Sub

    Private Sub TXT_MaxAxisValue_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_MaxAxisValue.TextChanged

        ' The typed text is stored as the graph's maximum X on every keystroke. The graph itself
        ' is not redrawn here; only the update button is enabled.
        FormJctObj.SpecificJunctionType.MaxGraphX = CSingle(TXT_MaxAxisValue.Text)

        BTN_UpdateGraph.Enabled = True

    End Sub

    '=========================================================================================================
    'When the user leaves the Percent Open textbox, show the calculated loss coefficient/Cv.
    '=========================================================================================================
    Private Sub TXT_PctOpen_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_PctOpen.TextChanged, TXT_PctOpen.Leave

        Dim sOutputText As String
        Dim newData(9) As Single
        Dim vInterpValue As Single

        ' While LoadFlag is set nothing here runs, so filling TXT_PctOpen in code does not trigger
        ' the interpolation or the warning. The handler is wired to both TextChanged and Leave, so
        ' it runs on every keystroke as well as when the box is left.
        If LoadFlag Then Exit Sub

        ' Read-outs are computed only for the characteristic-curve source; under any other source
        ' this handler does nothing.
        If OPT_ValveSource_Characteristic.Checked Then

            ' A warning is shown only when there is no stored curve and the grid's first data cell
            ' (row 1, column 1) is also empty. Both must hold, so a grid that has data but has not
            ' yet been transferred still goes on to the transfer below.
            If (FormJctObj.JValve.OpenPctInfo.NumDataPoints = 0) And EmptyString(GRD_PctOpen.TextMatrix(1, 1)) Then

                If Not String.IsNullOrEmpty(TXT_PctOpen.Text) Then
                    Cursor.Current = Cursors.Default

                    If OPT_Loss_CvConstant.Checked = True Then
                        sOutputText = "You must enter a Cv vs. Percent Open profile on the table to the right."
                    Else
                        sOutputText = "You must enter a Kv vs. Percent Open profile on the table to the right."
                    End If

                    ShowMessage(sOutputText, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                    ' Clearing the entry raises TextChanged again. That second call finds an empty
                    ' box and takes the do-nothing branch, so the warning appears once.
                    TXT_PctOpen.Text = ""
                    TXT_Loss.Text = ""
                Else
                    'do nothing when no value is enterred
                End If

            Else

                ' The table is re-read into OpenPctInfo before interpolating, so the result
                ' reflects any grid edits not yet stored.
                TransferOpenPctData() 'get data from grid

                If Not EmptyString(TXT_PctOpen.Text) Then

                    If Not IsNumeric(TXT_PctOpen.Text) Then
                        TXT_Loss.Text = "NA"
                        TXT_xt.Text = "NA"
                    Else

                        ' The Y group 1 value interpolated at the typed percent fills TXT_Loss.
                        ' The GetSpecialOutputFlags(3) sentinel, which the transfer writes for
                        ' non-numeric cells, is shown as Undefined instead of a number.
                        vInterpValue = FormJctObj.JValve.OpenPctInfo.GetInterpolatedValue(CSingle(TXT_PctOpen.Text), 1, , , 0)
                        If vInterpValue = CSingle(GetSpecialOutputFlags(3)) Then
                            TXT_Loss.Text = "Undefined"
                        Else
                            TXT_Loss.Text = FormatStandard(vInterpValue, True)
                        End If

                        ' Y group 3 feeds TXT_xt the same way, with the same Undefined check on
                        ' the sentinel.
                        vInterpValue = FormJctObj.JValve.OpenPctInfo.GetInterpolatedValue(CSingle(TXT_PctOpen.Text), 3, , , 0)
                        If vInterpValue = CSingle(GetSpecialOutputFlags(3)) Then
                            TXT_xt.Text = "Undefined"
                        Else
                            TXT_xt.Text = FormatStandard(vInterpValue, True)
                        End If

                    End If
                Else
                    ' An empty entry clears both read-outs rather than leaving values from an
                    ' earlier percent.
                    TXT_Loss.Text = ""
                    TXT_xt.Text = ""
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Looks up the value at 100 percent open. It scans column 1 of GRD_PctOpen for a row whose
    ''' text equals "100" after RemoveDecimalZeroes, and returns that row's column 2 value if it is
    ''' positive. The first positive match wins; a 100 row with a zero or negative value is skipped
    ''' and the scan continues. Returns -1 when no row qualifies, so callers can test for a value
    ''' below zero.
    ''' </summary>
    Private Function GetMaxCvFromTable() As Single

        Dim i As Integer
        Dim j As Integer
        Dim MaxCv As Single
        Dim CellValue As Single
        MaxCv = -1.0#

        With GRD_PctOpen

            j = 1
            For i = 1 To .Rows - 1
                If RemoveDecimalZeroes(.TextMatrix(i, j), True) = "100" Then
                    CellValue = CSingle(.TextMatrix(i, j + 1))
                    If CellValue > 0.0# Then
                        MaxCv = CellValue
                        Return MaxCv
                    End If
                End If
            Next i

        End With

        Return MaxCv

    End Function

    '****************************************************************************************************************************************************************

    Private Sub TXT_UserBaseArea_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_UserBaseArea.Leave

        ' Leaving the base-area box reprocesses the valve through ProcessPipeValve.
        Call ProcessPipeValve()

    End Sub

    ''' <summary>
    ''' Rebuilds one transient data set from its grid and shows it in a quick graph. Index 0 uses
    ''' the first transient grid and 1 the second; any other value does nothing. In open-percent
    ''' mode the grid is read with one Y column, otherwise with two.
    ''' </summary>
    Private Sub UpdateTransGraph(ByRef Index As Integer)

        Select Case Index
            Case 0
                With GRD_TransientData_FirstTransient
                    ' Clearing first makes the transfer a full replacement, so rows deleted from
                    ' the grid do not survive in TransientData.
                    FormJctObj.JValve.ClearAllTransientData(Index, , 1) 'clear out all data first
                    If Not OPT_AbsoluteTransient_OpenPct.Checked Then
                        FormJctObj.JValve.TransientData(Index).ResetNumYGroups(2)
                        FormJctObj.JValve.TransientData(Index).TransferDataFromGrid(GRD_TransientData_FirstTransient, 1, 2, 1)
                    Else
                        FormJctObj.JValve.TransientData(Index).ResetNumYGroups(1)
                        FormJctObj.JValve.TransientData(Index).TransferDataFromGrid(GRD_TransientData_FirstTransient, 1, 1, 1)
                    End If
                End With

                With FormJctObj.JValve.TransientData(Index)

                    ' Units and the graph are set only when the transfer produced at least one
                    ' point. An empty grid leaves the data cleared and shows no graph.
                    If .NumDataPoints > 0 Then

                        ' Row 0 of the grid is its header row; its captions become the X and Y
                        ' unit labels.
                        .XUnits = GRD_TransientData_FirstTransient.TextMatrix(0, 1)
                        .YUnits(1) = GRD_TransientData_FirstTransient.TextMatrix(0, 2)

                        If Not OPT_AbsoluteTransient_OpenPct.Checked Then
                            .YUnits(2) = GRD_TransientData_FirstTransient.TextMatrix(0, 3)
                            ' With two Y groups the graph gets both unit captions. Line breaks in
                            ' them are turned into spaces, so multi-line headers read as one line.
                            DisplayQuickGraphData(Me, FormJctObj.JValve.TransientData(Index), , , "Junction J" & FormJctObj.Number.ToString & " Transient Data", 2, FormJctObj.JValve.TransientData(Index).YUnits(2), .YUnits(1).Replace(Environment.NewLine, " "), .YUnits(2).Replace(Environment.NewLine, " "))
                        Else
                            DisplayQuickGraphData(Me, FormJctObj.JValve.TransientData(Index), , , "Junction J" & FormJctObj.Number.ToString & " Transient Data", 0)
                        End If

                    End If

                End With

            ' Same steps as case 0, applied to the second transient grid and data set.
            Case 1
                With GRD_TransientData_SecondTransient
                    FormJctObj.JValve.ClearAllTransientData(Index, , 1) 'clear out all data first
                    If Not OPT_AbsoluteTransient_OpenPct.Checked Then
                        FormJctObj.JValve.TransientData(Index).ResetNumYGroups(2)
                        FormJctObj.JValve.TransientData(Index).TransferDataFromGrid(GRD_TransientData_SecondTransient, 1, 2, 1)
                    Else
                        FormJctObj.JValve.TransientData(Index).ResetNumYGroups(1)
                        FormJctObj.JValve.TransientData(Index).TransferDataFromGrid(GRD_TransientData_SecondTransient, 1, 1, 1)
                    End If
                End With

                With FormJctObj.JValve.TransientData(Index)

                    If .NumDataPoints > 0 Then

                        .XUnits = GRD_TransientData_SecondTransient.TextMatrix(0, 1)
                        .YUnits(1) = GRD_TransientData_SecondTransient.TextMatrix(0, 2)

                        If Not OPT_AbsoluteTransient_OpenPct.Checked Then
                            .YUnits(2) = GRD_TransientData_SecondTransient.TextMatrix(0, 3)
                            DisplayQuickGraphData(Me, FormJctObj.JValve.TransientData(Index), , , "Junction J" & FormJctObj.Number.ToString & " Transient Data", 2, FormJctObj.JValve.TransientData(Index).YUnits(2), .YUnits(1).Replace(Environment.NewLine, " "), .YUnits(2).Replace(Environment.NewLine, " "))
                        Else
                            DisplayQuickGraphData(Me, FormJctObj.JValve.TransientData(Index), , , "Junction J" & FormJctObj.Number.ToString & " Transient Data", 0)
                        End If

                    End If

                End With
        End Select

    End Sub

    '**********************************************************************************
    'copy data from open pct grid to JValve.OpenPctInfo
    'assumes that first grid column has unique values
    '**********************************************************************************
    Private Sub TransferOpenPctData()

        ' Indexes 2 to 4 mirror grid columns 2 to 4. Each accepted row rewrites all three, so no
        ' value carries over from the previous row.
        Dim xinRow(9) As Single
        Dim iLastColumn As Integer = 4
        Dim i As Integer
        Dim j As Integer

        With GRD_PctOpen

            ' All stored points are cleared before reading, which makes this a full rebuild.
            ' Calling it repeatedly does not duplicate points.
            FormJctObj.JValve.ClearAllOpenPctData()

            ' Y group 2 takes its units from the flow-area combo; they are set after the clear, so
            ' the clear does not reset them.
            FormJctObj.JValve.OpenPctInfo.YUnits(2) = CMB_FlowAreaUnits.Text

            For i = 1 To .Rows - 1

                ' Rows whose first column is not numeric are skipped, so blank or partly typed
                ' rows do not become points.
                If IsNumeric(.TextMatrix(i, 1)) Then

                    For j = 2 To iLastColumn
                        If IsNumeric(.TextMatrix(i, j)) Then
                            xinRow(j) = CSingle(.TextMatrix(i, j))
                        Else
                            ' A non-numeric value cell is stored as the GetSpecialOutputFlags(3)
                            ' sentinel. For example, a row reading 50 | 12 | blank | 0.7 is added
                            ' as 50, 12, sentinel, 0.7.
                            xinRow(j) = CSingle(ToSTR(GetSpecialOutputFlags(3)))
                        End If
                    Next

                    ' Column 1, the percent open, becomes the X value, and the three collected
                    ' values follow it in column order.
                    FormJctObj.JValve.AddOpenPct_Arrow(CSingle(.TextMatrix(i, 1)), xinRow(2), xinRow(3), xinRow(4))

                End If
                'ignore empty rows

            Next

        End With

    End Sub

    ''' <summary>
    ''' Copies both transient grids and all transient and event options into FormJctObj.JValve. It
    ''' returns at once when XTSEnabled is False, leaving JValve untouched.
    ''' </summary>
    Private Sub TransferTransientData()

        Dim i As Integer

        If Not XTSEnabled Then
            Exit Sub
        End If

        With FormJctObj.JValve

            ' GroveFlexflowUsed is reset here, before it is read further down to pick the second
            ' data set's X units.
            .GroveFlexflowUsed = False

            For i = 0 To 1

                Select Case i

                    Case 0
                        ' The Y-group count passed to the clear (1 or 2) matches the number of Y
                        ' columns read from the grid right after, as in UpdateTransGraph.
                        If OPT_AbsoluteTransient_OpenPct.Checked Then
                            .ClearAllTransientData(i, , 1)
                        Else
                            .ClearAllTransientData(i, , 2)
                        End If

                        If OPT_AbsoluteTransient_OpenPct.Checked Then
                            .TransientData(i).TransferDataFromGrid(GRD_TransientData_FirstTransient, 1, 1, 1)
                        Else
                            .TransientData(i).TransferDataFromGrid(GRD_TransientData_FirstTransient, 1, 2, 1)
                        End If

                        ' Any check state other than Unchecked, including Indeterminate, turns
                        ' repetition on.
                        .RepeatTransient(i) = CHK_RepeatTransient_FirstTransient.CheckState <> System.Windows.Forms.CheckState.Unchecked

                    Case 1

                        If OPT_AbsoluteTransient_OpenPct.Checked Then
                            .ClearAllTransientData(i, , 1)
                        Else
                            .ClearAllTransientData(i, , 2)
                        End If

                        If OPT_AbsoluteTransient_OpenPct.Checked Then
                            .TransientData(i).TransferDataFromGrid(GRD_TransientData_SecondTransient, 1, 1, 1)
                        Else
                            .TransientData(i).TransferDataFromGrid(GRD_TransientData_SecondTransient, 1, 2, 1)
                        End If

                        .RepeatTransient(i) = CHK_RepeatTransient_SecondTransient.CheckState <> System.Windows.Forms.CheckState.Unchecked

                End Select

            Next

            ' Radio choices map to codes: Absolute 0, Relative 1, Open percent 2. If none is
            ' checked, the previous code stays.
            If OPT_AbsoluteTransient_Absolute.Checked Then
                .PctDependentValues = 0
            ElseIf OPT_AbsoluteTransient_Relative.Checked Then
                .PctDependentValues = 1
            ElseIf OPT_AbsoluteTransient_OpenPct.Checked Then
                .PctDependentValues = 2
            End If

            ' Start-mode codes are: time 0, single event 1, dual cyclic 2, dual sequential 3. The
            ' event blocks below test these codes numerically.
            If OPT_StartTransient_Time.Checked Then
                .AbsoluteTime = 0
            ElseIf OPT_StartTransient_Single.Checked Then
                .AbsoluteTime = 1
            ElseIf OPT_StartTransient_DualCyclic.Checked Then
                .AbsoluteTime = 2
            ElseIf OPT_StartTransient_DualSequential.Checked Then
                .AbsoluteTime = 3
            End If

            ' Unit labels follow the mode. Absolute values get no Y1 unit, and Y2 carries the
            ' restricted-area units only when LossType is 1. Relative mode labels both groups
            ' Percent. Open-percent mode sets Y1 to Percent and leaves Y2 as it was.
            If .PctDependentValues = 0 Then
                .TransientData(0).YUnits(1) = "None"
                .TransientData(1).YUnits(1) = "None"
                If .LossType = 1 Then
                    .TransientData(0).YUnits(2) = CMB_RestrictedAreaUnits.Text
                    .TransientData(1).YUnits(2) = CMB_RestrictedAreaUnits.Text
                Else
                    .TransientData(0).YUnits(2) = "None"
                    .TransientData(1).YUnits(2) = "None"
                End If
            Else
                .TransientData(0).YUnits(1) = "Percent"
                .TransientData(1).YUnits(1) = "Percent"
                If .PctDependentValues = 1 Then
                    .TransientData(0).YUnits(2) = "Percent"
                    .TransientData(1).YUnits(2) = "Percent"
                End If
            End If

            ' Only the second data set's X units are set here; the first data set's X units are
            ' not assigned in this method.
            If .GroveFlexflowUsed Then
                .TransientData(1).XUnits = CMB_GroveFlexFloUnits.Text
            Else
                .TransientData(1).XUnits = ComponentData.ParameterData.PreferredUnits(eParametersEnum.Time)
            End If

            For i = 0 To 1

                Select Case i

                    Case 0 '1st transient

                        'Only fill in the appropriate data (depending on whether time or event dependent).
                        If .AbsoluteTime >= 1 Then

                            .EventParameter(i) = CMB_EventParameter_FirstEvent.RENVEVIAListSelectedValue

                            ' For parameter 31, the operator comes from the multi-condition
                            ' control kept in the event frame's Tag. Its current ID, minus the
                            ' first character, is converted to an integer; for example, "C12"
                            ' gives 12.
                            If .EventParameter(i) = 31 Then

                                .EventOperator(i) = CInteger(CType(FRM_EventTab_FirstEvent.Tag, TransEventMultiCondition_UC).EventMultiConditionCurrentID.Substring(1))
                                .EventValueUnits(i) = "sec"
                                .EventFirstLocation(i) = 0
                                .EventFirstObject(i) = 0
                                .EventSecondLocation(i) = -1
                                .EventSecondObject(i) = -1
                            Else
                                .EventOperator(i) = CMB_EventOperator_FirstEvent.RENVEVIAListSelectedValue
                                ' An empty value box stores 0 with units "None" instead of
                                ' converting the text.
                                If Not String.IsNullOrEmpty(TXT_EventValue_FirstEvent.Text) Then

                                    .EventValue(i) = CSingle(TXT_EventValue_FirstEvent.Text)
                                    .EventValueUnits(i) = CMB_EventValueUnits_FirstEvent.Text.Trim
                                Else
                                    .EventValue(i) = 0
                                    .EventValueUnits(i) = "None"
                                End If
                                ' A combo with no selection leaves the stored location or object
                                ' unchanged instead of writing a value.
                                If Not CMB_EventFirstLocation_FirstEvent.SelectedIndex < 0 Then .EventFirstLocation(i) = CMB_EventFirstLocation_FirstEvent.RENVEVIAListSelectedValue
                                If Not CMB_EventFirstObject_FirstEvent.SelectedIndex < 0 Then .EventFirstObject(i) = CMB_EventFirstObject_FirstEvent.RENVEVIAListSelectedValue
                                If Not CMB_EventSecondLocation_FirstEvent.SelectedIndex < 0 Then .EventSecondLocation(i) = CMB_EventSecondLocation_FirstEvent.RENVEVIAListSelectedValue
                                If Not CMB_EventSecondObject_FirstEvent.SelectedIndex < 0 Then .EventSecondObject(i) = CMB_EventSecondObject_FirstEvent.RENVEVIAListSelectedValue
                            End If
                        End If

                    Case 1 '2nd transient

                        'Only fill in the appropriate data (depending on whether time or event dependent).
                        If .AbsoluteTime >= 2 Then

                            .EventParameter(i) = CMB_EventParameter_SecondEvent.RENVEVIAListSelectedValue

                            If .EventParameter(i) = 31 Then

                                ' Same multi-condition handling as the first event, except that
                                ' all four location and object fields are set to -1 here. The
                                ' first event uses 0 for its first location and object.
                                .EventOperator(i) = CInteger(CType(FRM_EventTab_SecondEvent.Tag, TransEventMultiCondition_UC).EventMultiConditionCurrentID.Substring(1))
                                .EventValueUnits(i) = "sec"
                                .EventFirstLocation(i) = -1
                                .EventFirstObject(i) = -1
                                .EventSecondLocation(i) = -1
                                .EventSecondObject(i) = -1
                            Else
                                .EventOperator(i) = CMB_EventOperator_SecondEvent.RENVEVIAListSelectedValue
                                If Not String.IsNullOrEmpty(TXT_EventValue_SecondEvent.Text) Then
                                    .EventValue(i) = CSingle(TXT_EventValue_SecondEvent.Text)
                                    .EventValueUnits(i) = CMB_EventValueUnits_SecondEvent.Text.Trim
                                Else
                                    .EventValue(i) = 0
                                    .EventValueUnits(i) = "None"
                                End If
                                If Not CMB_EventFirstLocation_SecondEvent.SelectedIndex < 0 Then .EventFirstLocation(i) = CMB_EventFirstLocation_SecondEvent.RENVEVIAListSelectedValue
                                If Not CMB_EventFirstObject_SecondEvent.SelectedIndex < 0 Then .EventFirstObject(i) = CMB_EventFirstObject_SecondEvent.RENVEVIAListSelectedValue
                                If Not CMB_EventSecondLocation_SecondEvent.SelectedIndex < 0 Then .EventSecondLocation(i) = CMB_EventSecondLocation_SecondEvent.RENVEVIAListSelectedValue
                                If Not CMB_EventSecondObject_SecondEvent.SelectedIndex < 0 Then .EventSecondObject(i) = CMB_EventSecondObject_SecondEvent.RENVEVIAListSelectedValue
                            End If
                        End If

                End Select

            Next

            ' Under global edit the special-condition flag is kept as it is. In any other usage it
            ' is reset to 0 when both transient data sets end up empty; for example, a flag of 2
            ' with two empty grids becomes 0.
            If mvarFormUsage = specwinUsageEnum.specwinUsageGlobalEdit Then
            Else
                'Initialize Flags if the data set is empty
                If .TransientSpecialCondition > 0 Then
                    If .TransientData(0).NumDataPoints = 0 And .TransientData(1).NumDataPoints = 0 Then
                        .TransientSpecialCondition = 0
                    End If
                End If
            End If

        End With

    End Sub

    '=========================================================================================================
    ' Convert grid cvs values to opct values using Kv=f(Cv)
    '=========================================================================================================
    Private Sub ConvertToOpenPct(ByRef Grid1 As C1FlexGridClassic)

        Dim vCVValue As Single
        Dim i As Integer
        Dim sOutputText As String

        ' Each numeric cell in column 2 is used as the X value for OpenPctInfo's Y group 1 and is
        ' overwritten in place with the interpolated result; non-numeric rows are left untouched.
        ' The result comes from whatever curve OpenPctInfo holds at that moment, so it should be
        ' refilled first, for example by TransferOpenPctData.
        With Grid1

            For i = 1 To .Rows - 1
                If IsNumeric(.TextMatrix(i, 2)) Then

                    'get the values
                    vCVValue = CSingle(.TextMatrix(i, 2))

                    sOutputText = FormJctObj.JValve.OpenPctInfo.GetInterpolatedValue(vCVValue, 1, , , 0).ToString

                    .TextMatrix(i, 2) = sOutputText

                End If
            Next

        End With

    End Sub

    Private Sub BTN_CVGuide_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Error suppression is switched on only in EXE_Mode; otherwise errors in this handler
        ' propagate normally.
        If EXE_Mode Then
            On Error Resume Next
        End If

        Dim dlg As New ValveXtGuide_Form
        dlg.ShowDialog(Me)

        ' Cancel leaves the three fields untouched. The dialog is disposed on both paths, because
        ' a form shown with ShowDialog is not disposed when it closes.
        If dlg.DialogResult = System.Windows.Forms.DialogResult.Cancel Then
            dlg.Dispose()
            Exit Sub
        End If

        ' All three boxes are cleared first, and only positive results from the guide are written
        ' back. A zero or negative FD, FL or XT therefore leaves its box empty.
        TXT_FD.Text = ""
        TXT_xt.Text = ""
        TXT_FL.Text = ""

        If dlg.FD > 0 Then TXT_FD.Text = ToSTR(dlg.FD)

        If dlg.FL > 0 Then TXT_FL.Text = ToSTR(dlg.FL)

        If dlg.XT > 0 Then TXT_xt.Text = ToSTR(dlg.XT)

        dlg.Dispose()


    End Sub

End Class
