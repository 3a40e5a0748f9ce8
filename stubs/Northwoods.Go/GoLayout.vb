' Stand-in for Northwoods GoDiagram (Northwoods.Go.Layout): GoLayoutTree and its option enumerations.

Namespace Northwoods.Go.Layout

    Public Enum GoLayoutTreeAlignment
        CenterSubtrees = 0
        CenterChildren = 1
        Start = 2
        [End] = 3
    End Enum

    Public Enum GoLayoutTreeArrangement
        Vertical = 0
        Horizontal = 1
        FixedRoots = 2
    End Enum

    Public Enum GoLayoutTreeCompaction
        None = 0
        Block = 1
    End Enum

    Public Enum GoLayoutTreeStyle
        Layered = 0
        LastParents = 1
        Alternating = 2
        RootOnly = 3
    End Enum

    ''' <summary>Settings for laying out a tree of nodes; Roots holds the nodes the trees start from.</summary>
    Public Class GoLayoutTree
        ''' <summary>
        ''' This stub only stores the settings and moves no node; the GoDiagram class arranges the
        ''' trees when PerformLayout is called.
        ''' </summary>
        Public Sub New()
        End Sub
        Public Property Document As GoDocument
        Public ReadOnly Property Roots As New GoCollection()
        Public Property Alignment As GoLayoutTreeAlignment = GoLayoutTreeAlignment.CenterChildren
        Public Property Arrangement As GoLayoutTreeArrangement = GoLayoutTreeArrangement.Vertical
        Public Property Compaction As GoLayoutTreeCompaction = GoLayoutTreeCompaction.Block
        Public Property Style As GoLayoutTreeStyle = GoLayoutTreeStyle.Layered
        Public Property Angle As Single
        Public Property NodeSpacing As Single = 20
        Public Property RowSpacing As Single = 50
    End Class

End Namespace
