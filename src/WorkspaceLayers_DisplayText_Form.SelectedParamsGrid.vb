' Manages the grid of selected display-text parameters: adding them from the available-parameters
' tree, reordering, deleting, filtering, unit editing, tooltips and highlighting. Each selected
' row keeps "group|param" in RowData and the unit family number in the data of column 2 (-1 for
' parameters without units). Any change to the grid goes through SelectedParametersChanged, which
' rebuilds the pipe or junction parameter list in grid order and pushes it to the layer. Option
' Compare Text makes the "=" string tests here, such as the filter placeholder check, ignore case.
Option Compare Text

Imports DevExpress.Utils
Imports C1.Win.C1FlexGrid.Classic
Imports C1.Win.C1FlexGrid

Partial Friend Class WorkspaceLayers_DisplayText_Form
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Allows editing only the Display Units column of data rows, or column 0. Before the edit it
    ''' builds the combo list from the row's unit family. Unit system 1 hides family units of system
    ''' 2, and system 2 hides units of system 1. When the filter is Common and no industries are
    ''' chosen, non-common units are also hidden. A row whose family number is -1 has no units and
    ''' cannot be edited.
    ''' </summary>
    Private Sub GRD_SelectedParameters_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_SelectedParameters.BeforeEdit
        'Only allow edits on the Display Units column (2)

        Dim GridObject As C1FlexGrid = sender
        Dim bAFTSIPSUnitsSet As Boolean = ComponentData.ParameterData.UnitSystem = 1
        Dim bMetricUnitsSet As Boolean = ComponentData.ParameterData.UnitSystem = 2
        Dim bCommonOnly As Boolean = ComponentData.ParameterData.UnitFilter = Units_Mod.unitcommonlevelEnum.unitcommonlevelCommon And ComponentData.ParameterData.UnitIndustries.Count <= 0

        If e.Col = 2 And e.Row > 0 Then
            Dim UnitFamilyNum As Integer = GRD_SelectedParameters.Cell(CellPropertySettings.flexcpData, e.Row, 2)
            If UnitFamilyNum > -1 Then
                Dim ComboString As String = ""
                For nCount As Integer = 1 To UnitFamily(UnitFamilyNum).NumUnits
                    ' Each unit is tested against the three skip rules in order, and only units
                    ' that pass reach the combo string.
                    If UnitFamily(UnitFamilyNum).UnitType(nCount).UnitSystem = 2 And bAFTSIPSUnitsSet Then
                        'skip the Custom SI units
                    ElseIf UnitFamily(UnitFamilyNum).UnitType(nCount).UnitSystem = 1 And bMetricUnitsSet Then
                        'skip the Custom Metric units
                    ElseIf UnitFamily(UnitFamilyNum).UnitType(nCount).CommonLevel <> Units_Mod.unitcommonlevelEnum.unitcommonlevelCommon And bCommonOnly Then
                        'skip the Advance units
                    Else
                        ComboString = ComboString & UnitFamily(UnitFamilyNum).UnitType(nCount).AlternateUnit
                        ' The separator is placed only when this is not the family's last unit, so
                        ' a skipped last unit leaves a trailing "|". For example, with 4 units
                        ' where unit 4 is skipped, the string ends "u1|u2|u3|", which the TrimEnd
                        ' below removes.
                        If nCount <> UnitFamily(UnitFamilyNum).NumUnits Then ComboString = ComboString & "|"
                    End If
                Next

                GridObject.ComboList = ComboString.TrimEnd("|"c)
            Else
                e.Cancel = True
            End If
        Else
            ' Column 0 is left editable and every other column is cancelled, including column 2 of
            ' the header row.
            If Not e.Col = 0 Then e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Handles both a double click on the available tree and the Add button. A group row is
    ''' recognised by RowData with no "|". Choosing it adds every visible child up to the next group
    ''' row or the end of the grid; children hidden by the filter are skipped. In EXE_Mode a group
    ''' row adds nothing.
    ''' </summary>
    Private Sub GRD_PipeResults_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GRD_AvailableParameters.DoubleClick, BTN_AddParam.Click

        'Add this parameter to the list of selected parameters
        If GRD_AvailableParameters.RowData(GRD_AvailableParameters.Row).ToString.Split("|").Length = 1 Then
            'Add parameter group node.  Add all this parameter's children
            If Not EXE_Mode Then
                Dim Index As Integer = GRD_AvailableParameters.Row + 1
                ' The loop starts on the row after the group and stops at the grid end before
                ' RowData is read, so the last group does not index past the rows.
                Do Until Index = GRD_AvailableParameters.Rows OrElse GRD_AvailableParameters.RowData(Index).ToString.Split("|").Length = 1
                    'Skip hidden rows
                    If GRD_AvailableParameters.RowHidden(Index) Then
                        Index = Index + 1
                        Continue Do
                    End If
                    AddParameterToGrid(GRD_AvailableParameters, GRD_SelectedParameters, Index)
                    Index = Index + 1
                Loop
            End If
        Else
            'Add this parameter node
            AddParameterToGrid(GRD_AvailableParameters, GRD_SelectedParameters, GRD_AvailableParameters.Row)
        End If

        ' The highlight step comes last because it reads the RowData of every selected row,
        ' including the ones just added.
        ResizeGrids()
        BuildSelectedParametersList()
        SelectedParametersChanged()
        SetSelectedRowsHighlight()

    End Sub

    ''' <summary>
    ''' Appends one row to the selections grid from the given row of the parameters grid. The new
    ''' row gets the tab-separated cells (empty icon cell, name, preferred display unit), the unit
    ''' family number in the data of column 2, the group icon if one is loaded, and the source
    ''' RowData. Rows - 1 always addresses the row AddItem just appended.
    ''' </summary>
    Private Sub AddParameterToGrid(ByVal GRD_Params As C1FlexGridClassic, ByVal GRD_Selections As C1FlexGridClassic, ByVal ParamRow As Integer)
        Dim AvailUnitFamNum As Integer = GRD_Params.Cell(CellPropertySettings.flexcpData, ParamRow, 2)
        Dim DisplayString As String
        'Get Display Unit to set in GRD_PipeSelections
        If AvailUnitFamNum > -1 Then
            ' The preferred unit for the family is converted to its custom display form, so a new
            ' row starts in the user's preferred unit.
            DisplayString = GetCustomDisplayUnit(AvailUnitFamNum, ComponentData.ParameterData.PreferredUnits(AvailUnitFamNum))
        Else
            DisplayString = "" 'Non-Unit parameters
        End If

        GRD_Selections.AddItem(vbTab & GRD_Params.TextMatrix(ParamRow, 1) & vbTab & DisplayString)
        'Save the Availbale Unit Family Number in the Display Units column (2)
        GRD_Selections.Cell(CellPropertySettings.flexcpData, GRD_Selections.Rows - 1, 2) = AvailUnitFamNum

        ' The group number is the part of RowData before the "|" and is also the key into Icons.
        Dim GroupNumber As Integer = GRD_Params.RowData(ParamRow).ToString.Split("|")(0)
        If Icons.ContainsKey(GroupNumber) Then
            GRD_Selections.Cell(CellPropertySettings.flexcpPicture, GRD_Selections.Rows - 1, 0) = Icons.Item(GroupNumber)
            GRD_Selections.Cell(CellPropertySettings.flexcpPictureAlignment, GRD_Selections.Rows - 1, 0) = PictureAlignmentSettings.flexPicAlignCenterCenter
        End If
        GRD_Selections.RowData(GRD_Selections.Rows - 1) = GRD_Params.RowData(ParamRow)

    End Sub

    ''' <summary>
    ''' Sizes the selected grid through the shared helper; this runs after rows are added.
    ''' </summary>
    Friend Sub ResizeGrids()
        CommonControls.SizeGridGeneric(GRD_SelectedParameters, 10, 0, False, False)
    End Sub

    ''' <summary>
    ''' Repaints every data row. Rows listed in SelectedRows are drawn in SelectedColor with white
    ''' text. Any other row is drawn red and italic when its parameter cannot be shown: its group is
    ''' not in ParamGroupAvailable, or it is an output parameter with no output, or it is a
    ''' transient group's output parameter during a steady analysis. The rest are drawn black on
    ''' white.
    ''' </summary>
    Friend Sub SetSelectedRowsHighlight()
        With GRD_SelectedParameters
            For nRow As Integer = 1 To .Rows - 1
                If SelectedRows.Contains(nRow) Then
                    'Selected Rows Highlight gray
                    .Cell(CellPropertySettings.flexcpBackColor, nRow, 0, nRow, .Cols - 1) = SelectedColor
                    .Cell(CellPropertySettings.flexcpForeColor, nRow, 0, nRow, .Cols - 1) = Color.White
                Else
                    'If no longer available (no output or Transient results, highlight red
                    Dim CellBackColor As Color
                    Dim CellTextColor As Color
                    Dim GroupEnum As Integer = GRD_SelectedParameters.RowData(nRow).ToString.Split("|")(0)
                    ' The parameter ID can be negative. Only its absolute value indexes the
                    ' group's parameter array; the sign is used by the tooltip to tell max from
                    ' min.
                    Dim ParamEnum As Integer = GRD_SelectedParameters.RowData(nRow).ToString.Split("|")(1)
                    Dim Params() As OutputParameter = GetOutputParamGroupFromGroupNumber(GroupEnum)
                    ' VB's And binds tighter than OrElse, so the transient test joins the
                    ' InputType test before the OrElse. The Boolean compared with 0 is True only
                    ' when the output-without-output case does not hold.
                    If Not (ParamGroupAvailable.Contains(GroupEnum) AndAlso (Not Params(Math.Abs(ParamEnum)).InputType And Not OutputData.IsThereOutput) = 0) _
                    OrElse (IsParamGroupTransient(GroupEnum) AndAlso FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady) And Not Params(Math.Abs(ParamEnum)).InputType Then
                        CellBackColor = NoLongerAvailableBackColor
                        CellTextColor = NoLongerAvailableTextColor
                        .Cell(CellPropertySettings.flexcpFontItalic, nRow, 0, nRow, .Cols - 1) = True
                    Else
                        CellBackColor = Color.White
                        CellTextColor = Color.Black
                        .Cell(CellPropertySettings.flexcpFontItalic, nRow, 0, nRow, .Cols - 1) = False
                    End If
                    .Cell(CellPropertySettings.flexcpBackColor, nRow, 0, nRow, .Cols - 1) = CellBackColor
                    .Cell(CellPropertySettings.flexcpForeColor, nRow, 0, nRow, .Cols - 1) = CellTextColor
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Moves each selected row one place up or down. Row 0 stays fixed as the header, and a row
    ''' already at the top or bottom stays where it is. The list is rebuilt afterwards, so the new
    ''' grid order becomes the order of the parameter list.
    ''' </summary>
    Private Sub ReorderParams(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_MoveParameter_Up.Click, BTN_MoveParameter_Down.Click
        If GRD_SelectedParameters.SelectedRows = 0 Then Exit Sub
        If sender Is BTN_MoveParameter_Up Then
            ' Going down the grid while moving rows up keeps a selected block together. With rows
            ' 2 and 3 selected, row 2 moves to 1 and row 3 is then still at index 3, so it moves
            ' to 2.
            For nRow As Integer = 1 To GRD_SelectedParameters.Rows - 1
                If GRD_SelectedParameters.IsSelected(nRow) Then
                    If nRow - 1 > 0 Then GRD_SelectedParameters.RowPosition(nRow) = nRow - 1
                End If
            Next
        Else
            ' Going the other way for Down works the same way: the lowest selected row moves first
            ' and clears space for those above it.
            For nRow As Integer = GRD_SelectedParameters.Rows - 1 To 0 Step -1
                If GRD_SelectedParameters.IsSelected(nRow) Then
                    If nRow + 1 < GRD_SelectedParameters.Rows Then GRD_SelectedParameters.RowPosition(nRow) = nRow + 1
                End If
            Next
        End If
        BuildSelectedParametersList()
        SelectedParametersChanged()
    End Sub

    Private Sub GRD_SelectedParameters_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GRD_SelectedParameters.MouseEnter
    End Sub

    Private Sub GRD_SelectedParameters_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GRD_SelectedParameters.Click

        ' RightClick was set by the MouseDown handler, so a right button click opens the context
        ' menu at the cursor position in grid coordinates.
        If RightClick Then
            mSelectedParams.Show(CType(sender, Control), GRD_SelectedParameters.PointToClient(Cursor.Position))
        End If
    End Sub

    ''' <summary>
    ''' Records Ctrl and Shift as held while a key is down.
    ''' </summary>
    Private Sub GRD_SelectedParameters_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GRD_SelectedParameters.KeyDown
        If e.Control Then
            CtrlPressed = True
        ElseIf e.KeyCode = Keys.ShiftKey Then
            ShiftPressed = True
        End If
    End Sub

    Private Sub GRD_SelectedParameters_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GRD_SelectedParameters.KeyUp
        ' Any key release clears both flags, whichever key was released.
        CtrlPressed = False
        ShiftPressed = False
    End Sub

    Private Sub WorkspaceLayers_DisplayText_Form_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        CtrlPressed = False
        ShiftPressed = False
    End Sub

    ''' <summary>
    ''' Restarts the tooltip timer only when the mouse enters a new row or comes from the other
    ''' grid. Moving across the columns of one row keeps the running timer. Column 0 stops the
    ''' timer, so the icon cell shows no tooltip.
    ''' </summary>
    Private Sub GRD_SelectedParameters_MouseEnterCell(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_SelectedParameters.MouseEnterCell

        If Not (e.Row = MouseRow_Selections AndAlso TTGrid Is GRD_SelectedParameters) Then
            'stop timer when mouse enters a different cell
            TIM_Tooltip.Stop()
            TTController.HideHint()
            'start a timer if mouse remains over cell for more than defined time, show tooltip  (tim_Tooltip_Tick event)
            TIM_Tooltip.Start()
            TTGrid = GRD_SelectedParameters
            TTMouseRow = e.Row
        End If
        If e.Col < 1 Then TIM_Tooltip.Stop()

        ' The last row is stored after the test, so the next cell entered is compared with this
        ' one.
        MouseRow_Selections = e.Row

    End Sub

    Private Sub WorkspaceLayers_DisplayText_Form_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Centres the Add button vertically against the selected grid's height.
        BTN_AddParam.Top = Int(GRD_SelectedParameters.Height / 2 - BTN_AddParam.Height / 2)
        PNL_SelectedParamButtoms.Left = GRD_SelectedParameters.Left - 2
    End Sub

    Private Sub txtFilter_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtFilter.TextChanged
        FilterParams()
    End Sub
    Private Sub txtFilter_Enter(sender As System.Object, e As System.EventArgs) Handles txtFilter.Enter
        ' Clears the localised "<Filter>" placeholder when the box gets focus, so typing starts on
        ' empty text in black.
        If txtFilter.Text = "<" & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Filter", "", "", "", "", "", "") & ">" Then
            txtFilter.Text = ""
            txtFilter.ForeColor = Color.Black
        End If
    End Sub
    Private Sub txtFilter_Leave(sender As System.Object, e As System.EventArgs) Handles txtFilter.Leave
        ' Restores the grey placeholder when the box is left empty; the text change also re-runs
        ' the filter, which then shows every row.
        If txtFilter.Text = "" Then
            txtFilter.ForeColor = Color.Gray
            txtFilter.Text = "<" & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Filter", "", "", "", "", "", "") & ">"
        End If
    End Sub

    ''' <summary>
    ''' Hides available child rows whose name does not contain the filter text. The text is
    ''' upper-cased on both sides because String.Contains is case-sensitive whatever Option Compare
    ''' says. The placeholder text shows every child. An empty filter also shows all, since every
    ''' string contains "". Group rows are never hidden; they are only expanded so that matches are
    ''' visible.
    ''' </summary>
    Private Sub FilterParams()
        Dim Filter As String = txtFilter.Text
        Dim ShowAllParamsAlways As Boolean = txtFilter.Text = "<" & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Filter", "", "", "", "", "", "") & ">"

        For nRow As Integer = 0 To GRD_AvailableParameters.Rows - 1
            ' Rows without RowData are skipped before the Split, which would fail on Nothing.
            If GRD_AvailableParameters.RowData(nRow) Is Nothing Then Continue For 'this is a treelist header line
            Dim bParent As Boolean = GRD_AvailableParameters.RowData(nRow).ToString.Split("|").Length = 1
            If Not bParent Then
                If ShowAllParamsAlways Then
                    GRD_AvailableParameters.RowHidden(nRow) = False
                Else
                    Dim sParam As String = GRD_AvailableParameters.TextMatrix(nRow, 1).ToUpper
                    If sParam.Contains(Filter.ToUpper) Then
                        GRD_AvailableParameters.RowHidden(nRow) = False
                    Else
                        GRD_AvailableParameters.RowHidden(nRow) = True
                    End If
                End If
            Else
                If Not ShowAllParamsAlways AndAlso Not String.IsNullOrEmpty(Filter) Then
                    GRD_AvailableParameters.IsCollapsed(nRow) = False
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' The single path for pushing changes: rebuild the list from the grid, then update the layer's
    ''' text for the currently applied objects.
    ''' </summary>
    Private Sub SelectedParametersChanged()
        BuildSelectedParametersList()
        LayerUpdateSelectedTextParameters(LayerDisplayTextSyncType.CurrentAppliedObjects, -999, False, False)
    End Sub

    ''' <summary>
    ''' Clears the pipe list when Usage is 0 and the junction list otherwise, then rebuilds it from
    ''' the grid in row order. Each entry holds the group, the signed parameter ID, and the
    ''' displayed unit of column 2 converted to the internal unit through the row's stored family
    ''' number.
    ''' </summary>
    Private Sub BuildSelectedParametersList()
        Dim ParamCombo As List(Of ParameterCombination) = If(Usage = 0, CurrentPipeSelectedParameters, CurrentJctSelectedParameters)
        ParamCombo.Clear()
        For nRow As Integer = 1 To GRD_SelectedParameters.Rows - 1
            Dim RowData As String = CStr(GRD_SelectedParameters.RowData(nRow))
            If RowData Is Nothing Then Continue For 'this is a treelist header line
            Dim GroupEnum As OutputParamGroupEnum = CInt(RowData.Split("|")(0))
            Dim ParamEnum As Integer = RowData.Split("|")(1)
            Dim sSelectedUnit As String = GRD_SelectedParameters.TextMatrix(nRow, 2)
            Dim AvailUnitFamNum As Integer = GRD_SelectedParameters.Cell(CellPropertySettings.flexcpData, nRow, 2)
            Dim sInternalUnit As String = GetRENVEVIAInternalUnit(AvailUnitFamNum, sSelectedUnit)
            ParamCombo.Add(New ParameterCombination(GroupEnum, ParamEnum, sInternalUnit))
        Next
    End Sub

    Private Sub BTN_RemoveOutputParam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_RemoveOutputParam.Click, mRemove.Click
        DeleteSelection()
    End Sub

    ''' <summary>
    ''' Rows are collected from the bottom up, so removing a higher index never shifts a lower index
    ''' still waiting in the list.
    ''' </summary>
    Private Sub DeleteSelection()
        'Deletes all the selected items from the List
        Dim RowList As New List(Of Integer)
        For nRow As Integer = GRD_SelectedParameters.Rows - 1 To 0 Step -1
            If GRD_SelectedParameters.IsSelected(nRow) Then
                RowList.Add(nRow)
            End If
        Next
        For Each nRow As Integer In RowList
            GRD_SelectedParameters.RemoveItem(nRow)
        Next
        SelectedParametersChanged()
    End Sub

    Private Sub BTN_ClearAllOutputParams_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_ClearAllOutputParams.Click, mClearAll.Click
        DeleteAll()
    End Sub

    ''' <summary>
    ''' Removes rows until only the header row is left. The list is rebuilt and pushed even when the
    ''' user answers No.
    ''' </summary>
    Private Sub DeleteAll()
        'Delete all items from the List
        Dim ans As MsgBoxResult

        ans = MsgBox("Delete all selected parameters from the list?", MsgBoxStyle.YesNo)
        If ans = MsgBoxResult.Yes Then
            Do Until GRD_SelectedParameters.Rows = 1
                GRD_SelectedParameters.RemoveItem()
            Loop
        End If
        SelectedParametersChanged()
    End Sub

    Private Sub BTN_MakeSameUnits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_MakeSameUnits.Click, mSameUnits.Click
        SameUnits()
    End Sub

    ''' <summary>
    ''' Works on one row only: if several rows are selected, only the first selected row stays
    ''' selected. Every row that shares that row's unit family number then gets its displayed unit.
    ''' A row without units (family -1) returns without asking.
    ''' </summary>
    Private Sub SameUnits()
        Dim AvailUnitFamNum As Integer
        Dim ans As MsgBoxResult
        Dim strSelectedUnit As String
        Dim InternalUnit As String

        If GRD_SelectedParameters.SelectedRows = 0 Then
            MsgBox("Select a row to change units.", MsgBoxStyle.Information)
            Exit Sub
        ElseIf GRD_SelectedParameters.SelectedRows > 1 Then
            'in case more than one row highlighted and popup detected
            'select just the first row on the list that was highlighted
            Dim SelectedRow As Integer = GRD_SelectedParameters.SelectedRow(0)
            'remove all highlighted rows
            For nRow As Integer = 1 To GRD_SelectedParameters.Rows - 1
                GRD_SelectedParameters.IsSelected(nRow) = False
            Next
            GRD_SelectedParameters.IsSelected(SelectedRow) = True
        End If

        'Get Parameter ID number from First Highlighted row
        Dim SelectedRow1 As Integer = GRD_SelectedParameters.SelectedRow(0)
        strSelectedUnit = GRD_SelectedParameters.TextMatrix(SelectedRow1, 2)
        AvailUnitFamNum = GRD_SelectedParameters.Cell(CellPropertySettings.flexcpData, SelectedRow1, 2)
        InternalUnit = GetRENVEVIAInternalUnit(AvailUnitFamNum, strSelectedUnit)
        If AvailUnitFamNum < 0 Then
            Exit Sub
        End If

        'Show Warning to make all same parameters the same unit
        ans = MsgBox("Change ALL parameters that use " & GetUnitFamilyName(AvailUnitFamNum) & " to be '" & strSelectedUnit & "'?", MsgBoxStyle.YesNo)
        If ans = MsgBoxResult.Yes Then
            For nRow As Integer = 1 To GRD_SelectedParameters.Rows - 1
                ' The match is on the family number stored in column 2, not on the unit text, so
                ' rows of the same family in any unit are changed.
                If AvailUnitFamNum = GRD_SelectedParameters.Cell(CellPropertySettings.flexcpData, nRow, 2) Then
                    GRD_SelectedParameters.TextMatrix(nRow, 2) = strSelectedUnit
                End If
            Next
            SelectedParametersChanged()
        End If

    End Sub

    Private Sub BTN_UsePreferred_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_UsePreferred.Click, mPreferredUnits.Click
        PreferredUnits()
    End Sub

    ''' <summary>
    ''' Shows the apply-units dialog. For each checked unit family, every selected row of that
    ''' family is set to the family's preferred display unit. The Using block disposes the form on
    ''' the cancel exit as well, and the list is pushed only when the dialog was not cancelled.
    ''' </summary>
    Private Sub PreferredUnits()
        Using Form As New ApplyUnits_Form

        Form.LoadPreferredUnits()
        Form.ShowDialog()
        If FormWasCancelled(Form) Then Exit Sub

        'Change all highlighted results to be preferred display units
        With Form.LST_Units
            For Each index As Integer In .CheckedIndices
                Dim item As AFTListItem = DirectCast(.Items(index), AFTListItem)
                ' The list item's Value holds the unit family number, which matches the number
                ' stored in column 2 of the grid.
                Dim FamilyNumber As Integer = item.Value
                Dim sUnit As String = GetCustomDisplayUnit(FamilyNumber, ComponentData.ParameterData.PreferredUnits(FamilyNumber))

                'Search entire list
                For nRowSel As Integer = 1 To GRD_SelectedParameters.Rows - 1
                    If GRD_SelectedParameters.Cell(CellPropertySettings.flexcpData, nRowSel, 2) = FamilyNumber Then
                        GRD_SelectedParameters.TextMatrix(nRowSel, 2) = sUnit
                    End If
                Next
            Next
        End With
        End Using

        SelectedParametersChanged()
    End Sub

    Private Sub GRD_SelectedParameters_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_SelectedParameters.MouseDown
        ' Stores which button started the click, because the Click handler gets no button
        ' information.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            RightClick = True
        Else
            RightClick = False
        End If
    End Sub

    ''' <summary>
    ''' Runs after the mouse has stayed on a row. It builds and shows the tooltip for TTGrid at
    ''' TTMouseRow, 10 pixels right of and 30 pixels above the cursor. A row without RowData shows
    ''' nothing. A group row gets a hint with no parameter details. Design requirement groups return
    ''' before ShowHint, so they never get a hint.
    ''' </summary>
    Private Sub TIM_Tooltip_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TIM_Tooltip.Tick
        If TTGrid Is Nothing Then Exit Sub
        If TTGrid.RowData(TTMouseRow) Is Nothing Then Exit Sub
        Dim P As Point = Cursor.Position
        P.X += 10
        P.Y -= 30
        Dim HintArgs As New ToolTipControllerShowEventArgs()
        If TTGrid.RowData(TTMouseRow).ToString.Split("|").Length = 1 Then
            'Group row, no parameter details
        Else
            Dim GroupEnum As OutputParamGroupEnum = GetParamGroupEnumFromRowData(TTGrid, TTMouseRow)
            Dim ParamEnum As Integer = GetParamIDFromRowData(TTGrid, TTMouseRow)
            Dim ID As Integer = Math.Abs(ParamEnum)
            Dim AllParams() As OutputParameter = GetOutputParamGroupFromGroupNumber(GroupEnum)
            If GroupEnum = OutputParamGroupEnum.paramGroupJctDR Or GroupEnum = OutputParamGroupEnum.paramGroupPipeDR Or GroupEnum = OutputParamGroupEnum.paramGroupPmpDR Or GroupEnum = OutputParamGroupEnum.paramGroupVlvDR Then Exit Sub
            If Icons.ContainsKey(GroupEnum) Then HintArgs.ImageOptions.Image = Icons(GroupEnum)
            HintArgs.AllowHtmlText = DefaultBoolean.True
            HintArgs.ToolTip = AllParams(ID).Description
            Dim MaxMinString As String = ""
            ' For the application numbers tested, pipe transient titles start with a localised Max
            ' for a positive ID and Min for a negative one.
            If (GetAppNumber("") = 9 Or GetAppNumber("") = 20) AndAlso GroupEnum = OutputParamGroupEnum.paramGroupPipeTransient Then
                If ParamEnum > 0 Then
                    MaxMinString = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Max", "", "", "", "", "", "") & " "
                Else
                    MaxMinString = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Min", "", "", "", "", "", "") & " "
                End If
            End If
            ' The "=" is removed from VRText before the transient max or min suffix is added and
            ' the text is put in parentheses.
            Dim VRText As String = AllParams(Math.Abs(ID)).VRText.Replace("=", "").Trim
            If GroupEnum = OutputParamGroupEnum.paramGroupPipeTransient Then
                If ParamEnum > 0 Then
                    VRText = VRText & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "MxTr", "", "", "", "", "", "")
                Else
                    VRText = VRText & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "MnTr", "", "", "", "", "", "")
                End If
            End If
            ' The title joins prefix, control name, the bracketed VRText when one exists, and
            ' "Input" or "Output". For example, a positive pipe transient ID gives "Max <name>
            ' (<text> <MxTr>) - Output".
            HintArgs.Title = MaxMinString & AllParams(ID).OutputCtrlName & " " & If(Not String.IsNullOrEmpty(AllParams(ID).VRText), AddParen(VRText, False), "") & " - " & If(AllParams(ID).InputType, "Input", "Output")

            ' The notes match the red highlight rules: output with no results, or transient output
            ' during a steady analysis.
            If Not OutputData.IsThereOutput And Not AllParams(ID).InputType Then
                HintArgs.ToolTip &= vbCrLf & vbCrLf & "<i>This is an Output parameter and will not be shown until Output exists"
            ElseIf IsParamGroupTransient(GroupEnum) AndAlso FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady AndAlso Not AllParams(ID).InputType Then
                HintArgs.ToolTip &= vbCrLf & vbCrLf & "<i>This is a Transient Output parameter and will not be shown until a Transient Analysis exists"
            End If

        End If

        TTController.ShowHint(HintArgs, P)

    End Sub

    Private Sub GRD_SelectedParameters_ComboCloseUp(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_SelectedParameters.ComboCloseUp
        ' The edit is committed before the rebuild, so the list reads the unit chosen in column 2
        ' and not the old text.
        GRD_SelectedParameters.FinishEditing()
        SelectedParametersChanged()
    End Sub

    ''' <summary>
    ''' Both grids share this handler, and leaving any cell cancels a pending or visible tooltip.
    ''' </summary>
    Private Sub GRD_AvailableParameters_MouseLeaveCell(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_AvailableParameters.MouseLeaveCell, GRD_SelectedParameters.MouseLeaveCell
        TIM_Tooltip.Stop()
        TTController.HideHint()
    End Sub

    Private Sub GRD_AvailableParameters_MouseLeave(sender As Object, e As EventArgs) Handles GRD_AvailableParameters.MouseLeave, GRD_SelectedParameters.MouseLeave
        TIM_Tooltip.Stop()
        TTController.HideHint()
    End Sub

    ''' <summary>
    ''' Creates a new icon map keyed by output group; several groups share a bitmap. Dictionary.Add
    ''' throws on a repeated key, so each group may appear only once here.
    ''' </summary>
    Private Sub LoadGroupIcons()
        Icons = New Dictionary(Of OutputParamGroupEnum, Bitmap)
        Icons.Add(OutputParamGroupEnum.paramGroupPipe, My.Resources.ocPipeOutput)
        Icons.Add(OutputParamGroupEnum.paramGroupPipeSpecial, My.Resources.ocPipeOutput)
        Icons.Add(OutputParamGroupEnum.paramGroupJct, My.Resources.ocJctOutput)
        Icons.Add(OutputParamGroupEnum.paramGroupJctSpecial, My.Resources.ocJctOutput)
        Icons.Add(OutputParamGroupEnum.paramGroupPmpSmry, My.Resources.ocPumps)
        Icons.Add(OutputParamGroupEnum.paramGroupValveSmry, My.Resources.ocValves)
        Icons.Add(OutputParamGroupEnum.paramGroupHexSmry, My.Resources.ocHEX)
        Icons.Add(OutputParamGroupEnum.paramGroupTankSmry, My.Resources.ocReservoirs)
        Icons.Add(OutputParamGroupEnum.paramGroupPipeHT, My.Resources.ocPipeHT)
        Icons.Add(OutputParamGroupEnum.paramGroupPipeTransient, My.Resources.ocPipeTrans)
        Icons.Add(OutputParamGroupEnum.paramGroupJctTransient, My.Resources.ocJctTrans)
        Icons.Add(OutputParamGroupEnum.paramGroupPmpTransient, My.Resources.ocPumpTrans)
        Icons.Add(OutputParamGroupEnum.paramGroupValveTransient, My.Resources.ocValveTrans)
        Icons.Add(OutputParamGroupEnum.paramGroupHexTransient, My.Resources.ocHEXTrans)
        Icons.Add(OutputParamGroupEnum.paramGroupTankTransient, My.Resources.ocReservoirTrans)
        Icons.Add(OutputParamGroupEnum.paramGroupSlurry, My.Resources.ocSlurryOutput)
        Icons.Add(OutputParamGroupEnum.paramGroupSlurryTransient, My.Resources.ocSlurryTrans)
        Icons.Add(OutputParamGroupEnum.paramGroupForces, My.Resources.ocForces16)
        Icons.Add(OutputParamGroupEnum.paramGroupPipeSizing, My.Resources.Sizing_16x16_Size)
        Icons.Add(OutputParamGroupEnum.paramGroupPipeDR, My.Resources.Sizing_16x16_DesignReq)
        Icons.Add(OutputParamGroupEnum.paramGroupJctDR, My.Resources.Sizing_16x16_DesignReq)
        Icons.Add(OutputParamGroupEnum.paramGroupVlvDR, My.Resources.Sizing_16x16_DesignReq)
        Icons.Add(OutputParamGroupEnum.paramGroupPmpDR, My.Resources.Sizing_16x16_DesignReq)
    End Sub

    Private Sub BTN_SaveDisplayTextPrefs_Click(sender As Object, e As EventArgs) Handles BTN_SaveDisplayTextPrefs.Click
        ' Saves the current selections as pipe or junction defaults, depending on how the control
        ' is being used.
        If Usage = FormUsage.Pipes Then
            Write_INI_DisplayTextPipeDefaults()
        Else
            Write_INI_DisplayTextJctDefaults()
        End If
    End Sub

End Class
