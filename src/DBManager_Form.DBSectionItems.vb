' Registers newly connected databases in the connected-database tree and the cost-database list,
' runs the global cost-multiplier grid, and rewrites sections of engineering database text files
' when items are copied, moved or deleted between a source and a target. SetNewConnectedDB appends
' to the 1-based ComponentData.DatabaseObj array, and the array index travels with the tree node
' tag and the cost list value. LST_CostDatabases_SelectedIndexChanged then uses that index to save
' and load multipliers. LoadSourceDBInfo and LoadTargetDBObj must fill TempSourceDBObj,
' TempTargetDBObj and the item lists before ChangeDBSectionItems runs, because it reads the source
' and target item arrays and the checked list entries. ChangeDBSectionItems writes a temp file,
' copies it over the target and reloads the target view.
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid.Classic
Imports AFT
Partial Friend Class DBManager_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds one connected database from its info string and file name. It parses the info, adds a
    ''' tree node whose parent and icon depend on category and source type, marks a fixed set of
    ''' temp fields as connected, then handles the new node as if it had been clicked.
    ''' </summary>
    Private Sub SetNewConnectedDB(ByRef DBInfoString As String, ByRef DBFilename As String)
        Dim nodx As System.Windows.Forms.TreeNode
        Dim istat As Integer
        Dim i As Integer
        Dim ConnectString As String


        ' The count is raised before the ReDim, so the new object always lands at index
        ' NumDatabases and slot 0 is not filled here. For example, with 2 databases connected the
        ' count becomes 3 and the upper bound becomes 3.
        ComponentData.NumDatabases = ComponentData.NumDatabases + 1
        ReDim Preserve ComponentData.DatabaseObj(ComponentData.NumDatabases)
        ComponentData.DatabaseObj(ComponentData.NumDatabases) = New DatabaseObject
        ' ParseDBInfo has to run before the With block, because DBCategory, DBSourceType, FileName
        ' and Description are read from the parsed object.
        Call ComponentData.DatabaseObj(ComponentData.NumDatabases).ParseDBInfo(DBInfoString, DBFilename, False)

        '       Add item to connected database database

        With ComponentData.DatabaseObj(ComponentData.NumDatabases)
            Select Case .DBCategory

                Case DatabaseObject.dbCategoryEnum.dbcategoryEngineering

                    ' Pipe-material engineering databases are placed under the PipeMatDBHeader
                    ' node. All other engineering databases become root nodes.
                    If .DBSourceType = DatabaseObject.dbSourceTypeEnum.dbsourcetypeAFTPipeMat Then

                        nodx = CommonControls.AddNodeToTreeView(Me.TVW_ConnectedDB, PipeMatDBHeader, .FileName, .Description, CommonGraphicsBitmaps.PipeSection, Nothing)
                        ' The tag ties the node to the array slot of the new object.
                        nodx.Tag = CommonStrings.ToSTR(ComponentData.NumDatabases)

                        ' InitTempFields runs before the field loop below, so the connected marks
                        ' are set on freshly initialised fields.
                        Call .InitTempFields()
                        nodx.TreeView.SelectedNode = nodx

                    Else
                        Select Case .DBSourceType
                            Case DatabaseObject.dbSourceTypeEnum.dbsourcetypeLocalUser,
                                 DatabaseObject.dbSourceTypeEnum.dbsourcetypeAFTPipeMat

                                nodx = TVW_ConnectedDB.Nodes.Add(.FileName, .Description, CommonGraphicsBitmaps.Database, CommonGraphicsBitmaps.Database)

                            Case DatabaseObject.dbSourceTypeEnum.dbSourceTypeLibrary
                                nodx = TVW_ConnectedDB.Nodes.Add(.FileName, .Description, CommonGraphicsBitmaps.RemoteDatabase, CommonGraphicsBitmaps.RemoteDatabase)

                            Case Else
                                nodx = TVW_ConnectedDB.Nodes.Add(.FileName, .Description, CommonGraphicsBitmaps.LibraryLink, CommonGraphicsBitmaps.LibraryLink)

                        End Select
                        nodx.Tag = CommonStrings.ToSTR(ComponentData.NumDatabases)
                        Call .InitTempFields()
                        nodx.TreeView.SelectedNode = nodx
                    End If

                    ' Only field indices 1 to 3, 16, 19 and 20 are acted on. Each of them is
                    ' marked connected only when the object's indexed value is above -1. The
                    ' status returned in istat is not checked.
                    For i = 1 To 24
                        Select Case i

                            Case 1 To 3, 16, 19 To 20

                                If ComponentData.DatabaseObj(ComponentData.NumDatabases)(i) > -1 Then
                                    istat = ComponentData.DatabaseObj(ComponentData.NumDatabases).SetTempField(i, DatabaseObject.dbFieldStatusEnum.dbFieldConnected)
                                End If

                        End Select
                    Next

                ' Sub-pressure and cost databases become children of the node keyed by
                ' DBParentFileName, and that parent is expanded so the new child shows.
                Case DatabaseObject.dbCategoryEnum.dbCategorySub_Pressure,
                         DatabaseObject.dbCategoryEnum.dbcategoryCost
                    Select Case .DBSourceType
                        Case DatabaseObject.dbSourceTypeEnum.dbsourcetypeLocalUser
                            nodx = CommonControls.AddNodeToTreeView(Me.TVW_ConnectedDB, .DBParentFileName, .FileName, .Description, CommonGraphicsBitmaps.Pressure, Nothing)

                        Case DatabaseObject.dbSourceTypeEnum.dbSourceTypeLibrary
                            nodx = CommonControls.AddNodeToTreeView(Me.TVW_ConnectedDB, .DBParentFileName, .FileName, .Description, CommonGraphicsBitmaps.Price, Nothing)

                        Case Else
                            nodx = CommonControls.AddNodeToTreeView(Me.TVW_ConnectedDB, .DBParentFileName, .FileName, .Description, CommonGraphicsBitmaps.LibraryLink2, Nothing)

                    End Select
                    nodx.Tag = CommonStrings.ToSTR(ComponentData.NumDatabases)

                    Call .InitTempFields()
                    nodx.Parent.Expand()
                    nodx.TreeView.SelectedNode = nodx

                    ' For these categories only field indices 11 to 14 can be marked connected.
                    For i = 11 To 24
                        Select Case i
                            Case 11 To 14
                                If ComponentData.DatabaseObj(ComponentData.NumDatabases)(i) > -1 Then
                                    istat = ComponentData.DatabaseObj(ComponentData.NumDatabases).SetTempField(i, DatabaseObject.dbFieldStatusEnum.dbFieldConnected)
                                End If

                        End Select
                    Next
                    ' The list entry carries the DatabaseObj index as its value.
                    ' LST_CostDatabases_SelectedIndexChanged reads that value back as
                    ' ActiveCostDBIndex.
                    LST_CostDatabases.RENVEVIAListAdd(ComponentData.DatabaseObj(ComponentData.NumDatabases).Description, ComponentData.NumDatabases)

                ' Input salary databases are root nodes. Only field 15 is marked connected.
                Case DatabaseObject.dbCategoryEnum.dbCategorySub_InputSelary
                    Select Case .DBSourceType
                        Case DatabaseObject.dbSourceTypeEnum.dbsourcetypeLocalUser
                            nodx = TVW_ConnectedDB.Nodes.Add(.FileName, .Description, CommonGraphicsBitmaps.SalaryFile, CommonGraphicsBitmaps.SalaryFile)

                        Case DatabaseObject.dbSourceTypeEnum.dbSourceTypeLibrary
                            nodx = TVW_ConnectedDB.Nodes.Add(.FileName, .Description, CommonGraphicsBitmaps.LibrarySalaryFile, CommonGraphicsBitmaps.LibrarySalaryFile)

                        Case Else
                            nodx = TVW_ConnectedDB.Nodes.Add(.FileName, .Description, CommonGraphicsBitmaps.RemoteSalaryFile, CommonGraphicsBitmaps.RemoteSalaryFile)

                    End Select
                    nodx.Tag = CommonStrings.ToSTR(ComponentData.NumDatabases)

                    Call .InitTempFields()
                    nodx.TreeView.SelectedNode = nodx

                    'Setting the Input Salary as connected by default.
                    For i = 1 To 24
                        Select Case i
                            Case 15
                                If ComponentData.DatabaseObj(ComponentData.NumDatabases)(i) > -1 Then
                                    istat = ComponentData.DatabaseObj(ComponentData.NumDatabases).SetTempField(i, DatabaseObject.dbFieldStatusEnum.dbFieldConnected)
                                End If
                        End Select
                    Next
            End Select
        End With

        With TVW_ConnectedDB
            ' Focus is requested only when the tree can take it, that is, when it is both enabled
            ' and visible.
            If (.Enabled And .Visible) Then .Focus()
        End With

        ' The click handler is called directly with synthetic left-click arguments. This makes the
        ' rest of the form update for the new node exactly as a user click would.
        TVW_ConnectedDB_NodeClick(TVW_ConnectedDB, New TreeNodeMouseClickEventArgs(nodx, MouseButtons.Left, 1, 0, 0))
        nodx = Nothing
        ' Raised for every database added here.
        DataChangedFlag = True

    End Sub

    ''' <summary>
    ''' Shows the add/remove menu just below the button. The add-cost-database item is taken out of
    ''' the menu whenever full cost information is not shown.
    ''' </summary>
    Private Sub BTN_AddRemove_Click(ByVal Sender As Object, ByVal eventArgs As System.EventArgs) Handles _
        BTN_AddRemove.Click

        If Not Optimization_Mod.ShowFullCostInfo() Then
            cmEditAvailableList.Items.Remove(Me.mAddCostDatabase)
        End If
        ' Offsetting by the button height puts the menu's top-left corner at the button's
        ' bottom-left corner.
        cmEditAvailableList.Show(CType(Sender, Control), 0, CType(Sender, Button).Height)

    End Sub

    ''' <summary>
    ''' Resets every editable multiplier cell to 1 and flags the data as changed.
    ''' </summary>
    Private Sub BTN_UserCostUnity_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_UserCostUnity.Click
        SetUserCostMultipliersToUnity()
        DataChangedFlag = True
    End Sub

    ''' <summary>
    ''' F1 is routed to the help button's click handler. A Ctrl+K press matches the first branch and
    ''' never reaches the F1 test.
    ''' </summary>
    Private Sub DatabaseManagerForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        ' Integer division by &H10000 moves the modifier bits down. For example, Shift (&H10000)
        ' gives 1, Control (&H20000) gives 2 and Alt (&H40000) gives 4.
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        If eventArgs.Modifiers = Keys.Control And eventArgs.KeyCode = Keys.K Then
        ElseIf KeyCode = Keys.F1 Then
            BTN_Help_Click(Me.BTN_Help, New System.EventArgs())
        End If

    End Sub

    ''' <summary>
    ''' Every completed cell edit marks the data as changed, whether or not the value differs.
    ''' </summary>
    Private Sub GRD_GlobalMultipliers_AfterEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) _
            Handles GRD_GlobalMultipliers.AfterEdit
        DataChangedFlag = True
    End Sub

    Private Sub GRD_GlobalMultipliers_BeforeEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) _
            Handles GRD_GlobalMultipliers.BeforeEdit

        ' Cells holding "NA" can never be edited. SetUserCostMultipliersToUnity also leaves them
        ' untouched, so an "NA" stays fixed once written.
        If GRD_GlobalMultipliers.get_TextMatrix(eventArgs.Row, eventArgs.Col) = "NA" Then
            eventArgs.Cancel = True
            Exit Sub
        End If

        ' Row 0 and column 0 hold the captions and are locked as well.
        If eventArgs.Col = 0 Or eventArgs.Row = 0 Then eventArgs.Cancel = True

    End Sub

    ''' <summary>
    ''' Rejects non-numeric or non-positive entries in columns 1 to 4 with a message, and cancels
    ''' the edit so the bad text is not committed.
    ''' </summary>
    Private Sub GRD_GlobalMultipliers_ValidateEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.ValidateEditEventArgs) _
            Handles GRD_GlobalMultipliers.ValidateEdit

        Dim Msg As String = "Error validating data."
        Dim NotNumber As Boolean = False
        Dim BadValue As Boolean

        With GRD_GlobalMultipliers

            ' Empty text leaves without cancelling, so clearing a cell is accepted and skips the
            ' numeric checks.
            If String.IsNullOrEmpty(.EditText) Then Exit Sub

            Select Case eventArgs.Col
                Case 1 To 4
                    If Not IsNumeric(.EditText) Then
                        NotNumber = True
                    Else

                        ' The text is converted to Single and compared with zero. For example, "0"
                        ' and "-2" set BadValue, while "0.5" passes.
                        If CommonNumbers.CSingle((.EditText), False, False) <= 0 Then
                            BadValue = True
                        End If
                    End If
            End Select
        End With

        If NotNumber Or BadValue Then
            ' The single-line If/Else gives NotNumber priority. For example, "abc" shows the
            ' real-numbers message and never reaches the zero test.
            If NotNumber Then Msg = "Only real numbers allowed in this field." Else If BadValue Then Msg = "Value must be greater than zero."
            ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
            ' Cancelling rejects the edited value.
            eventArgs.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Switching cost databases saves the multipliers of the previously active index before loading
    ''' those of the newly selected entry. The value read is the DatabaseObj index stored in
    ''' SetNewConnectedDB.
    ''' </summary>
    Private Sub LST_CostDatabases_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_CostDatabases.SelectedIndexChanged

        ' In EXE_Mode any runtime error in this handler is skipped and execution continues with
        ' the next statement.
        If EXE_Mode Then : On Error Resume Next : End If

        If ShowFullCostInfo() = True Then
            ' -1 means nothing is selected. Leaving here keeps ActiveCostDBIndex unchanged, so
            ' nothing is saved over.
            If LST_CostDatabases.SelectedIndex = -1 Then Exit Sub

            ' An index of 0 means no database has been active yet (see SetupGridsAndTables), so
            ' the first selection saves nothing.
            If ActiveCostDBIndex > 0 Then SaveUserCostMultipliers(ActiveCostDBIndex)

            EnableCostDBInfoFields(True)

            ActiveCostDBIndex = LST_CostDatabases.RENVEVIAListSelectedValue()
            LoadUserCostMultipliers(ActiveCostDBIndex)
        End If

    End Sub

    ''' <summary>
    ''' Builds the 4 by 4 multiplier grid. Row 0 and column 0 hold captions, rows 1 to 3 are the
    ''' three cost items, and columns 1 to 3 are the material, installation and maintenance
    ''' multipliers. Nothing is done when full cost information is hidden.
    ''' </summary>
    Private Sub SetupGridsAndTables()

        Dim ColNum As Integer

        If ShowFullCostInfo() = False Then Exit Sub
        With GRD_GlobalMultipliers
            .Cols = 4
            .Rows = 4
            .set_FixedAlignment(0, AlignmentSettings.flexAlignCenterCenter)
            .set_ColAlignment(0, AlignmentSettings.flexAlignLeftCenter)
            ' With 4 columns the loop covers data columns 1 to 3. Column 0 keeps its left
            ' alignment for the item names.
            For ColNum = 1 To .Cols - 1
                .set_FixedAlignment(ColNum, AlignmentSettings.flexAlignCenterCenter)
                .set_ColAlignment(ColNum, AlignmentSettings.flexAlignCenterCenter)
            Next
            .set_TextMatrix(0, 0, "Cost Items")
            .set_TextMatrix(1, 0, "Pipe Materials")
            .set_TextMatrix(2, 0, "Junctions")
            .set_TextMatrix(3, 0, "Fittings/Losses")
            ' Each header caption is the cost type name followed by a line break and "Multiplier",
            ' so the headers take two lines.
            .set_TextMatrix(0, 1, GetObjectiveCostTypeName(optobjCostTypeEnum.optobjCostTypeMaterial, False) & vbCrLf & "Multiplier")
            .set_TextMatrix(0, 2, GetObjectiveCostTypeName(optobjCostTypeEnum.optobjCostTypeInstallation, False) & vbCrLf & "Multiplier")
            .set_TextMatrix(0, 3, GetObjectiveCostTypeName(optobjCostTypeEnum.optobjCostTypeMaintenance, False) & vbCrLf & "Multiplier")
        End With

        CommonControls.SizeGridGeneric(GRD_GlobalMultipliers, 10, 0, False, False)

        ' Starting at 0 keeps the first cost list selection from saving multipliers for a database
        ' that was never loaded.
        ActiveCostDBIndex = 0

    End Sub

    ''' <summary>
    ''' Writes "1" into every data cell that does not hold "NA". Both loops start at 1, so the
    ''' caption row and column stay as they are. In the 4 by 4 grid this covers up to 9 cells.
    ''' </summary>
    Private Function SetUserCostMultipliersToUnity(Optional ByRef ChangeDBSaveFlag As Boolean = True) As Object
        Dim i As Integer
        Dim j As Integer

        With GRD_GlobalMultipliers

            'set grid
            For i = 1 To .Rows - 1
                For j = 1 To .Cols - 1
                    If .get_TextMatrix(i, j) <> "NA" Then
                        .set_TextMatrix(i, j, "1")
                    End If
                Next j
            Next i

        End With

    End Function

    ''' <summary>
    ''' Shows the same-as-parent menu directly below the button.
    ''' </summary>
    Private Sub BTN_SameAsParent_Click(ByVal Sender As Object, ByVal eventArgs As System.EventArgs) Handles BTN_SameAsParent.Click

        cmSameAsParent.Show(CType(Sender, Control), 0, CType(Sender, Button).Height)

    End Sub

    ''' <summary>
    ''' Rewrites one section of the target database file according to Mode. Lines before the section
    ''' header are copied to a temp file. For sections 1 to 3, 19 and 20 the section is rebuilt from
    ''' the in-memory item arrays; for other sections the raw lines are copied or skipped. The rest
    ''' of the file is then appended, the temp file replaces the target, and the target view is
    ''' reloaded.
    ''' </summary>
    Private Sub ChangeDBSectionItems(ByRef Mode As dbmChangeMode, ByRef TargetFileName As String, ByRef SectionID As Integer)

        Dim TempFileName As String
        Dim TempFileNum As Integer
        Dim TargetFileNum As Integer
        Dim TargetCustomID As Integer
        Dim TargetEngSectionID As Integer
        Dim TargetHeader As String
        Dim LineIn As String
        Dim ChangeFileName As String
        Dim ChangeFileNum As Integer

        Dim FoundHeaderFlag As Boolean
        Dim FoundItemFlag As Boolean
        Dim TargetItemNum As Integer
        Dim ItemIndex As Integer
        Dim NumItems As Integer
        Dim ItemNum As Integer
        Dim ItemCount As Integer

        ' In EXE_Mode a failing file operation is skipped rather than stopping the rewrite.
        If EXE_Mode Then : On Error Resume Next : End If

        'Set up target file
        TargetFileNum = FreeFile()
        ' The target is opened read-only and shared, because it is only read here. It is
        ' overwritten later with FileCopy, after it has been closed.
        FileOpen(TargetFileNum, TargetFileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)

        'Setup Temp file
        TempFileName = GetTempFileName(FilePathObj.pathtypeEnum.pathtypeLocalDBConnect)
        TempFileNum = FreeFile()
        FileOpen(TempFileNum, TempFileName, OpenMode.Output)

        'Set up target section header info
        If SectionID > 200 Then
            ' Section IDs above 200 are custom sections under engineering section 2. For example,
            ' 203 gives custom ID 3, and its header comes from AllJctTypeObj.
            TargetCustomID = SectionID - 200
            TargetEngSectionID = 2
            TargetHeader = AllJctTypeObj.GetCustomHeader(TargetCustomID)
        Else
            TargetEngSectionID = SectionID
            TargetCustomID = 0
            ' For built-in sections the header text is taken from the first connected database
            ' object, so DatabaseObj(1) must exist.
            TargetHeader = ComponentData.DatabaseObj(1).GetDBSectionHeader(TargetEngSectionID, False)
        End If

        'Look for target header
        FoundHeaderFlag = False
        ' Lines are copied verbatim until a trimmed, upper-cased line equals the header. The
        ' header line itself is not copied; it is written again later only when the section is
        ' kept. If no header is found, the whole file ends up in the temp file and FoundHeaderFlag
        ' stays False.
        Do Until EOF(TargetFileNum)
            LineIn = LineInput(TargetFileNum)
            If CommonStrings.ToUpperAFT(LineIn.Trim) = CommonStrings.ToUpperAFT(TargetHeader) Then 'Found header
                FoundHeaderFlag = True
                Exit Do
            Else 'Print line to temp file and keep looking
                PrintLine(TempFileNum, LineIn)
            End If
        Loop

        ' Sections 1 to 3, 19 and 20 are rewritten as a header, a "Number = n" line and n data
        ' lines taken from the item arrays. All other sections are handled as raw blocks of lines.
        Select Case TargetEngSectionID
            Case 1 To 3, 19 To 20

                'Get the changed items info
                Select Case Mode
                    Case dbmChangeMode.dbmCopyItems
                        If FoundHeaderFlag Then
                            ' ListDBSectionItems is given the target file positioned just after
                            ' the header and fills the target item count and arrays. The final
                            ' copy loop resumes wherever this call leaves the file.
                            Call ListDBSectionItems(LST_TargetDBItems, TargetFileName, TargetFileNum, TargetEngSectionID, TargetCustomID, NumTargetDBItems, TargetDBDataLine, TargetDBItemName, ItemIndex, True)
                        Else 'Target DB Section is empty
                            ' A missing header means the target section is treated as empty, so
                            ' copied items start at index 1.
                            NumTargetDBItems = 0
                        End If
                    Case dbmChangeMode.dbmEraseMovedItems, dbmChangeMode.dbmDeleteItems, dbmChangeMode.dbmDeleteAllSectionItems
                        If FoundHeaderFlag Then
                            Call ListDBSectionItems(LST_TargetDBItems, TargetFileName, TargetFileNum, TargetEngSectionID, TargetCustomID, NumTargetDBItems, TargetDBDataLine, TargetDBItemName, ItemIndex, False)
                        Else
                        End If
                End Select

                'Adjust target DB section array info; write items to temp file
                Select Case Mode
                    Case dbmChangeMode.dbmCopyItems
                        ' Checked source items are matched by name only against the original
                        ' target items. A name already present is skipped, so the existing target
                        ' line is kept. New lines are appended after the original ones.
                        NumItems = NumTargetDBItems 'Orig # target items
                        For ItemNum = 1 To NumSourceDBItems
                            ' List check indices are 0-based, while the item arrays are 1-based,
                            ' hence ItemNum - 1.
                            If LST_SourceDBItems.GetItemChecked(ItemNum - 1) Then
                                FoundItemFlag = False
                                For TargetItemNum = 1 To NumItems
                                    If TargetDBItemName(TargetItemNum) = SourceDBItemName(ItemNum) Then
                                        FoundItemFlag = True
                                        Exit For
                                    End If
                                Next TargetItemNum
                                If Not FoundItemFlag Then 'Item to be copied to target is not in target DB Section already
                                    NumTargetDBItems = NumTargetDBItems + 1
                                    ReDim Preserve TargetDBDataLine(NumTargetDBItems)
                                    ReDim Preserve TargetDBItemName(NumTargetDBItems)
                                    TargetDBDataLine(NumTargetDBItems) = SourceDBDataLine(ItemNum)
                                    TargetDBItemName(NumTargetDBItems) = SourceDBItemName(ItemNum)
                                End If
                            End If
                        Next ItemNum

                    ' The section is rebuilt from the source item arrays, keeping only unchecked
                    ' items; the target items read above are replaced. For example, 5 source items
                    ' with 2 checked leaves 3 lines.
                    Case dbmChangeMode.dbmEraseMovedItems
                        NumTargetDBItems = 0
                        ReDim TargetDBDataLine(NumSourceDBItems)
                        ReDim TargetDBItemName(NumSourceDBItems)
                        For ItemNum = 1 To NumSourceDBItems
                            If Not LST_SourceDBItems.GetItemChecked(ItemNum - 1) Then 'Item is not set to be moved i.e. is to be left as is
                                NumTargetDBItems = NumTargetDBItems + 1
                                TargetDBDataLine(NumTargetDBItems) = SourceDBDataLine(ItemNum)
                                TargetDBItemName(NumTargetDBItems) = SourceDBItemName(ItemNum)
                            End If
                        Next ItemNum
                    ' Deletes checked target items by compacting in place. ItemCount is the number
                    ' removed so far, and each kept item shifts down by that amount. For example,
                    ' with A, B, C, D and B checked, C moves to 2, D moves to 3, and the count
                    ' becomes 3.
                    Case dbmChangeMode.dbmDeleteItems
                        ItemCount = 0
                        NumItems = NumTargetDBItems 'Orig # target items
                        For TargetItemNum = 1 To NumItems
                            If LST_TargetDBItems.GetItemChecked(TargetItemNum - 1) Then
                                ItemCount = ItemCount + 1
                            Else
                                If ItemCount > 0 Then
                                    TargetDBDataLine(TargetItemNum - ItemCount) = TargetDBDataLine(TargetItemNum)
                                    TargetDBItemName(TargetItemNum - ItemCount) = TargetDBItemName(TargetItemNum)
                                End If
                            End If
                        Next
                        If ItemCount > 0 Then 'At least 1 item was deleted
                            NumTargetDBItems = NumTargetDBItems - ItemCount '# remaining items
                            ' Only the array size changes; the kept items were already moved to
                            ' the front by the loop.
                            ReDim Preserve TargetDBDataLine(NumTargetDBItems)
                            ReDim Preserve TargetDBItemName(NumTargetDBItems)
                        End If
                    ' With the count at zero the write step below emits nothing, so the header and
                    ' all items leave the file.
                    Case dbmChangeMode.dbmDeleteAllSectionItems
                        NumTargetDBItems = 0
                        'Don't include any items in temp file.
                End Select

                'Write temporary target section header and target items to temp file
                If NumTargetDBItems > 0 Then
                    ' When no items remain the header is not written, so the section disappears
                    ' from the file completely.
                    PrintLine(TempFileNum, TargetHeader)
                    ' For example, three items produce the line "Number = 3".
                    LineIn = "Number = " & CommonStrings.ToSTR(NumTargetDBItems)
                    PrintLine(TempFileNum, LineIn)
                    For TargetItemNum = 1 To NumTargetDBItems
                        PrintLine(TempFileNum, TargetDBDataLine(TargetItemNum))
                    Next TargetItemNum
                End If

            Case Else

                'Write target section header info to temp file
                Select Case Mode
                    Case dbmChangeMode.dbmCopyItems
                        ' The raw section lines come from the source database file, which is
                        ' opened shared and read-only.
                        ChangeFileName = TempSourceDBObj.FileName
                        ChangeFileNum = FreeFile()
                        FileOpen(ChangeFileNum, ChangeFileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
                        Call FindHeading(ChangeFileNum, TargetHeader, ItemIndex, True, False) 'Find target file section heading
                        ' A nonzero ItemIndex from FindHeading abandons the change. All files are
                        ' closed and the temp file is deleted, so the target file is left
                        ' unchanged.
                        If ItemIndex <> 0 Then
                            FileClose(ChangeFileNum)
                            FileClose(TargetFileNum)
                            FileClose(TempFileNum)
                            Kill(TempFileName)
                            Exit Sub
                        End If
                        ' The header and then the source lines are copied until an empty line or a
                        ' line starting with "[" is reached. A blank separator line follows.
                        PrintLine(TempFileNum, TargetHeader)
                        Do Until EOF(ChangeFileNum)
                            LineIn = LineInput(ChangeFileNum)
                            ' The empty check must come first, because Substring(0, 1) throws on
                            ' an empty string.
                            If String.IsNullOrEmpty(LineIn) Then Exit Do 'This should be the start of another section or the end of the file
                            If LineIn.Substring(0, 1) = "[" Then Exit Do
                            PrintLine(TempFileNum, LineIn)
                        Loop
                        PrintLine(TempFileNum, "")
                        'Close source DB file
                        FileClose(ChangeFileNum)
                        ' The old target section is skipped. A following "[" header line is
                        ' written so the next section survives. A whitespace-only line ends the
                        ' skip without being written, since a blank separator was already written
                        ' above.
                        If FoundHeaderFlag Then
                            'Advance to next section in target file
                            Do Until EOF(TargetFileNum)
                                LineIn = LineInput(TargetFileNum)
                                If Not String.IsNullOrEmpty(LineIn) Then
                                    If LineIn.Substring(0, 1) = "[" Then
                                        PrintLine(TempFileNum, LineIn)
                                        Exit Do
                                    End If
                                End If
                                If String.IsNullOrWhiteSpace(LineIn) Then
                                    Exit Do
                                End If
                            Loop
                        End If
                    ' The old section is skipped without anything written in its place, which
                    ' removes the section. A following "[" header line is still kept.
                    Case dbmChangeMode.dbmDeleteAllSectionItems, dbmChangeMode.dbmEraseMovedItems
                        If FoundHeaderFlag Then
                            'Advance to next section in target file
                            Do Until EOF(TargetFileNum)
                                LineIn = LineInput(TargetFileNum)
                                If Not String.IsNullOrEmpty(LineIn) Then
                                    If LineIn.Substring(0, 1) = "[" Then
                                        PrintLine(TempFileNum, LineIn)
                                        Exit Do
                                    End If
                                End If
                                If String.IsNullOrWhiteSpace(LineIn) Then
                                    Exit Do
                                End If
                            Loop
                        End If


                End Select
        End Select

        'Write the rest of the lines from target file to temp file
        Do Until EOF(TargetFileNum)
            ' Everything after the handled section is copied unchanged. If the header was never
            ' found, this loop writes nothing and any new section ends up at the end of the file.
            LineIn = LineInput(TargetFileNum)
            PrintLine(TempFileNum, LineIn)
        Loop
        'Close target file, temp file
        FileClose(TargetFileNum)
        ' Both files are closed before FileCopy overwrites the target, because the target was open
        ' for reading.
        FileClose(TempFileNum)

        'Write items to target file
        FileCopy(TempFileName, TargetFileName)
        ' The temp file is deleted only after its contents have replaced the target.
        Kill(TempFileName)

        'Sync target section list
        If Mode <> dbmChangeMode.dbmEraseMovedItems Then
            ' Except after erasing moved items, the target object is rebuilt and the combo entry
            ' whose value equals SectionID is reselected. If the section no longer exists, the
            ' first entry is selected instead.
            Call LoadTargetDBObj(False)
            TargetItemNum = CMB_TargetSection.RENVEVIAListGetIndex(SectionID)
            If TargetItemNum >= 0 Then
                CMB_TargetSection.SelectedIndex = TargetItemNum
            Else
                If CMB_TargetSection.RENVEVIAList.Count > 0 Then CMB_TargetSection.SelectedIndex = 0
            End If
        End If

    End Sub

    ''' <summary>
    ''' Empties the source labels, section combo and item list, and resets SourceDBNum to 0. Each
    ''' list goes through BindStart and BindEnd with nothing added in between.
    ''' </summary>
    Private Sub ClearSourceDBInfo()
        LBL_SourceDBFileName.Text = ""
        LBL_SourceDBTitle.Text = ""
        CMB_SourceSection.BindStart()
        CMB_SourceSection.BindEnd()
        LST_SourceDBItems.BindStart()
        LST_SourceDBItems.BindEnd()
        SourceDBNum = 0
    End Sub
    ''' <summary>
    ''' Empties the target labels and lists and disables the delete buttons. The CheckAddEnable call
    ''' then disables both transfer buttons, because the target file label is now empty.
    ''' </summary>
    Private Sub ClearTargetDBInfo()
        LBL_TargetDBFileName.Text = ""
        LBL_TargetDBTitle.Text = ""
        CMB_TargetSection.BindStart()
        CMB_TargetSection.BindEnd()
        LST_TargetDBItems.BindStart()
        LST_TargetDBItems.BindEnd()
        BTN_DeleteDB.Enabled = False
        BTN_DeleteSection.Enabled = False
        BTN_DeleteTargetItem.Enabled = False
        CheckAddEnable()
    End Sub

    ''' <summary>
    ''' Returns the first 1-based index whose description exactly equals DBDescription, or 0 when
    ''' none matches. Callers therefore treat 0 as "not found".
    ''' </summary>
    Private Function GetAvailableDBIndex(ByRef DBDescription As String) As Integer
        Dim i As Integer
        If EXE_Mode Then : On Error Resume Next : End If
        For i = 1 To NumEngDBs
            If EngDBDescription(i) = DBDescription Then
                GetAvailableDBIndex = i
                Exit Function
            End If
        Next i
        GetAvailableDBIndex = 0

    End Function

    ''' <summary>
    ''' Builds TempSourceDBObj for the chosen source and fills the source section combo. The
    ''' comma-separated connect string has the form
    ''' "0,&lt;description&gt;,&lt;category&gt;,&lt;source type&gt;,None". The current model reads
    ''' from ProjectPathName; any index above esiBrowseOther reads from the matching EngDB arrays.
    ''' The None and browse choices change nothing here.
    ''' </summary>
    Private Sub LoadSourceDBInfo()
        Dim ConnectString As String

        If EXE_Mode Then : On Error Resume Next : End If
        Select Case SourceDBNum
            Case EngDBSourceIndicesEnum.esiCurrentModel 'current model database
                TempSourceDBObj = Nothing
                TempSourceDBObj = New DatabaseObject
                ConnectString = "0"
                ConnectString = ConnectString & "," & "Current Model"
                ConnectString = ConnectString & "," & CommonStrings.ToSTR(DatabaseObject.dbCategoryEnum.dbcategoryEngineering)
                ConnectString = ConnectString & "," & CommonStrings.ToSTR(DatabaseObject.dbSourceTypeEnum.dbsourcetypeModelFile)
                ConnectString = ConnectString & "," & "None"
                Call TempSourceDBObj.ParseDBInfo(ConnectString, ProjectPathName, False)

                ' SwitchFlag is True only while the combo is being filled. Afterwards the first
                ' entry is selected and its handler is called explicitly.
                SwitchFlag = True
                Call TempSourceDBObj.FillDBSections_Combo(CMB_SourceSection, -1, "", False)
                SwitchFlag = False
                If CMB_SourceSection.RENVEVIAList.Count > 0 Then
                    CMB_SourceSection.SelectedIndex = 0
                    Call CMB_SourceSection_SelectedIndexChanged(CMB_SourceSection, New System.EventArgs())
                End If

            Case EngDBSourceIndicesEnum.esiNone 'None

            Case EngDBSourceIndicesEnum.esiBrowseOther 'Browse for template option

            Case Is > EngDBSourceIndicesEnum.esiBrowseOther 'Local database in user's preference file for new model
                TempSourceDBObj = Nothing
                TempSourceDBObj = New DatabaseObject
                ConnectString = "0"
                ConnectString = ConnectString & "," & EngDBDescription(SourceDBNum)
                ConnectString = ConnectString & "," & CommonStrings.ToSTR(DatabaseObject.dbCategoryEnum.dbcategoryEngineering)
                ConnectString = ConnectString & "," & CommonStrings.ToSTR(EngDBSourceType(SourceDBNum))
                ConnectString = ConnectString & "," & "None"
                Call TempSourceDBObj.ParseDBInfo(ConnectString, EngDBFilename(SourceDBNum), False)

                SwitchFlag = True
                Call TempSourceDBObj.FillDBSections_Combo(CMB_SourceSection, -1, "", True)
                SwitchFlag = False
                If CMB_SourceSection.RENVEVIAList.Count > 0 Then
                    CMB_SourceSection.SelectedIndex = 0
                    Call CMB_SourceSection_SelectedIndexChanged(CMB_SourceSection, New System.EventArgs())
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Copy and Move both need a source file, a target file and at least one checked source item.
    ''' Move stays off when the source is the current model, so only copying from it is possible.
    ''' </summary>
    Private Sub CheckAddEnable()

        If String.IsNullOrEmpty(LBL_SourceDBFileName.Text) Or String.IsNullOrEmpty(LBL_TargetDBFileName.Text) Then
            BTN_TransferItems_Copy.Enabled = False
            BTN_TransferItems_Move.Enabled = False
        Else
            If Not CommonControls.IsAtleastOneItemChecked(LST_SourceDBItems) Then
                BTN_TransferItems_Copy.Enabled = False
                BTN_TransferItems_Move.Enabled = False
            Else
                If OPT_SourceDBType_CurrentModel.Checked Then 'Source DB is current model
                    BTN_TransferItems_Copy.Enabled = True
                    BTN_TransferItems_Move.Enabled = False
                Else
                    BTN_TransferItems_Copy.Enabled = True
                    BTN_TransferItems_Move.Enabled = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds TempTargetDBObj from the target labels as a local user engineering database. When
    ''' LoadNewDB is False the file is validated and its sections are listed. When LoadNewDB is True
    ''' both steps are skipped, but delete is still enabled.
    ''' </summary>
    Private Sub LoadTargetDBObj(ByRef LoadNewDB As Boolean)
        Dim ConnectString As String
        Dim MsgString As String
        If EXE_Mode Then : On Error Resume Next : End If
        TempTargetDBObj = Nothing
        TempTargetDBObj = New DatabaseObject

        ConnectString = "0"
        ConnectString = ConnectString & "," & Me.LBL_TargetDBTitle.Text.Trim
        ConnectString = ConnectString & "," & CommonStrings.ToSTR(DatabaseObject.dbCategoryEnum.dbcategoryEngineering)
        ConnectString = ConnectString & "," & CommonStrings.ToSTR(DatabaseObject.dbSourceTypeEnum.dbsourcetypeLocalUser)
        ConnectString = ConnectString & "," & "None"
        Call TempTargetDBObj.ParseDBInfo(ConnectString, (LBL_TargetDBFileName.Text), False)

        If Not LoadNewDB Then
            ' An invalid file clears the target view, so BTN_DeleteDB stays disabled because the
            ' exit comes before it is enabled.
            If Not TempTargetDBObj.IsValidDBFile(True) Then
                MsgString = "This is not a valid engineering database. It does not contain any database sections."
                ShowMessage(MsgString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                Call ClearTargetDBInfo()
                CheckAddEnable()
                TempTargetDBObj = Nothing
                Exit Sub
            End If

            ' As with the source combo, the target combo is filled while SwitchFlag is True, and
            ' the first entry's handler is then called explicitly.
            SwitchFlag = True
            Call TempTargetDBObj.FillDBSections_Combo(CMB_TargetSection, -1, "", True)
            SwitchFlag = False
            If CMB_TargetSection.RENVEVIAList.Count > 0 Then
                CMB_TargetSection.SelectedIndex = 0
                Call CMB_TargetSection_SelectedIndexChanged(CMB_TargetSection, New System.EventArgs())
            End If

        End If

        BTN_DeleteDB.Enabled = True

    End Sub

End Class
