' Adds energy cost and engineering database files to the form's list of available databases,
' removes a selected available database together with the child cost databases under its tree
' node, resets the cost info controls, and copies user cost multipliers from a grid into a
' database object. Each add prompts for a file, rejects missing or already listed files, and
' checks the file through a temporary DatabaseObject built from a comma-separated info line. Only
' a file that passes gets a slot in the 1-based parallel arrays, a tree node, a simulated click,
' and a hand-off of the same info line to SetNewConnectedDB. Removal finds the node's text in the
' engineering, then cost, then energy arrays, enforces the source-type rules, asks for
' confirmation, compacts the arrays, and rebuilds the trees. Every successful add or remove sets
' AvailableChanged.
Option Strict Off
Option Explicit On
Partial Friend Class DBManager_Form
    Inherits System.Windows.Forms.Form

#Region "Energy Cost DBs"
    Private Sub AddEnergyCostDB()
        'Note: energy cost database only
        If EXE_Mode = True Then On Error Resume Next
        Dim Index As Integer
        Dim TempFileName As String
        Dim TempEnergyDBLine As String
        Dim tmpDBName As String
        Dim TempMessage As String
        Dim TempDBObject As DatabaseObject
        Dim TempTreeNode As Windows.Forms.TreeNode
        Dim FileType As Integer

        'NOTE: FileType is dialog box's INDEX value (not the actual dbcategoryEnum value)

        FileType = 5
        TempFileName = PromptForFileName(FileType)
        ' The string "None" from the prompt is treated as a cancel, and the routine leaves without
        ' touching any state.
        If TempFileName = "None" Then Exit Sub
        If FileExists(TempFileName) = False Then
            TempMessage = "The file you requested does not exist."
            Call ShowMessage(TempMessage, MsgBoxStyle.OKOnly, MsgBoxStyle.Exclamation, Me)
            Exit Sub
        End If
        ' Filenames are compared after ToUpperAFT on both sides, so the same path typed with
        ' different letter case counts as a duplicate; entries run from 1 to the count, and
        ' element 0 is never read.
        For Index = 1 To NumEnergyCostDBs
            If ToUpperAFT(EnergyDBFilename(Index)) = ToUpperAFT(TempFileName) Then
                TempMessage = "This energy cost database is already listed as available."
                Call ShowMessage(TempMessage, MsgBoxStyle.OKOnly, MsgBoxStyle.Exclamation, Me)
                Exit Sub
            End If
        Next
        ' A second check runs on the derived database name rather than the path, so a different
        ' file whose name is already in use is also refused; any positive result from GetDBIndex
        ' counts as a match.
        tmpDBName = GetDBName(TempFileName, False)
        If GetDBIndex(tmpDBName) > 0 Then
            TempMessage = "This energy cost database is already listed as available."
            Call ShowMessage(TempMessage, MsgBoxStyle.OKOnly, MsgBoxStyle.Exclamation, Me)
            Exit Sub
        End If

        TempDBObject = New DatabaseObject
        ' The info line holds five comma-separated fields in order: index, name, category, source
        ' code and tag. Category 5 is used here and category 1 in the engineering add, and the
        ' same string is later passed to SetNewConnectedDB so both calls see identical fields.
        TempEnergyDBLine = "0" 'database index
        TempEnergyDBLine = TempEnergyDBLine & "," & GetDBName(TempFileName, False) 'database name
        TempEnergyDBLine = TempEnergyDBLine & "," & ToSTR(5) 'database category
        TempEnergyDBLine = TempEnergyDBLine & "," & ToSTR(4) 'source code
        TempEnergyDBLine = TempEnergyDBLine & "," & "None" 'tag field
        ' ParseDBInfo has to load the line and filename before IsValidDBFile can check the file's
        ' sections. On failure only the temporary object is dropped, and no array or tree has been
        ' changed yet.
        Call TempDBObject.ParseDBInfo(TempEnergyDBLine, TempFileName, False)
        'DatabaseObject will validate the sections in a DB
        If TempDBObject.IsValidDBFile(False) = False Then
            TempMessage = "This is not a valid energy cost database. It does not contain any database sections."
            Call ShowMessage(TempMessage, MsgBoxStyle.OKOnly, MsgBoxStyle.Exclamation, Me)
            TempDBObject = Nothing
            Exit Sub
        End If

        ' The count is raised before ReDim Preserve, so the new upper bound equals the count. For
        ' example, going from 2 to 3 entries resizes each array to indexes 0..3, and the new file
        ' is stored at 3.
        NumEnergyCostDBs = NumEnergyCostDBs + 1
        ReDim Preserve EnergyDBFilename(NumEnergyCostDBs)
        ReDim Preserve EnergyDBDescription(NumEnergyCostDBs)
        ReDim Preserve EnergyDBSourceType(NumEnergyCostDBs)
        EnergyDBFilename(NumEnergyCostDBs) = TempFileName
        EnergyDBDescription(NumEnergyCostDBs) = GetDBName(EnergyDBFilename(NumEnergyCostDBs), False)
        ' Added files always get NetworkUser. RemoveAvailableDB blocks only Network for energy
        ' entries, so files added here can be removed again.
        EnergyDBSourceType(NumEnergyCostDBs) = DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetworkUser 'always network
        ' The filename is the node key, but RemoveAvailableDB later finds the entry by node text,
        ' which is the description.
        TempTreeNode = TVW_AvailableDB.Nodes.Add(EnergyDBFilename(NumEnergyCostDBs), EnergyDBDescription(NumEnergyCostDBs), 8) 'database icon
        With TVW_AvailableDB
            ' Focus is requested only when the tree is both enabled and visible.
            If .Enabled = True And .Visible = True Then .Focus()
        End With
        ' Setting SelectedNode does not raise the mouse-click event, so the NodeClick handler is
        ' called directly with a synthetic single left click to run the same logic a user click
        ' would for the new node.
        TempTreeNode.TreeView.SelectedNode = TempTreeNode
        TVW_AvailableDB_NodeClick(TVW_AvailableDB, New System.Windows.Forms.TreeNodeMouseClickEventArgs(TempTreeNode, _
          System.Windows.Forms.MouseButtons.Left, 1, 0, 0))
        'set the database in the project DB object to this new one selected (but not yet connected)
        Call SetNewConnectedDB(TempEnergyDBLine, TempFileName)
        TempDBObject = Nothing
        TempTreeNode = Nothing
        ' Marks the available list as modified.
        AvailableChanged = True
    End Sub
