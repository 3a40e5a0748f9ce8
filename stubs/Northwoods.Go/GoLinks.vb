' Stand-in for Northwoods GoDiagram (Northwoods.Go): GoLink (a stroke between two ports) and GoLabeledLink (a link with labels).

Namespace Northwoods.Go

    ''' <summary>A stroke joining a FromPort to a ToPort; its end points follow the ports.</summary>
    <Serializable()> Public Class GoLink
        Inherits GoStroke
        Implements IGoLink

        Private mFromPort As IGoPort
        Private mToPort As IGoPort
        Private mAbstractLink As IGoLink
        Friend mSuspendPortUpdates As Integer

        Public Property Orthogonal As Boolean
        Public Property AvoidsNodes As Boolean
        Public Property AdjustingStyle As GoLinkAdjustingStyle = GoLinkAdjustingStyle.Calculate
        Public Property Relinkable As Boolean = True

        Public Sub New()
            PenWidth = 1
        End Sub

        Public ReadOnly Property GoObject As GoObject Implements IGoLink.GoObject
            Get
                Return Me
            End Get
        End Property

        ''' <summary>The link the ports know about: a labeled link owning this one, else this link.</summary>
        Public Property AbstractLink As IGoLink
            Get
                Return If(mAbstractLink, Me)
            End Get
            Set(value As IGoLink)
                mAbstractLink = value
            End Set
        End Property

        Public Property FromPort As IGoPort Implements IGoLink.FromPort
            Get
                Return mFromPort
            End Get
            Set(value As IGoPort)
                If value Is mFromPort Then Return
                Forget(mFromPort)
                mFromPort = value
                If value IsNot Nothing AndAlso IsConnectedLayer() Then value.AddDestinationLink(AbstractLink)
                If value IsNot Nothing Then OnPortChanged(value)
                InvalidateViews()
            End Set
        End Property

        Public Property ToPort As IGoPort Implements IGoLink.ToPort
            Get
                Return mToPort
            End Get
            Set(value As IGoPort)
                If value Is mToPort Then Return
                Forget(mToPort)
                mToPort = value
                If value IsNot Nothing AndAlso IsConnectedLayer() Then value.AddSourceLink(AbstractLink)
                If value IsNot Nothing Then OnPortChanged(value)
                InvalidateViews()
            End Set
        End Property

        ' A link outside any document still registers with its ports, as when a program builds it before adding it.
        Private Function IsConnectedLayer() As Boolean
            Return Not mDetached
        End Function
        Private mDetached As Boolean

        Private Sub Forget(port As IGoPort)
            If port Is Nothing Then Return
            Dim gp As GoPort = TryCast(port, GoPort)
            If gp IsNot Nothing Then
                gp.ForgetLink(AbstractLink)
            ElseIf port.ContainsLink(AbstractLink) Then
                port.RemoveLink(AbstractLink)
            End If
        End Sub

        ''' <summary>Disconnects from (or reconnects to) the ports when the link leaves (or rejoins) a document.</summary>
        Friend Sub SetDetached(detached As Boolean)
            If detached = mDetached Then Return
            mDetached = detached
            If detached Then
                Forget(mFromPort)
                Forget(mToPort)
            Else
                If mFromPort IsNot Nothing Then mFromPort.AddDestinationLink(AbstractLink)
                If mToPort IsNot Nothing Then mToPort.AddSourceLink(AbstractLink)
            End If
        End Sub

        Public ReadOnly Property FromNode As IGoNode Implements IGoLink.FromNode
            Get
                Return If(mFromPort Is Nothing, Nothing, mFromPort.Node)
            End Get
        End Property

        Public ReadOnly Property ToNode As IGoNode Implements IGoLink.ToNode
            Get
                Return If(mToPort Is Nothing, Nothing, mToPort.Node)
            End Get
        End Property

        Public Property UserFlags As Integer

        Public Sub OnPortChanged(port As IGoPort) Implements IGoLink.OnPortChanged
            If mSuspendPortUpdates > 0 Then Return
            CalculateRoute()
        End Sub

        Public Overridable Sub CalculateRoute()
            CalculateStroke()
        End Sub

        ''' <summary>Puts the end points on the ports: only the ends move when points exist and the style keeps them, else a new route.</summary>
        Public Overridable Sub CalculateStroke()
            If mFromPort Is Nothing OrElse mToPort Is Nothing Then Return
            Dim a As PointF = mFromPort.GetLinkPoint(Me, True)
            Dim b As PointF = mToPort.GetLinkPoint(Me, False)
            If PointsCount >= 2 AndAlso AdjustingStyle <> GoLinkAdjustingStyle.Calculate Then
                If GetPoint(0) = a AndAlso GetPoint(PointsCount - 1) = b Then Return
                ModifyEndPoints(0, a, PointsCount - 1, b)
                Return
            End If
            ' This stub ignores AvoidsNodes and the port spots, so a route may cross nodes, unlike
            ' GoDiagram, whose orthogonal links leave each port in its spot's direction and, with
            ' AvoidsNodes set, go around nodes. Here the route always bends at the midpoint X:
            ' from (0,0) to (100,40) it gives (0,0), (50,0), (50,40), (100,40).
            If Orthogonal Then
                Dim mx As Single = (a.X + b.X) / 2
                SetPoints(New PointF() {a, New PointF(mx, a.Y), New PointF(mx, b.Y), b})
            Else
                SetPoints(New PointF() {a, b})
            End If
        End Sub

        Protected Overridable Function ModifyEndPoints(startIndex As Integer, newFromPoint As PointF, endIndex As Integer, newToPoint As PointF) As Boolean
            Return AdjustPoints(startIndex, newFromPoint, endIndex, newToPoint)
        End Function

        ''' <summary>Moves the first and last of the given points; Scale and Stretch move the points between them in proportion.</summary>
        Protected Overridable Function AdjustPoints(startIndex As Integer, newFromPoint As PointF, endIndex As Integer, newToPoint As PointF) As Boolean
            If startIndex < 0 OrElse endIndex >= PointsCount OrElse startIndex > endIndex Then Return False
            If AdjustingStyle = GoLinkAdjustingStyle.Scale OrElse AdjustingStyle = GoLinkAdjustingStyle.Stretch Then
                Dim a As PointF = GetPoint(startIndex), b As PointF = GetPoint(endIndex)
                If endIndex - startIndex > 1 AndAlso (a.X <> b.X OrElse a.Y <> b.Y) Then
                    Dim pts As PointF() = CopyPointsArray()
                    For i As Integer = startIndex + 1 To endIndex - 1
                        Dim p As PointF = pts(i)
                        Dim tx As Single = If(b.X <> a.X, (p.X - a.X) / (b.X - a.X), 0)
                        Dim ty As Single = If(b.Y <> a.Y, (p.Y - a.Y) / (b.Y - a.Y), 0)
                        pts(i) = New PointF(If(b.X <> a.X, newFromPoint.X + tx * (newToPoint.X - newFromPoint.X), p.X + newFromPoint.X - a.X),
                                            If(b.Y <> a.Y, newFromPoint.Y + ty * (newToPoint.Y - newFromPoint.Y), p.Y + newFromPoint.Y - a.Y))
                    Next
                    pts(startIndex) = newFromPoint
                    pts(endIndex) = newToPoint
                    SetPoints(pts)
                    Return True
                End If
            End If
            SetPoint(startIndex, newFromPoint)
            SetPoint(endIndex, newToPoint)
            Return True
        End Function

        Friend Overrides Function HandleIdForPoint(i As Integer) As Integer
            If Relinkable AndAlso i = 0 AndAlso mFromPort IsNot Nothing Then Return RelinkableFromHandle
            If Relinkable AndAlso i = PointsCount - 1 AndAlso mToPort IsNot Nothing Then Return RelinkableToHandle
            Return MyBase.HandleIdForPoint(i)
        End Function

        Protected Friend Overrides Sub CopyChildren(source As GoObject)
            MyBase.CopyChildren(source)
            mFromPort = Nothing
            mToPort = Nothing
            mAbstractLink = Nothing
            mDetached = False
        End Sub
    End Class

    ''' <summary>A link made of a real GoLink plus optional labels at its start, middle and end.</summary>
    <Serializable()> Public Class GoLabeledLink
        Inherits GoGroup
        Implements IGoLink

        Private mRealLink As GoLink
        Private mFromLabel As GoObject
        Private mMidLabel As GoObject
        Private mToLabel As GoObject

        Public Sub New()
            Initializing = True
            mRealLink = CreateRealLink()
            If mRealLink Is Nothing Then mRealLink = New GoLink()
            mRealLink.AbstractLink = Me
            mRealLink.Selectable = False
            Add(mRealLink)
            Initializing = False
        End Sub

        Public Overridable Function CreateRealLink() As GoLink
            Return New GoLink()
        End Function

        Public ReadOnly Property RealLink As GoLink
            Get
                Return mRealLink
            End Get
        End Property

        Public ReadOnly Property GoObject As GoObject Implements IGoLink.GoObject
            Get
                Return Me
            End Get
        End Property

        Public Property FromPort As IGoPort Implements IGoLink.FromPort
            Get
                Return mRealLink.FromPort
            End Get
            Set(value As IGoPort)
                mRealLink.FromPort = value
            End Set
        End Property

        Public Property ToPort As IGoPort Implements IGoLink.ToPort
            Get
                Return mRealLink.ToPort
            End Get
            Set(value As IGoPort)
                mRealLink.ToPort = value
            End Set
        End Property

        Public ReadOnly Property FromNode As IGoNode Implements IGoLink.FromNode
            Get
                Return mRealLink.FromNode
            End Get
        End Property

        Public ReadOnly Property ToNode As IGoNode Implements IGoLink.ToNode
            Get
                Return mRealLink.ToNode
            End Get
        End Property

        Public Sub OnPortChanged(port As IGoPort) Implements IGoLink.OnPortChanged
            mRealLink.OnPortChanged(port)
        End Sub

        Public Sub UpdateRoute()
            mRealLink.CalculateRoute()
        End Sub

        Private Sub SetLabel(ByRef field As GoObject, value As GoObject)
            If field Is value Then Return
            If field IsNot Nothing Then Remove(field)
            field = value
            If value IsNot Nothing Then Add(value)
            LayoutChildren(Nothing)
        End Sub

        Public Property FromLabel As GoObject
            Get
                Return mFromLabel
            End Get
            Set(value As GoObject)
                SetLabel(mFromLabel, value)
            End Set
        End Property

        Public Property MidLabel As GoObject
            Get
                Return mMidLabel
            End Get
            Set(value As GoObject)
                SetLabel(mMidLabel, value)
            End Set
        End Property

        Public Property ToLabel As GoObject
            Get
                Return mToLabel
            End Get
            Set(value As GoObject)
                SetLabel(mToLabel, value)
            End Set
        End Property

        Public Property Pen As Pen
            Get
                Return mRealLink.Pen
            End Get
            Set(value As Pen)
                mRealLink.Pen = value
            End Set
        End Property
        Public Property PenColor As Color
            Get
                Return mRealLink.PenColor
            End Get
            Set(value As Color)
                mRealLink.PenColor = value
            End Set
        End Property
        Public Property PenWidth As Single
            Get
                Return mRealLink.PenWidth
            End Get
            Set(value As Single)
                mRealLink.PenWidth = value
            End Set
        End Property
        Public Property Brush As Brush
            Get
                Return mRealLink.Brush
            End Get
            Set(value As Brush)
                mRealLink.Brush = value
            End Set
        End Property
        Public Property BrushColor As Color
            Get
                Return mRealLink.BrushColor
            End Get
            Set(value As Color)
                mRealLink.BrushColor = value
            End Set
        End Property
        Public Property ToArrow As Boolean
            Get
                Return mRealLink.ToArrow
            End Get
            Set(value As Boolean)
                mRealLink.ToArrow = value
            End Set
        End Property
        Public Property FromArrow As Boolean
            Get
                Return mRealLink.FromArrow
            End Get
            Set(value As Boolean)
                mRealLink.FromArrow = value
            End Set
        End Property
        Public Property ToArrowLength As Single
            Get
                Return mRealLink.ToArrowLength
            End Get
            Set(value As Single)
                mRealLink.ToArrowLength = value
            End Set
        End Property
        Public Property ToArrowShaftLength As Single
            Get
                Return mRealLink.ToArrowShaftLength
            End Get
            Set(value As Single)
                mRealLink.ToArrowShaftLength = value
            End Set
        End Property
        Public Property ToArrowWidth As Single
            Get
                Return mRealLink.ToArrowWidth
            End Get
            Set(value As Single)
                mRealLink.ToArrowWidth = value
            End Set
        End Property
        Public Property ToArrowFilled As Boolean
            Get
                Return mRealLink.ToArrowFilled
            End Get
            Set(value As Boolean)
                mRealLink.ToArrowFilled = value
            End Set
        End Property
        Public Property Style As GoStrokeStyle
            Get
                Return mRealLink.Style
            End Get
            Set(value As GoStrokeStyle)
                mRealLink.Style = value
            End Set
        End Property
        Public Property Curviness As Single
            Get
                Return mRealLink.Curviness
            End Get
            Set(value As Single)
                mRealLink.Curviness = value
            End Set
        End Property
        Public Property Orthogonal As Boolean
            Get
                Return mRealLink.Orthogonal
            End Get
            Set(value As Boolean)
                mRealLink.Orthogonal = value
            End Set
        End Property
        Public Property AvoidsNodes As Boolean
            Get
                Return mRealLink.AvoidsNodes
            End Get
            Set(value As Boolean)
                mRealLink.AvoidsNodes = value
            End Set
        End Property
        Public Property AdjustingStyle As GoLinkAdjustingStyle
            Get
                Return mRealLink.AdjustingStyle
            End Get
            Set(value As GoLinkAdjustingStyle)
                mRealLink.AdjustingStyle = value
            End Set
        End Property
        Public Property Relinkable As Boolean
            Get
                Return mRealLink.Relinkable
            End Get
            Set(value As Boolean)
                mRealLink.Relinkable = value
            End Set
        End Property

        Public Overrides ReadOnly Property SelectionObject As GoObject
            Get
                Return mRealLink
            End Get
        End Property

        ''' <summary>Puts the labels at the start, middle and end of the real link, except a label the user just moved.</summary>
        Public Overrides Sub LayoutChildren(childchanged As GoObject)
            If Initializing OrElse mRealLink Is Nothing Then Return
            Dim n As Integer = mRealLink.PointsCount
            If n < 2 Then Return
            If childchanged IsNot Nothing AndAlso childchanged IsNot mRealLink Then Return
            If mMidLabel IsNot Nothing Then
                Dim a As PointF = mRealLink.GetPoint((n - 1) \ 2), b As PointF = mRealLink.GetPoint((n - 1) \ 2 + If(n > 1, 1, 0))
                If n Mod 2 = 1 Then a = mRealLink.GetPoint(n \ 2) : b = a
                mMidLabel.Center = New PointF((a.X + b.X) / 2, (a.Y + b.Y) / 2)
            End If
            If mFromLabel IsNot Nothing Then mFromLabel.Center = mRealLink.GetPoint(0)
            If mToLabel IsNot Nothing Then mToLabel.Center = mRealLink.GetPoint(n - 1)
        End Sub

        Protected Friend Overrides Sub CopiedChild(original As GoObject, copy As GoObject)
            If original Is mRealLink Then mRealLink = CType(copy, GoLink) : mRealLink.AbstractLink = Me
            If original Is mFromLabel Then mFromLabel = copy
            If original Is mMidLabel Then mMidLabel = copy
            If original Is mToLabel Then mToLabel = copy
        End Sub
    End Class

End Namespace
