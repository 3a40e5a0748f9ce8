' Shows a tree of DiagramTreeNode objects in a GoView that builds its own DiagramTreeDoc and lays
' root nodes out vertically with a tree layout. Branches expand or collapse by switching node and
' link visibility and by swapping the plus/minus image on each parent. ExpandCollapseNode chooses
' between collapsing and a one-level expand by looking at the first child's visibility, while
' ExpandCollapseNodesAll fully expands or collapses every visible root. A 500 ms timer makes the
' selection blink by moving selected nodes into TimerFlashNodes and back again. Right-clicks made
' while nothing is selected raise ShowContextMenuEvent so the host can show its menu.
Imports Northwoods.Go

Friend Class DiagramTreeView
    Inherits GoView
    Friend Property TimerFlash As New Timer
    Friend Property TimerFlashCount As Integer

    Friend Property NewLayout As New Northwoods.Go.Layout.GoLayoutTree

    Friend Event ShowContextMenuEvent()

    Friend Sub ShowContextMenu()
        RaiseEvent ShowContextMenuEvent()
    End Sub
    Protected Overrides Sub OnMouseDown(evt As MouseEventArgs)
        ' The base handler runs first, so the Selection count checked below is whatever that
        ' handler left.
        MyBase.OnMouseDown(evt)
        If evt.Button = Windows.Forms.MouseButtons.Right Then
            If Selection.Count = 0 Then
                'this sends a signal back to the app to then show the context menu at a higher level and in the proper location
                RaiseEvent ShowContextMenuEvent()
            End If
        End If
    End Sub

    Public Sub New()
        MyBase.New()
        ' Links created by the view are copied from this prototype, so new links are
        ' DiagramTreeNodeLink instances, which the link loops below cast to.
        NewLinkPrototype = New DiagramTreeNodeLink()
        ' The timer is enabled as soon as the view is built, but it only changes the selection
        ' while TimerFlashCount is below 20.
        TimerFlash.Enabled = True
        TimerFlash.Interval = 500
        AddHandler TimerFlash.Tick, AddressOf TimerFlashTick
        ' Only the roots that already exist at construction time are added to the layout here.
        For Each n As DiagramTreeNode In Doc.Roots
            NewLayout.Roots.Add(n)
        Next
        NewLayout.Alignment = Northwoods.Go.Layout.GoLayoutTreeAlignment.Start
        NewLayout.Arrangement = Northwoods.Go.Layout.GoLayoutTreeArrangement.Vertical
        NewLayout.Compaction = Northwoods.Go.Layout.GoLayoutTreeCompaction.None
        ' Alignment Start, vertical arrangement, and zero row spacing stack the roots top to
        ' bottom with 8 units between nodes.
        NewLayout.Style = Northwoods.Go.Layout.GoLayoutTreeStyle.RootOnly
        NewLayout.Angle = 0.0!
        NewLayout.RowSpacing = 0.0!
        NewLayout.NodeSpacing = 8.0!

        Doc.AddTree(Nothing, "")
        ' With this set, later document changes are not recorded by the undo manager.
        Doc.SkipsUndoManager = True

        Me.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
        Me.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic

    End Sub

    Protected Overrides Sub OnSelectionFinished(evt As EventArgs)
        MyBase.OnSelectionFinished(evt)
    End Sub

    Friend Property TimerFlashNodes As New List(Of DiagramTreeNode)
    ''' <summary>
    ''' Each tick, while the count is under 20, alternates between stashing the selected tree nodes
    ''' and clearing the selection, then restoring them. For example, tick 1 (count 0) hides and
    ''' tick 2 restores, so 20 ticks at 500 ms give 10 seconds of blinking that ends on a restore.
    ''' Selected objects that are not DiagramTreeNode are cleared and never restored.
    ''' </summary>
    Sub TimerFlashTick(ByVal o As Object, ByVal e As EventArgs)
        If TimerFlashCount < 20 Then
            If TimerFlashNodes.Count > 0 Then
                For Each node As DiagramTreeNode In TimerFlashNodes
                    Me.Selection.Add(node)


                Next
                TimerFlashNodes.Clear()
            Else
                For Each obj As GoObject In Me.Selection
                    If TypeOf obj Is DiagramTreeNode Then
                        TimerFlashNodes.Add(CType(obj, DiagramTreeNode))
                    End If
                Next
                Me.Selection.Clear()
            End If
            TimerFlashCount = TimerFlashCount + 1

        Else
            ' Once the count reaches 20, this only restores any nodes still stashed, so the
            ' blinking starts again only if TimerFlashCount is lowered.
            If TimerFlashNodes.Count > 0 Then
                For Each node As DiagramTreeNode In TimerFlashNodes
                    Me.Selection.Add(node)
                Next
                TimerFlashNodes.Clear()
            End If
        End If
    End Sub

    Public Overrides Function CreateDocument() As GoDocument
        ' GoView calls this to create its document, which makes the cast in Doc valid.
        Return New DiagramTreeDoc(Me)
    End Function

    Public ReadOnly Property Doc As DiagramTreeDoc
        Get
            Return CType(Document, DiagramTreeDoc)
        End Get
    End Property
    ''' <summary>
    ''' Hides outgoing links and, recursively, every descendant, and resets each child to the
    ''' Collapse detail whatever value is passed in. Exceptions thrown for a child are swallowed, so
    ''' the loop moves on to the next sibling.
    ''' </summary>
    Public Sub CollapseNodes(ByVal node As DiagramTreeNode, ExpandorCollapseDetail As DiagramTreeNode.ExpandOrCollapseDetailEnum)

        Dim linkCollection As GoNodeLinkEnumerator = node.DestinationLinks
        For Each link As DiagramTreeNodeLink In linkCollection
            link.Visible = False
        Next

        node.ExpandedNodes = False
        For Each basediagramTreeNode2 As DiagramTreeNode In node.NodesOut

            Try

                basediagramTreeNode2.ExpandorCollapseDetail(DiagramTreeNode.ExpandOrCollapseDetailEnum.Collapse)

                If node.NodesOut.Count > 0 Then
                    CollapseNodes(basediagramTreeNode2, ExpandorCollapseDetail)
                    basediagramTreeNode2.Visible = False
                    node.ImageExpandCollapseNodes.Image = My.Resources.aft16_plus_dia
                Else
                    node.ImageExpandCollapseNodes.Image = Nothing
                End If
                basediagramTreeNode2.ExpandedDetail = False
                basediagramTreeNode2.ExpandedNodes = False

            Catch ex As Exception
            End Try

        Next

    End Sub
    ''' <summary>
    ''' Shows only the direct children; grandchildren stay in whatever state an earlier collapse
    ''' left them.
    ''' </summary>
    Public Sub ExpandSingleNode(ByVal node As DiagramTreeNode, ExpandorCollapseDetail As DiagramTreeNode.ExpandOrCollapseDetailEnum)
        Dim linkCollection As GoNodeLinkEnumerator = node.DestinationLinks
        For Each link As DiagramTreeNodeLink In linkCollection
            link.Visible = True
        Next

        If node.NodesOut.Count > 0 Then

            For Each basediagramTreeNode2 As DiagramTreeNode In node.NodesOut
                basediagramTreeNode2.Visible = True
                basediagramTreeNode2.ExpandorCollapseDetail(ExpandorCollapseDetail)
            Next
            node.ImageExpandCollapseNodes.Image = My.Resources.aft16_minus_dia
            node.ExpandedNodes = True
        Else
            node.ImageExpandCollapseNodes.Image = Nothing
            node.ExpandedNodes = False
        End If

    End Sub
    Public Sub ExpandCollapseNodesAll(Expand As Boolean, ExpandorCollapseDetail As DiagramTreeNode.ExpandOrCollapseDetailEnum)

        ' Only visible root-level nodes are processed, and each root's own detail is set after its
        ' subtree is handled.
        For Each node As DiagramTreeNode In Doc.DiagramTreeNodes
            If node.TreeLevel = NodeLevel.LevelRoot And node.Visible Then
                If Expand Then
                    ExpandNodes(node, ExpandorCollapseDetail)
                Else
                    CollapseNodes(node, ExpandorCollapseDetail)
                End If
                node.ExpandorCollapseDetail(ExpandorCollapseDetail)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Recurses depth-first, so leaves are finished before their parent's links and minus image are
    ''' set. A leaf gets no image and ExpandedNodes False.
    ''' </summary>
    Public Sub ExpandNodes(ByVal node As DiagramTreeNode, ExpandorCollapseDetail As DiagramTreeNode.ExpandOrCollapseDetailEnum)
        If node.NodesOut.Count > 0 Then

            For Each subNode As DiagramTreeNode In node.NodesOut
                ExpandNodes(subNode, ExpandorCollapseDetail)
                subNode.Visible = True
                subNode.ExpandorCollapseDetail(ExpandorCollapseDetail)

            Next

            Dim linkCollection As GoNodeLinkEnumerator = node.DestinationLinks
            For Each link As DiagramTreeNodeLink In linkCollection
                link.Visible = True
            Next
            node.ImageExpandCollapseNodes.Image = My.Resources.aft16_minus_dia
            node.ExpandedNodes = True

        Else
            node.ImageExpandCollapseNodes.Image = Nothing
            node.ExpandedNodes = False
        End If
    End Sub
    Public Sub ExpandCollapseNode(ByVal node As DiagramTreeNode, ExpandorCollapseDetail As DiagramTreeNode.ExpandOrCollapseDetailEnum)
        If node.NodesOut.Count > 0 Then
            ' The first child's visibility stands for the whole branch's state, so a visible first
            ' child means the branch is open and gets collapsed.
            If node.NodesOut.Item(0).Visible Then
                CollapseNodes(node, ExpandorCollapseDetail)
            Else
                ExpandSingleNode(node, ExpandorCollapseDetail)

            End If
        Else
            Exit Sub
        End If
    End Sub
End Class
