' Hosts the graph tabs. Each tab document wraps a GraphTiler_UC holding a main Graph_UC and, for
' graph groups, further graphs. AddNewGraph takes a graph from the reuse pool in GraphsAll, wraps
' it in a new tiler and adds it as a document. DocumentClosing detaches that main graph and marks
' it free so GetGraph can hand it out again. Activation events go through Graph.SetGraphForm and
' activeGraphChanged to sync the shared data and formatting forms and the graph list tree, then
' SetTabStyles rebuilds GraphTabInfos from every docked and floating document. The header buttons
' set MenuButtonClicked before raising the context menu, and PopupMenuShowing reads it to choose
' which menu to build.
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraBars.Docking2010.Views

Friend Class GraphTabber_Form
    ''' <summary>
    ''' Reuse pool keyed by Graph_UC; the value is True while the graph sits in an open tab and
    ''' False once its tab has closed.
    ''' </summary>
    Private GraphsAll As New Hashtable
    Private FirstGraph As Graph_UC
    ''' <summary>
    ''' Suffix for generated graph names; it starts at 1, so the first graph is named "Graph1", and
    ''' it is never reset.
    ''' </summary>
    Private ct As Integer = 1
    ''' <summary>
    ''' Set by ClearGraphs for the length of its close-all so DocumentClosing skips the discard
    ''' prompt; ClearGraphs sets it back to False afterwards.
    ''' </summary>
    Private IgnoreClosePrompt As Boolean
    ''' <summary>
    ''' Returns the first pool entry flagged False, after marking it in use and resetting it; with
    ''' no free entry it creates a graph and registers it as in use. Hashtable order is unspecified,
    ''' so which free graph is returned is not defined.
    ''' </summary>
    Friend Function GetGraph() As Graph_UC
        If FirstGraph Is Nothing Then FirstGraph = New Graph_UC
        Dim gr As Graph_UC
        For Each gr In GraphsAll.Keys
            ' The value comes back as Object and is compared to False through late binding.
            If GraphsAll(gr) = False Then
                GraphsAll(gr) = True
                ' A free graph that has been disposed is swapped for a fresh instance before being
                ' reset and returned.
                If gr.IsDisposed Then gr = New Graph_UC
                ' Empty properties and a new format mean a reused graph carries no graphset
                ' settings from its previous tab.
                gr.GraphGraphset.SetProperties("")
                gr.GraphGraphset.Format = New CGraphSetFormat
                gr.clear(False)
                Return gr
            End If
        Next
        ' No free entry, so the pool grows by one graph for each tab open at the same time.
        gr = New Graph_UC
        GraphsAll.Add(gr, True)
        Return gr

    End Function
    ''' <summary>
    ''' When the graph results window is not the primary window, a key press tells the MDI form that
    ''' this form's content is now active. Errors are swallowed.
    ''' </summary>
    Private Sub GraphTabber_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If FORMMDI.PrimaryWindowActive = GlobalDeclarations.PrimaryWindowEnum.GRAPH_RESULTS_WINDOW Then
            Else
                FORMMDI.ActiveContentChanged(Me)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The captions given to these three header buttons are the keys that
    ''' TabbedView1_CustomHeaderButtonClick matches, so a caption change must be made in both
    ''' places.
    ''' </summary>
    Private Sub GraphTabber_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CommonControls.SetFonts(Me)
        Dim cbH As DevExpress.XtraTab.Buttons.CustomHeaderButton = New DevExpress.XtraTab.Buttons.CustomHeaderButton
        cbH.Caption = "<New Graph>"
        cbH.Kind = DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph
        cbH.ToolTip = "New Tab"
        cbH.Image = My.Resources.aft16_plusgreen
        TabbedView1.DocumentGroupProperties.CustomHeaderButtons.Add(cbH)

        Dim cbH1 As DevExpress.XtraTab.Buttons.CustomHeaderButton = New DevExpress.XtraTab.Buttons.CustomHeaderButton
        cbH1.Caption = "<Tab Actions>"
        cbH1.Kind = DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph
        cbH1.ToolTip = "Tab Actions"
        cbH1.Image = My.Resources.aft16_lightning
        TabbedView1.DocumentGroupProperties.CustomHeaderButtons.Add(cbH1)

        Dim cbH2 As DevExpress.XtraTab.Buttons.CustomHeaderButton = New DevExpress.XtraTab.Buttons.CustomHeaderButton
        cbH2.Caption = "Graph Tab Selection"
        cbH2.Kind = DevExpress.XtraEditors.Controls.ButtonPredefines.Dropdown
        cbH2.ToolTip = "Graph Tab Selection"
        TabbedView1.DocumentGroupProperties.CustomHeaderButtons.Add(cbH2)

        ' At complexity level 100 or above, tab headers are hidden, so none of these header
        ' buttons can be reached.
        If GlobalDeclarations.ComplexityLevel >= 100 Then
            TabbedView1.DocumentGroupProperties.ShowTabHeader = False
        End If

    End Sub
    ''' <summary>
    ''' One entry per group tab or graph, stored in GraphTabInfos under TextKey. Level 0 marks a
    ''' group tab and Level 1 a graph. ParentKey holds the name of the graph it belongs under,
    ''' Changed flags unsaved format changes, and StackedfromFolder marks graphs stacked inside a
    ''' group tab.
    ''' </summary>
    Friend Structure GraphTabInfo

        Public Level As Integer
        Public TextKey As String
        Public Active As Boolean
        Public Changed As Boolean
        Public Tab As DevExpress.XtraBars.Docking2010.Views.BaseDocument
        Public Graph As Graph_UC
        Public ParentKey As String
        Public StackedfromFolder As Boolean

    End Structure
    ''' <summary>
    ''' Cleared and refilled by each SetTabStyles call; DocumentClosing reads it to decide whether
    ''' to prompt about changes.
    ''' </summary>
    Friend Property GraphTabInfos As New Hashtable
    ''' <summary>
    ''' Builds the tiler around a pooled graph and adds it as a tab inside BeginUpdate/EndUpdate, so
    ''' the view lays out once. The Tag set here becomes the tab tooltip and the caption in the
    ''' selection menu.
    ''' </summary>
    Friend Function AddNewGraph(ByVal gGroup As CGraphGroup, ByVal gGraph As Graph_Cls, ByVal ActivateDoc As Boolean) As DevExpress.XtraBars.Docking2010.Views.BaseDocument
        TabbedView1.BeginUpdate()

        Dim gr As Graph_UC = GetGraph()
        gr.Name = "Graph" + ct.ToString
        gr.Text = ""
        ct += 1


        Dim Tiler As New GraphTiler_UC

        ' Switching the active graph inside the tiler then re-syncs the side forms through
        ' activeGraphChanged.
        AddHandler Tiler.ActiveGraphChanged, AddressOf activeGraphChanged

        Tiler.LoadGraph(gr, False)
        gr.clear(False)
        Tiler.GraphGroup = gGroup
        ' The tiler's active graph is passed to Graph.SetGraphForm before the document exists, so
        ' the shared forms refer to the new graph from the start.
        Graph.SetGraphForm(Tiler.ActiveGraph)

        Dim docV As DevExpress.XtraBars.Docking2010.Views.BaseDocument = TabbedView1.AddDocument(Tiler, Nothing)
        docV.Image = My.Resources.aft16_sqlightgrayedit
        docV.Caption = ""
        ' PopupMenuShowing shows "Keep/Reset Group Layout" only for tabs whose Tag starts with
        ' "Graph Folder"; this Tag never does.
        docV.Tag = "New Graph (empty)"

        ' Size used when the tab is floated into its own window: 800 by 600 pixels.
        docV.FloatSize = New System.Drawing.Size(800, 600)


        gr.Show()
        ' Back-references from the graph to its tab and tiler; the close and split menu actions
        ' use docTabMain, and activeGraphChanged reads docGraphTiler.
        gr.docTabMain = docV
        gr.docGraphTiler = Tiler

        TabbedView1.EndUpdate()
        ' Activation comes after EndUpdate, so the DocumentActivated handler sees a finished
        ' document.
        If ActivateDoc Then TabbedView1.Controller.Activate(docV)

        Tiler.barAnimate.Visible = False
        Return docV
    End Function
    ''' <summary>
    ''' Makes gf the current graph, reloads its properties into the data form, reinitialises the
    ''' formatting form, sets the stacked indicators, resizes both forms, selects the matching node
    ''' in the graph list tree and restyles the tabs.
    ''' </summary>
    Friend Sub activeGraphChanged(ByVal gf As Graph_UC)

        Graph.SetGraphForm(gf)
        If FORMGraphData IsNot Nothing Then
            Dim sProp As String = FORMGraph.GraphGraphset.GetProperties
            ' A properties string that begins with "-1" is passed on as empty.
            If sProp.StartsWith("-1") Then sProp = ""
            ' Parameters are not reloaded while the workspace window is primary.
            If FORMMDI.PrimaryWindowActive <> PrimaryWindowEnum.WORKSPACE_WINDOW Then
                FORMGraphData.GraphParamsLoad(sProp)
            End If
        End If
        If FORMGraphFormatting IsNot Nothing Then
            FORMGraphFormatting.reInit()
        End If
        ' The stacked indicators are cleared first, so they stay on only when the check below
        ' finds a stacked graph.
        If FORMGraphData IsNot Nothing Then FORMGraphData.lbl_Stacked.Visible = False
        If FORMGraphFormatting IsNot Nothing Then FORMGraphFormatting.lblStacked.Tag = False
        Dim grs As List(Of Graph_UC) = gf.GetGraphs
        ' With more than one graph and a named second graph, the data form is disabled and the
        ' stacked label shown. A single graph, or an unnamed second graph, leaves the data form
        ' enabled.
        If grs.Count > 1 Then
            If grs(1).GraphGraphset.Name <> "" Then
                If FORMGraphData IsNot Nothing Then
                    FORMGraphData.Enabled = False
                    FORMGraphData.lbl_Stacked.Visible = True
                    If FORMGraphFormatting IsNot Nothing Then FORMGraphFormatting.lblStacked.Tag = True
                End If
            Else
                If FORMGraphData IsNot Nothing Then
                    FORMGraphData.Enabled = True
                End If
            End If
        Else
            If FORMGraphData IsNot Nothing Then
                FORMGraphData.Enabled = True
            End If

        End If

        If FORMGraphData IsNot Nothing Then FORMGraphData.ResizeMe()
        If FORMGraphFormatting IsNot Nothing Then FORMGraphFormatting.ResizeMe()
        Dim tn As TreeNode = Nothing
        ' For a group tab the tree node is found by group name; otherwise it is found by the
        ' graph's graphset name, and only when that name is not empty.
        If FORMMDI.GraphList IsNot Nothing Then
            If gf.docGraphTiler.GraphGroup IsNot Nothing Then
                tn = CommonControls.FindTreeNodeByText(FORMMDI.GraphList.lst_Current, gf.docGraphTiler.GraphGroup.Name)
                FORMMDI.GraphList.lst_Current.SelectedNode = tn
            Else
                If gf.GraphGraphset.Name <> "" Then
                    tn = CommonControls.FindTreeNodeByText(FORMMDI.GraphList.lst_Current, gf.GraphGraphset.Name)
                    FORMMDI.GraphList.lst_Current.SelectedNode = tn
                End If
            End If
        End If

        SetTabStyles()

    End Sub
    Private Sub TabbedView1_ControlReleasing(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.Docking2010.Views.ControlReleasingEventArgs) Handles TabbedView1.ControlReleasing
        ' Lets the view dispose the tiler control when its document is released.
        ' DocumentClosing has already taken the main graph out for reuse.
        e.DisposeControl = True
    End Sub
    ''' <summary>
    ''' Dispatches on the captions given in GraphTabber_Load.
    ''' </summary>
    Private Sub TabbedView1_CustomHeaderButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Docking2010.Views.CustomHeaderButtonEventArgs) Handles TabbedView1.CustomHeaderButtonClick
        If e.Button.Caption = "<New Graph>" Then
            ' The document whose header was clicked is activated first; AddNewGraph then activates
            ' the new tab.
            TabbedView1.Controller.Activate(CType(e.Document, DevExpress.XtraBars.Docking2010.Views.BaseDocument))
            Dim docV As DevExpress.XtraBars.Docking2010.Views.BaseDocument = AddNewGraph(Nothing, Nothing, True)
        ElseIf e.Button.Caption = "<Tab Actions>" Then

            ' The flag must be set before ShowContextMenu, because that call raises
            ' PopupMenuShowing, which reads it. PointToClient turns the cursor's screen position
            ' into form coordinates.
            MenuButtonClicked = "ACTION"
            TabbedView1.Controller.ShowContextMenu(PointToClient(System.Windows.Forms.Cursor.Position))
        ElseIf e.Button.Caption = "Graph Tab Selection" Then

            MenuButtonClicked = "SELECTION"
            TabbedView1.Controller.ShowContextMenu(PointToClient(System.Windows.Forms.Cursor.Position))
        End If
    End Sub
    ''' <summary>
    ''' "" for a right-click on a tab, "ACTION" or "SELECTION" for the header buttons.
    ''' PopupMenuShowing resets it to "" after each menu.
    ''' </summary>
    Dim MenuButtonClicked As String = ""
    ''' <summary>
    ''' Points the shared graph forms at the tab's active graph as soon as a tab is clicked, before
    ''' activation completes. Every document added here holds a GraphTiler_UC, so the cast holds.
    ''' </summary>
    Private Sub TabbedView1_TabMouseActivating(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Docking2010.Views.DocumentCancelEventArgs) Handles TabbedView1.TabMouseActivating
        Dim gt As GraphTiler_UC = CType(e.Document.Control, GraphTiler_UC)
        Graph.SetGraphForm(gt.ActiveGraph)
    End Sub
    Private Sub TabbedView1_DocumentDeactivated(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Docking2010.Views.DocumentEventArgs) Handles TabbedView1.DocumentDeactivated
    End Sub
    Private Sub TabbedView1_Layout(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabbedView1.Layout

    End Sub


    ''' <summary>
    ''' Syncs the side forms with the newly active tab, shows only this tab's floating panels, loads
    ''' the tiler's graphs and starts the graph guide timer.
    ''' </summary>
    Private Sub TabbedView1_DocumentActivated(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Docking2010.Views.DocumentEventArgs) Handles TabbedView1.DocumentActivated
        Dim gt As GraphTiler_UC = CType(e.Document.Control, GraphTiler_UC)
        Graph.SetGraphForm(gt.ActiveGraph)
        GlobalDeclarations.FORMGraph.GraphExists = GlobalDeclarations.FORMGraph.GraphExists

        If FORMGraphData IsNot Nothing Then
            Try

                Dim sProp As String = FORMGraph.GraphGraphset.GetProperties
                ' As in activeGraphChanged, a "-1" prefix is passed on as an empty string; errors
                ' while loading are swallowed.
                If sProp.StartsWith("-1") Then sProp = ""
                If FORMMDI.PrimaryWindowActive <> PrimaryWindowEnum.WORKSPACE_WINDOW Then
                    FORMGraphData.GraphParamsLoad(sProp)
                End If

            Catch ex As Exception

            End Try
        End If
        If FORMGraphFormatting IsNot Nothing Then
            FORMGraphFormatting.reInit()
        End If
        activeGraphChanged(gt.ActiveGraph)

        SetTabStyles()
        ' Shows the active tab's floating panels that have content and hides those of every other
        ' docked tab.
        ShowFloatingWindows(True)
        gt.LoadGraphs()
        FORMGraph.Tim_GraphGuide.Start()

    End Sub
    ''' <summary>
    ''' Rebuilds GraphTabInfos from scratch: docked tabs first, then floating ones. Because
    ''' AddToTabInfos keeps the first entry for each key, a name on both a docked and a floating tab
    ''' keeps the docked entry. Any exception ends the rebuild silently and leaves only the entries
    ''' added so far.
    ''' </summary>
    Public Sub SetTabStyles()
        GraphTabInfos.Clear()
        Try
            For Each doc As DevExpress.XtraBars.Docking2010.Views.Tabbed.Document In TabbedView1.Documents
                ' Docked tab headers get a fixed width of 50; floating documents are not given
                ' one.
                doc.Properties.TabWidth = 50
            Next

            For Each doc As DevExpress.XtraBars.Docking2010.Views.Tabbed.Document In TabbedView1.Documents
                SetDocProperties(doc)
                AddToTabInfos(doc)
            Next

            For Each doc As DevExpress.XtraBars.Docking2010.Views.Tabbed.Document In TabbedView1.FloatDocuments
                SetDocProperties(doc)
                AddToTabInfos(doc)
            Next
            ' Repaints the views that show tab state once the table has been refilled.
            FORMMDI.GraphList.lst_Current.Invalidate()
            FORMGraph.pnlMultiGraph.Invalidate()


            If FORMGraphData.tab_Specs.SelectedTabPage Is Nothing Then Exit Sub
            FORMGraphData.tab_Specs.SelectedTabPage.Invalidate()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' A group tab (one whose tiler lists graphs) adds a Level 0 entry for the group, a Level 1
    ''' entry for the main graph and one for each listed graph. A single-graph tab adds one Level 1
    ''' entry for its main graph, only when that graph has a name. Existing keys are never
    ''' overwritten.
    ''' </summary>
    Public Sub AddToTabInfos(ByVal doc As Views.Tabbed.Document)

        Dim gt As GraphTiler_UC = CType(doc.Control, GraphTiler_UC)


        Dim gti As New GraphTabInfo
        If gt.Graphs.Count > 0 Then
            gti.Level = 0
            gti.TextKey = gt.GraphGroup.Name

            If doc.IsActive Then
                gti.Active = True
            Else
                gti.Active = False
            End If
            gti.Changed = False

            ' The group entry gets no Tab or Graph, so readers of Level 0 entries cannot use those
            ' fields.
            If GraphTabInfos.Contains(gti.TextKey) = False Then
                GraphTabInfos.Add(gti.TextKey, gti)
            End If
            Dim gt1 As New GraphTabInfo
            Dim gr1 As Graph_UC = gt.GraphTilerMainUC1.Graph
            ' The main graph is marked active only when it is the tiler's active graph and this
            ' tab is the active one.
            If gt.ActiveGraph Is gr1 And gti.Active Then
                gt1.Active = True
            End If
            gt1.TextKey = gr1.GraphGraphset.Name
            gt1.ParentKey = gr1.GraphGraphset.Name
            gt1.Level = 1
            ' The main graph counts as changed if any graph returned by its GetGraphs has format
            ' changes.
            Dim grs As List(Of Graph_UC) = gr1.GetGraphs
            For Each gr As Graph_UC In grs
                If gr.GraphGraphset.ChangedFormat Then
                    gt1.Changed = True
                End If
            Next

            gt1.Tab = doc
            gt1.Graph = gr1
            For Each gr As Graph_UC In gt.Graphs
                Dim gt_T As New GraphTabInfo
                If gt.ActiveGraph Is gr And gti.Active Then
                    gt_T.Active = True
                End If

                gt_T.Changed = gr.GraphGraphset.ChangedFormat

                gt_T.TextKey = gr.GraphGraphset.Name

                ' A graph that fills the tiler is treated on its own: it is its own parent, and
                ' Changed combines its own GetGraphs. Any other graph is stacked under the main
                ' graph. For example, with main graph "A" and an undocked-from-fill graph "B", B
                ' gets ParentKey "A", and both A and B get StackedfromFolder True and Changed
                ' False.
                If gr.Dock = DockStyle.Fill Then
                    gt_T.ParentKey = gr.GraphGraphset.Name
                    gt_T.StackedfromFolder = False
                    Dim grs1 As List(Of Graph_UC) = gr.GetGraphs
                    For Each gr1a As Graph_UC In grs1
                        If gr1a.GraphGraphset.ChangedFormat Then
                            gt_T.Changed = True
                        End If
                    Next
                Else
                    gt_T.ParentKey = gt.GraphTilerMainUC1.Graph.GraphGraphset.Name
                    gt1.StackedfromFolder = True
                    gt1.Changed = False
                    gt_T.StackedfromFolder = True
                    gt_T.Changed = False

                End If
                gt_T.Level = 1
                gt_T.Tab = doc
                gt_T.Graph = gr
                ' Unnamed graphs get no entry.
                If gt_T.TextKey <> "" Then
                    If GraphTabInfos.Contains(gt_T.TextKey) = False Then
                        GraphTabInfos.Add(gt_T.TextKey, gt_T)
                    End If
                End If

            Next
            ' The main graph's entry is added after the loop, so a listed graph with the same name
            ' keeps its own entry instead.
            If gt1.TextKey <> "" Then
                If GraphTabInfos.Contains(gt1.TextKey) = False Then
                    GraphTabInfos.Add(gt1.TextKey, gt1)
                End If
            End If

        Else
            gti.Level = 1
            gti.TextKey = gt.GraphTilerMainUC1.Graph.GraphGraphset.Name
            gti.ParentKey = gt.GraphTilerMainUC1.Graph.GraphGraphset.Name

            If doc.IsActive Then
                gti.Active = True
            Else
                gti.Active = False
            End If
            gti.Tab = doc
            gti.Graph = gt.GraphTilerMainUC1.Graph

            If gt.GraphTilerMainUC1.Graph.GraphGraphset.Name <> "" Then
                Dim tn1 As TreeNode = CommonControls.FindTreeNodeByText(FORMMDI.GraphList.lst_Current, gt.GraphTilerMainUC1.Graph.GraphGraphset.Name)
                ' Starts False; it is set when any graph from GetGraphs has format changes.
                Dim chng As Boolean
                For Each gr As Graph_UC In gt.GraphTilerMainUC1.Graph.GetGraphs
                    If gr.GraphGraphset.ChangedFormat Then
                        chng = True
                    End If
                Next
                gti.Changed = chng

                If GraphTabInfos.Contains(gti.TextKey) = False Then
                    GraphTabInfos.Add(gti.TextKey, gti)
                End If

            End If

        End If

    End Sub
    ''' <summary>
    ''' Copies the Tag into the tooltip outside the Try, so a document with no Tag throws to the
    ''' caller. Floating dock panels inside the tiler are shown for the active tab and hidden for
    ''' every other tab, so floating graph windows do not stay up for background tabs.
    ''' </summary>
    Public Sub SetDocProperties(ByVal doc As Views.Tabbed.Document)
        doc.Tooltip = doc.Tag.ToString
        Try
            CType(doc.Control, GraphTiler_UC).DeactivateGraphs()

            Dim g As Graph_UC = CType(doc.Control, GraphTiler_UC).ActiveGraph
            If doc.IsActive Then
                For Each dp As DevExpress.XtraBars.Docking.DockPanel In CType(doc.Control, GraphTiler_UC).GraphTilerMainUC1.DockManager1.Panels
                    If dp.Dock = DevExpress.XtraBars.Docking.DockingStyle.Float Then
                        dp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
                    End If
                Next

            Else

                For Each dp As DevExpress.XtraBars.Docking.DockPanel In CType(doc.Control, GraphTiler_UC).GraphTilerMainUC1.DockManager1.Panels
                    If dp.Dock = DevExpress.XtraBars.Docking.DockingStyle.Float Then
                        dp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
                    End If
                Next
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Activates the first docked, then floating, tab that ActivateDoc matches and stops there.
    ''' Errors are swallowed.
    ''' </summary>
    Public Sub ActiveTabSet(ByVal CompareText As String)

        Try
            For Each doc As DevExpress.XtraBars.Docking2010.Views.Tabbed.Document In TabbedView1.Documents
                If ActivateDoc(doc, CompareText) Then Exit Sub
            Next

            For Each doc As DevExpress.XtraBars.Docking2010.Views.Tabbed.Document In TabbedView1.FloatDocuments
                If ActivateDoc(doc, CompareText) Then Exit Sub
            Next
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' A single-graph tab matches on its main graph's name, and never on empty text. A group tab
    ''' matches on its group name, then on the main graph's name, then on each listed graph, and for
    ''' a graph match it also focuses that graph's dock panel. Returns False when nothing matches,
    ''' or after an error has been shown.
    ''' </summary>
    Public Function ActivateDoc(ByVal doc As Views.Tabbed.Document, ByVal comparetext As String) As Boolean
        Try
            Dim gt As GraphTiler_UC = CType(doc.Control, GraphTiler_UC)
            If gt.GraphGroup Is Nothing And comparetext <> "" Then
                If gt.GraphTilerMainUC1.Graph.GraphGraphset.Name = comparetext Then
                    TabbedView1.Controller.Activate(doc)
                    Return True
                End If
            ElseIf gt.GraphGroup Is Nothing Then

            Else
                If gt.GraphGroup.Name = comparetext Then
                    TabbedView1.Controller.Activate(doc)
                    Return True
                End If
                If gt.GraphTilerMainUC1.Graph.GraphGraphset.Name = comparetext Then
                    TabbedView1.Controller.Activate(doc)
                    gt.GraphTilerMainUC1.DockManager1.ActivePanel = gt.GraphTilerMainUC1.Graph.DocPanel
                    Return True
                End If
                For Each gr As Graph_UC In gt.Graphs
                    If gr.GraphGraphset.Name = comparetext Then
                        TabbedView1.Controller.Activate(doc)
                        gt.GraphTilerMainUC1.DockManager1.ActivePanel = gr.DocPanel
                        Return True
                    End If
                Next


            End If
        Catch ex As Exception
            Common_Mod.ShowMessage(ex, Me, "")
        End Try
        Return False
    End Function
    ''' <summary>
    ''' True when the main graph of the active docked tab, or failing that of the active floating
    ''' tab, has this graphset name. The group checks do nothing. With no active docked tab the
    ''' outer Catch returns False before floating tabs are checked.
    ''' </summary>
    Public Function TabCheckActive(ByVal GraphSetName As String) As Boolean
        Try
            If CType(TabbedView1.ActiveDocument.Control, GraphTiler_UC).GraphTilerMainUC1.Graph.GraphGraphset.Name = GraphSetName Then Return True
            If CType(TabbedView1.ActiveDocument.Control, GraphTiler_UC).GraphGroup Is Nothing Then
            Else

            End If
            Try
                If CType(TabbedView1.ActiveFloatDocument.Control, GraphTiler_UC).GraphTilerMainUC1.Graph.GraphGraphset.Name = GraphSetName Then Return True
                If CType(TabbedView1.ActiveFloatDocument.Control, GraphTiler_UC).GraphGroup Is Nothing Then
                Else

                End If
            Catch ex As Exception
                Return False
            End Try
        Catch ex As Exception
            Return False
        End Try

        Return False
    End Function
    ''' <summary>
    ''' Compares only each tab's main graph name, not group names or listed graphs. An error in the
    ''' docked loop returns False without checking floating tabs.
    ''' </summary>
    Public Function TabCheckExists(ByVal GraphSetName As String) As Boolean
        Try
            For Each doc As DevExpress.XtraBars.Docking2010.Views.Tabbed.Document In TabbedView1.Documents
                If CType(doc.Control, GraphTiler_UC).GraphTilerMainUC1.Graph.GraphGraphset.Name = GraphSetName Then Return True
            Next
        Catch ex As Exception
            Return False
        End Try
        Try
            For Each doc As DevExpress.XtraBars.Docking2010.Views.Tabbed.Document In TabbedView1.FloatDocuments
                If CType(doc.Control, GraphTiler_UC).GraphTilerMainUC1.Graph.GraphGraphset.Name = GraphSetName Then Return True
            Next
        Catch ex As Exception
            Return False
        End Try

        Return False
    End Function
    ''' <summary>
    ''' Does nothing only when there is exactly one docked tab, no graph exists, and neither batch
    ''' mode nor ForceClear applies. In every other case it closes the other tabs and reinitialises
    ''' the data and formatting forms.
    ''' </summary>
    Public Sub ClearGraphs(ByVal IgnorePrompt As Boolean, Optional ByVal ForceClear As Boolean = False)
        If FormGraphTabber.TabbedView1.Documents.Count = 0 Or FormGraphTabber.TabbedView1.Documents.Count > 1 Or GlobalDeclarations.FORMGraph.GraphExists Or BatchMode Or ForceClear Then
            IgnoreClosePrompt = IgnorePrompt
            ' Except for a single tab holding no graph, every tab is closed in favour of a new
            ' empty one. For example, two tabs give a third, empty tab and close the first two,
            ' with prompts governed by IgnorePrompt.
            If Not (FormGraphTabber.TabbedView1.Documents.Count = 1) Or GlobalDeclarations.FORMGraph.GraphExists Then

                FormGraphTabber.TabbedView1.Controller.CloseAllButThis(FormGraphTabber.AddNewGraph(Nothing, Nothing, False))
            End If

            ' Creates the graph forms when the formatting form is missing, because FORMGraphData
            ' is used right after.
            If FORMGraphFormatting Is Nothing Then
                FORMMDI.InitializeGraphForms()
            End If

            FORMGraphData.ReInit(True)
            If GlobalDeclarations.FORMGraphFormatting IsNot Nothing Then FORMGraphFormatting.reInit()
            IgnoreClosePrompt = False
        End If
    End Sub
    ''' <summary>
    ''' Only docked documents are visited. In the active one, floating panels with no content are
    ''' always hidden and the rest follow show. In every other document, floating panels are hidden.
    ''' Errors are caught per document, so one failure does not stop the rest.
    ''' </summary>
    Public Sub ShowFloatingWindows(ByVal show As Boolean)
        Try
            For Each doc As DevExpress.XtraBars.Docking2010.Views.Tabbed.Document In TabbedView1.Documents
                Try
                    If doc Is TabbedView1.ActiveDocument Then
                        For Each dp As DevExpress.XtraBars.Docking.DockPanel In CType(doc.Control, GraphTiler_UC).GraphTilerMainUC1.DockManager1.Panels
                            If dp.Dock = DevExpress.XtraBars.Docking.DockingStyle.Float Then
                                If dp.ControlContainer.Controls.Count = 0 Then
                                    dp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
                                Else
                                    If show Then
                                        dp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
                                    Else
                                        dp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
                                    End If
                                End If
                            End If
                        Next

                    Else

                        For Each dp As DevExpress.XtraBars.Docking.DockPanel In CType(doc.Control, GraphTiler_UC).GraphTilerMainUC1.DockManager1.Panels
                            If dp.Dock = DevExpress.XtraBars.Docking.DockingStyle.Float Then
                                dp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
                            End If
                        Next
                    End If
                Catch ex As Exception

                End Try

            Next
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' The document the context menu was opened for, or the active document when the action button
    ''' opened it. May be Nothing; the layout actions read it.
    ''' </summary>
    Private CurrentDoc As DevExpress.XtraBars.Docking2010.Views.BaseDocument
    ''' <summary>
    ''' Replaces the default tab menu: either a list of all tabs (selection button), or close,
    ''' split, layout and header-position commands.
    ''' </summary>
    Private Sub TabbedView1_PopupMenuShowing(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Docking2010.Views.PopupMenuShowingEventArgs) Handles TabbedView1.PopupMenuShowing

        Dim gm As DevExpress.XtraBars.Docking2010.Customization.BaseViewControllerMenu = e.Menu
        CType(gm, DXSubMenuItem).Items.Clear()

        CurrentDoc = e.GetDocument
        If MenuButtonClicked = "ACTION" Then CurrentDoc = TabbedView1.ActiveDocument

        If MenuButtonClicked = "SELECTION" Then
            Try
                For Each doc As DevExpress.XtraBars.Docking2010.Views.BaseDocument In TabbedView1.Documents
                    Dim menuitem As New DevExpress.Utils.Menu.DXMenuCheckItem
                    Dim ca As String = doc.Tag.ToString
                    ' Ticks the entry for the tab whose tiler holds the current graph.
                    If GlobalDeclarations.FORMGraph.docGraphTiler Is doc.Control Then
                        menuitem.Checked = True
                    End If
                    ' Keeps the first line of the Tag and removes the list prefix. For example,
                    ' "Graph List Item: Sales" followed by a line break and more text becomes
                    ' "Sales"; "New Graph (empty)" stays as it is.
                    If ca.Contains(vbCrLf) Then
                        ca = ca.Substring(0, ca.IndexOf(vbCrLf)).Replace("Graph List Item:", "").Trim
                    End If
                    ' Each menu build creates new items, so the Click handler is attached once per
                    ' item.
                    AddHandler menuitem.Click, AddressOf menuDocClick
                    menuitem.Caption = ca
                    menuitem.Tag = doc
                    CType(gm, DXSubMenuItem).Items.Add(menuitem)

                Next
                For Each doc As DevExpress.XtraBars.Docking2010.Views.BaseDocument In TabbedView1.FloatDocuments
                    Dim menuitem As New DevExpress.Utils.Menu.DXMenuCheckItem
                    Dim ca As String = doc.Tag.ToString

                    If GlobalDeclarations.FORMGraph.docGraphTiler Is doc.Control Then
                        menuitem.Checked = True
                    End If
                    If ca.Contains(vbCrLf) Then
                        ca = ca.Substring(0, ca.IndexOf(vbCrLf)).Replace("Graph List Item:", "").Trim
                    End If
                    AddHandler menuitem.Click, AddressOf menuDocClick

                    menuitem.Caption = ca
                    menuitem.Tag = doc
                    CType(gm, DXSubMenuItem).Items.Add(menuitem)
                Next
            Catch ex As Exception

            End Try

        Else
            ' With no document under the click, and no active document for the action button, the
            ' menu is not shown.
            If CurrentDoc Is Nothing Then
                e.Cancel = True
            Else


                Dim cMenuCls As New DXMenuItem("Close Active Tab", AddressOf CloseThis)
                Dim cMenuAll As New DXMenuItem("Close All Tabs", AddressOf CloseAll)
                Dim cMenuAllbutThis As New DXMenuItem("Close All But The Active Tab", AddressOf CloseAllButThis)
                Dim cMenuVert As New DXMenuItem("Two Vertical Tab Groups", AddressOf Vert)
                cMenuVert.Image = My.Resources.aft16_Window_Tile_Vertical
                cMenuVert.BeginGroup = True
                Dim cMenuHorz As New DXMenuItem("Two Horizontal Tab Groups", AddressOf Horz)
                cMenuHorz.Image = My.Resources.aft16_Window_Tile_Horizontal
                Dim cMenuSingle As New DXMenuItem("Reset to Single Tab Group", AddressOf Reset)
                cMenuSingle.Image = My.Resources.aft16_Window

                ' Splitting needs at least two documents, counting floating ones.
                If TabbedView1.Documents.Count + TabbedView1.FloatDocuments.Count < 2 Then
                    cMenuVert.Enabled = False
                    cMenuHorz.Enabled = False
                End If


                CType(gm, DXSubMenuItem).Items.Add(cMenuCls)
                CType(gm, DXSubMenuItem).Items.Add(cMenuAll)
                CType(gm, DXSubMenuItem).Items.Add(cMenuAllbutThis)
                CType(gm, DXSubMenuItem).Items.Add(cMenuVert)
                CType(gm, DXSubMenuItem).Items.Add(cMenuHorz)
                CType(gm, DXSubMenuItem).Items.Add(cMenuSingle)

                ' "Keep Group Layout" runs SaveLayout and "Reset Group Layout" runs ResetLayout.
                If CurrentDoc.Tag.ToString.Trim.StartsWith("Graph Folder") Then
                    Dim cMenuResetLayout As New DXMenuItem("Keep Group Layout", AddressOf SaveLayout)
                    Dim cMenuSaveLayout As New DXMenuItem("Reset Group Layout", AddressOf ResetLayout)
                    cMenuResetLayout.BeginGroup = True
                    CType(gm, DXSubMenuItem).Items.Add(cMenuResetLayout)
                    CType(gm, DXSubMenuItem).Items.Add(cMenuSaveLayout)

                End If

                Dim cMenuLocationTOP As New DXMenuItem("Tabs on Top", AddressOf LocationTop)
                Dim cMenuLocationBottom As New DXMenuItem("Tabs on Bottom", AddressOf LocationBottom)
                Dim cMenuLocationLeft As New DXMenuItem("Tabs on Left", AddressOf LocationLeft)
                Dim cMenuLocationRight As New DXMenuItem("Tabs on Right", AddressOf LocationRight)
                cMenuLocationTOP.BeginGroup = True

                ' A check image marks the current header location.
                Select Case TabbedView1.DocumentGroupProperties.HeaderLocation
                    Case DevExpress.XtraTab.TabHeaderLocation.Bottom
                        cMenuLocationBottom.Image = My.Resources.aft16_check
                    Case DevExpress.XtraTab.TabHeaderLocation.Left
                        cMenuLocationLeft.Image = My.Resources.aft16_check
                    Case DevExpress.XtraTab.TabHeaderLocation.Right
                        cMenuLocationRight.Image = My.Resources.aft16_check

                    Case DevExpress.XtraTab.TabHeaderLocation.Top
                        cMenuLocationTOP.Image = My.Resources.aft16_check

                End Select

                CType(gm, DXSubMenuItem).Items.Add(cMenuLocationTOP)
                CType(gm, DXSubMenuItem).Items.Add(cMenuLocationBottom)
                CType(gm, DXSubMenuItem).Items.Add(cMenuLocationLeft)
                CType(gm, DXSubMenuItem).Items.Add(cMenuLocationRight)
            End If  'can be cancelled from opening.
        End If
        ' Reset so the next right-click on a tab builds the standard menu.
        MenuButtonClicked = ""
    End Sub
    ''' <summary>
    ''' Activates the document stored in the clicked item's Tag.
    ''' </summary>
    Public Sub menuDocClick(ByVal o As Object, ByVal e As System.EventArgs)

        Try
            Dim sm As DXMenuCheckItem = CType(o, DXMenuCheckItem)

            TabbedView1.Controller.Activate(CType(sm.Tag, BaseDocument))

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' GetColor returns the old colour on cancel, so these setters leave the setting unchanged when
    ''' the dialog is dismissed.
    ''' </summary>
    Public Sub ChangeColorSave()
        GlobalDeclarations.GraphHighlightcolor = GetColor(GlobalDeclarations.GraphHighlightcolor)
    End Sub
    Public Sub ChangeColorEdit()
        GlobalDeclarations.GraphHighlightcolorEdit = GetColor(GlobalDeclarations.GraphHighlightcolorEdit)
    End Sub
    Public Sub ChangeColorNew()
        GlobalDeclarations.GraphHighlightcolorEditNew = GetColor(GlobalDeclarations.GraphHighlightcolorEditNew)
    End Sub


    ''' <summary>
    ''' Shows a colour dialog preset to clr and returns the chosen colour, or clr unchanged if the
    ''' result is not OK.
    ''' </summary>
    Public Function GetColor(ByVal clr As Color) As Color
        Dim colorDiag As New ColorDialog
        colorDiag.Color = clr

        If colorDiag.ShowDialog = DialogResult.OK Then
            Return colorDiag.Color
        Else
            Return clr
        End If

    End Function

    ''' <summary>
    ''' Builds a 16 by 16 bitmap filled with one colour through 256 SetPixel calls.
    ''' </summary>
    Public Function GetColoredBitmap(ByVal clr As Drawing.Color) As Bitmap
        Dim bm As New Bitmap(16, 16)

        For i As Integer = 0 To 15
            For j As Integer = 0 To 15
                bm.SetPixel(i, j, clr)
            Next
        Next
        Return bm

    End Function

    ''' <summary>
    ''' Header location applies to every document group through DocumentGroupProperties.
    ''' </summary>
    Public Sub LocationTop()
        TabbedView1.DocumentGroupProperties.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Top
    End Sub
    Public Sub LocationBottom()
        TabbedView1.DocumentGroupProperties.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Bottom
    End Sub
    Public Sub LocationLeft()
        TabbedView1.DocumentGroupProperties.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Left
    End Sub
    Public Sub LocationRight()
        TabbedView1.DocumentGroupProperties.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Right
    End Sub
    ''' <summary>
    ''' Toggles between horizontal and vertical header orientation.
    ''' </summary>
    Public Sub HOrient()
        Select Case TabbedView1.DocumentGroupProperties.HeaderOrientation
            Case DevExpress.XtraTab.TabOrientation.Horizontal
                TabbedView1.DocumentGroupProperties.HeaderOrientation = DevExpress.XtraTab.TabOrientation.Vertical
            Case DevExpress.XtraTab.TabOrientation.Vertical
                TabbedView1.DocumentGroupProperties.HeaderOrientation = DevExpress.XtraTab.TabOrientation.Horizontal
        End Select
    End Sub

    ''' <summary>
    ''' Acts on CurrentDoc from the last context menu; a Nothing CurrentDoc or a failed cast is
    ''' swallowed.
    ''' </summary>
    Public Sub ResetLayout()
        Try
            CType(CurrentDoc.Control, GraphTiler_UC).ResetGraphs()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Hands the tab's group and the tiler's current layout to the graph list to store.
    ''' </summary>
    Public Sub SaveLayout()
        Try
            GlobalDeclarations.FORMMDI.GraphList.SaveLayout(CType(CurrentDoc.Control, GraphTiler_UC).GraphGroup, CType(CurrentDoc.Control, GraphTiler_UC).GetLayout)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Applies the layout stored on the tab's group back to its tiler.
    ''' </summary>
    Public Sub LoadLayout()
        Try
            Dim grtiler As GraphTiler_UC = CType(CurrentDoc.Control, GraphTiler_UC)
            grtiler.setLayout(grtiler.GraphGroup.Layout)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' One-shot flag: when True, the next DocumentClosing skips the change check and prompt, and
    ''' resets the flag.
    ''' </summary>
    Friend Property CloseOverride As Boolean
    ''' <summary>
    ''' Decides whether to prompt using the main graph's entry in GraphTabInfos from the last
    ''' SetTabStyles. Stacked entries and names not in the table never prompt. Otherwise the tab
    ''' counts as changed if its named main graph has format changes or, failing that, any named
    ''' listed graph does. Unnamed graphs never count.
    ''' </summary>
    Private Sub TabbedView1_DocumentClosing(sender As Object, e As DocumentCancelEventArgs) Handles TabbedView1.DocumentClosing
        Dim gt As GraphTiler_UC = CType(e.Document.Control, GraphTiler_UC)
        Dim changed As Boolean = False
        If CloseOverride Then
            CloseOverride = False
        Else
            If GraphTabInfos.ContainsKey(gt.GraphTilerMainUC1.Graph.GraphGraphset.Name) Then
                If GraphTabInfos.Item(gt.GraphTilerMainUC1.Graph.GraphGraphset.Name).stackedFromFolder Then
                Else
                    If gt.GraphTilerMainUC1.Graph.GraphGraphset.Name <> "" And gt.GraphTilerMainUC1.Graph.GraphGraphset.ChangedFormat Then
                        changed = True
                    Else
                        For Each gr1 As Graph_UC In gt.Graphs

                            If gr1.GraphGraphset.Name <> "" And gr1.GraphGraphset.ChangedFormat Then
                                changed = True
                                Exit For
                            End If
                        Next
                    End If
                End If
            End If
            If IgnoreClosePrompt Then
            Else
                If changed Then
                    Dim msg As String = "Closing the graph will discard your changes.  Do you want to proceed?"
                    Dim res As DialogResult = Common_Mod.ShowMessage(msg, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me, HelpSource.HelpEnum.NONE, MessageBoxDefaultButton.Button2, Nothing, CType(0, MessageBoxOptions))
                    If res = DialogResult.No Then
                        e.Cancel = True
                        ' Besides cancelling the close, the refusal is recorded in SolverError as
                        ' CANCEL_SOLVER.
                        SolverError = SolverErrorEnum.CANCEL_SOLVER
                        Exit Sub
                    End If
                End If
            End If
        End If
        ' When the close goes ahead, the main graph is detached from the tiler and marked free in
        ' the pool for GetGraph to reuse.
        Dim gr As Graph_UC = gt.GraphTilerMainUC1.Graph
        gt.GraphTilerMainUC1.Controls.Remove(gr)
        GraphsAll(gr) = False


    End Sub
    ''' <summary>
    ''' Keeps at least one tab open, and with one docked tab left alongside floating ones, makes the
    ''' first floating tab's graph current before restyling. Errors are swallowed.
    ''' </summary>
    Private Sub TabbedView1_DocumentClosed(sender As Object, e As DocumentEventArgs) Handles TabbedView1.DocumentClosed

        Try


            If TabbedView1.Documents.Count = 0 And TabbedView1.FloatDocuments.Count = 0 Then

                FormGraphTabber.TabbedView1.Controller.CloseAllButThis(FormGraphTabber.AddNewGraph(Nothing, Nothing, False))
            End If
            If TabbedView1.Documents.Count > 1 Then

            End If
            If TabbedView1.Documents.Count = 1 And TabbedView1.FloatDocuments.Count > 0 Then
                ' Relies on the floating tiler's first child's first child being its Graph_UC.
                Dim gr As Graph_UC = TabbedView1.FloatDocuments(0).Control.Controls(0).Controls(0)
                Graph.SetGraphForm(gr)
            End If

            SetTabStyles()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ToolTipController1_BeforeShow(ByVal sender As Object, ByVal e As DevExpress.Utils.ToolTipControllerShowEventArgs)

    End Sub

    ''' <summary>
    ''' Adds a new empty tab and activates it.
    ''' </summary>
    Private Sub rbNewTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim docV As DevExpress.XtraBars.Docking2010.Views.BaseDocument = AddNewGraph(Nothing, Nothing, True)
    End Sub

    ''' <summary>
    ''' Keeps the tab of the current graph (FORMGraph.docTabMain), not CurrentDoc; each other tab
    ''' raises DocumentClosing and may prompt.
    ''' </summary>
    Private Sub CloseAllButThis(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            GlobalDeclarations.FormGraphTabber.TabbedView1.Controller.CloseAllButThis(GlobalDeclarations.FORMGraph.docTabMain)
        Catch ex As Exception

        End Try


    End Sub
    ''' <summary>
    ''' Closes the tab of the current graph; DocumentClosing may cancel this.
    ''' </summary>
    Private Sub CloseThis(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            GlobalDeclarations.FormGraphTabber.TabbedView1.Controller.Close(GlobalDeclarations.FORMGraph.docTabMain)
        Catch ex As Exception

        End Try


    End Sub
    ''' <summary>
    ''' Closes every tab; DocumentClosed then adds a fresh empty tab.
    ''' </summary>
    Private Sub CloseAll(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            GlobalDeclarations.FormGraphTabber.TabbedView1.Controller.CloseAll()
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Resets to a single group, then moves the current graph's tab into a new group beside it.
    ''' </summary>
    Private Sub Vert(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            GlobalDeclarations.FormGraphTabber.TabbedView1.Controller.ResetLayout()
            GlobalDeclarations.FormGraphTabber.TabbedView1.Controller.CreateNewDocumentGroup(GlobalDeclarations.FORMGraph.docTabMain, System.Windows.Forms.Orientation.Vertical)
        Catch ex As Exception

        End Try


    End Sub
    ''' <summary>
    ''' Floats the current graph's tab into its own window.
    ''' </summary>
    Private Sub Float(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            GlobalDeclarations.FormGraphTabber.TabbedView1.Controller.Float(GlobalDeclarations.FORMGraph.docTabMain)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub Reset(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            GlobalDeclarations.FormGraphTabber.TabbedView1.Controller.ResetLayout()
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Resets to a single group, then moves the current graph's tab into a new group below it.
    ''' </summary>
    Private Sub Horz(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            GlobalDeclarations.FormGraphTabber.TabbedView1.Controller.ResetLayout()
            GlobalDeclarations.FormGraphTabber.TabbedView1.Controller.CreateNewDocumentGroup(GlobalDeclarations.FORMGraph.docTabMain, System.Windows.Forms.Orientation.Horizontal)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Hands the alert button click to the MDI form's handler.
    ''' </summary>
    Private Sub BTN_AlertText_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BTN_AlertText.ItemClick
        FORMMDI.BTN_AlertText_Click(sender, e)
    End Sub


    ''' <summary>
    ''' Opens the product page through the shell's default handler.
    ''' </summary>
    Private Sub AftLabelPoweredBy1_ItemClick(sender As Object, e As ItemClickEventArgs) Handles AftLabelPoweredBy1.ItemClick
        System.Diagnostics.Process.Start("https://www.vendor.example/products/fathom")
    End Sub
End Class
