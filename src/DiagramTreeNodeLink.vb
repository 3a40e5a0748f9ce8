' Defines two link types for tree diagrams. One is an unselectable curved orthogonal connector
' with no arrowhead that routes around nodes. The other is a plain link that is easier to click.
Imports Northwoods.Go
Imports System.Drawing

<Serializable>
Class DiagramTreeNodeLink
    Inherits GoLink

    Public Sub New()
        Me.Selectable = False

        Me.HighlightPenColor = Color.Red
        Me.HighlightPenWidth = 5.0F

        Me.ToArrow = False
        Me.Orthogonal = True
        Me.Curviness = 100
        Me.Style = GoStrokeStyle.Curve
        Me.AvoidsNodes = True
    End Sub

    Public Overrides Property Visible As Boolean
        Get
            Return MyBase.Visible
        End Get
        Set(value As Boolean)
            MyBase.Visible = value
            ' Printability follows visibility, so hidden links are also left out when printing.
            MyBase.Printable = value
        End Set
    End Property

End Class

<Serializable>
Class DiagramTreeNodeRealLink
    Inherits GoLink

    Public Sub New()
    End Sub

    Public Overrides ReadOnly Property PickMargin As Single
        Get
            ' A 10-unit margin lets clicks near the line, not only on it, pick the link.
            Return 10
        End Get
    End Property
End Class
