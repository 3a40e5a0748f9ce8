' Stand-in for Northwoods GoDiagram (Northwoods.Go): GoView, the control that shows a GoDocument, keeps a selection,
' lets the mouse tools work on it, scrolls, zooms and prints.

Namespace Northwoods.Go

    ''' <summary>
    ''' Shows a document's layers (plus its own view layers) at DocPosition and DocScale, keeps the
    ''' selection, passes mouse input to the current tool, and raises the diagram events.
    ''' </summary>
    <ToolboxItem(True)> Public Class GoView
        Inherits Control

        Private mDocument As GoDocument
        Private ReadOnly mSelection As GoSelection
        Private ReadOnly mLayers As GoLayerCollection
        Private ReadOnly mBackgroundLayer As GoLayer
        Private ReadOnly mTopLayer As GoLayer
        Private ReadOnly mDecorationLayer As GoLayer
        Private mGrid As GoGrid
        Private mSheet As GoSheet
        Private mSheetStyle As GoViewSheetStyle = GoViewSheetStyle.None
        Private mDocPosition As New PointF(0, 0)
        Private mDocScale As Single = 1
        Private mTool As GoTool
        Private mDefaultTool As GoToolManager
        Private mLastInput As New GoInputEventArgs()
        Private ReadOnly mHScroll As HScrollBar
        Private ReadOnly mVScroll As VScrollBar
        Private mShowH As GoViewScrollBarVisibility = GoViewScrollBarVisibility.IfNeeded
        Private mShowV As GoViewScrollBarVisibility = GoViewScrollBarVisibility.IfNeeded
        Private mUpdatingScrollBars As Boolean
        Private mUpdateCount As Integer
        Private mIsPrinting As Boolean
        Private mPrintPage As Integer
        Private mHoverObject As GoObject
        Private mBorderStyle As BorderStyle = BorderStyle.None

        Public Event ObjectSingleClicked As GoObjectEventHandler
        Public Event ObjectDoubleClicked As GoObjectEventHandler
        Public Event ObjectContextClicked As GoObjectEventHandler
        Public Event ObjectGotSelection As GoSelectionEventHandler
        Public Event ObjectLostSelection As GoSelectionEventHandler
        Public Event BackgroundSingleClicked As GoInputEventHandler
        Public Event BackgroundDoubleClicked As GoInputEventHandler
        Public Event BackgroundContextClicked As GoInputEventHandler
        Public Event SelectionMoved As EventHandler
        Public Event SelectionStarting As EventHandler
        Public Event SelectionFinished As EventHandler
        Public Event SelectionDeleted As EventHandler
        Public Event ObjectResized As GoSelectionEventHandler
        Public Event LinkRelinked As GoSelectionEventHandler
        Public Event ClipboardCopied As EventHandler
        Public Event ClipboardPasted As EventHandler
        Public Event DocumentChanged As GoChangedEventHandler
        Public Event PropertyChanged As PropertyChangedEventHandler

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            BackColor = Color.White
            AllowDrop = True
            mSelection = New GoSelection(Me)
            mBackgroundLayer = New GoLayer(Nothing, Me)
            mTopLayer = New GoLayer(Nothing, Me)
            mDecorationLayer = New GoLayer(Nothing, Me)
            mLayers = New GoLayerCollection(Nothing, Me)
            mLayers.OwnLayers.Add(mBackgroundLayer)
            mLayers.OwnLayers.Add(mTopLayer)
            mHScroll = New HScrollBar()
            mVScroll = New VScrollBar()
            mHScroll.Visible = False
            mVScroll.Visible = False
            Controls.Add(mHScroll)
            Controls.Add(mVScroll)
            AddHandler mHScroll.Scroll, AddressOf OnScrollBarScroll
            AddHandler mVScroll.Scroll, AddressOf OnScrollBarScroll
            Document = CreateDocument()
            mGrid = CreateGrid()
            If mGrid IsNot Nothing Then mDecorationLayer.Add(mGrid)
            mSheet = CreateSheet()
            If mSheet IsNot Nothing Then mDecorationLayer.Add(mSheet)
            mDefaultTool = New GoToolManager(Me)
            mTool = mDefaultTool
        End Sub

#Region " Document, layers, selection "

        Public Overridable Function CreateDocument() As GoDocument
            Return New GoDocument()
        End Function

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property Document As GoDocument
            Get
                Return mDocument
            End Get
            Set(value As GoDocument)
                If value Is mDocument Then Return
                If mSelection IsNot Nothing Then mSelection.Clear()
                If mDocument IsNot Nothing Then mDocument.Views.Remove(Me)
                mDocument = value
                If value IsNot Nothing AndAlso Not value.Views.Contains(Me) Then value.Views.Add(Me)
                UpdateScrollBars()
                Invalidate()
            End Set
        End Property

        <Browsable(False)>
        Public ReadOnly Property Selection As GoSelection
            Get
                Return mSelection
            End Get
        End Property

        <Browsable(False)>
        Public ReadOnly Property Layers As GoLayerCollection
            Get
                Return mLayers
            End Get
        End Property

        <Browsable(False)>
        Public ReadOnly Property BackgroundLayer As GoLayer
            Get
                Return mBackgroundLayer
            End Get
        End Property

        <Browsable(False)>
        Public ReadOnly Property DefaultLayer As GoLayer
            Get
                Return mTopLayer
            End Get
        End Property

        Friend ReadOnly Property SelectionHandleLayer As GoLayer
            Get
                Return mTopLayer
            End Get
        End Property

        Friend Sub OnDocumentChangedInternal(e As GoChangedEventArgs)
            If mUpdateCount = 0 Then
                If e.Hint = GoDocument.RepaintAll Then UpdateScrollBars()
                Invalidate()
            End If
            RaiseEvent DocumentChanged(Me, e)
        End Sub

        Friend Sub RaiseObjectGotSelection(obj As GoObject)
            OnObjectGotSelection(New GoSelectionEventArgs(obj))
        End Sub

        Friend Sub RaiseObjectLostSelection(obj As GoObject)
            OnObjectLostSelection(New GoSelectionEventArgs(obj))
        End Sub

        Protected Overridable Sub OnObjectGotSelection(evt As GoSelectionEventArgs)
            RaiseEvent ObjectGotSelection(Me, evt)
        End Sub

        Protected Overridable Sub OnObjectLostSelection(evt As GoSelectionEventArgs)
            RaiseEvent ObjectLostSelection(Me, evt)
        End Sub

        Public Overridable Sub SelectAll()
            If mDocument Is Nothing Then Return
            For Each o As GoObject In mDocument.AllObjects()
                If o.CanView() AndAlso o.CanSelect() Then mSelection.Add(o)
            Next
            OnSelectionFinished(EventArgs.Empty)
        End Sub

        ''' <summary>Selects the objects in a document rectangle by SelectInRectangleStyle, adding with Shift and toggling with Control.</summary>
        Public Overridable Sub SelectInRectangle(rect As RectangleF)
            Dim style As GoPickInRectangleStyle = SelectInRectangleStyle Or GoPickInRectangleStyle.SelectableOnly
            Dim coll As IGoCollection = PickObjectsInRectangle(True, False, rect, style, Nothing, 100000)
            If mLastInput.Control Then
                For Each o As GoObject In coll
                    mSelection.Toggle(o)
                Next
            ElseIf mLastInput.Shift Then
                For Each o As GoObject In coll
                    mSelection.Add(o)
                Next
            Else
                mSelection.Clear()
                For Each o As GoObject In coll
                    mSelection.Add(o)
                Next
            End If
        End Sub

        Public Property SelectInRectangleStyle As GoPickInRectangleStyle = GoPickInRectangleStyle.SelectableOnlyContained

        Public Overridable Function StartTransaction() As Boolean
            Return mDocument IsNot Nothing AndAlso mDocument.StartTransaction()
        End Function

        Public Overridable Function FinishTransaction(tname As String) As Boolean
            Return mDocument IsNot Nothing AndAlso mDocument.FinishTransaction(tname)
        End Function

        Public Overridable Function AbortTransaction() As Boolean
            Return mDocument IsNot Nothing AndAlso mDocument.AbortTransaction()
        End Function

        Public Overridable Sub Undo()
            If mDocument Is Nothing Then Return
            mSelection.Clear()
            mDocument.Undo()
        End Sub

        Public Overridable Sub Redo()
            If mDocument Is Nothing Then Return
            mSelection.Clear()
            mDocument.Redo()
        End Sub

        Public Overridable Sub BeginUpdate()
            mUpdateCount += 1
        End Sub

        Public Overridable Sub EndUpdate()
            If mUpdateCount > 0 Then mUpdateCount -= 1
            If mUpdateCount = 0 Then
                UpdateScrollBars()
                Invalidate()
            End If
        End Sub

        ''' <summary>The bounds of all document objects (with view objects when asked), as painted.</summary>
        Public Overridable Function ComputeDocumentBounds() As RectangleF
            If mDocument Is Nothing Then Return RectangleF.Empty
            Return GoDocument.ComputeBounds(mDocument, Me)
        End Function

