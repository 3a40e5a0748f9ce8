Imports DevExpress.XtraNavBar
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports DevExpress.XtraCharts
Imports System.ServiceModel
Imports DevExpress.Data.ExpressionEditor
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraCharts.Designer
Imports EGIS.Renderers
Imports EGIS.ShapeFileLib
Imports System.IO

Imports C1.Win.C1FlexGrid.Classic

Imports DevExpress.Utils
Imports DevExpress.Utils.Menu

Partial Module CommonControls
    ''' <summary>
    ''' Enables or disables controls in the specified container
    ''' </summary>
    ''' <param name="SourceContainer">Object to be enabled/disabled</param>
    ''' <param name="ActionFlag">Flag that sets the enabled or disabled state</param>
    ''' <param name="ChangeOnlyIfDifferent">If true, the requested action will not be performed if it 
    ''' will not change the state</param>
    ''' <remarks></remarks>
    Friend Sub LockControlsInContainer(ByRef SourceContainer As Object, ByVal ActionFlag As Boolean, _
     Optional ByRef ChangeOnlyIfDifferent As Boolean = True, Optional ByRef DrawLock As Boolean = False)
        ' Any failure, such as an object without a Controls collection, is skipped and the loop
        ' continues. Err.Clear at the end leaves no error behind for the caller.
        On Error Resume Next

        Dim Color As Color
        If ActionFlag Then
            Color = SystemColors.GrayText
        Else
            Color = SystemColors.WindowText
        End If

        If TypeOf SourceContainer Is GroupBox Then
            LockFrame(SourceContainer, ActionFlag, DrawLock)
        ElseIf TypeOf SourceContainer Is AFTCheckedGroupBox Then
            LockAFTFrame(SourceContainer, ActionFlag, DrawLock AndAlso _
             Not (ChangeOnlyIfDifferent AndAlso (SourceContainer.BackgroundImage IsNot Nothing) = ActionFlag))
        ElseIf TypeOf SourceContainer Is Panel Then
            LockPanel(SourceContainer, ActionFlag, DrawLock)
        End If

        ' Only direct children of the listed types are changed. Nested GroupBox, Panel and
        ' AFTCheckedGroupBox containers are handled by recursion with the same flags.
        For i As Integer = 0 To SourceContainer.Controls.Count - 1
            If TypeOf SourceContainer.Controls(i) Is RadioButton Then
                LockRadioButton(SourceContainer.Controls(i), ActionFlag)
            ElseIf TypeOf SourceContainer.Controls(i) Is ComboBox Then
                LockComboBox(SourceContainer.Controls(i), ActionFlag)
            ElseIf TypeOf SourceContainer.Controls(i) Is TextBox Then
                LockTextBox(SourceContainer.Controls(i), ActionFlag)
            ElseIf TypeOf SourceContainer.Controls(i) Is ListBox Then
                LockListBox(SourceContainer.Controls(i), ActionFlag)
            ElseIf TypeOf SourceContainer.Controls(i) Is CheckBox Then
                LockCheckBox(SourceContainer.Controls(i), ActionFlag)
            ElseIf TypeOf SourceContainer.Controls(i) Is GroupBox Then
                'CODE CONTAINERS RECURSIVELY
                LockControlsInContainer(SourceContainer.Controls(i), ActionFlag, ChangeOnlyIfDifferent, DrawLock)
            ElseIf TypeOf SourceContainer.Controls(i) Is Panel Then
                LockControlsInContainer(SourceContainer.Controls(i), ActionFlag, ChangeOnlyIfDifferent, DrawLock)
            ElseIf TypeOf SourceContainer.Controls(i) Is AFTCheckedGroupBox Then
                LockControlsInContainer(SourceContainer.Controls(i), ActionFlag, ChangeOnlyIfDifferent, DrawLock)
            End If
        Next

        Err.Clear()

    End Sub

    ''' <summary>
    ''' This procedure will enable or disable radio buttons
    ''' </summary>
    ''' <param name="rb">Name of radio button to be changed</param>
    ''' <param name="state">Flag that sets the enabled or disabled state</param>
    ''' <remarks>5/5/2006 Arrow omits the appearance of a control (without changing its functionality)
    ''' by setting the Enabled property to False.  Notice that, after calling this program, even if a
    ''' control is disabled, it will still have the original state (checked or not)</remarks>
    Private Sub LockRadioButton(ByVal rb As RadioButton, ByVal state As Boolean)
        If state Then
            ' When locking, only the checked button stays enabled, so the chosen option stays
            ' readable. Unlocking enables every button whatever its earlier state.
            rb.Enabled = rb.Checked
        Else
            rb.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' This procedure will enable or disable comboboxes
    ''' </summary>
    ''' <param name="cb">Name of combobox to be changed</param>
    ''' <param name="state">Flag that sets the enabled or disabled state</param>
    ''' <remarks>5/5/2006 Arrow omits the appearance of a control (without changing its functionality)
    ''' by setting the Enabled property to False</remarks>
    Private Sub LockComboBox(ByVal cb As ComboBox, ByVal state As Boolean)
        If state Then
            ' Unlocking always sets DropDownList, so a combo box that started as DropDown comes
            ' back as DropDownList after a lock/unlock cycle.
            cb.DropDownStyle = ComboBoxStyle.DropDown
            cb.Enabled = False
        Else
            cb.DropDownStyle = ComboBoxStyle.DropDownList
            cb.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' This procedure will enable or disable textboxes
    ''' </summary>
    ''' <param name="tb">Name of textboxes to be changed</param>
    ''' <param name="state">Flag that sets the enabled or disabled state</param>
    ''' <remarks>5/5/2006 Arrow omits the appearance of a control (without changing its functionality)
    ''' by setting the Enabled property to False.  Notice that textboxes can maintain their visibility
    ''' when disabled (the user can see but not change the text they contain, but they can't be changed 
    ''' and never has a checked/unchecked state</remarks>
    Private Sub LockTextBox(ByVal tb As TextBox, ByVal state As Boolean)
        ' A disabled text box is left untouched. Only enabled ones switch between read-only and
        ' editable, so the text stays visible.
        If tb.Enabled Then
            tb.ReadOnly = state
        End If
    End Sub

    ''' <summary>
    ''' This procedure will enable or disable listboxes
    ''' </summary>
    ''' <param name="lb">Name of listboxes to be changed</param>
    ''' <param name="state">Flag that sets the enabled or disabled state</param>
    ''' <remarks>5/5/2006 Arrow omits the appearance of a control (without changing its functionality)
    ''' by setting the Enabled property to False</remarks>
    Private Sub LockListBox(ByVal lb As ListBox, ByVal state As Boolean)
        lb.Enabled = Not state
    End Sub

    ''' <summary>
    ''' This procedure will enable or disable checkboxes
    ''' </summary>
    ''' <param name="cb">Name of checkbox to be changed</param>
    ''' <param name="state">Flag that sets the enabled or disabled state</param>
    ''' <remarks>5/5/2006 Arrow omits the appearance of a control (without changing its functionality)
    ''' by setting the Enabled property to False</remarks>
    Private Sub LockCheckBox(ByVal cb As CheckBox, ByVal state As Boolean)
        cb.Enabled = Not state
    End Sub

    ''' <summary>
    ''' This procedure will enable or disable a groupbox
    ''' </summary>
    ''' <param name="frame">Name of the groupbox to be changed</param>
    ''' <param name="state">Flag that sets the enabled or disabled state</param>
    ''' <param name="drawlock">Flag that requests drawing a lock on the object as well as changing state</param>
    ''' <remarks>5/5/2006 Arrow omits the appearance of a control (without changing its functionality)
    ''' by setting the Enabled property to False</remarks>
    Friend Sub LockFrame(ByVal frame As GroupBox, ByVal state As Boolean, ByVal drawLock As Boolean)

        ' Without drawLock this does nothing: the frame's Enabled state is never changed here, and
        ' its children are handled by the caller.
        If drawLock Then
            frame.BackgroundImage = If(state, My.Resources.Sizing_16x16_Locked, Nothing)
            frame.BackgroundImageLayout = ImageLayout.None
            ' The three leading spaces leave room for the lock icon, which is drawn unscaled at
            ' the top left. Trimming first means a repeated lock does not add more spaces, for
            ' example "Loads" and "   Loads" both become "   Loads". Locking also trims trailing
            ' spaces. Unlocking removes exactly three leading characters, and only if they are
            ' spaces.
            frame.Text = If(state, "   " + frame.Text.Trim(" "c), _
             CStr(If(frame.Text.StartsWith("   "), frame.Text.Substring(3, frame.Text.Length - 3), frame.Text)))
        End If

    End Sub

    ''' <summary>
    ''' This procedure will enable or disable a panel
    ''' </summary>
    ''' <param name="panel">Name of the panel</param>
    ''' <param name="state">Flag that sets the enabled or disabled state</param>
    ''' <param name="drawlock">Flag that requests drawing a lock on the object as well as changing state</param>
    ''' <remarks>2023-03-22</remarks>
    Private Sub LockPanel(ByVal panel As Panel, ByVal state As Boolean, ByVal drawlock As Boolean)
    End Sub

    ''' <summary>
    ''' This procedure will enable or disable an AFT frame
    ''' </summary>
    ''' <param name="AFTFrame">Name of the AFT frame</param>
    ''' <param name="state">Flag that sets the enabled or disabled state</param>
    ''' <param name="drawlock">Flag that requests drawing a lock on the object as well as changing state</param>
    ''' <remarks>5/5/2006 Arrow omits the appearance of a control (without changing its functionality)
    ''' by setting the Enabled property to False</remarks>
    Private Sub LockAFTFrame(ByVal AFTFrame As AFTCheckedGroupBox, ByVal state As Boolean, ByVal drawlock As Boolean)

        If drawlock Then
            AFTFrame.BackgroundImage = If(state, My.Resources.Sizing_16x16_Locked, Nothing)
            AFTFrame.BackgroundImageLayout = ImageLayout.None
            ' Same caption rule as LockFrame: three leading spaces leave room for the icon drawn
            ' at the top left.
            AFTFrame.Text = If(state, "   " + AFTFrame.Text.Trim(" "c), _
             CStr(If(AFTFrame.Text.StartsWith("   "), AFTFrame.Text.Substring(3, AFTFrame.Text.Length - 3), AFTFrame.Text)))
            ' The offsets are relative, so each lock with drawlock must be paired with exactly one
            ' unlock to bring the check box back. Two locks in a row move it 24 pixels right and 6
            ' up.
            AFTFrame.AFTCheckBox.Left += If(state, 12, -12)
            AFTFrame.AFTCheckBox.Top += If(state, -3, 3)
        End If

        ' The frame's own check box follows state even when drawlock is False.
        AFTFrame.AFTCheckBox.Enabled = Not state

    End Sub

    ''' <summary>
    ''' Removes non-numeric entries from numeric grid columns
    ''' </summary>
    ''' <param name="Grid1">Name of grid to clean up</param>
    ''' <param name="RowOnly">Cleanup one row only </param>
    ''' <param name="ColOnly">Cleanup one column only</param>
    ''' <param name="StartFromRow">Start cleanup from a row other than the first (default)</param>
    ''' <remarks></remarks>
    Friend Sub RemoveNonNumericInGrid(ByRef Grid1 As C1FlexGridClassic, _
      Optional ByRef RowOnly As Integer = -1, Optional ByRef ColOnly As Integer = -1, _
      Optional ByRef StartFromRow As Integer = 1)

        Dim row As Integer
        Dim column As Integer
        Dim StartRowLocal As Integer
        Dim EndRowLocal As Integer
        Dim StartColumnLocal As Integer
        Dim EndColumnLocal As Integer

        With Grid1
            ' A RowOnly outside the grid, including the default -1, means every row from
            ' StartFromRow to the last. StartFromRow is not range-checked.
            If RowOnly < 0 Or RowOnly > .Rows - 1 Then
                StartRowLocal = StartFromRow
                EndRowLocal = .Rows - 1
            Else
                StartRowLocal = RowOnly
                EndRowLocal = RowOnly
            End If

            If ColOnly < 0 Or ColOnly > .Cols - 1 Then
                ' A full column sweep starts at column 1, so column 0 is never cleaned.
                StartColumnLocal = 1
                EndColumnLocal = .Cols - 1
            Else
                StartColumnLocal = ColOnly
                EndColumnLocal = ColOnly
            End If

            For row = StartRowLocal To EndRowLocal
                For column = StartColumnLocal To EndColumnLocal
                    ' Empty cells fail IsNumeric and stay empty. Line feeds and carriage returns
                    ' are stripped from every cell in range, including cells kept as numeric.
                    If Not IsNumeric(.TextMatrix(row, column)) Then .TextMatrix(row, column) = ""
                    .TextMatrix(row, column) = StripCharacter(.TextMatrix(row, column), vbLf)
                    .TextMatrix(row, column) = StripCharacter(.TextMatrix(row, column), vbCr)
                Next
            Next

        End With

    End Sub

    ''' <summary>
    ''' Stores the item selects on a given list
    ''' </summary>
    ''' <param name="List1">Listbox to scan</param>
    ''' <param name="NumSelectedObjectsLocal">Pre-existing number of selected objects</param>
    ''' <param name="SelectedObjectsLocal">Pre-existing array of selected objects</param>
    ''' <remarks></remarks>
    Friend Sub StoreListSelections(ByRef List1 As RENVEVIACheckedListBox, ByRef NumSelectedObjectsLocal As Integer, _
     ByRef SelectedObjectsLocal() As Boolean)
        Dim Item As Integer
        With List1
            ' An empty list stores Nothing with a count of zero. CheckListSelectionChanged never
            ' indexes the array when both counts are zero.
            If .Items.Count = 0 Then
                NumSelectedObjectsLocal = 0
                SelectedObjectsLocal = Nothing
            Else
                NumSelectedObjectsLocal = List1.SelectedIndices.Count
                ' The array has one entry per item, indexed by item position. When nothing is
                ' selected it is left all False from ReDim.
                ReDim SelectedObjectsLocal(.Items.Count - 1)
                If NumSelectedObjectsLocal > 0 Then
                    For Item = 0 To .Items.Count - 1
                        SelectedObjectsLocal(Item) = .GetSelected(Item)
                    Next
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Adds a blank line to the end of the passed listbox if there is not already a blank line
    ''' </summary>
    ''' <param name="LocalList">Listbox to evaluate</param>
    ''' <remarks>09/03/2024</remarks>
    Friend Sub AddBlankLineIfNeeded(ByRef LocalList As ListBox)
        With LocalList
            If .Items.Count > 0 Then
                If Not String.IsNullOrWhiteSpace(.Items(.Items.Count - 1)) Then
                    .Items.Add(" ")
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Stores the table metadata for all checked cells so that a change can be detected later
    ''' </summary>
    ''' <param name="Grid1">Grid to store</param>
    ''' <param name="Column">Column that may contain checked cells</param>
    ''' <param name="NumSelectedObjectsLocal">The number of items that have already been selected 
    ''' (before the change)</param>
    ''' <param name="SelectedObjectsLocal">List of items already selected</param>
    ''' <param name="IgnoreTopRow">Flag set to TRUE if the top row of this grid is to be ignored
    ''' for the store.  This is used when the top row is used to obtain column sorts.</param>
    ''' <remarks></remarks>
    Friend Sub StoreGridSelections(ByRef Grid1 As C1FlexGridClassic, ByRef Column As Integer, _
     ByRef NumSelectedObjectsLocal As Integer, ByRef SelectedObjectsLocal() As Boolean, _
     Optional ByRef IgnoreTopRow As Boolean = True)
        Dim row As Integer
        With Grid1
            ' A grid with only a header row that is ignored is treated like an empty one: count
            ' zero and Nothing stored.
            If .Rows = 0 Or (.Rows = 1 And IgnoreTopRow) Then
                NumSelectedObjectsLocal = 0
                SelectedObjectsLocal = Nothing
            Else
                NumSelectedObjectsLocal = NumberOfSelectedItemsInGrid(Grid1, Column)
                ' The array is indexed by grid row, including row 0. Rows are compared by
                ' position, so sorting or inserting rows between the store and the check changes
                ' the result. Unchecked rows remain False from ReDim.
                ReDim SelectedObjectsLocal(.Rows - 1)
                If NumSelectedObjectsLocal > 0 Then
                    For row = 0 To .Rows - 1
                        If row = 0 And IgnoreTopRow Then
                            SelectedObjectsLocal(row) = False
                        ElseIf .Cell(CellPropertySettings.flexcpChecked, row, Column) = CellCheckedSettings.flexChecked Then
                            SelectedObjectsLocal(row) = True
                        End If
                    Next
                End If
            End If
        End With

    End Sub

    ''' <summary>
    ''' Checks whether the selection state on a radio list has changed
    ''' </summary>
    ''' <param name="List1">Reference to the list</param>
    ''' <param name="NumSelectedObjectsLocal">Number of items that were selected when the list
    ''' was locked</param>
    ''' <param name="SelectedObjectsLocal">Array of selected objects when the list was locked</param>
    ''' <returns>TRUE if the state has changed</returns>
    ''' <remarks>9/21/2007: This procedure will be different for multi- and single-select
    ''' 4/15/08: Added logic to account for deleted items (condition where either stored or current
    ''' number selected is zero and the other is not but the deleted item does not change the states</remarks>
    Friend Function CheckListSelectionChanged(ByRef List1 As RENVEVIACheckedListBox, ByRef NumSelectedObjectsLocal As Integer, _
     ByRef SelectedObjectsLocal() As Boolean) As Boolean
        Dim StateChanged As Boolean = False
        Dim Item As Integer

        ' A differing count means a change. Equal counts of zero mean no change without touching
        ' the stored array, which may be Nothing.
        If NumSelectedObjectsLocal <> List1.SelectedIndices.Count Then                  'QUICK CHECK (NOT NECESSARILY DONE FOR ALL)
            StateChanged = True
        ElseIf NumSelectedObjectsLocal = 0 Then                                         'ELIMINATES RESCANNING EVERY ELEMENT
            StateChanged = False
        Else
            With List1
                ' Items are compared by position, so the list must not have grown or been
                ' reordered since the store. Otherwise the index runs past the stored array or
                ' compares the wrong items.
                For Item = 0 To .Items.Count - 1
                    If SelectedObjectsLocal(Item) <> .GetSelected(Item) Then            'GOES THROUGH ALL BUT MAKES SURE SAME LIST ITEMS ARE SELECTED
                        StateChanged = True
                        Exit For
                    End If
                Next
            End With
        End If

        CheckListSelectionChanged = StateChanged
    End Function

    ''' <summary>
    ''' Checks to see whether a data grid selection has changed
    ''' </summary>
    ''' <param name="Grid1">Grid name</param>
    ''' <param name="Column">Column to be checked</param>
    ''' <param name="NumSelectedObjectsLocal">The current number of items that are selected in this column; can be empty if no selection has been made yet</param>
    ''' <param name="SelectedObjectsLocal">A boolean array containing the list of items stored in the selection arry when the proc was opened.
    ''' Can be empty if no selection has been made yet.</param>
    ''' <param name="IgnoreTopRow">Flag set to TRUE if the top row of this grid is to be ignored
    ''' for the store.  This is used when the top row is used to obtain column sorts.</param>
    ''' <returns>TRUE if any changes were detected, FALSE if no change was detected</returns>
    ''' <remarks></remarks>
    Friend Function CheckGridSelectionChanged(ByRef Grid1 As C1FlexGridClassic, ByRef Column As Integer, _
     ByRef NumSelectedObjectsLocal As Integer, ByRef SelectedObjectsLocal() As Boolean, _
     Optional ByRef IgnoreTopRow As Boolean = True) As Boolean
        Dim StateChanged As Boolean = False
        Dim row As Integer

        ' The counting helper always skips row 0 whatever IgnoreTopRow says. The per-row scan runs
        ' only when the counts are equal and nonzero.
        If NumSelectedObjectsLocal <> NumberOfSelectedItemsInGrid(Grid1, Column) Then   ' QUICK CHECK (NOT NECESSARILY DONE FOR ALL)
            StateChanged = True
        ElseIf NumSelectedObjectsLocal = 0 Then                                         ' ELIMINATES RESCANNING EVERY ELEMENT
            StateChanged = False
        Else
            With Grid1
                ' The stored array must have at least as many entries as the grid has rows.
                For row = 0 To .Rows - 1                                                ' GOES THROUGH ALL BUT MAKES SURE SAME GRID ITEMS ARE SELECTED
                    If IgnoreTopRow And row = 0 Then
                        '   DO NOTHING
                    ElseIf SelectedObjectsLocal(row) <> _
                     (.Cell(CellPropertySettings.flexcpChecked, row, Column) = CellCheckedSettings.flexChecked) Then
                        StateChanged = True
                        Exit For
                    End If
                Next
            End With
        End If

        CheckGridSelectionChanged = StateChanged
    End Function

    ''' <summary>
    ''' Clears all checkbox selections in a column of a grid
    ''' </summary>
    ''' <param name="Grid1">Name of grid to be cleared</param>
    ''' <param name="Column">Column to be cleared</param>
    ''' <remarks></remarks>
    Friend Sub ClearGridCheckBoxSelections(ByRef Grid1 As C1FlexGridClassic, ByRef Column As Integer)
        Dim row As Integer

        ' Errors are suppressed only when EXE_Mode is True. Otherwise an invalid column raises an
        ' exception to the caller.
        If EXE_Mode Then On Error Resume Next

        With Grid1
            ' Row 0 is never cleared.
            For row = 1 To .Rows - 1                                                '   LEAVE HEADER ALONE
                .Cell(CellPropertySettings.flexcpChecked, row, Column) = CellCheckedSettings.flexUnchecked
            Next
        End With

    End Sub

    ''' <summary>
    ''' Returns the number of selected items in a column of a grid
    ''' </summary>
    ''' <param name="Grid1">Name of grid to count</param>
    ''' <param name="Column">Column to be counted</param>
    ''' <returns>Integer representing the number of selected objects</returns>
    ''' <remarks></remarks>
    Friend Function NumberOfSelectedItemsInGrid(ByRef Grid1 As C1FlexGridClassic, _
     ByRef Column As Integer) As Integer
        Dim row As Integer
        Dim NumberRows As Integer = 0

        If EXE_Mode Then On Error Resume Next

        With Grid1
            For row = 1 To .Rows - 1                                                'LEAVES HEADER ALONE
                ' Only flexChecked counts. Gray or other check states are treated as not selected.
                If .Cell(CellPropertySettings.flexcpChecked, row, Column) = CellCheckedSettings.flexChecked Then
                    NumberRows += 1
                End If
            Next
        End With

        NumberOfSelectedItemsInGrid = NumberRows
    End Function

    ''' <summary>
    ''' Enables or disables a grid
    ''' </summary>
    ''' <param name="LocalGrid">Name of grid to be enabled/disabled</param>
    ''' <param name="State">Flag that sets the enabled or disabled state (TRUE=enable)</param>
    ''' <param name="ClearText">Flag that requests 
    ''' clearing hidden text if state is false (default=FALSE)</param>
    ''' <remarks></remarks>
    Friend Sub EnableGrid(ByRef LocalGrid As C1FlexGridClassic, ByRef State As Boolean, _
     Optional ByRef ClearText As Boolean = False)

        With LocalGrid
            If State Then
                .BackColor = SystemColors.Window
                .TextStyle = TextStyleSettings.flexTextFlat
            Else
                .BackColor = SystemColors.Control
                .TextStyle = TextStyleSettings.flexTextInsetLight

                ' The selection is cleared before disabling so no highlighted cell remains on the
                ' grayed grid.
                .Select(-1, -1)                                                 'DESELECT ANY SELECTED CELLS
                ' Only scrollable cells are cleared, so fixed header cells keep their text.
                ' ClearText has no effect when enabling.
                If .Rows > 1 Then
                    If ClearText Then
                        .Clear(C1.Win.C1FlexGrid.Classic.ClearWhereSettings.flexClearScrollable, _
                            C1.Win.C1FlexGrid.Classic.ClearWhatSettings.flexClearText)
                    End If
                End If
            End If
            ' Enabled is set last, after the colors and text style.
            .Enabled = State
        End With

    End Sub

    ''' <summary>
    ''' Eanbles or disables a group of options
    ''' </summary>
    ''' <param name="opts">Container with radiobuttons that will be enabled/disabled</param>
    ''' <param name="State">Desired state (TRUE=enabled)</param>
    ''' <remarks></remarks>
    Friend Sub EnableOptions(ByRef opts As Control, ByRef State As Boolean)
        For Each ctrl As Control In opts.Controls
            ' Only radio buttons that are direct children are changed. Those inside nested
            ' containers are not reached.
            If TypeOf ctrl Is RadioButton Then
                ctrl.Enabled = State
            End If
        Next
    End Sub

    ''' <summary>
    ''' Transfers a tree to a list
    ''' </summary>
    ''' <param name="LocalTVW">Name of tree to convert </param>
    ''' <param name="LocalListBox">Name of listbox to load it into </param>
    ''' <param name="NumLeadingSpaces">Number of leading spaces to display (default=4)</param>
    ''' <param name="ShowFullPath">Flag to control whether the full path is displayed or just the node name</param>
    ''' <remarks></remarks>
    Friend Sub TransferTreeViewToListBox(ByRef LocalTVW As TreeView, ByRef LocalListBox As RENVEVIAListBox, _
      Optional ByVal NumLeadingSpaces As Integer = 4, Optional ByVal ShowFullPath As Boolean = False)

        Dim node As Integer                                                     'COUNTER OF FIRST RECORD
        Dim IndentLevel As Integer
        Dim CurrentNode As TreeNode

        If EXE_Mode Then On Error Resume Next
        ' BindStart and BindEnd bracket all list additions. With errors suppressed in EXE_Mode,
        ' BindEnd is still reached after a failed add.
        LocalListBox.BindStart()

        ' Only TreeView.Nodes, the root level, is walked here. Each root is added with no indent
        ' before its branch is filled.
        For node = 0 To LocalTVW.Nodes.Count - 1                                'PROCESS FIRST LEVEL
            IndentLevel = 0
            CurrentNode = LocalTVW.Nodes(node)
            If CurrentNode.Parent Is Nothing Then
                If ShowFullPath Then
                    LocalListBox.RENVEVIAListAdd(LocalTVW.Nodes(node).FullPath, -1)
                Else
                    LocalListBox.RENVEVIAListAdd(LocalTVW.Nodes(node).Text, -1)
                End If
                FillBranch(CurrentNode, LocalListBox, IndentLevel, NumLeadingSpaces, ShowFullPath)
            End If
        Next

        LocalListBox.BindEnd()
    End Sub

    ''' <summary>
    ''' Collapses every node in a grid
    ''' </summary>
    ''' <param name="ActiveGrid">Grid to be collapsed</param>
    ''' <remarks></remarks>
    Friend Sub CollapseEntireGrid(ByRef ActiveGrid As C1FlexGridClassic)
        Dim node As Integer

        If EXE_Mode Then On Error Resume Next

        With ActiveGrid
            For node = 0 To .Nodes.Length - 1
                .Nodes(node).Collapsed = True
            Next
        End With

    End Sub

    ''' <summary>
    ''' Expands a grid node at a given row
    ''' </summary>
    ''' <param name="ActionType">Type of action, TRUE = expand FALSE=collapse</param>
    ''' <param name="ActiveGrid">Grid to be expanded</param>
    ''' <param name="NodeRow">Row of grid to expand node</param>
    ''' <remarks></remarks>
    Friend Sub ExpandGridNode(ByRef ActionType As Integer, ByRef ActiveGrid As C1FlexGridClassic, _
     ByRef NodeRow As Integer)
        Dim row As Integer
        Dim LevelRef As Integer

        If EXE_Mode Then On Error Resume Next
        With ActiveGrid
            LevelRef = .RowOutlineLevel(NodeRow)
            ' A node on the last row has no rows below it, so only the selection is changed.
            If NodeRow < .Rows - 1 Then
                ' The scan stops at the next row of equal or lower level, so only rows in this
                ' node's branch change.
                For row = NodeRow + 1 To .Rows - 1
                    If .RowOutlineLevel(row) > LevelRef Then
                        ' CBool maps 0 to False, which expands, and any nonzero value to True,
                        ' which collapses.
                        .IsCollapsed(row) = CBool(ActionType)
                    Else
                        Exit For
                    End If
                Next
            End If

            ' All data rows are deselected first so that NodeRow ends up the only selected row.
            ' Row 0 is left as it is.
            For row = 1 To .Rows - 1
                .IsSelected(row) = False
            Next
            .IsSelected(NodeRow) = True
        End With

    End Sub

    ''' <summary>
    ''' Expands everything on a grid
    ''' </summary>
    ''' <param name="ActiveGrid">Grid to be expanded</param>
    ''' <remarks></remarks>
    Friend Sub ExpandEntireGrid(ByRef ActiveGrid As C1FlexGridClassic)
        Dim row As Integer
        If EXE_Mode Then On Error Resume Next
        With ActiveGrid
            ' Row 0 is skipped. Each qualifying row is also deselected while being expanded.
            For row = 1 To .Rows - 1
                If .RowOutlineLevel(row) >= 0 Then
                    .IsCollapsed(row) = False
                    .IsSelected(row) = False
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Expands or collapses everything on a tree
    ''' </summary>
    ''' <param name="ActionType">True = expand all, False=collapse all</param>
    ''' <param name="ActiveTreeView">Treeview to be expanded</param>
    ''' <remarks></remarks>
    Friend Sub ExpandEntireTree(ByRef ActionType As Boolean, ByRef ActiveTreeView As TreeView)
        If ActionType Then
            ActiveTreeView.ExpandAll()
        Else
            ActiveTreeView.CollapseAll()
        End If
    End Sub

    ''' <summary>
    ''' Tests to see if the user canceled out of a data entry window
    ''' </summary>
    ''' <param name="AForm">Form to be evaluated</param>
    ''' <returns>TRUE if the user canceled the form or clicked the red X</returns>
    ''' <remarks></remarks>
    Friend Function FormWasCancelled(ByRef AForm As Form) As Boolean
        ' Any result other than OK counts as cancelled, including None when the form closed
        ' without a result.
        If AForm.DialogResult = DialogResult.OK Then
            FormWasCancelled = False
        Else
            FormWasCancelled = True
        End If
    End Function

    ''' <summary>
    ''' Sets a checkbox to true or false
    ''' </summary>
    ''' <param name="LocalCheckBox">Name of checkbox to change</param>
    ''' <param name="LocalValue">Desired value</param>
    ''' <remarks>Needed because ugly intermediate (gray) state sometimes remains</remarks>
    Friend Sub SetCheckBox(ByRef LocalCheckBox As CheckBox, ByRef LocalValue As Boolean)
        ' CheckState is set directly. An Indeterminate box already reports Checked = True, so
        ' assigning Checked = True would leave the gray state in place.
        If LocalValue Then
            LocalCheckBox.CheckState = CheckState.Checked
        Else
            LocalCheckBox.CheckState = CheckState.Unchecked
        End If
    End Sub

    ''' <summary>
    ''' Expands everything with the active tree view (even when tree view is not in use)
    ''' </summary>
    ''' <param name="ActionType">Type of action (TRUE=expand)</param>
    ''' <param name="ActiveTreeView">Tree view to be expanded</param>
    ''' <remarks></remarks>
    Friend Sub ExpandTreeView(ByRef ActionType As Boolean, ByRef ActiveTreeView As TreeView)
        Dim StartNode As New TreeNode

        If EXE_Mode Then On Error Resume Next
        ' With no selected node, nothing is expanded or collapsed.
        If ActiveTreeView.SelectedNode IsNot Nothing Then                       'SECURITY CHECK
            StartNode = ActiveTreeView.SelectedNode
            ExpTreeViewRecursive(ActionType, StartNode)
        End If

    End Sub

    ''' <summary>
    ''' Expands the tree starting at the node that is passed without affecting the rest of the tree
    ''' </summary>
    ''' <param name="ActionType">True if the tree at this node is to be expanded, False if 
    ''' it is to be collapsed</param>
    ''' <param name="ActiveTreeView">The treeview to expand at this node</param>
    ''' <param name="StartNode">The node at which to start the expansion</param>
    ''' <remarks></remarks>
    Friend Sub ExpandTreeViewAtNode(ByRef ActionType As Boolean, ByRef ActiveTreeView As TreeView, _
     ByVal StartNode As TreeNode)

        Dim CurrentNode As New TreeNode

        If EXE_Mode Then On Error Resume Next
        If ActiveTreeView IsNot Nothing Then                                    'SECURITY CHECK
            If StartNode IsNot Nothing Then                                       'SECURITY CHECK
                CurrentNode = StartNode
                ' Walks up while the parent is collapsed and stops at the first node whose parent
                ' is already expanded, or at a root. For example, in A > B > C with A expanded and
                ' B collapsed, starting at C moves to B and stops, so the recursive call starts at
                ' B. ActiveTreeView is only tested for Nothing and is not otherwise used here.
                While CurrentNode.Parent IsNot Nothing                          'LOOP TO TOP MOST NODE THAT IS NOT EXPANDED
                    If CurrentNode.Parent.IsExpanded Then Exit While
                    CurrentNode = CurrentNode.Parent
                End While
                ExpTreeViewRecursive(ActionType, CurrentNode)
            End If
        End If

    End Sub

End Module
