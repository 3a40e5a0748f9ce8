' Handles the actions on nodes of the TVW_LibrariesConnected tree: moving or copying content
' between libraries, deleting content, disconnecting libraries, opening editors and connecting or
' disconnecting all pipe-material libraries at once. Each action reads the NodeData in the Tag of
' ActionNode, or of each node in SelectedNodes, and branches on whether it is a whole library, a
' content header or individual content items. Content changes are made first in the
' LibraryContents lists, keyed by file and content type, and WriteLibraryFile then saves each
' changed file. After that the tree is either rebuilt with LoadLibraryTreeByLibrary or pruned node
' by node. Header nodes are found by a key made of the GetContentTypeText result plus "s", which
' ties that function to the move logic. The two header functions map content types and database
' field types to the same upper-case section names.
Imports DevExpress.XtraGrid
Imports DevExpress.XtraVerticalGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.Nodes.Operations
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports System.ComponentModel.DataAnnotations
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraSpreadsheet.Model
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Drawing.Drawing2D
Imports C1.Win.C1FlexGrid

Partial Public Class LibraryBrowser_UC
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Moves (Copying False) or copies (Copying True) the content under ActionNode into a library
    ''' the user picks from a dialog. Strings already in the destination list are skipped and
    ''' flagged. The changed files are written, the tree is reloaded, and header check marks and
    ''' expansion are restored afterwards.
    ''' </summary>
    Private Sub MoveContent(Copying As Boolean)
        Dim PreviousParentNodeName As String
        Dim ActionData As NodeData = ActionNode.Tag
        'Get List of files from which content was moved/copied
        Dim SourceLibraries As New List(Of ContentType)
        Dim DuplicateContentFound As Boolean = False

        ' PreviousParentNodeName always ends up as the name of the source root node: the node
        ' itself for a library, its parent for a header, or its grandparent for a content item. It
        ' is used to leave the source out of the choices and to find the source again after the
        ' reload.
        If ActionData.NodeType = NodeType.Library Then
            ActionNode.ExpandAll()
            PreviousParentNodeName = ActionNode.Name
        ElseIf ActionData.NodeType = NodeType.ContentHeader Then
            ActionNode.ExpandAll()
            PreviousParentNodeName = ActionNode.Parent.Name
        Else
            'Selected node is content
            ActionNode.Parent.ExpandAll()
            PreviousParentNodeName = ActionNode.Parent.Parent.Name
        End If

        'Provide an option box of available libraries from the connected list that the action node can't be in
        Dim Options As New General_Listbox_Form
        For Each Child As TreeNode In Me.TVW_LibrariesConnected.Nodes
            Dim ChildData As NodeData = Child.Tag
            ' Only root nodes are offered, and internal libraries, AFTPipeMat libraries and the
            ' source library itself are left out.
            If ChildData.LibrarySource <> DatabaseObject.dbsourcetypeEnum.dbsourcetypeInternal And ChildData.LibrarySource <> DatabaseObject.dbsourcetypeEnum.dbsourcetypeAFTPipeMat And Child.Name <> PreviousParentNodeName Then Options.RENVEVIAListAdd(Child.Name, Child.Index)
        Next
        Options.Text = "Select Library"
        Options.ShowDialog()
        ' A cancelled dialog disposes the form and returns before anything changes.
        If Options.Cancelled Then Options.Dispose() : Exit Sub

        'Get destination library
        Dim DestinationLibrary As String = Options.LST_Results.SelectedItem
        ' The selected item is read before Dispose. It is the root node's Name, added above, so it
        ' serves as the key for Nodes(DestinationLibrary) from here on.
        Options.Dispose()
        'Expand the destination node for visibility only, otherwise we've lost focus on root node
        Me.TVW_LibrariesConnected.Nodes(DestinationLibrary).ExpandAll()

        'Actions by Node Type
        If ActionData.NodeType = NodeType.Library Then
            'Move or Copy entire library
            'Go through each content array from the library and move the content to the new library
            For Each ParentChildNode As TreeNode In ActionNode.Nodes
                Dim ParentChildData As NodeData = ParentChildNode.Tag
                Dim ContentType As ContentType = ParentChildData.ContentType
                ' A type is recorded only when the destination is checked and has no header for it
                ' yet. For example, moving Fluid content to a checked library with no "Fluids"
                ' node records Fluid. That header is checked again after the reload. Cost headers
                ' are never recorded in this branch.
                If ContentType <> ContentType.Cost AndAlso TVW_LibrariesConnected.Nodes(DestinationLibrary).Checked And TVW_LibrariesConnected.Nodes(DestinationLibrary).Nodes(GetContentTypeText(ContentType) & "s") Is Nothing Then
                    SourceLibraries.Add(ContentType)
                End If
                ' Despite its name, SourceNodeData holds the destination root's data, and its
                ' FileSource selects the destination's LibraryContents entry.
                Dim SourceNodeData As NodeData = Me.TVW_LibrariesConnected.Nodes(DestinationLibrary).Tag
                For Each ContentNode As TreeNode In ParentChildNode.Nodes
                    Dim ContentData As NodeData = ContentNode.Tag
                    If ContentData.ContentType = ContentType.Cost Then
                        'No action needed for cost content
                    Else
                        ' Contains compares whole DataString values, so only an exact duplicate is
                        ' skipped; every other string is appended to the destination list for its
                        ' type.
                        If Me.LibraryContents(SourceNodeData.FileSource)(ContentData.ContentType).Contains(ContentData.DataString) Then
                            DuplicateContentFound = True
                        Else
                            Me.LibraryContents(SourceNodeData.FileSource)(ContentData.ContentType).Add(ContentData.DataString)
                        End If
                    End If
                Next
                ' The destination file is written once per header, after all of that header's
                ' items have been added.
                WriteLibraryFile(SourceNodeData.FileSource)
                If Copying = False Then
                    'Remove content from earlier library
                    For Each ContentTypeValue As ContentType In [Enum].GetValues(GetType(ContentType))
                        ' Removing the key and adding it back swaps in an empty list for every
                        ' content type of the source file. This runs inside the header loop, so it
                        ' repeats for each header. Later headers still copy their items, because
                        ' their strings come from the node tags and not from the cleared lists.
                        Me.LibraryContents(ActionData.FileSource).Remove(ContentTypeValue)
                        Me.LibraryContents(ActionData.FileSource).Add(ContentTypeValue, New List(Of String))
                        WriteLibraryFile(ActionData.FileSource)
                    Next
                End If
            Next
        ElseIf ActionData.NodeType = NodeType.ContentHeader Then
            'Moving selected node(s) which is a content header - move all children nodes of the selected header node into the same header in another library
            Dim ContentType As ContentType = ActionData.ContentType
            ' Same header test as in the library branch, but Cost is not excluded here.
            If TVW_LibrariesConnected.Nodes(DestinationLibrary).Checked And TVW_LibrariesConnected.Nodes(DestinationLibrary).Nodes(GetContentTypeText(ContentType) & "s") Is Nothing Then
                SourceLibraries.Add(ContentType)
            End If
            Dim SourceNodeData As NodeData = Me.TVW_LibrariesConnected.Nodes(DestinationLibrary).Tag
            For Each ContentNode As TreeNode In Me.ActionNode.Nodes
                Dim ContentData As NodeData = ContentNode.Tag
                If Me.LibraryContents(SourceNodeData.FileSource)(ContentData.ContentType).Contains(ContentData.DataString) Then
                    DuplicateContentFound = True
                Else
                    Me.LibraryContents(SourceNodeData.FileSource)(ContentData.ContentType).Add(ContentData.DataString)
                End If
            Next
            WriteLibraryFile(SourceNodeData.FileSource)
            If Copying = False Then
                'Remove content from earlier library
                Me.LibraryContents(ActionData.FileSource).Remove(ActionData.ContentType)
                Me.LibraryContents(ActionData.FileSource).Add(ActionData.ContentType, New List(Of String))
                WriteLibraryFile(ActionData.FileSource)
            End If
        Else
            'Moving specific nodes - each selected node is content (of the same type?)
            If Me.SelectedNodes.Count > 0 Then
                'Check once on the first node - we assume all selected content are the same type
                Dim SelectedData As NodeData = Me.SelectedNodes(0).Tag
                ' Only the first selected node's type is tested, so a mixed selection records at
                ' most one header type.
                Dim ContentType As ContentType = SelectedData.ContentType
                If Me.TVW_LibrariesConnected.Nodes(DestinationLibrary).Checked And Me.TVW_LibrariesConnected.Nodes(DestinationLibrary).Nodes(GetContentTypeText(ContentType) & "s") Is Nothing Then
                    SourceLibraries.Add(ContentType)
                End If
            End If
            For Each ContentNode As TreeNode In Me.SelectedNodes
                Dim ContentData As NodeData = ContentNode.Tag
                ' The destination file is written after every selected item. Three items therefore
                ' give three writes, plus three writes of the source when moving.
                Dim SourceNodeData As NodeData = Me.TVW_LibrariesConnected.Nodes(DestinationLibrary).Tag
                If Me.LibraryContents(SourceNodeData.FileSource)(ContentData.ContentType).Contains(ContentData.DataString) Then
                    DuplicateContentFound = True
                Else
                    Me.LibraryContents(SourceNodeData.FileSource)(ContentData.ContentType).Add(ContentData.DataString)
                End If
                WriteLibraryFile(SourceNodeData.FileSource)
                If Copying = False Then
                    'Remove content from earlier library
                    Me.LibraryContents(ContentData.FileSource)(ContentData.ContentType).Remove(ContentData.DataString)
                    WriteLibraryFile(ContentData.FileSource)
                End If
            Next
        End If

        Dim ParentControlForm As LibraryMgr_Form
        If DuplicateContentFound Then
            ' The message is shown through the hosting form, so this line expects ParentForm to be
            ' a LibraryMgr_Form.
            ParentControlForm = Me.ParentForm
            ParentControlForm.DisplayMessage("Duplicates were found in the destination library - these contents were not " & If(Copying, "copied.", "moved."))
        End If
        ' After the reload, later steps find nodes again by name and use only the saved ActionData
        ' values.
        LoadLibraryTreeByLibrary()

        'Make sure that relevant content child nodes are still checked after the reload in the destination library if located in source library
        If SourceLibraries.Count > 0 Then
            For Each SourceLibrary As ContentType In SourceLibraries
                ' Header keys are the type text plus "s"; for example, PipeMaterial gives "Pipe
                ' Materials".
                TVW_LibrariesConnected.Nodes(DestinationLibrary).Nodes(GetContentTypeText(SourceLibrary) & "s").Checked = True
            Next
        End If

        'Expand previous library
        If ActionData.NodeType = NodeType.Library Then
            ' For a whole library, both the source root and the destination root are fully
            ' expanded.
            TVW_LibrariesConnected.Nodes(PreviousParentNodeName).ExpandAll()
            TVW_LibrariesConnected.Nodes(DestinationLibrary).ExpandAll()
        Else
            If Copying = False Then
                'Previous library
                'Find out if library node had any other header nodes (maybe content already existed in destination library so header node wasn't copied into destination
                If TVW_LibrariesConnected.Nodes(PreviousParentNodeName).Nodes(GetContentTypeText(ActionData.ContentType) & "s") IsNot Nothing Then
                    'If header node exists in previous library (isn't now empty), simply expand that node
                    TVW_LibrariesConnected.Nodes(PreviousParentNodeName).Nodes(GetContentTypeText(ActionData.ContentType) & "s").ExpandAll()
                End If
            Else
                ' When copying, the source header keeps its items, so it is expanded without a
                ' Nothing check.
                TVW_LibrariesConnected.Nodes(PreviousParentNodeName).Nodes(GetContentTypeText(ActionData.ContentType) & "s").ExpandAll()
            End If

            ' The key uses ActionData.ContentType, which is the type of the clicked node, not of
            ' any other selected items.
            TVW_LibrariesConnected.Nodes(DestinationLibrary).Nodes(GetContentTypeText(ActionData.ContentType) & "s").ExpandAll()
        End If

        ' The destination root is scrolled into view. If it is checked, the duplicate check and
        ' branch check state are applied again so they match its new content.
        TVW_LibrariesConnected.Nodes(DestinationLibrary).EnsureVisible()
        SetTreeviewCheckboxes()
        If TVW_LibrariesConnected.Nodes(DestinationLibrary).Checked Then
            CheckForDuplicateContent(TVW_LibrariesConnected.Nodes(DestinationLibrary))
            SetBranchCheckBoxState(TVW_LibrariesConnected.Nodes(DestinationLibrary), True)
        End If
    End Sub

    ''' <summary>
    ''' After a Yes/No confirmation, removes the content under ActionNode from LibraryContents and
    ''' from the tree, then rewrites the affected files. ActionNode may be a library, a single
    ''' header or the selected items. Answering No changes nothing.
    ''' </summary>
    Private Sub DeleteContent()
        mActions.Close()

        Dim answer As DialogResult = MsgBox("All selected content will be permanently deleted. Continue?", MsgBoxStyle.YesNo)
        If answer = DialogResult.No Then Exit Sub

        Dim ActionData As NodeData = ActionNode.Tag

        If ActionData.NodeType = NodeType.Library Then
            ' Every content type in the enum gets an empty list for this file, so the single write
            ' below saves a library with all sections empty. The root and header nodes stay in the
            ' tree.
            For Each ContentType As ContentType In [Enum].GetValues(GetType(ContentType))
                LibraryContents(ActionData.FileSource).Remove(ContentType)
                LibraryContents(ActionData.FileSource).Add(ContentType, New List(Of String))
            Next
            'remove all nodes from the activenode
            For Each ChildNode As TreeNode In Me.ActionNode.Nodes
                ChildNode.ExpandAll()
                ' Names are gathered first because removing nodes from a collection while For Each
                ' walks it would break the enumeration. Removal by name then takes the first node
                ' with that key.
                Dim ChildNodeList As New List(Of String)
                For Each GrandchildNode As TreeNode In ChildNode.Nodes
                    ChildNodeList.Add(GrandchildNode.Name)
                Next
                For Each xx As String In ChildNodeList
                    ChildNode.Nodes(xx).Remove()
                Next
            Next
            WriteLibraryFile(ActionData.FileSource)
        ElseIf ActionData.NodeType = NodeType.ContentHeader Then
            'CONTENT HEADER - REMOVE ALL CONTENT UNDER HEADER
            LibraryContents(ActionData.FileSource).Remove(ActionData.ContentType)
            LibraryContents(ActionData.FileSource).Add(ActionData.ContentType, New List(Of String))
            Me.ActionNode.ExpandAll()
            ' Same collect-then-remove pattern as above; the header node itself remains, now
            ' without children.
            Dim ChildNodeList As New List(Of String)
            For Each ChildNode As TreeNode In Me.ActionNode.Nodes
                ChildNodeList.Add(ChildNode.Name)
            Next
            For Each xx As String In ChildNodeList
                Me.ActionNode.Nodes(xx).Remove()
            Next
            WriteLibraryFile(ActionData.FileSource)
        Else
            For Each ContentNode As TreeNode In Me.SelectedNodes
                Dim ContentData As NodeData = ContentNode.Tag

                'Remove content from earlier library
                'Cost files handled differently than other content - two files are one "list" for the user
                'Only need to clear list once but accomplished each time function is run, doesn't hurt
                If ContentData.ContentType = ContentType.Cost Then
                    ' For Cost, the whole CostLibraryContents list of that file is cleared and the
                    ' tree node is left in place.
                    CostLibraryContents(ContentData.FileSource).Clear()
                Else
                    LibraryContents(ContentData.FileSource)(ContentData.ContentType).Remove(ContentData.DataString)
                    ContentNode.Remove()
                End If
                ' The file is written once per selected node, so several items from one file
                ' rewrite it several times.
                WriteLibraryFile(ContentData.FileSource)
            Next
        End If
    End Sub

    Private Sub RemoveLibrary()
        ' Disconnects the clicked library, cost header or cost entry. Matching records are dropped
        ' from CostLibraries or EngLibraries and the node is removed. UpdateConnectedLibrariesList
        ' and FinalizeDBObject then run in that order in every branch.
        Dim ActionData As NodeData = CType(ActionNode.Tag, NodeData)
        If ActionData.NodeType = NodeType.ContentHeader Then
            'Remove Cost library
            Dim NodesToClear As New List(Of CostLibraryInfo)
            ' Any header reaching this branch has its children matched against CostLibraries by
            ' Description. Matches are collected first, because removing from CostLibraries inside
            ' its own For Each would break the enumeration. Exit For takes only the first entry
            ' for each child name.
            For Each ChildNode As TreeNode In Me.ActionNode.Nodes
                For Each Cost As CostLibraryInfo In CostLibraries
                    If Cost.Description = ChildNode.Name Then
                        NodesToClear.Add(Cost)
                        Exit For
                    End If
                Next
            Next
            For Each Node As CostLibraryInfo In NodesToClear
                CostLibraries.Remove(Node)
            Next
            Me.ActionNode.Remove()
            UpdateConnectedLibrariesList()
            FinalizeDBObject()
        ElseIf ActionData.NodeType = NodeType.Content Then
            'Remove Cost library
            Dim CostFileSelected As CostLibraryInfo = Nothing
            For Each Cost As CostLibraryInfo In CostLibraries
                ' There is no Exit For, so when several entries share this Filename, the last one
                ' is the one removed.
                If Cost.Filename = ActionData.FileSource Then CostFileSelected = Cost
            Next
            If Not CostFileSelected Is Nothing Then CostLibraries.Remove(CostFileSelected)
            ' If this was the header's only child, the header is removed as well, so no empty
            ' header stays behind.
            If ActionNode.Parent.Nodes.Count = 1 Then
                ActionNode.Parent.Remove()
            Else
                Me.ActionNode.Remove()
            End If
            UpdateConnectedLibrariesList()
            FinalizeDBObject()
        Else
            Dim SelectEngLib As EngineeringLibraryInfo = Nothing
            ' The engineering library is matched by Description against the root node name, and
            ' only the first match is removed.
            For Each Eng As EngineeringLibraryInfo In Me.EngLibraries
                If Eng.Description = ActionNode.Name Then
                    SelectEngLib = Eng
                    Exit For
                End If
            Next
            If Not SelectEngLib Is Nothing Then Me.EngLibraries.Remove(SelectEngLib)
            For Each ChildNode As TreeNode In Me.ActionNode.Nodes
                'Standardize Cost library removal
                If ChildNode.Name = "Cost" Then
                    Dim costlibstoclear As New List(Of CostLibraryInfo)
                    For Each CostNode As TreeNode In ChildNode.Nodes
                        For Each Cost As CostLibraryInfo In CostLibraries
                            If Cost.Description = CostNode.Name Then costlibstoclear.Add(Cost)
                        Next
                    Next
                    For Each CostItemToClear As CostLibraryInfo In costlibstoclear
                        CostLibraries.Remove(CostItemToClear)
                    Next
                End If
            Next
            ActionNode.Remove()
            UpdateConnectedLibrariesList()
            FinalizeDBObject()
        End If
    End Sub

    ''' <summary>
    ''' Dispatches to the editor for the clicked node's content type. PipeMaterial, None and Other
    ''' do nothing.
    ''' </summary>
    Private Sub EditContent()
        Dim CurrentNodeData As NodeData = ActionNode.Tag
        Select Case CurrentNodeData.ContentType
            Case ContentType.Cost
                EditCost()
            Case ContentType.Junction
                EditJunction()
            Case ContentType.Fitting
                EditFitting()
            Case ContentType.Fluid
                EditFluid()
            Case ContentType.Insulation
                EditInsulation()
            Case ContentType.Solid
                EditSolid()
            Case ContentType.PipeMaterial
        End Select
    End Sub

    ''' <summary>
    ''' Sets the check state of each AFTPipeMat root and its direct children to Connect, and lets
    ''' SetBranchCheckBoxState carry it through the branch. The connected list is updated once,
    ''' after the loop, and then the tree is repainted.
    ''' </summary>
    Private Sub ConnectDisconnectAllPipeMaterialLibraries(Connect As Boolean)
        For Each ChildNode As TreeNode In Me.TVW_LibrariesConnected.Nodes
            Dim ChildData As NodeData = ChildNode.Tag
            If ChildData.LibrarySource = DatabaseObject.dbsourcetypeEnum.dbsourcetypeAFTPipeMat Then
                ChildNode.Checked = Connect
                For Each NodeX As TreeNode In ChildNode.Nodes
                    NodeX.Checked = Connect
                Next
                SetBranchCheckBoxState(ChildNode, True)
            End If
        Next
        UpdateConnectedLibrariesList()
        Me.TVW_LibrariesConnected.Refresh()
    End Sub

    ''' <summary>
    ''' Returns the singular text used to build header keys with an added "s"; for example,
    ''' Insulation gives "Insulations". No return type is declared, so the result is Object. Cost
    ''' and None return Nothing, which joined with "s" gives just "s".
    ''' </summary>
    Private Function GetContentTypeText(Type As ContentType)
        Dim MyReturn = Nothing
        Select Case Type
            Case ContentType.Junction
                MyReturn = "Junction"
            Case ContentType.Fitting
                MyReturn = "Fitting"
            Case ContentType.Fluid
                MyReturn = "Fluid"
            Case ContentType.Insulation
                MyReturn = "Insulation"
            Case ContentType.PipeMaterial
                MyReturn = "Pipe Material"
            Case ContentType.Solid
                MyReturn = "Solid"
            Case ContentType.Other
                MyReturn = "Other"
        End Select
        Return MyReturn
    End Function

    ''' <summary>
    ''' Headers are upper-cased, e.g. "[Fluid List]" becomes "[FLUID LIST]", the same form
    ''' GetLibHeaderFromFieldEnum returns. Junction headers come only from junction types valid for
    ''' the app, so the list can be empty. None yields one empty string, and Cost an empty list.
    ''' </summary>
    Private Function GetContentTypeLibraryHeader(Type As ContentType) As List(Of String)
        Select Case Type
            Case ContentType.Junction
                Dim Types As New List(Of String)
                For Each ChildType As GlobalDeclarations.JunctionTypeEnum In [Enum].GetValues(GetType(GlobalDeclarations.JunctionTypeEnum))
                    If Version.IsJctTypeValidForApp(ChildType) Then Types.Add(AllJctTypeObj.GetCustomHeader(ChildType).ToUpper)
                Next
                Return Types
            Case ContentType.Fitting
                Return New List(Of String)({"[Additional Losses]".ToUpper})
            Case ContentType.Fluid
                Return New List(Of String)({"[Fluid List]".ToUpper})
            Case ContentType.Insulation
                Return New List(Of String)({"[Insulation Data]".ToUpper})
            Case ContentType.PipeMaterial
                Return New List(Of String)({"[Pipe Material List]".ToUpper})
            Case ContentType.Solid
                Return New List(Of String)({"[Solids Data]".ToUpper})
            Case ContentType.Other
                ' These strings equal what GetLibHeaderFromFieldEnum returns for the preference,
                ' cost and fitting-favorites fields. For example, "[PrintPageConfig]" upper-cases
                ' to "[PRINTPAGECONFIG]", the same value returned for dbFieldPrintPageConfig.
                Return New List(Of String)({
                        "[OUTPUT PREFERENCES]",
                        "[WORKSPACE PREFERENCES]",
                        "[TOOLBOX PREFERENCES]",
                        "[PrintPageConfig]".ToUpper,
                        "[PARAMETER PREFERENCES]",
                        "[UNIT PREFERENCES]",
                        "[MODEL DATA PREFERENCES]",
                        "[VISUAL PREFERENCES]",
                        "[COMPONENT COST DATA]",
                        "[PIPE COST DATA]",
                        "[ADDITIONAL LOSS COST DATA]",
                        "[COST SCALE TABLES]",
                        "[ENERGY COST DATA]",
                        "[GRAPH PREFERENCES]",
                        "[FITTING FAVORITES]"
                        })
            Case ContentType.None
                Return New List(Of String)({""})
            Case ContentType.Cost
                ' Cost content is read from the cost library files, not from a section here.
                Return New List(Of String)
        End Select
    End Function

    ''' <summary>
    ''' Maps a database field type to its upper-case section header so it can be compared with
    ''' GetContentTypeLibraryHeader results. For example, dbFieldCustomFittingLoss gives
    ''' "[ADDITIONAL LOSSES]", the Fitting header. dbFieldComponent gives the unbracketed
    ''' "Components", and any unlisted field gives "UNDEFINED". The result is typed Object.
    ''' </summary>
    Private Function GetLibHeaderFromFieldEnum(FieldEnum As DatabaseObject.dbFieldTypes)
        Select Case FieldEnum
            Case DatabaseObject.dbFieldTypes.dbFieldFluids
                Return "[FLUID LIST]"
            Case DatabaseObject.dbFieldTypes.dbFieldComponent
                Return "Components"
            Case DatabaseObject.dbFieldTypes.dbFieldMaterial
                Return "[PIPE MATERIAL LIST]"
            Case DatabaseObject.dbFieldTypes.dbFieldOutputControl
                Return "[OUTPUT PREFERENCES]"
            Case DatabaseObject.dbFieldTypes.dbFieldWorkspacePref
                Return "[WORKSPACE PREFERENCES]"
            Case DatabaseObject.dbFieldTypes.dbFieldToolboxPref
                Return "[TOOLBOX PREFERENCES]"
            Case DatabaseObject.dbFieldTypes.dbFieldPrintPageConfig
                Return "[PRINTPAGECONFIG]"
            Case DatabaseObject.dbFieldTypes.dbFieldParameterPref
                Return "[PARAMETER PREFERENCES]"
            Case DatabaseObject.dbFieldTypes.dbFieldUnitPref
                Return "[UNIT PREFERENCES]"
            Case DatabaseObject.dbFieldTypes.dbFieldModelDataPref
                Return "[MODEL DATA PREFERENCES]"
            Case DatabaseObject.dbFieldTypes.dbFieldVisualPref
                Return "[VISUAL PREFERENCES]"
            Case DatabaseObject.dbFieldTypes.dbFieldComponentCost
                Return "[COMPONENT COST DATA]"
            Case DatabaseObject.dbFieldTypes.dbFieldPipeMaterialCost
                Return "[PIPE COST DATA]"
            Case DatabaseObject.dbFieldTypes.dbFieldAddLossCost
                Return "[ADDITIONAL LOSS COST DATA]"
            Case DatabaseObject.dbFieldTypes.dbFieldScaleTables
                Return "[COST SCALE TABLES]"
            Case DatabaseObject.dbFieldTypes.dbFieldEnergyCosts
                Return "[ENERGY COST DATA]"
            Case DatabaseObject.dbFieldTypes.dbFieldInsulation
                Return "[INSULATION DATA]"
            Case DatabaseObject.dbFieldTypes.dbFieldGraphDefaults
                Return "[GRAPH PREFERENCES]"
            Case DatabaseObject.dbFieldTypes.dbFieldCustomFittingLoss
                Return "[ADDITIONAL LOSSES]"
            Case DatabaseObject.dbFieldTypes.dbFieldFittingFavorites
                Return "[FITTING FAVORITES]"
            Case Else
                Return "UNDEFINED"
        End Select
    End Function

    ''' <summary>
    ''' Expands Parent and every node below it. Each child is expanded, and each grandchild is
    ''' passed back in, which expands its own subtree. For P &gt; C &gt; G &gt; H, C is expanded,
    ''' the call on G expands H and then G, and finally P is expanded. Although declared as a
    ''' Function, it returns Nothing.
    ''' </summary>
    Private Function ExpandAllNodes(Parent As TreeNode)
        For Each Child As TreeNode In Parent.Nodes
            Child.Expand()
            For Each GrandChild As TreeNode In Child.Nodes
                ExpandAllNodes(GrandChild)
            Next
        Next
        Parent.Expand()
    End Function
End Class
