' Builds the range-set tree view of pipes and runs the diagram tree view's mouse, context-menu,
' zoom, print and toolbar actions on the summary form. ShowRangeSets fills TVW_RangeSets in two
' passes. The first pass runs once per range set: it creates the range set's node, copies in
' matching common size groups and adds one not-in-group node where needed. The second pass runs
' over the pipes and hangs each ungrouped pipe under that node, or under an invalid-group node.
' Zoom changes from the mouse wheel, toolbar and DoZoom all end in ZoomEnd, which keeps
' tbiZoomGlobalTrack and the tbiZoom100 caption in step with the view's DocScale. Context menu
' actions copy the selection, rebuild the diagram with Doc.Clear and Doc.Layout, then select the
' same objects again.
Imports AFT.FormControls
Imports DevExpress.XtraBars
Imports System.Text
Imports Northwoods.Go
Imports CodeBase.AFTDiagram
Imports DevExpress.XtraTreeList.DataHelpers
Imports DevExpress.XtraTreeList.Nodes.Operations
Imports DevExpress.XtraCharts

Partial Friend Class SizingSummary_Form
    Inherits System.Windows.Forms.Form

#Region "Form Methods"

    ''' <summary>
    ''' Rebuilds TVW_RangeSets from scratch on each call. Nodes are found again by string key, so
    ''' keys must agree between passes: a range set node is RangeSetRoot followed by ToSTR of its
    ''' number, its not-in-group node is "NoCommonSizeGroup" plus the same number, and a pipe node
    ''' is its range set key followed by ToSTR of the pipe index. Number 0 is kept for the invalid
    ''' group because valid range sets are numbered from 1.
    ''' </summary>
    Private Sub ShowRangeSets()
        'this will always show ranges

        If EXE_Mode = True Then
            On Error Resume Next
        End If

        Dim RangeSetRootKey As String = "AP1"
        Dim NoCommonSizeGroupRootKey As String = "AJ1"
        Dim PipeSizeRangeRootKey As String = "AM1"
        Dim CommonSizeGroupRootKey As String = "AC1"

        Dim PipeIndex As Integer
        Dim RangeSetNum As Integer
        Dim ItemIndex As Integer
        Dim TVWNode As TreeNode
        Dim PipeSizeRangeNumber As Integer
        Dim RangeSetKey As String

        Dim PipeSizeRangeRoot As String = PipeSizeRangeRootKey & "R"
        Dim CommonSizeGroupRoot As String = CommonSizeGroupRootKey & "R"
        Dim NoCommonSizeGroupRoot As String = NoCommonSizeGroupRootKey & "R"
        Dim RangeSetRoot As String = RangeSetRootKey & "R"
        Dim NumInvalidCommonSizeGroups As Integer

        'fill Tree view
        'first the ranges

        NumInvalidCommonSizeGroups = 0

        ' Clearing first means a repeat call does not duplicate nodes; the image indexes 1, 2 and
        ' 3 used below refer to RangeSetIcons.
        TVW_RangeSets.Nodes.Clear()
        TVW_RangeSets.ImageList = RangeSetIcons

        ' With no project range sets this pass is skipped and only the pipe pass below runs.
        If NumberOfProjectPipeSizeRanges > 0 Then
            Dim CntPipeSizeRanges As Integer
            CntPipeSizeRanges = NumberOfProjectPipeSizeRanges
            For RangeSetNum = 1 To CntPipeSizeRanges 'loop thru the ranges
                ' The tag carries the candidate-set type and the range set number; the node itself
                ' is top level (empty parent key) and shows the range set's Name.
                Dim AP1 As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeCandidateSet, RangeSetNum, True)
                TVWNode = AddNodeToTreeView(TVW_RangeSets, "", RangeSetRoot & ToSTR(RangeSetNum), PipeSizeRange(RangeSetNum).Name, 1, Nothing)
                TVWNode.Tag = AP1

                ' A common size group goes under the range set of its first child pipe: that
                ' child's tag Key is read as a pipe index, and that pipe's range name is compared
                ' with this range set's name. Groups with no children are skipped, and LoadNodes
                ' supplies the node that is added here.
                For Each tvn As TreeNode In LstCommonSizeGroupNodes
                    If tvn.Nodes.Count > 0 Then
                        If PipeObj(CInt(CType(tvn.Nodes(0).Tag, DiagramTreeNode).Key)).PipeSizeRangeName = Optimization_Mod.PipeSizeRange(RangeSetNum).Name Then
                            TVWNode.Nodes.Add(LoadNodes(tvn))
                        End If
                    End If
                Next
                ' Adds at most one "*Not in Group" node per range set, and only if some discrete
                ' or dependent pipe maps to this range set and has no common size group; Exit For
                ' stops at the first such pipe. The conditions match the pipe pass below, so each
                ' pipe that pass puts under a not-in-group key for range sets 1 to
                ' CntPipeSizeRanges finds its parent already created.
                For ItemIndex = 1 To GlobalDeclarations.MaxPipeIndex 'loop thru the pipes and check against global range names
                    PipeIndex = PipeIndexes(ItemIndex)
                    With PipeObj(PipeIndex)
                        If Not EmptyString(.PipeSizeRangeName) And .IsPipeDiscreteOrDependent Then
                            PipeSizeRangeNumber = GetPipeSizeRangeNumber(.PipeSizeRangeName)
                            If PipeSizeRangeNumber > 0 Then
                                If PipeSizeRangeNumber = RangeSetNum Then
                                    If GetPipeCommonSizeGroupName(PipeIndex) = "None" Then
                                        Dim NoCommonSizeGroupTag As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeCommonSizeGroupNotIn, "NoCommonSizeGroup" & ToSTR(RangeSetNum), False)
                                        TVWNode = AddNodeToTreeView(TVW_RangeSets, RangeSetRoot & ToSTR(RangeSetNum), "NoCommonSizeGroup" & ToSTR(RangeSetNum), "*Not in Group", 1, Nothing)
                                        TVWNode.Tag = NoCommonSizeGroupTag
                                        Exit For
                                    End If
                                End If
                            End If
                        End If
                    End With
                Next


            Next 'range loop "RangeSetNum = 1 To CntPipeSizeRanges"
        End If
        'now the pipes
        For ItemIndex = 1 To GlobalDeclarations.MaxPipeIndex 'loop thru the pipes who are in range sets
            ' Second pass over the pipes. Only discrete or dependent pipes with a range name are
            ' considered, and pipes that belong to a common size group are not added here; they
            ' appear only through the group nodes copied in the first pass.
            PipeIndex = PipeIndexes(ItemIndex)
            With PipeObj(PipeIndex)
                If Not EmptyString(.PipeSizeRangeName) And .IsPipeDiscreteOrDependent Then
                    PipeSizeRangeNumber = GetPipeSizeRangeNumber(.PipeSizeRangeName)
                    If PipeSizeRangeNumber > 0 Then
                        Dim PP As DiagramTreeNode
                        RangeSetKey = RangeSetRoot & ToSTR(PipeSizeRangeNumber)
                        If GetPipeCommonSizeGroupName(PipeIndex) = "None" Then
                            ' The tag holds PipeIndex, as does the tree key at the next line.
                            PP = New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypePipe, PipeIndex, False)
                            ' Example: pipe 12 in range set 3 goes under key "NoCommonSizeGroup" &
                            ' ToSTR(3), with its own key RangeSetRoot & ToSTR(3) & ToSTR(12),
                            ' image 2 and text from NumberAndName.
                            TVWNode = AddNodeToTreeView(TVW_RangeSets, "NoCommonSizeGroup" & ToSTR(PipeSizeRangeNumber), RangeSetKey & ToSTR(PipeIndex), .NumberAndName(True, 1, False), 2, Nothing)
                            TVWNode.Tag = PP
                        End If
                    Else
                        ' A range name that does not resolve to a number above 0 sends the pipe to
                        ' the invalid group. Its header is created only for the first such pipe,
                        ' under parent key RangeSetRootKey with key RangeSetRoot & ToSTR(0), and
                        ' later pipes reuse it. These pipe nodes get no Tag.
                        If NumInvalidCommonSizeGroups = 0 Then
                            'new group
                            TVWNode = AddNodeToTreeView(TVW_RangeSets, RangeSetRootKey, RangeSetRoot & ToSTR(0), "Pipes With An Invalid Common Size Group", 3, Nothing)
                        End If
                        NumInvalidCommonSizeGroups = NumInvalidCommonSizeGroups + 1
                        RangeSetKey = RangeSetRoot & ToSTR(0)
                        TVWNode = AddNodeToTreeView(TVW_RangeSets, RangeSetKey, RangeSetKey & ToSTR(PipeIndex), .NumberAndName(True, 1, False), 2, Nothing)
                    End If
                End If
            End With
        Next
        ' The header gets its count once all pipes are seen: one pipe gives "(1 pipe)", three give
        ' "(3 pipes)". The lookup uses the header's key in TVW_RangeSets.Nodes.
        If NumInvalidCommonSizeGroups > 0 Then
            TVWNode = TVW_RangeSets.Nodes(RangeSetRoot & ToSTR(0))
            If NumInvalidCommonSizeGroups = 1 Then
                TVWNode.Text = "Pipes With An Invalid Common Size Group (1 pipe)"
            Else
                TVWNode.Text = "Pipes With An Invalid Common Size Group (" & ToSTR(NumInvalidCommonSizeGroups) & " pipes)"

            End If
        End If
        TVWNode = Nothing
    End Sub

    ''' <summary>
    ''' Counts pipes 1 to MaxPipeIndex, by direct index, whose constraint list holds
    ''' LocalConstraintName. Exit For counts a pipe once even if the name fills several of its
    ''' constraint slots. Returns 0 when none match, and the ByRef argument is only read.
    ''' </summary>
    Private Function NumPipesUsingConstraint(ByRef LocalConstraintName As String) As Integer
        Dim PipeNum, ConstraintNum As Integer
        Dim NumPipes As Integer = 0
        For PipeNum = 1 To GlobalDeclarations.MaxPipeIndex
            With PipeObj(PipeNum)
                For ConstraintNum = 1 To .NumConstraints
                    If .ConstraintName(ConstraintNum) = LocalConstraintName Then
                        NumPipes = NumPipes + 1
                        Exit For
                    End If
                Next
            End With
        Next
        Return NumPipes
    End Function

    ''' <summary>
    ''' Counts pipes whose PipeSizeRangeName equals LocalRangeSetName under the = operator; each
    ''' pipe counts at most once.
    ''' </summary>
    Private Function NumPipesUsingRangeSet(ByRef LocalRangeSetName As String) As Integer
        Dim PipeNum As Integer
        Dim NumPipes As Integer = 0
        For PipeNum = 1 To GlobalDeclarations.MaxPipeIndex
            With PipeObj(PipeNum)
                If .PipeSizeRangeName = LocalRangeSetName Then NumPipes = NumPipes + 1
            End With
        Next
        Return NumPipes
    End Function

    ''' <summary>
    ''' Counts junctions that list LocalConstraintName among their constraints. JType 0 takes every
    ''' junction type; any other value keeps only junctions whose JctType equals it. Junctions whose
    ''' SpecificJunctionType reports no constraints are skipped, and each junction counts at most
    ''' once.
    ''' </summary>
    Private Function NumJctsUsingConstraint(ByRef LocalConstraintName As String, Optional ByRef JType As Integer = 0) As Integer
        Dim JctNum, ConstraintNum As Integer
        Dim NumJcts As Integer = 0
        For JctNum = 1 To GlobalDeclarations.MaxJctIndex
            If JType = 0 Or JType = JctObj(JctNum).JctType Then
                With JctObj(JctNum).SpecificJunctionType
                    If .JctHasConstraints Then
                        For ConstraintNum = 1 To .NumConstraints
                            If .ConstraintName(ConstraintNum) = LocalConstraintName Then
                                NumJcts = NumJcts + 1
                                Exit For
                            End If
                        Next
                    End If
                End With
            End If
        Next
        Return NumJcts
    End Function

    ''' <summary>
    ''' Copies the tree view that matches Index into LST_Summary, with the same arguments in each
    ''' case; an Index outside these four cases leaves the list unchanged.
    ''' </summary>
    Public Sub FillList(ByRef Index As GlobalDeclarations.optSummaryEnum)
        Select Case Index
            Case GlobalDeclarations.optSummaryEnum.optSummaryConstraints
                TransferTreeViewToListBox(TVW_Constraints, LST_Summary, 4, False)
            Case GlobalDeclarations.optSummaryEnum.optSummaryRangeSets
                TransferTreeViewToListBox(TVW_RangeSets, LST_Summary, 4, False)
            Case GlobalDeclarations.optSummaryEnum.optSummaryLinking
                TransferTreeViewToListBox(TVW_Links, LST_Summary, 4, False)
            Case GlobalDeclarations.optSummaryEnum.optSummaryCostDatabases
                TransferTreeViewToListBox(TVW_CostDBs, LST_Summary, 4, False)
        End Select
    End Sub

    ''' <summary>
    ''' Sets the context menu state from DiagramTree1's selection just before the menu is shown.
    ''' Tree-wide actions are always enabled. The parent-node submenu is emptied first so items from
    ''' an earlier opening are not kept.
    ''' </summary>
    Public Sub SetMenuText()
        mShowParentNodes.DropDownItems.Clear()
        mExpandAll.Enabled = True
        mExpandAllDetails.Enabled = True
        mCollapseAll.Enabled = True
        mCopyDatatoClipBoardTree.Enabled = True
        If DiagramTree1.Selection.Count = 0 Then
            mExpandNodeChildren.Enabled = False
            mExpandNodeChildrenDetail.Enabled = False
            mCollapseNodeChildren.Enabled = False
            mCopyDatatoClipBoardNode.Enabled = False
            mShowParentNodes.Enabled = False
        ElseIf DiagramTree1.Selection.Count = 1 Then
            ' With one node selected, expanding and collapsing children need outgoing nodes
            ' (NodesOut), while copying the node stays enabled either way.
            Dim SelNode As DiagramTreeNode = DirectCast(DiagramTree1.Selection.First, DiagramTreeNode)
            If SelNode.NodesOut.Count > 0 Then
                mExpandNodeChildren.Enabled = True
                mExpandNodeChildrenDetail.Enabled = True
                mCollapseNodeChildren.Enabled = True
                mCopyDatatoClipBoardNode.Enabled = True
                mShowParentNodes.Enabled = True
            Else
                mExpandNodeChildren.Enabled = False
                mExpandNodeChildrenDetail.Enabled = False
                mCollapseNodeChildren.Enabled = False
                mCopyDatatoClipBoardNode.Enabled = True
                mShowParentNodes.Enabled = False
            End If
            ' A submenu item is built for each detail from index 1 upward; the detail at index 0
            ' gets none, so the submenu needs at least two details. Each item shows the type name
            ' of the detail's parent tree node and the detail text, and keeps the detail in its
            ' Tag for DetailItemClick.
            If SelNode.Details.Count > 1 Then
                mShowParentNodes.Enabled = True
                For DetailIndex As Integer = 1 To SelNode.Details.Count - 1
                    Dim DetailItem As DiagramTreeNodeDetailItem = SelNode.Details(DetailIndex)
                    Dim DetailMenuItem As New ToolStripMenuItem
                    DetailMenuItem.Text = DiagramTreeModule.GetTreeNodeTypeEnumNameString(DetailItem.ParentDiagramTreeNode.TreeNodeType) & ": " & DetailItem.Text
                    DetailMenuItem.Tag = DetailItem
                    AddHandler DetailMenuItem.Click, AddressOf DetailItemClick
                    mShowParentNodes.DropDownItems.Add(DetailMenuItem)
                Next
            Else
                mShowParentNodes.Enabled = False
            End If
            ' Single selection: "Nodes " in each caption becomes "Node ", and a caption that is
            ' already singular is left as it is.
            mExpandNodeChildren.Text = mExpandNodeChildren.Text.Replace("Nodes ", "Node ")
            mExpandNodeChildrenDetail.Text = mExpandNodeChildrenDetail.Text.Replace("Nodes ", "Node ")
            mCollapseNodeChildren.Text = mCollapseNodeChildren.Text.Replace("Nodes ", "Node ")
        Else
            mExpandNodeChildren.Enabled = True
            mExpandNodeChildrenDetail.Enabled = True
            mCollapseNodeChildren.Enabled = True
            mCopyDatatoClipBoardNode.Enabled = True
            mShowParentNodes.Enabled = False
            ' Several nodes selected: node actions apply to each of them, the parent-node submenu
            ' is off, and captions turn plural. A caption already holding "Nodes " is not changed
            ' again, since "Nodes " has no "Node " followed by a space.
            mExpandNodeChildren.Text = mExpandNodeChildren.Text.Replace("Node ", "Nodes ")
            mExpandNodeChildrenDetail.Text = mExpandNodeChildrenDetail.Text.Replace("Node ", "Nodes ")
            mCollapseNodeChildren.Text = mCollapseNodeChildren.Text.Replace("Node ", "Nodes ")
        End If
    End Sub

    ''' <summary>
    ''' Handles a parent-node submenu item: the detail stored in the item's Tag is passed to
    ''' SelectandShowNodes along with its parent node. An item whose Tag is not a
    ''' DiagramTreeNodeDetailItem does nothing.
    ''' </summary>
    Private Sub DetailItemClick(sender As Object, e As EventArgs)
        Dim ClickedMenuItem As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        If TypeOf ClickedMenuItem Is ToolStripMenuItem Then
            Dim DetailItem As DiagramTreeNodeDetailItem = TryCast(ClickedMenuItem.Tag, DiagramTreeNodeDetailItem)
            If DetailItem IsNot Nothing Then
                DiagramTree1.Doc.SelectandShowNodes(CType(DetailItem.ParentNode, DiagramTreeNode), DetailItem.ParentDiagramTreeNode)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any mouse press stops the flash timer. A left press on empty space, where PickObject finds
    ''' nothing, clears the selection and sets the tool to DiagramTreePanTool; MouseUp puts
    ''' DefaultTool back, so that tool lasts only until the button is released.
    ''' </summary>
    Private Sub DiagramTree1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DiagramTree1.MouseDown

        DiagramTree1.TimerFlash.Stop()
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            Dim obj As GoObject = DiagramTree1.PickObject(True, True, DiagramTree1.LastInput.DocPoint, True)
            If obj Is Nothing Then
                DiagramTree1.Tool = New DiagramTreePanTool(DiagramTree1)
                DiagramTree1.Selection.Clear()
            End If
        End If

        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            'find if on a shape
            'if not then return a normal unclicked event

        End If

    End Sub
    Private Sub DiagramTree1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DiagramTree1.MouseUp
        DiagramTree1.Tool = DiagramTree1.DefaultTool
    End Sub
    ''' <summary>
    ''' Zooms around the cursor, and ignores wheel turns while a button is held. The new scale is
    ''' DocScale times 1 + Delta / 2400: a notch of 120 multiplies by 1.05 and -120 by 0.95. The
    ''' result is clamped to at most 2.0 and at least 0.00000001.
    ''' </summary>
    Private Sub DiagramTree1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DiagramTree1.MouseWheel

        If e.Button <> MouseButtons.None Then Return
        Dim vw As GoView = DiagramTree1
        Dim lastInput As GoInputEventArgs = vw.LastInput
        Dim tlc As PointF = vw.DocPosition

        Dim siz As Single = vw.DocScale * (1.0! + (lastInput.Delta / 2400.0!))
        If siz > 2.0F Then
            siz = 2.0F
        End If

        If siz < 0.00000001 Then
            siz = 0.00000001
        End If
        vw.DocScale = siz
        ' Keeps the document point under the cursor fixed. DocPoint was read at the old scale, and
        ' newloc is where the same view point lands at the new scale, so the position shifts by
        ' their difference. Example: cursor at doc (100, 50) maps to (95, 48) after zooming in, so
        ' DocPosition moves by (5, 2).
        Dim newloc As PointF = vw.ConvertViewToDoc(lastInput.ViewPoint)

        vw.DocPosition = New PointF(tlc.X + lastInput.DocPoint.X - newloc.X, tlc.Y + lastInput.DocPoint.Y - newloc.Y)
        ' Brings the zoom track and caption in line with the new scale.
        ZoomEnd(DiagramTree1)

    End Sub
    ''' <summary>
    ''' Handles clicks on node parts inside a BeginUpdate/EndUpdate pair. The expand/collapse image
    ''' and the detail image both clear the document, change the clicked image's parent node, then
    ''' lay the document out again; clicking a detail item itself changes nothing.
    ''' </summary>
    Private Sub DiagramTree1_ObjectSingleClicked(ByVal sender As Object, ByVal e As Northwoods.Go.GoObjectEventArgs) Handles DiagramTree1.ObjectSingleClicked

        DiagramTree1.TimerFlash.Stop()
        DiagramTree1.BeginUpdate()

        If TypeOf e.GoObject Is DiagramTreeNodeImageExpandCollapseNodes Then
            'collapse/close mutiple times by closing all and then opening up just the relevent tree
            DiagramTree1.Doc.Clear()
            DiagramTree1.ExpandCollapseNode(DirectCast(e.GoObject.Parent, DiagramTreeNode), DiagramTreeNode.ExpandOrCollapseDetailEnum.None)
            DiagramTree1.Doc.Layout()
        ElseIf TypeOf e.GoObject Is DiagramTreeNodeDetailItem Then
        ElseIf TypeOf e.GoObject Is DiagramTreeNodeImageDetail Then
            DiagramTree1.Doc.Clear()
            DirectCast(e.GoObject.Parent, DiagramTreeNode).ExpandorCollapseDetail(DiagramTreeNode.ExpandOrCollapseDetailEnum.Toggle)
            DiagramTree1.Doc.Layout()
        End If

        DiagramTree1.EndUpdate()
    End Sub

    ''' <summary>
    ''' The parent-node item opens a submenu whose items have their own handlers, so it is ignored
    ''' here. The selection is copied into lstNodes before Doc.Clear so the same objects can be
    ''' selected again after Doc.Layout at the end.
    ''' </summary>
    Private Sub mDiag_ItemClicked(sender As Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mDiag.ItemClicked
        If e.ClickedItem.Name = mShowParentNodes.Name Then Return
        'load up the selected nodes
        Dim lstNodes As New List(Of GoObject)
        For Each d As GoObject In DiagramTree1.Selection
            lstNodes.Add(d)
        Next

        DiagramTree1.Doc.Clear()

        Select Case e.ClickedItem.Name
            Case mExpandAll.Name
                DiagramTree1.ExpandCollapseNodesAll(True, DiagramTreeNode.ExpandOrCollapseDetailEnum.None)
            Case mExpandAllDetails.Name
                DiagramTree1.ExpandCollapseNodesAll(True, DiagramTreeNode.ExpandOrCollapseDetailEnum.Expand)
            Case mCollapseAll.Name
                DiagramTree1.ExpandCollapseNodesAll(False, DiagramTreeNode.ExpandOrCollapseDetailEnum.Collapse)
            ' Expanding children passes Collapse for details, so only the child nodes open; the
            ' Detail variant below also expands details.
            Case mExpandNodeChildren.Name
                For Each g As GoObject In lstNodes
                    If TypeOf g Is DiagramTreeNode Then
                        DiagramTree1.ExpandNodes(DirectCast(g, DiagramTreeNode), DiagramTreeNode.ExpandOrCollapseDetailEnum.Collapse)
                    End If
                Next
            Case mExpandNodeChildrenDetail.Name
                For Each g As GoObject In lstNodes
                    If TypeOf g Is DiagramTreeNode Then
                        DiagramTree1.ExpandNodes(DirectCast(g, DiagramTreeNode), DiagramTreeNode.ExpandOrCollapseDetailEnum.Expand)
                    End If
                Next
            Case mCollapseNodeChildren.Name
                For Each g As GoObject In lstNodes
                    If TypeOf g Is DiagramTreeNode Then
                        DiagramTree1.CollapseNodes(DirectCast(g, DiagramTreeNode), DiagramTreeNode.ExpandOrCollapseDetailEnum.Collapse)
                    End If
                Next
            ' Each selected node's text goes into one StringBuilder, starting at its own
            ' TreeLevel, and the whole text goes on the clipboard; objects in the selection that
            ' are not nodes are skipped.
            Case mCopyDatatoClipBoardNode.Name
                Dim sb1 As New StringBuilder
                For Each g As GoObject In lstNodes
                    Dim r As DiagramTreeNode = TryCast(g, DiagramTreeNode)
                    If r IsNot Nothing Then
                        BuildNodeString(r, sb1, r.TreeLevel)
                    End If
                Next
                System.Windows.Forms.Clipboard.SetText(sb1.ToString)
            ' Copies the whole tree's text from BuildTreeData, whatever is selected.
            Case mCopyDatatoClipBoardTree.Name
                Dim str1 As String = BuildTreeData()
                System.Windows.Forms.Clipboard.SetText(str1)
        End Select

        DiagramTree1.Doc.Layout()

        For Each r As GoObject In lstNodes
            DiagramTree1.Selection.Add(r)
        Next

    End Sub

    ''' <summary>
    ''' SetMenuText runs before each show so enabled items, captions and the parent-node submenu
    ''' match the current selection; the menu opens at the cursor's screen position.
    ''' </summary>
    Private Sub DiagramTree1_ShowContextMenuEvent() Handles DiagramTree1.ShowContextMenuEvent

        SetMenuText()
        mDiag.Show(System.Windows.Forms.Cursor.Position)


    End Sub


#Region "Zoom"
    ''' <summary>
    ''' Fit rescales to the whole document and, unlike other zoom values, skips recentring on the
    ''' selection.
    ''' </summary>
    Private Sub tb_ZoomFit_Click(sender As Object, e As EventArgs)
        DoZoom("Fit", DiagramTree1)
    End Sub

    ''' <summary>
    ''' Sets the view's scale from a zoom string. Presets give fixed scales, and "Fit" recomputes
    ''' the document bounds before rescaling so they match the current contents. Other text is read
    ''' as a percentage: "150" gives 1.5. "0" zooms out by 10%, and "2" grows the scale by 10% while
    ''' it is below 0.01 but otherwise sets 0.02. Text CSng cannot parse raises an error that the
    ''' inner Try drops, leaving the scale as it was. The outer Try drops any other error.
    ''' </summary>
    Public Sub DoZoom(ByVal Zoom As String, vw As GoView)
        Try


            Select Case Zoom
                Case "100%"
                    vw.DocScale = 1.0
                Case "75%"
                    vw.DocScale = 0.75
                Case "50%"
                    vw.DocScale = 0.5
                Case "25%"
                    vw.DocScale = 0.25
                Case "Fit"
                    vw.Document.Bounds = vw.ComputeDocumentBounds
                    vw.RescaleToFit()
                Case Else
                    If Zoom = "0" Then
                        vw.DocScale = vw.DocScale * (0.9)
                    Else
                        Try
                            If Zoom = "2" And vw.DocScale < 0.01F Then
                                vw.DocScale = vw.DocScale * (1.1)
                            Else
                                vw.DocScale = CSng(Zoom) / 100
                            End If
                        Catch ex As Exception
                        End Try
                    End If
            End Select

            ' Every path, a failed parse included, goes through ZoomEnd, then recentres on the
            ' selection at the new scale unless the zoom was "Fit".
            ZoomEnd(vw)

            Try
                If vw.Selection.Count > 0 And Zoom <> "Fit" Then
                    AFTSetCenter(DiagramTree1, AFTDiagram.AFTSetCenterEnum.SelectionNoRescale, New Point(0, 0))
                End If
            Catch ex As Exception
            End Try

            DiagramTree1.Invalidate()

            Return
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Shows the view's scale as a whole percentage in tbiZoomGlobalTrack and tbiZoom100.
    ''' tb_ZoomGlobalTrackEnable is False while EditValue is set, so the track's own change handling
    ''' does not run again. It is set back to True on both the normal path and the error path.
    ''' </summary>
    Public Sub ZoomEnd(vw As GoView)

        Try

            Try
                'disable the event handler to avoid recursive calls by the spinEdit control
                tb_ZoomGlobalTrackEnable = False

                ' Scales below 0.01 show as 1. Otherwise the value is CInt of the scale times 100,
                ' which rounds, so 0.756 gives 76. It is written only when it differs, so an
                ' unchanged value leaves the control alone.
                If vw.DocScale < 0.01 Then
                    tbiZoomGlobalTrack.EditValue = 1
                Else
                    If tbiZoomGlobalTrack.EditValue <> CInt(vw.DocScale * 100) Then
                        tbiZoomGlobalTrack.EditValue = CInt(vw.DocScale * 100)
                    End If
                End If

                tb_ZoomGlobalTrackEnable = True 'to avoid recursive calls by the spinEdit control restore the  condition same as before

            Catch ex As Exception
                tb_ZoomGlobalTrackEnable = True 'to avoid recursive calls by the spinEdit control restore the  condition same as before
            End Try

        Finally
        End Try

        ' Track values below 0.01 go through RoundNumber for the caption; others show as a whole
        ' number with "%".
        If tbiZoomGlobalTrack.EditValue < 0.01F Then
            tbiZoom100.Caption = RoundNumber(tbiZoomGlobalTrack.EditValue, 1, 2) & "%"
        Else
            tbiZoom100.Caption = CStr(CInt(tbiZoomGlobalTrack.EditValue)) & "%"
        End If

        ' The document bounds are updated for DiagramTree1, whichever view was passed in.
        DiagramTree1.Doc.UpdateDocumentBounds(Nothing)

    End Sub
    ''' <summary>
    ''' Moves the view to a centre point according to centerType. Selection and SelectionNoRescale
    ''' return at once when nothing is selected, and both take their centre from Centerf of
    ''' Vw.Bounds.
    ''' </summary>
    Public Sub AFTSetCenter(ByVal Vw As GoView, ByVal centerType As AFTDiagram.AFTSetCenterEnum, ByVal p As PointF)
        'this set center without rescaling. So if dispay=50% when set center is come through with this displaying,
        'it still displays 50% but moves so the center is
        Select Case centerType
            Case AFTDiagram.AFTSetCenterEnum.All
                Vw.RescaleToFit()
            Case AFTDiagram.AFTSetCenterEnum.Selection
                If Vw.Selection.Count = 0 Then
                    Return
                End If
                Vw.ComputeDocumentBounds()
                Dim b1 As PointF = Centerf(Vw.Bounds)
                ' h holds the form width over the view width, and w the form height over the view
                ' height; the smaller is used and capped at 1. Example: a form of 800 by 600 and a
                ' view of 1000 by 500 give h 0.8 and w 1.2, so the scale is 0.8. A view smaller
                ' than the form in both directions gives 1.
                Dim h As Single = CSng(Me.Width / (Vw.Bounds.Right - Vw.Bounds.Left))
                Dim w As Single = CSng(Me.Height / (Vw.Bounds.Bottom - Vw.Bounds.Top))
                Dim s As Single
                If h < w Then
                    s = h
                Else
                    s = w
                End If
                If s > 1 Then s = 1 'max zoom is then 100%
                Vw.RescaleWithCenter(s, b1)

            Case AFTDiagram.AFTSetCenterEnum.SelectionNoRescale
                If Vw.Selection.Count = 0 Then
                    Return
                End If
                Vw.ComputeDocumentBounds()
                Dim b1 As PointF = Centerf(Vw.Bounds)
                ' Keeps the current DocScale and only moves the centre, which is how DoZoom uses
                ' it.
                Vw.RescaleWithCenter(Vw.DocScale, b1)
            ' Centres on the given point p at the current scale.
            Case AFTDiagram.AFTSetCenterEnum.Point
                Vw.ComputeDocumentBounds()
                Dim i As Integer = Vw.Bounds.Right ' these lines are here to bypass a bug that is fixed in v3.01
                Vw.RescaleWithCenter(Vw.DocScale, p)
        End Select

    End Sub
    ''' <summary>
    ''' Passes "100" without a percent sign, so DoZoom takes the percentage branch: 100 / 100 gives
    ''' a scale of 1.0, then it recentres on any selection.
    ''' </summary>
    Private Sub tb_Zoom100_Click(sender As Object, e As EventArgs)

        DoZoom("100", DiagramTree1)
    End Sub

#End Region

    ''' <summary>
    ''' Prints a copy of the diagram through a separate AFTDiagram, so the visible view is not used
    ''' for printing. View objects and the background layer are set to print. The page setup comes
    ''' from the first entry of PrintPageConfigs, and its ExportAs is set to None before Print.
    ''' </summary>
    Private Sub tbPrintPreview_Click(sender As Object, e As EventArgs)
        'do same as Form1 in the memory
        Dim doc As New AFTDiagram
        doc.Document = DiagramTree1.Document.Copy
        doc.Name = "DiagramWS"
        doc.PrintsViewObjects = True
        doc.BackgroundLayer.AllowPrint = True
        Dim theGrid As New GoImage
        doc.AFTPageConfiguration = PrintPageConfigs(1).Clone
        doc.AFTPageConfiguration.ExportAs = ExportEnum.None
        doc.Print()
    End Sub

#Region "Toolbar Buttons"
    ''' <summary>
    ''' These toolbar handlers differ only in the detail mode they pass: None for plain expansion,
    ''' Expand to open details too, and Collapse when collapsing the tree.
    ''' </summary>
    Private Sub tbExpandTree_Click(sender As Object, e As EventArgs)
        ExpandTree(DiagramTreeNode.ExpandOrCollapseDetailEnum.None)
    End Sub

    Private Sub tbExpandNode_Click(sender As Object, e As EventArgs)
        ExpandNode(DiagramTreeNode.ExpandOrCollapseDetailEnum.None)
    End Sub

    Private Sub tbCollapse_Click(sender As Object, e As EventArgs)
        CollapseTree(DiagramTreeNode.ExpandOrCollapseDetailEnum.Collapse)
    End Sub
    Private Sub tbExpandNodeAndDetail_Click(sender As Object, e As EventArgs)
        ExpandNode(DiagramTreeNode.ExpandOrCollapseDetailEnum.Expand)
    End Sub


#End Region


#End Region

End Class
