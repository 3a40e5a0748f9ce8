' Stand-in for Northwoods GoDiagram (Northwoods.Go): GoOverview, a small view of another view's whole document with a
' rectangle showing (and moving) the part that view shows.

Namespace Northwoods.Go

    ''' <summary>The rectangle in an overview that marks the observed view's visible extent.</summary>
    <Serializable()> Public Class GoOverviewRectangle
        Inherits GoRectangle
        Public Sub New()
            Selectable = False
            Resizable = False
            Printable = False
            Pen = New Pen(Color.Blue, 2)
            Brush = Nothing
        End Sub
        Public Overrides Sub Paint(g As Graphics, view As GoView)
            Dim s As Single = If(view Is Nothing, 1, view.DocScale)
            Using p As New Pen(If(Pen Is Nothing, Color.Blue, Pen.Color), 2 / Math.Max(s, 0.0001F))
                Dim r As RectangleF = Bounds
                g.DrawRectangle(p, r.X, r.Y, r.Width, r.Height)
            End Using
        End Sub
    End Class

    ''' <summary>Shows the Observed view's document small; clicking or dragging in it scrolls the observed view.</summary>
    Public Class GoOverview
        Inherits GoView

        Private mObserved As GoView
        Private ReadOnly mRect As GoOverviewRectangle

        Public Sub New()
            mRect = New GoOverviewRectangle()
            DefaultLayer.Add(mRect)
            AllowSelect = False
            AllowMove = False
            AllowCopy = False
            AllowDelete = False
            AllowEdit = False
            AllowInsert = False
            AllowLink = False
            AllowResize = False
            AllowReshape = False
            AllowDragOut = False
            PaintNothingScale = 0
            PaintGreekScale = 0
            ShowHorizontalScrollBar = GoViewScrollBarVisibility.Never
            ShowVerticalScrollBar = GoViewScrollBarVisibility.Never
        End Sub

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property Observed As GoView
            Get
                Return mObserved
            End Get
            Set(value As GoView)
                If value Is mObserved Then Return
                If mObserved IsNot Nothing Then
                    RemoveHandler mObserved.PropertyChanged, AddressOf ObservedChanged
                    RemoveHandler mObserved.DocumentChanged, AddressOf ObservedDocumentChanged
                    RemoveHandler mObserved.Resize, AddressOf ObservedResized
                End If
                mObserved = value
                If value IsNot Nothing Then
                    Document = value.Document
                    AddHandler value.PropertyChanged, AddressOf ObservedChanged
                    AddHandler value.DocumentChanged, AddressOf ObservedDocumentChanged
                    AddHandler value.Resize, AddressOf ObservedResized
                End If
                UpdateRectangle()
                Invalidate()
            End Set
        End Property

        <Browsable(False)>
        Public ReadOnly Property OverviewRect As GoOverviewRectangle
            Get
                Return mRect
            End Get
        End Property

        Private Sub ObservedChanged(sender As Object, e As PropertyChangedEventArgs)
            UpdateRectangle()
        End Sub

        Private Sub ObservedDocumentChanged(sender As Object, e As GoChangedEventArgs)
            If mObserved IsNot Nothing AndAlso Document IsNot mObserved.Document Then Document = mObserved.Document
            Invalidate()
        End Sub

        Private Sub ObservedResized(sender As Object, e As EventArgs)
            UpdateRectangle()
        End Sub

        Private Sub UpdateRectangle()
            If mObserved Is Nothing Then Return
            mRect.Bounds = mObserved.DocExtent
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(evt As PaintEventArgs)
            If mObserved IsNot Nothing Then
                If Document IsNot mObserved.Document Then Document = mObserved.Document
                Dim ext As RectangleF = mObserved.DocExtent
                If mRect.Bounds <> ext Then mRect.Bounds = ext
            End If
            MyBase.OnPaint(evt)
        End Sub

        ''' <summary>Centres the observed view on a document point.</summary>
        Private Sub ScrollObserved(p As PointF)
            If mObserved Is Nothing Then Return
            Dim ext As RectangleF = mObserved.DocExtent
            mObserved.DocPosition = New PointF(p.X - ext.Width / 2, p.Y - ext.Height / 2)
            UpdateRectangle()
        End Sub

        Protected Overrides Sub OnMouseDown(evt As MouseEventArgs)
            MyBase.OnMouseDown(evt)
            If evt.Button = MouseButtons.Left Then ScrollObserved(LastInput.DocPoint)
        End Sub

        Protected Overrides Sub OnMouseMove(evt As MouseEventArgs)
            MyBase.OnMouseMove(evt)
            If evt.Button = MouseButtons.Left Then ScrollObserved(LastInput.DocPoint)
        End Sub

        ''' <summary>The wheel does not scroll an overview.</summary>
        Public Overrides Sub DoMouseWheel()
        End Sub

        Public Overrides Function LimitDocScale(s As Single) As Single
            If s < 0.0001F Then Return 0.0001F
            If s > 10 Then Return 10
            Return s
        End Function
    End Class

End Namespace
