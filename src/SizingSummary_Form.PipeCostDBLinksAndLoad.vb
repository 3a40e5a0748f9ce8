' Builds the cost-library tree and the combined diagram shown on the sizing summary form, and
' handles the form's load, copy, save, help and close buttons. On load, pipes and junctions are
' sorted by number into PipeIndexes and JctIndexes before LoadTrees runs, and
' LoadPipeTypeCostsDBLinks walks PipeIndexes, so tree children appear in pipe-number order.
' LoadTrees fills the constraint, candidate-set, link and cost-library TreeViews first.
' DiagramReload then copies those TreeViews into DiagramTree1's document, hides the roots whose
' checkboxes are cleared, and lays the diagram out. The copy and save buttons refill the hidden
' LST_Summary from the selected tab and write out its item names.
Partial Friend Class SizingSummary_Form
    Inherits System.Windows.Forms.Form

    ''==========================================================================================================
    ''Load a Pipe Type's Cost Database Links into Tree
    ''==========================================================================================================
    Private Sub LoadPipeTypeCostsDBLinks(ByRef DBIndex As Integer, ByRef FieldNum As Integer, ByRef SectionKey As String)
        ' Adds pipe and fitting nodes to TVW_CostDBs under the section node SectionKey for
        ' database DBIndex. FieldNum picks pipe costs or fitting/loss costs, and any other field
        ' adds nothing. Keys are built by appending suffixes to the parent key. With SectionKey
        ' "3-pc", candidate set 2 gets the key "3-pc-rs2", and pipe 7 under it gets "3-pc-rs2-p7".
        Const ProcName As String = "LoadPipeTypeCostsDBLinks"
        Dim PipeCaption As String
        Dim ParentKey As String
        Dim Node As TreeNode
        'Cost Information for a Pipe Type
        Dim ObjectCostKey As String
        Dim PipeIdx As Integer
        Dim AddLossID As Integer
        Dim AddLossTypeIndex As Integer
        Dim AddLossDisplayName As String
        Dim AddLossKey As String
        Dim DBName As String
        Dim j As Integer
        Dim ReqdCand As Integer
        Dim ItemIndex As Integer
        Dim AddLossIndex As Integer
        Dim RS_DBItem As FittingLossItem


        ' In EXE_Mode a failing statement is skipped and execution goes on, so one bad pipe or
        ' cost item does not stop the rest of the tree from loading.
        If EXE_Mode Then On Error Resume Next

        ' The database description is the name matched against candidate sets, pipes and cost
        ' entries below.
        DBName = ComponentData.DatabaseObj(DBIndex).Description

        ' Categories 2 and 3 group pipes under their candidate sets and then add the pipes with
        ' OptimizeFlag 2. Category 4 lists each using pipe directly. Any other category, including
        ' 5, which ShowDatabase admits, adds no children here.
        Select Case ComponentData.DatabaseObj(DBIndex).DBCategory 'options fields
            Case 2, 3
                'To show the cost rules in the optimization summary window, we'll go through all 
                'candidate sets.  For each candidate set that uses this database then we will
                'show the cost rules for each of its candidates.
                'Next we will show all other pipes not optimized that use these cost rules.

                'For each optimized candidate set that uses this cost database
                'For each candidate used by this candidate set.
                For ReqdCand = 1 To NumberOfProjectPipeSizeRanges
                    ' Only candidate sets whose cost rules use this database get a node, and that
                    ' node is the parent of the pipe and fitting entries added for the set.
                    If IsRangeSetCostDBUsed(ReqdCand, DBName) Then
                        ObjectCostKey = SectionKey & "-rs" & ToSTR(ReqdCand)

                        ' The tag carries the candidate set number as text, so the diagram built
                        ' later can tell which set this node stands for.
                        Dim rsTN As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeCandidateSet, CStr(ReqdCand), True)

                        Node = AddNodeToTreeView(TVW_CostDBs, SectionKey, ObjectCostKey, "Candidate Set: " & PipeSizeRange(ReqdCand).Name, 5, Nothing)
                        Node.Tag = rsTN

                        ' PipeIndexes has already been ordered by pipe number in
                        ' SortPipesAndJunctions, so pipes are listed in number order rather than
                        ' storage order.
                        For j = 1 To MaxPipeIndex
                            PipeIdx = PipeIndexes(j)
                            Dim p As Pipe_Cls = PipeObj(PipeIdx)
                            'For pipes in this candidate set, when designonly mode and pipe is discrete sized or ASME dependent.
                            If (p.PipeSizeRangeName = PipeSizeRange(ReqdCand).Name) And (p.IsPipeDiscreteOrDependent) Then
                                ' The caption joins material, size and material type with ", ",
                                ' and that joined text is the lookup key into the pipe cost
                                ' database.
                                PipeCaption = p.Material & ", " & p.Size & ", " & p.MaterialType
                                ParentKey = ObjectCostKey & "-p" & ToSTR(PipeIdx)

                                Select Case FieldNum
                                    Case PipeCostsDBField
                                        ' Both branches add the same pipe-tagged node. A missing
                                        ' cost entry gets the "**no data**" suffix and image 10
                                        ' instead of image 6, so gaps in the library stand out.
                                        If ComponentData.PipeCostDatabase.DoesCostForObjectExist(PipeCaption, ComponentData.DatabaseObj(DBIndex).Description, objtypesEnum.objtypePipe) Then
                                            'create a TagNode object for the pipe tree node
                                            Dim nTN As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypePipe, CStr(PipeIdx), True)

                                            ' The pipe node hangs under the candidate set node,
                                            ' using the "-p" key built above.
                                            Node = AddNodeToTreeView(TVW_CostDBs, ObjectCostKey, ParentKey, p.NumberAndName(True, 1, False), 6, Nothing)
                                            Node.Tag = nTN
                                        Else
                                            'create a TagNode object for the pipe tree node
                                            Dim nTN As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypePipe, CStr(PipeIdx), True)

                                            Node = AddNodeToTreeView(TVW_CostDBs, ObjectCostKey, ParentKey, p.NumberAndName(True, 1, False) & "  **no data**", 10, Nothing)
                                            Node.Tag = nTN
                                        End If


                                    Case FittingLossCostsDBField
                                        ' In fitting/loss mode each loss slot on the pipe is
                                        ' checked, and no separate pipe node is added.
                                        With GlobalDeclarations.PipeObj(PipeIdx).AddLossObj
                                            For AddLossTypeIndex = 1 To .NumAddLosses
                                                ' Only slots whose indexed value is true are listed.
                                                If GlobalDeclarations.PipeObj(PipeIdx).AddLossObj(AddLossTypeIndex) Then
                                                    'This code segment checks to see if this fitting is assigned to this link.
                                                    'A link is generic for a pipe type
                                                    AddLossID = GlobalDeclarations.PipeObj(PipeIdx).AddLossObj.LossID(AddLossTypeIndex)
                                                    ' LossID names the loss in the key and in the cost
                                                    ' lookup, while LossIndex selects the AddLossMgr
                                                    ' item that supplies the display name.
                                                    AddLossIndex = GlobalDeclarations.PipeObj(PipeIdx).AddLossObj.LossIndex(AddLossTypeIndex)
                                                    RS_DBItem = AddLossMgr.AddLossItem(AddLossIndex)
                                                    AddLossDisplayName = RS_DBItem.GetDisplayName(2, False)
                                                    ' The key extends the pipe key with the loss ID.
                                                    ' Pipe 7 with loss 12 under set 2 of section "3-alc"
                                                    ' gives "3-alc-rs2-p7-ali12".
                                                    AddLossKey = ParentKey & "-ali" & ToSTR(AddLossID)

                                                    ' Fitting costs are looked up by the loss ID as text
                                                    ' with objtypeBoth, rather than by the pipe caption.
                                                    If ComponentData.AddLossCostDatabase.DoesCostForObjectExist(ToSTR(AddLossID), ComponentData.DatabaseObj(DBIndex).Description, objtypesEnum.objtypeBoth) Then
                                                        'create a TagNode object for the pipe tree node
                                                        Dim nTN As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypePipe, CStr(PipeIdx), True)

                                                        ' Fitting nodes are attached directly to the
                                                        ' candidate set node. ParentKey was never added as a
                                                        ' node in this mode, so it only serves as a prefix
                                                        ' of AddLossKey.
                                                        Node = AddNodeToTreeView(TVW_CostDBs, ObjectCostKey, AddLossKey, p.NumberAndName(True, 1, False) & " - " & AddLossDisplayName, 7, Nothing)
                                                        Node.Tag = nTN
                                                    Else
                                                        Dim nTN As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypePipe, CStr(PipeIdx), True)

                                                        Node = AddNodeToTreeView(TVW_CostDBs, ObjectCostKey, AddLossKey, p.NumberAndName(True, 1, False) & " - " & AddLossDisplayName & "  **no data**", 10, Nothing)
                                                        Node.Tag = nTN
                                                    End If


                                                End If
                                            Next AddLossTypeIndex
                                        End With


                                End Select
                            End If
                        Next j
                    End If

                Next ReqdCand

                'for pipes not used in an candidate sets
                For j = 1 To MaxPipeIndex
                    ' This second pass covers pipes with OptimizeFlag 2 that use this database,
                    ' whatever candidate set they name.
                    PipeIdx = PipeIndexes(j)
                    With PipeObj(PipeIdx)
                        If .OptimizeFlag = 2 Then
                            If .IsCostDBUsed(DBName) Then

                                ' These pipes sit directly under the section, so their key is
                                ' SectionKey followed by "-p" and the pipe index, for example
                                ' "3-pc-p7".
                                ObjectCostKey = SectionKey & "-p" & ToSTR(PipeIdx)
                                PipeCaption = .Material & ", " & .Size & ", " & .MaterialType

                                Select Case FieldNum
                                    Case PipeCostsDBField
                                        If ComponentData.PipeCostDatabase.DoesCostForObjectExist(PipeCaption, ComponentData.DatabaseObj(DBIndex).Description, objtypesEnum.objtypePipe) Then
                                            'create a TagNode object for the pipe tree node
                                            Dim nTN As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypePipe, CStr(PipeIdx), True)

                                            Node = AddNodeToTreeView(TVW_CostDBs, SectionKey, ObjectCostKey, .NumberAndName(True, 1, False), 6, Nothing)
                                            Node.Tag = nTN
                                        Else
                                            'create a TagNode object for the pipe tree node
                                            Dim nTN As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypePipe, CStr(PipeIdx), True)

                                            Node = AddNodeToTreeView(TVW_CostDBs, SectionKey, ObjectCostKey, .NumberAndName(True, 1, False) & "  **no data**", 10, Nothing)
                                            Node.Tag = nTN
                                        End If


                                    Case FittingLossCostsDBField
                                        With PipeObj(PipeIdx).AddLossObj
                                            For AddLossTypeIndex = 1 To .NumAddLosses
                                                If PipeObj(PipeIdx).AddLossObj(AddLossTypeIndex) Then
                                                    'This code segment checks to see if this fitting is assigned to this link.
                                                    'A link is generic for a pipe type
                                                    AddLossID = PipeObj(PipeIdx).AddLossObj.LossID(AddLossTypeIndex)
                                                    AddLossIndex = GlobalDeclarations.PipeObj(PipeIdx).AddLossObj.LossIndex(AddLossTypeIndex)
                                                    RS_DBItem = AddLossMgr.AddLossItem(AddLossIndex)
                                                    AddLossDisplayName = RS_DBItem.GetDisplayName(2, False)
                                                    ' ObjectCostKey already contains the pipe index
                                                    ' here, so pipe 7 with loss 12 gives
                                                    ' "3-alc-p7-ali12".
                                                    AddLossKey = ObjectCostKey & "-ali" & ToSTR(AddLossID)

                                                    If ComponentData.AddLossCostDatabase.DoesCostForObjectExist(ToSTR(AddLossID), ComponentData.DatabaseObj(DBIndex).Description, objtypesEnum.objtypeBoth) Then
                                                        'create a TagNode object for the pipe tree node
                                                        Dim nTN As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypePipe, CStr(PipeIdx), True)

                                                        ' Without a candidate set, fitting nodes attach
                                                        ' directly to the section node.
                                                        Node = AddNodeToTreeView(TVW_CostDBs, SectionKey, AddLossKey, PipeObj(PipeIdx).NumberAndName(True, 1, False) & " - " & AddLossDisplayName, 7, Nothing)
                                                        Node.Tag = nTN
                                                    Else
                                                        Dim nTN As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypePipe, CStr(PipeIdx), True)

                                                        Node = AddNodeToTreeView(TVW_CostDBs, SectionKey, AddLossKey, PipeObj(PipeIdx).NumberAndName(True, 1, False) & " - " & AddLossDisplayName & "  **no data**", 10, Nothing)
                                                        Node.Tag = nTN
                                                    End If
                                                End If
                                            Next AddLossTypeIndex
                                        End With


                                End Select
                            End If
                        End If
                    End With
                Next j


            ' For category 4, the caption shown after the pipe's number and name depends on
            ' OptimizeFlag. Above 2 with a known size range, it names the common size group.
            ' Exactly 2 uses the material caption. Otherwise it stays empty.
            Case 4
                '. . . for each pipe that uses this cost database,
                For j = 1 To MaxPipeIndex
                    PipeIdx = PipeIndexes(j)
                    PipeCaption = ""
                    With PipeObj(PipeIdx)
                        If .OptimizeFlag > 2 Then
                            ' A non-positive result means no range of that name was found, so the
                            ' caption stays empty.
                            ReqdCand = GetPipeSizeRangeNumber(.PipeSizeRangeName)
                            If ReqdCand > 0 Then
                                PipeCaption = "Common Size Group: " & .PipeSizeRangeName
                            End If
                        ElseIf .OptimizeFlag = 2 Then
                            PipeCaption = .Material & ", " & .Size & ", " & .MaterialType
                        End If
                    End With
                    If PipeObj(PipeIdx).IsCostDBUsed(DBName) Then
                        ' "None" marks that no matching cost item has been found yet. The pipe is
                        ' added only if a K base cost item in this database is tagged to it.
                        ParentKey = "None"
                        Select Case FieldNum
                            Case PipeCostsDBField
                                With ComponentData.PipeCostDatabase
                                    For ItemIndex = 1 To .NumberOfCostItems
                                        ' Every cost item in the chosen library is scanned. Items
                                        ' count only when they are K base costs that belong to
                                        ' this database index.
                                        If .CostItem(ItemIndex).IsKBaseCost And .CostItem(ItemIndex).CostDBIndex = DBIndex Then
                                            ' The first item whose tag resolves to this pipe sets
                                            ' the key, and Exit For ends the scan, so a pipe is
                                            ' added at most once per database.
                                            If PipeIdx = PipeIndexFromTag(.CostItem(ItemIndex).ObjTag) Then
                                                ParentKey = SectionKey & "-p" & ToSTR(PipeIdx)

                                                Exit For
                                            End If
                                        End If
                                    Next ItemIndex
                                End With


                            Case FittingLossCostsDBField
                                With ComponentData.AddLossCostDatabase
                                    For ItemIndex = 1 To .NumberOfCostItems
                                        If .CostItem(ItemIndex).IsKBaseCost And .CostItem(ItemIndex).CostDBIndex = DBIndex Then
                                            If PipeIdx = PipeIndexFromTag(.CostItem(ItemIndex).ObjTag) Then
                                                ParentKey = SectionKey & "-p" & ToSTR(PipeIdx)
                                                Exit For
                                            End If
                                        End If
                                    Next ItemIndex
                                End With

                        End Select

                        ' When the caption is empty the label ends in " - " with nothing after it.
                        If ParentKey <> "None" Then
                            Dim nTN As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypePipe, CStr(PipeIdx), True)

                            Node = AddNodeToTreeView(TVW_CostDBs, SectionKey, ParentKey, PipeObj(PipeIdx).NumberAndName(True, 1, False) & " - " & PipeCaption, 6, Nothing)
                            Node.Tag = nTN
                        End If
                    End If
                Next j


        End Select
        Node = Nothing

    End Sub
    ''==========================================================================================================
    ''Show Databases List on Tree
    ''==========================================================================================================
    Private Sub ShowDatabase()
        ' Rebuilds TVW_CostDBs from scratch. It adds one root per database of category 2 to 5, a
        ' section node for each connected cost field that has links, and then the linked objects
        ' under each section.
        Const ProcName As String = "ShowDatabase"
        Dim SectionKey As String
        Dim ParentKey As String
        Dim Node As TreeNode
        Dim Index As Integer
        Dim FieldNum As Integer

        If EXE_Mode Then On Error Resume Next

        ' Nodes are cleared first because every key is rebuilt from the database index, and a
        ' second load would otherwise produce duplicate keys.
        TVW_CostDBs.Nodes.Clear()
        ' All image numbers passed below index into CostDBIcons: 0 for databases, 1 for pipe
        ' costs, 2 for junction costs, 3 for fitting costs, 9 for energy costs, and 5, 6, 7 and 10
        ' for child entries.
        TVW_CostDBs.ImageList = CostDBIcons

        For Index = 1 To ComponentData.NumDatabases
            If ComponentData.DatabaseObj(Index).DBCategory = 2 Or ComponentData.DatabaseObj(Index).DBCategory = 3 _
                Or ComponentData.DatabaseObj(Index).DBCategory = 4 Or ComponentData.DatabaseObj(Index).DBCategory = 5 Then
                'For Optimization, we only care about SizeCost Assign Databases.

                ParentKey = ToSTR(Index)
                Dim databaseNodeTN As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeDatabases, ParentKey, True)

                ' The root key is the database index as text, for example "3", and every section
                ' and child key below starts with it.
                Node = TVW_CostDBs.Nodes.Add(ParentKey, ComponentData.DatabaseObj(Index).Description, 0, 0)
                Node.Tag = databaseNodeTN

                With ComponentData.DatabaseObj(Index)
                    For FieldNum = 1 To .NumberOfFields
                        ' Fields the database does not connect are skipped.
                        If .IsDBFieldConnected(FieldNum) Then
                            Select Case FieldNum
                                Case JctCostsDBField 'junctions cost
                                    ' A section node is added only when the check finds links, so
                                    ' empty sections never appear.
                                    If CheckJctCostsDBLinks(Index, FieldNum) Then
                                        SectionKey = ParentKey & "-jc"

                                        Dim jctTN As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeDatabaseJunctionCosts, ParentKey, True)

                                        Node = AddNodeToTreeView(TVW_CostDBs, ParentKey, SectionKey, "Junction Costs", 2, Nothing)
                                        Node.Tag = jctTN

                                        LoadJctCostsDBLinks(Index, FieldNum, SectionKey)
                                    End If

                                ' Energy costs reuse the junction check and loader with this
                                ' FieldNum under the "-ec" suffix. This section node is given no
                                ' DiagramTreeNode tag.
                                Case ElecEnergyCostsDBField
                                    If CheckJctCostsDBLinks(Index, FieldNum) Then
                                        SectionKey = ParentKey & "-ec"
                                        Node = AddNodeToTreeView(TVW_CostDBs, ParentKey, SectionKey, "Compressor/Fan Energy Costs", 9, Nothing)
                                        LoadJctCostsDBLinks(Index, FieldNum, SectionKey)
                                    End If
                                Case PipeCostsDBField
                                    If CheckPipeTypeCostsDBLinks(Index, FieldNum) Then
                                        SectionKey = ParentKey & "-pc"

                                        Dim pipeTN As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeDatabasePipeCosts, ParentKey, True)

                                        Node = AddNodeToTreeView(TVW_CostDBs, ParentKey, SectionKey, "Pipe Costs", 1, Nothing)
                                        Node.Tag = pipeTN

                                        LoadPipeTypeCostsDBLinks(Index, FieldNum, SectionKey)
                                    End If

                                ' Fitting and loss costs use the same pipe-type check and loader
                                ' as pipe costs, and FieldNum steers the loader to its fitting
                                ' branch.
                                Case FittingLossCostsDBField
                                    If CheckPipeTypeCostsDBLinks(Index, FieldNum) Then
                                        SectionKey = ParentKey & "-alc"

                                        Dim flTN As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeDatabaseFittingLossCosts, ParentKey, True)

                                        Node = AddNodeToTreeView(TVW_CostDBs, ParentKey, SectionKey, "Fitting & Loss Costs", 3, Nothing)
                                        Node.Tag = flTN


                                        LoadPipeTypeCostsDBLinks(Index, FieldNum, SectionKey)
                                    End If
                            End Select
                        End If
                    Next FieldNum
                End With
            End If
        Next Index
        Node = Nothing

    End Sub
    ''==========================================================================================================
    ''Put pipes and junctions in a sorted list
    ''==========================================================================================================
    Private Sub SortPipesAndJunctions()
        ' Builds PipeTags and PipeIndexes as parallel 1-based arrays holding each pipe's number
        ' and its storage index, then sorts the numbers while carrying the indexes along. The same
        ' is done for junctions. With pipe numbers 12, 5 and 8 at indexes 1 to 3, ascending order
        ' gives PipeIndexes 2, 3, 1.
        Const ProcName As String = "SortPipesAndJunctions"
        Dim Index As Integer

        If EXE_Mode Then On Error Resume Next

        ' With no pipes the arrays are not redimensioned and keep whatever they held before.
        If MaxPipeIndex > 0 Then
            ReDim PipeTags(MaxPipeIndex)
            ReDim PipeIndexes(MaxPipeIndex)
            For Index = 1 To MaxPipeIndex
                PipeTags(Index) = PipeObj(Index).Number
                PipeIndexes(Index) = Index
            Next

            Sort_Integer_Array_With_IntegerData(PipeTags, PipeIndexes, MaxPipeIndex, False)
        End If

        If MaxJctIndex > 0 Then
            ReDim JctTags(MaxJctIndex)
            ReDim JctIndexes(MaxJctIndex)
            For Index = 1 To MaxJctIndex
                JctTags(Index) = JctObj(Index).Number
                JctIndexes(Index) = Index
            Next Index
            Sort_Integer_Array_With_IntegerData(JctTags, JctIndexes, MaxJctIndex, False)
        End If

    End Sub

    Private Sub BTN_Close_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Close.Click
        Const ProcName As String = "BTN_Close_Click"

        If EXE_Mode Then On Error Resume Next

        Close()

    End Sub

    ''' <summary>
    ''' Refills LST_Summary for the selected tab (tabs 1 to 4) and puts its item names on the
    ''' clipboard, one per line joined with CR LF. For tab 0 the list keeps whatever it last held.
    ''' </summary>
    Private Sub BTN_Copy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Copy.Click
        Const ProcName As String = "BTN_Copy_Click"
        Dim ClipboardText As String
        Dim Index As Integer
        Dim idx As Integer

        Cursor.Current = Cursors.WaitCursor

        Select Case SSTab.SelectedIndex
            Case 1
                FillList(optSummaryEnum.optSummaryConstraints)
            Case 2
                FillList(optSummaryEnum.optSummaryRangeSets)
            Case 3
                FillList(optSummaryEnum.optSummaryLinking)
            Case 4
                FillList(optSummaryEnum.optSummaryCostDatabases)
        End Select


        With LST_Summary
            ' An empty list leaves the clipboard untouched and restores the cursor before
            ' returning.
            If .RENVEVIAList.Count = 0 Then
                Cursor.Current = Cursors.Default
                Exit Sub
            End If
            ' The first name seeds the text, so separators are added only between items.
            ClipboardText = LST_Summary.RENVEVIAList(0).Name
            For Index = 1 To .RENVEVIAList.Count - 1
                ClipboardText = ClipboardText & Chr(13) & Chr(10) & LST_Summary.RENVEVIAList(Index).Name
            Next Index
        End With
        My.Computer.Clipboard.Clear()
        My.Computer.Clipboard.SetText(ClipboardText)

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Asks for a file name and then writes each LST_Summary item name to that file on its own
    ''' line, after refilling the list for the selected tab.
    ''' </summary>
    Private Sub BTN_File_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_File.Click
        Const ProcName As String = "BTN_File_Click"
        Dim Title As String
        Dim Filter As String
        Dim DefaultExt As String
        Dim DefaultFileName As String
        Dim FileNum As Integer
        Dim Index As Integer
        Dim idx As Integer

        Title = "Save Summary Data As"
        Filter = "Text (*.txt)|*.txt|Data (*.dat)|*.dat"
        DefaultExt = ".txt"
        DefaultFileName = "*.txt"

        ' Cancel ends the handler. Any other result goes on to check whether the dialog raised an
        ' error.
        Select Case DisplaySaveFileDialog(Title, Filter, DefaultExt, DefaultFileName, Me, Nothing, True)

            Case Windows.Forms.DialogResult.Cancel
                Exit Sub

            Case Else
                ' A nonzero Err.Number after the dialog is reported, with the text from
                ' CMDialogErrorCheck indented six spaces, and nothing is written.
                If Err.Number <> 0 Then
                    Dim ErrMessage As New System.Text.StringBuilder
                    With ErrMessage
                        .AppendLine("The following error occurred while saving to file:")
                        .AppendLine()
                        .Append(" "c, 6).AppendLine(CMDialogErrorCheck(Err.Number))
                    End With

                    ShowMessage(ErrMessage, MessageBoxButtons.OK, MessageBoxIcon.Error, Me, HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing)

                    Exit Sub
                End If


        End Select

        Cursor.Current = Cursors.WaitCursor

        Select Case SSTab.SelectedIndex
            Case 1
                FillList(optSummaryEnum.optSummaryConstraints)
            Case 2
                FillList(optSummaryEnum.optSummaryRangeSets)
            Case 3
                FillList(optSummaryEnum.optSummaryLinking)
            Case 4
                FillList(optSummaryEnum.optSummaryCostDatabases)

        End Select

        FileNum = FreeFile()
        ' The path is read from the shared FORMMDI save dialog. OpenMode.Output replaces any
        ' existing file of that name.
        FileOpen(FileNum, FORMMDI.CMDialogSave.FileName, OpenMode.Output)
        With LST_Summary
            For Index = 0 To .RENVEVIAList.Count - 1
                PrintLine(FileNum, CObj(LST_Summary.RENVEVIAList(Index).Name))
            Next
        End With
        FileClose(FileNum)

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
        Const ProcName As String = "BTN_Help_Click"

        ' The optimization help page opens when any automated sizing is used. Otherwise the cost
        ' summary page opens.
        If IsAutomatedSizingUsedAny() Then
            HelpLinks(HelpEnum.Optimization_Summary_Window).OpenHelpFile()
        Else
            HelpLinks(HelpEnum.Cost_Summary_Window).OpenHelpFile()
        End If

    End Sub

    ''' <summary>
    ''' Order matters here. Tab images are added before SetOptSummaryImages uses them. Pipes are
    ''' sorted before LoadTrees, because the cost tree walks PipeIndexes. The progress handler is
    ''' attached before the first load, so layout messages show during it. The first load leaves out
    ''' pipes.
    ''' </summary>
    Private Sub OptSummaryForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Const ProcName As String = "OptSummaryForm_Load"

        SetFonts(Me)
        SetFormStyles(Me, 0)

        IML_SSTab.Images.Add(My.Resources.aft16_Tree_View_New)
        IML_SSTab.Images.Add(My.Resources.Sizing_16x16_ShowStatus)
        IML_SSTab.Images.Add(My.Resources.Sizing_16x16_CandSets)
        IML_SSTab.Images.Add(My.Resources.Sizing_16x16_DesignReq)
        IML_SSTab.Images.Add(My.Resources.Sizing_16x16_CostDBs)

        SetOptSummaryImages()

        ' The list is never shown; it only supplies the text for copying and saving.
        LST_Summary.Visible = False

        Me.ForeColor = SystemColors.WindowText

        SortPipesAndJunctions()

        AddHandler DiagramTree1.Doc.TreeLayoutProgress, AddressOf TreeLayoutProgress
        LoadTrees(False)

        DoZoom("Fit", DiagramTree1)

    End Sub

    ''' <summary>
    ''' Shows a layout message in the status bar and pumps pending messages so it repaints during a
    ''' long layout. Because this lets other handlers run, LoadTrees disables the form around the
    ''' reload.
    ''' </summary>
    Public Sub TreeLayoutProgress(ByVal msg As String)

        tbiStatus.Caption = msg
        My.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Rebuilds everything with the pipe root left out.
    ''' </summary>
    Public Sub RefreshTrees()
        LoadTrees(False)

    End Sub

    ''' <summary>
    ''' Fills the four TreeViews and sets their node counts before DiagramReload, because the
    ''' diagram is built by copying those TreeViews. The tab is reset to 0 and the document bounds
    ''' are recomputed after layout, so scrolling matches the new diagram.
    ''' </summary>
    Public Sub LoadTrees(ByVal IncludePipes As Boolean)

        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()

        ShowCommonSizeGroups()
        ShowConstraints()
        ShowRangeSets()
        ShowDatabase()
        SetTreeNodeCounts(TVW_Constraints)
        SetTreeNodeCounts(TVW_CostDBs)
        SetTreeNodeCounts(TVW_Links)
        SetTreeNodeCounts(TVW_RangeSets)

        ' The form takes no input while the diagram is rebuilt: the progress events let other
        ' handlers run, and a second load or a filter change would clear it mid-layout.
        Me.Enabled = False
        Try
            DiagramReload(IncludePipes)
        Finally
            Me.Enabled = True
        End Try
        SSTab.SelectedIndex = 0
        ' Bounds are taken from the finished layout and then pushed to the document.
        DiagramTree1.Document.Bounds = DiagramTree1.ComputeDocumentBounds()
        DiagramTree1.Doc.UpdateDocumentBounds(Nothing)

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Rebuilds with the pipe root included or not, according to the checkbox.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        LoadTrees(Chk_Pipes.Checked)

    End Sub

    ''' <summary>
    ''' Empties the diagram document and adds one root per source tree in a fixed order. A blank
    ''' TreeView stands in for General Information. Parents are linked before pipes and diagram
    ''' nodes are added. BeginUpdate and EndUpdate bracket the work, so the view is not redrawn
    ''' partway.
    ''' </summary>
    Public Sub DiagramReload(ByVal IncludePipes As Boolean)

        DiagramTree1.BeginUpdate()
        DiagramTree1.Doc.SetClearAll()
        'The bool: CreateTree should not be created in the datastructure anymore. Changed 8/28/19
        'So, now the datastructure root should only be done if a tree is not null.
        DiagramTree1.Doc.AddTree(New TreeView, "General Information")
        DiagramTree1.Doc.AddTree(TVW_Links, "Size/Cost Assignments")
        DiagramTree1.Doc.AddTree(TVW_RangeSets, "Candidate Sets")
        DiagramTree1.Doc.AddTree(TVW_Constraints, "Design Requirements")
        DiagramTree1.Doc.AddTree(TVW_CostDBs, "Assigned Cost Libraries")
        DiagramTree1.Doc.SetParents()
        ' The pipe root exists only when IncludePipes is true, so the Chk_Pipes case below matters
        ' only then.
        If IncludePipes Then DiagramTree1.Doc.AddPipes("Pipes")

        DiagramTree1.Doc.AddNodes(DiagramTree1)

        ' Each root whose checkbox is cleared is collapsed and hidden. General Information is
        ' always shown.
        For Each node In DiagramTree1.Doc.Roots
            'This hides unwanted root nodes
            Select Case node.TreeNodeType
                Case DiagramTreeNodeTypeEnum.TreeNodeTypeRootGeneralInfo
                    'Do nothing
                Case DiagramTreeNodeTypeEnum.TreeNodeTypeRootSizeCostAssign
                    If chk_SizeCostAssign.Checked = False Then DiagramTree1.ExpandCollapseNode(node, DiagramTreeNode.ExpandOrCollapseDetailEnum.Collapse) : node.Visible = False
                Case DiagramTreeNodeTypeEnum.TreeNodeTypeRootCandidateSets
                    If Chk_CandidateSets.Checked = False Then DiagramTree1.ExpandCollapseNode(node, DiagramTreeNode.ExpandOrCollapseDetailEnum.Collapse) : node.Visible = False
                Case DiagramTreeNodeTypeEnum.TreeNodeTypeRootDesignRequirements
                    If chk_DesignRequirements.Checked = False Then DiagramTree1.ExpandCollapseNode(node, DiagramTreeNode.ExpandOrCollapseDetailEnum.Collapse) : node.Visible = False
                Case DiagramTreeNodeTypeEnum.TreeNodeTypeRootAssignedCostDatabases
                    If chk_AssignedCostDatabases.Checked = False Then DiagramTree1.ExpandCollapseNode(node, DiagramTreeNode.ExpandOrCollapseDetailEnum.Collapse) : node.Visible = False
                Case DiagramTreeNodeTypeEnum.TreeNodeTypeRootPipes
                    If Chk_Pipes.Checked = False Then DiagramTree1.ExpandCollapseNode(node, DiagramTreeNode.ExpandOrCollapseDetailEnum.Collapse) : node.Visible = False
            End Select

        Next node

        ' Layout runs last, after visibility and expansion are final, so hidden roots are set
        ' before the diagram is laid out.
        DiagramTree1.Doc.SetExpanded()
        DiagramTree1.Doc.Clear()
        DiagramTree1.Doc.Layout()
        DiagramTree1.EndUpdate()

    End Sub

End Class