#End Region
#Region "Engineering DBs"
    Private Sub AddEngineeringDB()
        'Note: eng/hydraulic database only; no component/cost databases are allowed
        If EXE_Mode = True Then On Error Resume Next
        Dim Index As Integer
        Dim TempFileName As String
        Dim TempEngDBLine As String
        Dim tmpDBName As String
        Dim TempMessage As String
        Dim TempDBObject As DatabaseObject
        Dim TempTreeNode As Windows.Forms.TreeNode
        Dim FileType As Integer

        'NOTE: FileType is dialog box's INDEX value (not the actual dbcategoryEnum value)

        FileType = 1
        ' Same flow as the energy add, but with dialog index 1 and the engineering arrays.
        TempFileName = PromptForFileName(FileType)
        If TempFileName = "None" Then Exit Sub
        If FileExists(TempFileName) = False Then
            TempMessage = "The file you requested does not exist."
            Call ShowMessage(TempMessage, MsgBoxStyle.OKOnly, MsgBoxStyle.Exclamation, Me)
            Exit Sub
        End If
        ' The case-insensitive duplicate check is run against the engineering filenames only; the
        ' name check below looks across every kind through GetDBIndex.
        For Index = 1 To NumEngDBs
            If ToUpperAFT(EngDBFilename(Index)) = ToUpperAFT(TempFileName) Then
                TempMessage = "This engineering database is already listed as available."
                Call ShowMessage(TempMessage, MsgBoxStyle.OKOnly, MsgBoxStyle.Exclamation, Me)
                Exit Sub
            End If
        Next
        tmpDBName = GetDBName(TempFileName, False)
        If GetDBIndex(tmpDBName) > 0 Then
            TempMessage = "This engineering database is already listed as available."
            Call ShowMessage(TempMessage, MsgBoxStyle.OKOnly, MsgBoxStyle.Exclamation, Me)
            Exit Sub
        End If

        TempDBObject = New DatabaseObject
        TempEngDBLine = "0" 'database index
        TempEngDBLine = TempEngDBLine & "," & GetDBName(TempFileName, False) 'database name
        TempEngDBLine = TempEngDBLine & "," & ToSTR(1) 'database category
        TempEngDBLine = TempEngDBLine & "," & ToSTR(4) 'source code
        TempEngDBLine = TempEngDBLine & "," & "None" 'tag field
        Call TempDBObject.ParseDBInfo(TempEngDBLine, TempFileName, False)
        'DatabaseObject will validate the sections in a DB
        If TempDBObject.IsValidDBFile(False) = False Then
            TempMessage = "This is not a valid engineering database. It does not contain any database sections."
            Call ShowMessage(TempMessage, MsgBoxStyle.OKOnly, MsgBoxStyle.Exclamation, Me)
            TempDBObject = Nothing
            Exit Sub
        End If

        NumEngDBs = NumEngDBs + 1
        ReDim Preserve EngDBFilename(NumEngDBs)
        ReDim Preserve EngDBDescription(NumEngDBs)
        ReDim Preserve EngDBSourceType(NumEngDBs)
        ' The engineering list keeps a fourth parallel array, which RemoveAvailableDB compacts
        ' along with the other three, so all four must grow and shrink together.
        ReDim Preserve EngDBIsPipeMatType(NumEngDBs)
        EngDBFilename(NumEngDBs) = TempFileName
        EngDBDescription(NumEngDBs) = GetDBName(EngDBFilename(NumEngDBs), False)
        EngDBSourceType(NumEngDBs) = DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetworkUser 'always network (may also add INI entry)
        ' A file added here is never marked as a pipe material type.
        EngDBIsPipeMatType(NumEngDBs) = False
        ' This overload sets both the normal and the selected image index to 1, whereas the energy
        ' add passes a single image index of 8.
        TempTreeNode = TVW_AvailableDB.Nodes.Add(EngDBFilename(NumEngDBs), EngDBDescription(NumEngDBs), 1, 1) 'database icon
        With TVW_AvailableDB
            If .Enabled = True And .Visible = True Then .Focus()
        End With
        TempTreeNode.TreeView.SelectedNode = TempTreeNode
        TVW_AvailableDB_NodeClick(TVW_AvailableDB, New System.Windows.Forms.TreeNodeMouseClickEventArgs(TempTreeNode, _
          System.Windows.Forms.MouseButtons.Left, 1, 0, 0))
        'set the database in the project DB object to this new one selected (but not yet connected)
        Call SetNewConnectedDB(TempEngDBLine, TempFileName)
        TempDBObject = Nothing
        TempTreeNode = Nothing
        AvailableChanged = True
    End Sub