#End Region

#Region " Picking "

        Private Function PickLayers(doc As Boolean, view As Boolean) As List(Of GoLayer)
            Dim l As New List(Of GoLayer)
            For Each ly As GoLayer In mLayers.AllLayers()
                If (ly.IsInDocument AndAlso doc) OrElse (ly.IsInView AndAlso view) Then l.Add(ly)
            Next
            Return l
        End Function

        ''' <summary>The front-most object at a document point.</summary>
        Public Overridable Function PickObject(doc As Boolean, view As Boolean, p As PointF, selectableOnly As Boolean) As GoObject
            Dim ls As List(Of GoLayer) = PickLayers(doc, view)
            For i As Integer = ls.Count - 1 To 0 Step -1
                If ls(i) Is mTopLayer AndAlso view Then
                    ' Handles are found before anything under them.
                    Dim h As GoObject = ls(i).PickObject(p, False)
                    If h IsNot Nothing AndAlso Not selectableOnly Then Return h
                    If h IsNot Nothing Then Continue For
                End If
                Dim o As GoObject = ls(i).PickObject(p, selectableOnly)
                If o IsNot Nothing Then Return o
            Next
            Return Nothing
        End Function

        Public Overridable Function PickObjects(doc As Boolean, view As Boolean, p As PointF, selectableOnly As Boolean, coll As IGoCollection, max As Integer) As IGoCollection
            If coll Is Nothing Then coll = New GoCollection()
            Dim ls As List(Of GoLayer) = PickLayers(doc, view)
            For i As Integer = ls.Count - 1 To 0 Step -1
                ls(i).PickObjects(p, selectableOnly, coll, max)
            Next
            Return coll
        End Function

        Public Overridable Function PickObjectsInRectangle(doc As Boolean, view As Boolean, rect As RectangleF, style As GoPickInRectangleStyle, coll As IGoCollection, max As Integer) As IGoCollection
            If coll Is Nothing Then coll = New GoCollection()
            Dim ls As List(Of GoLayer) = PickLayers(doc, view)
            For i As Integer = ls.Count - 1 To 0 Step -1
                If ls(i) Is mTopLayer Then Continue For
                ls(i).PickObjectsInRectangle(rect, style, coll, max)
            Next
            Return coll
        End Function

        Friend Function PickHandle(p As PointF) As IGoHandle
            For Each h As IGoHandle In mSelection.AllHandles()
                Dim gh As GoHandle = TryCast(h, GoHandle)
                If gh Is Nothing Then Continue For
                gh.UpdatePosition(Me)
                If gh.ContainsPoint(p) Then Return h
            Next
            Return Nothing
        End Function

#End Region

#Region " Coordinates, scrolling and zooming "

        Public Overridable Property DocPosition As PointF
            Get
                Return mDocPosition
            End Get
            Set(value As PointF)
                value = LimitDocPosition(value)
                If value = mDocPosition Then Return
                mDocPosition = value
                UpdateScrollBars()
                Invalidate()
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("DocPosition"))
            End Set
        End Property

        Protected Overridable Function LimitDocPosition(p As PointF) As PointF
            If Not ShowsNegativeCoordinates Then
                Dim minX As Single = 0, minY As Single = 0
                If mDocument IsNot Nothing Then
                    minX = Math.Min(0, mDocument.Bounds.X)
                    minY = Math.Min(0, mDocument.Bounds.Y)
                End If
                If p.X < minX Then p.X = minX
                If p.Y < minY Then p.Y = minY
            End If
            Return p
        End Function

        Public Overridable Function LimitDocScale(s As Single) As Single
            If s < 0.01F Then Return 0.01F
            If s > 10 Then Return 10
            Return s
        End Function

        Public Overridable Property DocScale As Single
            Get
                Return mDocScale
            End Get
            Set(value As Single)
                If Single.IsNaN(value) OrElse Single.IsInfinity(value) OrElse value <= 0 Then Return
                value = LimitDocScale(value)
                If value = mDocScale Then Return
                mDocScale = value
                UpdateScrollBars()
                Invalidate()
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("DocScale"))
            End Set
        End Property

        <Browsable(False)>
        Public ReadOnly Property DocExtent As RectangleF
            Get
                Dim r As Rectangle = DisplayRectangle
                Return New RectangleF(mDocPosition.X, mDocPosition.Y, r.Width / mDocScale, r.Height / mDocScale)
            End Get
        End Property

        <Browsable(False)>
        Public ReadOnly Property DocExtentCenter As PointF
            Get
                Dim r As RectangleF = DocExtent
                Return New PointF(r.X + r.Width / 2, r.Y + r.Height / 2)
            End Get
        End Property

        <Browsable(False)>
        Public ReadOnly Property DocumentTopLeft As PointF
            Get
                If mDocument Is Nothing Then Return PointF.Empty
                Return mDocument.TopLeft
            End Get
        End Property

        <Browsable(False)>
        Public ReadOnly Property DocumentSize As SizeF
            Get
                If mDocument Is Nothing Then Return SizeF.Empty
                Return mDocument.Size
            End Get
        End Property

        ''' <summary>The client area less the scroll bars.</summary>
        Public Overrides ReadOnly Property DisplayRectangle As Rectangle
            Get
                Dim r As Rectangle = ClientRectangle
                If mVScroll IsNot Nothing AndAlso mVScroll.Visible Then r.Width -= mVScroll.Width
                If mHScroll IsNot Nothing AndAlso mHScroll.Visible Then r.Height -= mHScroll.Height
                If r.Width < 0 Then r.Width = 0
                If r.Height < 0 Then r.Height = 0
                Return r
            End Get
        End Property

        Public Function ConvertDocToView(p As PointF) As Point
            Return New Point(CInt(Math.Round((p.X - mDocPosition.X) * mDocScale)), CInt(Math.Round((p.Y - mDocPosition.Y) * mDocScale)))
        End Function

        Public Function ConvertDocToView(s As SizeF) As Size
            Return New Size(CInt(Math.Round(s.Width * mDocScale)), CInt(Math.Round(s.Height * mDocScale)))
        End Function

        Public Function ConvertDocToView(r As RectangleF) As Rectangle
            Dim p As Point = ConvertDocToView(r.Location)
            Return New Rectangle(p, ConvertDocToView(r.Size))
        End Function

        Public Function ConvertViewToDoc(p As Point) As PointF
            Return New PointF(p.X / mDocScale + mDocPosition.X, p.Y / mDocScale + mDocPosition.Y)
        End Function

        Public Function ConvertViewToDoc(s As Size) As SizeF
            Return New SizeF(s.Width / mDocScale, s.Height / mDocScale)
        End Function

        Public Function ConvertViewToDoc(r As Rectangle) As RectangleF
            Return New RectangleF(ConvertViewToDoc(r.Location), ConvertViewToDoc(r.Size))
        End Function

        ''' <summary>Zooms so the whole document fits the view.</summary>
        Public Overridable Sub RescaleToFit()
            Dim b As RectangleF = ComputeDocumentBounds()
            Dim r As Rectangle = DisplayRectangle
            If b.Width <= 0 OrElse b.Height <= 0 OrElse r.Width <= 0 OrElse r.Height <= 0 Then
                DocPosition = b.Location
                Return
            End If
            DocScale = Math.Min(r.Width / b.Width, r.Height / b.Height)
            DocPosition = b.Location
        End Sub

        ''' <summary>Zooms to newscale with the given document point in the middle of the view.</summary>
        Public Overridable Sub RescaleWithCenter(newscale As Single, center As PointF)
            DocScale = newscale
            Dim r As Rectangle = DisplayRectangle
            DocPosition = New PointF(center.X - r.Width / 2 / mDocScale, center.Y - r.Height / 2 / mDocScale)
        End Sub

        ''' <summary>Scrolls by a number of lines (16 pixels each) in each direction.</summary>
        Public Overridable Sub ScrollLine(dx As Single, dy As Single)
            DocPosition = New PointF(mDocPosition.X + dx * 16 / mDocScale, mDocPosition.Y + dy * 16 / mDocScale)
        End Sub

        Public Overridable Sub ScrollPage(dx As Single, dy As Single)
            Dim e As RectangleF = DocExtent
            DocPosition = New PointF(mDocPosition.X + dx * e.Width, mDocPosition.Y + dy * e.Height)
        End Sub

        ''' <summary>Scrolls the least needed to show a document rectangle.</summary>
        Public Overridable Sub ScrollRectangleToVisible(r As RectangleF)
            Dim e As RectangleF = DocExtent
            Dim x As Single = mDocPosition.X, y As Single = mDocPosition.Y
            If r.Width > e.Width OrElse r.X < e.X Then
                x = r.X
            ElseIf r.Right > e.Right Then
                x = r.Right - e.Width
            End If
            If r.Height > e.Height OrElse r.Y < e.Y Then
                y = r.Y
            ElseIf r.Bottom > e.Bottom Then
                y = r.Bottom - e.Height
            End If
            DocPosition = New PointF(x, y)
        End Sub

        <Browsable(False)>
        Public ReadOnly Property HorizontalScrollBar As HScrollBar
            Get
                Return mHScroll
            End Get
        End Property

        <Browsable(False)>
        Public ReadOnly Property VerticalScrollBar As VScrollBar
            Get
                Return mVScroll
            End Get
        End Property

        Public Property ShowHorizontalScrollBar As GoViewScrollBarVisibility
            Get
                Return mShowH
            End Get
            Set(value As GoViewScrollBarVisibility)
                mShowH = value
                UpdateScrollBars()
            End Set
        End Property

        Public Property ShowVerticalScrollBar As GoViewScrollBarVisibility
            Get
                Return mShowV
            End Get
            Set(value As GoViewScrollBarVisibility)
                mShowV = value
                UpdateScrollBars()
            End Set
        End Property

        Public Property ShowsNegativeCoordinates As Boolean = True

        Private Sub OnScrollBarScroll(sender As Object, e As ScrollEventArgs)
            If mUpdatingScrollBars Then Return
            If sender Is mHScroll Then
                DocPosition = New PointF(e.NewValue / mDocScale, mDocPosition.Y)
            Else
                DocPosition = New PointF(mDocPosition.X, e.NewValue / mDocScale)
            End If
        End Sub

        ''' <summary>Sets the scroll bars' ranges from the document bounds and the visible extent.</summary>
        Protected Overridable Sub UpdateScrollBars()
            If mHScroll Is Nothing OrElse mVScroll Is Nothing OrElse mUpdatingScrollBars Then Return
            mUpdatingScrollBars = True
            Try
                Dim ext As RectangleF = DocExtent
                Dim total As RectangleF = ext
                If mDocument IsNot Nothing Then total = RectangleF.Union(mDocument.Bounds, ext)
                Dim needH As Boolean = total.Width > ext.Width + 0.5F OrElse total.X < ext.X - 0.5F
                Dim needV As Boolean = total.Height > ext.Height + 0.5F OrElse total.Y < ext.Y - 0.5F
                Dim showH As Boolean = mShowH = GoViewScrollBarVisibility.Show OrElse (mShowH = GoViewScrollBarVisibility.IfNeeded AndAlso needH)
                Dim showV As Boolean = mShowV = GoViewScrollBarVisibility.Show OrElse (mShowV = GoViewScrollBarVisibility.IfNeeded AndAlso needV)
                If mHScroll.Visible <> showH Then mHScroll.Visible = showH
                If mVScroll.Visible <> showV Then mVScroll.Visible = showV
                LayoutScrollBars()
                SetBar(mHScroll, total.X, total.Right, ext.X, ext.Width)
                SetBar(mVScroll, total.Y, total.Bottom, ext.Y, ext.Height)
            Finally
                mUpdatingScrollBars = False
            End Try
        End Sub

        Private Sub SetBar(bar As ScrollBar, lo As Single, hi As Single, pos As Single, page As Single)
            Dim s As Double = mDocScale
            Dim min As Integer = ClampInt(Math.Floor(lo * s)), max As Integer = ClampInt(Math.Ceiling(hi * s))
            Dim large As Integer = Math.Max(1, ClampInt(page * s))
            If max < min + large Then max = min + large
            bar.Minimum = min
            bar.Maximum = max
            bar.LargeChange = large
            bar.SmallChange = 16
            Dim v As Integer = ClampInt(pos * s)
            If v < min Then v = min
            If v > max - large + 1 Then v = Math.Max(min, max - large + 1)
            bar.Value = v
        End Sub

        Private Shared Function ClampInt(v As Double) As Integer
            If Double.IsNaN(v) Then Return 0
            If v > Integer.MaxValue / 4 Then Return Integer.MaxValue \ 4
            If v < Integer.MinValue / 4 Then Return Integer.MinValue \ 4
            Return CInt(v)
        End Function

        Private Sub LayoutScrollBars()
            Dim c As Rectangle = ClientRectangle
            Dim vw As Integer = If(mVScroll.Visible, SystemInformation.VerticalScrollBarWidth, 0)
            Dim hh As Integer = If(mHScroll.Visible, SystemInformation.HorizontalScrollBarHeight, 0)
            mVScroll.SetBounds(c.Right - vw, c.Top, vw, Math.Max(0, c.Height - hh))
            mHScroll.SetBounds(c.Left, c.Bottom - hh, Math.Max(0, c.Width - vw), hh)
        End Sub

        Protected Overrides Sub OnSizeChanged(e As EventArgs)
            MyBase.OnSizeChanged(e)
            UpdateScrollBars()
            Invalidate()
        End Sub

#End Region

#Region " Appearance properties "

        Public Property AllowSelect As Boolean = True
        Public Property AllowMove As Boolean = True
        Public Property AllowCopy As Boolean = True
        Public Property AllowResize As Boolean = True
        Public Property AllowReshape As Boolean = True
        Public Property AllowDelete As Boolean = True
        Public Property AllowInsert As Boolean = True
        Public Property AllowLink As Boolean = True
        Public Property AllowEdit As Boolean = True
        Public Property AllowKey As Boolean = True
        Public Property AllowMouse As Boolean = True
        Public Property AllowDragOut As Boolean = True
        Public Property ArrowMoveLarge As Single = 10
        Public Property ArrowMoveSmall As Single = 1
        Public Property Border3DStyle As Border3DStyle = Border3DStyle.Flat
        Public Property CompositingQuality As CompositingQuality = CompositingQuality.Default
        Public Property SmoothingMode As SmoothingMode = SmoothingMode.HighQuality
        Public Property TextRenderingHint As Drawing.Text.TextRenderingHint = Drawing.Text.TextRenderingHint.SystemDefault
        Public Property InterpolationMode As InterpolationMode = InterpolationMode.HighQualityBicubic
        Public Property PixelOffsetMode As PixelOffsetMode = PixelOffsetMode.Default
        Public Property ContextClickSingleSelection As Boolean = True
        ''' <summary>
        ''' Nothing in this view reads DragsRealtime. In GoDiagram, False makes a drag show an image
        ''' of the selection instead of moving the objects at once.
        ''' </summary>
        Public Property DragsRealtime As Boolean = True
        Public Property DrawsXorMode As Boolean = True
        Public Property ExternalDragDropsOnEnter As Boolean
        Public Property NoFocusSelectionColor As Color = Color.Gray
        Public Property PrimarySelectionColor As Color = Color.Chartreuse
        Public Property SecondarySelectionColor As Color = Color.Cyan
        Public Property PaintGreekScale As Single = 0.2F
        Public Property PaintNothingScale As Single = 0.05F
        ''' <summary>
        ''' Nothing in this view reads PortGravity; GoDiagram's linking tools use it as the distance
        ''' within which a port is found.
        ''' </summary>
        Public Property PortGravity As Single = 100
        Public Property ResizeHandleWidth As Single = 6
        Public Property ResizeHandleHeight As Single = 6
        Public Property ResizeHandlePenWidth As Single = 1
        Public Property ShadowColor As Color = Color.LightGray
        Public Property ShadowOffset As SizeF = New SizeF(5, 5)
        Public Property ImageList As ImageList
        Public Property NewLinkPrototype As IGoLink
        Public Property PrintScale As Single = 0.9F
        Public Property PrintsViewObjects As Boolean

        Public Property BorderStyle As BorderStyle
            Get
                Return mBorderStyle
            End Get
            Set(value As BorderStyle)
                mBorderStyle = value
                Invalidate()
            End Set
        End Property

#End Region

#Region " Grid and sheet "

        Public Overridable Function CreateGrid() As GoGrid
            Dim g As New GoGrid()
            g.Bounds = New RectangleF(-100000, -100000, 200000, 200000)
            Return g
        End Function

        <Browsable(False)>
        Public ReadOnly Property Grid As GoGrid
            Get
                Return mGrid
            End Get
        End Property

        Public Overridable Function CreateSheet() As GoSheet
            Return New GoSheet()
        End Function

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Overridable Property Sheet As GoSheet
            Get
                Return mSheet
            End Get
            Set(value As GoSheet)
                If mSheet IsNot Nothing Then mSheet.Remove()
                mSheet = value
                If value IsNot Nothing Then mDecorationLayer.Add(value)
                Invalidate()
            End Set
        End Property

        Public Overridable Property SheetStyle As GoViewSheetStyle
            Get
                Return mSheetStyle
            End Get
            Set(value As GoViewSheetStyle)
                mSheetStyle = value
                Invalidate()
            End Set
        End Property

        Public Overridable Property GridStyle As GoViewGridStyle
            Get
                Return If(mGrid Is Nothing, GoViewGridStyle.None, mGrid.Style)
            End Get
            Set(value As GoViewGridStyle)
                If mGrid IsNot Nothing Then mGrid.Style = value
                Invalidate()
            End Set
        End Property

        Public Overridable Property GridCellSize As SizeF
            Get
                Return If(mGrid Is Nothing, New SizeF(50, 50), mGrid.CellSize)
            End Get
            Set(value As SizeF)
                If mGrid IsNot Nothing Then mGrid.CellSize = value
                Invalidate()
            End Set
        End Property

        Public Property GridCellSizeWidth As Single
            Get
                Return GridCellSize.Width
            End Get
            Set(value As Single)
                GridCellSize = New SizeF(value, GridCellSize.Height)
            End Set
        End Property

        Public Property GridCellSizeHeight As Single
            Get
                Return GridCellSize.Height
            End Get
            Set(value As Single)
                GridCellSize = New SizeF(GridCellSize.Width, value)
            End Set
        End Property

        Private Sub GridSet(a As Action(Of GoGrid))
            If mGrid IsNot Nothing Then a(mGrid)
            Invalidate()
        End Sub

        Public Property GridOrigin As PointF
            Get
                Return If(mGrid Is Nothing, PointF.Empty, mGrid.Origin)
            End Get
            Set(value As PointF)
                GridSet(Sub(g) g.Origin = value)
            End Set
        End Property

        Public Property GridOriginRelative As Boolean
            Get
                Return mGrid IsNot Nothing AndAlso mGrid.OriginRelative
            End Get
            Set(value As Boolean)
                GridSet(Sub(g) g.OriginRelative = value)
            End Set
        End Property

        Public Property GridLineColor As Color
            Get
                Return If(mGrid Is Nothing, Color.Empty, mGrid.LineColor)
            End Get
            Set(value As Color)
                GridSet(Sub(g) g.LineColor = value)
            End Set
        End Property

        Public Property GridLineWidth As Single
            Get
                Return If(mGrid Is Nothing, 0, mGrid.LineWidth)
            End Get
            Set(value As Single)
                GridSet(Sub(g) g.LineWidth = value)
            End Set
        End Property

        Public Property GridLineDashStyle As DashStyle
            Get
                Return If(mGrid Is Nothing, DashStyle.Solid, mGrid.LineDashStyle)
            End Get
            Set(value As DashStyle)
                GridSet(Sub(g) g.LineDashStyle = value)
            End Set
        End Property

        Public Property GridLineDashPattern As Single()
            Get
                Return If(mGrid Is Nothing, Nothing, mGrid.LineDashPattern)
            End Get
            Set(value As Single())
                GridSet(Sub(g) g.LineDashPattern = value)
            End Set
        End Property

        Public Property GridMajorLineColor As Color
            Get
                Return If(mGrid Is Nothing, Color.Empty, mGrid.MajorLineColor)
            End Get
            Set(value As Color)
                GridSet(Sub(g) g.MajorLineColor = value)
            End Set
        End Property

        Public Property GridMajorLineWidth As Single
            Get
                Return If(mGrid Is Nothing, 0, mGrid.MajorLineWidth)
            End Get
            Set(value As Single)
                GridSet(Sub(g) g.MajorLineWidth = value)
            End Set
        End Property

        Public Property GridMajorLineDashStyle As DashStyle
            Get
                Return If(mGrid Is Nothing, DashStyle.Solid, mGrid.MajorLineDashStyle)
            End Get
            Set(value As DashStyle)
                GridSet(Sub(g) g.MajorLineDashStyle = value)
            End Set
        End Property

        Public Property GridMajorLineDashPattern As Single()
            Get
                Return If(mGrid Is Nothing, Nothing, mGrid.MajorLineDashPattern)
            End Get
            Set(value As Single())
                GridSet(Sub(g) g.MajorLineDashPattern = value)
            End Set
        End Property

        Public Property GridMajorLineFrequency As Size
            Get
                Return If(mGrid Is Nothing, Size.Empty, mGrid.MajorLineFrequency)
            End Get
            Set(value As Size)
                GridSet(Sub(g) g.MajorLineFrequency = value)
            End Set
        End Property

        Public Property GridSnapDrag As GoViewSnapStyle
            Get
                Return If(mGrid Is Nothing, GoViewSnapStyle.None, mGrid.SnapDrag)
            End Get
            Set(value As GoViewSnapStyle)
                If mGrid IsNot Nothing Then mGrid.SnapDrag = value
            End Set
        End Property

        Public Property GridSnapResize As GoViewSnapStyle
            Get
                Return If(mGrid Is Nothing, GoViewSnapStyle.None, mGrid.SnapResize)
            End Get
            Set(value As GoViewSnapStyle)
                If mGrid IsNot Nothing Then mGrid.SnapResize = value
            End Set
        End Property

        Public Property GridUnboundedSpots As Integer
            Get
                Return If(mGrid Is Nothing, 0, mGrid.UnboundedSpots)
            End Get
            Set(value As Integer)
                If mGrid IsNot Nothing Then mGrid.UnboundedSpots = value
            End Set
        End Property

        Public Function SnapPoint(p As PointF) As PointF
            Return SnapPoint(p, Nothing)
        End Function

        ''' <summary>The grid point nearest p while drag snapping is on; p itself otherwise.</summary>
        Public Overridable Function SnapPoint(p As PointF, obj As GoObject) As PointF
            If mGrid Is Nothing OrElse GridSnapDrag = GoViewSnapStyle.None Then Return p
            If Not mGrid.CanSnapPoint(p, obj, Me) Then Return p
            Return mGrid.SnapPoint(p, obj, Me)
        End Function

