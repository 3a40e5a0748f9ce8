' Builds the graph list tree from the current graph groups and graph sets, lets the user reorder
' folders and items, and sets up the graph list context menu for the selected node.
' GraphStateLoadList fills lst_Current with one top-level folder node per CGraphGroup and places
' each Graph_Cls under its folder by Index. The move routines rearrange nodes, and both they and
' the loader call SetGroupsAndIndexes so each object's Index and Group match the tree. SetCMList
' reads the selected node's level and Tag to decide which FORMMenus items are visible, enabled and
' how they are labelled. Top-level nodes are assumed to carry CGraphGroup tags and second-level
' nodes Graph_Cls tags, and the casts throughout depend on that.
Imports DevExpress.XtraBars

Partial Class GraphList_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the tree from scratch. It clears the nodes, adds folder nodes in sorted order, and
    ''' inserts each graph set into its folder ordered by Index. It then renumbers everything
    ''' through SetGroupsAndIndexes so the objects match the displayed order.
    ''' </summary>
    Public Overloads Sub GraphStateLoadList()
        lst_Current.Nodes.Clear()
        lst_Current.ImageList = Graph.GraphIcons

        Dim GroupsSorted As New SortedList(Of Tuple(Of Integer, String), TreeNode)

        'Add Groups
        For Each gg As CGraphGroup In Graph.CurrentGraphGroups.Values
            Dim newnode As TreeNode
            ' A group with an empty Name is shown by its DisplayName. That empty-named group is
            ' also the fallback folder for graph sets whose Group matches no folder.
            If gg.Name = "" Then
                newnode = New TreeNode(gg.DisplayName)
            Else
                newnode = New TreeNode(gg.Name)
            End If
            ' Every folder node uses the same icon index from Graph.GraphIcons.
            newnode.ImageIndex = 12
            newnode.SelectedImageIndex = 12
            newnode.Tag = gg
            ' The key pairs Index and Name, so folders sort by Index as a number, then by Name.
            ' Two folders with the same Index and Name make Add throw.
            GroupsSorted.Add(Tuple.Create(gg.Index, gg.Name), newnode)
        Next

        ' Maps each group Name to its tree node so graph sets can find their folder by their Group
        ' string. Keys are compared exactly, so case matters, and a repeated Name would throw
        ' here.
        Dim GroupsHashtable As New Hashtable
        For Each NN As TreeNode In GroupsSorted.Values
            lst_Current.Nodes.Add(NN)
            GroupsHashtable.Add(CType(NN.Tag, CGraphGroup).Name, NN)
        Next

        For Each GS As Graph_Cls In CurrentGraphSets
            Dim newnode As New TreeNode(GS.Name)
            newnode.Tag = GS
            ' The graph set's GraphType is used directly as its image index.
            newnode.ImageIndex = GS.GraphType
            newnode.SelectedImageIndex = GS.GraphType

            ' Removing before adding means a reload never attaches PropsChanged twice to the same
            ' graph set, so repeated calls do not stack handlers.
            RemoveHandler GS.PropertiesChanged, AddressOf PropsChanged
            AddHandler GS.PropertiesChanged, AddressOf PropsChanged

            Dim gnode As TreeNode
            'Get the group node
            If GroupsHashtable.ContainsKey(GS.Group) Then
                ' the graphset is in a valid group
                gnode = CType(GroupsHashtable(GS.Group), TreeNode)
            Else
                ' Graph sets whose Group names no folder land in the empty-named folder. This
                ' relies on a group with an empty Name being present in CurrentGraphGroups.
                gnode = CType(GroupsHashtable(""), TreeNode)
            End If
            If gnode.Nodes.Count = 0 Then
                gnode.Nodes.Add(newnode)
            Else
                ' Insertion by Index: the new node goes before the first sibling whose Index is
                ' greater than or equal to its own, otherwise at the end. Example: siblings with
                ' Index 0, 2 and 5 plus a new set with Index 3 puts the new set at position 2,
                ' giving 0, 2, 3, 5. On an equal Index the new node lands ahead of the existing
                ' one.
                Dim added As Boolean = False
                For i As Integer = 0 To gnode.Nodes.Count - 1
                    Dim Index As Integer = CType(gnode.Nodes(i).Tag, Graph_Cls).Index
                    If Index >= GS.Index Then
                        gnode.Nodes.Insert(i, newnode)
                        added = True
                        Exit For
                    End If
                Next
                If Not added Then gnode.Nodes.Add(newnode)
            End If
        Next

        lst_Current.ExpandAll()

        ' An empty tree leaves the selection untouched; otherwise the first folder is selected.
        If lst_Current.Nodes.Count = 0 Then
        Else
            lst_Current.SelectedNode = lst_Current.Nodes(0)
        End If
        ' Renumbering turns the stored Index values into consecutive positions 0..n-1 at each
        ' level. It also rewrites each graph set's Group to the folder it ended up in, so a set
        ' that fell back to the empty folder has its unknown Group name replaced.
        SetGroupsAndIndexes()
    End Sub

    ''' <summary>
    ''' Reloads, then clears the selection when setindex is -1 and selects the first folder for any
    ''' other value; the value is not used as a position. Exceptions from setting the selection are
    ''' swallowed.
    ''' </summary>
    Overloads Sub GraphStateLoadList(ByVal setindex As Integer)
        GraphStateLoadList()
        Try
            If setindex = -1 Then
                lst_Current.SelectedNode = Nothing
            Else
                If lst_Current.Nodes.Count > 0 Then lst_Current.SelectedNode = lst_Current.Nodes(0)
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Reloads, then selects whatever FindTreeNodeByText returns for NodeText. Any exception from
    ''' the lookup or the selection is swallowed, which leaves the selection made by the reload.
    ''' </summary>
    Overloads Sub GraphStateLoadList(ByVal NodeText As String)
        GraphStateLoadList()
        Try
            lst_Current.SelectedNode = FindTreeNodeByText(lst_Current, NodeText)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected node one place up. A graph set at the top of its folder moves to the end
    ''' of the previous folder instead, and a folder already at the top stays put. Each move
    ''' re-selects the moved node so the selection follows it, then SetGroupsAndIndexes stores the
    ''' new order.
    ''' </summary>
    Sub menumoveGraphUp()
        Dim SelectedNode As TreeNode = lst_Current.SelectedNode
        If IsNothing(SelectedNode) Then Exit Sub

        Dim ParentNode As TreeNode
        Dim SaveIndex As Integer

        If SelectedNode.Level = 1 Then
            ParentNode = SelectedNode.Parent
            If SelectedNode.Index = 0 Then     'If at the top of its parents node, move to last of its previous node
                If IsNothing(ParentNode.PrevNode) Then
                Else
                    ' Remove must come before Add because a TreeNode can sit in only one node
                    ' collection at a time; adding it while it is still attached throws.
                    ParentNode.Nodes.Remove(SelectedNode)
                    ParentNode.PrevNode.Nodes.Add(SelectedNode)
                    lst_Current.SelectedNode = SelectedNode
                End If
            Else
                ' Example: an item at index 3 is removed and reinserted at index 2, which swaps it
                ' with its former upper neighbour.
                SaveIndex = SelectedNode.Index
                ParentNode.Nodes.Remove(SelectedNode)
                ParentNode.Nodes.Insert(SaveIndex - 1, SelectedNode)
                lst_Current.SelectedNode = SelectedNode
            End If
            SetGroupsAndIndexes()
        Else
            If SelectedNode.Index = 0 Then
            Else
                SaveIndex = SelectedNode.Index
                lst_Current.Nodes.Remove(SelectedNode)
                lst_Current.Nodes.Insert(SaveIndex - 1, SelectedNode)
                lst_Current.SelectedNode = SelectedNode
            End If
            SetGroupsAndIndexes()
        End If

    End Sub
    ''' <summary>
    ''' Mirror of menumoveGraphUp. A graph set at the bottom of its folder moves to the first
    ''' position of the next folder, and the last folder stays put. SetGroupsAndIndexes runs only
    ''' when a move actually happened.
    ''' </summary>
    Sub menuMoveGraphDown()
        Dim SelectedNode As TreeNode = lst_Current.SelectedNode
        If IsNothing(SelectedNode) Then Exit Sub
        Dim ParentNode As TreeNode
        Dim SaveIndex As Integer
        If SelectedNode.Level = 1 Then
            ParentNode = SelectedNode.Parent
            If SelectedNode.Index = ParentNode.Nodes.Count - 1 Then         'If at end of its parents node move to first item of its next group
                If IsNothing(ParentNode.NextNode) Then
                Else
                    ParentNode.Nodes.Remove(SelectedNode)
                    ParentNode.NextNode.Nodes.Insert(0, SelectedNode)
                    lst_Current.SelectedNode = SelectedNode
                    SetGroupsAndIndexes()
                End If
            Else
                SaveIndex = SelectedNode.Index
                ParentNode.Nodes.Remove(SelectedNode)
                ' After Remove, the later siblings shift up by one, so inserting at SaveIndex + 1
                ' places the node just after its former lower neighbour. Example: in a folder of
                ' 4, the item at 1 is removed and reinserted at 2, landing after the item that was
                ' at 2.
                ParentNode.Nodes.Insert(SaveIndex + 1, SelectedNode)
                lst_Current.SelectedNode = SelectedNode
                SetGroupsAndIndexes()
            End If
        Else
            If SelectedNode.Index = lst_Current.Nodes.Count - 1 Then
            Else
                SaveIndex = SelectedNode.Index
                lst_Current.Nodes.Remove(SelectedNode)
                lst_Current.Nodes.Insert(SaveIndex + 1, SelectedNode)
                lst_Current.SelectedNode = SelectedNode
                SetGroupsAndIndexes()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes the tree layout back into the model. Each folder's Index becomes its position among
    ''' the top-level nodes. Each graph set's Index becomes its position within its folder, and its
    ''' Group becomes the folder's displayed Text.
    ''' </summary>
    Public Sub SetGroupsAndIndexes()
        For Each N As TreeNode In lst_Current.Nodes
            CType(N.Tag, CGraphGroup).Index = N.Index
            For Each n2 As TreeNode In N.Nodes
                Dim GS As Graph_Cls = CType(n2.Tag, Graph_Cls)
                GS.Index = n2.Index
                ' Items in the folder whose Name trims to empty get an empty Group, because that
                ' folder's Text is its DisplayName rather than a group key. ToUpper has no effect
                ' on this emptiness test.
                If CType(n2.Parent.Tag, CGraphGroup).Name.Trim.ToUpper = "" Then
                    GS.Group = ""
                Else
                    GS.Group = n2.Parent.Text
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Attached to each graph set's PropertiesChanged in GraphStateLoadList; with an empty body,
    ''' property changes do not refresh the list.
    ''' </summary>
    Public Sub PropsChanged(ByVal GS As Graph_Cls)
    End Sub

    ''' <summary>
    ''' Recomputes the graph list menu for the current selection. Every command-link item is first
    ''' disabled and made visible, so any item not explicitly enabled below stays disabled. The
    ''' method exits with no change when LanguageObj is Nothing, because the captions come from it.
    ''' </summary>
    Sub SetCMList()
        If LanguageObj Is Nothing Then Exit Sub

        'deal with disabling all stuff and adding it back in.  
        For Each obj As BarItemLink In FORMMenus.ts_GraphList.CommandLinks
            obj.Item.Enabled = False
            CType(obj.Item, AFTBarItem).Visible = True
        Next

        ' At ComplexityLevel 100 or above, new-tab loading and folder creation and moving are
        ' hidden, and the same-graph load items are shown.
        If ComplexityLevel >= 100 Then
            FORMMenus.tb_gr_LoadInNewTab.Visible = False
            FORMMenus.tb_Gr_LoadSetsInNewTabs.Visible = False
            FORMMenus.tb_gr_LoadSetsSame.Visible = True
            FORMMenus.tb_gr_LoadAllInSameGraph.Visible = True
            FORMMenus.tb_gr_AddNewGroup.Visible = False
            FORMMenus.tb_gr_MovetoGroup.Visible = False
            FORMMenus.tb_gr_NewGroup.Visible = False
        End If

        If lst_Current.SelectedNode Is Nothing = False Then
            If TypeOf lst_Current.SelectedNode.Tag Is CGraphGroup Then
                'if string container
                FORMMenus.tb_Gr_Rename.Enabled = True
                FORMMenus.tb_gr_AddNewGroup.Enabled = True
                FORMMenus.tb_gr_delete.Enabled = True
                If ComplexityLevel >= 100 Then
                    FORMMenus.tb_gr_GraphMoveDown.Visible = False
                    FORMMenus.tb_gr_GraphMoveUp.Visible = False
                    FORMMenus.tb_gr_delete.Visible = False
                End If
                ' Folder-wide load, layout, close, delete and print actions need at least one item
                ' in the folder.
                If lst_Current.SelectedNode.Nodes.Count > 0 Then
                    FORMMenus.tb_gr_FolderLoad.Enabled = True
                    FORMMenus.tb_gr_LoadSetsSame.Enabled = True
                    FORMMenus.tb_Gr_LoadSetsInNewTabs.Enabled = True
                    FORMMenus.tb_gr_GroupLoadLayout.Enabled = True
                    FORMMenus.tb_gr_GroupSaveLayout.Enabled = True
                    FORMMenus.tb_gr_FolderLoadMenu.Enabled = True
                    FORMMenus.tb_gr_FolderCloseItems.Enabled = True
                    FORMMenus.tb_gr_GraphDeleteItems.Enabled = True
                    FORMMenus.tb_gr_LoadAllInSameGraph.Enabled = True
                    ' Load All In Same Graph stays enabled only when every item has at most one
                    ' Multiparams entry and all items share the same non-empty XUnits. Example:
                    ' items with XUnits "h" and "h" keep it enabled, while "h" and "d", or any
                    ' item with "", disable it.
                    Dim xu As String = ""
                    Dim AllXUnitsIdentical As Boolean = True
                    For Each n As TreeNode In lst_Current.SelectedNode.Nodes
                        If CType(n.Tag, Graph_Cls).Multiparams.Count > 1 Then
                            FORMMenus.tb_gr_LoadAllInSameGraph.Enabled = False
                        End If
                        If xu = "" Then
                            xu = CType(n.Tag, Graph_Cls).XUnits
                        Else
                            If xu = CType(n.Tag, Graph_Cls).XUnits Then
                            Else
                                FORMMenus.tb_gr_LoadAllInSameGraph.Enabled = False
                            End If
                        End If
                        If xu = "" Then FORMMenus.tb_gr_LoadAllInSameGraph.Enabled = False
                    Next
                    FORMMenus.tb_gr_PrintAll.Enabled = True

                    ' Only the returned app number is used: the multi-scenario item is shown for
                    ' app numbers 1 and 6 and hidden for all others.
                    Dim MultiScenarioAllowed As String = ""
                    Dim AppNumber As Integer = GetAppNumber(MultiScenarioAllowed)
                    If AppNumber = 1 Or AppNumber = 6 Then
                        FORMMenus.tb_gr_MultiScenario.Visible = True
                    Else
                        FORMMenus.tb_gr_MultiScenario.Visible = False
                    End If

                    ' A multi-scenario folder turns off the load, layout, close, same-graph and
                    ' print actions, and leaves multi-scenario and delete-items enabled.
                    If CType(lst_Current.SelectedNode.Tag, CGraphGroup).MultiScenario Then
                        FORMMenus.tb_gr_MultiScenario.Enabled = True
                        FORMMenus.tb_gr_FolderLoad.Enabled = False
                        FORMMenus.tb_gr_LoadSetsSame.Enabled = False
                        FORMMenus.tb_Gr_LoadSetsInNewTabs.Enabled = False
                        FORMMenus.tb_gr_GroupLoadLayout.Enabled = False
                        FORMMenus.tb_gr_GroupSaveLayout.Enabled = False
                        FORMMenus.tb_gr_FolderLoadMenu.Enabled = False
                        FORMMenus.tb_gr_FolderCloseItems.Enabled = False
                        FORMMenus.tb_gr_GraphDeleteItems.Enabled = True
                        FORMMenus.tb_gr_LoadAllInSameGraph.Enabled = False
                        FORMMenus.tb_gr_PrintAll.Enabled = False
                    Else
                        FORMMenus.tb_gr_MultiScenario.Enabled = False
                    End If

                    ' Close Items is then decided only by whether any item in the folder is open
                    ' as a graph tab, matched by trimmed node text. This overrides the earlier
                    ' settings, including the multi-scenario case.
                    FORMMenus.tb_gr_FolderCloseItems.Enabled = False

                    For Each n As TreeNode In lst_Current.SelectedNode.Nodes
                        If FormGraphTabber.GraphTabInfos.Contains(n.Text.Trim) Then
                            FORMMenus.tb_gr_FolderCloseItems.Enabled = True
                        End If
                    Next

                    ' Group layout save and load need the graph tiler to be showing this same
                    ' folder, matched by Name. When more than one graph is shown, they are enabled
                    ' only if the second graph's graph set has an empty Name.
                    If FORMGraph.docGraphTiler.GraphGroup Is Nothing Then
                        FORMMenus.tb_gr_GroupSaveLayout.Enabled = False
                        FORMMenus.tb_gr_GroupLoadLayout.Enabled = False
                    Else
                        If FORMGraph.docGraphTiler.GraphGroup.Name = CType(lst_Current.SelectedNode.Tag, CGraphGroup).Name Then
                            Dim graphs As List(Of Graph_UC) = FORMGraph.GetGraphs
                            If graphs.Count > 1 Then
                                If graphs(1).GraphGraphset.Name = "" Then   'not currently saved within a group with more than one item
                                    FORMMenus.tb_gr_GroupSaveLayout.Enabled = True
                                    FORMMenus.tb_gr_GroupLoadLayout.Enabled = True
                                Else
                                    FORMMenus.tb_gr_GroupSaveLayout.Enabled = False
                                    FORMMenus.tb_gr_GroupLoadLayout.Enabled = False
                                End If
                            Else
                                FORMMenus.tb_gr_GroupSaveLayout.Enabled = True
                                FORMMenus.tb_gr_GroupLoadLayout.Enabled = True
                            End If
                        Else
                            FORMMenus.tb_gr_GroupSaveLayout.Enabled = False
                            FORMMenus.tb_gr_GroupLoadLayout.Enabled = False
                        End If
                    End If

                    FORMMenus.tb_gr_PrintAll.Text = "Print Preview Folder Items"
                End If
                ' The empty-named folder cannot be deleted.
                If CType(lst_Current.SelectedNode.Tag, CGraphGroup).Name = "" Then 'it is a file container
                    FORMMenus.tb_gr_delete.Enabled = False
                End If

                FORMMenus.tb_Gr_Rename.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Rename Folder") & "..."
                FORMMenus.tb_gr_delete.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Delete Folder")

                FORMMenus.tb_gr_GraphSetCopy.Enabled = False
                FORMMenus.tb_gr_GraphSetCopy.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Copy Graph Item") & "..."
                FORMMenus.tb_gr_GraphMoveUp.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Move Folder Up")
                FORMMenus.tb_gr_GraphMoveDown.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Move Folder Down")

                ' Folder up and down moves are enabled only when a neighbouring folder exists at
                ' the top level.
                If lst_Current.SelectedNode.Index = 0 Then      'this is the first graph set
                Else
                    FORMMenus.tb_gr_GraphMoveUp.Enabled = True  'Can be enabled move
                End If
                If lst_Current.SelectedNode.Index = lst_Current.Nodes.Count - 1 Then    'this is the last graph set
                Else
                    FORMMenus.tb_gr_GraphMoveDown.Enabled = True    'Can be enabled
                End If
            Else
                ' A graph item already open in a tab, matched by its trimmed text, cannot be
                ' loaded again.
                If FormGraphTabber.GraphTabInfos.Contains(lst_Current.SelectedNode.Text.Trim) Then
                    FORMMenus.tb_gr_Load.Enabled = False
                    FORMMenus.tb_gr_LoadInNewTab.Enabled = False
                Else
                    FORMMenus.tb_gr_Load.Enabled = True
                    FORMMenus.tb_gr_LoadInNewTab.Enabled = True
                End If

                'graph set item selected
                FORMMenus.tb_gr_MultiScenario.Visible = False
                FORMMenus.tb_gr_FolderLoad.Enabled = False
                FORMMenus.tb_gr_LoadSetsSame.Enabled = False
                FORMMenus.tb_Gr_LoadSetsInNewTabs.Enabled = False
                FORMMenus.tb_gr_GroupLoadLayout.Enabled = False
                FORMMenus.tb_gr_GroupSaveLayout.Enabled = False
                FORMMenus.tb_gr_FolderLoadMenu.Enabled = False
                FORMMenus.tb_gr_FolderCloseItems.Enabled = False
                FORMMenus.tb_gr_GraphDeleteItems.Enabled = False
                FORMMenus.tb_gr_PrintAll.Enabled = True
                FORMMenus.tb_gr_GroupSaveLayout.Enabled = False
                FORMMenus.tb_gr_GroupLoadLayout.Enabled = False
                FORMMenus.tb_gr_AddNewGroup.Enabled = True
                FORMMenus.tb_Gr_Rename.Enabled = True
                FORMMenus.tb_gr_delete.Enabled = True
                FORMMenus.tb_gr_save.Enabled = True
                FORMMenus.tb_gr_MovetoGroup.Enabled = True

                FORMMenus.tb_gr_PrintAll.Text = "Print Preview Selected Graph Item"


                FORMMenus.tb_Gr_Rename.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Rename Graph Item") & "..."
                FORMMenus.tb_gr_delete.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Delete Graph Item")
                FORMMenus.tb_gr_save.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Save Graph")
                FORMMenus.tb_gr_MovetoGroup.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Move Graph Item To Folder")

                FORMMenus.tb_gr_GraphMoveUp.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Move Graph Item Up")
                FORMMenus.tb_gr_GraphMoveDown.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Move Graph Item Down")

                FORMMenus.tb_gr_GraphSetCopy.Enabled = True
                FORMMenus.tb_gr_GraphSetCopy.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Duplicate Graph Item") & "..."

                ' Up and down moves are offered only within the item's own folder, although the
                ' move routines can also carry an item into a neighbouring folder.
                If lst_Current.SelectedNode.Index = 0 Then      'this is the first graph set
                Else
                    FORMMenus.tb_gr_GraphMoveUp.Enabled = True  'Can be enabled move
                End If
                If lst_Current.SelectedNode.Index = lst_Current.SelectedNode.Parent.Nodes.Count - 1 Then   'this is the last graph set
                Else
                    FORMMenus.tb_gr_GraphMoveDown.Enabled = True    'Can be enabled
                End If
            End If
        End If

        If lst_Current.SelectedNode Is Nothing = False Then
            ' For a graph item, the Move To Folder submenu is rebuilt. It gets one entry per group
            ' other than the item's own, compared trimmed and case-insensitively, and then a "<New
            ' Folder>" entry. A delimiter separates that entry when other entries exist.
            If lst_Current.SelectedNode.Level = 1 Then
                'changes to lists to enumerate
                '       a) The standard "Groups" names listed for all lists.
                '       b) All the current more tags for that group.

                Dim GS As Graph_Cls = lst_Current.SelectedNode.Tag
                FORMMenus.tb_gr_MovetoGroup.CommandLinks.Clear()
                'there should be a "New folder" option at the end of this list.
                For Each str As String In Graph.CurrentGraphGroups.Keys
                    If GS.Group.Trim.ToUpper <> str.Trim.ToUpper Then
                        Dim tb1 As New AFTBarButtonItem
                        ' The empty-named group is shown by its DisplayName but carries "" as
                        ' UserData, so menuMoveGroup receives the actual group key.
                        If str.Trim = "" Then
                            tb1.Text = Graph.CurrentGraphGroups.Item(str).DisplayName
                            tb1.UserData = ""
                        Else
                            tb1.Text = str
                            tb1.UserData = str
                        End If
                        AddHandler tb1.ItemClick, AddressOf menuMoveGroup
                        FORMMenus.tb_gr_MovetoGroup.CommandLinks.Add(tb1)
                    End If
                Next

                Dim tb As New AFTBarButtonItem
                tb.Text = "<New Folder>"
                If FORMMenus.tb_gr_MovetoGroup.CommandLinks.Count > 0 Then tb.Delimiter = True
                AddHandler tb.ItemClick, AddressOf menuNewGroup
                FORMMenus.tb_gr_MovetoGroup.CommandLinks.Add(tb)
            End If
        End If

        ' Replace In List is enabled only when a graph item is selected and a graph is open whose
        ' graph set is unsaved (empty Name) or named differently from the selected node's text.
        FORMGraph.tb_gr_SaveOverwrite.Enabled = False
        FORMGraph.tb_gr_SaveOverwrite.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Replace Graph in List") & ":"
        If lst_Current.SelectedNode Is Nothing = False Then
            If lst_Current.SelectedNode.Level = 0 Then
                'nothing to do
            Else
                If FORMGraph.GraphExists Then
                    ' The selection here is read through FORMMDI.GraphList rather than through
                    ' this instance's lst_Current.
                    If FORMMDI.GraphList.lst_Current.SelectedNode.Level = 0 Then
                    Else
                        If FORMGraph.GraphGraphset.Name = "" Or FORMGraph.GraphGraphset.Name <> FORMMDI.GraphList.lst_Current.SelectedNode.Text Then
                            FORMGraph.tb_gr_SaveOverwrite.Enabled = True
                            FORMGraph.tb_gr_SaveOverwrite.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Replace Graph in List") & ": " & lst_Current.SelectedNode.Text
                        End If
                    End If
                End If
            End If
        End If


    End Sub

    Private Sub lst_Current_BeforeSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles lst_Current.BeforeSelect
    End Sub

End Class
