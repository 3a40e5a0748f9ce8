#Region " Imports "

Imports System.IO
Imports DevExpress.XtraCharts
Imports BMs.RENVEVIA
#End Region

Partial Friend Class GraphList_Form
    Inherits System.Windows.Forms.Form

#Region " Common Procedures "

    Public Sub LoadGraphData(ByVal AutoRun As Boolean, ByVal NewTab As Boolean)
        Dim i As Integer
        Dim graphchild As TreeNode
        Dim GraphDoc As DevExpress.XtraBars.Docking2010.Views.BaseDocument
        If NewTab Then
            ' The new tab is opened for the selected graph before any data is loaded into it.
            GraphDoc = FormGraphTabber.AddNewGraph(Nothing, lst_Current.SelectedNode.Tag, True)
        End If

        'get the selected graphlist node and load it
        graphchild = lst_Current.SelectedNode
        ' Multi-scenario groups load the graph straight into FORMGraph from its stored scenario
        ' series. Other groups go through FORMGraphData. The selected node must be a graph node
        ' whose parent is tagged with a CGraphGroup.
        If CType(graphchild.Parent.Tag, CGraphGroup).MultiScenario Then
            Dim graph As Graph_Cls
            Dim graphvar As Graph_Cls = lst_Current.SelectedNode.Tag
            Dim TempParentNode As TreeNode = graphchild.Parent
            ' The list only ever holds the selected graph, so the loop below runs once. It is
            ' declared outside the loop, so it still refers to that graph after the loop ends.
            Dim graphlist As List(Of Graph_Cls) = New List(Of Graph_Cls)
            graphlist.Add(graphvar)
            FORMGraph.ErrorMessages.Clear()
            Application.DoEvents()
            FORMGraph.clear(False)
            ' The out-of-date warning is queued before loading and only shown by ShowErrorMessages
            ' in the Finally block.
            If graphvar.ScenarioData.UpToDateStatus = CGraphScenario.UpToDateStatusEnum.OutOfDate Then
                FORMGraph.ErrorMessages.Add("This disconnected Pump vs. System curve data is out-of-date")
            End If
            Try
                For Each graph In graphlist
                    For Each oSeries As Series In graph.ScenarioData.GetAllSeries(True, False)
                        FORMGraph.GRA_Data.Series.Add(oSeries)
                        ' The just-added series is the last one in the collection, so index Count
                        ' - 1 reaches its view. Efficiency series are plotted against the
                        ' secondary Y axis.
                        If oSeries.Tag.ToString.Contains("Efficiency") Then
                            CType(FORMGraph.GRA_Data.Series(FORMGraph.GRA_Data.Series.Count - 1).View, SwiftPlotSeriesView).AxisY = FORMGraph.GraphAxisY2AddSwift()
                        End If
                    Next
                Next
                ' NumSetTitles is 1-based and sized Count + 1. For example, with 3 series the
                ' array has indices 0 to 4, entries 1 to 3 get the series tags, and 0 and 4 stay
                ' empty.
                ReDim NumSetTitles(FORMGraph.GRA_Data.Series.Count + 1)
                For i = 1 To FORMGraph.GRA_Data.Series.Count
                    NumSetTitles(i) = FORMGraph.GRA_Data.Series(i - 1).Tag
                Next
                FORMGraph.GraphGraphset.GraphType = GraphData_Form.formusageEnum.formusagePumpSystemCurve
                ' This uses the loop variable, which still holds the single loaded graph.
                FORMGraph.GraphGraphset.Name = graph.Name
                FORMGraph.GraphGraphset.ScenarioData.UpToDateStatus = graph.ScenarioData.UpToDateStatus
                FORMGraph.GraphAxisX.Title.Text = ""
                FORMGraph.GraphAxisY.Title.Text = "" 'clear the axis labels since this depends on what is in the data (English/SI, presence of vacuum, etc)
                FORMGraph.GraphAxisY2.Title.Text = ""
                ' The header is only set for these application numbers. Any other number leaves
                ' the previous header text in place.
                If GetAppNumber("") = 1 Or GetAppNumber("") = 9 Then
                    FORMGraph.GraphHeader.Text = "Pump vs. System"
                ElseIf GetAppNumber("") = 6 Or GetAppNumber("") = 20 Then
                    FORMGraph.GraphHeader.Text = "Compressor/Fan vs. System"
                End If
                FORMGraph.GraphAxisX.Title.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, FlowParameterText(graph.FlowType, 0) & "", "", "", "", "", "", "") & " (" & graph.XUnits & ")"
                FORMGraph.GraphAxisY.Title.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, _
                                                                PressureParameterText(graph.PressureType, PressureParameterEnum.fluidStaticTotal, 0, False) & "", "", "", "", "", "", "") & " (" & graph.YUnits & ")"
                FORMGraph.GraphExists = True

                ' Order matters here. The group format is applied before ShowData, then the
                ' graph's own format is applied afterwards, so the graph's settings win wherever
                ' both define a property.
                FORMGraph.GraphGraphset.Format.SetProperties(CType(TempParentNode.Tag, CGraphGroup).Format.GetProperties)
                FORMGraph.ShowData(True)

                FORMGraph.GraphGraphset.Format.SetProperties(graph.Format.GetProperties)
                graph.Format.ApplyProperties(FORMGraph, True)
                FORMGraph.AddPFARecords(True)
            Catch ex As Exception
                FORMGraph.GraphExists = False
                FORMGraph.ErrorMessages.Add(ex.Message)
            Finally
                Application.DoEvents()
                FORMGraph.ShowErrorMessages()
                FORMGraph.GraphPropertiesChanged(FORMGraph.GraphGraphset)
                Application.DoEvents()
                GraphProcessEnd(False, False)
            End Try
        Else
            ' Nothing is built or drawn unless AutoRun is set. Otherwise the data form only
            ' receives the graph settings.
            FORMGraphData.DataGraphSet = New Graph_Cls(graphchild.Tag)
            FORMGraphData.AutoRun = AutoRun
            If AutoRun = True Then
                FORMGraphData.GraphParamsLoad(FORMGraphData.DataGraphSet.GetProperties)
                FORMGraphData.BuildGraph(graphchild.Text)
                FORMGraphFormatting.reInit()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Every graph node in every group is visited, so the scenario is removed from all graph list
    ''' items. Group nodes themselves are skipped by the Graph_Cls type check.
    ''' </summary>
    Friend Sub RemoveScenarioFromGraphListItems(ByVal ScenarioIndex As Integer)

        'this sub removes a scenario from all graph list items:
        '1st, need to find a graph list item, then remove from it's scenario collection 

        For Each TempGoParentNode As TreeNode In lst_Current.Nodes

            For Each TempGoNode As TreeNode In TempGoParentNode.Nodes

                If TypeOf TempGoNode.Tag Is Graph_Cls Then
                    CType(TempGoNode.Tag, Graph_Cls).Scenarios.Remove(ScenarioIndex)
                End If
            Next TempGoNode
        Next TempGoParentNode

    End Sub

    ''' <summary>
    ''' Only second-level nodes tagged with a Graph_Cls are counted. An empty tree, or groups
    ''' without graphs, give 0.
    ''' </summary>
    Friend Function NumberOfGraphListItems()
        Dim TmpCount As Integer = 0
        For Each TempGoParentNode As TreeNode In lst_Current.Nodes
            For Each TempGoNode As TreeNode In TempGoParentNode.Nodes
                If TypeOf TempGoNode.Tag Is Graph_Cls Then
                    TmpCount += 1
                End If
            Next TempGoNode
        Next TempGoParentNode
        Return TmpCount
    End Function

    Friend Function GetAllGraphListItemNames() As List(Of String)
        Dim TmpCountList As List(Of String) = New List(Of String)
        For Each TempGoParentNode As TreeNode In lst_Current.Nodes
            For Each TempGoNode As TreeNode In TempGoParentNode.Nodes
                If TypeOf TempGoNode.Tag Is Graph_Cls Then
                    TmpCountList.Add(TempGoNode.Text)
                End If
            Next TempGoNode
        Next TempGoParentNode
        Return TmpCountList
    End Function

    ''' <summary>
    ''' The match is on exact node text. If several graphs share a name, the first in tree order is
    ''' returned. Nothing is returned when no graph matches.
    ''' </summary>
    Friend Function GetGLINodeByName(ByVal Name As String) As TreeNode
        For Each TempGoParentNode As TreeNode In lst_Current.Nodes
            For Each TempGoNode As TreeNode In TempGoParentNode.Nodes
                If TypeOf TempGoNode.Tag Is Graph_Cls And TempGoNode.Text = Name Then
                    Return TempGoNode
                End If
            Next TempGoNode
        Next TempGoParentNode
        Return Nothing
    End Function

    Friend Sub menuShowHideData()

        ' Pressed mirrors Checked, and the panel, splitter and list visibility all follow the same
        ' flag.
        FORMGraph.tb_gr_ShowData.Checked = Not FORMGraph.tb_gr_ShowData.Checked
        FORMGraph.tb_gr_ShowData.Pressed = FORMGraph.tb_gr_ShowData.Checked

        FORMGraph.panelData.Visible = FORMGraph.tb_gr_ShowData.Checked
        FORMGraph.Splitter2.Visible = FORMGraph.tb_gr_ShowData.Checked
        FORMGraph.lstData.Visible = FORMGraph.tb_gr_ShowData.Checked

        FORMGraph.ShowDataPointData(True)
        FORMGraph.Splitter2.BringToFront()
        FORMGraph.Splitter2.BackColor = SystemColors.Control

    End Sub

