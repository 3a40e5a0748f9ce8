''' <summary>
''' Content of one graph-results tab. The first graph loaded is the main graph, held by
''' GraphTilerMainUC1; graphs loaded after it are stacked in the main graph's pnlMultiGraph.
''' The tiler keeps the graph group shown on the tab, which graph is active, and the heights
''' of the stacked graphs as a layout string that graph groups save and restore.
''' </summary>
Friend Class GraphTiler_UC
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Raised when another graph of this tab becomes the active one.
    ''' </summary>
    Friend Event ActiveGraphChanged(ByVal gf As Graph_UC)

    Friend WithEvents GraphTilerMainUC1 As GraphTilerGroup_UC
    ''' <summary>
    ''' Animation toolbar across the top of the tab, shown only while graphs animate.
    ''' </summary>
    Friend WithEvents barAnimate As ToolStrip
    ''' <summary>
    ''' Range of the animation speed sliders; Middle is the fastest speed allowed for solver
    ''' animations.
    ''' </summary>
    Friend RepositoryItemZoomTrackBar2 As DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar

    ''' <summary>
    ''' Graph group shown on this tab, Nothing for a single graph.
    ''' </summary>
    Friend Property GraphGroup As CGraphGroup
    ''' <summary>
    ''' Graphs stacked below the main graph, in load order.
    ''' </summary>
    Friend Property Graphs As New List(Of Graph_UC)
    ''' <summary>
    ''' Main graph under key 0 and its stacked children under 1, 2, ... as built by the graph
    ''' data form.
    ''' </summary>
    Friend Property GraphsAndChildren As New Dictionary(Of Integer, Graph_UC)
    ''' <summary>
    ''' Set while concatenated (special) animation data is shown.
    ''' </summary>
    Friend Property SpecialConcatMode As Boolean = False

    Private mActiveGraph As Graph_UC
    Private mShowHeader As Boolean = True

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.GraphTilerMainUC1 = New GraphTilerGroup_UC()
        Me.barAnimate = New ToolStrip()
        Me.RepositoryItemZoomTrackBar2 = New DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar()
        Me.SuspendLayout()
        '
        'barAnimate
        '
        Me.barAnimate.Dock = DockStyle.Top
        Me.barAnimate.GripStyle = ToolStripGripStyle.Hidden
        Me.barAnimate.Name = "barAnimate"
        Me.barAnimate.Visible = False
        '
        'RepositoryItemZoomTrackBar2
        '
        Me.RepositoryItemZoomTrackBar2.Maximum = 20
        Me.RepositoryItemZoomTrackBar2.Minimum = 1
        Me.RepositoryItemZoomTrackBar2.Middle = 10
        '
        'GraphTilerMainUC1
        '
        Me.GraphTilerMainUC1.Dock = DockStyle.Fill
        Me.GraphTilerMainUC1.Name = "GraphTilerMainUC1"
        '
        'GraphTiler_UC
        '
        Me.Controls.Add(Me.GraphTilerMainUC1)
        Me.Controls.Add(Me.barAnimate)
        Me.Name = "GraphTiler_UC"
        Me.Size = New Size(800, 600)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' The graph the user last worked in; the main graph until another is activated.
    ''' </summary>
    Friend ReadOnly Property ActiveGraph As Graph_UC
        Get
            If mActiveGraph Is Nothing Then Return GraphTilerMainUC1.Graph
            Return mActiveGraph
        End Get
    End Property

    ''' <summary>
    ''' With stacked graphs the main graph drives the animation of all of them; a single graph
    ''' has no controller.
    ''' </summary>
    Friend ReadOnly Property ControllerGraph As Graph_UC
        Get
            If Graphs.Count = 0 Then Return Nothing
            Return GraphTilerMainUC1.Graph
        End Get
    End Property

    ''' <summary>
    ''' Animation mode of the controller graph; AnimationModeNotUsed when there is none.
    ''' </summary>
    Friend Property ControllerGraphAnimationMode As AnimationModeEnum
        Get
            If ControllerGraph Is Nothing Then Return AnimationModeEnum.AnimationModeNotUsed
            Return ControllerGraph.AnimationMode
        End Get
        Set(value As AnimationModeEnum)
            If ControllerGraph IsNot Nothing Then ControllerGraph.AnimationMode = value
        End Set
    End Property

    ''' <summary>
    ''' Whether the stacked graphs keep room for their headers.
    ''' </summary>
    Friend Property ShowHeader As Boolean
        Get
            Return mShowHeader
        End Get
        Set(value As Boolean)
            mShowHeader = value
            If GraphTilerMainUC1.Graph IsNot Nothing Then GraphTilerMainUC1.FormatStackedGraphs(GraphTilerMainUC1.Graph)
        End Set
    End Property

    ''' <summary>
    ''' Adds a graph to the tab. The first becomes the main graph; later ones are stacked in the
    ''' main graph's multi-graph panel. With Activate the new graph becomes the active one.
    ''' </summary>
    Friend Sub LoadGraph(ByVal gr As Graph_UC, ByVal Activate As Boolean)
        gr.docGraphTiler = Me
        If GraphTilerMainUC1.Graph Is Nothing Then
            GraphTilerMainUC1.Graph = gr
            gr.Dock = DockStyle.Fill
            GraphTilerMainUC1.SetGraphLocation(True)
        Else
            If Not Graphs.Contains(gr) Then Graphs.Add(gr)
            StackGraph(gr)
        End If
        If Activate Then MainGraphActive(gr)
    End Sub

    ''' <summary>
    ''' Puts every loaded graph in its place under the main graph and lays them out again.
    ''' </summary>
    Friend Sub LoadGraphs()
        If GraphTilerMainUC1.Graph Is Nothing Then Exit Sub
        For Each gr As Graph_UC In Graphs
            StackGraph(gr)
        Next
        GraphTilerMainUC1.FormatStackedGraphs(GraphTilerMainUC1.Graph)
    End Sub

    Private Sub StackGraph(ByVal gr As Graph_UC)
        Dim main As Graph_UC = GraphTilerMainUC1.Graph
        If gr.Parent Is main.pnlMultiGraph Then Exit Sub
        gr.Dock = DockStyle.Top
        If gr.Height <= 0 Then gr.Height = 100
        main.pnlMultiGraph.Controls.Add(gr)
        gr.BringToFront()
    End Sub

    ''' <summary>
    ''' Makes the given graph the active one and tells the listeners.
    ''' </summary>
    Friend Sub MainGraphActive(ByVal gr As Graph_UC)
        If gr Is Nothing Then Exit Sub
        mActiveGraph = gr
        RaiseEvent ActiveGraphChanged(gr)
    End Sub

    ''' <summary>
    ''' Called when the tab is left: the main graph becomes the active one again.
    ''' </summary>
    Friend Sub DeactivateGraphs()
        mActiveGraph = Nothing
        For Each gr As Graph_UC In AllGraphs()
            gr.Invalidate()
        Next
    End Sub

    Private Function AllGraphs() As List(Of Graph_UC)
        Dim ret As New List(Of Graph_UC)
        If GraphTilerMainUC1.Graph IsNot Nothing Then ret.Add(GraphTilerMainUC1.Graph)
        ret.AddRange(Graphs)
        Return ret
    End Function

    ''' <summary>
    ''' Heights of the stacked graphs, top to bottom, separated by ";".
    ''' </summary>
    Friend Function GetLayout() As String
        Dim heights As New List(Of String)
        For Each gr As Graph_UC In StackedInDisplayOrder()
            heights.Add(CStr(gr.Height))
        Next
        Return String.Join(";", heights)
    End Function

    ''' <summary>
    ''' Applies heights saved by GetLayout. Entries that are missing or not numbers leave that
    ''' graph as it is.
    ''' </summary>
    Friend Sub setLayout(ByVal Layout As String)
        If String.IsNullOrEmpty(Layout) Then Exit Sub
        Dim parts() As String = Layout.Split(";"c)
        Dim stacked As List(Of Graph_UC) = StackedInDisplayOrder()
        For i As Integer = 0 To Math.Min(parts.Length, stacked.Count) - 1
            Dim h As Integer
            If Integer.TryParse(parts(i), h) AndAlso h > 0 Then stacked(i).Height = h
        Next
        If GraphTilerMainUC1.Graph IsNot Nothing Then GraphTilerMainUC1.FormatStackedGraphs(GraphTilerMainUC1.Graph)
    End Sub

    ''' <summary>
    ''' Gives every stacked graph the same height again and lays them out.
    ''' </summary>
    Friend Sub ResetGraphs()
        Dim main As Graph_UC = GraphTilerMainUC1.Graph
        If main Is Nothing Then Exit Sub
        Dim stacked As List(Of Graph_UC) = StackedInDisplayOrder()
        If stacked.Count > 0 Then
            Dim h As Integer = Math.Max(100, main.pnlMultiGraph.ClientSize.Height \ stacked.Count)
            For Each gr As Graph_UC In stacked
                gr.Height = h
            Next
        End If
        GraphTilerMainUC1.FormatStackedGraphs(main)
    End Sub

    ''' <summary>
    ''' Stacked graphs from top to bottom. Top-docked controls are laid out from the end of the
    ''' Controls collection, so the order is reversed.
    ''' </summary>
    Private Function StackedInDisplayOrder() As List(Of Graph_UC)
        Dim ret As New List(Of Graph_UC)
        Dim main As Graph_UC = GraphTilerMainUC1.Graph
        If main Is Nothing Then Return ret
        For i As Integer = main.pnlMultiGraph.Controls.Count - 1 To 0 Step -1
            If TypeOf main.pnlMultiGraph.Controls(i) Is Graph_UC Then ret.Add(CType(main.pnlMultiGraph.Controls(i), Graph_UC))
        Next
        Return ret
    End Function

    Private Sub GraphTilerMainUC1_GraphActive(ByVal gr As Graph_UC) Handles GraphTilerMainUC1.GraphActive
        MainGraphActive(gr)
    End Sub

End Class
