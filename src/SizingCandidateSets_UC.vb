' Manages the project's candidate sets, which live in the global PipeSizeRange array at indices 1
' to NumberOfProjectPipeSizeRanges, and lets the user assign them to common-size groups or to
' single pipes. GRD_CandidateSets shows one collapsible row per set with its sizes beneath it.
' GRD_SetApplication shows a radio-button column per set for each group or pipe row. Pipes refer
' to a set only by its name in PipeObj(i).PipeSizeRangeName, so renaming or deleting a set also
' rewrites those names. Adding, deleting, loading or editing a set reorders or reshapes the array,
' so each of those paths rebuilds SetupCandidateSetGrid and then SetupCandidateSetApplicationGrid,
' and sets the model save flag. The handlers share MouseRow/MouseCol fields set on MouseEnterCell
' and the RowSelected list, which runs parallel to the application grid's rows. While the lock
' flag PanelLockStatus(2) is set, editing is refused and a fading lock icon appears near the
' pointer.
Imports System.IO
Imports System.Text
Imports C1.Win.C1FlexGrid

Friend Class SizingCandidateSets_UC
    Private Enum ActionEnum
        ActionDelete = 1
        ActionRename = 2
        ActionSave = 3
        ActionSaveAll = 4
        ActionLoad = 5
    End Enum
    ''' <summary>
    ''' Column indices of GRD_CandidateSets. Column 0 also carries the outline tree. Column 2 (type)
    ''' is the only one BeforeEdit lets the user edit, and it is hidden unless ShowContinuousColumn
    ''' is set.
    ''' </summary>
    Private Enum grdSetsCol
        grdColSetName = 0
        grdColSetMaterial = 1
        grdColSetType = 2
        grdColSetMax = 2
    End Enum
    Private Enum gridTypeEnum
        Create = 0
        Apply = 1
    End Enum

    ''' <summary>
    ''' Chooses how ShowRowSetAssignmentImages reads a row of GRD_SetApplication. A group row keeps
    ''' a positive workspace group number in RowData. A pipe row keeps the negated pipe index.
    ''' </summary>
    Private Enum setAssignmentType
        byGroup = 0
        byIndividualPipe = 1
    End Enum

    ''' <summary>
    ''' Column layout of GRD_SetApplication. Column 0 holds labels and column 1 is "No Set" (ColData
    ''' -1). Set i sits in column 2 + i - 1 with ColData i, so with 3 sets the grid has 5 columns
    ''' and set 3 is in column 4.
    ''' </summary>
    Private Enum grdApplySetCol
        grdColPipes = 0
        grdColNotAssigned = 1
        grdColSetNameStart = 2
        grdColSetMax = 2
    End Enum

    Private Loaded As Boolean = False

    ''' <summary>
    ''' SetupCandidateSetApplicationGrid also overwrites this as scratch while it works out each
    ''' row's set, so after a rebuild it no longer names the set opened for editing.
    ''' </summary>
    Private CurrentCandidateSetIndex As Integer = -1 ' Index in pipeSizeRange global array of current set open for editing (-1 if none)
    ''' <summary>
    ''' Holds one selection flag per GRD_SetApplication row, indexed by grid row. It is rebuilt with
    ''' all False at the end of SetupCandidateSetApplicationGrid and must have at least as many
    ''' entries as the grid has rows before the selection and colouring methods index it.
    ''' </summary>
    Private RowSelected As New List(Of Boolean)
    ''' <summary>
    ''' Anchor row for Shift-click range selection in column 0. Plain and Ctrl clicks move it and
    ''' Shift clicks leave it where it is.
    ''' </summary>
    Private PreviousRowSelected As Integer = 0
    ''' <summary>
    ''' Set in MouseDown for the right button and cleared in MouseUp. The Click handler reads it in
    ''' between to tell right clicks from left clicks.
    ''' </summary>
    Private RightMouseClick As Boolean = False

    ''' <summary>
    ''' The last cell the pointer entered in each grid, kept by the MouseEnterCell handlers. The
    ''' click, double-click and mouse-up handlers act on these values, not on the grid's current
    ''' cell.
    ''' </summary>
    Private MouseRow_Create As Integer = 0
    Private MouseCol_Create As Integer = 0
    Private MouseRow_Apply As Integer = 0
    Private MouseCol_Apply As Integer = 0
    ''' <summary>
    ''' Bounds of the last entered cell in GRD_SetApplication. They are used only to work out
    ''' MouseMenuX/Y, the cell centre where the group tooltip appears.
    ''' </summary>
    Private CellLeft As Integer
    Private CellWidth As Integer
    Private CellHeight As Integer
    Private CellTop As Integer
    Private MouseMenuX As Integer
    Private MouseMenuY As Integer
    ''' <summary>
    ''' True while the panel expand/contract handlers move the splitter themselves, so SplitterMoved
    ''' does not record that move as the user's chosen position.
    ''' </summary>
    Private pnlClickFlag As Boolean = False
    Private previousSplitLoc As Integer
    ''' <summary>
    ''' Copied from sizing preferences on load. When False, the Discrete/Continuous column is hidden
    ''' after each grid rebuild.
    ''' </summary>
    Private ShowContinuousColumn As Boolean
    ''' <summary>
    ''' Countdown for the fading lock icon. It starts at 20 and drops by one per timer tick, and the
    ''' icon's alpha is LockShowDelay / LockDelayMax * 255.
    ''' </summary>
    Private LockShowDelay As Integer = 20
    Private LockDelayMax As Integer = 20
    ''' <summary>
    ''' Pointer positions offset 7 pixels right and 7 up from the MouseDown point. The lock icon is
    ''' placed here and the header context menu is shown here.
    ''' </summary>
    Private MouseX_Create As Integer = 0
    Private MouseY_Create As Integer = 0
    Private MouseX_Apply As Integer = 0
    Private MouseY_Apply As Integer = 0

    ''' <summary>
    ''' Removes the set at the given index. Pipes that name the set are collected first. Only if
    ''' there are any does the user get a confirmation listing them, and on OK those pipes fall back
    ''' to "None". A set no pipe uses is deleted with no prompt, which BTN_NewSet_Click relies on
    ''' when its form is cancelled. Removal moves the last set into the freed slot: with 4 sets,
    ''' deleting set 2 puts set 4 at index 2 and leaves 3. Grid RowData/ColData indices are then
    ''' stale, so both grids are rebuilt.
    ''' </summary>
    Private Sub DeletePipeSizeRangeDataSet(ByRef LocalCandidateSetIndex As Integer)

        ' In EXE_Mode a failing statement is skipped and the method carries on with the next one.
        If EXE_Mode Then On Error Resume Next
        Dim DeletedSetName As String = PipeSizeRange(LocalCandidateSetIndex).Name
        Dim SetMaterial = ""
        Dim NumPipesUsing As Integer = 0
        Dim PipesUsing() As String
        Dim localPipeIndex As Long
        ' PipesUsing is filled from index 1 and grows by one slot per matching pipe, so element 0
        ' is never set. The count is passed along with the array to ShowOKCancelWithArray.
        For localPipeIndex = 1 To MaxPipeIndex
            If PipeObj(localPipeIndex).PipeSizeRangeName = DeletedSetName Then
                NumPipesUsing += 1
                ReDim Preserve PipesUsing(NumPipesUsing)
                PipesUsing(NumPipesUsing) = PipeObj(localPipeIndex).NumberAndName(True, 1, False)
            End If
        Next localPipeIndex

        Dim SuccessfulDelete As Integer
        If NumPipesUsing > 0 Then
            Dim frm As New General_Info_Form
            With frm
                If .HelpTopic = HelpSource.HelpEnum.None Then
                    .HelpTopic = HelpSource.HelpEnum.Pipe_Size_Range_Set_Definition
                End If
                .Text = "Delete Common Size Group"
                .LBL_Header.Text = "Common Size Group Info:"
                .LBL_Question.Text = "Are you sure you want to delete the common size group: " & DeletedSetName & "?"
                If NumPipesUsing > 0 Then
                    With .LST_Info
                        Dim cmdResp As String
                        If NumPipesUsing = 1 Then
                            cmdResp = "This common size group is being used by 1 pipe."
                        Else
                            cmdResp = "This common size broup is being used by " & CStr(NumPipesUsing) & " pipes."
                        End If
                        .RENVEVIAListAdd(cmdResp)
                        .RENVEVIAListAdd("If you delete this common size group, the pipes listed below will lose their size group data.")
                        .RENVEVIAListAdd("")
                    End With
                    .ShowOKCancelWithArray(PipesUsing, NumPipesUsing, False, False)
                Else
                    .ShowOKCancel()
                End If
                ' Cancel returns before any pipe or the array is changed, so the set and every
                ' reference to it survive.
                Dim DialogResult As DialogResult = .ShowDialog(Me)
                If DialogResult = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
                ' Each pipe that used the set is renamed to "None", then IsPipeDefined(True,
                ' False) is called on that pipe.
                For localPipeIndex = 1 To MaxPipeIndex
                    If PipeObj(localPipeIndex).PipeSizeRangeName = DeletedSetName Then
                        PipeObj(localPipeIndex).PipeSizeRangeName = "None"
                        SuccessfulDelete = CInt(PipeObj(localPipeIndex).IsPipeDefined(True, False))
                    End If
                Next localPipeIndex
            End With
        End If
        ' Swap-remove: the last set overwrites the deleted slot before the count shrinks, so the
        ' set order changes. Deleting the last set copies it onto itself.
        Dim Index As Long = LocalCandidateSetIndex
        PipeSizeRange(Index) = PipeSizeRange(NumberOfProjectPipeSizeRanges)
        NumberOfProjectPipeSizeRanges -= 1
        FORMSizingPanel.SetModelSaveFlag()
        ' ReDim Preserve keeps slots 0 to the new count, which drops the duplicated last entry.
        ' When no sets remain the array becomes Nothing, and BTN_NewSet_Click checks for that.
        If NumberOfProjectPipeSizeRanges > 0 Then
            ReDim Preserve PipeSizeRange(NumberOfProjectPipeSizeRanges)
        Else : PipeSizeRange = Nothing
        End If

        SetupCandidateSetGrid()
        SetupCandidateSetApplicationGrid()
    End Sub

    ''' <summary>
    ''' Asks for a .dat/.csv file, checks that it contains a "[PIPE SIZE RANGES]" heading, and hands
    ''' the open file to ReadPipeSizeRangesFromFile. Both grids are then rebuilt from the global
    ''' array and the model is marked changed. A file without the heading is closed and nothing is
    ''' read.
    ''' </summary>
    Private Sub LoadPipeSizeRangeDataSet()
        Const DialogTitle As String = "Load Candidate Set"
        Const DialogFilter As String = "Data Files (*.dat)|*.dat|CSV Files (*.csv)|*.csv|All Files (*.*)|*.*"
        Const DefaultExt As String = ".dat"
        Const DefaultFileName As String = "*.dat"
        Dim FileStatus As Integer

        ' Errors are swallowed here, so a dialog failure shows up only through Err.Number, which
        ' is checked right after the dialog returns.
        On Error Resume Next
        Dim DialogResult As DialogResult = DisplayOpenFileDialog(DialogTitle, DialogFilter, DefaultExt, DefaultFileName, Me, Nothing)
        If DialogResult = Windows.Forms.DialogResult.Cancel Then Exit Sub
        If Err.Number <> 0 Then
            Dim msgstring As New StringBuilder
            msgstring.AppendLine("The following error occurred while opening data file:")
            msgstring.AppendLine()
            msgstring.Append(" ", 6).AppendLine(Workspace_Mod.CMDialogErrorCheck(Err.Number))
            ShowMessage(msgstring, MessageBoxButtons.OK, MessageBoxIcon.Error, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing)
            Exit Sub
        End If
        ' The chosen path is read from the shared FORMMDI.CMDialogOpen, not returned by
        ' DisplayOpenFileDialog.
        Dim DataTypeFileName As String = FORMMDI.CMDialogOpen.FileName

        Dim FileNumber As Integer = ModelFileRead_Mod.newFreeFile()
        ModelFileRead_Mod.NewFileOpen(FileNumber, DataTypeFileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared, Nothing)

        ' A nonzero FileStatus means the heading was not found. That case closes the file through
        ' FileClose, while the success path closes it through NewFileClose.
        NEWFindHeading(FileNumber, "[PIPE SIZE RANGES]", FileStatus, False, False)
        If FileStatus <> 0 Then
            ShowMessage("This is not a valid Candidate Set file.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            FileClose(FileNumber)
            Exit Sub
        End If
        ReadPipeSizeRangesFromFile(FileNumber, appNumbers.appNumberCurrent, 0)
        ' The grids are rebuilt while the file is still open; it is closed only afterwards.
        SetupCandidateSetGrid()
        SetupCandidateSetApplicationGrid()
        ModelFileRead_Mod.NewFileClose(FileNumber, Nothing, Nothing, Nothing, Nothing)

        FORMSizingPanel.SetModelSaveFlag()

    End Sub
    ''' <summary>
    ''' Renames the set shown at the given GRD_CandidateSets row, using RowData to find the set
    ''' index. The new name is trimmed and checked against every other set, so keeping the same name
    ''' passes. The new name is then written to the array, to every pipe holding the old name, to
    ''' the grid cell, to the assignment grid's caption rows and to the assign menu. Set indices do
    ''' not change, so the grids are patched in place and not rebuilt.
    ''' </summary>
    Private Sub RenamePipeSizeRangeDataSet(ByRef localrow As Integer)
        Dim OldName As String
        Dim NewName As String
        Dim i As Integer

        Dim frm As New General_Textbox_Form
        If EXE_Mode Then On Error Resume Next
        With frm
            .Text = "Rename Candidate Set"
            .LBL_Header.Text = "Candidate Set Name:"
            With .TXT_Name
                .Text = PipeSizeRange(GRD_CandidateSets.RowData(localrow)).Name
                .Select(0, .Text.Length)
            End With
            Dim DialogResult As DialogResult = .ShowDialog(Me)
            ' Cancel or a blank or whitespace-only name ends the rename with no change.
            If DialogResult = Windows.Forms.DialogResult.Cancel Or String.IsNullOrWhiteSpace(.TXT_Name.Text) Then Exit Sub
            OldName = PipeSizeRange(GRD_CandidateSets.RowData(localrow)).Name
            NewName = .TXT_Name.Text.Trim()
            For i = 1 To NumberOfProjectPipeSizeRanges
                If i <> CInt(GRD_CandidateSets.RowData(localrow)) AndAlso PipeSizeRange(i).Name = NewName Then
                    ShowMessage("A Candidate Set with the name " & NewName & " already exists.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                    Exit Sub
                End If
            Next i
            ' The save flag is set once the duplicate check has passed, just before the new name
            ' is applied.
            FORMSizingPanel.SetModelSaveFlag()
        End With
        Dim RenameIndex As Integer = GRD_CandidateSets.RowData(localrow)
        PipeSizeRange(RenameIndex).Name = NewName
        ' Pipes link to sets only by name, so every pipe that matched the old name must be moved
        ' to the new one or it would point at a set that no longer exists.
        For i = 1 To MaxPipeIndex
            If PipeObj(i).PipeSizeRangeName = OldName Then
                PipeObj(i).PipeSizeRangeName = NewName
            End If
        Next i
        GRD_CandidateSets.TextMatrix(localrow, grdSetsCol.grdColSetName) = NewName
        'push name change to assign grid
        PushRenameToAssignGrid(OldName, NewName)
        'push name change to candidate set list
        PushRenameToCandSetList(OldName, NewName)

    End Sub
    ''' <summary>
    ''' Renames the first item in the assign menu whose text equals the old name. Set names are kept
    ''' unique, so that item belongs to the renamed set.
    ''' </summary>
    Private Sub PushRenameToCandSetList(oldName As String, newName As String)
        For Each item As ToolStripItem In Me.mCandSetList.Items
            If item.Text = oldName Then
                item.Text = newName
                Exit Sub
            End If
        Next
    End Sub
    ''' <summary>
    ''' Set names appear as text only in the two caption rows, "    Common Size Groups" and "    Not
    ''' in Group". They are found by exact label text, leading spaces included, so a label change in
    ''' SetupCandidateSetApplicationGrid must be mirrored here. In each row the first matching
    ''' column is renamed and autosized, and the scan then stops.
    ''' </summary>
    Private Sub PushRenameToAssignGrid(oldName As String, newName As String)
        ' Push change to assign grid
        For r As Integer = 0 To Me.GRD_SetApplication.Rows - 1
            If Me.GRD_SetApplication.TextMatrix(r, 0) = "    Common Size Groups" Then
                For c As Integer = 0 To Me.GRD_SetApplication.Cols
                    If Me.GRD_SetApplication.TextMatrix(r, c) = oldName Then
                        Me.GRD_SetApplication.TextMatrix(r, c) = newName
                        Me.GRD_SetApplication.AutoSize(c)
                        Exit For
                    End If
                Next
            ElseIf Me.GRD_SetApplication.TextMatrix(r, 0) = "    Not in Group" Then
                For c As Integer = 0 To Me.GRD_SetApplication.Cols
                    If Me.GRD_SetApplication.TextMatrix(r, c) = oldName Then
                        Me.GRD_SetApplication.TextMatrix(r, c) = newName
                        Me.GRD_SetApplication.AutoSize(c)
                        Exit For
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes one set (Index &gt; 0) or every set (Index 0, sets 1 to
    ''' NumberOfProjectPipeSizeRanges) to a file the user picks. The chosen file is overwritten. The
    ''' first line is the application name and version plus " Pipe Candidate Set", and
    ''' SavePipeOptParameters writes the set data after it. fileExt changes only the dialog filter
    ''' and default extension; "csv" and "dat" go through the same writer.
    ''' </summary>
    Private Sub SavePipeSizeRangeDataSet(ByVal Index As Integer, ByVal fileExt As String)

        Dim FileType As Integer
        Dim LoopControl As Integer
        Dim FirstObj As Long
        Dim LastObj As Long
        Dim TypeDataFileName As String
        Dim IndexToSave As Long

        On Error Resume Next
        ' Only the label of the first filter entry depends on the extension: "CSV Files" for csv,
        ' "Data Files" otherwise.
        If fileExt = "csv" Then
            TypeDataFileName = "CSV Files (*." & fileExt & ")|*." & fileExt & "|All Files (*.*)|*.*"
        Else : TypeDataFileName = "Data Files (*." & fileExt & ")|*." & fileExt & "|All Files (*.*)|*.*"
        End If
        Dim DefaultExt As String = "." & fileExt
        Dim DefaultFileName As String = "*." & fileExt

        Dim DialogResult As DialogResult = DisplaySaveFileDialog("Save Candidate Set", TypeDataFileName, DefaultExt, DefaultFileName, Me, Nothing, True)
        If DialogResult = Windows.Forms.DialogResult.Cancel Then Exit Sub
        ' The dialog runs under On Error Resume Next, so its failure is detected here from
        ' Err.Number and reported, and no file is written.
        If Err.Number <> 0 Then
            Dim msgstring As New StringBuilder
            msgstring.AppendLine("The following error occurred while saving data:")
            msgstring.AppendLine()
            msgstring.Append(" ", 6).AppendLine(Workspace_Mod.CMDialogErrorCheck(Err.Number))
            ShowMessage(msgstring, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing)
            Exit Sub
        End If

        ' GetSelectedSetIndex returns 0 when no row is selected, which would fall through to
        ' saving all sets. BTN_SaveSets_Click disables mSaveSet in that case.
        If Index > 0 Then
            FirstObj = Index
            LastObj = FirstObj
        Else
            FirstObj = 1
            LastObj = NumberOfProjectPipeSizeRanges
        End If
        ' append False replaces any existing file, and text is written in the system's default
        ' ANSI code page.
        Dim FileNumber As StreamWriter = New StreamWriter(FORMMDI.CMDialogSave.FileName, False, System.Text.Encoding.Default)
        FileNumber.WriteLine(AFTAppNameVer & " Pipe Candidate Set")
        SavePipeOptParameters(FileNumber, FirstObj, LastObj, 0, 0)

        FileNumber.Close()
    End Sub

    Private Sub ToolbarEnableItems()
    End Sub

    ''' <summary>
    ''' Load order matters. The candidate grid is built first because it fills mCandSetList. The
    ''' Workspace/Special buttons are disabled before the application grid is built, because that
    ''' build re-enables them only when a "Not in Group" section exists. The menu, colour and lock
    ''' updates run last because they read RowSelected and the finished grids, and LockStatusChanged
    ''' may disable everything again.
    ''' </summary>
    Private Sub SizingCandidateSetsUC_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        SetFonts(Me)
        Me.ShowContinuousColumn = ComponentData.SizingPrefs.ShowCandSetContDiscCol
        SetupCandidateSetGrid()
        Me.GRD_SetApplication.BringToFront()
        BTN_Select_Workspace.Enabled = False
        BTN_Select_Special.Enabled = False
        SetupCandidateSetApplicationGrid()
        mSaveSet.Image = My.Resources.tl_Common_1004_save
        mSaveAllSets.Image = My.Resources.SaveAs
        BTN_DeleteSet.Image = My.Resources.aft16_Delete
        BTN_RenameSet.Image = My.Resources.aft16_Label_Rename
        BTN_SaveSets.Image = My.Resources.tl_Common_1004_save
        BTN_LoadSets.Image = My.Resources.aft16_load2
        FRM_ButtonHolder.BackColor = SystemColors.Control
        Me.previousSplitLoc = Me.SPL_CandidateSets.SplitPosition
        ' From here on, in EXE_Mode, a failing statement is skipped and loading continues.
        If EXE_Mode Then On Error Resume Next
        Me.SetEnableOnMenuCommands()
        Me.UpdateSelectedRowColors()
        Me.LockStatusChanged()
        FORMSizingPanel.SetNavBarLockText(OptimizationData.PanelLockStatus(2))
        BTN_AssignSet.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.TopCenter
        BTN_AssignSet.ImageOptions.Image = My.Resources.tl_MenuEdit_1116_clear
        Me.PNL_AssignSets.Command.Font = New Font(Me.PNL_AssignSets.Command.Font.Name, Me.PNL_AssignSets.Command.Font.Size, FontStyle.Bold)
        Me.PNL_DefineSets.Command.Font = New Font(Me.PNL_DefineSets.Command.Font.Name, Me.PNL_DefineSets.Command.Font.Size, FontStyle.Bold)
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub
    Private Sub BTN_CreatePipeSizeRangeDataSet_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Opens the mEditSets menu directly under the clicking button. The cast assumes the sender is
    ''' a Button.
    ''' </summary>
    Private Sub BTN_EditRangeSet_Click(sender As Object, e As EventArgs)
        ToolbarEnableItems()
        mEditSets.Show(CType(sender, Control), 0, CType(sender, Button).Height)
    End Sub

    Private Sub BTN_SelectPipes_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub LST_PipeSizeRangeDataSets_SelectedIndexChanged(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Rebuilds GRD_CandidateSets and the mCandSetList menu from the global array. Each set gets a
    ''' level-0 row with RowData = set index, followed by level-1 size rows with RowData -1. Set
    ''' rows are then collapsed, so rebuilding also drops any selection and expansion state.
    ''' </summary>
    Private Sub SetupCandidateSetGrid()
        Dim col As Integer
        Dim row As Integer
        Dim i As Integer
        Dim MaxMaterialWidth As Integer = Integer.MinValue


        ' Clear and resize grids

        ' Blank menu/list of pipe size candidate sets
        mCandSetList.Items.Clear()


        With GRD_CandidateSets
            .Visible = False
            .Clear()
            .Cols = 3
            .Rows = 1
            .FixedCols = 1
            .FixedRows = 1
            .AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
            .ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Column

            row = 0
            .RowHeight(row) = 30
            .TextMatrix(row, grdSetsCol.grdColSetName) = "Set Name"
            .TextMatrix(row, grdSetsCol.grdColSetMaterial) = "Pipe Material"
            .TextMatrix(row, grdSetsCol.grdColSetType) = "Discrete/Continuous"

            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpFontBold, 0, 0, 0, .Cols - 1) = True

            ' Fixed cells are centred and body cells left-aligned for all three columns.
            For col = 0 To 2
                .FixedAlignment(col) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
                .ColAlignment(col) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftCenter
            Next

            For i = 1 To NumberOfProjectPipeSizeRanges
                AddCandidateSetRowToGrid(PipeSizeRange, i, True)
            Next
            ' RowData > 0 marks set rows, and only those are collapsed. The width scan covers size
            ' rows too, so both material names and "size, type" texts in column 1 decide the
            ' column width.
            For row = 1 To .Rows - 1
                If .RowData(row) > 0 Then
                    .IsCollapsed(row) = True
                End If
                If .TextMatrix(row, 1).Length > MaxMaterialWidth Then MaxMaterialWidth = .TextMatrix(row, 1).Length
            Next


            .GridLines = C1.Win.C1FlexGrid.Classic.GridStyleSettings.flexGridFlatHorz
            .OutlineCol = 0
            .OutlineBar = C1.Win.C1FlexGrid.Classic.OutlineBarSettings.flexOutlineBarSymbols
            .FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
            .AutoSizeCols(20)
            ' Width is 5 pixels per character plus 20: a longest text of 12 characters gives 80.
            ' With no body rows MaxMaterialWidth stays at Integer.MinValue, and AutoSizeCols keeps
            ' the width it chose.
            If MaxMaterialWidth <> Integer.MinValue And MaxMaterialWidth > 0 Then
                .ColWidth(1) = (MaxMaterialWidth * 5) + 20
            End If

            ' The current row is the first set if there is one, otherwise the header row.
            If .Rows > 1 Then
                .Row = 1
            Else
                .Row = 0
            End If
            .Col = 0
            .Focus()
            DrawCandidateSetGridLines()

            If Me.ShowContinuousColumn = False Then
                .ColHidden(2) = True
            End If
            .Visible = True
        End With
        Me.SetCandidateSetButtons()

        ' "No Set" is always the last menu item and has no Tag. A separator is added before it
        ' only when set items exist. mCSGPipeList_ItemClicked recognises these items by their
        ' text.
        If mCandSetList.Items.Count > 0 Then mCandSetList.Items.Add(New ToolStripSeparator)
        mCandSetList.Items.Add("No Set")
    End Sub
    ''' <summary>
    ''' Appends one set's rows to GRD_CandidateSets and its item to mCandSetList, reading the set
    ''' from the global PipeSizeRange at setindex. The menu item's Tag holds the set index, which
    ''' the assign menu passes on as the chosen set.
    ''' </summary>
    Private Sub AddCandidateSetRowToGrid(ByRef LocalCandidateSet() As PipeSizeRangeData, ByVal setindex As Integer, ByVal AddNewRow As Boolean)
        Dim i As Integer
        Dim OrigRow As Boolean = True

        Dim row As Integer
        With GRD_CandidateSets
            If AddNewRow Then
                ' major row
                .AddItem("")
                row = .Rows - 1
                .IsSubtotal(row) = True
                .RowOutlineLevel(row) = 0
            End If

            ' common fields
            .TextMatrix(row, grdSetsCol.grdColSetName) = PipeSizeRange(setindex).Name
            .RowData(row) = setindex
            .TextMatrix(row, grdSetsCol.grdColSetMaterial) = PipeSizeRange(setindex).Material
            mCandSetList.Items.Add(PipeSizeRange(setindex).Name)
            mCandSetList.Items(mCandSetList.Items.Count - 1).Tag = setindex
            SetCandidateSetRowSelectedColor(False, row)


            ' DiameterVariation 0 shows "Discrete" and 1 shows "Continuous". Any other value
            ' leaves the type cell blank.
            Select Case PipeSizeRange(setindex).DiameterVariation
                Case 0
                    .TextMatrix(row, grdSetsCol.grdColSetType) = "Discrete"
                Case 1
                    .TextMatrix(row, grdSetsCol.grdColSetType) = "Continuous"
            End Select
            ' OrigRow makes only the first size row carry the right-aligned "Sizes in Set:" label.
            ' A set with zero discrete sizes gets no child rows at all.
            OrigRow = True

            For i = 1 To PipeSizeRange(setindex).NumDiscreteSizes
                .AddItem("")
                row = row + 1
                .IsSubtotal(row) = False
                .RowOutlineLevel(row) = 1
                ' RowData -1 marks a size row. MouseUp refuses to select it, and the combo,
                ' collapse and "collapse all" code skip it.
                .RowData(row) = -1
                If OrigRow Then
                    .TextMatrix(row, 0) = "Sizes in Set:"
                    .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpAlignment, row, 0) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightCenter
                    OrigRow = False
                End If

                ' Each size row shows the size and its type separated by a comma, for example "6,
                ' STD".
                .TextMatrix(row, 1) = PipeSizeRange(setindex).DiscreteSizeList(i).MSize & ", " & PipeSizeRange(setindex).DiscreteSizeList(i).MType
            Next
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds GRD_SetApplication. Row 0 is the header. If common-size groups exist, a "Common
    ''' Size Groups" caption row (RowData 0) is followed by one row per such group (RowData = group
    ''' number). Next comes a "Not in Group" caption and one row per remaining pipe with
    ''' OptimizeFlag 5 and not 1, in ascending pipe Number order (RowData = -pipe index). Group and
    ''' pipe rows call ShowRowSetAssignmentImages, which also writes the shown set back to the
    ''' pipes.
    ''' </summary>
    Private Sub SetupCandidateSetApplicationGrid()
        Dim i As Integer
        Dim J As Integer
        Dim ClassGroupNum As Integer
        Dim Col As Integer
        ' This local MaxPipeIndex hides the global of the same name, so the method qualifies the
        ' global one as GlobalDeclarations.MaxPipeIndex every time.
        Dim MaxPipeIndex As Long
        Dim row As Integer
        Dim AnyPipesNotInGroup As Boolean
        Dim PipeIndex As Integer


        ' PipeProcessed is indexed by pipe index. A pipe is marked once it is covered by a group
        ' row or excluded by its OptimizeFlag, and what is left gets its own row.
        Dim PipeProcessed(GlobalDeclarations.MaxPipeIndex) As Boolean

        ' A sorted table for the pipes in the grid
        Dim PipeKeyTable As New SortedList(Of Integer, Integer)

        ' Build the pipe data grid sorted by pipe tag
        If GlobalDeclarations.MaxPipeIndex > 0 Then
            For i = 1 To GlobalDeclarations.MaxPipeIndex
                PipeKeyTable.Add(PipeObj(i).Number, i)
            Next
        End If

        ' Setup Application List
        With GRD_SetApplication
            .InitRENVEVIAGrid(Me.Name, True)
            .Visible = False
            .FixedCols = 1
            .FixedRows = 1
            .Clear()
            ' With N sets: column 0 for labels, column 1 for "No Set", and N set columns.
            .Cols = 2 + NumberOfProjectPipeSizeRanges
            .Rows = 1
            .AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
            .MergeCells = C1.Win.C1FlexGrid.Classic.MergeSettings.flexMergeFixedOnly
            .HighLight = HighLightEnum.Never
            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpFontBold, 0, 0, 0, .Cols - 1) = True

            ' row is still 0 here, so these calls centre and bold the header row's cells.
            For Col = 0 To 2 + NumberOfProjectPipeSizeRanges - 1
                SetGridCellAlignment(GRD_SetApplication, TextAlignEnum.CenterCenter, row, Col)
                SetGridCellBold(GRD_SetApplication, True, row, Col)
            Next

            ' Define first row for pipes
            row = 0
            .RowHeight(row) = 30
            .TextMatrix(row, 0) = "Pipes"
            .MergeRow(0) = True
            ' MergeRow on row 0 with flexMergeFixedOnly makes the "Candidate Sets" caption span
            ' every set column, including "No Set".
            Dim Rng As C1.Win.C1FlexGrid.CellRange = .GetCellRange(0, 1, 0, 2 + NumberOfProjectPipeSizeRanges - 1)
            Rng.Data = "Candidate Sets"
            .DrawLeftBorder(0, 1, 3)

            ' Second row for pipe groups
            Dim NumPipeGroups As Integer = GetNumCommonSizeGroups(Group_Cls.grouptypeEnum.grouptypeCommonSize)
            If NumPipeGroups > 0 Then
                .AddItem("")
                row += 1
                .TextMatrix(row, 0) = "    Common Size Groups"
                SetGridCellAlignment(GRD_SetApplication, TextAlignEnum.LeftCenter, row, 0)
                ' RowData 0 marks a caption row. Such rows are drawn bold, cannot be selected, are
                ' skipped by set assignment, and are what double-click and the expand/collapse
                ' options toggle.
                .RowData(row) = 0
                .TextMatrix(row, 1) = "No Set"
                ' ColData maps a clicked column to a set index: -1 for "No Set" and i for set i.
                ' Both the Click handler and ShowRowSetAssignmentImages rely on it.
                .ColData(1) = -1
                SetGridCellAlignment(GRD_SetApplication, TextAlignEnum.CenterCenter, row, 1)

                .DrawLeftBorder(row, 1, 3)
                .DrawLeftBorder(row, 2, 1)

                .IsSubtotal(row) = True
                .RowOutlineLevel(row) = 0
                For i = 1 To NumberOfProjectPipeSizeRanges
                    Col = 2 + i - 1
                    .TextMatrix(row, Col) = PipeSizeRange(i).Name
                    .ColData(Col) = i
                    SetGridCellAlignment(GRD_SetApplication, TextAlignEnum.CenterCenter, row, Col)
                Next i

                SetGridCellColor(GRD_SetApplication, ControlPaint.Light(ComponentData.SizingPrefs.SizingColors(GlobalDeclarations.sizingColorsEnum.sizingColorCSG)), row, 0, row, .Cols - 1)
                SetGridFixedBackColor(GRD_SetApplication, ControlPaint.Light(ComponentData.SizingPrefs.SizingColors(GlobalDeclarations.sizingColorsEnum.sizingColorCSG)), row, 0)
                For ClassGroupNum = 1 To ComponentData.WkspGroups.NumGroups
                    If ComponentData.WkspGroups(ClassGroupNum).GroupType = Group_Cls.grouptypeEnum.grouptypeCommonSize Then
                        .AddItem("")
                        row += 1
                        .TextMatrix(row, 0) = "  " & ComponentData.WkspGroups(ClassGroupNum).GroupName
                        SetGridCellAlignment(GRD_SetApplication, TextAlignEnum.LeftCenter, row, 0)
                        .DrawLeftBorder(row, 1, 3)
                        .DrawLeftBorder(row, 2, 1)
                        .IsSubtotal(row) = True
                        .RowOutlineLevel(row) = 1
                        .RowData(row) = ClassGroupNum

                        ' A group's set is read from its first pipe only. An empty group, or one
                        ' whose first pipe names no existing set, shows as "No Set" (-1).
                        If ComponentData.WkspGroups(ClassGroupNum).NumPipes = 0 Then
                            CurrentCandidateSetIndex = -1
                        Else
                            PipeIndex = ComponentData.WkspGroups(ClassGroupNum).PipeIndex(1)
                            CurrentCandidateSetIndex = -1
                            For i = 1 To NumberOfProjectPipeSizeRanges
                                If GlobalDeclarations.PipeObj(PipeIndex).PipeSizeRangeName = PipeSizeRange(i).Name Then
                                    CurrentCandidateSetIndex = i
                                    Exit For
                                End If
                            Next
                        End If
                        ' Besides setting the radio buttons, this writes the chosen set name, or
                        ' "None", to every pipe in the group. Each rebuild therefore gives all
                        ' pipes of a group the set of the group's first pipe.
                        ShowRowSetAssignmentImages(setAssignmentType.byGroup, CurrentCandidateSetIndex, row)
                        For J = 1 To ComponentData.WkspGroups(ClassGroupNum).NumPipes
                            PipeProcessed(ComponentData.WkspGroups(ClassGroupNum).PipeIndex(J)) = True
                        Next J
                    End If
                Next ClassGroupNum
            Else
                ' With no groups, the column-to-set mapping in ColData is still needed for pipe
                ' rows, so it is set here on row 0.
                .ColData(1) = -1
                SetGridCellAlignment(GRD_SetApplication, TextAlignEnum.CenterCenter, row, 1)
                For i = 1 To NumberOfProjectPipeSizeRanges
                    Col = 2 + i - 1
                    .ColData(Col) = i
                    SetGridCellAlignment(GRD_SetApplication, TextAlignEnum.CenterCenter, row, Col)
                Next

            End If


            ' Pipes whose OptimizeFlag is not 5 are marked processed, which keeps them out of the
            ' individual pipe list.
            For PipeIndex = 1 To GlobalDeclarations.MaxPipeIndex
                If GlobalDeclarations.PipeObj(PipeIndex).OptimizeFlag <> 5 Then PipeProcessed(PipeIndex) = True
            Next PipeIndex

            ' Third row, pipes not in any selected group
            AnyPipesNotInGroup = False
            For PipeIndex = 1 To GlobalDeclarations.MaxPipeIndex
                If Not PipeProcessed(PipeIndex) Then
                    If GlobalDeclarations.PipeObj(PipeIndex).OptimizeFlag <> 1 Then
                        AnyPipesNotInGroup = True
                        Exit For
                    End If
                End If
            Next PipeIndex

            ' Only here are the Workspace and Special selection buttons enabled. They act only on
            ' individual pipe rows, and LockStatusChanged checks for this caption row by its text.
            If AnyPipesNotInGroup Then
                BTN_Select_Workspace.Enabled = True
                BTN_Select_Special.Enabled = True
                .AddItem("")
                row += 1
                .TextMatrix(row, 0) = "    Not in Group"
                .RowData(row) = 0
                .TextMatrix(row, 1) = "No Set"
                SetGridCellAlignment(GRD_SetApplication, TextAlignEnum.CenterCenter, row, 1)
                .DrawLeftBorder(row, 1, 3)
                .DrawLeftBorder(row, 2, 1)

                .IsSubtotal(row) = True
                .RowOutlineLevel(row) = 0

                For i = 1 To NumberOfProjectPipeSizeRanges
                    Col = 2 + i - 1
                    .TextMatrix(row, Col) = PipeSizeRange(i).Name
                    SetGridCellAlignment(GRD_SetApplication, TextAlignEnum.CenterCenter, row, Col)
                Next i

                SetGridCellColor(GRD_SetApplication, ComponentData.SizingPrefs.SizingColors(GlobalDeclarations.sizingColorsEnum.sizingColorNotInGroup), row, 0, row, .Cols - 1)
                SetGridFixedBackColor(GRD_SetApplication, ComponentData.SizingPrefs.SizingColors(GlobalDeclarations.sizingColorsEnum.sizingColorNotInGroup), row, 0)
                ' Values are read in key order through a zero-based index, hence i - 1, so rows
                ' follow ascending pipe Number, not pipe index.
                For i = 1 To GlobalDeclarations.MaxPipeIndex
                    J = PipeKeyTable.Values.Item(i - 1)
                    If Not PipeProcessed(J) And Not GlobalDeclarations.PipeObj(J).OptimizeFlag = 1 Then

                        PipeProcessed(J) = True
                        .AddItem("")
                        row += 1
                        .IsSubtotal(row) = True
                        .RowOutlineLevel(row) = 1
                        .TextMatrix(row, 0) = "  " & GlobalDeclarations.PipeObj(J).NumberAndName(True, 1, True)
                        .DrawLeftBorder(row, 1, 3)
                        .DrawLeftBorder(row, 2, 1)
                        ' The pipe index is stored negated: pipe 7 gives RowData -7. Math.Abs or
                        ' negation recovers it, and the sign tells pipe rows from group rows.
                        .RowData(row) = -J
                        CurrentCandidateSetIndex = -1
                        For Col = 1 To NumberOfProjectPipeSizeRanges
                            If GlobalDeclarations.PipeObj(J).PipeSizeRangeName = PipeSizeRange(Col).Name Then
                                CurrentCandidateSetIndex = Col
                                Exit For
                            End If
                        Next
                        ShowRowSetAssignmentImages(setAssignmentType.byIndividualPipe, CurrentCandidateSetIndex, row)
                    End If

                Next
            End If
            ' Centres the radio-button pictures in every cell below row 1, across all columns
            ' except the label column.
            For J = 2 To GRD_SetApplication.Rows - 1
                .Row = J
                For i = 1 To .Cols - 1
                    .Col = i
                    .CellPictureAlignment = C1.Win.C1FlexGrid.Classic.PictureAlignmentSettings.flexPicAlignCenterCenter
                Next i
            Next J

            ' Selection is reset to one False per row, which must happen before any code indexes
            ' RowSelected by the new row numbers.
            RowSelected.Clear()
            For J = 0 To GRD_SetApplication.Rows - 1
                RowSelected.Add(False)
            Next J

            .GridLines = C1.Win.C1FlexGrid.Classic.GridStyleSettings.flexGridFlatHorz
            .OutlineCol = 0
            .OutlineBar = C1.Win.C1FlexGrid.Classic.OutlineBarSettings.flexOutlineBarSymbols
            .FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
            ' The label and "No Set" columns get padding 5 and the set columns padding 20.
            .AutoSizeCols(0, 1, 5)
            .AutoSizeCols(2, .Cols - 1, 20)

            DrawSetApplicationGridLines()
            ' Release the grid
            .Row = 0
            .Col = 0
            .TopRow = 0
            .LeftCol = 0
            .Focus()
            .Visible = True
        End With
    End Sub
    ''' <summary>
    ''' Caption rows (RowData 0) get a bold label, and every body row gets a bottom border under its
    ''' label cell.
    ''' </summary>
    Private Sub DrawSetApplicationGridLines()
        Dim i As Integer
        With GRD_SetApplication
            For i = 1 To .Rows - 1
                If .RowData(i) = 0 Then SetGridCellBold(GRD_SetApplication, True, i, 0)
                .DrawBottomBorder(i, 0, 1)
            Next
        End With
    End Sub
    ''' <summary>
    ''' Draws the borders of the three header cells of GRD_CandidateSets, which the rebuild clears.
    ''' </summary>
    Private Sub DrawCandidateSetGridLines()
        Dim i As Integer
        With GRD_CandidateSets
            For i = 0 To 2
                .DrawRightBorder(0, i, 1)
                .DrawBottomBorder(0, i, -2)
            Next
        End With
    End Sub

    ''' <summary>
    ''' Recolours every GRD_SetApplication row from RowSelected and updates the "Selected: x of y"
    ''' label. A selected row is painted ActiveCaption. An unselected group or pipe row is painted
    ''' light pink from column 1 when its "No Set" radio is checked, otherwise white. Caption rows
    ''' keep their section colour unless selected. y counts selectable rows, so 2 of 5 pipe rows
    ''' selected shows "Selected: 2 of 5".
    ''' </summary>
    Private Sub UpdateSelectedRowColors()
        Dim RowCount As Integer = 0
        For i As Integer = 0 To GRD_SetApplication.Rows - 1
            If Me.RowSelected(i) Then
                RowCount += 1
                ' selected      
                SetGridFixedBackColor(GRD_SetApplication, SystemColors.ActiveCaption, i, 0)
                SetGridCellColor(GRD_SetApplication, SystemColors.ActiveCaption, i, 0, i, Me.GRD_SetApplication.Cols - 1)
            Else
                If Not Me.GRD_SetApplication.RowData(i) = 0 Then
                    RowCount += 1
                    'unselected
                    SetGridFixedBackColor(GRD_SetApplication, SystemColors.Control, i, 0)
                    ' The label cell keeps the Control colour set just above, so only the radio
                    ' columns turn pink.
                    If GetGridRadioButtonState(GRD_SetApplication, i, grdApplySetCol.grdColNotAssigned) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked Then
                        SetGridCellColor(GRD_SetApplication, Color.LightPink, i, grdApplySetCol.grdColNotAssigned, i, GRD_SetApplication.Cols - 1)
                    Else
                        SetGridCellColor(GRD_SetApplication, Color.White, i, 0, i, GRD_SetApplication.Cols - 1)
                    End If
                End If
            End If
        Next
        GRD_SetApplication.Refresh()
        LBL_ShowSelectedCount.Text = "Selected: " & GetNumRowsSelected() & " of " & RowCount
    End Sub

    ''' <summary>
    ''' Clearing the selection also disables BTN_AssignSet, since there is nothing left to assign
    ''' to.
    ''' </summary>
    Private Sub ClearSelectedRows()
        BTN_AssignSet.Enabled = False
        For i As Integer = 0 To GRD_SetApplication.Rows - 1
            Me.RowSelected(i) = False
        Next
        Me.UpdateSelectedRowColors()
    End Sub
    ''' <summary>
    ''' Counts True entries in RowSelected, including entries past the grid's last row if the list
    ''' is longer.
    ''' </summary>
    Private Function GetNumRowsSelected() As Integer
        GetNumRowsSelected = 0
        For Each selected As Boolean In RowSelected
            If selected Then GetNumRowsSelected += 1
        Next
    End Function

    ''' <summary>
    ''' Applies the set whose index matches a column's ColData to one row. That column's radio is
    ''' checked and all others unchecked. The set name, or "None" for a negative index, is written
    ''' to the pipes behind the row. For a group row these are all of the group's pipes. For a pipe
    ''' row they are the pipe plus every pipe GetDependentDesignCasePipeIndicesWithParentPipeTag
    ''' returns for its Number. The Click handler, the assign menu and the grid rebuild all use
    ''' this.
    ''' </summary>
    Private Sub ShowRowSetAssignmentImages(ByVal AssignmentType As setAssignmentType, ByRef CandidateSetIndex As Integer, ByVal CurrentRow As Integer)
        Dim GroupPipeIndex As Integer
        Dim Col As Integer
        Dim ColSetIndex As Integer
        Dim GroupIndex As Integer
        Dim PipeIndex As Integer
        Dim GroupNumPipes As Integer
        Dim SetName As String

        Dim NumGroups As Integer = GetNumCommonSizeGroups(Group_Cls.grouptypeEnum.grouptypeCommonSize)

        With GRD_SetApplication
            Select Case AssignmentType
                Case setAssignmentType.byGroup
                    ' Cyle through all columns for this group checking the radio button  for matching index

                    GroupIndex = .RowData(CurrentRow)
                    GroupNumPipes = ComponentData.WkspGroups(GroupIndex).NumPipes
                    For Col = 1 To .Cols - 1

                        ' A CandidateSetIndex that matches no column's ColData unchecks every
                        ' radio and writes no pipe.
                        ColSetIndex = .ColData(Col)
                        If ColSetIndex = CandidateSetIndex Then
                            'match
                            If CandidateSetIndex < 0 Then SetName = "None" Else SetName = PipeSizeRange(CandidateSetIndex).Name
                            For GroupPipeIndex = 1 To GroupNumPipes
                                PipeIndex = ComponentData.WkspGroups(GroupIndex).PipeIndex(GroupPipeIndex)
                                PipeObj(PipeIndex).PipeSizeRangeName = SetName
                                ' Update pipe cost DBs
                                If Not MouseCol_Apply = 1 And CandidateSetIndex > 0 Then
                                    With PipeObj(PipeIndex)
                                        .ClearAllCostDBs()
                                        For i = 1 To PipeSizeRange(CandidateSetIndex).NumCostDBsUsed
                                            .AddCostDB(PipeSizeRange(CandidateSetIndex).CostDBDesc(i))
                                        Next i
                                    End With
                                End If
                            Next GroupPipeIndex
                            SetGridRadioButtonState(GRD_SetApplication, C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked, CurrentRow, Col)
                        Else
                            SetGridRadioButtonState(GRD_SetApplication, C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked, CurrentRow, Col)
                        End If
                    Next Col

                Case setAssignmentType.byIndividualPipe

                    For Col = 1 To .Cols - 1
                        ColSetIndex = .ColData(Col)
                        If ColSetIndex = CandidateSetIndex Then
                            'match
                            If CandidateSetIndex < 0 Then SetName = "None" Else SetName = PipeSizeRange(CandidateSetIndex).Name
                            ' RowData holds the negated pipe index for pipe rows, so Math.Abs
                            ' recovers it.
                            PipeIndex = Math.Abs(.RowData(CurrentRow))
                            PipeObj(PipeIndex).PipeSizeRangeName = SetName
                            SetGridRadioButtonState(GRD_SetApplication, C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked, CurrentRow, Col)
                            ' Update pipe cost DBs
                            If Not MouseCol_Apply = 1 And CandidateSetIndex > 0 Then
                                With PipeObj(PipeIndex)
                                    .ClearAllCostDBs()
                                    For i = 1 To PipeSizeRange(CandidateSetIndex).NumCostDBsUsed
                                        .AddCostDB(PipeSizeRange(CandidateSetIndex).CostDBDesc(i))
                                    Next i
                                End With
                            End If
                            ' Dependent pipes are found by the parent pipe's Number. They get the
                            ' same set name and, under the same condition, the same cost
                            ' databases.
                            Dim DependentPipeIndices = GetDependentDesignCasePipeIndicesWithParentPipeTag(PipeObj(PipeIndex).Number)
                            For Each indexPipe In DependentPipeIndices
                                PipeObj(indexPipe).PipeSizeRangeName = SetName
                                ' Update pipe cost DBs
                                If Not MouseCol_Apply = 1 And CandidateSetIndex > 0 Then
                                    With PipeObj(indexPipe)
                                        .ClearAllCostDBs()
                                        For i = 1 To PipeSizeRange(CandidateSetIndex).NumCostDBsUsed
                                            .AddCostDB(PipeSizeRange(CandidateSetIndex).CostDBDesc(i))
                                        Next i
                                    End With
                                End If
                            Next
                        Else
                            ' no match
                            SetGridRadioButtonState(GRD_SetApplication, C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked, CurrentRow, Col)
                        End If
                    Next Col
            End Select

            ' During a rebuild RowSelected still holds the previous grid's flags and may be
            ' shorter, so the count is checked before indexing. A selected row keeps its selection
            ' colour.
            If RowSelected.Count > CurrentRow Then
                If RowSelected(CurrentRow) Then
                    Return
                End If
            End If
            ' A row left on "No Set" is painted light pink from column 1 onward. A row with a set
            ' is painted with the window colour.
            If CandidateSetIndex < 0 Then
                SetGridCellColor(GRD_SetApplication, Color.LightPink, CurrentRow, grdApplySetCol.grdColNotAssigned, CurrentRow, .Cols - 1)
            Else
                SetGridCellColor(GRD_SetApplication, SystemColors.Window, CurrentRow, grdApplySetCol.grdColNotAssigned, CurrentRow, .Cols - 1)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Only the Discrete/Continuous column can be edited, and only when the panel is unlocked. Set
    ''' rows get a two-item combo, which ComboCloseUp turns into DiameterVariation. Other rows get
    ''' no combo list.
    ''' </summary>
    Private Sub GRD_CandidateSets_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_CandidateSets.BeforeEdit
        If OptimizationData.PanelLockStatus(2) Then
            e.Cancel = True
            Exit Sub
        End If

        If e.Row = 0 Or e.Col <= grdSetsCol.grdColSetMaterial Then
            e.Cancel = True
            Exit Sub
        End If

        With GRD_CandidateSets
            If .RowData(e.Row) > 0 And e.Col = grdSetsCol.grdColSetType Then
                .ComboList = "Discrete|Continuous"
            Else
                .ComboList = ""
            End If
        End With
    End Sub

    ''' <summary>
    ''' Creates a set in three steps. The user names it, with the lowest unused "Candidate Set N"
    ''' offered as the default. It is appended to the array with discrete type, no sizes, "NA" cost
    ''' descriptions and the single cost DB "%ALL%". CreateCandidateSet_Form then edits it. On OK
    ''' both grids are rebuilt. Otherwise the new set is deleted again, with no prompt because no
    ''' pipe uses it yet.
    ''' </summary>
    Private Sub BTN_NewSet_Click(sender As Object, e As EventArgs) Handles BTN_NewSet.Click
        Dim frm As New CreateCandidateSet_Form
        PNL_DefineSets.Visible = False
        PNL_AssignSets.Visible = False

        Dim NameForm As New General_Textbox_Form
        If EXE_Mode Then On Error Resume Next
        With NameForm
            .Text = "New Candidate Set Name"
            .LBL_Header.Text = "Candidate Set Name:"
            Dim DefaultName As String
            ' GetPipeSizeRangeNumber returns 0 for an unused name. If "Candidate Set 1" and
            ' "Candidate Set 3" exist, the loop stops at 2. With no sets at all the array is
            ' Nothing and the search is skipped.
            If Not PipeSizeRange Is Nothing Then
                Dim SetNumber As Integer = 1
                Do
                    DefaultName = "Candidate Set " & CStr(SetNumber)
                    If GetPipeSizeRangeNumber(DefaultName) = 0 Then Exit Do
                    SetNumber += 1
                Loop
                .TXT_Name.Text = "Candidate Set " & CStr(SetNumber)
            Else
                .TXT_Name.Text = "Candidate Set 1"
            End If

            PNL_AssignSets.Visible = True
            PNL_DefineSets.Visible = True

            Dim DialogResult As DialogResult = .ShowDialog(Me)
            If DialogResult = Windows.Forms.DialogResult.Cancel Then Exit Sub
            ' A blank name after trimming cancels the creation, just like the Cancel button.
            If (.TXT_Name.Text.Trim() = "") Then Exit Sub

            ' The duplicate check compares the trimmed name with each set's name, and the message
            ' shows the name as typed.
            For iSet As Integer = 1 To NumberOfProjectPipeSizeRanges
                If PipeSizeRange(iSet).Name = .TXT_Name.Text.Trim() Then
                    DefaultName = "A Candidate Set with the name " & .TXT_Name.Text & " already exists."
                    ShowMessage(DefaultName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                    Exit Sub
                End If
            Next

            ' The array grows by one and keeps slot 0 unused, so the new set lands at index
            ' NumberOfProjectPipeSizeRanges.
            NumberOfProjectPipeSizeRanges += 1
            ReDim Preserve PipeSizeRange(NumberOfProjectPipeSizeRanges)
            PipeSizeRange(NumberOfProjectPipeSizeRanges).Name = .TXT_Name.Text.Trim()
        End With

        With PipeSizeRange(NumberOfProjectPipeSizeRanges)
            .DiameterVariation = 0
            .NumDiscreteSizes = 0
            .PipeCostDBDesc = "NA"
            .AddLossCostDBDesc = "NA"
            .FlangeCostDBDesc = "NA"
        End With

        ClearAllRangeSetCostDBs(NumberOfProjectPipeSizeRanges)
        AddRangeSetCostDB(NumberOfProjectPipeSizeRanges, "%ALL%")
        ' The form is given the new set's index. The same value is passed to
        ' DeletePipeSizeRangeDataSet if the form is not confirmed.
        Me.CurrentCandidateSetIndex = NumberOfProjectPipeSizeRanges
        Dim MaxIntegerMultiplier As Integer = 10000
        With frm
            .CurrentCandidateSetIndex = Me.CurrentCandidateSetIndex
            .LBL_ConstraintName.Text = PipeSizeRange(NumberOfProjectPipeSizeRanges).Name
            .CMB_PipeMaterials.BindStart()

            ' Uses the same material filter as BTN_EditSet_Click, so the two lists must be changed
            ' together.
            For i = 1 To ComponentData.NumberOfPipeMaterials
                Select Case ComponentData.PipeMaterialList(i).Geometry
                    Case 0, 3, 4
                        .CMB_PipeMaterials.RENVEVIAListAdd(ComponentData.PipeMaterialList(i).Name, i)
                End Select
            Next

            .CMB_PipeMaterials.BindEnd()

            ' The first listed material is preselected, and both the current and previous material
            ' names start with it, so the form begins with no pending material change.
            .CMB_PipeMaterials.SelectedIndex = 0
            .MaterialName = .CMB_PipeMaterials.Text
            .PreviousMaterialName = .CMB_PipeMaterials.Text
            If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Dim NewMaterialName As String = .MaterialName
                SetupCandidateSetGrid()
                SetupCandidateSetApplicationGrid()
                FORMSizingPanel.SetModelSaveFlag()
            Else
                DeletePipeSizeRangeDataSet(Me.CurrentCandidateSetIndex)
            End If
        End With
        Me.PNL_DefineSets.Visible = True
        Me.PNL_AssignSets.Visible = True
    End Sub
    ''' <summary>
    ''' Changes only the row's back colour. Callers set IsSelected themselves.
    ''' </summary>
    Private Sub SetCandidateSetRowSelectedColor(ByRef Selected As Boolean, ByRef localrow As Integer)

        With GRD_CandidateSets
            If Selected Then
                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, localrow, 0, localrow, .Cols - 1) = SystemColors.ActiveCaption
            Else
                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, localrow, 0, localrow, .Cols - 1) = SystemColors.Window
            End If
        End With
    End Sub
    ''' <summary>
    ''' While locked, a click only shows the fading lock icon.
    ''' </summary>
    Private Sub GRD_CandidateSets_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GRD_CandidateSets.Click

        If OptimizationData.PanelLockStatus(2) Then ShowLockNearMouse(gridTypeEnum.Create)

    End Sub

    ''' <summary>
    ''' Applies the picked type to the set behind the edited row. Only set rows are offered the
    ''' combo. Text other than the two options leaves DiameterVariation as it was.
    ''' </summary>
    Private Sub GRD_CandidateSets_ComboCloseUp(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_CandidateSets.ComboCloseUp
        Dim setIndex As Integer
        setIndex = CInt(GRD_CandidateSets.RowData(e.Row))
        With PipeSizeRange(setIndex)
            Select Case GRD_CandidateSets.EditText
                Case "Discrete"
                    .DiameterVariation = 0
                Case "Continuous"
                    .DiameterVariation = 1
            End Select
            GRD_CandidateSets.AutoSizeCol(grdSetsCol.grdColSetType, 20)
        End With
        FORMSizingPanel.SetModelSaveFlag()
    End Sub

    ''' <summary>
    ''' Renames the first selected row. MouseUp never leaves a size row selected, so that row is a
    ''' set row.
    ''' </summary>
    Private Sub BTN_RenameSet_Click(sender As Object, e As EventArgs) Handles BTN_RenameSet.Click
        With GRD_CandidateSets
            For i = 1 To .Rows - 1
                If .IsSelected(i) Then
                    RenamePipeSizeRangeDataSet(i)
                    Exit For
                End If
            Next
        End With

    End Sub

    ''' <summary>
    ''' Double-clicking the hovered set row toggles its size rows. Size and header rows are ignored.
    ''' </summary>
    Private Sub GRD_CandidateSets_DoubleClick(sender As Object, e As EventArgs) Handles GRD_CandidateSets.DoubleClick
        With GRD_CandidateSets
            If Me.GRD_CandidateSets.RowData(Me.MouseRow_Create) > 0 Then
                If .IsCollapsed(MouseRow_Create) Then
                    .IsCollapsed(MouseRow_Create) = False
                Else
                    .IsCollapsed(MouseRow_Create) = True
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' The +7/-7 offset places the lock icon just right of and above the pointer.
    ''' </summary>
    Private Sub GRD_CandidateSets_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_CandidateSets.MouseDown
        MouseX_Create = e.X + 7
        MouseY_Create = e.Y - 7
    End Sub
    Private Sub GRD_CandidateSets_MouseEnterCell(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_CandidateSets.MouseEnterCell
        MouseRow_Create = e.Row
        MouseCol_Create = e.Col
    End Sub
    ''' <summary>
    ''' Single-selection toggle for set rows, active only on the name and material columns and only
    ''' when unlocked. A size row is simply deselected. Clicking a set row clears every selected set
    ''' row, and if the clicked row was one of them it stays cleared. With row 4 selected, clicking
    ''' row 4 leaves nothing selected, and clicking row 7 moves the selection to 7.
    ''' </summary>
    Private Sub GRD_CandidateSets_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_CandidateSets.MouseUp
        Dim PipeRow As Integer
        Dim MouseRowIsSelected As Boolean
        MouseRowIsSelected = False
        If OptimizationData.PanelLockStatus(2) Then Exit Sub
        If MouseRow_Create < 1 Then Exit Sub
        If MouseCol_Create < 2 Then
            With GRD_CandidateSets
                If .RowData(Me.MouseRow_Create) < 0 Then
                    .IsSelected(Me.MouseRow_Create) = False
                Else
                    For PipeRow = 1 To .Rows - 1
                        If .RowData(PipeRow) > 0 Then
                            If .IsSelected(PipeRow) Then
                                .IsSelected(PipeRow) = False
                                SetCandidateSetRowSelectedColor(False, PipeRow)

                                If PipeRow = Me.MouseRow_Create Then MouseRowIsSelected = True
                            End If
                        End If
                    Next PipeRow

                    If Not MouseRowIsSelected Then
                        .IsSelected(MouseRow_Create) = True
                        SetCandidateSetRowSelectedColor(True, Me.MouseRow_Create)
                    End If
                End If
            End With
        End If
        Me.SetCandidateSetButtons()
    End Sub

    ''' <summary>
    ''' Rename, edit and delete are enabled whenever any row of GRD_CandidateSets is selected.
    ''' </summary>
    Private Sub SetCandidateSetButtons()

        If AreCandidateSetRowsSelected() Then
            BTN_RenameSet.Enabled = True
            BTN_EditSet.Enabled = True
            BTN_DeleteSet.Enabled = True
        Else
            BTN_RenameSet.Enabled = False
            BTN_EditSet.Enabled = False
            BTN_DeleteSet.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Stops at the first selected body row. The False assigned first is returned when none is
    ''' found.
    ''' </summary>
    Private Function AreCandidateSetRowsSelected() As Boolean
        AreCandidateSetRowsSelected = False
        Dim row As Integer
        With GRD_CandidateSets
            For row = 1 To .Rows - 1
                If .IsSelected(row) Then
                    Return True
                End If
            Next row
        End With
    End Function

    ''' <summary>
    ''' Returns the RowData of the first selected row. When none is selected it returns the Integer
    ''' default, 0, which SavePipeSizeRangeDataSet treats as "all sets".
    ''' </summary>
    Private Function GetSelectedSetIndex() As Integer
        Dim Row As Integer
        With GRD_CandidateSets
            For Row = 1 To .Rows - 1
                If .IsSelected(Row) Then
                    Return CInt(.RowData(Row))
                End If
            Next Row
        End With
    End Function

    ''' <summary>
    ''' Opens CreateCandidateSet_Form for the first selected set. The form is seeded with the set's
    ''' material and its current sizes. The grids are rebuilt only on OK, so Cancel leaves the
    ''' display as it was.
    ''' </summary>
    Private Sub BTN_EditSet_Click(sender As Object, e As EventArgs) Handles BTN_EditSet.Click
        Dim frm As New CreateCandidateSet_Form
        Dim row As Integer
        If EXE_Mode Then On Error Resume Next
        With GRD_CandidateSets
            For row = 1 To .Rows - 1
                If .IsSelected(row) Then
                    CurrentCandidateSetIndex = .RowData(row)
                    Exit For
                End If
            Next row
        End With

        Dim MaxIntegerMultiplier As Integer = 10000
        With frm
            .CurrentCandidateSetIndex = CurrentCandidateSetIndex
            .LBL_ConstraintName.Text = PipeSizeRange(CurrentCandidateSetIndex).Name
            Dim CurrName As String = PipeSizeRange(CurrentCandidateSetIndex).Material
            Dim NumSizes As Integer = PipeSizeRange(CurrentCandidateSetIndex).NumDiscreteSizes
            .CMB_PipeMaterials.BindStart()
            Dim index As Integer
            For index = 1 To ComponentData.NumberOfPipeMaterials
                Select Case ComponentData.PipeMaterialList(index).Geometry
                    Case 0, 3, 4
                        .CMB_PipeMaterials.RENVEVIAListAdd(ComponentData.PipeMaterialList(index).Name, index)
                End Select
            Next
            .CMB_PipeMaterials.BindEnd()
            ' Preselects the set's stored material, and both MaterialName and PreviousMaterialName
            ' start with it so no change is pending.
            .CMB_PipeMaterials.RENVEVIAListSetSelectedItem(CurrName, True)
            .MaterialName = CurrName
            .PreviousMaterialName = CurrName

            ' Load existing materials into list box 
            Dim NewSizeIndex As Integer
            .LST_PipeDataSet.BindStart()
            For NewSizeIndex = 1 To NumSizes
                Dim SizeInfo As Optimization_Mod.PipeMaterialInfo = PipeSizeRange(CurrentCandidateSetIndex).DiscreteSizeList(NewSizeIndex)
                Dim MSize As String = SizeInfo.MSize
                Dim mType As String = SizeInfo.MType
                Dim strID As String = DBCustom_Mod.GetMaterialID_Feet(CurrName, MSize, mType)
                ' Each size's item value is its material ID times 10000, rounded to Integer by
                ' CInt, so an ID of 1.2345 becomes 12345.
                .LST_PipeDataSet.RENVEVIAListAdd(MSize & ", " & mType, CInt(strID * MaxIntegerMultiplier))
            Next
            .LST_PipeDataSet.BindEnd()

            If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Dim NewMaterialName As String = .MaterialName
                SetupCandidateSetGrid()
                SetupCandidateSetApplicationGrid()
                FORMSizingPanel.SetModelSaveFlag()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Deletes the set of the first selected row. The confirmation, if any, comes from
    ''' DeletePipeSizeRangeDataSet.
    ''' </summary>
    Private Sub BTN_DeleteSet_Click(sender As Object, e As EventArgs) Handles BTN_DeleteSet.Click
        Dim row As Integer
        With GRD_CandidateSets
            For row = 1 To .Rows - 1
                If .IsSelected(row) Then
                    Dim index As Integer = CInt(.RowData(row))
                    DeletePipeSizeRangeDataSet(index)
                    Exit For
                End If
            Next
        End With

    End Sub

    Private Sub GRD_SetApplication_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_SetApplication.BeforeEdit
        ' All edits are graphical; cancel all BeforeEdit events
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Handles clicks in the application grid using the hovered cell. Row 0 shows the mEditSetApp
    ''' menu on a right click and otherwise does nothing. Column 0 updates the row selection. Any
    ''' other column clears the selection and, for a left click on a group or pipe row, assigns that
    ''' column's set to the row.
    ''' </summary>
    Private Sub GRD_SetApplication_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GRD_SetApplication.Click

        If Not GridClickedInValidRegion(Me.GRD_SetApplication, Me.MouseX_Apply, Me.MouseY_Apply) Then Exit Sub

        If OptimizationData.PanelLockStatus(2) Then
            ShowLockNearMouse(gridTypeEnum.Apply)
            Exit Sub
        End If

        Dim row As Integer
        With GRD_SetApplication
            ' Click in row 0
            If Me.MouseRow_Apply = 0 Then
                If Me.RightMouseClick Then
                    SetEnableOnMenuCommands()
                    mEditSetApp.Show(CType(sender, Control), Me.MouseX_Apply, Me.MouseY_Apply)
                Else
                    Return
                End If
                Return
            End If

            'Left Click in Pipes column
            If Me.MouseCol_Apply = 0 Then
                If Me.MouseRow_Apply > 0 Then
                    If Me.RightMouseClick Then
                    ElseIf Me.GRD_SetApplication.RowData(Me.MouseRow_Apply) <> 0 Then
                        ' Shift selects every non-caption row between the anchor and the clicked
                        ' row, inclusive, and keeps earlier selections. With the anchor at 3 and a
                        ' click on 7, rows 3 to 7 are selected. The anchor does not move.
                        If My.Computer.Keyboard.ShiftKeyDown Then
                            Dim FirstRow = Me.PreviousRowSelected
                            Dim LastRow = Me.MouseRow_Apply
                            If (LastRow < FirstRow) Then
                                Dim temp = FirstRow
                                FirstRow = LastRow
                                LastRow = temp
                            End If
                            For row = FirstRow To LastRow
                                If Me.GRD_SetApplication.RowData(row) <> 0 Then
                                    Me.RowSelected(row) = True
                                End If
                            Next row
                        ElseIf My.Computer.Keyboard.CtrlKeyDown Then
                            If Me.RowSelected(Me.MouseRow_Apply) Then
                                Me.RowSelected(Me.MouseRow_Apply) = False
                            Else
                                Me.RowSelected(Me.MouseRow_Apply) = True
                            End If
                            Me.PreviousRowSelected = MouseRow_Apply
                        Else
                            ' A plain click on the only selected row deselects it. Otherwise the
                            ' selection becomes just the clicked row.
                            If Me.RowSelected(Me.MouseRow_Apply) And Me.GetNumRowsSelected < 2 Then
                                Me.RowSelected(Me.MouseRow_Apply) = False
                            Else
                                Me.ClearSelectedRows()
                                Me.RowSelected(Me.MouseRow_Apply) = True
                            End If
                            Me.PreviousRowSelected = Me.MouseRow_Apply
                        End If
                        Me.SetEnableOnMenuCommands()
                    Else : Return
                    End If
                Else : Return

                End If
                ' Only the column 0 path recolours rows here. The other paths recolour through
                ' ClearSelectedRows.
                UpdateSelectedRowColors()
                Return
            End If

            ' Left Click in any other column
            Me.ClearSelectedRows()
            If Me.RightMouseClick Then Return

            ' update pipes for changes, except on header rows
            Dim PipeIndex As Integer = .RowData(Me.MouseRow_Apply)
            If PipeIndex <> 0 Then
                If .RowData(Me.MouseRow_Apply) < 0 Then
                    ShowRowSetAssignmentImages(setAssignmentType.byIndividualPipe, .ColData(Me.MouseCol_Apply), Me.MouseRow_Apply)
                Else
                    ShowRowSetAssignmentImages(setAssignmentType.byGroup, .ColData(Me.MouseCol_Apply), Me.MouseRow_Apply)
                End If
                FORMSizingPanel.SetModelSaveFlag()
            End If
            .Refresh()
            SetOptControlStatus()

        End With

    End Sub
    ''' <summary>
    ''' Returns the default False when no flag is set.
    ''' </summary>
    Private Function RowsAreSelected() As Boolean
        For Each selected As Boolean In Me.RowSelected
            If selected Then Return True
        Next
    End Function
    ''' <summary>
    ''' mAddSelToCandSet and BTN_AssignSet are enabled exactly when rows are selected. With an empty
    ''' menu only mAddSelToCandSet is disabled. SetupCandidateSetGrid always adds "No Set", so the
    ''' menu is normally not empty.
    ''' </summary>
    Private Sub SetEnableOnMenuCommands()

        If Me.mCandSetList.Items.Count <= 0 Then
            mAddSelToCandSet.Enabled = False
            Exit Sub
        End If
        If Me.RowsAreSelected Then
            mAddSelToCandSet.Enabled = True
            BTN_AssignSet.Enabled = True
        Else
            mAddSelToCandSet.Enabled = False
            BTN_AssignSet.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Double-clicking a caption row (RowData 0) expands or collapses its section.
    ''' </summary>
    Private Sub GRD_SetApplication_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GRD_SetApplication.DoubleClick
        With GRD_SetApplication
            If Me.MouseRow_Apply = 0 Then Exit Sub
            If .RowData(Me.MouseRow_Apply) = 0 Then
                If .IsCollapsed(Me.MouseRow_Apply) Then
                    .IsCollapsed(Me.MouseRow_Apply) = False
                Else
                    .IsCollapsed(Me.MouseRow_Apply) = True
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Records the right button and the pointer position before the lock check, so Click still has
    ''' what it needs to place the lock icon. When unlocked, right-pressing the label of a group row
    ''' shows a tooltip at the cell centre listing the group's pipes, and MouseUp hides it.
    ''' </summary>
    Private Sub GRD_SetApplication_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_SetApplication.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            RightMouseClick = True
        End If

        MouseX_Apply = e.X + 7
        MouseY_Apply = e.Y - 7
        If OptimizationData.PanelLockStatus(2) Then Exit Sub

        Dim Group As Integer = GRD_SetApplication.RowData(Me.MouseRow_Apply)
        If Me.MouseCol_Apply = 0 And Group > 0 And e.Button = Windows.Forms.MouseButtons.Right Then
            Dim PipeTagList As String = ""
            UpdateGroupPipeList(Group, PipeTagList)
            PipesInGroupToolTip.Show(PipeTagList, CType(sender, IWin32Window), MouseMenuX, MouseMenuY)
        End If
    End Sub

    ''' <summary>
    ''' Tracks the hovered cell and its centre. A cell with left 100 and width 60 gives MouseMenuX
    ''' 130.
    ''' </summary>
    Private Sub GRD_SetApplication_MouseEnterCell(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_SetApplication.MouseEnterCell
        Me.MouseRow_Apply = e.Row
        Me.MouseCol_Apply = e.Col
        Me.CellLeft = GRD_SetApplication.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpLeft, Me.MouseRow_Apply, Me.MouseCol_Apply)
        Me.CellWidth = GRD_SetApplication.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpWidth, Me.MouseRow_Apply, Me.MouseCol_Apply)
        Me.CellTop = GRD_SetApplication.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpTop, Me.MouseRow_Apply, Me.MouseCol_Apply)
        Me.CellHeight = GRD_SetApplication.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpHeight, Me.MouseRow_Apply, Me.MouseCol_Apply)
        Me.MouseMenuX = CInt(Me.CellLeft + (Me.CellWidth / 2))
        Me.MouseMenuY = CInt(Me.CellTop + (Me.CellHeight / 2))
    End Sub

    ''' <summary>
    ''' Expands all set rows on every CheckedChanged event, without reading the new checked state.
    ''' </summary>
    Private Sub OPT_CandidateSets_All_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_CandidateSets_All.CheckedChanged
        With GRD_CandidateSets
            Dim J As Integer
            For J = 1 To .Rows - 1
                If .RowData(J) > 0 Then .IsCollapsed(J) = False
            Next J
        End With
    End Sub
    Private Sub OPT_CandidateSets_CollapseAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_CandidateSets_CollapseAll.CheckedChanged
        With GRD_CandidateSets
            Dim J As Integer
            For J = 1 To .Rows - 1
                If .RowData(J) > 0 Then .IsCollapsed(J) = True
            Next J
        End With
    End Sub

    ''' <summary>
    ''' Expands or collapses only caption rows (RowData 0), which carry the group and pipe rows
    ''' beneath them in the outline.
    ''' </summary>
    Private Sub OPT_SetApplication_All_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_SetApplication_All.CheckedChanged
        With Me.GRD_SetApplication
            Dim J As Integer
            For J = 1 To .Rows - 1
                If .RowData(J) = 0 Then .IsCollapsed(J) = False
            Next J
        End With
    End Sub

    Private Sub OPT_SetApplication_CollapseAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_SetApplication_CollapseAll.CheckedChanged
        With Me.GRD_SetApplication
            Dim J As Integer
            For J = 1 To .Rows - 1
                If .RowData(J) = 0 Then .IsCollapsed(J) = True
            Next J
        End With
    End Sub

    ''' <summary>
    ''' Builds the tooltip text for a workspace group: one line per pipe, in tag order. Tags and
    ''' pipe indices are copied into 1-based arrays and sorted together so each index follows its
    ''' tag. The lines are joined with CRLF. An empty group yields "No Pipes in Group".
    ''' </summary>
    Private Sub UpdateGroupPipeList(ByRef GroupIndex As Integer, ByRef GroupPipeList As String)
        Dim J As Integer
        Dim PipeIndexOfPipe As Integer

        Dim SortedPipeTag_Int(MaxPipeIndex) As Integer
        Dim SortedPipeIndex_Int(MaxPipeIndex) As Integer

        Dim NumPipesToSort As Integer
        Dim SortString As String = "|"
        GroupPipeList = ""

        If ComponentData.WkspGroups(GroupIndex).NumPipes > 0 Then
            ' The arrays are resized to the group's pipe count before use. Slot 0 stays unused to
            ' match the 1-based group data.
            ReDim SortedPipeTag_Int(ComponentData.WkspGroups(GroupIndex).NumPipes)
            ReDim SortedPipeIndex_Int(ComponentData.WkspGroups(GroupIndex).NumPipes)
            For J = 1 To ComponentData.WkspGroups(GroupIndex).NumPipes
                SortedPipeTag_Int(J) = ComponentData.WkspGroups(GroupIndex).PipeTag(J)
                SortedPipeIndex_Int(J) = ComponentData.WkspGroups(GroupIndex).PipeIndex(J)
            Next J

            NumPipesToSort = ComponentData.WkspGroups(GroupIndex).NumPipes
            CommonSort.Sort_Integer_Array_With_IntegerData(SortedPipeTag_Int, SortedPipeIndex_Int, NumPipesToSort, False)
            For J = 1 To ComponentData.WkspGroups(GroupIndex).NumPipes
                If J > 1 Then GroupPipeList &= vbCrLf
                PipeIndexOfPipe = SortedPipeIndex_Int(J)
                GroupPipeList &= PipeObj(PipeIndexOfPipe).NumberAndName(True, 1, True)
            Next J

        Else
            GroupPipeList = "No Pipes in Group"
        End If

    End Sub

    ''' <summary>
    ''' Ends the right-button state begun in MouseDown and hides the group tooltip if it was opened
    ''' from column 0.
    ''' </summary>
    Private Sub GRD_SetApplication_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_SetApplication.MouseUp
        If Me.MouseCol_Apply = 0 And e.Button = Windows.Forms.MouseButtons.Right Then
            PipesInGroupToolTip.Hide(GRD_SetApplication)
        End If
        Me.RightMouseClick = False
    End Sub

    ''' <summary>
    ''' "Save selected set" is enabled only when a set row is selected, so GetSelectedSetIndex
    ''' returns a real index rather than 0.
    ''' </summary>
    Private Sub BTN_SaveSets_Click(sender As Object, e As EventArgs) Handles BTN_SaveSets.Click
        If AreCandidateSetRowsSelected() Then
            mSaveSet.Enabled = True
        Else
            mSaveSet.Enabled = False
        End If
        mEditSets.Show(CType(sender, Control), 0, CType(sender, Button).Height)
    End Sub

    ''' <summary>
    ''' Routes the menu choice. The selected set or all sets are saved as .dat, and "export" saves
    ''' all sets through the same writer with a .csv extension.
    ''' </summary>
    Private Sub mEditSets_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mEditSets.ItemClicked

        Select Case e.ClickedItem.Name
            Case Me.mSaveSet.Name
                SavePipeSizeRangeDataSet(GetSelectedSetIndex(), "dat")
            Case mSaveAllSets.Name
                SavePipeSizeRangeDataSet(0, "dat")
            Case mExportToExcel.Name
                SavePipeSizeRangeDataSet(0, "csv")
        End Select

    End Sub

    Private Sub BTN_LoadSets_Click(sender As Object, e As EventArgs) Handles BTN_LoadSets.Click
        Me.LoadPipeSizeRangeDataSet()
    End Sub

    ''' <summary>
    ''' Records the splitter position only for moves made by the user, so the expand handler can
    ''' restore it later.
    ''' </summary>
    Private Sub SPL_CandidateSets_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SPL_CandidateSets.SplitterMoved
        If pnlClickFlag = False Then
            previousSplitLoc = Me.SPL_CandidateSets.SplitPosition
        End If

    End Sub

    ''' <summary>
    ''' Contracting the assign panel pushes the splitter to 900 while the define panel is open. The
    ''' flag stops SplitterMoved from recording that position.
    ''' </summary>
    Private Sub PNL_AssignSets_PanelContracted(ByVal p As AFTPanelXpand) Handles PNL_AssignSets.PanelContracted
        Me.pnlClickFlag = True
        If Me.PNL_DefineSets.IsExpanded Then
            Me.SPL_CandidateSets.SplitPosition = 900
        End If
        Me.pnlClickFlag = False

    End Sub

    ''' <summary>
    ''' Re-expanding puts back the last position the user chose, kept in previousSplitLoc.
    ''' </summary>
    Private Sub PNL_AssignSets_PanelExpanded(ByVal p As AFTPanelXpand) Handles PNL_AssignSets.PanelExpanded
        Me.pnlClickFlag = True
        If Me.PNL_DefineSets.IsExpanded Then
            Me.SPL_CandidateSets.SplitPosition = previousSplitLoc
        End If
        Me.pnlClickFlag = False

    End Sub
    ''' <summary>
    ''' Applies the lock flag to the panel's controls. Locking disables every editing and selection
    ''' button and clears the selection. Unlocking re-enables them, leaves rename/edit/delete to the
    ''' current set selection, and enables Workspace/Special only if the grid has a "Not in Group"
    ''' caption row.
    ''' </summary>
    Friend Sub LockStatusChanged()
        If OptimizationData.PanelLockStatus(2) Then
            BTN_NewSet.Enabled = False
            BTN_EditSet.Enabled = False
            BTN_RenameSet.Enabled = False
            BTN_DeleteSet.Enabled = False
            BTN_SaveSets.Enabled = False
            BTN_LoadSets.Enabled = False
            Me.ClearSelectedRows()
            BTN_Select_All.Enabled = False
            BTN_Select_None.Enabled = False
            BTN_Select_Invert.Enabled = False
            BTN_Select_Workspace.Enabled = False
            BTN_Select_Special.Enabled = False
            BTN_AssignSet.Enabled = False
        Else

            BTN_NewSet.Enabled = True
            BTN_SaveSets.Enabled = True
            BTN_LoadSets.Enabled = True
            Me.SetCandidateSetButtons()
            BTN_Select_All.Enabled = True
            BTN_Select_None.Enabled = True
            BTN_Select_Invert.Enabled = True
            For i = 0 To GRD_SetApplication.Rows - 1
                If GRD_SetApplication.TextMatrix(i, 0) = "    Not in Group" Then
                    BTN_Select_Workspace.Enabled = True
                    BTN_Select_Special.Enabled = True
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Moves the shared lock picture into whichever grid was clicked and places it at the stored
    ''' pointer offset. The countdown restarts at 20 so the fade begins fully opaque.
    ''' </summary>
    Private Sub ShowLockNearMouse(ByVal grid As gridTypeEnum)
        LockShowDelay = 20
        PIC_LockMouseIcon.Image = My.Resources.Sizing_16x16_Locked
        If grid = gridTypeEnum.Create Then
            GRD_CandidateSets.Controls.Add(PIC_LockMouseIcon)
            PIC_LockMouseIcon.Location = New Point(MouseX_Create, MouseY_Create)
        ElseIf grid = gridTypeEnum.Apply Then
            GRD_SetApplication.Controls.Add(PIC_LockMouseIcon)
            PIC_LockMouseIcon.Location = New Point(MouseX_Apply, MouseY_Apply)
        End If
        PIC_LockMouseIcon.Visible = True
        TIM_ShowLock.Start()
    End Sub
    Private Sub HideLockNearMouse()
        PIC_LockMouseIcon.Visible = False
    End Sub
    ''' <summary>
    ''' Each tick redraws the icon with alpha floor(LockShowDelay / 20 * 255): 255 at 20, 127 at 10,
    ''' 12 at 1. The icon hides when the count reaches 0.
    ''' </summary>
    Private Sub timer_tick() Handles TIM_ShowLock.Tick
        PIC_LockMouseIcon.Image = Graphics.GetTranslucentImageFromBitmap(My.Resources.Sizing_16x16_Locked, CInt(Math.Floor(LockShowDelay / LockDelayMax * 255)))
        LockShowDelay -= 1
        If LockShowDelay = 0 Then
            TIM_ShowLock.Stop()
            HideLockNearMouse()
        End If
    End Sub

    ''' <summary>
    ''' Assigns the clicked menu set to every selected group row and pipe row. "No Set" becomes
    ''' index -1. Other items pass their Tag, the set index set in AddCandidateSetRowToGrid. Items
    ''' with empty text are ignored, and caption rows are skipped because their RowData is 0. The
    ''' save flag is set even when nothing was selected.
    ''' </summary>
    Private Sub mCSGPipeList_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles mCandSetList.ItemClicked
        Dim noSet As Boolean
        Dim PipeIndex As Integer
        If e.ClickedItem.Text = "" Then Exit Sub
        noSet = False
        If e.ClickedItem.Text = "No Set" Then noSet = True

        Dim Row As Integer
        Dim Col As Integer
        With GRD_SetApplication
            For Row = 1 To .Rows - 1
                If .RowData(Row) > 0 Then
                    If RowSelected(Row) Then
                        ShowRowSetAssignmentImages(setAssignmentType.byGroup, If(noSet, -1, e.ClickedItem.Tag), Row)
                    End If
                ElseIf .RowData(Row) < 0 Then
                    If RowSelected(Row) Then
                        ShowRowSetAssignmentImages(setAssignmentType.byIndividualPipe, If(noSet, -1, e.ClickedItem.Tag), Row)
                    End If

                End If
            Next
        End With
        FORMSizingPanel.SetModelSaveFlag()
    End Sub


    ''' <summary>
    ''' Selects every group and pipe row and leaves caption rows alone. A grid with only its header
    ''' row is left untouched.
    ''' </summary>
    Private Sub BTN_Select_All_Click(sender As Object, e As EventArgs) Handles BTN_Select_All.Click
        If Me.GRD_SetApplication.Rows < 2 Then Exit Sub
        For i As Integer = 0 To Me.RowSelected.Count - 1
            If Not Me.GRD_SetApplication.RowData(i) = 0 Then
                Me.RowSelected(i) = True
            End If
        Next
        UpdateSelectedRowColors()
        SetEnableOnMenuCommands()
    End Sub

    ''' <summary>
    ''' Deselects every non-caption row. The loop runs over RowSelected, which has one entry per
    ''' grid row after a rebuild.
    ''' </summary>
    Private Sub BTN_Select_None_Click(sender As Object, e As EventArgs) Handles BTN_Select_None.Click
        If Me.GRD_SetApplication.Rows < 2 Then Exit Sub
        For i As Integer = 0 To Me.RowSelected.Count - 1
            If Not Me.GRD_SetApplication.RowData(i) = 0 Then
                Me.RowSelected(i) = False
            End If
        Next
        UpdateSelectedRowColors()
        SetEnableOnMenuCommands()
    End Sub

    ''' <summary>
    ''' Flips the selection of every non-caption row.
    ''' </summary>
    Private Sub BTN_Select_Invert_Click(sender As Object, e As EventArgs) Handles BTN_Select_Invert.Click
        If Me.GRD_SetApplication.Rows < 2 Then Exit Sub
        For i As Integer = 0 To Me.RowSelected.Count - 1
            If Not Me.GRD_SetApplication.RowData(i) = 0 Then
                Me.RowSelected(i) = Not Me.RowSelected(i)
            End If
        Next
        UpdateSelectedRowColors()
        SetEnableOnMenuCommands()
    End Sub

    ''' <summary>
    ''' Replaces the selection with the pipes selected in the workspace. Only pipe rows (negative
    ''' RowData) take the pipe's Selected flag, so group rows end up unselected.
    ''' </summary>
    Private Sub BTN_Select_Workspace_Click(sender As Object, e As EventArgs) Handles BTN_Select_Workspace.Click
        Me.ClearSelectedRows()
        Dim PipeIndex As Integer
        With Me.GRD_SetApplication
            For i = 0 To .Rows - 1
                PipeIndex = .RowData(i)
                If PipeIndex < 0 Then Me.RowSelected(i) = PipeObj(-PipeIndex).Selected
            Next
            .Refresh()
        End With
        UpdateSelectedRowColors()
        SetEnableOnMenuCommands()
    End Sub

    ''' <summary>
    ''' Opens the special-selection dialog with the currently selected pipe rows pre-checked, found
    ''' by pipe index in LST_ShowPipes. If the dialog is not cancelled, the selection becomes
    ''' exactly the checked pipes. Group rows are never selected this way.
    ''' </summary>
    Private Sub BTN_Select_Special_Click(sender As Object, e As EventArgs) Handles BTN_Select_Special.Click
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Dim PipeIndex As Integer
        Dim ListIndex As Integer
        Dim frm As New SelectSpecial_Form(False)
        With frm
            .AllowOnlyObjType = 2
            'Initialize all items on dialog from workspace
            For i = 0 To Me.GRD_SetApplication.Rows - 1
                If Me.GRD_SetApplication.RowData(i) < 0 Then
                    If Me.RowSelected(i) Then
                        PipeIndex = -1 * Me.GRD_SetApplication.RowData(i)
                        ListIndex = .LST_ShowPipes.RENVEVIAListGetIndex(PipeIndex)
                        .LST_ShowPipes.SetItemChecked(ListIndex, True)
                    End If
                End If
            Next
            System.Windows.Forms.Cursor.Current = Cursors.Default
            frm.ShowDialog(Me)
            If FormWasCancelled(frm) Then Exit Sub

            Me.ClearSelectedRows()
            For i = 0 To Me.GRD_SetApplication.Rows - 1
                If Me.GRD_SetApplication.RowData(i) < 0 Then
                    PipeIndex = (-1 * Me.GRD_SetApplication.RowData(i))
                    ListIndex = .LST_ShowPipes.RENVEVIAListGetIndex(PipeIndex)
                    If .LST_ShowPipes.GetItemChecked(ListIndex) Then
                        Me.RowSelected(i) = True
                    End If
                End If
            Next
            Me.UpdateSelectedRowColors()
            Me.SetEnableOnMenuCommands()
        End With

    End Sub

    Private Sub BTN_AssignSet_ArrowButtonClick(sender As Object, e As EventArgs) Handles BTN_AssignSet.ArrowButtonClick
        ShowAssignCandSetButtonMenu()
    End Sub

    Private Sub BTN_AssignSet_Click(sender As Object, e As EventArgs) Handles BTN_AssignSet.Click
        ShowAssignCandSetButtonMenu()
    End Sub

    ''' <summary>
    ''' PointToScreen on the empty point gives the button's top-left corner on screen. Adding the
    ''' button height places the menu directly below it.
    ''' </summary>
    Private Sub ShowAssignCandSetButtonMenu()
        Dim ctrlscreepoint As Point
        ctrlscreepoint = BTN_AssignSet.PointToScreen(ctrlscreepoint)
        ctrlscreepoint.Y += BTN_AssignSet.Height
        mCandSetList.Show(ctrlscreepoint)
        mCandSetList.Hide()
        mCandSetList.Show(ctrlscreepoint)
    End Sub
End Class
