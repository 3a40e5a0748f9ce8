' Turns the node selected in lst_Current into loaded graphs. A folder node with two or more child
' graphs is loaded into one tab, either as separate tiled graphs or stacked onto the main graph. A
' single graph node is rebuilt through FORMGraphData or LoadGraphData. The load paths are wrapped
' by GraphProcessStart and GraphProcessEnd, which lock the main windows, toolbars and controls and
' show a wait form. Those two share prevAutoShowGuide, so the graph guide setting is only restored
' when GraphProcessEnd runs. GetGraphName prompts for a graph or folder name and makes it unique
' against the current graph sets and groups.
Imports System.Reflection
Imports DevExpress.XtraBars.Docking2010.Views
Imports DevExpress.XtraGrid
Imports System.ComponentModel
Imports CodeBase.CommonFormComponents

Partial Class GraphList_Form
    Inherits System.Windows.Forms.Form

#Region "Context Menu"

    ''' <summary>
    ''' With two or more children, all graphs are closed and one tab is made from the folder node's
    ''' Tag. The first child builds into the graph already active, and each later child first gets
    ''' its own Graph_UC loaded into the tiler. With no children an empty graph tab is opened, and
    ''' exactly one child is handed to menuLoadSetsInNewTabs. For example, three children show "1 of
    ''' 3" to "3 of 3" and create two new Graph_UC controls.
    ''' </summary>
    Public Sub menuLoadSetsInSameTab()
        If lst_Current.SelectedNode Is Nothing Then Exit Sub
        Dim node As TreeNode = lst_Current.SelectedNode
        If node.Nodes.Count >= 2 Then

            GraphProcessStart()
            ' If closing is refused, nothing is loaded, but the status reset and GraphProcessEnd
            ' below still run, so the lock from GraphProcessStart is always released.
            Dim success As Boolean = MenuCloseAll(True)
            If success Then

                FORMMDI.displayStatus("Loading Graph...")

                Try
                    Dim GraphTabInfo As BaseDocument = FormGraphTabber.AddNewGraph(node.Tag, Nothing, True)
                    Dim firstgraph = True
                    Dim gr As GraphTiler_UC
                    Dim cnt As Integer = 1
                    For Each nd As TreeNode In node.Nodes
                        cnt += 1

                        ' cnt starts at 1 and is raised first, so cnt - 1 is the position of the
                        ' current child.
                        FORMMDI.displayStatus("Generating Graph..." & cnt - 1 & " of " & node.Nodes.Count & " - " & nd.Text)

                        If firstgraph = True Then
                            firstgraph = False
                        Else
                            Dim NewGraph As New Graph_UC
                            ' The tiler is captured once, at the second child, and reused. Every
                            ' later child then lands in the same tiler even after SetGraphForm
                            ' switches the active graph.
                            If gr Is Nothing Then
                                gr = FORMGraph.docGraphTiler
                            End If
                            NewGraph.docGraphTiler = gr
                            NewGraph.docTabMain = GraphTabInfo
                            gr.LoadGraph(NewGraph, False)
                            SetGraphForm(NewGraph)
                        End If
                        ' Order matters here: the data set is built from the node's Tag, its
                        ' properties are loaded into the data form, and only then is the graph
                        ' built, passing the node's text.
                        FORMGraphData.DataGraphSet = New Graph_Cls(nd.Tag)
                        FORMGraphData.GraphParamsLoad(FORMGraphData.DataGraphSet.GetProperties())
                        FORMGraphData.BuildGraph(nd.Text)
                    Next
                Catch ex As Exception
                    ShowMessage(ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, Nothing)
                End Try

                'set the layout
                Try
                    ' A layout failure is ignored so the graphs already built stay on screen.
                    menuLoadGroupLayout()
                Catch ex As Exception
                End Try
            End If

            ' The Catches let this cleanup and GraphProcessEnd run even after a failed
            ' build.
            FORMMDI.displayStatus("")
            'display graph data form
            FORMGraphData.Visible = True

            GraphProcessEnd()

            ' Runs after GraphProcessEnd, so stacked formatting acts on graphs the tiler has
            ' already reloaded.
            System.Windows.Forms.Application.DoEvents()
            FORMGraph.docGraphTiler.GraphTilerMainUC1.Graph.FormatStackedGraphs()

        ElseIf node.Nodes.Count = 0 Then
            FormGraphTabber.AddNewGraph(Nothing, Nothing, True)
            Exit Sub
        Else
            menuLoadSetsInNewTabs()
        End If

    End Sub

    ''' <summary>
    ''' Children are visited from last to first. The first one visited builds into the existing
    ''' graph and records its XUnits. Each later child gets a new Graph_UC, loaded with True when
    ''' its XUnits match that first value and with False otherwise. For example, children A (m), B
    ''' (ft), C (m) visit C first and record "m", so B loads with False and A with True.
    ''' </summary>
    Public Sub menuLoadSetsInSameGraph()

        Dim node As TreeNode = lst_Current.SelectedNode
        If node.Nodes.Count >= 2 Then


            GraphProcessStart()

            'hide the graph data form
            FORMGraphData.Visible = False

            Dim success As Boolean = MenuCloseAll(True)
            If success Then

                FORMMDI.displayStatus("Loading Graph...")

                Try
                    Dim GraphTabInfo As BaseDocument = FormGraphTabber.AddNewGraph(node.Tag, Nothing, True)

                    Dim firstgraph = True
                    Dim gr As GraphTiler_UC
                    Dim OriginalUnits As String

                    Dim cnt As Integer = 1
                    ' Counting down keeps the status counter ascending while the nodes are taken
                    ' in reverse.
                    For j As Integer = node.Nodes.Count - 1 To 0 Step -1
                        Dim nd As TreeNode = node.Nodes(j)
                        cnt += 1

                        FORMMDI.displayStatus("Generating Graph..." & cnt - 1 & " of " & node.Nodes.Count & " - " & nd.Text)

                        If firstgraph = True Then
                            firstgraph = False
                            'set variable for x units because of input units change
                            OriginalUnits = CType(nd.Tag, Graph_Cls).XUnits
                        Else
                            Dim NewGraph As New Graph_UC

                            If gr Is Nothing Then
                                gr = FORMGraph.docGraphTiler
                            End If

                            NewGraph.docGraphTiler = gr
                            NewGraph.docTabMain = GraphTabInfo

                            ' Units are compared as exact strings, so values that differ only in
                            ' case or spacing count as different units.
                            If CType(nd.Tag, Graph_Cls).XUnits = OriginalUnits Then
                                gr.LoadGraph(NewGraph, True)
                            Else
                                gr.LoadGraph(NewGraph, False)

                            End If

                            SetGraphForm(NewGraph)


                        End If


                        ' Each Tag must be a Graph_Cls. Any other object throws, the Catch reports
                        ' it and stops the loop, and the graphs built so far stay loaded.
                        FORMGraphData.DataGraphSet = New Graph_Cls(CType(nd.Tag, Graph_Cls))

                        FORMGraphData.GraphParamsLoad(FORMGraphData.DataGraphSet.GetProperties())


                        FORMGraphData.BuildGraph(nd.Text)

                        'apply pasted format to new series
                        FORMGraphData.DataGraphSet.Format.ApplyProperties(FORMGraph, True)

                    Next
                    ' gr is always set here after a full loop, because two or more children
                    ' guarantee one pass through the Else branch. An exception earlier skips this
                    ' line through the Catch.
                    gr.MainGraphActive(gr.GraphTilerMainUC1.Graph)
                Catch ex As Exception
                    ShowMessage(ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, Nothing)
                End Try

                Try
                    System.Windows.Forms.Application.DoEvents() 'use doevents to allow graphs to get on their own tabs since they are added to main graph actually   
                    FORMGraph.docGraphTiler.GraphTilerMainUC1.Graph.FormatStackedGraphs()   'format

                    'second call to fix issues with doing stacked graphs in the first (first one gets the bars at the right size)
                    System.Windows.Forms.Application.DoEvents() 'use doevents to allow graphs to get on their own tabs since they are added to main graph actually   
                    FORMGraph.docGraphTiler.GraphTilerMainUC1.Graph.FormatStackedGraphs()   'format
                Catch ex As Exception
                End Try
            End If

            FORMMDI.displayStatus("")
            'display graph data form
            FORMGraphData.Visible = True
            GraphProcessEnd()
        ElseIf node.Nodes.Count = 0 Then
            FormGraphTabber.AddNewGraph(Nothing, Nothing, True)
            Exit Sub
        Else
            menuLoadSetsInNewTabs()
        End If

    End Sub

    ''' <summary>
    ''' Acts only on level 1 nodes (graphs inside a folder). A multi-scenario folder reloads through
    ''' LoadGraphData. Otherwise only the selected graph is rebuilt, in the current tab, without
    ''' showing the data form. Errors are swallowed, and the Finally always releases the processing
    ''' lock.
    ''' </summary>
    Friend Sub menuLoad()
        Try
            If lst_Current.SelectedNode Is Nothing Then Exit Sub
            GraphProcessStart()


            'changed everything to be only the current selected graph
            If lst_Current.SelectedNode.Level = 1 Then
                ' The parent's Tag must be a CGraphGroup; any other object throws into the empty
                ' Catch and nothing is loaded.
                If CType(lst_Current.SelectedNode.Parent.Tag, CGraphGroup).MultiScenario Then   'for multi scenario, load all graphs
                    LoadGraphData(True, False)
                Else
                    Dim node As TreeNode = lst_Current.SelectedNode
                    FORMGraphData.DataGraphSet = New Graph_Cls(node.Tag)

                    ' AutoRun is set before the parameters are loaded and the graph is built, so
                    ' the build runs with it already on.
                    FORMGraphData.AutoRun = True    'don't show, just run the graphs
                    FORMGraphData.GraphParamsLoad(FORMGraphData.DataGraphSet.GetProperties())
                    FORMGraphData.BuildGraph(node.Text)
                End If
            End If

        Catch ex As System.Exception

        Finally
            GraphProcessEnd()
        End Try


    End Sub

    ''' <summary>
    ''' Uses the same LoadGraphData(True, True) call that the double-click handler makes when no tab
    ''' yet matches the node's name.
    ''' </summary>
    Friend Sub menuLoadIntoNewTab()

        Try
            GraphProcessStart()
            LoadGraphData(True, True)

        Catch ex As System.Exception

        Finally
            GraphProcessEnd()
        End Try

    End Sub

    Friend Sub menuGraphFormat()
    End Sub

    Friend Sub menuFormatEasy()
        FORMGraph.MenuFormatEasy()
    End Sub

    ''' <summary>
    ''' Only level 1 nodes reload, and the path depends on whether a tab with the node's trimmed
    ''' text exists. A changed tab reloads at once in the workspace window, or after a Yes reply
    ''' elsewhere. An unchanged tab reloads unless it was stacked from a folder. A missing tab loads
    ''' through LoadGraphData(True, True).
    ''' </summary>
    Private Sub lst_Current_DoubleClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles lst_Current.NodeMouseDoubleClick
        'stop if an event just occured guide was shown
        If Graph.FormGraphGuide.DeActivating Then
            Exit Sub
        End If
        FORMMDI.DeactivateHelperForms(True)

        'this is separate so that it doesn't load a graph when selecting a group node
        'this makes it so a graph only reloads when you double click on the graph - modified
        If lst_Current.SelectedNode Is Nothing Then Exit Sub
        Try
            If lst_Current.SelectedNode.Level = 1 Then
                If FormGraphTabber.GraphTabInfos.Contains(lst_Current.SelectedNode.Text.Trim) Then
                    ' Reload is only considered when the tab reports changes; an unchanged tab
                    ' falls to the Else branch below.
                    If FormGraphTabber.GraphTabInfos.Item(lst_Current.SelectedNode.Text.Trim).Changed Then    'make sure that it only translates from one plot to a new one if it is actually changed
                        If FORMMDI.PrimaryWindowActive = PrimaryWindowEnum.WORKSPACE_WINDOW Then
                            Try
                                ' The wait form is suppressed for the workspace window, but the
                                ' matching GraphProcessEnd below still closes FormCancel if one is
                                ' set.
                                GraphProcessStart(True)
                                LoadGraphData(True, False)

                                ' Leaving the workspace window active makes the outer Finally skip
                                ' its GraphProcessEnd, since the inner Finally has already called
                                ' it.
                                FORMMDI.PrimaryWindowActive = PrimaryWindowEnum.WORKSPACE_WINDOW
                                FORMGraphData.GenerateNewGraph(True)
                            Catch ex As System.Exception

                            Finally
                                GraphProcessEnd()
                            End Try
                        Else
                            ' Only Yes reloads. The GraphProcessEnd for this path comes from the
                            ' outer Finally, because the active window here is not the workspace.
                            Dim reload_result As Integer = ShowMessage("Reloading this Graph will discard your changes.  Do you want to proceed?", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, Nothing)
                            If reload_result = System.Windows.Forms.DialogResult.Yes Then
                                GraphProcessStart()
                                LoadGraphData(True, False)
                            End If
                        End If
                    Else
                        ' A graph stacked from a folder is left as it is when unchanged; reloading
                        ' it alone would replace the folder's stacked result.
                        If FormGraphTabber.GraphTabInfos.Item(lst_Current.SelectedNode.Text.Trim).StackedFromFolder Then
                        Else
                            If FORMMDI.PrimaryWindowActive = PrimaryWindowEnum.WORKSPACE_WINDOW Then
                                Try
                                    GraphProcessStart()
                                    LoadGraphData(True, False)

                                    FORMMDI.PrimaryWindowActive = PrimaryWindowEnum.WORKSPACE_WINDOW
                                    FORMGraphData.GenerateNewGraph(True)
                                Catch ex As System.Exception

                                Finally
                                    GraphProcessEnd()
                                End Try
                            Else
                                GraphProcessStart()
                                LoadGraphData(True, False)
                            End If

                        End If

                    End If
                Else
                    ' No tab uses this name yet, so the graph is loaded with True as the second
                    ' argument, the same call menuLoadIntoNewTab makes.
                    If FORMMDI.PrimaryWindowActive = PrimaryWindowEnum.WORKSPACE_WINDOW Then
                        Try
                            GraphProcessStart(True)
                            LoadGraphData(True, True)
                            FORMMDI.PrimaryWindowActive = PrimaryWindowEnum.WORKSPACE_WINDOW
                            FORMGraphData.GenerateNewGraph(True)
                        Catch ex As System.Exception

                        Finally
                            GraphProcessEnd()
                        End Try
                    Else
                        GraphProcessStart()
                        LoadGraphData(True, True)
                    End If
                End If

            End If
            ' Paths outside the workspace window have no inner Finally, so change checking and
            ' GraphProcessEnd happen here instead.
            If Not FORMMDI.PrimaryWindowActive = PrimaryWindowEnum.WORKSPACE_WINDOW Then
                FORMGraph.CheckChanges() 'check to see if any changes were made
            End If
        Catch ex As System.Exception

        Finally
            If Not FORMMDI.PrimaryWindowActive = PrimaryWindowEnum.WORKSPACE_WINDOW Then
                GraphProcessEnd()
            End If

        End Try
    End Sub
#End Region

#Region "Other"
    ''' <summary>
    ''' Puts the UI into a busy state: a wait cursor, an optional "Please wait" form, disabled
    ''' controls and toolbars, and six main docked windows that cannot be activated. The guide's
    ''' auto-show setting is saved into prevAutoShowGuide and then switched off. Calls must not
    ''' nest: a second Start before End would save False, and End would then leave auto-show off.
    ''' </summary>
    Public Sub GraphProcessStart(Optional ByVal SuppressCancelForm As Boolean = False)

        If SuppressCancelForm Then
        Else
            ' A new Cancel_Form is made on each call and replaces the FormCancel reference, which
            ' GraphProcessEnd later closes.
            FormCancel = New CodeBase.Cancel_Form

            FormCancel.Show()
            FormCancel.ShowGenericMessage(AFTAppName, "Please wait...", False)

            FormCancel.BringToFront()
        End If

        Me.Cursor = Cursors.WaitCursor 'set the cursor to a gear
        prevAutoShowGuide = ComponentData.GuideSettings.AutoShowGraphGuide
        ComponentData.GuideSettings.AutoShowGraphGuide = False

        FORMMDIControls.Enabled = False
        CodeBase.AFTBarEnable(FORMMDI.ts_Main, False)   'disable main toolbar
        CodeBase.AFTBarEnable(FORMMDI.tsb_Common, False)   'disable common toolbar

        'set restrictions on the main windows so that they can't be selected
        FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.GRAPH_RESULTS_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
        FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.MODEL_DATA_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
        FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.OUTPUT_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
        FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.VISUAL_REPORT_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
        FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.WORKSPACE_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
        FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.SIZING_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
    End Sub

    ''' <summary>
    ''' Undoes GraphProcessStart step for step, then refreshes the menus, the graph child form, the
    ''' formatting toolbar, the tab styles, the tiler's graphs and the CM list. The wait form is
    ''' closed and the active-graph change is raised unless the optional flags suppress them.
    ''' </summary>
    Public Sub GraphProcessEnd(Optional ByVal SuppressCancelForm As Boolean = False, Optional ByVal SuppressActiveGraphChange As Boolean = False)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        FORMMDIControls.Enabled = True
        CodeBase.AFTBarEnable(FORMMDI.ts_Main, True)    'enable main toolbar
        CodeBase.AFTBarEnable(FORMMDI.tsb_Common, True)   'enable common toolbar

        'remove restrictions on the main windows
        FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.GRAPH_RESULTS_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
        FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.MODEL_DATA_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
        FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.OUTPUT_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
        FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.VISUAL_REPORT_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
        FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.WORKSPACE_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
        FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.SIZING_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True

        ChangeMenus(4)
        SetGraphFormChild(FORMGraph)
        FORMGraphFormatting.reInitAll() 'initialize formatting toolbar
        FormGraphTabber.SetTabStyles() 'set the tab styles

        ' Pending UI messages are processed before the tiler reloads its graphs, so newly added
        ' graphs exist when LoadGraphs runs.
        System.Windows.Forms.Application.DoEvents()
        FORMGraph.docGraphTiler.LoadGraphs() 'load the graphs to set to main graph
        SetCMList()
        If SuppressCancelForm Then
        Else

            If FormCancel IsNot Nothing Then
                FormCancel.Close() 'close the generic processing form
            End If
        End If
        If SuppressActiveGraphChange Then
        Else
            FormGraphTabber.activeGraphChanged(FORMGraph) 'set to graph tab - this resets the labels in the dataform
        End If
        ' Restored last, so guide auto-show stays off through activeGraphChanged and every refresh
        ' above.
        ComponentData.GuideSettings.AutoShowGraphGuide = prevAutoShowGuide   'this tells it so it will automatically start showing guides again for the graphs

    End Sub
    ''' <summary>
    ''' Sets the fonts, toolbar and icon, then reloads the graph list; a failure in that reload is
    ''' ignored so the form still opens.
    ''' </summary>
    Private Sub GraphListUC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetFonts(Me)

        'toolbar
        AddToolBar(StandaloneBarDockControl1, FORMMenus.tsb_GraphList)

        'graph list icon
        Dim bmp_Graph As New Bitmap(FORMMenus.tb_GR_FormatDetail.Image)
        Me.Icon = IconFromBitmap(bmp_Graph)
        bmp_Graph.Dispose()

        'reload the graph list
        Try
            FORMMDI.GraphList.GraphStateLoadList(-1)
        Catch ex As System.Exception

        End Try

    End Sub

    ''' <summary>
    ''' Returns the entered or suggested name, or an empty string when the dialog is cancelled. A
    ''' name that is empty or equal to oldname, ignoring case and outer spaces, comes back
    ''' unchanged. Otherwise " (n)" is appended until the upper-cased name is not among the current
    ''' set names and group keys. MakeMultiScenario is filled from the dialog's check box.
    ''' </summary>
    Friend Function GetGraphName(ByVal oldname As String, ByVal suggestname As String, ByVal Title As String, Optional ByVal prompt As Boolean = True, Optional ByRef MakeMultiScenario As Boolean = False) As String
        'check name
        Dim NewNameOk As Boolean
        Dim newName As String = ""
        Dim General_Textbox_Form As New General_Textbox_Form
        Dim DR As System.Windows.Forms.DialogResult

        Dim cnt As Integer = 0
        Dim strNewName As String = ""
        Dim baseName As String = ""

        'create the list of current names
        Dim ChartNameList As New List(Of String)
        For Each ch In CurrentGraphSets
            ChartNameList.Add(CommonStrings.ToUpperAFT(ch.Name))
        Next
        For Each gr As String In CurrentGraphGroups.Keys
            ' A group stored under an empty key is listed by its display name instead, so that
            ' name is reserved as well.
            If gr = "" Then
                ChartNameList.Add(CommonStrings.ToUpperAFT(CurrentGraphGroups.Item(gr).DisplayName))
            Else
                ChartNameList.Add(CommonStrings.ToUpperAFT(gr))
            End If
        Next

        'show the name form
        If prompt = True Then
            With General_Textbox_Form
                .Text = Title
                .LBL_Header.Text = Title & " Name:"
                .TXT_Name.Text = suggestname

                If Title = "New Folder" Then

                    Dim AppNumber As Integer
                    AppNumber = GetAppNumber("")
                    ' The multi-scenario check box is offered only for a "New Folder" request when
                    ' GetAppNumber returns 1 or 6; its caption and the form width depend on which.
                    If AppNumber = 1 Or AppNumber = 6 Then
                        .chkOption.Visible = True

                        If EnableMisaVoFeatures Then
                            .chkOption.Text = "Make Disconnected Multi-Scenario Graph Folder"
                        Else
                            If GetAppNumber("") = 1 Then
                                .chkOption.Text = "Make Disconnected Multi-Scenario Pump vs. System Folder"
                                .Width = 365
                            Else
                                .chkOption.Text = "Make Disconnected Multi-Scenario Compressor/Fan vs. System Folder"
                                .Width = 415
                            End If
                        End If
                        ' Centers the two buttons around the panel's midline with 8 pixels on each
                        ' side. With a 300 wide panel, Cancel starts at 158 and OK ends at 142.
                        .BTN_Cancel.Left = .pnlOK.Width / 2 + 8
                        .BTN_OK.Left = .pnlOK.Width / 2 - .BTN_OK.Width - 8
                        .PIC_MultiScenarioHelp.Visible = True
                        .PIC_MultiScenarioHelp.Top = .chkOption.Top + 5
                    End If
                End If
                DR = .ShowDialog()
                ' Read before the dialog result is checked, so the ByRef flag reflects the check
                ' box even when the dialog is cancelled.
                MakeMultiScenario = .chkOption.Checked
            End With
            If DR <> System.Windows.Forms.DialogResult.OK Then
                General_Textbox_Form.Dispose()
                Return ""
            End If


            newName = CType(General_Textbox_Form.TXT_Name.Text.Trim, String)

            General_Textbox_Form.Close()
            General_Textbox_Form.Dispose()
        Else
            newName = suggestname
        End If


        'Check the Name
        If newName.Trim = "" Or ToUpperAFT(newName).Trim = ToUpperAFT(oldname).Trim Then
            ' This early return skips both the carriage-return replacement and the uniqueness
            ' check.
            Return newName   'return the name if this doesn't change anything - this pertains to when new graphs are created
        End If


        'do not allow carriage returns in the name
        newName = newName.Replace(vbCrLf, " ")
        ' Only CR LF pairs were replaced above, so a lone CR or LF stays in the name; the suffixes
        ' are built on this cleaned base.
        baseName = newName

        'Make sure that the new name is unique
        NewNameOk = False
        ' For example, with "FLOW" and "FLOW (1)" taken, "Flow" becomes "Flow (1)", is rejected,
        ' and ends as "Flow (2)".
        While NewNameOk = False

            newName = baseName & strNewName     'add a sequential number until it is ok
            NewNameOk = True

            ' The list was upper-cased with the same ToUpperAFT, so the check ignores case.
            If ChartNameList.Contains(ToUpperAFT(newName)) Then
                NewNameOk = False
                cnt = cnt + 1
                strNewName = " (" + cnt.ToString + ")"
            End If

        End While

        Return newName


    End Function

#End Region


End Class
