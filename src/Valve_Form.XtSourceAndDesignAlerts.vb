' Event handlers for the valve form's loss-source options, design-alert list, xT source options
' and transient data grids. Picking the equivalent-length or 3K source sets
' LocalAltLossFactorMethod, reloads CMB_AltLoss and the transient grid headers, then rearranges
' the form. The fill button builds a sorted loss-to-xT table from GRD_PctOpen columns 2 and 4,
' then writes into column 3 of the selected transient grid an xT for each loss in its column 2,
' read from the table or interpolated between its points. Context menu, paste, arrow-key and
' mouse-wheel handlers share one mEditGrid menu and the same navigation rules across the grids.
' Option Compare Text makes every string comparison here case-insensitive.
Option Compare Text

Imports Northwoods.Go
Imports DevExpress.XtraCharts
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic

Partial Class Valve_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm
    Implements iSpecWinCurveData
    Implements iCommonJunctionTransientform
    Implements iSpecWinOptimization
    Implements iFillingDraining

    ''' <summary>
    ''' Loss-type combo whose item list is reloaded by whichever valve source option becomes
    ''' checked.
    ''' </summary>
    Public WithEvents CMB_AltLoss As RENVEVIAComboBox
    Public WithEvents OPT_ValveSource_Darby3K As System.Windows.Forms.RadioButton
    Public WithEvents OPT_ValveSource_EquivLength As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Checked list of design alerts; each item is an AFTListItem whose Value holds an alert set
    ''' ID.
    ''' </summary>
    Public WithEvents LST_DesignAlerts As RENVEVIACheckedListBox
    Public WithEvents OPT_XtSource_User As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' When the equivalent-length source is chosen, loads its loss types, sets the method to
    ''' English equivalent length, and clears row 1 of the first transient grid.
    ''' </summary>
    Private Sub OPT_ValveSource_EquivLength_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_ValveSource_EquivLength.CheckedChanged

        ' A button being cleared only resets the method to None and exits, so the rest of this
        ' handler runs only for the option that is now checked.
        If OPT_ValveSource_EquivLength.Checked = False Then
            LocalAltLossFactorMethod = alternateLossMethodEnum.alternateLossMethodNone
            Exit Sub
        End If

        CMB_AltLoss.Enabled = True
        LocalAltLossFactorMethod = alternateLossMethodEnum.alternateLossMethodEquivLength_English

        LoadEquivLengthLossTypeText_Valves(CMB_AltLoss)  '  must be done before ArrangeFormForLossModel
        ' With the user source, the combo moves to the position RENVEVIAListGetIndex gives for 3,
        ' and the length box opens for typing; otherwise the length box is locked.
        If OPT_ValveSource_User.Checked Then
            CMB_AltLoss.SelectedIndex = CMB_AltLoss.RENVEVIAListGetIndex(3)
            TXT_LengthVal.Enabled = True
        Else : TXT_LengthVal.Enabled = False
        End If

        ' The adjusted length is shown in the same units as the length combo.
        LBL_AdjustedLengthUnits.Text = CMB_LengthUnits.Text

        LoadTransientGridHeaders()

        ArrangeFormForLossModel()
        If LoadFlag = False Then CMB_AltLoss_SelectedIndexChanged(Nothing, Nothing) '  getting data flag, done at end of subroutine
        If HighlightOn Then ToggleHighlightTwice()

        '  cant edit xT grids
        If OPT_ValveSource_EquivLength.Checked Then
            ' Row 1 of the first transient grid is whitened and emptied in columns 1 and 2, and in
            ' column 3 when the grid has at least four columns.
            With GRD_TransientData_FirstTransient
                .Cell(CellPropertySettings.flexcpBackColor, 1, 1, 1, .Cols - 1) = Color.White : .TextMatrix(1, 1) = "" : .TextMatrix(1, 2) = ""
                If .Cols >= 4 Then .TextMatrix(1, 3) = ""
            End With
        End If

    End Sub

    ''' <summary>
    ''' Same flow as the equivalent-length handler but for the 3K method; it does not call the
    ''' combo's selection handler afterwards.
    ''' </summary>
    Private Sub OPT_ValveSource_Darby3K_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_ValveSource_Darby3K.CheckedChanged

        If OPT_ValveSource_Darby3K.Checked = False Then
            LocalAltLossFactorMethod = alternateLossMethodEnum.alternateLossMethodNone
            Exit Sub
        End If

        CMB_AltLoss.Enabled = True
        LocalAltLossFactorMethod = alternateLossMethodEnum.alternateLossMethod3K

        LoadDarby3KLossTypeText_Valves(CMB_AltLoss)     '  must be done before ArrangeFormForLossModel
        ' Only with the user source is the combo moved, to the position RENVEVIAListGetIndex gives
        ' for 11.
        If OPT_ValveSource_User.Checked Then CMB_AltLoss.SelectedIndex = CMB_AltLoss.RENVEVIAListGetIndex(11)

        LoadTransientGridHeaders()
        ArrangeFormForLossModel()

        If HighlightOn Then ToggleHighlightTwice()

        '  cant edit xT grids
        If OPT_ValveSource_Darby3K.Checked Then
            With GRD_TransientData_FirstTransient
                .Cell(CellPropertySettings.flexcpBackColor, 1, 1, 1, .Cols - 1) = Color.White : .TextMatrix(1, 1) = "" : .TextMatrix(1, 2) = ""
                If .Cols >= 4 Then .TextMatrix(1, 3) = ""
            End With
        End If

    End Sub

    ''' <summary>
    ''' Mirrors the typed length into the adjusted length only when both the equivalent-length and
    ''' user sources are checked; in any other mode the adjusted value is left alone.
    ''' </summary>
    Private Sub TXT_LengthVal_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXT_LengthVal.TextChanged
        If OPT_ValveSource_EquivLength.Checked = True And OPT_ValveSource_User.Checked = True Then
            TXT_AdjustedLengthVal.Text = TXT_LengthVal.Text
        End If
    End Sub

    ''' <summary>
    ''' ItemCheck fires before the list's check state changes, so the new state is read from
    ''' e.NewValue rather than from the list itself.
    ''' </summary>
    Private Sub LST_DesignAlerts_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs)
        '  need to set design alert index
        If e.Index < 0 Then Exit Sub
        ' The item's Value is an alert set ID, not a list position, and is translated to the alert
        ' manager's index below.
        Dim alert_setID As Integer = CType(LST_DesignAlerts.Items(e.Index), AFTListItem).Value
        Dim alertIndex As Integer
        ' CBool of the CheckState gives False only for Unchecked; Checked and Indeterminate both
        ' count as in use.
        Dim DesignAlertChecked As Boolean = CBool(e.NewValue)
        alertIndex = DesignAlertMgr.GetDAIndexFromSetID(alert_setID)

        ' Only a positive index is passed to the junction; zero or a negative index leaves the
        ' junction untouched but the tab is still rechecked.
        If alertIndex > 0 Then
            JctObj(CurrentJctIndex).UpdateDesignAlertUsage(alertIndex, DesignAlertChecked)
        End If
        CheckDesignAlertsOnTab()
    End Sub


    Private Sub LST_DesignAlerts_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        CheckDesignAlertsOnTab()

    End Sub

    ''' <summary>
    ''' Each of the three list buttons passes a mode code (-1, 0 or 1) to ListSelect for the
    ''' design-alert list, then refreshes the tab state.
    ''' </summary>
    Private Sub BTN_DAAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ListSelect(-1, LST_DesignAlerts, True)
        CheckDesignAlertsOnTab()
    End Sub

    Private Sub BTN_DANone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ListSelect(0, LST_DesignAlerts, True)
        CheckDesignAlertsOnTab()
    End Sub

    Private Sub BTN_DAInvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ListSelect(1, LST_DesignAlerts, True)
        CheckDesignAlertsOnTab()
    End Sub

    ''' <summary>
    ''' Opens the alert manager modally, then rebuilds the alert list and restores the current
    ''' junction's checks, since refilling the list discards them.
    ''' </summary>
    Private Sub BTN_DAManager_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim DAManagerForm As New DesignAlertMgr_Form
        Dim i As Integer
        Dim iFound As Integer
        DAManagerForm.HideObjectList = True
        DAManagerForm.ShowDialog(Me)
        DesignAlertMgr.FillDesignAlertCheckedList(LST_DesignAlerts, 23, True) '  hard coded component value
        '  need to refresh controls to display changes
        '  need to reselect selected alerts
        If (CurrentJctIndex > 0) Then
            ' Each of the junction's alerts, 1 to NumDesignAlerts, is found by item data; one no
            ' longer in the list (result below zero) is skipped.
            For i = 1 To JctObj(CurrentJctIndex).NumDesignAlerts
                iFound = Find_ListBox_ItemData_ListIndex(LST_DesignAlerts, JctObj(CurrentJctIndex)(i))
                If Not (iFound < 0) Then LST_DesignAlerts.SetItemChecked(iFound, True)
            Next
        End If
        CheckDesignAlertsOnTab()

        ' The dialog is disposed explicitly because ShowDialog leaves a modal form alive after it
        ' closes.
        DAManagerForm.Dispose()
    End Sub


    ''' <summary>
    ''' Reacts only to the option becoming checked; the open-percentage grid is recoloured and the
    ''' fill-from-table button is disabled for user-entered xT.
    ''' </summary>
    Private Sub OPT_XtSource_User_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        If Not (OPT_XtSource_User.Checked) Then Exit Sub
        For i As Integer = 1 To GRD_PctOpen.Cols - 1
            If i = 3 Then Continue For
            ColorPctOpenGrid()
        Next
        BTN_FillXtFromOpenPctTable.Enabled = False
    End Sub

    ''' <summary>
    ''' Mirror of the user handler: once open percentage is the xT source, the fill-from-table
    ''' button is enabled.
    ''' </summary>
    Private Sub OPT_XtSource_OpenPct_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_XtSource_OpenPct.CheckedChanged
        If Not (OPT_XtSource_OpenPct.Checked) Then Exit Sub
        For i As Integer = 1 To GRD_PctOpen.Cols - 1
            If i = 3 Then Continue For
            ColorPctOpenGrid()
        Next
        BTN_FillXtFromOpenPctTable.Enabled = True
    End Sub

    ''' <summary>
    ''' Fills column 3 (xT) of the visible transient grid by looking up each row's column-2 loss in
    ''' the open percentage table, interpolating where it is missing.
    ''' </summary>
    Private Sub BTN_FillXtFromOpenPctTable_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_FillXtFromOpenPctTable.Click

        Dim FirstXtResult As String = ""
        Dim LastXtResult As String = ""
        Dim FirstOpenPercentResult As String = ""
        Dim LastOpenPercentResult As String = ""
        Dim GridToFill As C1FlexGridClassic

        ' Tab 0 selects the first transient grid and tab 1 the second.
        Select Case TAB_TransientData.SelectedIndex
            Case 0
                GridToFill = GRD_TransientData_FirstTransient
            Case 1
                GridToFill = GRD_TransientData_SecondTransient
        End Select

        With GridToFill

            ' Both time (column 1) and Cv or Kv (column 2) must be present in row 1 before
            ' filling; the message names Cv or Kv to match the loss option.
            If (.TextMatrix(1, 1) = "" Or .TextMatrix(1, 2) = "") Then
                ShowMessage("Transient event data for time and " + If(OPT_Loss_CvConstant.Checked = True, "Cv", "Kv") + " must be entered to fill xT from open percentage table.", MessageBoxButtons.OK, MessageBoxIcon.Information, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                Exit Sub
            End If

        End With

        '  must find limits of original table to pass to interpolation subroutine
        '  that data will come in top, down...no need for sort - will be enforced in grid control
        With GRD_PctOpen
            ' Scans loss column 2 for the first two non-empty entries; the scan stops at the
            ' second, so only those two are checked for being numeric.
            For i As Integer = 1 To .Rows - 1
                '  we want value column for actual value
                Dim CellValue As String = .TextMatrix(i, 2)
                If CellValue = "" Then Continue For
                If Not IsNumeric(CellValue) Then
                    ShowMessage("Loss values in Open Percentage table must be numeric.", MessageBoxButtons.OK, MessageBoxIcon.Information, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                    Exit Sub
                ElseIf FirstOpenPercentResult = "" Then
                    FirstOpenPercentResult = CellValue
                Else
                    LastOpenPercentResult = CellValue
                    Exit For
                End If
            Next i

            '  means only one point in table
            If (FirstOpenPercentResult = "" Or LastOpenPercentResult = "") Then
                ShowMessage("At least two points must be entered in the Open Percentage table in order to interpolate values.", MessageBoxButtons.OK, MessageBoxIcon.Information, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                Exit Sub
            End If

            '  we want value column for actual xT
            For i As Integer = 1 To .Rows - 1
                Dim CellValue As String = .TextMatrix(i, 4)
                If CellValue = "" Then Continue For
                If Not IsNumeric(CellValue) Then
                    ShowMessage("xT values in Open Percentage table must be numeric.", MessageBoxButtons.OK, MessageBoxIcon.Information, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                    Exit Sub
                ElseIf FirstXtResult = "" Then
                    FirstXtResult = CellValue
                Else
                    LastXtResult = CellValue
                    Exit For
                End If
            Next

            '  means only one point in table
            If (FirstXtResult = "" Or LastXtResult = "") Then
                ShowMessage("At least two points must be entered in the Open Percentage table in order to interpolate values.", MessageBoxButtons.OK, MessageBoxIcon.Information, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                Exit Sub
            End If


            '  populate data
            '  keep key value column in grid
            '  this will be reinterpolated everytime we change, now we have a sorted list, makes cell edit easier
            Dim Loss_vs_Xt As New SortedList(Of Single, Single)
            ' Keys are losses from column 2 and values are xT from column 4, with -1 marking a
            ' loss that has no xT; for a repeated loss the first row's xT is kept.
            For i As Integer = 1 To .Rows - 1
                Dim CellLoss As String = .TextMatrix(i, 2)
                If CellLoss = "" Then Continue For

                Dim CellXt = .TextMatrix(i, 4)

                If (Not Loss_vs_Xt.ContainsKey(CSingle(CellLoss, False, False))) Then
                    Loss_vs_Xt.Add(CSingle(CellLoss, False, False), If(CellXt <> "", CSingle(CellXt, False, False), -1))
                End If
            Next
            '  enforce leftmost point with valid xT is 100% open and rightmost point is smallest valid % open
            '  based on pre-processing of values, I beleive this is all set.
            '  now call interpolation routine
            Dim InterpolationError As Boolean = False

            ' Every loss from the transient grid is added with -1 if absent, so the lookup always
            ' finds its key; these added keys stay in the list and count as gaps for later rows.
            For i As Integer = 1 To GridToFill.Rows - 1
                Dim CellLoss As String = GridToFill.TextMatrix(i, 2)
                If CellLoss = "" Then Continue For

                Dim LossValue As Single = CSingle(CellLoss, False, False)
                If Not Loss_vs_Xt.ContainsKey(LossValue) Then
                    Loss_vs_Xt.Add(LossValue, -1)
                End If
                'value should now be contained in table
                Dim CellXt As String = GetXtValueForTransientGrid(Loss_vs_Xt, LossValue).ToString
                ' The helper returns -1 when no xT can be found, which shows here as the string
                ' "-1"; that row's column 3 is left as it was.
                If (CellXt = "-1") Then
                    InterpolationError = True
                Else
                    GridToFill.TextMatrix(i, 3) = CellXt
                End If

            Next i

            '  display message if interpolation error occurred
            If (InterpolationError = True) Then ShowMessage("Warning: some xT values could not be interpolated from open percent values in table.", MessageBoxButtons.OK, MessageBoxIcon.Information, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
            '  displaying grid color with appropriate color is a problem to code into the transient data grid because it requires controling this
            '  when ever the table changes which is a frestrating partial table look up and display call, so for now, consider it done if the data is on the table
            '  it will color out invalid cells when you leave them.  If you fill from table you should get correct answers.  In this case the user has
            '  already entered informaiton so we cant erase it and automatically fill it in

        End With

    End Sub

    '		This function takes x value and list as SortedList(of Single, Single)
    '	LossValue may not exist in table.  If not we must find the endpoints which should be Y values between the 2 adjacent.
    Private Function GetXtValueForTransientGrid(ByVal Loss_vs_Xt As SortedList(Of Single, Single), ByVal LossValue As Single) As Single
        ' A loss already stored with a real xT returns it directly; a -1 entry is resolved from
        ' the nearest stored points with real xT, picked by where the loss sits in the sorted
        ' keys.
        Dim Xt As Single
        Try
            ' Indexing a missing key would throw, which the Catch turns into -1.
            If Loss_vs_Xt(LossValue) = -1 Then
                Dim LossTableIndex As Integer
                LossTableIndex = Loss_vs_Xt.IndexOfKey(LossValue)

                ' Smallest key: the two nearest real points above it are found and the line
                ' through them is extended downward, Y3 + (Y2 - Y3)(x - X1)/(X2 - X1). Example:
                ' (2, 0.8) and (4, 0.6) at loss 1 give 0.8 + (-0.2)(-1)/2 = 0.9.
                If LossTableIndex = 0 Then
                    '  loss is exact as top
                    Dim LowIndexRow As Integer = -1
                    Dim HighIndexRow As Integer = -1

                    ' The scan starts at index 1, skipping the entry being resolved, and keeps the
                    ' first two entries whose xT is not -1.
                    For i As Integer = 1 To Loss_vs_Xt.Count - 1
                        If Loss_vs_Xt.Values(i) <> -1 Then
                            If LowIndexRow = -1 Then
                                LowIndexRow = i
                            Else
                                HighIndexRow = i
                                Exit For
                            End If
                        End If
                    Next
                    If LowIndexRow <> -1 And HighIndexRow <> -1 Then
                        '  found valid interpolation values
                        Dim MyX_Value As Single = LossValue
                        Dim MyX1 As Single = Loss_vs_Xt.Keys(LowIndexRow)
                        Dim MyX2 As Single = Loss_vs_Xt.Keys(HighIndexRow)
                        Dim MyY1 As Single = -1
                        Dim MyY2 As Single = Loss_vs_Xt.Values(HighIndexRow)
                        Dim MyY3 As Single = Loss_vs_Xt.Values(LowIndexRow)
                        MyY1 = MyY3 - ((MyY3 * MyX_Value + MyY2 * MyX1 - MyY3 * MyX1 - MyY2 * MyX_Value) / (MyX2 - MyX1))
                        Return MyY1
                    Else
                        '	DEFAULT RETURN
                        Return -1
                    End If

                ElseIf LossTableIndex = Loss_vs_Xt.Count - 1 Then
                    '  loss is exact as bottom
                    Dim LowIndexRow As Integer = -1
                    Dim HighIndexRow As Integer = -1

                    ' Largest key: scans downward from the next-to-last entry; the nearest real
                    ' point is Low and the one after it is High, and the line through them is
                    ' extended upward.
                    For i As Integer = Loss_vs_Xt.Count - 2 To 0 Step -1
                        If Loss_vs_Xt.Values(i) <> -1 Then
                            If LowIndexRow = -1 Then
                                LowIndexRow = i
                            Else
                                HighIndexRow = i
                                Exit For
                            End If

                        End If
                    Next
                    If LowIndexRow <> -1 And HighIndexRow <> -1 Then
                        '  found valid interpolation values
                        Dim MyX_Value As Single = LossValue
                        Dim MyX1 As Single = Loss_vs_Xt.Keys(LowIndexRow)
                        Dim MyX2 As Single = Loss_vs_Xt.Keys(HighIndexRow)
                        Dim MyY1 As Single = -1
                        Dim MyY2 As Single = Loss_vs_Xt.Values(HighIndexRow)
                        Dim MyY3 As Single = Loss_vs_Xt.Values(LowIndexRow)
                        ' Simplifies to Y3 + (Y2 - Y3)(x - X1)/(X2 - X1). Example: Low (6, 0.3),
                        ' High (4, 0.5), loss 8 gives 0.3 + 0.2 × 2 / (-2) = 0.1.
                        MyY1 = MyY3 - ((MyY2 * MyX_Value + MyY3 * MyX1 - MyY3 * MyX_Value - MyY2 * MyX1) / (MyX1 - MyX2))
                        Return MyY1
                    Else
                        '	DEFAULT RETURN
                        Return -1
                    End If

                Else
                    '  loss is not exact
                    '  find ends of range
                    Dim LowIndexRow As Single = -1
                    Dim HighIndexRow As Single = -1
                    Dim LowIndexValue As Single = -1
                    Dim HighIndexValue As Single = -1


                    ' Interior key: the nearest real xT below and the nearest above are found; if
                    ' either side has none, -1 is returned and nothing is extrapolated.
                    For i As Integer = LossTableIndex - 1 To 0 Step -1
                        If Loss_vs_Xt.Values(i) <> -1 Then
                            LowIndexRow = Loss_vs_Xt.Keys(i)
                            LowIndexValue = Loss_vs_Xt.Values(i)
                            Exit For
                        End If
                    Next
                    If LowIndexValue = -1 Then Return (-1)

                    For i As Integer = LossTableIndex + 1 To Loss_vs_Xt.Count - 1
                        If Loss_vs_Xt.Values(i) <> -1 Then
                            HighIndexRow = Loss_vs_Xt.Keys(i)
                            HighIndexValue = Loss_vs_Xt.Values(i)
                            Exit For
                        End If
                    Next
                    If HighIndexValue = -1 Then Return (-1)

                    ' For example, with 2 → 0.8, 5 → -1 and 10 → 0.4, loss 5 passes 2 and 10 as
                    ' the bounding keys and 0.8 and 0.4 as their xT to Interpolate_Y.
                    Xt = Interpolate_Y(LossValue, LowIndexRow, HighIndexRow, LowIndexValue, HighIndexValue)
                    Return Xt
                End If

            End If

            ' Reached only when the stored xT is not -1, so an exact match with real data is
            ' returned unchanged.
            Return Loss_vs_Xt(LossValue)


        Catch ex As Exception
            ' Any exception during lookup or arithmetic comes back as the same -1 used for "not
            ' found".
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Runs on the same button click as ShowContextMenu, which first sets the menu items'
    ''' visibility; the menu then drops down from the button's lower-left corner.
    ''' </summary>
    Private Sub ShowContextMenuOnButton(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_EditPctOpenGrid.Click

        ShowContextMenu(sender, e)
        mEditGrid.Show(CType(sender, Control), 0, CType(sender, Button).Height)

    End Sub

    ''' <summary>
    ''' Sets which grid the menu acts on, then sets which menu items are shown for each edit button
    ''' or grid; for buttons it only prepares the menu, and for grids it also opens it on a
    ''' right-click.
    ''' </summary>
    Private Sub ShowContextMenu(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_EditPctOpenGrid.Click, BTN_EditPctOpenGrid.DropdownRectangleClicked

        SetEditGridButton(sender.name)

        ' A sender that is the menu itself gets no visibility changes.
        If Not (TypeOf (sender) Is ContextMenuStrip) Then
            Dim ShowMenu As Boolean = False
            Select Case sender.Name
                Case "BTN_EditLossGrid"
                    '  standard grid edit menu  
                    '  but we are not showing the insert and delete actions in the context menu
                    ToolStripSeparator1.Visible = False
                    mAddTime.Visible = False
                Case "BTN_EditPctOpenGrid"
                    '  standard grid edit menu  
                    '  but we are not showing the insert and delete actions in the context menu
                    ToolStripSeparator1.Visible = True
                    mAddTime.Visible = False
                Case "BTN_EditTransGrid_FirstTransient", "BTN_EditTransGrid_SecondTransient"
                    '  standard grid edit menu  
                    '  but we are not showing the insert and delete actions in the context menu
                    ToolStripSeparator1.Visible = True
                    mAddTime.Visible = True
                Case "GRD_TransientData_FirstTransient", "GRD_TransientData_SecondTransient"
                    ShowMenu = True
                    ToolStripSeparator1.Visible = True
                    mAddTime.Visible = True
                Case "GRD_PctOpen"
                    ShowMenu = True
                    ToolStripSeparator1.Visible = True
                    mAddTime.Visible = False
                Case "GRD_LossMultiplier"
                    ShowMenu = True
                    ToolStripSeparator1.Visible = False
                    mAddTime.Visible = False
            End Select
            If ShowMenu Then
                ' Grid senders must bring a BeforeMouseDownEventArgs; cancelling it after showing
                ' the menu keeps the grid from also handling the right-click.
                Dim p As BeforeMouseDownEventArgs = CType(e, BeforeMouseDownEventArgs)
                If p.Button = System.Windows.Forms.MouseButtons.Right Then
                    mEditGrid.Show(CType(sender, Control), p.X, p.Y)
                    p.Cancel = True
                End If
            End If
        End If

    End Sub

    Private Sub GRD_LossMultiplier_KeyDownEdit(ByVal sender As Object, ByVal e As KeyEditEventArgs) Handles GRD_LossMultiplier.KeyDownEdit
        '  excel paste function
        If e.Modifiers = Keys.Control And e.KeyCode = Keys.V Then
            ' Focus moves to the grid's edit button first, taking it out of the cell editor before
            ' the clipboard contents are pasted into the grid.
            BTN_EditLossGrid.Focus()
            SpecWindowPasteMultipliers(GRD_LossMultiplier, False)
        End If
    End Sub

    ''' <summary>
    ''' Ctrl+V pastes into the grid, and the arrow and Enter keys move the edit to the neighbouring
    ''' cell; at the grid's edge the cell stays selected and the edit is committed.
    ''' </summary>
    Private Sub GRD_TransientData_FirstTransient_KeyDownEdit(ByVal sender As Object, ByVal e As KeyEditEventArgs) Handles GRD_TransientData_FirstTransient.KeyDownEdit

        '  excel paste function
        If e.Modifiers = Keys.Control And e.KeyCode = Keys.V Then
            BTN_EditTransGrid_FirstTransient.Focus()
            SpecWindowPasteMultipliers(GRD_TransientData_FirstTransient, False)
        End If


        With GRD_TransientData_FirstTransient
            ' Right stops at the last column, Left stops at column 1, and Enter moves down until
            ' the last row.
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
    ''' Same paste and navigation rules as the first transient grid, applied to the second.
    ''' </summary>
    Private Sub GRD_TransientData_SecondTransient_KeyDownEdit(ByVal sender As Object, ByVal e As KeyEditEventArgs) Handles GRD_TransientData_SecondTransient.KeyDownEdit

        '  excel paste function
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
    ''' Each wheel event scrolls five rows: up while TopRow is at least 1, down while the last
    ''' visible row is short of the row count.
    ''' </summary>
    Private Sub GRD_TransientData_FirstTransient_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_TransientData_FirstTransient.MouseWheel
        With GRD_TransientData_FirstTransient
            If e.Delta > 0 And (.TopRow >= 1) Then
                .TopRow -= 5
            ElseIf e.Delta < 0 And (.BottomRow < .Rows) Then
                .TopRow += 5
            End If
        End With
    End Sub

    ''' <summary>
    ''' Same five-row wheel scrolling as the first transient grid.
    ''' </summary>
    Private Sub GRD_TransientData_SecondTransient_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_TransientData_SecondTransient.MouseWheel
        With GRD_TransientData_SecondTransient
            If e.Delta > 0 And (.TopRow >= 1) Then
                .TopRow -= 5
            ElseIf e.Delta < 0 And (.BottomRow < .Rows) Then
                .TopRow += 5
            End If
        End With
    End Sub

End Class
