' Handles the context-menu commands of the graph list tree, where each top-level node is a folder
' holding a CGraphGroup in its Tag and each child node holds a Graph_Cls. The commands rename,
' create, move, duplicate, save, delete and print graphs and folders, and they save, load and
' reset folder tile layouts. They edit the shared CurrentGraphSets list and the CurrentGraphGroups
' dictionary, which is keyed by folder name. Most of them then call GraphStateLoadList to reload
' the list, and they keep open graph tabs in step through FormGraphTabber and FORMGraph.
Partial Friend Class GraphList_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs after every tree selection. Selecting a graph node (level above 0) activates the tab
    ''' whose name is the node's trimmed text, while selecting a folder node leaves the tabs alone.
    ''' </summary>
    Friend Sub lst_Current_selectednodeChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles lst_Current.AfterSelect

        SetCMList()
        If lst_Current.SelectedNode IsNot Nothing Then
            If lst_Current.SelectedNode.Level <> 0 Then
                Dim TabName As String = lst_Current.SelectedNode.Text.Trim
                FormGraphTabber.ActiveTabSet(lst_Current.SelectedNode.Text.Trim)
                ' Pumps pending messages so the newly activated tab can paint before the toolbar
                ' button below is shown.
                Application.DoEvents()
            End If
        End If
        If ShowMenu And FORMMenus.tsb_GraphList.Visible = False Then FORMMenus.tsb_GraphList.Visible = True

    End Sub

    Friend Sub menuRename()
        'Rename a graph or graph group
        If lst_Current.SelectedNode Is Nothing Then Exit Sub
        If TypeOf lst_Current.SelectedNode.Tag Is CGraphGroup Then
            Dim ggroup As CGraphGroup = CType(lst_Current.SelectedNode.Tag, CGraphGroup)
            Dim oldname As String
            Dim newname As String

            ' A folder with an empty Name is named only through DisplayName and has no dictionary
            ' key to move, so it is handled separately below.
            If ggroup.Name = "" Then
                oldname = ggroup.DisplayName
            Else
                oldname = ggroup.Name
            End If
            newname = GetGraphName(oldname, oldname, "Rename Folder", True)

            ' Cancelling gives an empty name. A name equal to the current one, compared in upper
            ' case after trimming, is also treated as no change. For example, "pumps " against
            ' "Pumps" exits.
            If newname = "" Or
            ToUpperAFT(newname.Trim) = ToUpperAFT(ggroup.Name.Trim) Then
                Exit Sub
            End If

            If ggroup.Name = "" Then
                ggroup.DisplayName = newname
            Else
                'key/groupname dictionary
                CurrentGraphGroups.Remove(ggroup.Name)
                ggroup.Name = newname
                CurrentGraphGroups.Add(ggroup.Name, ggroup)
                ' Child graphs refer to their folder by name through Group, so each one is
                ' relinked to the new name.
                For Each xnode As TreeNode In lst_Current.SelectedNode.Nodes
                    CType(xnode.Tag, Graph_Cls).Group = newname
                Next
            End If
            GraphStateLoadList(newname)
        Else
            Dim graph As Graph_Cls = CType(lst_Current.SelectedNode.Tag, Graph_Cls)

            Dim oldname = graph.Name
            Dim newname As String = GetGraphName(graph.Name, graph.Name, "Rename Graph", True)

            If newname = "" Or
            ToUpperAFT(newname.Trim) = ToUpperAFT(graph.Name.Trim) Then
                Exit Sub
            End If

            graph.Name = newname
            GraphStateLoadList(newname)
            ' If the renamed graph is the one open in FORMGraph, the open copy is renamed too and
            ' the tab styles are refreshed, so the tab stays tied to the list item.
            If FORMGraph.GraphGraphset.Name = oldname Then
                FORMGraph.GraphGraphset.Name = newname
                FORMGraph.GraphPropertiesChanged(FORMGraph.GraphGraphset)
                FormGraphTabber.SetTabStyles()
            End If
        End If
    End Sub

    Friend Sub menuSaveGroupLayout()
        ' The layout comes from the tiler control in the active tabbed document, so nothing is
        ' saved when no document is open. The selected node's Tag is read as the folder.
        If FormGraphTabber.TabbedView1.ActiveDocument Is Nothing Then Exit Sub

        Dim ggroup As CGraphGroup

        ggroup = CType(lst_Current.SelectedNode.Tag, CGraphGroup)

        SaveLayout(ggroup, CType(FormGraphTabber.TabbedView1.ActiveDocument.Control, GraphTiler_UC).GetLayout)
    End Sub

    ''' <summary>
    ''' Stores the tile layout string together with the folder's current graph count.
    ''' menuLoadGroupLayout uses that count to ignore a layout saved for a different number of
    ''' graphs.
    ''' </summary>
    Friend Sub SaveLayout(ByVal ggroup As CGraphGroup, ByVal Layout As String)
        Dim currentnode As TreeNode
        ' A graph node (level 1) resolves to its parent folder, so the count is always taken from
        ' the folder's children.
        If lst_Current.SelectedNode.Level = 1 Then
            currentnode = lst_Current.SelectedNode.Parent
        Else
            currentnode = lst_Current.SelectedNode
        End If
        ggroup.GraphCount = currentnode.Nodes.Count
        ggroup.Layout = Layout

    End Sub

    ''' <summary>
    ''' Clears the saved layout even when no document is open. The open tiler's graphs are reset
    ''' only when an active document exists.
    ''' </summary>
    Friend Sub menuResetGroupLayout()
        Dim currentnode As TreeNode
        If lst_Current.SelectedNode.Level = 1 Then
            currentnode = lst_Current.SelectedNode.Parent
        Else
            currentnode = lst_Current.SelectedNode
        End If
        CType(currentnode.Tag, CGraphGroup).Layout = ""
        If FormGraphTabber.TabbedView1.ActiveDocument Is Nothing Then Exit Sub

        CType(FormGraphTabber.TabbedView1.ActiveDocument.Control, GraphTiler_UC).ResetGraphs()

    End Sub

    Friend Sub menuLoadGroupLayout()
        If lst_Current.SelectedNode Is Nothing Then Exit Sub

        Dim gLayout As String = ""
        Dim currentnode As TreeNode
        If lst_Current.SelectedNode.Level = 1 Then
            currentnode = lst_Current.SelectedNode.Parent
        Else
            currentnode = lst_Current.SelectedNode
        End If

        gLayout = CType(currentnode.Tag, CGraphGroup).Layout
        Dim glCount = CType(currentnode.Tag, CGraphGroup).GraphCount

        ' Applies the layout only when one was saved and the folder still has the same number of
        ' graphs. For example, a layout saved with 4 graphs is skipped once the folder holds 5.
        If gLayout = "" Or glCount <> currentnode.Nodes.Count Then Exit Sub

        CType(FormGraphTabber.TabbedView1.ActiveDocument.Control, GraphTiler_UC).setLayout(gLayout)

    End Sub


    ''' <summary>
    ''' Moves the selected graph into a newly named folder. The folder entry is created only if that
    ''' name is not already a key, so an existing name just moves the graph there.
    ''' </summary>
    Friend Sub menuNewGroup()
        If lst_Current.SelectedNode Is Nothing Then Exit Sub
        'if selected node is a group do nothing,
        'only valid if a child
        If lst_Current.SelectedNode.Level <> 1 Then Exit Sub

        Dim graph As Graph_Cls = CType(lst_Current.SelectedNode.Tag, Graph_Cls)

        Dim newname As String = GetGraphName("", "New Folder", "New Folder", True)

        ' Rejects an empty name, and rejects a name matching the graph's own name without regard
        ' to case.
        If newname = "" Or
        ToUpperAFT(newname.Trim) = ToUpperAFT(graph.Name.Trim) Then
            Exit Sub
        End If
        graph.Group = newname
        If Not CurrentGraphGroups.ContainsKey(newname) Then CurrentGraphGroups.Add(newname, New CGraphGroup(newname))

        GraphStateLoadList(newname)

    End Sub

    ''' <summary>
    ''' Adds an empty top-level folder. The tree node is placed in sorted position, and the
    ''' MultiScenario value left in newMultiScenario after the name dialog is stored on the new
    ''' group.
    ''' </summary>
    Friend Sub menuAddNewGroup()


        Dim newMultiScenario As Boolean = False
        Dim newname As String = GetGraphName("", "New Folder", "New Folder", True, newMultiScenario)

        ' A name that is already a dictionary key is dropped, so two folders can't share a key.
        If newname = "" Or CurrentGraphGroups.Keys.Contains(newname) Then
            Exit Sub
        End If

        Dim RootNode = New TreeNode(newname)


        ' Image index 12 is used for both the normal and the selected folder icon.
        RootNode.ImageIndex = 12
        RootNode.SelectedImageIndex = 12

        Dim placed As Boolean = False
        ' The scan starts at index 1, so the first root node never takes part in sorting. The new
        ' folder goes before the first node that sorts after it, ignoring case. For example, with
        ' nodes at 1 and 2 named "Alpha" and "Gamma", "Beta" is inserted at 2. If no node sorts
        ' after it, the folder is appended at the end.
        For i As Integer = 1 To lst_Current.Nodes.Count - 1
            If String.Compare(newname.ToUpper, lst_Current.Nodes(i).Text.Trim, StringComparison.OrdinalIgnoreCase) < 0 Then
                lst_Current.Nodes.Insert(i, RootNode)
                placed = True
                Exit For
            End If
        Next

        If Not placed Then
            lst_Current.Nodes.Add(RootNode)
        End If

        Dim cgg = New CGraphGroup(RootNode.Text)
        cgg.MultiScenario = newMultiScenario
        CurrentGraphGroups.Add(RootNode.Text, cgg)

        GraphStateLoadList(RootNode.Text)
    End Sub

    ''' <summary>
    ''' The menu item's Tag carries the target folder name. The "&lt;New Folder&gt;" entry hands
    ''' over to menuNewGroup, which prompts for a name.
    ''' </summary>
    Friend Sub menuMoveGroup(ByVal o As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Dim selectedGroupName As String = CType(e.Item.Tag, String)
        If lst_Current.SelectedNode Is Nothing Then Exit Sub
        'if selected node is a group do nothing,
        'only valid if a child
        If lst_Current.SelectedNode.Level <> 1 Then Exit Sub
        If selectedGroupName = "<New Folder>" Then
            menuNewGroup()
            Exit Sub
        End If

        Dim graph As Graph_Cls = CType(lst_Current.SelectedNode.Tag, Graph_Cls)
        ' A multi-scenario folder accepts only graphs whose GraphType is None. The message names
        ' Compressor/Fan or Pump depending on the running application.
        If CurrentGraphGroups.ContainsKey(selectedGroupName) AndAlso
            CurrentGraphGroups(selectedGroupName).MultiScenario AndAlso
            graph.GraphType <> GraphTypeEnum.None Then

            Dim gstring As String = If(GetAppNumber() = ApplicationEnum.Fan_Application Or GetAppNumber() = ApplicationEnum.Aerodynamics, "Compressor/Fan", "Pump")
            gstring = "Only " & gstring & " vs. System Curve graph types can be added to a Disconnected Multi-Scenario graph folder."
            ShowMessage(gstring, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        graph.Group = selectedGroupName
        ' Gives the moved graph a large Index, like the end-of-list values set in menuNew.
        graph.Index = 1000

        GraphStateLoadList(graph.Name)


    End Sub
    ''' <summary>
    ''' Copies the selected graph under a new name. When MultiScenarioNode is passed, the copy
    ''' instead goes into that multi-scenario folder as a static graph, after the user confirms the
    ''' disconnection and the units checks pass.
    ''' </summary>
    Friend Sub menuDupe(Optional MultiScenarioNode As TreeNode = Nothing)
        Try

            Dim sb As Text.StringBuilder = New Text.StringBuilder
            If lst_Current.SelectedNode Is Nothing Then Exit Sub
            If Not MultiScenarioNode Is Nothing Then
                'we are adding a new graph to an existing Multi-Scenario Graph folder
                sb.AppendLine("When a Pump vs System plot is added to a Multi-Scenario Pump vs System folder, the data of the plot is DISCONNECTED from the current scenario and is now static. This means that any changes to the current scenario will make this plot ‘out-of-date’.")
                sb.AppendLine()
                sb.AppendLine("Do you want to add this Pump vs System plot and disconnect it from the current scenario?")
                Dim msg = sb.ToString
                If ShowMessage(msg, MessageBoxButtons.YesNo, MessageBoxIcon.Question, Me) <> DialogResult.Yes Then Exit Sub
            End If

            Dim graph As Graph_Cls = New Graph_Cls
            Dim graphsource As Graph_Cls = CType(lst_Current.SelectedNode.Tag, Graph_Cls)

            ' The copy takes the source's properties, format, scenario data and Type through their
            ' property getters and setters, rather than sharing the source object.
            graph.SetProperties(graphsource.GetProperties)
            graph.Format.SetProperties(graphsource.Format.GetProperties)
            graph.ScenarioData.SetProperties(graphsource.ScenarioData.GetProperties)
            graph.Type = graphsource.Type

            Dim newname As String = ""
            Dim targetgroup As String = "", targetindex As Integer = 0
            If MultiScenarioNode Is Nothing Then
                'we are duplicating a graph off of graph list
                newname = GetGraphName("", graphsource.Name, "Duplicate Graph", True)
            Else
                'we are adding a new graph to an existing Multi-Scenario Graph folder
                newname = GetGraphName("", graphsource.Name, "Add Disconnected Multi-Scenario Graph", True)
                'figure out where to put the graph in the existing list
                Dim n_count As Integer = 0
                Dim tmpgraph As Graph_Cls

                ' A graph node supplies its own group and index, and its first sibling becomes the
                ' units reference. A folder node supplies its name with index 0, and its first
                ' child becomes the reference if it has any.
                If MultiScenarioNode.Level = 1 Then
                    targetgroup = CType(MultiScenarioNode.Tag, Graph_Cls).Group
                    targetindex = CType(MultiScenarioNode.Tag, Graph_Cls).Index
                    n_count = MultiScenarioNode.Parent.Nodes.Count
                    tmpgraph = CType(MultiScenarioNode.Parent.Nodes(0).Tag, Graph_Cls)
                Else
                    targetgroup = CType(MultiScenarioNode.Tag, CGraphGroup).Name
                    targetindex = 0
                    n_count = MultiScenarioNode.Nodes.Count
                    If n_count > 0 Then
                        tmpgraph = CType(MultiScenarioNode.Nodes(0).Tag, Graph_Cls)
                    End If
                End If

                'if the selected graph has been changed, give an error
                If CType(FormGraphTabber.GraphTabInfos(lst_Current.SelectedNode.Text.Trim), Object).Changed Then
                    Dim msg As String = "The graph list item you are trying to add has changed.  Save the current graph list item before proceeding."
                    ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                    Exit Sub
                End If


                ' Units are checked only when the folder already holds graphs. The X units are
                ' checked first, then the Y units, each against the first graph in the folder, and
                ' the first mismatch stops the add.
                If n_count <> 0 Then
                    'give an error if the units do not match
                    If tmpgraph.XUnits <> graph.XUnits Then
                        sb.AppendLine("You cannot add the current graph list item to the multi-scenario folder because the units are different than the existing graph items in the multi-scenario folder. ")
                        sb.AppendLine()
                        sb.Append("The current graph list item x-units of '").Append(graph.XUnits).Append("' do not match the Multi-scenario folder x-units of '").Append(tmpgraph.XUnits).Append("'.")
                        Dim msg = sb.ToString
                        ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                        Exit Sub
                    End If
                    If tmpgraph.YUnits <> graph.YUnits Then
                        sb.AppendLine("You cannot add the current graph list item to the multi-scenario folder because the units are different than the existing graph items in the multi-scenario folder. ")
                        sb.AppendLine()
                        sb.Append("The current graph list item y-units of '").Append(graph.YUnits).Append("' do not match the Multi-scenario folder y-units of '").Append(tmpgraph.YUnits).Append("'.")
                        Dim msg = sb.ToString
                        ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                        Exit Sub
                    End If

                End If

            End If


            ' The copy keeps the source name, so the user must enter a name that differs beyond
            ' case and trimming, or nothing is added.
            If String.IsNullOrEmpty(newname) Or ToUpperAFT(newname.Trim) = ToUpperAFT(graph.Name.Trim) Then
                Exit Sub
            End If
            graph.Name = newname

            ' The copy is marked up to date, so it starts without a stale-data flag.
            graph.ScenarioData.UpToDateStatus = CGraphScenario.UpToDateStatusEnum.UpToDate

            ' By default the copy joins the folder of the current selection, or the selected
            ' folder itself. In the multi-scenario case, the target group and index found above
            ' override this.
            If FORMMDI.GraphList.lst_Current.SelectedNode Is Nothing Then
                graph.Group = ""
            Else
                If FORMMDI.GraphList.lst_Current.SelectedNode.Level = 0 Then
                    graph.Group = CType(FORMMDI.GraphList.lst_Current.SelectedNode.Tag, CGraphGroup).Name
                Else
                    graph.Group = CType(FORMMDI.GraphList.lst_Current.SelectedNode.Parent.Tag, CGraphGroup).Name
                End If

                If MultiScenarioNode IsNot Nothing Then
                    'if a Multi-Scenario Graph Folder, adding a new graph and so it retains the existing graph group and index
                    graph.Group = targetgroup
                    graph.Index = targetindex
                End If
            End If

            ' Nothing is added to CurrentGraphSets until every check above has passed. Any
            ' exception thrown in the Try is caught and ends the command.
            CurrentGraphSets.Add(graph)
            GraphStateLoadList(newname)
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Adds the graph currently shown in FORMGraph to the list and returns its name, or an empty
    ''' string when cancelled or refused.
    ''' </summary>
    Friend Function menuNew(Optional ByVal GroupName As String = "", Optional ByVal Name As String = "") As String

        ' The folder is taken from the selection only when no GroupName is passed, and the
        ' multi-scenario check runs only in that case.
        If GroupName = "" Then
            If FORMMDI.GraphList.lst_Current.SelectedNode Is Nothing Then
                GroupName = ""
            ElseIf FORMMDI.GraphList.lst_Current.SelectedNode.Level = 0 Then
                GroupName = CType(FORMMDI.GraphList.lst_Current.SelectedNode.Tag, CGraphGroup).Name
            Else
                GroupName = CType(FORMMDI.GraphList.lst_Current.SelectedNode.Parent.Tag, CGraphGroup).Name
            End If

            ' A graph whose GraphType is not 0 can't be saved into a multi-scenario folder.
            If FORMGraph.GraphGraphset.GraphType <> 0 And CurrentGraphGroups(GroupName).MultiScenario = True Then
                Dim msg As String = "You can't save this type of graph to a Multi-Scenario Graph Folder." & vbCrLf & "Please select another graph folder to save to."
                ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return ""
            End If
        End If

        ' The fourth GetGraphName argument is True when no name was supplied and False when the
        ' caller passed one.
        If Name = "" Then
            Name = GetGraphName("", Name, "Add to Graph List", True)
        Else
            Name = GetGraphName("", Name, "Add to Graph List", False)
        End If
        If Not Name = "" Then
            Dim mygraph As Graph_Cls = New Graph_Cls

            mygraph.Name = Name

            mygraph.SetProperties(FORMGraph.GraphGraphset.GetProperties)
            mygraph.Format.SetProperties(FORMGraph)
            ' The list copy gets Index 99999, while the open graphset gets 999. The open graphset
            ' also takes the new name and group, so the tab is now tied to this list item.
            mygraph.Index = 99999
            mygraph.Group = GroupName 'key to the dictionary groups

            FORMGraph.GraphGraphset.Name = mygraph.Name
            FORMGraph.GraphGraphset.Group = mygraph.Group
            FORMGraph.GraphGraphset.Index = 999
            'the index will put it at the end of the list

            CurrentGraphSets.Add(mygraph)
            FormGraphTabber.SetTabStyles()
            GraphStateLoadList(mygraph.Name)
            FORMMDI.GraphList.Invalidate()

            Return mygraph.Name
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Saves only graph nodes. Properties come from FORMGraphData's data graphset and format comes
    ''' from FORMGraph, overwriting the selected item in place.
    ''' </summary>
    Friend Sub menuSave()
        If lst_Current.SelectedNode Is Nothing Then Exit Sub
        If lst_Current.SelectedNode.Level = 1 Then
            Dim selectedgraph As Graph_Cls = CType(lst_Current.SelectedNode.Tag, Graph_Cls)
            selectedgraph.SetProperties(FORMGraphData.DataGraphSet.GetProperties)
            selectedgraph.Format.SetProperties(FORMGraph)

            GraphStateLoadList(selectedgraph.Name)
        End If

    End Sub
    ''' <summary>
    ''' Deletes a graph or a folder. Prompt asks for confirmation only when deleting a single graph;
    ''' a folder delete always asks.
    ''' </summary>
    Friend Sub menuDelete(Optional ByVal Prompt As Boolean = True)
        If lst_Current.SelectedNode Is Nothing Then Exit Sub

        If lst_Current.SelectedNode.Level = 1 Then

            If lst_Current.SelectedNode.Tag Is Nothing Then Exit Sub

            Dim selectedgraph As Graph_Cls = CType(lst_Current.SelectedNode.Tag, Graph_Cls)
            If Prompt Then
                If MsgBox("Are you sure you want to delete Graph: '" & selectedgraph.Name & "'?", MsgBoxStyle.OkCancel, "Delete Graph") = MsgBoxResult.Ok Then
                    CurrentGraphSets.Remove(selectedgraph)

                    ' An open tab showing the deleted graph is detached by blanking its graphset
                    ' name and reporting the change, so the tab no longer points at a removed list
                    ' item.
                    If FormGraphTabber.GraphTabInfos.ContainsKey(selectedgraph.Name) Then
                        Dim gti As GraphTabber_Form.GraphTabInfo = FormGraphTabber.GraphTabInfos(selectedgraph.Name)
                        gti.Graph.GraphGraphset.Name = ""
                        gti.Graph.GraphPropertiesChanged(gti.Graph.GraphGraphset)
                    End If

                    ' After a single graph is deleted, the list is reloaded by calling
                    ' GraphStateLoadList with 0.
                    GraphStateLoadList(0)
                End If
            Else
                CurrentGraphSets.Remove(selectedgraph)

                If FormGraphTabber.GraphTabInfos.ContainsKey(selectedgraph.Name) Then
                    Dim gti As GraphTabber_Form.GraphTabInfo = FormGraphTabber.GraphTabInfos(selectedgraph.Name)
                    gti.Graph.GraphGraphset.Name = ""
                    gti.Graph.GraphPropertiesChanged(gti.Graph.GraphGraphset)
                End If

                GraphStateLoadList(0)
            End If

        ElseIf lst_Current.SelectedNode.Level = 0 Then
            If lst_Current.SelectedNode.Tag Is Nothing Then Exit Sub

            Dim ggroup As CGraphGroup = CType(lst_Current.SelectedNode.Tag, CGraphGroup)
            Dim msg1 As System.Text.StringBuilder = New Text.StringBuilder
            msg1.Append("Are you sure you want to delete Folder: '").Append(ggroup.Name).AppendLine("'?")
            ' The warning about contained graphs is added only when the folder has children.
            If lst_Current.SelectedNode.Nodes.Count > 0 Then
                msg1.AppendLine()
                msg1.Append("Note: The graphs in the folder will also be deleted.")
            End If
            Dim msg = msg1.ToString

            If ShowMessage(msg, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me) = DialogResult.Yes Then

                ' All tabs are closed before the folder's graphs are removed.
                MenuCloseAll(False)

                ' Each child graph is removed from CurrentGraphSets, and any tab keyed by that
                ' graph's name is detached the same way as for a single delete.
                For Each xnode As TreeNode In lst_Current.SelectedNode.Nodes
                    CurrentGraphSets.Remove(CType(xnode.Tag, Graph_Cls))
                    If FormGraphTabber.GraphTabInfos.ContainsKey(CType(xnode.Tag, Graph_Cls).Name) Then
                        Dim gti As GraphTabber_Form.GraphTabInfo = FormGraphTabber.GraphTabInfos(CType(xnode.Tag, Graph_Cls).Name)

                        gti.Graph.GraphGraphset.Name = ""
                        gti.Graph.GraphPropertiesChanged(gti.Graph.GraphGraphset)
                    End If
                Next

                CurrentGraphGroups.Remove(ggroup.Name)

                ' A tab keyed by the folder name is detached as well.
                If FormGraphTabber.GraphTabInfos.ContainsKey(ggroup.Name) Then
                    Dim gti As GraphTabber_Form.GraphTabInfo = FormGraphTabber.GraphTabInfos(ggroup.Name)

                    gti.Graph.GraphGraphset.Name = ""
                    gti.Graph.GraphPropertiesChanged(gti.Graph.GraphGraphset)
                End If

                GraphStateLoadList(0)

            End If

        End If

        ' Tab styles are refreshed after any delete, and also when the user declines.
        FormGraphTabber.SetTabStyles()
    End Sub

    ''' <summary>
    ''' Prints the selected graph, or every graph in the selected folder. Each graph is rebuilt
    ''' through FORMGraphData, captured from FORMGraph as a PNG bitmap, and queued on one AFTDiagram
    ''' print job.
    ''' </summary>
    Public Sub menuPrintAll()
        If lst_Current.SelectedNode Is Nothing Then Exit Sub
        Dim tempstring As String
        If lst_Current.SelectedNode.Level = 1 Then
            GraphProcessStart(True)
            Dim AFTD = New AFTDiagram
            Dim CF = New Cancel_Form
            Dim leftMargin As Integer = 10
            Dim topMargin As Integer = 10
            My.Application.DoEvents()
            ' The build works on a copy of the list graph, so printing doesn't change the stored
            ' item.
            FORMGraphData.DataGraphSet = New Graph_Cls(CType(lst_Current.SelectedNode.Tag, Graph_Cls))
            FORMGraphData.GraphParamsLoad(FORMGraphData.DataGraphSet.GetProperties)
            FORMGraphData.BuildGraph(lst_Current.SelectedNode.Text)
            CF.Close()
            Application.DoEvents()

            Dim bm As Bitmap = FORMGraph.GraphGetImage(Drawing.Imaging.ImageFormat.Png)
            AFTD.AFTCustomPrintObjects.Add(bm)
            AFTD.Margin = New System.Windows.Forms.Padding(10)
            ' Page configuration slot 4 is cloned into the diagram and cloned back after setup, so
            ' the print settings are kept for the next print.
            AFTD.AFTPageConfiguration = PrintPageConfigs(4).Clone
            AFTD.AFTCustomPagePrinting = True

            PrintPageConfigs(4) = AFTD.AFTPageConfiguration.Clone()
            AFTD.Print()

            ' The main graph tab used for rendering is closed after printing, and the graph data
            ' form is shown again.
            FormGraphTabber.TabbedView1.Controller.Close(FORMGraph.docTabMain)
            FormGraphTabber.SetTabStyles()
            If Not tempstring = "" Then FormGraphTabber.ActiveTabSet(tempstring)
            FORMGraphData.Visible = True
            GraphProcessEnd(True)
        Else
            GraphProcessStart(True)
            FORMGraphData.Visible = False

            ' The data form is hidden and a new graph document is added, which the folder's graphs
            ' are rendered into one after another.
            Dim d As DevExpress.XtraBars.Docking2010.Views.BaseDocument = FormGraphTabber.AddNewGraph(Nothing, Nothing, True)


            Try
                Dim AFTD = New AFTDiagram
                Dim CF = New Cancel_Form
                Dim leftMargin As Integer = 10
                Dim topMargin As Integer = 10
                ' The progress form is shown before the loop and updated for each graph. For
                ' example, the third of five graphs shows "(3 of 5)".
                CF.ShowGenericMessage("Print Preview All Graphs", "Generating Graphs...", True)
                CF.Owner = Me
                Dim tempindex As Integer = 1
                CF.Show()
                CF.Refresh()
                For Each xt As TreeNode In lst_Current.SelectedNode.Nodes
                    ' Cancelling leaves the Try at once, so nothing is printed. The cleanup after
                    ' the Try still closes the render tab and ends the graph process.
                    If CF.DialogResult = Windows.Forms.DialogResult.Cancel Then Exit Try
                    My.Application.DoEvents()
                    CF.ShowGenericMessage("Print Preview All Graphs", "Generating Graphs..." & xt.Text & " (" & tempindex & " of " & lst_Current.SelectedNode.Nodes.Count & ")", True)
                    CF.TopMost = True
                    ' Each graph is rebuilt into the shared FORMGraph before its image is
                    ' captured, so the captures must happen one at a time in this order.
                    FORMGraphData.DataGraphSet = New Graph_Cls(CType(xt.Tag, Graph_Cls))
                    FORMGraphData.GraphParamsLoad(FORMGraphData.DataGraphSet.GetProperties)
                    FORMGraphData.BuildGraph(xt.Text)
                    CF.Visible = False
                    My.Application.DoEvents()

                    Dim bm As Bitmap = FORMGraph.GraphGetImage(Drawing.Imaging.ImageFormat.Png)
                    AFTD.AFTCustomPrintObjects.Add(bm)
                    tempindex += 1
                    CF.Visible = False
                Next
                AFTD.Margin = New System.Windows.Forms.Padding(10)
                AFTD.AFTPageConfiguration = PrintPageConfigs(4).Clone
                AFTD.AFTCustomPagePrinting = True
                CF.Close()
                PrintPageConfigs(4) = AFTD.AFTPageConfiguration.Clone
                AFTD.Print()
            Catch ex As Exception

            End Try
            ' This cleanup runs both after a normal print and after a cancel or exception.
            FormGraphTabber.TabbedView1.Controller.Close(FORMGraph.docTabMain)
            FormGraphTabber.SetTabStyles()
            If Not tempstring = "" Then FormGraphTabber.ActiveTabSet(tempstring)
            FORMGraphData.Visible = True
            GraphProcessEnd(True)
        End If

    End Sub

End Class