#End Region

#Region " Painting "

        <Browsable(False)>
        Public ReadOnly Property IsPrinting As Boolean
            Get
                Return mIsPrinting
            End Get
        End Property

        Protected Overrides Sub OnPaintBackground(e As PaintEventArgs)
        End Sub

        Protected Overrides Sub OnPaint(evt As PaintEventArgs)
            Dim g As Graphics = evt.Graphics
            g.SmoothingMode = SmoothingMode
            g.TextRenderingHint = TextRenderingHint
            g.InterpolationMode = InterpolationMode
            g.PixelOffsetMode = PixelOffsetMode
            g.CompositingQuality = CompositingQuality
            Using b As New SolidBrush(BackColor)
                g.FillRectangle(b, ClientRectangle)
            End Using
            If BackgroundImage IsNot Nothing Then PaintBackgroundImage(g)
            Dim state As GraphicsState = g.Save()
            Try
                g.SetClip(DisplayRectangle, CombineMode.Intersect)
                g.ScaleTransform(mDocScale, mDocScale)
                g.TranslateTransform(-mDocPosition.X, -mDocPosition.Y)
                Dim clip As RectangleF = ConvertViewToDoc(Rectangle.Intersect(evt.ClipRectangle, DisplayRectangle))
                PaintView(g, clip)
            Finally
                g.Restore(state)
            End Try
            If mBorderStyle <> BorderStyle.None Then
                ControlPaint.DrawBorder3D(g, ClientRectangle, If(mBorderStyle = BorderStyle.Fixed3D, Border3DStyle.Sunken, Border3DStyle.Flat))
            End If
            MyBase.OnPaint(evt)
        End Sub

        Private Sub PaintBackgroundImage(g As Graphics)
            Dim img As Image = BackgroundImage
            Dim r As Rectangle = DisplayRectangle
            Select Case BackgroundImageLayout
                Case ImageLayout.None
                    g.DrawImage(img, r.X, r.Y, img.Width, img.Height)
                Case ImageLayout.Center
                    g.DrawImage(img, r.X + (r.Width - img.Width) \ 2, r.Y + (r.Height - img.Height) \ 2, img.Width, img.Height)
                Case ImageLayout.Stretch
                    g.DrawImage(img, r)
                Case ImageLayout.Zoom
                    Dim sc As Double = Math.Min(r.Width / CDbl(Math.Max(1, img.Width)), r.Height / CDbl(Math.Max(1, img.Height)))
                    Dim w As Integer = CInt(img.Width * sc), h As Integer = CInt(img.Height * sc)
                    g.DrawImage(img, r.X + (r.Width - w) \ 2, r.Y + (r.Height - h) \ 2, w, h)
                Case Else
                    Using tb As New TextureBrush(img)
                        g.FillRectangle(tb, r)
                    End Using
            End Select
        End Sub

        ''' <summary>Paints paper, background decoration and objects for a document rectangle.</summary>
        Protected Overridable Sub PaintView(g As Graphics, clipRect As RectangleF)
            PaintPaperColor(g, clipRect)
            PaintBackgroundDecoration(g, clipRect)
            If mDocScale >= PaintNothingScale OrElse mIsPrinting Then PaintObjects(True, True, g, clipRect)
        End Sub

        Protected Overridable Sub PaintPaperColor(g As Graphics, clipRect As RectangleF)
            If mDocument Is Nothing OrElse mDocument.PaperColor = Color.Empty OrElse mIsPrinting Then Return
            Using b As New SolidBrush(mDocument.PaperColor)
                g.FillRectangle(b, clipRect)
            End Using
        End Sub

        Protected Overridable Sub PaintBackgroundDecoration(g As Graphics, clipRect As RectangleF)
            If mSheet IsNot Nothing AndAlso mSheetStyle <> GoViewSheetStyle.None AndAlso mDocument IsNot Nothing Then
                mSheet.SetBoundsQuiet(mDocument.Bounds)
                mSheet.Paint(g, Me)
            End If
            If mGrid IsNot Nothing AndAlso mGrid.Visible AndAlso mGrid.Style <> GoViewGridStyle.None AndAlso (Not mIsPrinting OrElse mGrid.Printable) Then
                Dim st As GraphicsState = g.Save()
                Try
                    g.SetClip(clipRect, CombineMode.Intersect)
                    mGrid.Paint(g, Me)
                Catch ex As Exception
                    ' A grid that cannot draw leaves the background plain; the objects still draw.
                Finally
                    g.Restore(st)
                End Try
            End If
        End Sub

        ''' <summary>Paints the document layers and/or the view layers, bottom first.</summary>
        Protected Overridable Sub PaintObjects(doc As Boolean, view As Boolean, g As Graphics, clipRect As RectangleF)
            For Each ly As GoLayer In mLayers.AllLayers()
                If (ly.IsInDocument AndAlso doc) OrElse (ly.IsInView AndAlso view) Then
                    If mIsPrinting AndAlso ly Is mTopLayer Then Continue For
                    If mIsPrinting AndAlso ly.IsInView AndAlso Not PrintsViewObjects Then Continue For
                    ly.Paint(g, Me, clipRect)
                End If
            Next
        End Sub

        ''' <summary>A picture of the visible part of the view.</summary>
        Public Function GetBitmap() As Bitmap
            Dim r As Rectangle = DisplayRectangle
            Dim bmp As New Bitmap(Math.Max(1, r.Width), Math.Max(1, r.Height))
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(BackColor)
                g.SmoothingMode = SmoothingMode
                g.ScaleTransform(mDocScale, mDocScale)
                g.TranslateTransform(-mDocPosition.X, -mDocPosition.Y)
                PaintView(g, DocExtent)
            End Using
            Return bmp
        End Function

        Public Function GetBitmapFromCollection(coll As IEnumerable(Of GoObject)) As Bitmap
            Return GetBitmapFromCollection(coll, GoDocument.ComputeBounds(coll, Me), 1.0F, True)
        End Function

        Public Function GetBitmapFromCollection(coll As IEnumerable(Of GoObject), bounds As RectangleF, paper As Boolean) As Bitmap
            Return GetBitmapFromCollection(coll, bounds, 1.0F, paper)
        End Function

        ''' <summary>A picture of the given objects over a document rectangle at a scale, on white paper when asked.</summary>
        Public Overridable Function GetBitmapFromCollection(coll As IEnumerable(Of GoObject), bounds As RectangleF, scale As Single, paper As Boolean) As Bitmap
            If scale <= 0 Then scale = 1
            Dim w As Integer = Math.Max(1, CInt(Math.Ceiling(bounds.Width * scale)))
            Dim h As Integer = Math.Max(1, CInt(Math.Ceiling(bounds.Height * scale)))
            Dim bmp As New Bitmap(w, h)
            Using g As Graphics = Graphics.FromImage(bmp)
                If paper Then g.Clear(If(mDocument IsNot Nothing AndAlso mDocument.PaperColor <> Color.Empty, mDocument.PaperColor, Color.White)) Else g.Clear(Color.Transparent)
                g.SmoothingMode = SmoothingMode
                g.TextRenderingHint = TextRenderingHint
                g.ScaleTransform(scale, scale)
                g.TranslateTransform(-bounds.X, -bounds.Y)
                If coll IsNot Nothing Then
                    Dim objs As New List(Of GoObject)
                    For Each o As GoObject In coll
                        objs.Add(o)
                    Next
                    For Each ly As GoLayer In mLayers.AllLayers()
                        For Each o As GoObject In ly.Objects.ToArray()
                            If objs.Contains(o) AndAlso o.CanView() Then
                                Try
                                    o.Paint(g, Me)
                                Catch ex As Exception
                                End Try
                                objs.Remove(o)
                            End If
                        Next
                    Next
                    For Each o As GoObject In objs
                        If o.CanView() Then
                            Try
                                o.Paint(g, Me)
                            Catch ex As Exception
                            End Try
                        End If
                    Next
                End If
            End Using
            Return bmp
        End Function

        ''' <summary>Draws (or, with drawnew False, just erases) the rubber-band rectangle in view coordinates.</summary>
        Public Overridable Sub DrawXorBox(rect As Rectangle, drawnew As Boolean)
            Invalidate()
            If Not drawnew Then
                mXorBox = Rectangle.Empty
                Return
            End If
            mXorBox = rect
            Update()
            Using g As Graphics = CreateGraphics()
                Using p As New Pen(Color.Black, 1)
                    p.DashStyle = DashStyle.Dot
                    g.DrawRectangle(p, rect)
                End Using
            End Using
        End Sub
        Private mXorBox As Rectangle

#End Region

#Region " Mouse, keys and tools "

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property Tool As GoTool
            Get
                Return mTool
            End Get
            Set(value As GoTool)
                If value Is Nothing Then value = mDefaultTool
                If value Is mTool Then Return
                Dim old As GoTool = mTool
                mTool = value
                mHoverCursor = Nothing
                If old IsNot Nothing Then old.Stop()
                value.Start()
            End Set
        End Property

        <Browsable(False)>
        Public ReadOnly Property DefaultTool As GoTool
            Get
                Return mDefaultTool
            End Get
        End Property

        ''' <summary>Puts newtool in place of the default tool's mouse tool of type tooltype; returns the old one.</summary>
        Public Function ReplaceMouseTool(tooltype As Type, newtool As GoTool) As GoTool
            Return mDefaultTool.Replace(tooltype, newtool)
        End Function

        Public Function FindMouseTool(tooltype As Type) As GoTool
            Return mDefaultTool.Find(tooltype)
        End Function

        <Browsable(False)>
        Public ReadOnly Property LastInput As GoInputEventArgs
            Get
                Return mLastInput
            End Get
        End Property

        Public Property FirstInput As New GoInputEventArgs()

        Private Sub RecordInput(e As MouseEventArgs, clicks As Integer)
            mLastInput.MouseEventArgs = e
            mLastInput.ViewPoint = e.Location
            mLastInput.DocPoint = ConvertViewToDoc(e.Location)
            mLastInput.Buttons = e.Button
            mLastInput.Modifiers = Control.ModifierKeys
            mLastInput.Delta = e.Delta
            mLastInput.DoubleClick = clicks >= 2
        End Sub

        Protected Overrides Sub OnMouseDown(evt As MouseEventArgs)
            MyBase.OnMouseDown(evt)
            If Not Focused Then Focus()
            RecordInput(evt, evt.Clicks)
            FirstInput = New GoInputEventArgs(mLastInput)
            If Not AllowMouse Then Return
            If mTool IsNot Nothing Then mTool.DoMouseDown()
        End Sub

        Protected Overrides Sub OnMouseMove(evt As MouseEventArgs)
            MyBase.OnMouseMove(evt)
            RecordInput(evt, 0)
            If Not AllowMouse Then Return
            If mTool IsNot Nothing Then mTool.DoMouseMove()
            If evt.Button = MouseButtons.None Then DoHover()
        End Sub

        ''' <summary>The tool finishes its gesture (selection, move, resize) before MouseUp is raised.</summary>
        Protected Overrides Sub OnMouseUp(evt As MouseEventArgs)
            RecordInput(evt, 0)
            mLastInput.DoubleClick = FirstInput.DoubleClick
            If AllowMouse AndAlso mTool IsNot Nothing Then mTool.DoMouseUp()
            MyBase.OnMouseUp(evt)
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            RecordInput(e, 0)
            If AllowMouse Then DoMouseWheel()
            MyBase.OnMouseWheel(e)
        End Sub

        ''' <summary>Ctrl+wheel zooms around the pointer; the wheel alone scrolls (Shift scrolls sideways).</summary>
        Public Overridable Sub DoMouseWheel()
            Dim d As Integer = mLastInput.Delta
            If d = 0 Then Return
            If mLastInput.Control Then
                Dim p As PointF = mLastInput.DocPoint
                Dim ns As Single = mDocScale * CSng(If(d > 0, 1.1, 1 / 1.1))
                DocScale = ns
                DocPosition = New PointF(p.X - mLastInput.ViewPoint.X / mDocScale, p.Y - mLastInput.ViewPoint.Y / mDocScale)
            ElseIf mLastInput.Shift Then
                ScrollLine(-d / 40.0F, 0)
            Else
                ScrollLine(0, -d / 40.0F)
            End If
        End Sub

        Private Sub DoHover()
            Dim p As PointF = mLastInput.DocPoint
            Dim h As IGoHandle = PickHandle(p)
            Dim cur As String = Nothing
            If h IsNot Nothing Then cur = If(h.CursorName, "sizeall")
            Dim obj As GoObject = PickObject(True, False, p, False)
            If obj IsNot mHoverObject Then
                Dim old As GoObject = mHoverObject
                mHoverObject = obj
                UpdateToolTip(obj)
                Dim o As GoObject = obj
                While o IsNot Nothing
                    If o.OnEnterLeave(old, obj, Me) Then Exit While
                    o = o.Parent
                End While
                If old IsNot Nothing AndAlso (obj Is Nothing OrElse Not obj.IsChildOf(old)) Then old.OnEnterLeave(old, obj, Me)
            End If
            If cur Is Nothing AndAlso obj IsNot Nothing Then
                Dim o As GoObject = obj
                While o IsNot Nothing AndAlso cur Is Nothing
                    cur = o.GetCursorName(Me)
                    o = o.Parent
                End While
                If cur Is Nothing AndAlso AllowMove Then
                    Dim sel As GoObject = PickObject(True, False, p, True)
                    If sel IsNot Nothing AndAlso sel.CanMove() Then cur = "move"
                End If
            End If
            ' The cursor changes only when what is under the mouse asks for another one, so a cursor
            ' the host sets stays until then.
            Dim c As Cursor = CursorFromName(cur)
            If mTool Is mDefaultTool AndAlso c IsNot mHoverCursor Then
                mHoverCursor = c
                Cursor = c
            End If
        End Sub
        Private mHoverCursor As Cursor

        Private mToolTip As ToolTip

        ''' <summary>Shows the tool tip of the object under the mouse (or of its nearest parent that has one).</summary>
        Private Sub UpdateToolTip(obj As GoObject)
            Dim tip As String = Nothing
            Dim o As GoObject = obj
            While o IsNot Nothing AndAlso String.IsNullOrEmpty(tip)
                tip = o.GetToolTip(Me)
                o = o.Parent
            End While
            If String.IsNullOrEmpty(tip) AndAlso mToolTip Is Nothing Then Return
            If mToolTip Is Nothing Then mToolTip = New ToolTip()
            mToolTip.SetToolTip(Me, If(tip, ""))
        End Sub

        Public Overridable Function CursorFromName(name As String) As Cursor
            Select Case If(name, "").ToLowerInvariant()
                Case "hand", "pointer" : Return Cursors.Hand
                Case "cross", "crosshair" : Return Cursors.Cross
                Case "move", "sizeall" : Return Cursors.SizeAll
                Case "sizens", "n-resize", "s-resize" : Return Cursors.SizeNS
                Case "sizewe", "e-resize", "w-resize" : Return Cursors.SizeWE
                Case "sizenwse" : Return Cursors.SizeNWSE
                Case "sizenesw" : Return Cursors.SizeNESW
                Case "wait" : Return Cursors.WaitCursor
                Case "help" : Return Cursors.Help
                Case "no", "not-allowed" : Return Cursors.No
                Case "text", "ibeam" : Return Cursors.IBeam
                Case Else : Return Cursors.Default
            End Select
        End Function

        ''' <summary>Clicks on an object go to it (and its parents) and then to ObjectSingleClicked; else BackgroundSingleClicked.</summary>
        ''' <summary>The object a click reports: the selectable object there, else the top-level object there.</summary>
        Private Function ClickedObject(p As PointF, ByRef deepest As GoObject) As GoObject
            deepest = PickObject(True, False, p, False)
            If TypeOf deepest Is GoHandle Then deepest = CType(deepest, GoHandle).SelectedObject
            If deepest Is Nothing Then Return Nothing
            Dim sel As GoObject = PickObject(True, False, p, True)
            If sel IsNot Nothing Then Return sel
            Return deepest.TopLevelObject
        End Function

        ''' <summary>A click goes to the object there and its parents (OnSingleClick), then to ObjectSingleClicked; else BackgroundSingleClicked.</summary>
        Public Overridable Function DoSingleClick(evt As GoInputEventArgs) As Boolean
            Dim deepest As GoObject = Nothing
            Dim obj As GoObject = ClickedObject(evt.DocPoint, deepest)
            If obj IsNot Nothing Then
                Dim o As GoObject = deepest
                While o IsNot Nothing
                    If o.OnSingleClick(evt, Me) Then Exit While
                    o = o.Parent
                End While
                OnObjectSingleClicked(New GoObjectEventArgs(obj, evt))
                Return True
            End If
            OnBackgroundSingleClicked(evt)
            Return False
        End Function

        Public Overridable Function DoDoubleClick(evt As GoInputEventArgs) As Boolean
            Dim deepest As GoObject = Nothing
            Dim obj As GoObject = ClickedObject(evt.DocPoint, deepest)
            If obj IsNot Nothing Then
                Dim o As GoObject = deepest
                While o IsNot Nothing
                    If o.OnDoubleClick(evt, Me) Then Exit While
                    o = o.Parent
                End While
                OnObjectDoubleClicked(New GoObjectEventArgs(obj, evt))
                Return True
            End If
            OnBackgroundDoubleClicked(evt)
            Return False
        End Function

        Public Overridable Function DoContextClick(evt As GoInputEventArgs) As Boolean
            Dim obj As GoObject = PickObject(True, False, evt.DocPoint, False)
            If obj IsNot Nothing Then
                Dim o As GoObject = obj
                While o IsNot Nothing
                    Dim cms As ContextMenuStrip = o.GetContextMenuStrip(Me)
                    If cms Is Nothing Then cms = o.GetContextMenu(Me)
                    If cms IsNot Nothing Then
                        cms.Show(Me, evt.ViewPoint)
                        Exit While
                    End If
                    o = o.Parent
                End While
                RaiseEvent ObjectContextClicked(Me, New GoObjectEventArgs(obj, evt))
                Return True
            End If
            RaiseEvent BackgroundContextClicked(Me, evt)
            Return False
        End Function

        Protected Overridable Sub OnObjectSingleClicked(evt As GoObjectEventArgs)
            RaiseEvent ObjectSingleClicked(Me, evt)
        End Sub

        Protected Overridable Sub OnObjectDoubleClicked(evt As GoObjectEventArgs)
            RaiseEvent ObjectDoubleClicked(Me, evt)
        End Sub

        Protected Overridable Sub OnBackgroundSingleClicked(evt As GoInputEventArgs)
            RaiseEvent BackgroundSingleClicked(Me, evt)
        End Sub

        Protected Overridable Sub OnBackgroundDoubleClicked(evt As GoInputEventArgs)
            RaiseEvent BackgroundDoubleClicked(Me, evt)
        End Sub

        Protected Overridable Sub OnSelectionMoved(evt As EventArgs)
            RaiseEvent SelectionMoved(Me, evt)
        End Sub

        Friend Sub RaiseSelectionMoved()
            OnSelectionMoved(EventArgs.Empty)
        End Sub

        Protected Overridable Sub OnSelectionStarting(evt As EventArgs)
            RaiseEvent SelectionStarting(Me, evt)
        End Sub

        Friend Sub RaiseSelectionStarting()
            OnSelectionStarting(EventArgs.Empty)
        End Sub

        Protected Overridable Sub OnSelectionFinished(evt As EventArgs)
            RaiseEvent SelectionFinished(Me, evt)
        End Sub

        Friend Sub RaiseSelectionFinished()
            OnSelectionFinished(EventArgs.Empty)
        End Sub

        Friend Sub RaiseObjectResized(obj As GoObject)
            RaiseEvent ObjectResized(Me, New GoSelectionEventArgs(obj))
        End Sub

        Friend Sub RaiseLinkRelinked(obj As GoObject)
            RaiseEvent LinkRelinked(Me, New GoSelectionEventArgs(obj))
        End Sub

        Protected Overridable Sub OnClipboardCopied(evt As EventArgs)
            RaiseEvent ClipboardCopied(Me, evt)
        End Sub

        ''' <summary>The objects that a drag of the selection moves: movable top-level parts, with DragsNode parts standing for their node.</summary>
        Friend Function CollectMovable(sel As IEnumerable(Of GoObject)) As List(Of GoObject)
            Dim l As New List(Of GoObject)
            For Each o As GoObject In sel
                Dim m As GoObject = o
                While m IsNot Nothing AndAlso m.DragsNode AndAlso m.Parent IsNot Nothing
                    m = m.Parent
                End While
                If m Is Nothing OrElse Not m.CanMove() Then Continue For
                If Not l.Contains(m) Then l.Add(m)
            Next
            ' A part whose group also moves goes along with the group.
            Return l.Where(Function(o) Not l.Any(Function(p) p IsNot o AndAlso o.IsChildOf(p))).ToList()
        End Function

        ''' <summary>Moves the selection by an offset; links whose ports move with it keep their shape.</summary>
        Public Overridable Sub MoveSelection(sel As GoSelection, offset As SizeF, grid As Boolean)
            If sel Is Nothing Then sel = mSelection
            If offset.Width = 0 AndAlso offset.Height = 0 Then Return
            Dim objs As List(Of GoObject) = CollectMovable(sel)
            Dim links As New List(Of GoLink)
            For Each o As GoObject In objs
                Dim gl As GoLink = TryCast(o, GoLink)
                If gl Is Nothing AndAlso TypeOf o Is GoLabeledLink Then gl = CType(o, GoLabeledLink).RealLink
                If gl IsNot Nothing Then links.Add(gl) : gl.mSuspendPortUpdates += 1
            Next
            Try
                For Each o As GoObject In objs
                    If Not TypeOf o Is IGoLink Then MoveOne(o, offset, grid)
                Next
                For Each o As GoObject In objs
                    If TypeOf o Is IGoLink Then MoveOne(o, offset, False)
                Next
            Finally
                For Each gl As GoLink In links
                    gl.mSuspendPortUpdates -= 1
                Next
            End Try
            For Each gl As GoLink In links
                gl.CalculateStroke()
            Next
            If mDocument IsNot Nothing Then mDocument.UpdateDocumentBounds()
        End Sub

        Private Sub MoveOne(o As GoObject, offset As SizeF, grid As Boolean)
            Dim loc As PointF = o.Location
            Dim nl As New PointF(loc.X + offset.Width, loc.Y + offset.Height)
            If grid AndAlso mGrid IsNot Nothing AndAlso GridSnapDrag = GoViewSnapStyle.Jump AndAlso mGrid.CanSnapPoint(nl, o, Me) Then nl = mGrid.SnapPoint(nl, o, Me)
            o.DoMove(Me, loc, nl)
        End Sub

        Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Left, Keys.Right, Keys.Up, Keys.Down : Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        ''' <summary>Arrow keys move the selection (by ArrowMoveLarge with Shift); Ctrl+arrow is left to the host.</summary>
        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.Handled OrElse Not AllowKey OrElse e.Control OrElse e.Alt Then Return
            Dim d As Single = If(e.Shift, ArrowMoveLarge, ArrowMoveSmall)
            Dim off As SizeF
            Select Case e.KeyCode
                Case Keys.Left : off = New SizeF(-d, 0)
                Case Keys.Right : off = New SizeF(d, 0)
                Case Keys.Up : off = New SizeF(0, -d)
                Case Keys.Down : off = New SizeF(0, d)
                Case Keys.Escape
                    If mTool IsNot mDefaultTool Then mTool.DoCancelMouse()
                    Return
                Case Else : Return
            End Select
            If mSelection.Count = 0 OrElse Not AllowMove Then Return
            StartTransaction()
            MoveSelection(mSelection, off, False)
            FinishTransaction("Move Selection")
            OnSelectionMoved(EventArgs.Empty)
            e.Handled = True
        End Sub

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnLostFocus(e As EventArgs)
            MyBase.OnLostFocus(e)
            Invalidate()
        End Sub

        Public Sub CopyToClipboard(coll As IEnumerable(Of GoObject))
            Dim bmp As Bitmap = GetBitmapFromCollection(coll)
            ' This stub puts only a bitmap of the objects on the clipboard; GoDiagram's copy puts
            ' a copy of the objects there that a paste into a view can read.
            Clipboard.SetImage(bmp)
            OnClipboardCopied(EventArgs.Empty)
        End Sub

        Public Overridable Sub EditCopy()
            If Not AllowCopy OrElse mSelection.Count = 0 Then Return
            CopyToClipboard(mSelection)
        End Sub

#End Region

#Region " Printing "

        ''' <summary>The document area to print.</summary>
        Public Overridable ReadOnly Property PrintDocumentSize As SizeF
            Get
                Dim b As RectangleF = ComputeDocumentBounds()
                Return New SizeF(b.Right - PrintDocumentTopLeft.X, b.Bottom - PrintDocumentTopLeft.Y)
            End Get
        End Property

        Public Overridable ReadOnly Property PrintDocumentTopLeft As PointF
            Get
                Dim b As RectangleF = ComputeDocumentBounds()
                Return b.Location
            End Get
        End Property

        Public Overridable Sub Print()
            Using pd As New PrintDocument()
                AddHandler pd.PrintPage, AddressOf PrintDocumentPage
                AddHandler pd.BeginPrint, Sub(s, e) mPrintPage = 0
                If PrintShowDialog(pd) = DialogResult.OK Then pd.Print()
            End Using
        End Sub

        Protected Overridable Function PrintShowDialog(pd As PrintDocument) As DialogResult
            Using dlg As New PrintDialog()
                dlg.Document = pd
                dlg.UseEXDialog = True
                Return dlg.ShowDialog(Me)
            End Using
        End Function

        Public Overridable Sub PrintPreview()
            Using pd As New PrintDocument()
                AddHandler pd.PrintPage, AddressOf PrintDocumentPage
                AddHandler pd.BeginPrint, Sub(s, e) mPrintPage = 0
                Using dlg As New PrintPreviewDialog()
                    dlg.Document = pd
                    dlg.ShowDialog(Me)
                End Using
            End Using
        End Sub

        ''' <summary>Prints one page: the document is cut into pages of MarginBounds / PrintScale, left to right then top to bottom.</summary>
        Public Overridable Sub PrintDocumentPage(sender As Object, e As PrintPageEventArgs)
            Dim g As Graphics = e.Graphics
            Dim mb As Rectangle = e.MarginBounds
            Dim scale As Single = If(PrintScale > 0, PrintScale, 1)
            Dim pw As Single = mb.Width / scale, ph As Single = mb.Height / scale
            Dim tl As PointF = PrintDocumentTopLeft
            Dim sz As SizeF = PrintDocumentSize
            Dim hpmax As Integer = Math.Max(1, CInt(Math.Ceiling(sz.Width / pw)))
            Dim vpmax As Integer = Math.Max(1, CInt(Math.Ceiling(sz.Height / ph)))
            Dim hp As Integer = mPrintPage Mod hpmax
            Dim vp As Integer = mPrintPage \ hpmax
            Dim clip As New RectangleF(tl.X + hp * pw, tl.Y + vp * ph, pw, ph)
            Dim st As GraphicsState = g.Save()
            mIsPrinting = True
            Try
                g.SetClip(mb)
                g.TranslateTransform(mb.X, mb.Y)
                g.ScaleTransform(scale, scale)
                g.TranslateTransform(-clip.X, -clip.Y)
                PrintView(g, clip)
            Finally
                mIsPrinting = False
                g.Restore(st)
            End Try
            PrintDecoration(g, e, hp, hpmax, vp, vpmax)
            mPrintPage += 1
            e.HasMorePages = mPrintPage < hpmax * vpmax
            If Not e.HasMorePages Then mPrintPage = 0
        End Sub

        Protected Overridable Sub PrintView(g As Graphics, clipRect As RectangleF)
            PaintBackgroundDecoration(g, clipRect)
            PaintObjects(True, PrintsViewObjects, g, clipRect)
        End Sub

        Protected Overridable Sub PrintDecoration(g As Graphics, e As PrintPageEventArgs, hpnum As Integer, hpmax As Integer, vpnum As Integer, vpmax As Integer)
        End Sub

        Friend Property PrintingNow As Boolean
            Get
                Return mIsPrinting
            End Get
            Set(value As Boolean)
                mIsPrinting = value
            End Set
        End Property

#End Region

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing AndAlso mDocument IsNot Nothing Then mDocument.Views.Remove(Me)
            If disposing AndAlso mToolTip IsNot Nothing Then mToolTip.Dispose()
            MyBase.Dispose(disposing)
        End Sub

    End Class

End Namespace
