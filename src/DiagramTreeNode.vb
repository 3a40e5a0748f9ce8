' Defines a GoDiagram text node for a tree diagram. Each node keeps its own parent and child
' lists, and its type picks an icon and decides whether it has a detail panel. It also owns three
' child images: the type icon, the node expand/collapse icon and the detail chevron. Hiding a node
' through Visible cascades down the NodesOut lists and hides its outgoing links.
' AddParentConnectionsToNode attaches the detail items as hidden child objects, which
' ExpandorCollapseDetail later positions and shows by growing the node below its fixed-height
' header.
Option Explicit On
Option Strict On


Imports Northwoods.Go
Imports System.Drawing.Drawing2D

<Serializable()> _
Friend Class DiagramTreeNode
    Inherits GoTextNode

    ''' <summary>
    ''' Child nodes one level down; SetChildrenVisible and the Visible setter walk this list, and a
    ''' non-empty list gives a hidden node the plus icon.
    ''' </summary>
    Friend Property NodesOut As List(Of DiagramTreeNode) = New List(Of DiagramTreeNode)
    ''' <summary>
    ''' Parent nodes; Path follows only the first entry, so a node with several parents gets the
    ''' path through NodesIn(0).
    ''' </summary>
    Friend Property NodesIn As List(Of DiagramTreeNode) = New List(Of DiagramTreeNode)
    ''' <summary>
    ''' Detail items shown under the header; the first one takes its own DetailHeight and every
    ''' later one takes DetailParentNodeHeight, as laid out in ExpandorCollapseDetail.
    ''' </summary>
    Friend Property Details As List(Of DiagramTreeNodeDetailItem) = New List(Of DiagramTreeNodeDetailItem)

    Friend Property TreeNodeType As DiagramTreeNodeTypeEnum
    Friend Property TreeLevel As NodeLevel
    Friend Property Key As String = ""
    Friend Property RootNodeType As DiagramTreeNodeTypeEnum = DiagramTreeNodeTypeEnum.TreenodeTypeNone

    ''' <summary>
    ''' Set from the constructor's IncludeInCount argument.
    ''' </summary>
    Friend Property Counted As Boolean = False
    Friend Property TextCount As String = ""
    Friend Property TextWithoutCount As String = ""
    ''' <summary>
    ''' Set by the constructor for the types that have a detail panel; only then is the detail
    ''' chevron image added as a child.
    ''' </summary>
    Friend Property HasDetails As Boolean = False
    ''' <summary>
    ''' Cleared by the Visible setter whenever the node is hidden.
    ''' </summary>
    Friend Property ExpandedNodes As Boolean = False
    ''' <summary>
    ''' Set and cleared by ExpandorCollapseDetail when the detail items are shown or hidden.
    ''' </summary>
    Friend Property ExpandedDetail As Boolean = False

    Friend Property TreeNode As TreeNode

    'I'm using a key-unique to "key" the dictionary uniquely (since the key came from different databases across SQL and Access
    '    There is a slight chance I might have the same key for different DiagramTreeNodeTypeEnum's
    '    done so for multi-select....

    Friend ReadOnly Property KeyUnique As Object
        Get
            ' For example, a type converting to "4" with Key "17" gives "4-17".
            Return CType(TreeNodeType, String) & "-" & Key.ToString()
        End Get
    End Property

    ''' <summary>
    ''' Height given to each detail item after the first; it is also the unit used to size the
    ''' expanded node.
    ''' </summary>
    Friend Property DetailParentNodeHeight As Integer = 18
    ''' <summary>
    ''' Height of the collapsed node; it matches the Label height set in the constructor and the
    ''' fixed 22 that Paint uses for the header outline, so those values must change together.
    ''' </summary>
    Friend Property HeaderHeight As Integer = 22

    ''' <summary>
    ''' Lets the base class draw first, then outlines on top: one rectangle around the 22-pixel
    ''' header and one around the full bounds, so an expanded node shows a divider under its header.
    ''' </summary>
    Overloads Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal view As GoView)
        MyBase.Paint(g, view)
        g.CompositingQuality = CompositingQuality.HighQuality
        g.InterpolationMode = InterpolationMode.HighQualityBilinear

        ' Width 0 gives the thinnest GDI+ line; a selected node switches to the view's primary
        ' selection color at width 2.
        Using p As Pen = New Pen(Color.Silver, 0)
        If view.Selection.Contains(Me) Then
            p.Color = view.PrimarySelectionColor
            p.Width = 2
        End If
        g.DrawRectangle(p, Left, Top, Width, 22)
        g.DrawRectangle(p, Left, Top, Width, Height)
        End Using

    End Sub

    ''' <summary>
    ''' Builds the name from this node upward by prepending each first parent's Text and a slash;
    ''' for a chain A -&gt; B -&gt; C, C.Path is "A/B/C", and a node with no parents returns just
    ''' its own Text.
    ''' </summary>
    Friend ReadOnly Property Path() As String
        Get
            Dim p As String = Me.Text
            Dim n As DiagramTreeNode = Nothing
            If Me.NodesIn.Count > 0 Then
                n = Me.NodesIn(0)
            End If
            Do Until n Is Nothing
                p = n.Text & "/" & p
                If n.NodesIn.Count > 0 Then
                    n = n.NodesIn(0)
                Else
                    n = Nothing
                End If
            Loop

            Return p
        End Get
    End Property

    ''' <summary>
    ''' Asks the view to show its own context menu before returning the base menu; the view must be
    ''' a DiagramTreeView or the cast throws InvalidCastException.
    ''' </summary>
    Overloads Overrides Function GetContextMenu(ByVal view As GoView) As GoContextMenu
        CType(view, DiagramTreeView).ShowContextMenu()
        Return MyBase.GetContextMenu(view)
    End Function

    ''' <summary>
    ''' Stores the key, count flag and type, then creates the three child images before choosing the
    ''' icon, because the Select Case writes through Image, which returns mImage.
    ''' </summary>
    Sub New(ByVal TNodeType As DiagramTreeNodeTypeEnum, Optional ByVal sKey As String = "",
            Optional ByVal IncludeInCount As Boolean = False)

        Me.Key = sKey
        Me.Counted = IncludeInCount
        Me.TreeNodeType = TNodeType

        ' The label is single-line with wrapping and keeps a fixed 22 height, matching
        ' HeaderHeight.
        Me.Shadowed = False
        Me.Resizable = True

        Me.Label.Alignment = 32
        Me.Label.ResizesRealtime = False
        Me.Label.AutoRescales = False
        Me.Label.Multiline = False
        Me.Label.Wrapping = True
        Me.Label.Height = 22

        ' All three child images are made non-selectable, non-movable and non-resizable, so clicks
        ' and drags act on the node itself.
        mImage = New DiagramTreeNodeImage()
        mImage.Selectable = False
        mImage.Movable = False
        mImage.Resizable = False
        mImage.ResizesRealtime = False
        mImage.AutoRescales = False

        mImageExpandCollapseNodes = New DiagramTreeNodeImageExpandCollapseNodes()
        mImageExpandCollapseNodes.Selectable = False
        mImageExpandCollapseNodes.Movable = False
        mImageExpandCollapseNodes.Resizable = False
        mImageExpandCollapseNodes.ResizesRealtime = False
        mImageExpandCollapseNodes.AutoRescales = False

        mImageExpandCollapseDetail = New DiagramTreeNodeImageDetail()
        mImageExpandCollapseDetail.Selectable = False
        mImageExpandCollapseDetail.Movable = False
        mImageExpandCollapseDetail.Resizable = False
        mImageExpandCollapseDetail.ResizesRealtime = False
        mImageExpandCollapseDetail.AutoRescales = False

        ' Keeps the current font family but forces size 10.
        Me.Label.Font = New Font(Me.Label.Font.FontFamily.Name, 10)

        ' Picks the type icon; cases that set HasDetails get the detail chevron added below, and
        ' types not listed keep a null image until the arrow fallback.
        Select Case Me.TreeNodeType
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeCandidateSet
                Me.Image.Image = My.Resources.Sizing_16x16_CandSets
                Me.HasDetails = True
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeCandidateSets
                Me.Image.Image = My.Resources.Sizing_16x16_CandSets
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeCommonSizeGroup
                Me.Image.Image = My.Resources.OptSumry_LinkedPipes
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeCommonSizeGroupNotIn
                ' ToBitmap is used where the resource is an Icon; the other resources are assigned
                ' directly as images.
                Me.Image.Image = My.Resources.COSTDB_LinkError.ToBitmap
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeCommonSizeGroups
                Me.Image.Image = My.Resources.OptSumry_LinkedPipes
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeControlValve
                Me.Image.Image = My.Resources.ti_tb_Optimization_ControlValveParameters
                Me.HasDetails = True
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeDatabase
                Me.Image.Image = My.Resources.Sizing_16x16_CostDBs
                Me.HasDetails = True
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeDatabaseEnergyCosts
                Me.Image.Image = My.Resources.OptSumry_EnergyCost
                Me.HasDetails = True
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeDatabaseFittingLossCosts
                Me.Image.Image = My.Resources.COSTDB_AddLossCost.ToBitmap
                Me.HasDetails = True
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeDatabaseJunctionCosts
                Me.Image.Image = My.Resources.COSTDB_JctCost.ToBitmap
                Me.HasDetails = True
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeDatabasePipeCosts
                Me.Image.Image = My.Resources.COSTDB_PipeCost.ToBitmap
                Me.HasDetails = True
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeDatabases
                Me.Image.Image = My.Resources.Sizing_16x16_CostDBs
                Me.HasDetails = True
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeDesignRequirementsControlValve
                Me.Image.Image = My.Resources.COSTDB_CVConstraints.ToBitmap
                Me.HasDetails = True
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeDesignRequirementsControlValves
                Me.Image.Image = My.Resources.COSTDB_CVConstraints.ToBitmap
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeDesignRequirementsGeneralJunction
                Me.Image.Image = My.Resources.COSTDB_JctConstraints.ToBitmap
                Me.HasDetails = True
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeDesignRequirementsGeneralJunctions
                Me.Image.Image = My.Resources.COSTDB_JctConstraints.ToBitmap
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeDesignRequirementsPipe
                Me.Image.Image = My.Resources.COSTDB_PipeConstraints.ToBitmap
                Me.HasDetails = True
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeDesignRequirementsPipes
                Me.Image.Image = My.Resources.COSTDB_PipeConstraints.ToBitmap
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeDesignRequirementsPump
                Me.Image.Image = My.Resources.COSTDB_PumpConstraints.ToBitmap
                Me.HasDetails = True
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeDesignRequirementsPumps
                Me.Image.Image = My.Resources.COSTDB_PumpConstraints.ToBitmap
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeGeneralJunction
                Me.Image.Image = My.Resources.OptSumry_Junction
                Me.HasDetails = True
            Case DiagramTreeNodeTypeEnum.TreeNodeTypePipe
                Me.Image.Image = My.Resources.OptSumry_Pipe
                Me.HasDetails = True
            Case DiagramTreeNodeTypeEnum.TreeNodeTypePump
                Me.Image.Image = My.Resources.COSTDB_Pump.ToBitmap
                Me.HasDetails = True
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeRootSizeCostAssign
                Me.Image.Image = My.Resources.Sizing_16x16_SizeCost
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeRootCandidateSets
                Me.Image.Image = My.Resources.Sizing_16x16_CandSets
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeRootDesignRequirements
                Me.Image.Image = My.Resources.Sizing_16x16_DesignReq
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeRootAssignedCostDatabases
                Me.Image.Image = My.Resources.Sizing_16x16_CostDBs
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeRootPipes
                Me.Image.Image = My.Resources.OptSumry_LinkedPipes
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeRootGeneralInfo
                Me.Image.Image = My.Resources.aft16_Table_Of_Contents
                Me.HasDetails = True
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeSizeCost
                Me.Image.Image = My.Resources.Sizing_16x16_SizeCost
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeSizeCostAutoSizeInclude
                Me.Image.Image = My.Resources.Sizing_16x16_SizeCost
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeSizeCostAutoSizeIncludeWhenChanged
                Me.Image.Image = My.Resources.Sizing_16x16_SizeCost
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeSizeCostNoSizeExclude
                Me.Image.Image = My.Resources.aft16_warning_YellowCircle
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeSizeCostNoSizeInclude
                Me.Image.Image = My.Resources.Sizing_16x16_Cost
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeMaxCostGroup
                Me.Image.Image = My.Resources.Sizing_16x16_Cost
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeMaxCostGroupsPump
                Me.Image.Image = My.Resources.Sizing_16x16_Cost
            Case DiagramTreeNodeTypeEnum.TreeNodeTypeMaxCostGroupsControlValve

                Me.Image.Image = My.Resources.Sizing_16x16_Cost
        End Select

        'Bug 5280:  so I can make this 32 by 32 pixels if I need to.
        If Me.Image.Image Is Nothing Then Me.Image.Image = My.Resources.aft16_Arrow_Blue_Right_2

        ' For types without details, ImageExpandCollapseDetail is still created but is never part
        ' of the node.
        Me.Add(mImage)
        Me.Add(mImageExpandCollapseNodes)
        If Me.HasDetails Then
            Me.Add(mImageExpandCollapseDetail)
        End If
    End Sub

    ''' <summary>
    ''' Changes only the direct children in node.NodesOut. Hiding still reaches the whole subtree,
    ''' because each child's Visible setter calls this again, while showing stops one level down.
    ''' </summary>
    Sub SetChildrenVisible(ByVal node As DiagramTreeNode, ByVal visible As Boolean)
        For Each cnode As DiagramTreeNode In node.NodesOut
            cnode.Visible = visible
        Next
    End Sub

    Public Overrides Property Visible() As Boolean
        Get
            Return MyBase.Visible
        End Get
        Set(ByVal value As Boolean)
            ' Printable follows Visible, so hidden nodes are left out of printing.
            MyBase.Visible = value
            MyBase.Printable = value

            ' Showing a node changes nothing else. Hiding also hides outgoing links and children,
            ' sets the expand icon to plus when children exist (or to none otherwise), and marks
            ' the node collapsed.
            If Not value Then
                Dim node As DiagramTreeNode = Me
                ' Each destination link must be a DiagramTreeNodeLink, because the typed For Each
                ' casts every one.
                For Each link As DiagramTreeNodeLink In Me.DestinationLinks
                    link.Visible = False
                Next

                SetChildrenVisible(node, False)

                If NodesOut.Count > 0 Then
                    ImageExpandCollapseNodes.Image = My.Resources.aft16_plus_dia
                Else
                    ImageExpandCollapseNodes.Image = Nothing
                End If

                ExpandedNodes = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Attaches each detail item as a child object of this node, hidden, non-printable and fixed in
    ''' place, so ExpandorCollapseDetail only has to position and show them.
    ''' </summary>
    Sub AddParentConnectionsToNode()
        Dim ip As Integer = 0
        For Each detailNode As DiagramTreeNodeDetailItem In Details
            detailNode.Visible = False
            detailNode.Printable = False
            detailNode.Selectable = False
            detailNode.Movable = False
            detailNode.Resizable = False
            Me.Add(detailNode)
        Next

    End Sub

    ''' <summary>
    ''' None does nothing; Toggle collapses when the first detail item is visible and expands
    ''' otherwise; Expand and Collapse force that state.
    ''' </summary>
    Public Enum ExpandOrCollapseDetailEnum
        None
        Toggle
        Expand
        Collapse
    End Enum

    ''' <summary>
    ''' Does nothing when Details is empty.
    ''' </summary>
    Public Sub ExpandorCollapseDetail(ByVal ExpandOrCollapse As ExpandOrCollapseDetailEnum)
        Dim i As Integer
        If ExpandOrCollapse = ExpandOrCollapseDetailEnum.None Then

        Else
            i = 0
            If Details.Count > 0 Then
                ' Collapse branch: taken for Collapse, or for Toggle when the first item is
                ' showing; Expand never enters it.
                If (Details(0).Visible Or ExpandOrCollapse = ExpandOrCollapseDetailEnum.Collapse) And ExpandOrCollapse <> ExpandOrCollapseDetailEnum.Expand Then
                    For Each detailnode As DiagramTreeNodeDetailItem In Details
                        ' Collapsed items are moved to the node's top with zero height, so they
                        ' add nothing to its bounds.
                        detailnode.Top = Top
                        detailnode.Visible = False
                        detailnode.Printable = False
                        detailnode.Height = 0
                    Next

                    ' The node shrinks back to the header, and the icons are placed 2 pixels below
                    ' the top.
                    BottomRightMargin = New SizeF(0, 0)

                    Height = HeaderHeight
                    Background.Height = HeaderHeight
                    Image.Top = Top + 2
                    Me.ImageExpandCollapseNodes.Top = Me.Top + 2
                    ImageExpandCollapseDetail.Image = My.Resources.AFT16_ChevronDblDown
                    ExpandedDetail = False
                ElseIf Not Details(0).Visible Or ExpandOrCollapse = ExpandOrCollapseDetailEnum.Expand Then

                    ' Expand branch: the first item sits right under the header at its own
                    ' DetailHeight, and each later item i sits at Top + HeaderHeight + i *
                    ' DetailParentNodeHeight plus the first item's extra height. With 22, 18 and a
                    ' first DetailHeight of 50, item 1 starts at Top + 72 and item 2 at Top + 90.
                    For i = 0 To Details.Count - 1
                        Details(i).FontSize = 8
                        If i = 0 Then
                            ' SetDetails must run before DetailHeight is read. If it yields no
                            ' strings and this is the only item, the method leaves early with
                            ' nothing shown, and the chevron and ExpandedDetail stay unchanged.
                            Me.Details(0).SetDetails()
                            If Me.Details.Count = 1 And Me.Details(i).DetailStrings.Count = 0 Then
                                Exit Sub
                            End If

                            Me.Details(i).Top = Me.Top + Me.HeaderHeight
                            Me.Details(0).Height = Me.Details(0).DetailHeight
                        Else
                            Me.Details(i).Top = Me.Top + HeaderHeight + i * DetailParentNodeHeight + (Details(0).DetailHeight - DetailParentNodeHeight)
                            Me.Details(i).Height = CInt(DetailParentNodeHeight)
                        End If
                        ' Inset one pixel on each side so the items sit inside the outline drawn
                        ' by Paint.
                        Me.Details(i).Left = Me.Left + 1
                        Me.Details(i).Width = Me.Width - 2
                        Me.Details(i).Visible = True
                        Me.Details(i).Printable = True
                    Next

                    ImageExpandCollapseDetail.Image = My.Resources.AFT16_ChevronDblUp
                    ExpandedDetail = True

                    ' Node height is the header plus all item heights; with three items in the
                    ' example above, 22 + 3 * 18 + (50 - 18) = 108. BottomRightMargin gets the
                    ' same sum without the header, 86.
                    If Details.Count = 1 Then
                        Height = HeaderHeight + Details(0).DetailHeight
                        Background.Height = HeaderHeight + Details(0).DetailHeight
                        BottomRightMargin = New SizeF(0, Details(0).DetailHeight)
                    Else
                        Height = HeaderHeight + (Details.Count * DetailParentNodeHeight) + (Details(0).DetailHeight - DetailParentNodeHeight)
                        Background.Height = HeaderHeight + (Details.Count * DetailParentNodeHeight) + (Details(0).DetailHeight - DetailParentNodeHeight)
                        BottomRightMargin = New SizeF(0, (Details.Count * DetailParentNodeHeight) + (Details(0).DetailHeight - DetailParentNodeHeight))
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' The setter only swaps the field; a replacement image is not added to the node's children.
    ''' </summary>
    Public Property Image As GoImage
        Get
            Return mImage
        End Get
        Set(ByVal value As GoImage)
            mImage = value
        End Set
    End Property
    Private mImage As GoImage

    Public Property ImageExpandCollapseNodes As DiagramTreeNodeImageExpandCollapseNodes
        Get
            Return mImageExpandCollapseNodes
        End Get
        Set(ByVal value As DiagramTreeNodeImageExpandCollapseNodes)
            mImageExpandCollapseNodes = value
        End Set
    End Property
    Private mImageExpandCollapseNodes As DiagramTreeNodeImageExpandCollapseNodes

    Public Property ImageExpandCollapseDetail As DiagramTreeNodeImageDetail
        Get
            Return mImageExpandCollapseDetail
        End Get
        Set(ByVal value As DiagramTreeNodeImageDetail)
            mImageExpandCollapseDetail = value
        End Set
    End Property
    Private mImageExpandCollapseDetail As DiagramTreeNodeImageDetail

    Private mInfoPanel As GoText
    Private myKind As NodeLevel = NodeLevel.LevelRoot
    Private myHighlit As Boolean = False

    ''' <summary>
    ''' Root-level nodes get an empty tooltip text; the others get the name
    ''' GetTreeNodeTypeEnumNameString returns for their type.
    ''' </summary>
    Public Overrides Function GetToolTip(ByVal view As Northwoods.Go.GoView) As String
        If Me.TreeLevel = NodeLevel.LevelRoot Then
            Return ""
        Else
            Return GetTreeNodeTypeEnumNameString(Me.TreeNodeType)
        End If
    End Function

End Class