#End Region
#Region "Component Cost DBs"
    ''' <summary>
    ''' Setting is ByRef but is only read. The scale table flag controls and the comment label are
    ''' hidden whatever its value.
    ''' </summary>
    Private Sub EnableCostDBInfoFields(ByRef Setting As Boolean)
        If EXE_Mode = True Then On Error Resume Next

        'Sets the enable property for all controls on the tab page
        LBL_Global.Enabled = Setting
        Call EnableGrid(GRD_GlobalMultipliers, Setting, False)
        ' Disabling clears only the text of the scrollable cells, so fixed header rows and columns
        ' keep their captions and the formatting stays.
        If Setting = False Then GRD_GlobalMultipliers.Clear(C1.Win.C1FlexGrid.Classic.ClearWhereSettings.flexClearScrollable, C1.Win.C1FlexGrid.Classic.ClearWhatSettings.flexClearText)
        BTN_UserCostUnity.Enabled = Setting

        LBL_ScaleTableFlags.Visible = False
        CHK_ScaleTableFlags_PumpPower.Visible = False
        CHK_ScaleTableFlags_ControlValveCv.Visible = False
        LBL_Comment.Visible = False
        If Setting = False Then
            ' Zero is the same value SaveUserCostMultipliers treats as no active cost database,
            ' and the list selection is cleared to match.
            ActiveCostDBIndex = 0
            LST_CostDatabases.SelectedIndex = -1
        End If
    End Sub
