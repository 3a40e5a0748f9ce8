' Stand-in for Northwoods GoDiagram (Northwoods.Go): GoNode and the ready-made nodes GoBasicNode, GoTextNode and GoButton.

Namespace Northwoods.Go

    ''' <summary>A group that represents one node of a graph; links attach to its ports.</summary>
    <Serializable()> Public Class GoNode
        Inherits GoGroup
        Implements IGoNode

        Private mText As String = ""

        Public Sub New()
        End Sub

        Public ReadOnly Property GoObject As GoObject Implements IGoNode.GoObject
            Get
                Return Me
            End Get
        End Property

        Public Overridable Property Text As String
            Get
                Return mText
            End Get
            Set(value As String)
                mText = value
            End Set
        End Property

        Public Property ToolTipText As String

        Public Property UserFlags As Integer

        Friend Function Ports() As List(Of GoPort)
            Dim l As New List(Of GoPort)
            CollectPorts(Me, l)
            Return l
        End Function

        Private Shared Sub CollectPorts(g As GoGroup, l As List(Of GoPort))
            For Each c As GoObject In g.Children
                If TypeOf c Is GoPort Then l.Add(CType(c, GoPort))
                If TypeOf c Is GoGroup AndAlso Not TypeOf c Is IGoNode Then CollectPorts(CType(c, GoGroup), l)
            Next
        End Sub

        Public ReadOnly Property Links As GoNodeLinkEnumerator Implements IGoNode.Links
            Get
                Return New GoNodeLinkEnumerator(Ports().SelectMany(Function(p) p.Links))
            End Get
        End Property

        Public ReadOnly Property SourceLinks As GoNodeLinkEnumerator Implements IGoNode.SourceLinks
            Get
                Return New GoNodeLinkEnumerator(Ports().SelectMany(Function(p) p.SourceLinks))
            End Get
        End Property

        Public ReadOnly Property DestinationLinks As GoNodeLinkEnumerator Implements IGoNode.DestinationLinks
            Get
                Return New GoNodeLinkEnumerator(Ports().SelectMany(Function(p) p.DestinationLinks))
            End Get
        End Property

        Public Overrides Function GetToolTip(view As GoView) As String
            Return ToolTipText
        End Function
    End Class

    ''' <summary>A node made of a shape with a port in its centre and an optional label below.</summary>
    <Serializable()> Public Class GoBasicNode
        Inherits GoNode

        Private mShape As GoShape
        Private mPort As GoPort
        Private mLabel As GoText
        Public Property LabelSpot As Integer = GoObject.MiddleBottom
        Public Property AutoResizes As Boolean = True

        Public Sub New()
            Initializing = True
            mShape = CreateShape()
            mPort = CreatePort()
            Add(mShape)
            Add(mPort)
            Initializing = False
            LayoutChildren(Nothing)
        End Sub

        Protected Overridable Function CreateShape() As GoShape
            Dim s As New GoEllipse()
            s.Selectable = False
            s.Bounds = New RectangleF(0, 0, 20, 20)
            s.BrushColor = Color.White
            Return s
        End Function

        Protected Overridable Function CreatePort() As GoPort
            Dim p As New GoPort()
            p.Style = GoPortStyle.None
            p.Bounds = New RectangleF(7, 7, 6, 6)
            Return p
        End Function

        Public Property Shape As GoShape
            Get
                Return mShape
            End Get
            Set(value As GoShape)
                If mShape IsNot Nothing Then Remove(mShape)
                mShape = value
                If value IsNot Nothing Then Add(value)
            End Set
        End Property

        Public ReadOnly Property Port As GoPort
            Get
                Return mPort
            End Get
        End Property

        ''' <summary>The centre of the shape; setting it moves the whole node.</summary>
        Public Overrides Property Location As PointF
            Get
                If mShape Is Nothing OrElse mShape.Parent IsNot Me Then Return MyBase.Location
                Return mShape.Center
            End Get
            Set(value As PointF)
                Dim c As PointF = Location
                Dim p As PointF = Position
                Position = New PointF(p.X + value.X - c.X, p.Y + value.Y - c.Y)
            End Set
        End Property

        Public Property Label As GoText
            Get
                Return mLabel
            End Get
            Set(value As GoText)
                If mLabel IsNot Nothing Then Remove(mLabel)
                mLabel = value
                If value IsNot Nothing Then Add(value)
            End Set
        End Property

        Public Overrides Property Text As String
            Get
                Return If(mLabel Is Nothing, "", mLabel.Text)
            End Get
            Set(value As String)
                If mLabel Is Nothing Then
                    Dim t As New GoText()
                    t.Selectable = False
                    Label = t
                End If
                mLabel.Text = value
            End Set
        End Property

        Public Property Pen As Pen
            Get
                Return If(mShape Is Nothing, Nothing, mShape.Pen)
            End Get
            Set(value As Pen)
                If mShape IsNot Nothing Then mShape.Pen = value
            End Set
        End Property

        Public Property Brush As Brush
            Get
                Return If(mShape Is Nothing, Nothing, mShape.Brush)
            End Get
            Set(value As Brush)
                If mShape IsNot Nothing Then mShape.Brush = value
            End Set
        End Property

        Public Property PenColor As Color
            Get
                Return If(mShape Is Nothing, Color.Empty, mShape.PenColor)
            End Get
            Set(value As Color)
                If mShape IsNot Nothing Then mShape.PenColor = value
            End Set
        End Property

        Public Property BrushColor As Color
            Get
                Return If(mShape Is Nothing, Color.Empty, mShape.BrushColor)
            End Get
            Set(value As Color)
                If mShape IsNot Nothing Then mShape.BrushColor = value
            End Set
        End Property

        ''' <summary>Keeps the port centred on the shape and the label at LabelSpot below it.</summary>
        Public Overrides Sub LayoutChildren(childchanged As GoObject)
            If Initializing OrElse mShape Is Nothing Then Return
            If mPort IsNot Nothing AndAlso mPort.Parent Is Me Then
                Dim c As PointF = mShape.Center
                If mPort.Center <> c Then mPort.Center = c
            End If
            If mLabel IsNot Nothing AndAlso mLabel.Parent Is Me AndAlso childchanged IsNot mLabel Then
                mLabel.SetSpotLocation(GoObject.MiddleTop, mShape.GetSpotLocation(LabelSpot))
            End If
        End Sub

        Protected Friend Overrides Sub CopiedChild(original As GoObject, copy As GoObject)
            If original Is mShape Then mShape = CType(copy, GoShape)
            If original Is mPort Then mPort = CType(copy, GoPort)
            If original Is mLabel Then mLabel = CType(copy, GoText)
        End Sub
    End Class

    ''' <summary>A node showing text over a background, with a port in the middle of each side.</summary>
    <Serializable()> Public Class GoTextNode
        Inherits GoNode

        Private mLabel As GoText
        Private mBackground As GoObject
        Private mTopPort As GoPort
        Private mRightPort As GoPort
        Private mBottomPort As GoPort
        Private mLeftPort As GoPort
        Private mTopLeftMargin As New SizeF(4, 2)
        Private mBottomRightMargin As New SizeF(4, 2)
        Private mAutoResizes As Boolean = True

        Public Sub New()
            Initializing = True
            Dim bg As New GoRectangle()
            bg.Selectable = False
            bg.BrushColor = Color.White
            mBackground = bg
            Add(bg)
            mLabel = New GoText()
            mLabel.Selectable = False
            Add(mLabel)
            mTopPort = MakePort() : mRightPort = MakePort() : mBottomPort = MakePort() : mLeftPort = MakePort()
            Initializing = False
            LayoutChildren(Nothing)
        End Sub

        Private Function MakePort() As GoPort
            Dim p As New GoPort()
            p.Style = GoPortStyle.None
            p.Size = New SizeF(4, 4)
            Add(p)
            Return p
        End Function

        Public ReadOnly Property Label As GoText
            Get
                Return mLabel
            End Get
        End Property

        Public Property Background As GoObject
            Get
                Return mBackground
            End Get
            Set(value As GoObject)
                If mBackground IsNot Nothing Then Remove(mBackground)
                mBackground = value
                If value IsNot Nothing Then
                    Add(value)
                    Children.Remove(value)
                    Children.Insert(0, value)
                End If
                LayoutChildren(Nothing)
            End Set
        End Property

        Public ReadOnly Property TopPort As GoPort
            Get
                Return mTopPort
            End Get
        End Property
        Public ReadOnly Property RightPort As GoPort
            Get
                Return mRightPort
            End Get
        End Property
        Public ReadOnly Property BottomPort As GoPort
            Get
                Return mBottomPort
            End Get
        End Property
        Public ReadOnly Property LeftPort As GoPort
            Get
                Return mLeftPort
            End Get
        End Property

        Public Property TopLeftMargin As SizeF
            Get
                Return mTopLeftMargin
            End Get
            Set(value As SizeF)
                mTopLeftMargin = value
                LayoutChildren(Nothing)
            End Set
        End Property

        Public Property BottomRightMargin As SizeF
            Get
                Return mBottomRightMargin
            End Get
            Set(value As SizeF)
                mBottomRightMargin = value
                LayoutChildren(Nothing)
            End Set
        End Property

        Public Property AutoResizes As Boolean
            Get
                Return mAutoResizes
            End Get
            Set(value As Boolean)
                mAutoResizes = value
                LayoutChildren(Nothing)
            End Set
        End Property

        Public Overrides Property Text As String
            Get
                Return mLabel.Text
            End Get
            Set(value As String)
                mLabel.Text = value
            End Set
        End Property

        Public Property Pen As Pen
            Get
                Dim s As GoShape = TryCast(mBackground, GoShape)
                Return If(s Is Nothing, Nothing, s.Pen)
            End Get
            Set(value As Pen)
                Dim s As GoShape = TryCast(mBackground, GoShape)
                If s IsNot Nothing Then s.Pen = value
            End Set
        End Property

        Public Property Brush As Brush
            Get
                Dim s As GoShape = TryCast(mBackground, GoShape)
                Return If(s Is Nothing, Nothing, s.Brush)
            End Get
            Set(value As Brush)
                Dim s As GoShape = TryCast(mBackground, GoShape)
                If s IsNot Nothing Then s.Brush = value
            End Set
        End Property

        ''' <summary>With AutoResizes the background wraps the label plus margins; else the label fits inside the background.</summary>
        Public Overrides Sub LayoutChildren(childchanged As GoObject)
            If Initializing OrElse mLabel Is Nothing Then Return
            Dim bgr As RectangleF
            If mBackground IsNot Nothing Then
                If mAutoResizes AndAlso childchanged IsNot mBackground Then
                    Dim lr As RectangleF = mLabel.Bounds
                    bgr = New RectangleF(lr.X - mTopLeftMargin.Width, lr.Y - mTopLeftMargin.Height,
                                         lr.Width + mTopLeftMargin.Width + mBottomRightMargin.Width, lr.Height + mTopLeftMargin.Height + mBottomRightMargin.Height)
                    If mBackground.Bounds <> bgr Then mBackground.Bounds = bgr
                Else
                    bgr = mBackground.Bounds
                    If childchanged IsNot mLabel Then
                        mLabel.Position = New PointF(bgr.X + mTopLeftMargin.Width, bgr.Y + mTopLeftMargin.Height)
                    End If
                End If
            Else
                bgr = mLabel.Bounds
            End If
            If mTopPort IsNot Nothing Then mTopPort.Center = GoObject.SpotOf(bgr, GoObject.MiddleTop)
            If mRightPort IsNot Nothing Then mRightPort.Center = GoObject.SpotOf(bgr, GoObject.MiddleRight)
            If mBottomPort IsNot Nothing Then mBottomPort.Center = GoObject.SpotOf(bgr, GoObject.MiddleBottom)
            If mLeftPort IsNot Nothing Then mLeftPort.Center = GoObject.SpotOf(bgr, GoObject.MiddleLeft)
        End Sub

        Protected Friend Overrides Sub CopiedChild(original As GoObject, copy As GoObject)
            If original Is mLabel Then mLabel = CType(copy, GoText)
            If original Is mBackground Then mBackground = copy
            If original Is mTopPort Then mTopPort = CType(copy, GoPort)
            If original Is mRightPort Then mRightPort = CType(copy, GoPort)
            If original Is mBottomPort Then mBottomPort = CType(copy, GoPort)
            If original Is mLeftPort Then mLeftPort = CType(copy, GoPort)
        End Sub
    End Class

    ''' <summary>A clickable button in a diagram: a label on a background that raises Action when clicked.</summary>
    <Serializable()> Public Class GoButton
        Inherits GoNode

        Private mLabel As GoText
        Private mBackground As GoRectangle

        Public Event Action As GoInputEventHandler

        Public Property ActionEnabled As Boolean = True
        Public Property TopLeftMargin As New SizeF(3, 2)
        Public Property BottomRightMargin As New SizeF(3, 2)

        Public Sub New()
            Initializing = True
            mBackground = New GoRectangle()
            mBackground.Selectable = False
            mBackground.BrushColor = SystemColors.Control
            mBackground.Pen = New Pen(SystemColors.ControlDark, 1)
            Add(mBackground)
            mLabel = New GoText()
            mLabel.Selectable = False
            mLabel.Alignment = GoObject.Middle
            Add(mLabel)
            Initializing = False
            Resizable = False
            LayoutChildren(Nothing)
        End Sub

        Public ReadOnly Property Label As GoText
            Get
                Return mLabel
            End Get
        End Property

        Public ReadOnly Property Background As GoRectangle
            Get
                Return mBackground
            End Get
        End Property

        Public Overrides Property Text As String
            Get
                Return mLabel.Text
            End Get
            Set(value As String)
                mLabel.Text = value
            End Set
        End Property

        Public Overrides Sub LayoutChildren(childchanged As GoObject)
            If Initializing OrElse mLabel Is Nothing OrElse mBackground Is Nothing Then Return
            If childchanged Is mBackground Then Return
            Dim lr As RectangleF = mLabel.Bounds
            mBackground.Bounds = New RectangleF(lr.X - TopLeftMargin.Width, lr.Y - TopLeftMargin.Height,
                                                lr.Width + TopLeftMargin.Width + BottomRightMargin.Width, lr.Height + TopLeftMargin.Height + BottomRightMargin.Height)
        End Sub

        Public Overrides Function OnSingleClick(evt As GoInputEventArgs, view As GoView) As Boolean
            If Not ActionEnabled Then Return False
            RaiseEvent Action(Me, evt)
            Return True
        End Function

        Public Overrides Function GetCursorName(view As GoView) As String
            Return If(ActionEnabled, "hand", Nothing)
        End Function

        Protected Friend Overrides Sub CopiedChild(original As GoObject, copy As GoObject)
            If original Is mLabel Then mLabel = CType(copy, GoText)
            If original Is mBackground Then mBackground = CType(copy, GoRectangle)
        End Sub
    End Class

End Namespace
