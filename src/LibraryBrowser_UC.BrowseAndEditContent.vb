' Lets the user add cost and engineering library files to the connected-libraries tree, filter
' which content types the tree shows, and edit fluid, insulation, junction, fitting and cost
' entries. Each browse handler checks the chosen file against the libraries already listed, packs
' a comma-separated descriptor for DatabaseObject.ParseDBInfo to validate, and then adds a library
' info object, tree nodes and check states. A cost library must be linked to an engineering
' library whose tree node is keyed by that library's description. Edits go through ActionNode's
' NodeData. UpdateNodeDataString keeps the node and LibraryContents in step before the library
' file is rewritten.
Partial Public Class LibraryBrowser_UC
    Inherits System.Windows.Forms.UserControl

    Private Sub BTN_BrowseCostLib_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_BrowseCostLib.Click
        Dim InFile, FileDesc As String
        Dim InVar As Integer
        Dim ValidCostLib As Boolean
        Dim EngFile, EngDesc As String
        Dim FoundEngLib As Boolean
        Dim LineFound As Integer
        Dim CompType As String
        Dim LoadType As Integer
        Dim Heading As String
        Dim MultiValues As String = ""
        Dim Result As dialogresult
        Dim IsMeansDataFile As Boolean
        Dim ParentEngLibForm As DBSelect_Form = New DBSelect_Form
        Dim ShowPath As String

        ' When EXE_Mode is set, any runtime error in this handler is skipped and execution
        ' continues with the next statement.
        If EXE_Mode Then On Error Resume Next

        LineFound = 0

        ' PromptForFileName returns the literal "None" when no file is chosen, and this handler
        ' relies on that.
        InFile = DBCustom_Mod.PromptForFileName(2)

        If InFile = "None" Then Exit Sub

        If Not CommonFiles.FileExists(InFile) Then
            Common_Mod.ShowMessage("The file you requested does not exist. Cost libraries are " &
                                        "created using the Cost Library Manager.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            Exit Sub
        End If

        ' The test ignores letter case and matches ".mcd" anywhere in the path, not only as the
        ' extension.
        If InFile.IndexOf(".mcd", StringComparison.OrdinalIgnoreCase) >= 0 Then
            IsMeansDataFile = True
        Else
            IsMeansDataFile = False
        End If

        'Check to see if this Cost Library is already loaded as available
        For Each LibraryInfoObject In CostLibraries
            ' Duplicates are detected two ways: first by a case-insensitive path comparison, then
            ' by the derived database name. A file at a different path with the same name is also
            ' rejected.
            If CommonStrings.ToUpperAFT(LibraryInfoObject.Filename) = CommonStrings.ToUpperAFT(InFile) Then
                Common_Mod.ShowMessage("This cost library is already listed as available.", MessageBoxButtons.OK,
                                            MessageBoxIcon.Exclamation, Me)
                Exit Sub
            End If
        Next

        ShowPath = DBCustom_Mod.GetDBName(InFile, IsMeansDataFile)
        ' Only an index above zero counts as already present, so an index of zero is not treated
        ' as a match.
        If DBCustom_Mod.GetDBIndex(ShowPath) > 0 Then
            Common_Mod.ShowMessage("This cost library is already listed as available.", MessageBoxButtons.OK,
                                            MessageBoxIcon.Exclamation, Me)
            Exit Sub
        End If


        ValidCostLib = False

        ' The file stays open only while the [GENERAL] heading is loaded. The DatabaseType,
        ' EngDataFileName and EngDataDescription lookups below take no file number and run after
        ' FileClose, so they read values kept by LoadHeadingData.
        InVar = FreeFile()
        FileOpen(InVar, InFile, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
        Heading = "[GENERAL]"

        Call ModelFileRead_Mod.LoadHeadingData(InVar, Heading, LoadType, False, IsMeansDataFile)
        FileClose(InVar)

        ' A positive LoadType is taken as the [GENERAL] heading having been loaded. Otherwise
        ' ValidCostLib stays False.
        If LoadType > 0 Then

            Heading = "DatabaseType"
            ModelFileRead_Mod.GetInputLine(Heading, LineFound, CompType, MultiValues)
            ' The required DatabaseType depends on the file: a file containing ".mcd" needs 3, and
            ' any other file needs 2. For example, an ".mcd" file that declares 2 is rejected.
            If LineFound > 0 Then
                If IsMeansDataFile Then
                    If CommonNumbers.CInteger(CompType) = 3 Then
                        ValidCostLib = True
                    End If
                Else
                    If CommonNumbers.CInteger(CompType) = 2 Then
                        ValidCostLib = True
                    End If
                End If
            End If
        End If

        If Not ValidCostLib Then
            Common_Mod.ShowMessage("This is not a valid cost library.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            Exit Sub
        End If

        Heading = "EngDataFileName"
        ModelFileRead_Mod.GetInputLine(Heading, LineFound, CompType, MultiValues)
        ' A missing entry leaves the literal "None", which later feeds the description match and
        ' the FileExists check.
        EngFile = "None"
        If LineFound > 0 Then EngFile = CompType
        Heading = "EngDataDescription"
        ModelFileRead_Mod.GetInputLine(Heading, LineFound, CompType, MultiValues)
        EngDesc = "None"
        If LineFound > 0 Then EngDesc = CompType

        'Now determine if this cost library is really an appropriate choice
        Dim DBObj As DatabaseObject = New DatabaseObject
        ' The descriptor has five comma-separated fields. For a non-".mcd" file it is "0,<db
        ' name>,2,4,<EngDesc>", and ParseDBInfo judges from it and InFile whether the file holds
        ' library sections.
        FileDesc = "0"
        If IsMeansDataFile Then
            FileDesc &= "," & DBCustom_Mod.GetDBName(InFile, True)
            FileDesc &= "," & CommonStrings.ToSTR(3)
        Else
            FileDesc &= "," & DBCustom_Mod.GetDBName(InFile, False)
            FileDesc &= "," & CommonStrings.ToSTR(2)
        End If
        FileDesc &= "," & CommonStrings.ToSTR(4)
        FileDesc &= "," & EngDesc
        DBObj.ParseDBInfo(FileDesc, InFile, False)
        If DBObj.IsValidDBFile Then
            FoundEngLib = False

            'If the parent eng lib is not currently connected, check for a description match first
            For Each LibraryInfoObject In EngLibraries
                If LibraryInfoObject.Filename = EngFile And LibraryInfoObject.Description = EngDesc Then
                    FoundEngLib = True
                    Exit For
                ElseIf LibraryInfoObject.Description = EngDesc Then
                    EngFile = LibraryInfoObject.Filename
                    FoundEngLib = True
                    Exit For
                ElseIf (LibraryInfoObject.Filename = EngFile) Then
                    EngDesc = LibraryInfoObject.Description
                    FoundEngLib = True
                    Exit For
                End If
            Next

            If Not FoundEngLib Then
                ' The stored EngDataFileName path decides the next step. If it exists, the user
                ' may connect it automatically. Otherwise the user must pick an engineering
                ' library from DBSelect_Form or cancel.
                If CommonFiles.FileExists(EngFile) Then
                    Dim s As New System.Text.StringBuilder
                    s.AppendLine("The parent engineering library exists but is not listed as available.")
                    s.AppendLine("Do you want to add it also?")
                    Result = Common_Mod.ShowMessage(s.ToString(), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me)

                    If Result = DialogResult.No Then
                        Exit Sub
                    End If

                    Dim EngLibIndex As Integer = InsertEngineeringLibrary(New EngineeringLibraryInfo)
                    With EngLibraries(EngLibIndex)
                        .Filename = EngFile
                        ' The tree node key is the description derived from the file name, not the
                        ' EngDataDescription read from the cost library.
                        .Description = DBCustom_Mod.GetDBName(EngFile, False)
                        .SourceType = DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetworkUser
                        .IsPipeMatType = False
                        ReadLibraryFile(EngLibraries(EngLibIndex))
                        AddLibraryToTree(.Description, .Filename, .SourceType, False)
                        ' The new node is looked up by the derived description. Copying that
                        ' description into EngDesc lets the Cost-node lookup below find the node.
                        SetBranchCheckBoxState(TVW_LibrariesConnected.Nodes.Item(.Description), True)
                        If .Description <> EngDesc Then
                            EngDesc = .Description 'from the connected library for proper reconnection
                        End If
                        FoundEngLib = True
                    End With
                Else
                    Dim s As New System.Text.StringBuilder
                    s.AppendLine("The parent engineering library cannot be found.")
                    s.Append("Filename: ")
                    s.AppendLine(EngFile)
                    s.Append("Description: ")
                    s.AppendLine(EngDesc)
                    s.AppendLine("Please select the engineering library associated with this cost library.")
                    Common_Mod.ShowMessage(
                        s.ToString(),
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Exclamation, Me)

                    With ParentEngLibForm
                        .DBLoadType = DatabaseObject.dbcategoryEnum.dbcategoryEngineering
                        .ShowStaticDBLevel = DatabaseObject.dbsourcetypeEnum.dbsourcetypeInternal
                        .LoadDBList()
                        .ShowDialog(Me)
                        ' Cancel aborts without adding the cost library. Any other result takes
                        ' the selected filename and derives its description with the engineering
                        ' naming rule (False).
                        If .DialogResult = DialogResult.Cancel Then
                            Exit Sub
                        Else
                            EngFile = .SelectedDBFilename
                            EngDesc = DBCustom_Mod.GetDBName(EngFile, False)
                            FoundEngLib = True
                        End If
                    End With
                End If
            End If
            If FoundEngLib Then
                ' The new entry is appended and then filled through its last index, so
                ' CostLibraries must not change between these two steps.
                CostLibraries.Add(New CostLibraryInfo)
                With CostLibraries(CostLibraries.Count - 1)
                    .Filename = InFile
                    If IsMeansDataFile Then
                        .LibraryType = DatabaseObject.dbcategoryEnum.dbcategoryMeansCostData
                    Else
                        .LibraryType = DatabaseObject.dbcategoryEnum.dbcategoryCost
                    End If
                    .EngineeringLibraryLinkFile = EngFile
                    .EngineeringLibraryLinkDescription = EngDesc
                    .Description = DBCustom_Mod.GetDBName(InFile, IsMeansDataFile)
                    .SourceType = DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetworkUser
                    ' The whole file is kept in memory line by line as the library's Contents.
                    .Contents = New List(Of String)(System.IO.File.ReadAllLines(.Filename))

                    'Add to the Tree
                    AddCostLibraryToTree(CostLibraries(CostLibraries.Count - 1))
                    'mark the content available for connection
                    With TVW_LibrariesConnected.Nodes.Item(.EngineeringLibraryLinkDescription).Nodes.Item("Cost")
                        .Checked = True
                        For Each subnode As TreeNode In .Nodes
                            subnode.Checked = True
                        Next
                    End With
                    'set engineering library checked state based on dependent nodes, and expand and set visible
                    SetBranchCheckBoxState(TVW_LibrariesConnected.Nodes.Item(.EngineeringLibraryLinkDescription), True)
                    TVW_LibrariesConnected.Nodes(.EngineeringLibraryLinkDescription).Expand()
                    TVW_LibrariesConnected.Nodes(.EngineeringLibraryLinkDescription).EnsureVisible()
                End With
            End If
        Else
            ' Reached when ParseDBInfo rejects the descriptor, after the DatabaseType check has
            ' already passed.
            Common_Mod.ShowMessage("This is not a valid cost library. It does not contain any library sections.",
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            DBObj = Nothing
        End If
    End Sub

    Private Sub BTN_BrowseLibraries_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_BrowseLibraries.Click
        Dim InFile As String
        If EXE_Mode Then On Error Resume Next
        Dim FileDesc As String
        Dim DBName As String
        Dim DBObj As DatabaseObject
        Dim NewLibIndex As Integer

        ' Prompt mode 1 selects engineering libraries, where the cost handler uses 2.
        InFile = DBCustom_Mod.PromptForFileName(1)
        If InFile = "None" Then
            Exit Sub
        End If

        If Not CommonFiles.FileExists(InFile) Then
            Common_Mod.ShowMessage("The file you requested does not exist.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            Exit Sub
        End If

        'check if this library is already listed as available
        For Each LibraryInfo In EngLibraries
            If CommonStrings.ToUpperAFT(LibraryInfo.Filename) = CommonStrings.ToUpperAFT(InFile) Then
                Common_Mod.ShowMessage("This engineering library is already listed as available.", MessageBoxButtons.OK,
                                            MessageBoxIcon.Exclamation, Me)
                Exit Sub
            End If
        Next

        ' Engineering names always use the non-".mcd" rule (False), even if the path contains
        ' ".mcd".
        DBName = DBCustom_Mod.GetDBName(InFile, False)
        If DBCustom_Mod.GetDBIndex(DBName) > 0 Then
            Common_Mod.ShowMessage("This engineering library is already listed as available.", MessageBoxButtons.OK,
                                            MessageBoxIcon.Exclamation, Me)
            Exit Sub
        End If

        DBObj = New DatabaseObject
        FileDesc = "0"
        ' Same five-field descriptor as for cost libraries, with type 1. For example, the result
        ' is "0,<db name>,1,4,None".
        FileDesc &= "," & DBCustom_Mod.GetDBName(InFile, False)
        FileDesc &= "," & CommonStrings.ToSTR(1)
        FileDesc &= "," & CommonStrings.ToSTR(4)
        FileDesc &= ",None" 'The engineering library contains no description of any linked cost library
        DBObj.ParseDBInfo(FileDesc, InFile, False)

        If DBObj.IsValidDBFile Then
            NewLibIndex = InsertEngineeringLibrary(New EngineeringLibraryInfo)
            With EngLibraries(NewLibIndex)
                .Filename = InFile
                .Description = DBCustom_Mod.GetDBName(InFile, False)
                .SourceType = DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetworkUser
                .IsPipeMatType = False
                ' The library file is read into the inserted info object before the tree is built,
                ' so AddLibraryToTree sees its contents.
                ReadLibraryFile(EngLibraries(NewLibIndex))

                'Add to the Tree The actual data in the lists is just a reference to the formData class pointers in these libraries
                AddLibraryToTree(.Description, .Filename, .SourceType, True)
                'set engineering library checked state based on dependent nodes, and expand and set visible
                TVW_LibrariesConnected.Nodes.Item(.Description).Checked = True

                'mark the content available for connection
                For Each subnode As TreeNode In TVW_LibrariesConnected.Nodes.Item(.Description).Nodes
                    subnode.Checked = True
                Next

                ' Checking the root and every direct child first means the branch state is
                ' recalculated from a fully checked subtree.
                SetBranchCheckBoxState(TVW_LibrariesConnected.Nodes.Item(.Description), True)
                TVW_LibrariesConnected.Nodes(.Description).Expand()
                TVW_LibrariesConnected.Nodes(.Description).EnsureVisible()
            End With
        Else
            Common_Mod.ShowMessage("This is not a valid engineering library. It does not contain any library sections.",
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            DBObj = Nothing
        End If
    End Sub


    ''' <summary>
    ''' One handler serves all six content-type check boxes. Any change rebuilds the hidden-type
    ''' list, the connected database set and the tree.
    ''' </summary>
    Private Sub CHK_ShowPipeMaterials_CheckedChanged(sender As Object, e As EventArgs) _
        Handles CHK_ShowPipeMaterials.CheckedChanged, CHK_ShowInsulation.CheckedChanged,
        CHK_ShowFittings.CheckedChanged, CHK_ShowFluids.CheckedChanged, CHK_ShowJunctions.CheckedChanged,
        CHK_ShowSolids.CheckedChanged
        ' LoadFlag suppresses the rebuild while the boxes are being set up in code.
        If LoadFlag Then Return

        ' The list is rebuilt from scratch each time, so it always holds exactly the unchecked
        ' boxes' types.
        HideContentTypes.Clear()
        If Not CHK_ShowJunctions.Checked Then HideContentTypes.Add(ContentType.Junction)
        If Not CHK_ShowFittings.Checked Then HideContentTypes.Add(ContentType.Fitting)
        If Not CHK_ShowFluids.Checked Then HideContentTypes.Add(ContentType.Fluid)
        If Not CHK_ShowInsulation.Checked Then HideContentTypes.Add(ContentType.Insulation)
        If Not CHK_ShowPipeMaterials.Checked Then HideContentTypes.Add(ContentType.PipeMaterial)
        If Not CHK_ShowSolids.Checked Then HideContentTypes.Add(ContentType.Solid)

        'keep connected database instance updated
        Call FinalizeDBObject()
        ConnectedLibraries.Clear()
        ' Index 0 of DatabaseObj is skipped. Entries are keyed by Description.
        For DBindex As Integer = 1 To DatabaseObj.Length - 1
            ConnectedLibraries.Add(DatabaseObj(DBindex).Description, DatabaseObj(DBindex))
        Next

        'update the tree
        LoadLibraryTreeByLibrary()
        SetTreeviewCheckboxes()
    End Sub

    'edit existing library data
    Private Sub EditFluid()
        Dim FluidObj As New Fluid
        If EXE_Mode Then On Error Resume Next
        Dim Result As dialogresult
        ' ActionNode's Tag must hold a NodeData. The fluid is parsed from its DataString, and
        ' FileSource names the library file to rewrite.
        Dim nData As NodeData = ActionNode.Tag

        With FluidObj
            .ParseData(nData.DataString)
            ' Only FluidType 1 opens the editor. Other types change nothing, but the library file
            ' is still rewritten at the end.
            Select Case .FluidType
                Case 1 'These are the database defined fluids
                    ' Awk data is the unsupported General Equation form. Editing requires deleting
                    ' it first, and refusing returns before the file is written.
                    If .FluidHasAwkData() Then
                        Dim s As New System.Text.StringBuilder
                        s.Append("The fluid data you want to change has content that is no longer supported in ").Append(
                            AFTAppName).Append(".")
                        s.Append(
                            " This applies to the ability to specify fluid data as a General Equation. Now only polynomial based data is accepted.")
                        s.Append(
                            " If you proceed with changing this fluid data, the unsupported data will be deleted. Do you want to continue?")
                        Result = Common_Mod.ShowMessage(s.ToString(), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me)
                        If Result = DialogResult.Yes Then
                            FluidObj.DeleteAwkData()
                        Else
                            Return
                        End If
                    End If
                    Cursor.Current = Cursors.WaitCursor
                    Dim CurveFit_F As New CurveFit_Form
                    With CurveFit_F
                        .ShowFluidPropertyData(Nothing, FluidObj, True)
                        ' BringToFront returns focus to this control after the modal dialog
                        ' closes.
                        Result = .ShowDialog(Me)
                        BringToFront()
                        ' Only OK copies the edited values back and replaces the node's data
                        ' string. Cancel leaves the node unchanged.
                        If Result = DialogResult.OK Then
                            .XferFluidDataFromForm(FluidObj)
                            UpdateNodeDataString(ActionNode, FluidObj.BuildData())
                        End If
                        Call DisposeControls(CurveFit_F)
                    End With
                Case Else

            End Select
        End With
        ' The file is written after both OK and Cancel on the curve-fit dialog.
        WriteLibraryFile(nData.FileSource)
    End Sub
    Private Sub EditInsulation()
        Dim Result As dialogresult
        Dim NewInsul As New Insulation
        Dim nData As NodeData = ActionNode.Tag
        Dim CurveFit_F As CurveFit_Form

        With NewInsul
            ' The insulation is parsed with the extra argument 1 before the dialog is filled.
            .ParseData(nData.DataString, 1)
        End With
        ' Error skipping starts only here, so a failure in the parse above is not skipped.
        If EXE_Mode Then On Error Resume Next

        Cursor.Current = Cursors.WaitCursor
        CurveFit_F = New CurveFit_Form
        With CurveFit_F
            .ShowInsulationPropertyData(Nothing, NewInsul, True)
            Result = .ShowDialog(Me)
            BringToFront()
            ' Unlike EditFluid, the file is written only on OK. Both branches reset the cursor and
            ' dispose the form.
            If Result = DialogResult.OK Then
                .XferInsulationDataFromForm(NewInsul)
                UpdateNodeDataString(ActionNode, NewInsul.BuildData())
                Cursor.Current = Cursors.Default
                Call DisposeControls(CurveFit_F)
                WriteLibraryFile(nData.FileSource)
            Else
                Cursor.Current = Cursors.Default
                Call DisposeControls(CurveFit_F)
            End If
        End With
    End Sub
    Private Sub EditSolid()
    End Sub
    Private Sub EditJunction()
        ' The parent node stands for the content group, and it must be checked (connected) before
        ' editing.
        If Not ActionNode.Parent.Checked Then
            Dim result As DialogResult = ShowMessage("The library must be connected to the model in order to edit" &
                                                     " junction data - would you like to connect the library to the" &
                                                     " model?", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If result = Windows.Forms.DialogResult.No Then Return
            ActionNode.Parent.Checked = True
            ' CheckForDuplicateContent can leave the parent unchecked again. The re-test below
            ' then abandons the edit instead of editing unconnected content.
            CheckForDuplicateContent(ActionNode.Parent)
            ' The grandparent is the library node, whose check state is recalculated from its
            ' children.
            SetBranchCheckBoxState(ActionNode.Parent.Parent, True)
            If Not ActionNode.Parent.Checked Then Return
        End If
        ' ParentForm must be a LibraryMgr_Form. The library is identified by the grandparent's
        ' Name and the item by the first comma-separated field of the node's Name.
        Dim LibForm As LibraryMgr_Form = ParentForm
        LibForm.EditJunction(ActionNode.Parent.Parent.Name, ActionNode.Name.Split(",")(0))
    End Sub
    Private Sub EditPipeMaterial()
    End Sub

    Private Sub EditFitting()
        ' This is the same connect-then-recheck sequence as EditJunction.
        If Not ActionNode.Parent.Checked Then
            Dim Result As dialogresult = ShowMessage("The library must be connected to the model in order to edit" &
                                                     " fitting data - would you like to connect the library to the" &
                                                     " model?", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If Result = Windows.Forms.DialogResult.No Then Return
            ActionNode.Parent.Checked = True
            CheckForDuplicateContent(ActionNode.Parent)
            SetBranchCheckBoxState(ActionNode.Parent.Parent, True)
            If Not ActionNode.Parent.Checked Then Return
        End If
        Dim LibForm As LibraryMgr_Form = ParentForm
        With LSB_LibraryInfo
            ' The fitting is identified by list-box items 4 through 7, so LSB_LibraryInfo must
            ' already show the selected fitting's details in those positions.
            LibForm.EditFitting(.Items(4), .Items(5), .Items(6), .Items(7))
        End With
    End Sub
    Private Sub EditCost()
        Dim nData As NodeData = ActionNode.Tag
        Dim [Lib] As LibraryMgr_Form = ParentForm
        ' The cost library is edited by the parent form using the node's file path. The tree is
        ' then rebuilt and its checks reapplied to show the changes.
        [Lib].EditCostLibrary(nData.FileSource)
        'reload the treeview to reflect changes
        LoadLibraryTreeByLibrary()
        SetTreeviewCheckboxes()
    End Sub
    ''' <summary>
    ''' The node's NodeData and the matching LibraryContents list, indexed by file then content
    ''' type, are kept identical.
    ''' </summary>
    Private Sub UpdateNodeDataString(ByVal Node As TreeNode, ByVal NewDataString As String)
        Dim nData As NodeData = Node.Tag
        Dim oldstring As String = nData.DataString
        nData.DataString = NewDataString
        ' Remove deletes only the first equal string. Add appends the new string at the end, so
        ' the edited entry moves to the end of its list.
        LibraryContents(nData.FileSource)(nData.ContentType).Remove(oldstring)
        LibraryContents(nData.FileSource)(nData.ContentType).Add(NewDataString)
    End Sub
End Class