#End Region
#Region "Remove DBs"
    Private Sub RemoveAvailableDB()
        If EXE_Mode = True Then On Error Resume Next
        Dim TempString As String
        Dim Index As Integer
        Dim IndexEng, IndexCost, IndexEnergy As Integer
        Dim ChildDBName As String 'child database name
        Dim DBCode As Integer 'database code value
        Dim TempMessage As String
        Dim Result As System.Windows.Forms.DialogResult
        Dim ErrMsg As String
        Dim ParentNode As System.Windows.Forms.TreeNode
        Dim ChildNode As System.Windows.Forms.TreeNode
        Dim i As Integer

        ' With nothing selected in the tree the routine stops before any search or change.
        If TVW_AvailableDB.SelectedNode Is Nothing Then
            TempMessage = "No database selected."
            Call ShowMessage(TempMessage, MsgBoxStyle.OKOnly, MsgBoxStyle.Exclamation, Me)
            Exit Sub
        End If
        ParentNode = TVW_AvailableDB.SelectedNode
        TempString = ParentNode.Text
        ' The internal cost entry is recognised only by this exact node text.
        If TempString = "Kbase Cost Information" Then
            ErrMsg = "You cannot remove the internal Kbase cost database."
            Call ShowMessage(ErrMsg, MsgBoxStyle.OKOnly, MsgBoxStyle.Exclamation, Me)
            Exit Sub
        End If
        ' The search order is engineering, then cost, then energy descriptions, and the first
        ' match wins. If two lists share a description, only the first list's entry is acted on.
        IndexEng = 0
        IndexCost = 0
        IndexEnergy = 0
        'find the index of the node selected and remove from display
        For i = 1 To NumEngDBs
            If EngDBDescription(i) = TempString Then
                IndexEng = i
                Exit For
            End If
        Next
        If IndexEng = 0 Then
            For i = 1 To NumCostDBs
                If CostDBDescription(i) = TempString Then
                    IndexCost = i
                    Exit For
                End If
            Next
        End If
        If IndexEng = 0 And IndexCost = 0 Then
            For i = 1 To NumEnergyCostDBs
                If EnergyDBDescription(i) = TempString Then
                    IndexEnergy = i
                    Exit For
                End If
            Next
        End If
        ' Text that matches no list ends the routine quietly, with nothing removed.
        If IndexEng = 0 And IndexCost = 0 And IndexEnergy = 0 Then Exit Sub
        'should never be zero, but check anyway
        If IndexEng > 0 Then
            ' Engineering entries are refused for Network, Internal and LocalUser sources, while
            ' cost and energy entries are refused only for Network. Any other source type falls
            ' through to the confirmation.
            If EngDBSourceType(IndexEng) = DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetwork Then
                'if the db is on the network, don't allow remove
                ErrMsg = "You cannot remove an external database listed in the network shared Database.lib file."
                Call ShowMessage(ErrMsg, MsgBoxStyle.OKOnly, MsgBoxStyle.Exclamation, Me)
                Exit Sub
            ElseIf EngDBSourceType(IndexEng) = DatabaseObject.dbsourcetypeEnum.dbsourcetypeInternal Or EngDBSourceType(IndexEng) = DatabaseObject.dbsourcetypeEnum.dbsourcetypeLocalUser Then
                'if the db is an internal database, don't allow remove
                ErrMsg = "You cannot remove an internal database."
                Call ShowMessage(ErrMsg, MsgBoxStyle.OKOnly, MsgBoxStyle.Exclamation, Me)
                Exit Sub
            End If
        ElseIf IndexCost > 0 Then
            If CostDBSourceType(IndexCost) = DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetwork Then
                'if the db is on the network, don't allow remove
                ErrMsg = "You cannot remove an external database listed in the network shared Database.lib file."
                Call ShowMessage(ErrMsg, MsgBoxStyle.OKOnly, MsgBoxStyle.Exclamation, Me)
                Exit Sub
            End If
        ElseIf IndexEnergy > 0 Then
            If EnergyDBSourceType(IndexEnergy) = DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetwork Then
                'if the db is on the network, don't allow remove
                ErrMsg = "You cannot remove an external database listed in the network shared Database.lib file."
                Call ShowMessage(ErrMsg, MsgBoxStyle.OKOnly, MsgBoxStyle.Exclamation, Me)
                Exit Sub
            End If
        End If
        Dim TempSB As New Text.StringBuilder
        TempSB.AppendLine("Are you sure you want to remove the following database?")
        TempSB.AppendLine()
        TempSB.AppendLine(TempString)
        TempMessage = TempSB.ToString()
        ' Button2 makes No the default, so pressing Enter does not remove anything.
        Result = ShowMessage(TempMessage, MsgBoxStyle.YesNo, MsgBoxStyle.Exclamation, Me, , MessageBoxDefaultButton.Button2)
        If Result = System.Windows.Forms.DialogResult.No Then Exit Sub
        'Remove all children of the node to be removed. Should have at least one child (might be several).
        'It doesn't seem to work to have one loop just remove the first child of the parent node.
        With TVW_AvailableDB
            ' Each pass takes child 0, because removing a child shifts the rest down. An
            ' index-based loop would skip every second child.
            While ParentNode.Nodes.Count <> 0
                ChildNode = ParentNode.Nodes.Item(0)
                ChildDBName = ChildNode.Text 'database name
                ' The child's Tag holds its 1-based position in the cost arrays and is converted
                ' late-bound under Option Strict Off.
                DBCode = ChildNode.Tag 'database code
                If DBCode > 0 Then
                    'never should be zero, but check anyway (was probably picked up earlier by the message block)
                    For Index = DBCode To NumCostDBs - 1
                        CostDBFilename(Index) = CostDBFilename(Index + 1)
                        CostDBType(Index) = CostDBType(Index + 1)
                        CostDBDescription(Index) = CostDBDescription(Index + 1)
                        CostDBEngLinkFilename(Index) = CostDBEngLinkFilename(Index + 1)
                        CostDBEngLinkDesc(Index) = CostDBEngLinkDesc(Index + 1)
                        CostDBSourceType(Index) = CostDBSourceType(Index + 1)
                    Next

                    NumCostDBs = NumCostDBs - 1
                    'resize all arrays after deleted string
                    ReDim Preserve CostDBFilename(NumCostDBs)
                    ReDim Preserve CostDBType(NumCostDBs)
                    ReDim Preserve CostDBDescription(NumCostDBs)
                    ReDim Preserve CostDBEngLinkFilename(NumCostDBs)
                    ReDim Preserve CostDBEngLinkDesc(NumCostDBs)
                    ReDim Preserve CostDBSourceType(NumCostDBs)
                    ' Sibling Tags above the removed position are lowered by one so they still
                    ' point at the same rows after the shift. For example, a sibling tagged 4
                    ' becomes 3.
                    For i = 0 To ParentNode.Nodes.Count - 1
                        If ParentNode.Nodes.Item(i).Tag > DBCode Then ParentNode.Nodes.Item(i).Tag = ParentNode.Nodes.Item(i).Tag - 1
                    Next
                End If
                ' The child's database object is removed by name before its node is detached.
                Call RemoveDatabaseObject(ChildDBName)
                ChildNode.Remove()
            End While
        End With
        ' After the children are gone, the selected entry's own slot is compacted in whichever
        ' list it was found in. Only one of the three index variables can be nonzero.
        If IndexEng > 0 Then
            For Index = IndexEng To NumEngDBs - 1
                EngDBFilename(Index) = EngDBFilename(Index + 1)
                EngDBDescription(Index) = EngDBDescription(Index + 1)
                EngDBSourceType(Index) = EngDBSourceType(Index + 1)
                EngDBIsPipeMatType(Index) = EngDBIsPipeMatType(Index + 1)
            Next
            NumEngDBs = NumEngDBs - 1
            ReDim Preserve EngDBFilename(NumEngDBs)
            ReDim Preserve EngDBDescription(NumEngDBs)
            ReDim Preserve EngDBSourceType(NumEngDBs)
            ReDim Preserve EngDBIsPipeMatType(NumEngDBs)
        End If
        If IndexCost > 0 Then
            For Index = IndexCost To NumCostDBs - 1
                CostDBFilename(Index) = CostDBFilename(Index + 1)
                CostDBType(Index) = CostDBType(Index + 1)
                CostDBDescription(Index) = CostDBDescription(Index + 1)
                CostDBEngLinkFilename(Index) = CostDBEngLinkFilename(Index + 1)
                CostDBEngLinkDesc(Index) = CostDBEngLinkDesc(Index + 1)
                CostDBSourceType(Index) = CostDBSourceType(Index + 1)
            Next
            NumCostDBs = NumCostDBs - 1
            ReDim Preserve CostDBFilename(NumCostDBs)
            ReDim Preserve CostDBType(NumCostDBs)
            ReDim Preserve CostDBDescription(NumCostDBs)
            ReDim Preserve CostDBEngLinkFilename(NumCostDBs)
            ReDim Preserve CostDBEngLinkDesc(NumCostDBs)
            ReDim Preserve CostDBSourceType(NumCostDBs)
        End If
        If IndexEnergy > 0 Then
            For Index = IndexEnergy To NumEnergyCostDBs - 1
                EnergyDBFilename(Index) = EnergyDBFilename(Index + 1)
                EnergyDBDescription(Index) = EnergyDBDescription(Index + 1)
                EnergyDBSourceType(Index) = EnergyDBSourceType(Index + 1)
            Next
            NumEnergyCostDBs = NumEnergyCostDBs - 1
            ReDim Preserve EnergyDBFilename(NumEnergyCostDBs)
            ReDim Preserve EnergyDBDescription(NumEnergyCostDBs)
            ReDim Preserve EnergyDBSourceType(NumEnergyCostDBs)
        End If
        ' The parent's database object is removed by its node text. The available trees are then
        ' rebuilt from the compacted arrays, the connected database is reloaded, and the
        ' connection buttons are reset.
        Call RemoveDatabaseObject(TempString)
        Call FillAvailableTrees() 'will load cost data from all available databases
        Call LoadConnectedDB()
        AvailableChanged = True
        Call EnableConnectionButtons(0)
    End Sub

    ''' <summary>
    ''' DBIndex is ByRef but only compared. The routine removes the first list item whose Value
    ''' equals it and leaves the cost arrays alone.
    ''' </summary>
    Private Sub RemoveCostDBInfoItem(ByRef DBIndex As Integer)
        If EXE_Mode = True Then On Error Resume Next
        Dim Index As Integer
        With LST_CostDatabases
            For Index = 0 To .RENVEVIAList.Count - 1
                'this does not delete components from the costdb array. That is done above and from the treeview.
                If LST_CostDatabases.RENVEVIAList.Item(Index).Value = DBIndex Then
                    .RENVEVIAList.RemoveAt(Index)
                    ' Exit For is required because the loop bound was fixed at the start. Carrying
                    ' on after RemoveAt would read past the end of the shortened list.
                    Exit For
                End If
            Next
        End With
    End Sub