#End Region

#Region " Event Procedures "

    ''' <summary>
    ''' The list is disabled whenever there is no output to graph. Any failure while activating the
    ''' main form is ignored.
    ''' </summary>
    Private Sub GraphListUC_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If OutputData.IsThereOutput Then
            Me.Enabled = True
        Else
            Me.Enabled = False
        End If
        Try
            If Not Visible Then
                FORMMDI.Activate()
            End If
        Catch : End Try
    End Sub

    Private Sub lst_Current_MouseDown(ByVal sender As Object, _
            ByVal e As MouseEventArgs) Handles lst_Current.MouseDown
        Me.Focus()
        If e.Button = Windows.Forms.MouseButtons.Right Then
            'set the selected node to be the point of right click. then show the cm.
            If lst_Current.SelectedNode Is lst_Current.GetNodeAt(PointToScreen(PointToClient(e.Location))) Then
            Else
                lst_Current.SelectedNode = lst_Current.GetNodeAt(PointToScreen(PointToClient(e.Location)))
            End If

            ' A right click on empty space clears the selection and shows no menu.
            If lst_Current.SelectedNode Is Nothing Then
            Else
                SetCMList()
                FORMMenus.ts_GraphListsi.ShowPopup(Cursor.Position)
            End If
        Else
            ' TreeView does not raise a selection change when the already-selected node is clicked
            ' again, so the handler is called by hand to reload that graph.
            If lst_Current.SelectedNode Is lst_Current.GetNodeAt(PointToScreen(PointToClient(e.Location))) Then
                lst_Current_selectednodeChanged(Nothing, Nothing)
            End If
        End If

    End Sub

    Private Sub lst_Current_BeforeCollapse(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles lst_Current.BeforeCollapse
    End Sub
    Private Sub lst_Current_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles lst_Current.BeforeExpand
    End Sub

    Private Sub lst_current_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles lst_Current.ItemDrag
        ' Move the dragged node when it is a graph node.
        If TypeOf e.Item Is TreeNode Then
            ' Only graph nodes at level 1 can be dragged. Group nodes stay fixed.
            If CType(e.Item, TreeNode).Level = 1 Then
                DoDragDrop(e.Item, DragDropEffects.Move)
            End If
        End If
    End Sub

    Private Sub lst_current_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lst_current.DragDrop
        ' Check that there is a TreeNode being dragged.
        If Not e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) Then
            Exit Sub
        End If

        ' Get the TreeNode being dragged.
        Dim NodeDragged As TreeNode = e.Data.GetData("System.Windows.Forms.TreeNode")

        ' Get the target TreeNode (where the drop occurred).
        Dim NodeTarget As TreeNode = lst_Current.SelectedNode

        ' Exit if the target is not valid or if it is the source node.
        If NodeTarget Is Nothing Then Exit Sub
        ' Nodes are treated as the same node when their names match.
        If NodeTarget.Text = NodeDragged.Text Then Exit Sub

        'Check if the graph is multiscenario. if it is, then disallow dragging within and out of the group
        If NodeTarget.Level = 0 Then

            ' A graph from a non-multi-scenario group dropped on a multi-scenario group is passed
            ' to menuDupe instead of being moved. The dragged node is selected before the call. A
            ' multi-scenario to multi-scenario drop falls through to a normal move.
            If CType(NodeTarget.Tag, CGraphGroup).MultiScenario = True Then
                If CType(NodeDragged.Parent.Tag, CGraphGroup).MultiScenario = True Then

                Else
                    lst_Current.SelectedNode = NodeDragged
                    menuDupe(NodeTarget)
                    Exit Sub
                End If
            End If
        Else
            If CType(NodeTarget.Parent.Tag, CGraphGroup).MultiScenario = True Then
                If CType(NodeDragged.Parent.Tag, CGraphGroup).MultiScenario = True Then

                Else
                    lst_Current.SelectedNode = NodeDragged
                    menuDupe(NodeTarget)
                    Exit Sub
                End If
            End If
        End If

        'otherwise proceed to remove the item  from the old collection 
        NodeDragged.Remove()
        'add to the new collection.
        If NodeTarget Is Nothing Then
            lst_Current.Nodes.Add(NodeDragged)
        Else
            If NodeTarget.Level = 0 Then
                ' A drop on a group puts the graph first in that group. A drop on a graph puts it
                ' right after that graph. The target index is read after the dragged node is
                ' removed. For example, moving the item at index 1 to follow the item at index 3
                ' in the same group: after removal the target sits at index 2, and the insert at 3
                ' lands directly after it.
                NodeTarget.Nodes.Insert(0, NodeDragged)
            Else
                NodeTarget.Parent.Nodes.Insert(NodeTarget.Index + 1, NodeDragged)
            End If

        End If
        'make the node visible 
        NodeDragged.EnsureVisible()
        ' Group membership and indexes are refreshed from the new tree order before the list state
        ' is reloaded for the moved graph.
        SetGroupsAndIndexes()
        GraphStateLoadList(NodeDragged.Text)
    End Sub

    Private Sub lst_current_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lst_current.DragOver
        ' Check that there is a TreeNode being dragged.
        If Not e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) Then
            Exit Sub
        End If

        ' The mouse locations are relative to the screen, so they must be
        ' converted to client coordinates.
        Dim pt As Point = CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))
        ' Get the TreeNode under the mouse.
        Dim NodeOver As TreeNode = lst_Current.GetNodeAt(pt)
        'also get node being dragged
        Dim nodedrag As TreeNode = e.Data.GetData("System.Windows.Forms.TreeNode")

        ' An incompatible pair, or no node under the cursor, refuses the drop.
        If MultiScenarioAllowDrop(nodedrag, NodeOver) Then

        Else
            e.Effect = DragDropEffects.None
            Exit Sub
        End If

        ' Check whether the target node is a descendent of the source node.
        If Not lst_Current Is NodeOver Then
            ' Selecting the node under the cursor is what tells DragDrop where the drop happened.
            lst_Current.SelectedNode = NodeOver

            ' Walking up the parents refuses a drop onto the dragged node itself or onto anything
            ' below it.
            Dim TempNode As TreeNode = NodeOver
            While (TempNode IsNot Nothing)
                If (TempNode Is nodedrag) Then
                    e.Effect = DragDropEffects.None
                    Exit Sub
                End If
                TempNode = TempNode.Parent
            End While

        End If

        ' If the conditions were met, set the drop effect to allow moving
        ' the item.
        e.Effect = DragDropEffects.Move
    End Sub
    ''' <summary>
    ''' The function's own name holds whether the target's group is multi-scenario. Rules: a dragged
    ''' group is always allowed; multi to multi and single to single are allowed; multi to single is
    ''' refused; single to multi is refused unless the graph is a pump vs. system graph that is open
    ''' in a tab.
    ''' </summary>
    Public Function MultiScenarioAllowDrop(ByVal dragnode As TreeNode, ByVal targetNode As TreeNode) As Boolean

        'check if the two nodes are compatible for drag/drop in a multi scenario app

        If dragnode Is Nothing Or targetNode Is Nothing Then
            Return False
        ElseIf targetNode.Level = 0 Then
            ' Both node levels assume the group node's tag is a CGraphGroup.
            MultiScenarioAllowDrop = CType(targetNode.Tag, CGraphGroup).MultiScenario
        Else
            MultiScenarioAllowDrop = CType(targetNode.Parent.Tag, CGraphGroup).MultiScenario
        End If

        If dragnode.Level = 0 Then
            Return True
        Else

            Dim DragMultiScenario As Boolean = CType(dragnode.Parent.Tag, CGraphGroup).MultiScenario
            If DragMultiScenario Then
                'dragged from a multiscenario group
            Else
                'an open pump vs. system graph may go from SS to MS app
                If MultiScenarioAllowDrop Then
                    If CType(dragnode.Tag, Graph_Cls).GraphType = GraphData_Form.formusageEnum.formusagePumpSystemCurve Then
                        If FormGraphTabber.GraphTabInfos.Contains(dragnode.Text.Trim) Then
                            DragMultiScenario = True
                        End If

                    End If

                End If
            End If
            If DragMultiScenario Then
                If MultiScenarioAllowDrop Then
                    'allow 
                    Return True
                Else
                    'disallow copy or drag from MS to SS app
                    Return False
                End If
            Else
                If MultiScenarioAllowDrop Then
                    'disallow copy or drag from SS to MS app
                    Return False
                Else
                    'allow 
                    Return True
                End If
            End If

        End If
    End Function

    Private Sub lst_current_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lst_current.DragEnter
        ' See if there is a TreeNode being dragged.
        If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) Then

            'Test that the mouse is really over a node.
            Dim pt As Point = CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))
            Dim NodeOver As TreeNode = lst_Current.GetNodeAt(pt)
            If NodeOver Is Nothing Then
                e.Effect = DragDropEffects.None
                Exit Sub

            End If
            'only allow dragging onto graph nodes
            If NodeOver.Level = 1 Then
                ' On entry only graph nodes accept the drag. DragOver then decides per position.
                e.Effect = DragDropEffects.Move
            Else
                e.Effect = DragDropEffects.None
            End If

        Else
            ' No TreeNode to drag.
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' The icon index is GraphType, plus a base for the state (changed, loaded or unloaded), plus
    ''' GraphIconsMultiScenario when there is more than one scenario, plus an extra out-of-date
    ''' offset.
    ''' </summary>
    Private Sub lst_Current_DrawNode(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawTreeNodeEventArgs) Handles lst_Current.DrawNode
        Dim titlepadding As String = ""
        Dim bgcolor As Color = Color.White
        Dim txtcolor As Color = Color.Black
        Dim titlepaddingColor As Color = Color.White
        Dim nodeselected As Boolean
        Dim ScenarioIconImageIndexOffset As Integer
        Dim IconImageIndexOffset As Integer = 0
        Dim tmpnode As TreeNode = e.Node
        'is node selected?
        If tmpnode Is lst_Current.SelectedNode Then nodeselected = True
        'if its a childnode:
        If tmpnode.Level = 1 Then
            'get the title padding
            titlepadding = CType(tmpnode.Tag, Graph_Cls).ScenarioData.ScenarioName
            'set the tooltip of the node to the scenario full path
            tmpnode.ToolTipText = CType(tmpnode.Tag, Graph_Cls).ScenarioData.ScenarioFullPath
            'get number of scenarios and set iconindexoffset
            If CType(tmpnode.Tag, Graph_Cls).Scenarios.Count > 1 Then
                ScenarioIconImageIndexOffset = GraphIconsMultiScenario
            Else
                ScenarioIconImageIndexOffset = 0
            End If
            'if its a multiscenario graph, then tooltip info shows the up "txt" for the graph and draws a icon on top of the regular icon
            If CType(tmpnode.Parent.Tag, CGraphGroup).MultiScenario Then
                'show the scenario that is selected: display and tooltip info. No padding needed.

                Select Case CType(tmpnode.Tag, Graph_Cls).ScenarioData.UpToDateStatus
                    Case CGraphScenario.UpToDateStatusEnum.UpToDate
                        'the padding scenario name colors are handled by the deault background rules for padding (above- A value might be set there that mangles the text color)
                        'just deal with the tooltip and icon
                        tmpnode.ToolTipText = "Up-To-Date" & vbCrLf & _
                            CType(tmpnode.Tag, Graph_Cls).ScenarioData.ScenarioFullPath
                    Case CGraphScenario.UpToDateStatusEnum.OutOfDate
                        'the padding scenario name colors are handled by the deault background rules for padding (above- A value might be set there that mangles the text color)
                        'just deal with the tooltip and icon
                        tmpnode.ToolTipText = "OUT-OF-DATE!" & vbCrLf & _
                             CType(tmpnode.Tag, Graph_Cls).ScenarioData.ScenarioFullPath
                        ' For an out-of-date multi-scenario graph the extra offset starts at
                        ' GraphIconsloaded + GraphIconsChanged + GraphIconsMultiScenario. A
                        ' changed tab resets it to 0. A loaded tab subtracts GraphIconsloaded from
                        ' it. An unloaded graph adds 1 to it.
                        IconImageIndexOffset = GraphIconsloaded + GraphIconsChanged + GraphIconsMultiScenario
                    Case Else
                        tmpnode.ToolTipText = CType(tmpnode.Tag, Graph_Cls).ScenarioData.ScenarioFullPath
                End Select

            Else
                'not multiscenario node
                'delete the padding text for non multiscenario nodes
                titlepadding = ""
            End If
            'figure out if graph needs to be updated.
            'first, if it's the active graph set appropriate background color

            If FormGraphTabber.GraphTabInfos.Contains(tmpnode.Text.Trim) Then
                If FormGraphTabber.GraphTabInfos.Item(tmpnode.Text.Trim).Changed Then
                    'this is if its changed
                    IconImageIndexOffset = 0
                    ' Icon indexes are only assigned when they differ, so repainting a node with
                    ' an unchanged state does not reassign them.
                    If tmpnode.ImageIndex <> CType(tmpnode.Tag, Graph_Cls).GraphType + GraphIconsChanged + ScenarioIconImageIndexOffset + IconImageIndexOffset Then
                        tmpnode.ImageIndex = CType(tmpnode.Tag, Graph_Cls).GraphType + GraphIconsChanged + ScenarioIconImageIndexOffset + IconImageIndexOffset
                    End If
                    If tmpnode.SelectedImageIndex <> CType(tmpnode.Tag, Graph_Cls).GraphType + GraphIconsChanged + ScenarioIconImageIndexOffset + IconImageIndexOffset Then
                        tmpnode.SelectedImageIndex = CType(tmpnode.Tag, Graph_Cls).GraphType + GraphIconsChanged + ScenarioIconImageIndexOffset + IconImageIndexOffset
                    End If
                Else
                    'this is if its NOT changed: use the loaded icon
                    If IconImageIndexOffset > 0 Then IconImageIndexOffset = IconImageIndexOffset - GraphIconsloaded
                    If tmpnode.ImageIndex <> CType(tmpnode.Tag, Graph_Cls).GraphType + GraphIconsloaded + ScenarioIconImageIndexOffset + IconImageIndexOffset Then
                        tmpnode.ImageIndex = CType(tmpnode.Tag, Graph_Cls).GraphType + GraphIconsloaded + ScenarioIconImageIndexOffset + IconImageIndexOffset
                    End If
                    If tmpnode.SelectedImageIndex <> CType(tmpnode.Tag, Graph_Cls).GraphType + GraphIconsloaded + ScenarioIconImageIndexOffset + IconImageIndexOffset Then
                        tmpnode.SelectedImageIndex = CType(tmpnode.Tag, Graph_Cls).GraphType + GraphIconsloaded + ScenarioIconImageIndexOffset + IconImageIndexOffset
                    End If
                End If
                'background color
                If FormGraphTabber.GraphTabInfos.Item(tmpnode.Text.Trim).Active Then
                    'formgraph assoicated with this node tag is active and therefeore selected 
                    If FormGraphTabber.GraphTabInfos.Item(tmpnode.Text.Trim).Changed Then
                        bgcolor = GraphHighlightcolorEdit
                        txtcolor = Color.White
                    Else
                        bgcolor = GraphHighlightcolor
                        txtcolor = Color.White
                    End If
                Else
                    'what if graph is not active and it is the selectd node?
                    'check  if its seleccted:
                    If nodeselected And lst_Current.Focused Then
                        bgcolor = GraphHighlightcolor
                        txtcolor = Color.White
                    Else
                        bgcolor = Color.White
                        txtcolor = Color.Black
                    End If
                End If
            Else
                'add one to the index offset
                If IconImageIndexOffset > 0 Then IconImageIndexOffset = IconImageIndexOffset + 1
                If tmpnode.ImageIndex <> CType(tmpnode.Tag, Graph_Cls).GraphType + GraphIconsUnloaded + ScenarioIconImageIndexOffset + IconImageIndexOffset Then
                    tmpnode.ImageIndex = CType(tmpnode.Tag, Graph_Cls).GraphType + GraphIconsUnloaded + ScenarioIconImageIndexOffset + IconImageIndexOffset
                End If
                If tmpnode.SelectedImageIndex <> CType(tmpnode.Tag, Graph_Cls).GraphType + GraphIconsUnloaded + ScenarioIconImageIndexOffset + IconImageIndexOffset Then
                    tmpnode.SelectedImageIndex = CType(tmpnode.Tag, Graph_Cls).GraphType + GraphIconsUnloaded + ScenarioIconImageIndexOffset + IconImageIndexOffset
                End If
                If nodeselected Then
                    ' A selected graph that is not open in a tab is drawn light grey when no graph
                    ' is loaded and the list lacks focus. Otherwise it is drawn dark grey.
                    If FORMGraph.GraphGraphset.Name = "" And lst_Current.Focused = False Then
                        bgcolor = Color.Gainsboro
                        txtcolor = Color.Black
                    Else
                        bgcolor = Color.DarkGray
                        txtcolor = Color.White
                    End If
                Else
                    bgcolor = Color.White
                    txtcolor = Color.Black
                End If

            End If
        Else
            'tmpnode is a parent node
            If tmpnode.Tag Is Nothing Then
            Else
                'display the icon for the group
                With CType(tmpnode.Tag, CGraphGroup)
                    If .MultiScenario Then
                        If tmpnode.ImageIndex <> 12 + GraphIconsChanged Then
                            tmpnode.ImageIndex = 12 + GraphIconsChanged
                        End If
                        If tmpnode.SelectedImageIndex <> 12 + GraphIconsChanged Then
                            tmpnode.SelectedImageIndex = 12 + GraphIconsChanged
                        End If
                    Else
                        If tmpnode.ImageIndex <> 12 + GraphIconsloaded Then
                            tmpnode.ImageIndex = 12 + GraphIconsloaded
                        End If
                        If tmpnode.SelectedImageIndex <> 12 + GraphIconsloaded Then
                            tmpnode.SelectedImageIndex = 12 + GraphIconsloaded
                        End If
                    End If
                End With
            End If
            If nodeselected Then
                bgcolor = Color.DarkGray
                txtcolor = Color.White
            Else
                bgcolor = Color.White
                txtcolor = Color.Black
            End If
        End If
        'The base class DrawNode implementation is removed and the custom drawing is added
        If titlepadding <> "" Then
            titlepadding = " (" & titlepadding & ")"
            If txtcolor.Equals(Color.Black) Then

                Select Case CType(tmpnode.Tag, Graph_Cls).ScenarioData.UpToDateStatus
                    Case CGraphScenario.UpToDateStatusEnum.UpToDate
                        titlepaddingColor = Color.ForestGreen
                    Case CGraphScenario.UpToDateStatusEnum.OutOfDate
                        titlepaddingColor = Color.Firebrick
                    Case Else
                        titlepaddingColor = Color.LightSlateGray
                End Select
            Else
                Select Case CType(tmpnode.Tag, Graph_Cls).ScenarioData.UpToDateStatus
                    Case CGraphScenario.UpToDateStatusEnum.UpToDate
                        titlepaddingColor = Color.LightGreen
                    Case CGraphScenario.UpToDateStatusEnum.OutOfDate
                        titlepaddingColor = Color.LightPink
                    Case Else
                        titlepaddingColor = Color.WhiteSmoke
                End Select
            End If
        Else
            If txtcolor.Equals(Color.Black) Then
                titlepaddingColor = Color.Firebrick
            Else
                titlepaddingColor = Color.MistyRose
            End If
        End If

        ' The fill width covers the name plus the scenario suffix. The suffix is drawn starting at
        ' the width of the name alone.
        Dim NodeText As SizeF = e.Graphics.MeasureString(e.Node.Text & titlepadding, lst_Current.Font)
        Dim NodeTextnoPadding As SizeF = e.Graphics.MeasureString(e.Node.Text, lst_Current.Font)
        ' Highlighted nodes are drawn as an outlined box with black text rather than a solid fill.
        ' In this style the suffix is always Firebrick.
        If bgcolor.Equals(GraphHighlightcolor) Or bgcolor.Equals(GraphHighlightcolorEdit) Or bgcolor.Equals(Color.Green) Then
            'set the background white:
            e.Graphics.FillRectangle(Brushes.White, e.Node.Bounds.Left, e.Node.Bounds.Top, NodeText.Width, e.Bounds.Height)
            'back fill it with the rectangle width
            Using pen As New Pen(bgcolor, 2)
                ' TreeNode.Bounds covers only the label, so the outline starts 19 pixels further left
                ' to enclose more than the text.
                e.Graphics.DrawRectangle(pen, e.Node.Bounds.Left - 19, e.Node.Bounds.Top + 1, NodeText.Width + 19, e.Bounds.Height - 2)
            End Using
            e.Graphics.DrawString(e.Node.Text, lst_Current.Font, Brushes.Black, e.Node.Bounds.Left, e.Node.Bounds.Top + 2)
            If titlepadding <> "" Then e.Graphics.DrawString(titlepadding, lst_Current.Font, Brushes.Firebrick, e.Node.Bounds.Left + NodeTextnoPadding.Width, e.Node.Bounds.Top + 2)
        Else
            Using bgBrush As New SolidBrush(bgcolor), txtBrush As New SolidBrush(txtcolor), paddingBrush As New SolidBrush(titlepaddingColor)
                e.Graphics.FillRectangle(bgBrush, e.Node.Bounds.Left, e.Node.Bounds.Top, NodeText.Width, e.Bounds.Height)
                'Draw the label.
                e.Graphics.DrawString(e.Node.Text, lst_Current.Font, txtBrush, e.Node.Bounds.Left, e.Node.Bounds.Top + 2)
                If titlepadding <> "" Then e.Graphics.DrawString(titlepadding, lst_Current.Font, paddingBrush, e.Node.Bounds.Left + NodeTextnoPadding.Width, e.Node.Bounds.Top + 2)
            End Using
        End If

    End Sub

#End Region

End Class
