' Partial form code that loads, edits and saves the visual report's display options and its color
' map. The color map lives in three parallel 1-based arrays (value, operator, color) holding
' NumMaps entries. GRD_ColorMap mirrors them row for row, with row 0 as a header, so a grid row
' number is also an array index. LoadColorMap fills both from VisualOutput for the current
' InOutType, and the grid's edit events validate each change, then re-sort the arrays and rebuild
' the grid. Options go the other way: LoadVisualControlOptions copies VisualOutput into the
' controls and TransferVisOpt copies the controls back, while most user edits uncheck CHK_DB.
Option Compare Text
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class VisualReportControl_Form
    Inherits System.Windows.Forms.Form

#Region "Module Level Variables"
    ''' <summary>
    ''' Set to True (stored as -1 in this Integer) after a recall.
    ''' </summary>
    Private RefreshCheckBox As Integer
    ''' <summary>
    ''' Used as a Boolean but held in an Integer, so SetValueAtTab's Not test only works for 0 and
    ''' True (-1), since Not on an Integer is bitwise.
    ''' </summary>
    Private CheckedByUser As Integer
    ''' <summary>
    ''' Set to each row's color just before AddColorMapToGrid is called while SortGridAndArrays
    ''' rebuilds the grid.
    ''' </summary>
    Private ActiveColor As Integer
    ''' <summary>
    ''' Grid row, and so array index, of the condition being edited. ClearAll sets it to -1 when no
    ''' conditions remain.
    ''' </summary>
    Private ActiveMap As Integer
#End Region

    ''' <summary>
    ''' Fills the Color Map controls and the working arrays from VisualOutput for the current
    ''' InOutType. It must run before any grid editing, because the edit handlers index the arrays
    ''' by grid row.
    ''' </summary>
    Private Sub LoadColorMap()

        'This routine fills values in the Color Map part of the form.
        'It is an extract from the old Color Control Form that no 
        'longer exists now we now have the Map control.

        Dim ComboItem As Integer

        ' The parameter list has to be filled before the stored parameter can be looked up in it.
        LoadColorMapList()

        ' A stored parameter of 0 means none was chosen, so a default entry is selected, and which
        ' one depends on InOutType.
        If VisualOutput.VRColorMapParam(InOutType) = 0 Then
            CMB_Parameter.SelectedIndex = -1
            Select Case InOutType
                Case 0
                    CMB_Parameter.RENVEVIAListSetSelectedItem(102, True)
                Case 1
                    CMB_Parameter.RENVEVIAListSetSelectedItem(14, True)
                Case 2
                    CMB_Parameter.RENVEVIAListSetSelectedItem(2, True)
            End Select
        Else
            ' Matches the stored parameter by item Value rather than by position. If no item
            ' matches, the selection stays as it was.
            For ComboItem = 0 To CMB_Parameter.RENVEVIAList.Count - 1
                If CMB_Parameter.RENVEVIAList(ComboItem).Value = VisualOutput.VRColorMapParam(InOutType) Then
                    CMB_Parameter.SelectedItem = CMB_Parameter.RENVEVIAList(ComboItem)
                    Exit For
                End If
            Next ComboItem
        End If

        If VisualOutput.VRColorMapAbs(InOutType) = True Then
            CHK_Absolute.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            CHK_Absolute.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If

        ' If nothing could be selected, the stored parameter is reset to 0 so the form and
        ' VisualOutput agree.
        If CMB_Parameter.SelectedIndex = -1 Then
            VisualOutput.VRColorMapParam(InOutType) = 0
        End If

        TXT_Value.Text = ""

        ' The grid is reset before rows are added. AddColorMapToGrid then appends conditions in
        ' array order.
        SetupColorMapGrid()

        ' ReDim(NumMaps) gives indices 0..NumMaps, and slot 0 is never used. For example, three
        ' conditions give arrays of length 4. When NumMaps is 0 the arrays are left as they were
        ' and the loop below does not run.
        NumMaps = VisualOutput.VRColorMaps(InOutType)
        If NumMaps > 0 Then
            ReDim ColorMapValue(NumMaps)
            ReDim ColorMapOperator(NumMaps)
            ReDim ColorMapColor(NumMaps)
        End If
        For ComboItem = 1 To NumMaps
            ColorMapValue(ComboItem) = VisualOutput.VRColorMapValue(InOutType, ComboItem)
            ColorMapOperator(ComboItem) = VisualOutput.VRColorMapOper(InOutType, ComboItem)
            ColorMapColor(ComboItem) = VisualOutput.VRColorMapColor(InOutType, ComboItem)
            AddColorMapToGrid(ComboItem, ComboItem)
        Next ComboItem

        ' Each of the four map options is taken from its own bit position (1 to 4) of the shared
        ' VRColorMapOptions word.
        CHK_MapOptions_ColorPipes.CheckState = CommonNumbers.GetBit(1, VisualOutput.VRColorMapOptions)
        CHK_MapOptions_ColorPipeLabels.CheckState = CommonNumbers.GetBit(2, VisualOutput.VRColorMapOptions)
        CHK_MapOptions_DisplayInLegend.CheckState = CommonNumbers.GetBit(3, VisualOutput.VRColorMapOptions)
        CHK_MapOptions_PrintBW.CheckState = CommonNumbers.GetBit(4, VisualOutput.VRColorMapOptions)

    End Sub

    ''' <summary>
    ''' Chooses the in-cell editor just before a cell is edited and records which condition row is
    ''' active.
    ''' </summary>
    Private Sub GRD_ColorMap_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_ColorMap.BeforeEdit

        'Routine sets which items are in the runtime pick combo

        'Row one is the description row
        If e.Row = 0 Then
            ' An empty ComboList gives a plain text editor and no pick list.
            GRD_ColorMap.ComboList = ""
            Exit Sub
        End If

        ActiveMap = e.Row

        'Row 1 is Values
        Select Case e.Col
            Case 1    'Operator column
                'Determine if it is the last row of the Map.
                If e.Row < GRD_ColorMap.Rows - 1 Then
                    ' Rows above the last may only use >, >= or =. Only the last row also offers
                    ' <= and <.
                    GRD_ColorMap.ComboList = ">|>=|="    'Change the combo list
                    GRD_ColorMap.ComboItem(0)    'Initialize the combo list
                Else
                    'Last Row
                    GRD_ColorMap.ComboList = ">|>=|=|<=|<"
                    GRD_ColorMap.ComboItem(0)
                End If

            Case 3    'Colors column
                ' In C1FlexGrid, a ComboList of "..." shows an ellipsis button in place of a
                ' drop-down list.
                GRD_ColorMap.ComboList = "..."
            Case Else
                ' Any other column, including the value column, is edited as plain text.
                GRD_ColorMap.ComboList = ""
        End Select

    End Sub

    ''' <summary>
    ''' Checks an operator or value edit before it is committed. A duplicate condition cancels the
    ''' edit, and an accepted edit re-sorts the whole map.
    ''' </summary>
    Private Sub GRD_ColorMap_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles GRD_ColorMap.ValidateEdit

        'Routine validates user changes in Color Map

        Dim FiguredValue As Single
        ' Other columns, such as the color column, are not checked here.
        Dim FiguredOperator As Integer

        ' With Option Compare Text, the "unchanged" tests below compare the editor and cell text
        ' without regard to case.
        Select Case e.Col
            Case 1
                'Operator change
                'Return if editor current value is the same as original value
                If GRD_ColorMap.Editor.Text = GRD_ColorMap.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, e.Row, 1) Then Exit Sub

                ' The new operator is paired with the row's current value, read from column 2, for
                ' the duplicate check.
                FiguredOperator = DetermineOperatorInteger(GRD_ColorMap.Editor.Text)
                FiguredValue = CSng(GRD_ColorMap.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, e.Row, 2))

                If ValueIsDuplicate(FiguredValue, FiguredOperator) Then
                    e.Cancel = True
                    Exit Sub
                End If

                ' The array gets the new operator before the re-sort. SortGridAndArrays then
                ' removes this row and re-adds the condition using the passed operator and value.
                ColorMapOperator(e.Row) = FiguredOperator 'Actually do the editing.
                SortGridAndArrays(e.Row, FiguredOperator, FiguredValue)
                Exit Sub

            Case 2
                'value change
                'Return if editor current value is the same as original value
                If GRD_ColorMap.Editor.Text = GRD_ColorMap.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, e.Row, 2) Then Exit Sub

                ' Non-numeric input restores the cell's old text into the editor and cancels, so
                ' the grid keeps its previous value.
                If Not Single.TryParse(GRD_ColorMap.Editor.Text, FiguredValue) Then
                    ShowMessage("You must input a valid number.", System.Windows.Forms.MessageBoxButtons.OK,
                                                                  System.Windows.Forms.MessageBoxIcon.Exclamation, Me)
                    GRD_ColorMap.Editor.Text = CStr(GRD_ColorMap.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, e.Row, e.Col))
                    e.Cancel = True
                    Exit Sub
                End If

                ' The new value is paired with the row's current operator text for the duplicate
                ' check and the re-sort.
                FiguredOperator = DetermineOperatorInteger(CStr(GRD_ColorMap.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, e.Row, 1)))

                If ValueIsDuplicate(FiguredValue, FiguredOperator) Then
                    e.Cancel = True
                    Exit Sub
                End If

                SortGridAndArrays(e.Row, FiguredOperator, FiguredValue)

        End Select

    End Sub

    ''' <summary>
    ''' Turns operator text into the stored code: "&lt;"=0, "&lt;="=1, "="=2, "&gt;="=3, "&gt;"=4.
    ''' For example, "&gt;=" gives 3. Any other text, including an empty string, also gives 0, the
    ''' same as "&lt;".
    ''' </summary>
    Private Function DetermineOperatorInteger(ByVal OperatorString As String) As Integer

        'Routine figures out value as integer that corresponds to operator string values

        Dim TempValue As Integer = 0

        Select Case OperatorString
            Case "<"
                TempValue = 0
            Case "<="
                TempValue = 1
            Case "="
                TempValue = 2
            Case ">="
                TempValue = 3
            Case ">"
                TempValue = 4
        End Select

        DetermineOperatorInteger = TempValue

    End Function

    ''' <summary>
    ''' Moves an edited condition to its sorted place by deleting its array slot and re-adding it
    ''' through AddConditionToArrays. The grid is then rebuilt from the arrays. Colors are restored
    ''' by index afterwards, so each row position keeps its old color rather than the color moving
    ''' with the condition.
    ''' </summary>
    Private Sub SortGridAndArrays(ByVal EditedRowNumber As Integer, ByVal EditedOperator As Integer, ByVal EditedValue As Single)

        'A condition has been edited and needs to be repositioned in the colormap.  Put it in its proper position by doing
        'a condition delete then an add condition operation.

        Dim TempColorMapValue(ColorMapValue.Length - 1) As Single, TempColorMapColor(ColorMapColor.Length - 1) As Integer, TempColorMapOperator(ColorMapOperator.Length - 1) As Integer

        Dim EditedColor, EditedMapOperator, PositionPointer, RowPointer As Integer
        Dim EditedMapValue As Single

        EditedMapValue = ColorMapValue(EditedRowNumber)
        EditedColor = ColorMapColor(EditedRowNumber)
        EditedMapOperator = ColorMapOperator(EditedRowNumber)

        ' A snapshot of the colors is taken before the delete shifts them.
        ColorMapValue.CopyTo(TempColorMapValue, 0)
        ColorMapColor.CopyTo(TempColorMapColor, 0)
        ColorMapOperator.CopyTo(TempColorMapOperator, 0)

        ' Removes every row below the header, going from the bottom up so the remaining indices
        ' stay valid.
        For RowPointer = GRD_ColorMap.Rows - 1 To 1 Step -1
            GRD_ColorMap.RemoveItem(RowPointer)
        Next RowPointer

        'Delete condition
        For PositionPointer = EditedRowNumber + 1 To ColorMapValue.Length - 1
            ' Shifts later entries down one slot over the edited one. For example, with three
            ' conditions and row 2 edited, slot 3 moves to slot 2. The ReDim below then drops the
            ' last slot, leaving length 3.
            ColorMapValue(PositionPointer - 1) = ColorMapValue(PositionPointer)
            ColorMapColor(PositionPointer - 1) = ColorMapColor(PositionPointer)
            ColorMapOperator(PositionPointer - 1) = ColorMapOperator(PositionPointer)
        Next PositionPointer

        ReDim Preserve ColorMapValue(ColorMapValue.Length - 2)
        ReDim Preserve ColorMapColor(ColorMapColor.Length - 2)
        ReDim Preserve ColorMapOperator(ColorMapOperator.Length - 2)

        ' NumMaps must match the shortened arrays before AddConditionToArrays runs.
        NumMaps -= 1 'Reflects the deleted value - important

        'Add the edited condition back
        RowPointer = AddConditionToArrays(EditedValue, EditedOperator)

        'Finalize the grid contents
        TempColorMapColor.CopyTo(ColorMapColor, 0)

        ' Rebuilds the grid with the count that AddConditionToArrays leaves in NumMaps.
        For PositionPointer = 1 To NumMaps
            ActiveColor = ColorMapColor(PositionPointer)
            AddColorMapToGrid(PositionPointer, PositionPointer)
        Next PositionPointer

    End Sub

    ''' <summary>
    ''' Fills the three-row description list (table header, abbreviation and description) for the
    ''' given output parameter. The value in each row is shown in blue.
    ''' </summary>
    Private Sub UpdateParamDescription(ByRef LocalOutParam As OutputParameter)

        'Routine updates the parameter description in the output window
        'when a different parameter is selected.

        LVW_OutParamDescription.Items.Clear()

        With LocalOutParam

            Dim ListEntry1 As New ListViewItem
            Dim SubItem1 As New ListViewItem.ListViewSubItem

            With ListEntry1
                ' This must be False, or the blue ForeColor set on the sub-item would be ignored
                ' in favor of the item's own style.
                .UseItemStyleForSubItems = False
                .Text = "Output Window Table Header: "
                SubItem1.Text = CommonStrings.Clean_String(LocalOutParam.HeaderNoUnits)
                SubItem1.ForeColor = Color.Blue
                .SubItems.Add(SubItem1)
                LVW_OutParamDescription.Items.Add(ListEntry1)
            End With

            Dim ListEntry2 As New ListViewItem
            Dim SubItem2 As New ListViewItem.ListViewSubItem

            With ListEntry2
                .UseItemStyleForSubItems = False
                .Text = "Visual Report Abbreviation: "
                ' A trailing "=" is removed for display. For example, "P=" is shown as "P".
                If LocalOutParam.VRText.EndsWith("=") Then
                    SubItem2.Text = LocalOutParam.VRText.Substring(0, LocalOutParam.VRText.Length - 1)
                Else
                    SubItem2.Text = LocalOutParam.VRText
                End If
                SubItem2.ForeColor = Color.Blue
                .SubItems.Add(SubItem2)
                LVW_OutParamDescription.Items.Add(ListEntry2)
            End With

            ' Column 0 is sized to its labels, and column 1 takes the rest of the list width less
            ' 10 pixels. The same sizing is done again after the third row is added.
            LVW_OutParamDescription.AutoResizeColumn(0, ColumnHeaderAutoResizeStyle.ColumnContent)
            LVW_OutParamDescription.Columns.Item(1).Width = LVW_OutParamDescription.Width - LVW_OutParamDescription.Columns.Item(0).Width - 10

            Dim ListEntry3 As New ListViewItem
            Dim SubItem3 As New ListViewItem.ListViewSubItem

            With ListEntry3
                .UseItemStyleForSubItems = False
                .Text = "Description: "
                .ToolTipText = LocalOutParam.Description
                SubItem3.Text = LocalOutParam.Description
                SubItem3.ForeColor = Color.Blue
                .SubItems.Add(SubItem3)
                LVW_OutParamDescription.Items.Add(ListEntry3)
            End With

        End With

        LVW_OutParamDescription.AutoResizeColumn(0, ColumnHeaderAutoResizeStyle.ColumnContent)
        LVW_OutParamDescription.Columns.Item(1).Width = LVW_OutParamDescription.Width - LVW_OutParamDescription.Columns.Item(0).Width - 10

    End Sub

    ''' <summary>
    ''' Any change to the text options means the settings no longer match the database preference,
    ''' so CHK_DB is unchecked.
    ''' </summary>
    Private Sub LST_TextOptions_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_TextOptions.SelectedIndexChanged

        'Routine removes the AllInfo checkbox if a user checks one of the
        'text checkboxes.

        CHK_DB.CheckState = System.Windows.Forms.CheckState.Unchecked

    End Sub

    ''' <summary>
    ''' Copies VisualOutput into the Options tab controls. The numeric codes passed to
    ''' RENVEVIAListGetIndex are the same codes TransferVisOpt matches on, so the two methods must
    ''' be changed together.
    ''' </summary>
    Private Sub LoadVisualControlOptions()

        'Routine loads the Options tab on the Visual Report Control
        'form.  This code is an extract from the older version of the
        'form.

        With VisualOutput

            'Text options
            LST_TextOptions.SetItemChecked(LST_TextOptions.RENVEVIAListGetIndex(0), .ShowTitle)
            ' The codes are looked up by value, so the order of the list items does not matter
            ' here.
            LST_TextOptions.SetItemChecked(LST_TextOptions.RENVEVIAListGetIndex(1), .ShowFilename)
            LST_TextOptions.SetItemChecked(LST_TextOptions.RENVEVIAListGetIndex(4), .ShowScenarioName)
            LST_TextOptions.SetItemChecked(LST_TextOptions.RENVEVIAListGetIndex(3), .ShowUnits)

            'General options
            If ComponentData.WorkspacePref.ShowGrid Then LST_TextOptions.SetItemChecked(LST_TextOptions.RENVEVIAListGetIndex(5), .ShowGrid)
            ' The grid option is set only when the workspace grid preference is on. The
            ' background-picture option is set only when a background picture exists. Otherwise
            ' those items keep their current check state.
            If GlobalDeclarations.FORMWorkspace.BackgroundPictureExists Then LST_TextOptions.SetItemChecked(LST_TextOptions.RENVEVIAListGetIndex(6), .ShowBackgroundPicture)
            LST_TextOptions.SetItemChecked(LST_TextOptions.RENVEVIAListGetIndex(7), .UseClosedSymbols)
            LST_TextOptions.SetItemChecked(LST_TextOptions.RENVEVIAListGetIndex(8), .UseClosedStyle)
            LST_TextOptions.SetItemChecked(LST_TextOptions.RENVEVIAListGetIndex(11), .ShowWkspcSymbols)

            'Transient Options
            If GlobalDeclarations.XTSEnabled And GlobalDeclarations.FORMMDI.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeTransientXTS Then
                ' The time option is loaded only when XTS is enabled and the current analysis is a
                ' transient XTS analysis.
                LST_TextOptions.SetItemChecked(LST_TextOptions.RENVEVIAListGetIndex(9), .ShowTime)
            End If

            If (GlobalDeclarations.IsAutomatedSizingUsedAny()) Then

                ' The linked-pipes option is loaded only when automated sizing is in use.
                LST_TextOptions.SetItemChecked(LST_TextOptions.RENVEVIAListGetIndex(10), .VRShowLinkedPipes)

            End If

            ' A Digits value of 0 is treated as unset. It is changed to 5 in VisualOutput itself,
            ' not only on the form.
            If VisualOutput.Digits = 0 Then VisualOutput.Digits = 5
            CMB_Digits.SelectedIndex = CommonControls.Find_ComboBox_ListIndex(CMB_Digits, ToSTR(.Digits))

            If .AutoRefresh = True Then
                CHK_AutoRefresh.CheckState = System.Windows.Forms.CheckState.Checked
            Else
                CHK_AutoRefresh.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If

            ' FontArray(1..3) holds working copies of the data, title and legend fonts. The font
            ' buttons edit these copies, and TransferVisOpt writes them back.
            FontArray(1) = .Font
            FontArray(2) = .TitleFont
            FontArray(3) = .LegendFont

            LBL_Font_Data.Text = CommonControls.GetFontString(FontArray(1))
            LBL_Font_Title.Text = CommonControls.GetFontString(FontArray(2))
            LBL_Font_Legend.Text = CommonControls.GetFontString(FontArray(3))

            ' An empty VRBackColor means the report uses the workspace diagram's back color.
            If .VRBackColor.IsEmpty Then
                LBL_BackColor.BackColor = GlobalDeclarations.FORMWorkspace.DiagramWS.BackColor
                LBL_BackColor.Text = "Same as Workspace"
            Else
                LBL_BackColor.BackColor = .VRBackColor
                LBL_BackColor.Text = "Custom Color"
            End If
            ' The label text color is chosen from the back color so the caption stays readable.
            LBL_BackColor.ForeColor = JunctionImages.IdealTextColor(LBL_BackColor.BackColor)

        End With

    End Sub

    ''' <summary>
    ''' For each selected list item, replaces the space-delimited word at position LocalTabStop,
    ''' together with the spaces on both sides of it, with "X". For example, "A B C D" with
    ''' LocalTabStop 2 becomes "AXC D". Items with too few spaces before that position are skipped.
    ''' </summary>
    Private Sub SetValueAtTab(ByRef LocalTabStop As Integer, ByRef ShowList As RENVEVIAListBox)

        'This routine truncates all items at the specified position

        Dim FirstStr As String
        Dim SecondStr As String
        Dim TestStr As String
        Dim DelimFound As Integer
        Dim TabPointer As Integer
        Dim ListPointer As Integer

        ' Only runs after CheckedByUser has been set to a true value.
        If Not CheckedByUser Then Exit Sub

        'Suspend layout control until we have completed our modifications to the listbox.
        ShowList.SuspendLayout()

        ' Goes from the last item to the first, and only selected items are changed.
        For ListPointer = (ShowList.RENVEVIAList.Count - 1) To 0 Step -1

            If ShowList.GetSelected(ListPointer) Then

                TestStr = ShowList.RENVEVIAList(ListPointer).Name
                DelimFound = 0

                ' Finds the (LocalTabStop-1)th space. For LocalTabStop 1 or less the loop does not
                ' run, so DelimFound stays 0 and the text before the replaced word is empty.
                For TabPointer = 1 To LocalTabStop - 1
                    DelimFound = TestStr.IndexOf(" ", If(TabPointer = 1, 0, DelimFound + 1))
                    If DelimFound < 0 Then Exit For
                Next

                If DelimFound < 0 Then Continue For

                If LocalTabStop > 0 Then
                    FirstStr = TestStr.Substring(0, DelimFound)
                Else
                    FirstStr = ""
                End If

                DelimFound = TestStr.IndexOf(" ", DelimFound + 1)
                SecondStr = TestStr.Substring(DelimFound + 1)

                ShowList.RENVEVIAListChangeNameText(ListPointer, FirstStr & "X" & SecondStr)

                ShowList.SetSelected(ListPointer, True)

            End If

        Next ListPointer

        'Now that we have finished modifying things, tell the listbox to update itself.
        ShowList.ResumeLayout()

    End Sub

    ''' <summary>
    ''' Writes the form's option controls back into VisualOutput and records whether the database
    ''' preference is in use. When SavePipeJctShowSettings is True, it also stores each pipe's and
    ''' junction's show flags from the display grids.
    ''' </summary>
    Private Sub TransferVisOpt(Optional ByRef SavePipeJctShowSettings As Boolean = True)

        'Routine copies changes in the visual report options to VisualReport variable
        'from the form values.

        Dim PipeID, ControlPtr, JctID As Integer
        Dim ShowString As String
        Dim DBChoice As Integer
        Dim DBDefaultCode As Integer

        ' GetDBDefault(10, ...) fills DBChoice and DBDefaultCode. DBChoice is only needed for the
        ' test below, so it is reused later as a loop counter.
        Output_Mod.GetDBDefault(10, DBChoice, DBDefaultCode)
        If CHK_DB.Enabled Then
            If CHK_DB.CheckState = System.Windows.Forms.CheckState.Checked Then
                ' With CHK_DB checked, the database settings are recalled first when DBChoice is 2
                ' or ResetDBFlag is set. The recall unchecks CHK_DB, but this branch has already
                ' been taken, so nYes is still recorded.
                If DBChoice = 2 Or ResetDBFlag = True Then
                    BTN_RecallOptions_Click(BTN_RecallOptions, New System.EventArgs())
                End If
                ComponentData.DatabaseObj(CInteger(CHK_DB.Tag))(DbElementTypeEnum.DBEleVRPref) = DBState.nYes
            Else
                ComponentData.DatabaseObj(CInteger(CHK_DB.Tag))(DbElementTypeEnum.DBEleVRPref) = DBState.nNo
            End If
        End If

        With VisualOutput

            ' Each item is matched by its Value code, not its position. Items that are not listed,
            ' such as code 2, are ignored.
            For ControlPtr = 0 To LST_TextOptions.RENVEVIAList.Count - 1
                Select Case LST_TextOptions.RENVEVIAList(ControlPtr).Value
                    Case 0
                        .ShowTitle = LST_TextOptions.GetItemChecked(ControlPtr)
                    Case 1
                        .ShowFilename = LST_TextOptions.GetItemChecked(ControlPtr)
                    Case 4
                        .ShowScenarioName = LST_TextOptions.GetItemChecked(ControlPtr)
                    Case 3
                        .ShowUnits = LST_TextOptions.GetItemChecked(ControlPtr)
                    Case 5
                        .ShowGrid = LST_TextOptions.GetItemChecked(ControlPtr)
                    Case 6
                        .ShowBackgroundPicture = LST_TextOptions.GetItemChecked(ControlPtr)
                    Case 7
                        .UseClosedSymbols = LST_TextOptions.GetItemChecked(ControlPtr)
                    Case 8
                        .UseClosedStyle = LST_TextOptions.GetItemChecked(ControlPtr)
                    Case 11
                        .ShowWkspcSymbols = LST_TextOptions.GetItemChecked(ControlPtr)
                    Case 9
                        .ShowTime = LST_TextOptions.GetItemChecked(ControlPtr)
                    Case 10 'Only done when automated sizing is in use.
                        .VRShowLinkedPipes = LST_TextOptions.GetItemChecked(ControlPtr)
                End Select
            Next ControlPtr

            ' The digit count is read from the combo's text, not its index.
            .Digits = CInteger(CMB_Digits.Text)
            If CHK_AutoRefresh.CheckState = System.Windows.Forms.CheckState.Checked Then
                .AutoRefresh = True
            Else
                .AutoRefresh = False
            End If

            .Font = FontArray(1)
            .TitleFont = FontArray(2)
            .LegendFont = FontArray(3)

            'Save display settings (just checkbox option)
            If SavePipeJctShowSettings Then
                ' Rows start at 2. RowData holds the pipe ID, and columns 2 to 5 are read in order
                ' to build a four-character flag string such as "X.XX" (checked, unchecked,
                ' checked, checked), which GetShowValue converts.
                For ControlPtr = 2 To GRD_DisplayPipes.Rows - 1
                    PipeID = CInt(GRD_DisplayPipes.RowData(ControlPtr))
                    ShowString = ""
                    For DBChoice = 2 To 5
                        ShowString = ShowString & If(GRD_DisplayPipes.GetCellCheck(ControlPtr, DBChoice) = (C1.Win.C1FlexGrid.CheckEnum.Checked), "X", ".")
                    Next
                    PipeObj(PipeID).ShowOnVR = GetShowValue(ShowString)
                Next

                ' The same four-column encoding is used for junctions, with RowData holding the
                ' junction ID.
                For ControlPtr = 2 To GRD_DisplayJunctions.Rows - 1
                    JctID = CInt(GRD_DisplayJunctions.RowData(ControlPtr))
                    ShowString = ""
                    For DBChoice = 2 To 5
                        ShowString = ShowString & If(GRD_DisplayJunctions.GetCellCheck(ControlPtr, DBChoice) = (C1.Win.C1FlexGrid.CheckEnum.Checked), "X", ".")
                    Next
                    JctObj(JctID).ShowOnVR = GetShowValue(ShowString)
                Next

            End If

        End With

    End Sub

    ''' <summary>
    ''' Although the name says SelectedIndexChanged, this handles TAB_Output.SelectedPageChanged.
    ''' </summary>
    Private Sub TAB_Output_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TAB_Output.SelectedPageChanged

        'Routine disables/enables switches necessary to change to a different tab
        'page on the PipesJcts tab.

        DisableTabs(TAB_Output)

    End Sub

    ''' <summary>
    ''' The font dialog edits FontArray(1) directly. Only an accepted dialog updates the label and
    ''' unchecks CHK_DB, because the fonts no longer match the database preference. The title and
    ''' legend buttons below do the same with slots 2 and 3.
    ''' </summary>
    Private Sub BTN_Fonts_Data_Click(sender As Object, e As EventArgs) Handles BTN_Fonts_Data.Click
        Dim LocalCanceled As Boolean
        FontSelectDialogGeneral(FontArray(1), LocalCanceled)
        If Not LocalCanceled Then
            LBL_Font_Data.Text = CommonControls.GetFontString(FontArray(1))
            CHK_DB.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
    End Sub

    Private Sub BTN_Fonts_Legend_Click(sender As Object, e As EventArgs) Handles BTN_Fonts_Legend.Click
        Dim LocalCanceled As Boolean
        FontSelectDialogGeneral(FontArray(3), LocalCanceled)
        If Not LocalCanceled Then
            LBL_Font_Legend.Text = CommonControls.GetFontString(FontArray(3))
            CHK_DB.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
    End Sub

    Private Sub BTN_Fonts_Title_Click(sender As Object, e As EventArgs) Handles BTN_Fonts_Title.Click
        Dim LocalCanceled As Boolean
        FontSelectDialogGeneral(FontArray(2), LocalCanceled)
        If Not LocalCanceled Then
            LBL_Font_Title.Text = CommonControls.GetFontString(FontArray(2))
            CHK_DB.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
    End Sub

    ''' <summary>
    ''' Reloads Visual Report preferences, either from a user-chosen file or from the database file
    ''' when CHK_DB is enabled and checked, and then refreshes the form controls from them.
    ''' </summary>
    Private Sub BTN_RecallOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_RecallOptions.Click

        'Routine reads recent user input and loads it into variables for updating
        'the analysis or the printer options.  The main menu calls each form and
        'any changes made in the form are applied at that time.

        Dim Message, VRPrefName As String
        Dim TempFileName As String
        Dim FileNumber, HeadingPresent As Integer
        Dim TempVisualOutput As VisualPrefInfo
        Dim CMDialogReply As DialogResult
        Dim UseDatabase As Boolean = False
        Dim DBFileIndex As Integer

        With CHK_DB
            ' Both Enabled and Checked are needed for the database to be the source.
            If .Enabled And .CheckState = System.Windows.Forms.CheckState.Checked Then UseDatabase = True
        End With

        If Not UseDatabase Then
            Dim DialogTitle As String = "Recall Options"
            Dim DialogFilter As String = "Contoso Arrow Visual (*.avs)|*.avs|All (*.*)|*.*"
            Dim DialogDefaultExt As String = ".avs"
            Dim DialogFileName As String = "*.avs"

            CMDialogReply = DisplayOpenFileDialog(DialogTitle, DialogFilter, DialogDefaultExt, DialogFileName, Me)

            If CMDialogReply = System.Windows.Forms.DialogResult.Cancel Then Exit Sub

            ' Err().Number is checked after the dialog. A nonzero value is reported through
            ' CMDialogErrorCheck and ends the recall.
            If Err().Number Then
                'Bad file or no file selected.
                Dim Msg As New Text.StringBuilder()
                Msg.AppendLine("The following error occurred while opening file:").AppendLine()
                Msg.Append(" "c, 6).AppendLine(CMDialogErrorCheck(Err().Number))
                ShowMessage(Msg, System.Windows.Forms.MessageBoxButtons.OK,
                                 System.Windows.Forms.MessageBoxIcon.Exclamation, Me)
                Exit Sub
            End If

            TempFileName = FORMMDI.CMDialogOpen.FileName
        Else
            DBFileIndex = CInteger(CHK_DB.Tag)
            ' In database mode, the file name comes from the database object selected by
            ' CHK_DB.Tag.
            TempFileName = DatabaseObj(DBFileIndex).CheckDBFileName()
        End If

        ' Snapshot of the current settings, so a recall from a file can change the form without
        ' committing to VisualOutput.
        TempVisualOutput.CopyMeFrom(VisualOutput)

        'Start the process to recall
        If FileExists(TempFileName) Then
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            FileNumber = FreeFile()
            FileOpen(FileNumber, TempFileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
        Else
            ' A missing file ends the recall with no message.
            Exit Sub
        End If

        VRPrefName = DatabaseObj(1).GetDBSectionHeader(10, False)
        Call LoadHeadingData(FileNumber, VRPrefName, HeadingPresent, False, False)

        ' A HeadingPresent of 0 means the section header was not found in the file, so the file is
        ' closed and nothing is loaded.
        If HeadingPresent = 0 Then
            'No Visual Report Preferences were in the specified file.
            Message = "The specified file does not contain Visual Report Preferences"
            ShowMessage(Message, System.Windows.Forms.MessageBoxButtons.OK,
                                 System.Windows.Forms.MessageBoxIcon.Exclamation, Me)
            FileClose(FileNumber)
            Exit Sub
        End If

        Dim ControlPtr As Integer = 0
        ' Loads the preferences into VisualOutput. LoadVisualControlOptions then copies them into
        ' the controls.
        BuildVRControlData(-1, VisualOutput, "", Message)
        FileClose(FileNumber)
        CHK_DB.CheckState = System.Windows.Forms.CheckState.Unchecked

        LoadVisualControlOptions()

        ' LoadFlag is True only while the input/output handler is replayed. InOutType 1 and 2 both
        ' use the Output handler.
        LoadFlag = True

        Select Case InOutType
            Case 0
                OPT_InputOutput_Input_CheckedChanged(OPT_InputOutput_Input, New System.EventArgs())
            Case 1
                OPT_InputOutput_Output_CheckedChanged(OPT_InputOutput_Output, New System.EventArgs())
            Case 2
                OPT_InputOutput_Output_CheckedChanged(OPT_InputOutput_Output, New System.EventArgs())
        End Select

        LoadFlag = False

        RefreshCheckBox = True
        CheckedByUser = True

        ' For a file recall, VisualOutput is restored from the snapshot. The recalled values then
        ' remain only in the form controls until TransferVisOpt copies them back. A database
        ' recall keeps the loaded values.
        If Not UseDatabase Then VisualOutput.CopyMeFrom(TempVisualOutput)

        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Empties the whole color map after the user confirms.
    ''' </summary>
    Private Sub BTN_RemoveColor_ClearAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_RemoveColor_ClearAll.Click

        'Routine to clear any or all supplied data from the color map.
        'The assumption is that the map WILL be applied at some point.

        Dim Message As String
        Dim LocalResponse As System.Windows.Forms.DialogResult

        ' CHK_DB is unchecked before the prompt, so it stays unchecked even when the user answers
        ' No.
        CHK_DB.CheckState = System.Windows.Forms.CheckState.Unchecked

        'Prompt the user.
        Message = "Are you sure that you want to clear the entire Color Map?"
        ' The default button is No, so pressing Enter does not clear the map.
        LocalResponse = ShowMessage(Message, System.Windows.Forms.MessageBoxButtons.YesNo,
                                             System.Windows.Forms.MessageBoxIcon.Warning,
                                             Me, , System.Windows.Forms.MessageBoxDefaultButton.Button2)
        If LocalResponse = System.Windows.Forms.DialogResult.No Then Exit Sub

        NumMaps = 0
        ActiveMap = -1

        ' The arrays shrink to the single unused slot 0, which matches NumMaps = 0 and the 1-based
        ' indexing used elsewhere.
        ReDim ColorMapColor(0)
        ReDim ColorMapOperator(0)
        ReDim ColorMapValue(0)

        ' Resets the grid to match the empty arrays, then refreshes the button states for an empty
        ' map.
        SetupColorMapGrid()

        EnableOrDisableButtons()

    End Sub

End Class