#End Region
#Region "Save User Cost Defaults"
    ''' <summary>
    ''' Copies the multiplier cells of the grid into the UserCostMultiplier entries of the database
    ''' object at LocalCostDBIndex.
    ''' </summary>
    Private Sub SaveUserCostMultipliers(ByRef LocalCostDBIndex As Integer)
        If EXE_Mode = True Then On Error Resume Next
        'Save the user's cost multipliers for the indicated database.
        Dim Index As Integer
        Dim RowIndex As Integer
        Dim EnumMultiplier As globalmultEnum

        'Only save user defaults for Component / Pipe Mat Cost databases
        If Optimization_Mod.ShowFullCostInfo = False Then Exit Sub
        ' An index of 0 is the no-active-database value set by EnableCostDBInfoFields.
        If LocalCostDBIndex = 0 Then Exit Sub  'no active cost database

        'Loop through the grid storing the multiplier values
        'into the database object.

        With GRD_GlobalMultipliers
            'Do Pipe Material Multipliers first.
            RowIndex = 1
            ' Column numbers start at 1, and each enum value in the range takes the next column.
            ' The first value in the range reads column 1 and the second reads column 2, so the
            ' grid's column order must follow the enum's numeric order.
            Index = 0
            For EnumMultiplier = globalmultEnum.globalmultPipeMaterial To globalmultEnum.globalmultPipeComp
                Index = Index + 1
                ' A cell whose text CSng cannot convert raises an error. In EXE_Mode that
                ' assignment is skipped and the multiplier keeps its previous value.
                DatabaseObj(LocalCostDBIndex).UserCostMultiplier(EnumMultiplier) = CSng(.TextMatrix(RowIndex, Index))
            Next

            'Do Component multipliers next.
            RowIndex = 2
            ' Row 2 holds the component multipliers, mapped with the same column rule as row 1.
            Index = 0
            For EnumMultiplier = globalmultEnum.globalmultJctMaterial To globalmultEnum.globalmultJctComp
                Index = Index + 1
                DatabaseObj(LocalCostDBIndex).UserCostMultiplier(EnumMultiplier) = CSng(.TextMatrix(RowIndex, Index))
            Next

            'Do Frict Loss Accessory (Pipe - Values) multipliers next.
            RowIndex = 3
            ' Row 3 holds the friction-loss accessory multipliers, again mapped from column 1
            ' upward across their enum range.
            Index = 0
            For EnumMultiplier = globalmultEnum.globalmultAddLossMaterial To globalmultEnum.globalmultPipeComp_AddLoss
                Index = Index + 1
                DatabaseObj(LocalCostDBIndex).UserCostMultiplier(EnumMultiplier) = CSng(.TextMatrix(RowIndex, Index))
            Next
        End With 'the cost multipliers grid
    End Sub
#End Region
End Class
