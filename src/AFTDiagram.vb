Imports System.Drawing.Printing
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports CodeBase.Graphics
Imports Northwoods.Go
Imports Northwoods.Go.Draw

<Serializable()> Public Class AFTDiagram
    Inherits GoView
#Region " VARIABLE STORAGE "

    ''' <summary>
    ''' When True, PrintDocumentPage and PrintDecoration lay out AFTCustomPrintObjects page by page
    ''' instead of printing the diagram itself.
    ''' </summary>
    Friend Property AFTCustomPagePrinting As Boolean
    ''' <summary>
    ''' Ordered content for custom page printing. Only Windows.Forms.Label, C1FlexGridClassic and
    ''' Bitmap entries are drawn; entries of any other type are passed over by the page loop.
    ''' </summary>
    Friend Property AFTCustomPrintObjects As New List(Of Object)
    ''' <summary>
    ''' Images drawn one under another at the top of a custom page, starting from the index held in
    ''' imageCount whenever that index is not -1.
    ''' </summary>
    Friend Property AFTCustomPrintImages As List(Of Image)
    ''' <summary>
    ''' When True, a Label whose Tag converts to True starts a new page unless it is already the
    ''' first item printed on the current page.
    ''' </summary>
    Friend Property AFTCustomPrintSectionNewPage As Boolean = True
    ''' <summary>
    ''' Inset in page units from each side of the printer margin bounds, used for the custom page
    ''' start point and for every width and height limit of grids and images.
    ''' </summary>
    Friend Property AFTCustomPagePadding As Integer = 10
    ''' <summary>
    ''' Vertical gap added below each image in the custom print flow.
    ''' </summary>
    Friend Property AFTCustomItemPadding As Integer = 4
    ''' <summary>
    ''' Built with the control's Font as it stands at construction. It supplies paper kind,
    ''' orientation, margins, scaling and page decoration for both print modes.
    ''' </summary>
    Friend Property AFTPageConfiguration As New AFTPageConfig(Font)
    Friend Property AFTSnaptoGrid As Boolean = True

#Region " OBJECTS and SELECTION BOUNDS "

    ''' <summary>
    ''' Remembered grid line color. The GridStyle setter uses it to restore the lines after they
    ''' were made transparent for style None.
    ''' </summary>
    Private mRENVEVIAGridLineColor As Color = GridLineColor
    ''' <summary>
    ''' This list and those below are cleared and refilled by AFTBoundsCompute, either from the
    ''' selection or from the whole document, depending on its argument.
    ''' </summary>
    Friend Property AFTListPipesSelected As New List(Of AFTView_Pipe)
    Friend Property AFTListJunctionsSelected As New List(Of AFTView_Junction)
    Friend Property AFTBoundsSelectedPipes As New AFTBounds
    Friend Property AFTListAnnotationsSelected As New List(Of AFTView_Annotation)
    Friend Property AFTBoundsSelectedAnnotations As New AFTBounds
    Friend Property AFTBoundsSelectedJunctions As New AFTBounds
    Friend Property AFTBoundsSelectedAll As New AFTBounds

    ''' <summary>
    ''' Alignment bounds: for junctions they hold the extremes of image centers rather than image
    ''' edges, so aligning compares junction centers.
    ''' </summary>
    Friend Property AFTBoundsSelectedAllAlign As New AFTBounds
    Friend Property AFTBoundsSelectedJunctionsAlign As New AFTBounds

#End Region

    ''' <summary>
    ''' Page limit handed to PrinterCancelCheck during custom page printing.
    ''' </summary>
    Friend Property AFTMaxPrintPages As Integer = 100
    ''' <summary>
    ''' Set once a custom print is stopped; later page and decoration events then return at once
    ''' until ResetPrintCounters clears it.
    ''' </summary>
    Friend Property AFTCancelPrint As Boolean
    Friend Property AFTMouseDownAFTDiagramPipeRealLinks As New List(Of AFTDiagramPipeRealLink)

    ''' <summary>
    ''' Drives Animate. It is created stopped, and its interval is set by AnimateEnabled.
    ''' </summary>
    Friend Property TimerAnimate As New Timer

#End Region

#Region " NEW MARGIN FEATURES "

    ''' <summary>
    ''' Document bounds moved to the origin and grown to at least 128 by 128. A diagram measuring 90
    ''' by 300, for example, reports 128 by 300. AFTGetAvailableRectangle uses it as the search
    ''' area.
    ''' </summary>
    Friend ReadOnly Property AFTBoundsAll As RectangleF
        Get
            'Gets the total bounds of all items in the document
            Dim r As RectangleF = Document.ComputeBounds
            ' Only the size is kept: the rectangle always starts at (0,0), whatever offset the
            ' content has.
            r.X = 0
            r.Y = 0

            If r.Width < 128 Then r.Width = 128
            If r.Height < 128 Then r.Height = 128

            Return (r)
        End Get
    End Property

    ''' <summary>
    ''' Removes chart, picture box and button child controls and every diagram object, then resets
    ''' the document bounds to the control size plus 100 in each direction.
    ''' </summary>
    Sub AFTClear()
        'Delete all objects from Document
        Dim lst As New List(Of Control)
        ' The matching controls are gathered first and removed in a second loop, because removing
        ' from Me.Controls while For Each walks it would break the enumeration.
        For Each c As Control In Me.Controls
            If TypeOf c Is DevExpress.XtraCharts.ChartControl Or TypeOf c Is PictureBox Or TypeOf c Is Button Then lst.Add(c)
        Next
        For Each c As Control In lst
            Me.Controls.Remove(c)
        Next

        ' Clears the selection of the workspace diagram held by FORMWorkspace, which is not
        ' necessarily this instance, before the document is emptied.
        FORMWorkspace.DiagramWS.Selection.Clear()
        Document.Clear()
        Document.Bounds = New RectangleF(0, 0, Width + 100, Height + 100)
    End Sub

    ''' <summary>
    ''' Grows Document.Bounds to the right or downward, never shrinking it, whenever the room left
    ''' past the current scroll position is smaller than the visible extent.
    ''' </summary>
    Sub AFTCheckBounds()
        'Modifies the Document.Bounds property of the diagram to ensure that it is large enough to hold all of the displayed elements in it
        Dim w As Single = DocExtent.Width
        Dim h As Single = DocExtent.Height
        ' Room from the left edge of the visible area to the document's right edge. Width 1000
        ' with DocExtent.X 700 gives 300.
        Dim x As Single = Document.Bounds.Width - (DocExtent.X)
        Dim y As Single = Document.Bounds.Height - (DocExtent.Y)
        ' Fixed extra margin of 50 scaled by DocScale, so at scale 1 the document grows 50 units
        ' beyond what is strictly needed.
        Dim padding As Single = 50 * DocScale

        ' Continuing the example: visible width 500 is greater than 300, so the width becomes 1000
        ' + 200 + 50 = 1250 at scale 1. The height test works the same way.
        If x < w Then
            Document.Bounds = New RectangleF(0, 0, Document.Bounds.Width + (w - x) + padding, Document.Bounds.Height)
        End If
        If y < h Then
            Document.Bounds = New RectangleF(0, 0, Document.Bounds.Width, Document.Bounds.Height + (h - y) + padding)
        End If
    End Sub

    Private Sub AFTDiagram_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        AFTCheckBounds()
    End Sub

    Private Sub Animate(sender As Object, e As EventArgs)
        'Redraw each pipe on each step, but handle all of the changes together using SkipsUndoManager
        Document.SkipsUndoManager = True
        ' Each animation tick walks every top-level document object, but only AFTView_Pipe items
        ' are stepped.
        For Each obj As GoObject In Document
            Dim AftPipe As AFTView_Pipe = TryCast(obj, AFTView_Pipe)
            If AftPipe IsNot Nothing Then
                ' StepPaint on the pipe's RealLink advances that pipe's drawing by one frame.
                Dim PipeRealLink As AFTDiagramPipeRealLink = AftPipe.RealLink
                PipeRealLink.StepPaint()
            End If
        Next
        ' Turned back on after the loop, so user edits made between ticks are recorded for undo
        ' again.
        Document.SkipsUndoManager = False
    End Sub

    ''' <summary>
    ''' Starts or stops the animation timer. At 50 ms per tick, Animate runs about 20 times a second
    ''' while enabled.
    ''' </summary>
    Friend Sub AnimateEnabled(benabled As Boolean)
        'Turn the animate timer on and off
        If benabled Then
            TimerAnimate.Enabled = True
            TimerAnimate.Interval = 50
            TimerAnimate.Start()
        Else
            TimerAnimate.Stop()
            TimerAnimate.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Prevents copying and dragging objects out of the view, installs AFTUndoManager, has view
    ''' objects and the background layer included in printing, and wires the scroll bar and timer
    ''' handlers.
    ''' </summary>
    Sub New()
        AllowCopy = False
        AllowDragOut = False
        Document.UndoManager = New AFTUndoManager
        PrintsViewObjects = True

        BackgroundLayer.AllowPrint = True

        ' Both scroll bars feed ScrollBarScroll, which keeps the Scrolling flag that the
        ' DocPosition setter checks.
        AddHandler VerticalScrollBar.Scroll, AddressOf ScrollBarScroll
        AddHandler HorizontalScrollBar.Scroll, AddressOf ScrollBarScroll

        DrawsXorMode = False
        ' The timer starts stopped. The Tick handler is attached only here, so AnimateEnabled can
        ' be called any number of times without doubling Animate calls.
        AnimateEnabled(False)
        AddHandler TimerAnimate.Tick, AddressOf Animate

        'Eliminate annoying flashing during repaints
        SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        SetStyle(ControlStyles.UserPaint, True)
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        UpdateStyles()
    End Sub

#End Region

#Region " ZOOM and SCROLL HANDLING "

    ''' <summary>
    ''' True from the first scroll bar event until EndScroll. While it is set, DocPosition changes
    ''' leave LastDocPosition and LastDocScale untouched.
    ''' </summary>
    Friend Property Scrolling As Boolean

    ''' <summary>
    ''' Tracks whether a scroll bar drag is in progress, repaints once it ends, and grows the
    ''' document when the user scrolls by a small step.
    ''' </summary>
    Sub ScrollBarScroll(sender As Object, e As ScrollEventArgs)
        If e.Type = ScrollEventType.EndScroll Then
            Scrolling = False
            Invalidate()
        Else
            Scrolling = True
        End If

        ' Each small-step scroll, such as an arrow click, calls AFTCheckBounds, so scrolling
        ' toward an edge keeps adding room past the current content.
        If e.Type = ScrollEventType.SmallIncrement Then
            AFTCheckBounds()
        End If
    End Sub

    ''' <summary>
    ''' Left empty, so the base GoView mouse-wheel handling does not run in this view.
    ''' </summary>
    Public Overrides Sub DoMouseWheel()
    End Sub

    ''' <summary>
    ''' Last rectangle drawn with a reversible frame, and whether it is still on screen and needs to
    ''' be drawn again to erase it.
    ''' </summary>
    Dim myPrevXorRect As Rectangle
    Dim myPrevXorRectValid As Boolean
    ''' <summary>
    ''' Created on first use and reused. It is a GoRectangle in the top layer that shows the marquee
    ''' instead of an XOR frame.
    ''' </summary>
    Dim SelectionBox As GoRectangle

    ''' <summary>
    ''' Called by the marquee tool. It erases any reversible frame still recorded, then shows the
    ''' marquee as a dashed GoRectangle when drawnew is True, or removes it when False.
    ''' </summary>
    Public Overrides Sub DrawXorBox(rect As Rectangle, drawnew As Boolean)
        'Xor selection box
        If myPrevXorRectValid Then
            myPrevXorRectValid = False
            Try
                ' A reversible frame toggles pixels, so drawing the same rectangle again erases
                ' it. Errors during that redraw are ignored.
                DrawXorRectangle(myPrevXorRect)
            Catch
            End Try
        End If
        If drawnew Then
            Dim brushClr As Color
            If DrawsXorMode Then
                brushClr = Color.Orange
            Else
                brushClr = Color.Black 'BackColor
            End If

            ' Both brush and pen start as Nothing, so the box is never filled. Its pen is replaced
            ' on every draw below.
            If SelectionBox Is Nothing Then
                SelectionBox = New GoRectangle
                SelectionBox.Brush = Nothing
                SelectionBox.Pen = Nothing
            End If

            ' Dashed pen in orange when DrawsXorMode is on and in black otherwise. The constructor
            ' turns DrawsXorMode off, so black is the usual case.
            Dim newpen As New System.Drawing.Pen(Brushes.Black)
            newpen.DashStyle = Drawing2D.DashStyle.Dash
            newpen.Color = brushClr
            SelectionBox.Pen = newpen
            ' The marquee arrives in view (pixel) coordinates and is converted so the document
            ' rectangle lines up at any scroll position and zoom.
            SelectionBox.Bounds = ConvertViewToDoc(rect)
            ' The top layer draws above the diagram objects.
            Layers.Top.Add(SelectionBox)
        ElseIf SelectionBox IsNot Nothing Then
            ' With drawnew False, the marquee is taken off the layer but the object is kept for
            ' the next drag.
            SelectionBox.Remove()
        End If
    End Sub

    ''' <summary>
    ''' Draws a thick reversible frame in screen coordinates, using the document's paper color as
    ''' the contrast color, or the control's BackColor when the paper color is empty.
    ''' </summary>
    Public Overloads Sub DrawXorRectangle(rect As Rectangle)
        Dim pColor As Color = Document.PaperColor
        If pColor = Color.Empty Then pColor = BackColor
        ControlPaint.DrawReversibleFrame(RectangleToScreen(rect), pColor, FrameStyle.Thick)
    End Sub

    Protected Overrides Sub OnMouseDown(evt As MouseEventArgs)
        MyBase.OnMouseDown(evt)
    End Sub

    ''' <summary>
    ''' Pipe selected by the last single click, and a snapshot of its stroke points when it has more
    ''' than two points. OnMouseUp refreshes both on every mouse release.
    ''' </summary>
    Friend Property AFTSavedPipe As AFTView_Pipe
    Friend Property AFTSavedPoints As New List(Of PointF)

    ''' <summary>
    ''' AFTSavedPoints is cleared on every release and refilled only when a single bent pipe ends up
    ''' selected.
    ''' </summary>
    Protected Overrides Sub OnMouseUp(evt As MouseEventArgs)
        'Cause single click on icon elements to select itself without having to select outside the image layer
        AFTSavedPoints.Clear()

        ' The click-to-select help applies only when dragging is not snapped to the grid.
        If GridSnapDrag = GoViewSnapStyle.None Then
            If Selection.Count = 0 Then
                ' With nothing selected, picks at most one selectable object whose bounds touch an
                ' 8 by 8 square centered on the mouse position.
                Dim bkg As GoCollection = PickObjectsInRectangle(True, False, New RectangleF(evt.X - 4, evt.Y - 4, 8, 8), GoPickInRectangleStyle.AnyIntersectsBounds, Nothing, 1)
                If bkg.Count > 0 Then Selection.Add(bkg.First)
            End If
            If Selection.Count = 1 Then
                If TypeOf Selection.First Is AFTView_Pipe Then
                    Dim AFTView_Pipe As AFTView_Pipe = CType(Selection.First, AFTView_Pipe)
                    AFTSavedPipe = AFTView_Pipe
                    ' The points are read from a copy of the stroke, so the saved list keeps the
                    ' bend positions even if the pipe is changed later. Straight two-point pipes
                    ' leave the list empty.
                    If CType(AFTView_Pipe.RealLink, GoStroke).PointsCount > 2 Then
                        Dim copy As GoStroke = CType(AFTView_Pipe.RealLink.Copy, GoStroke)
                        AFTSavedPoints = New List(Of PointF)
                        For ip As Integer = 0 To copy.PointsCount - 1
                            AFTSavedPoints.Add(copy.GetPoint(ip))
                        Next
                    End If
                End If
            End If
        End If

        MyBase.OnMouseUp(evt)
    End Sub

    Protected Overrides Sub PaintBackgroundDecoration(g As System.Drawing.Graphics, clipRect As RectangleF)
        MyBase.PaintBackgroundDecoration(g, clipRect)
    End Sub

    ''' <summary>
    ''' Paints through the base class, then draws a red banner and notice at the top of the clip
    ''' area in pre-release builds. Any exception from painting is swallowed.
    ''' </summary>
    Protected Overrides Sub PaintObjects(doc As Boolean, view As Boolean, g As System.Drawing.Graphics, clipRect As RectangleF)
        'Default paint method: Draws lines first and then finally paints all of the icons layered on top
        Try
            MyBase.PaintObjects(doc, view, g, clipRect)
            ' The banner is drawn only when the clip rectangle, scaled to pixels, is at least as
            ' large as the workspace display rectangle, that is, on full repaints rather than
            ' partial ones.
            If IsPrerelease AndAlso (FORMWorkspace.DiagramWS.DisplayRectangle.Width - CInt(clipRect.Width * DocScale)) < 1 AndAlso (FORMWorkspace.DiagramWS.DisplayRectangle.Height - CInt(clipRect.Height * DocScale)) < 1 Then
                ' Dividing by DocScale keeps the text at a fixed on-screen size. At DocScale 0.5
                ' the font is 36 document units, which appears as 18.
                Dim myfont = New Font("Consolas", (18) / DocScale, FontStyle.Bold)
                Dim TextPRE As String = PrereleaseTag
                Dim TextPRESize As SizeF = g.MeasureString(TextPRE, myfont)
                g.DrawString(TextPRE, myfont, New SolidBrush(Color.Red), clipRect.X + (clipRect.Width - TextPRESize.Width) / 2, clipRect.Y)

                Dim myfont1 = New Font("Consolas", (9) / DocScale, FontStyle.Bold)
                Dim TextWARN As String = "WARNING: Pre-release version may contain" & vbCrLf & "bugs, incomplete features, or other issues." & vbCrLf & "Not licensed for commercial use."
                Dim TextWARNSize As SizeF = g.MeasureString(TextWARN, myfont1)
                g.DrawString(TextWARN, myfont1, New SolidBrush(Color.Red), clipRect.X + (clipRect.Width - TextWARNSize.Width) / 2, clipRect.Y + TextPRESize.Height)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' View scale and position in effect before the latest zoom or programmatic move. They are
    ''' updated by the DocScale and DocPosition setters.
    ''' </summary>
    Property LastDocScale As Single = 1
    Property LastDocPosition As PointF = New PointF(0, 0)

    ''' <summary>
    ''' Before moving, stores the current position and scale as the last ones, unless the move comes
    ''' from an ongoing scroll bar drag.
    ''' </summary>
    Public Overrides Property DocPosition As PointF
        Get
            Return MyBase.DocPosition
        End Get
        Set(value As PointF)
            If Scrolling Then
                'Prevent scroll bar changes from setting the last scale and position
            Else
                LastDocPosition = DocPosition
                LastDocScale = DocScale
            End If

            MyBase.DocPosition = value
        End Set
    End Property

    ''' <summary>
    ''' Clamps requested zoom to the range 1e-9 to 10. A request of 12 becomes 10, and values in
    ''' between pass unchanged.
    ''' </summary>
    Public Overrides Function LimitDocScale(s As Single) As Single
        Const maxScale As Single = 10.0R  '1000% 
        Const minScale As Double = 0.000000001R
        If s > maxScale Then
            Return maxScale
        ElseIf s < minScale Then
            Return minScale
        Else
            Return s
        End If
    End Function

    ''' <summary>
    ''' Besides setting the scale, it mirrors the zoom into the owning form's track bar and caption,
    ''' grows the workspace document, and rescales selection handles. All of this is skipped while
    ''' either form is Nothing.
    ''' </summary>
    Public Overrides Property DocScale As Single
        Get
            Return MyBase.DocScale
        End Get
        Set(value As Single)
            'Changes to internal DocScale should automatically update LastDocScale (NOT docposition or scroll bar presence)
            If MyBase.DocScale = value Then
                'Hack to force update when scales match but the view changes
            Else
                ' LastDocScale changes only when the scale really changes. Setting the same value
                ' again still reapplies it below and refreshes the form controls and handles.
                LastDocScale = MyBase.DocScale
            End If
            ' The base property is set before the form updates, so the code below reads the new
            ' DocScale.
            MyBase.DocScale = value

            Try
                ' Exits inside the Try block, so during startup, before the forms exist, handle
                ' sizes are not rescaled either.
                If FORMWorkspace Is Nothing Or FORMVisual Is Nothing Then Exit Property
                If Single.IsInfinity(value) Then value = 1
                ' Track bar value in percent, clamped to 5 through 200. A scale of 0.03 gives 3,
                ' raised to 5, while 2.5 gives 250, lowered to 200.
                Dim u As Integer = 100 * value
                If u < 5 Then u = 5
                If u > 200 Then u = 200

                ' Which form's zoom controls to update is decided by matching this control's Name
                ' against the workspace and visual diagram names.
                Select Case Name
                    Case FORMWorkspace.DiagramWS.Name
                        ' The track bar is written only when its value differs, with the form's
                        ' enable flag cleared while the value is written.
                        If FORMWorkspace.tb_ZoomGlobalTrack.EditValue <> u Then
                            FORMWorkspace.tb_ZoomGlobalTrackEnable = False
                            FORMWorkspace.tb_ZoomGlobalTrack.EditValue = u
                            FORMWorkspace.tb_ZoomGlobalTrackEnable = True
                        End If

                        ' Below 1% the caption goes through RoundNumber instead of integer
                        ' conversion; 0.5 or above gives a caption such as 50%.
                        If value < 0.01 Then
                            FORMWorkspace.tb_Zoom100.Caption = RoundNumber(value * 100, 1, 2) & "%"
                        Else
                            FORMWorkspace.tb_Zoom100.Caption = CInt((value * 100)) & "%"
                        End If

                    Case FORMVisual.DiagramVR.Name
                        If FORMVisual.tb_ZoomGlobalTrack.EditValue <> u Then
                            FORMVisual.tb_ZoomGlobalTrackEnable = False
                            FORMVisual.tb_ZoomGlobalTrack.EditValue = u
                            FORMVisual.tb_ZoomGlobalTrackEnable = True
                        End If
                        If value < 0.01 Then
                            FORMVisual.tb_Zoom100.Caption = RoundNumber(value * 100, 1, 2) & "%"
                        Else
                            FORMVisual.tb_Zoom100.Caption = CInt((value * 100)) & "%"
                        End If

                End Select


                ' Only the workspace diagram grows its document bounds on zoom.
                If Name = FORMWorkspace.DiagramWS.Name Then AFTCheckBounds()

                ' Handle sizes are divided by the scale so they stay 6 pixels on screen. At
                ' DocScale 2 they are 3 document units.
                ResizeHandleHeight = 6 / DocScale
                ResizeHandlePenWidth = 2 / DocScale
                ResizeHandleWidth = 6 / DocScale

                ' Removing and re-adding all handles rebuilds them with the new sizes.
                Selection.RemoveAllSelectionHandles()
                Selection.AddAllSelectionHandles()

            Catch ex As Exception
            End Try
        End Set
    End Property

#End Region

#Region " OBJECT POSITION HANDLING "

    ''' <summary>
    ''' True after a drag ends, so the next MoveSelection call knows it is the first step of a new
    ''' drag.
    ''' </summary>
    Dim FirstMove As Boolean

    Protected Overrides Sub OnSelectionMoved(evt As EventArgs)
        FirstMove = True
        MyBase.OnSelectionMoved(evt)
    End Sub

    ''' <summary>
    ''' Trims the drag offset so objects cannot be pushed past the left or top edge. The allowed
    ''' limit depends on what single object is selected, and a final check clamps anything already
    ''' past zero back to it.
    ''' </summary>
    Public Overrides Sub MoveSelection(sel As GoSelection, offset As SizeF, grid As Boolean)
        If My.Computer.Keyboard.CtrlKeyDown And FirstMove Then
            ' Do not allow CTRL + drag to copy objects
        End If
        FirstMove = False

        'Default to standard marquee selection
        SelectInRectangleStyle = GoPickInRectangleStyle.SelectableOnlyContained

        'Add constraint that prevents the user from moving the diagram objects off the left or top edge of the paper
        Dim r As RectangleF = GoDocument.ComputeBounds(sel, Me)

        ' A single annotation or paste preview may reach the paper edge itself: leftward or upward
        ' moves stop only once its bounds reach 0.
        If Selection.Count = 1 And (TypeOf Selection.First Is AFTView_Annotation Or TypeOf Selection.First Is AFTView_GraphAnnotation Or TypeOf Selection.First Is RENVEVIAView_PrePaste) Then
            'Special case for AFT annotations: They should be confined within the paper (but not necessarily below the grid)
            If r.Left <= 0 AndAlso (offset.Width < 0) Then offset.Width = 0
            If r.Top <= 0 AndAlso (offset.Height < 0) Then offset.Height = 0

        ElseIf Selection.Count = 1 And (TypeOf Selection.First Is AFTDiagramLabel Or TypeOf Selection.First Is GoAFTText) Then
            ' Labels and text are tested against their own bounds rather than the computed
            ' selection bounds, with a 16-unit edge.
            r = Selection.First.Bounds
            'Special case for AFT labels: They should be confined within the paper (but not necessarily below the grid)
            If r.Left <= 16 AndAlso (offset.Width < 0) Then offset.Width = 0
            If r.Top <= 16 AndAlso (offset.Height < 0) Then offset.Height = 0

        Else
            'Don't allow elements to be moved down into the margins
            If r.Left < 16 AndAlso (offset.Width < 0) Then offset.Width = 0
            ' Everything else stops moving left or up once its bounds are within 16 units of the
            ' edge. An item at Left 20 dragged by -10 still reaches 10, but the next leftward step
            ' is refused.
            If r.Top < 16 AndAlso (offset.Height < 0) Then offset.Height = 0
        End If

        ' If the bounds are already past the edge and the move would not bring them to 16 or
        ' beyond, the offset is set to exactly cancel the overshoot. Top -5 becomes an offset of
        ' +5, landing at 0.
        If r.Top < 0 And offset.Height + r.Top < 16 Then offset.Height = 0 - r.Top
        If r.Left < 0 And offset.Width + r.Left < 16 Then offset.Width = 0 - r.Left

        MyBase.MoveSelection(sel, offset, grid)
    End Sub

    Public Property SnapToIsometricPoints As Boolean = False
    ''' <summary>
    ''' Returns the font of the first AFTDiagramLabel found in document order, or the view's own
    ''' Font when there are no labels.
    ''' </summary>
    Friend Function AFTLabelFontGet() As Font
        For Each o As GoObject In Document
            If TypeOf o Is AFTDiagramLabel Then Return CType(o, AFTDiagramLabel).Font
        Next
        Return Font
    End Function

    ''' <summary>
    ''' Applies the same font to every AFTDiagramLabel in the document.
    ''' </summary>
    Friend Sub AFTLabelFontSet(fnt As Font)
        For Each o As GoObject In Document
            If TypeOf o Is AFTDiagramLabel Then CType(o, AFTDiagramLabel).Font = fnt
        Next
    End Sub

#End Region

#Region " ALTERNATE PIPE DISPLAY MODES "

    ''' <summary>
    ''' Pipe layout modes. Orthogonal and Isometric are the only ones the setter acts on.
    ''' </summary>
    <Serializable()> Enum AFTPipeDrawStyleEnum
        line
        Orthogonal
        Orthogonal5
        Isometric
    End Enum

    Private mAFTPipeDrawStyle As AFTPipeDrawStyleEnum = AFTPipeDrawStyleEnum.line

    ''' <summary>
    ''' Switching style reapplies it to existing pipes: Orthogonal squares off every pipe, and
    ''' Isometric snaps them to the isometric grid. Other styles only store the value.
    ''' </summary>
    Public Property AFTPipeDrawStyle() As AFTPipeDrawStyleEnum
        Get
            Return mAFTPipeDrawStyle
        End Get
        Set(ByVal value As AFTPipeDrawStyleEnum)
            ' The isometric grid points are rebuilt before the new style is stored, even when the
            ' style is unchanged.
            DirectCast(Grid, AFTViewGrid).InitializeIsoGridPoints()

            mAFTPipeDrawStyle = value
            If DesignMode Then Exit Property
            ' Collects up to 10000 objects fully inside the document bounds, so items partly
            ' outside are not converted.
            Dim bkg As GoCollection = PickObjectsInRectangle(True, True, ComputeDocumentBounds(), GoPickInRectangleStyle.AnyContained, Nothing, 10000)
            ' The document's Name records the style as its enum value converted to text.
            Document.Name = value

            Select Case value
                ' For Orthogonal the stored style is 1, so the test against 0 never holds here and
                ' every pipe found is made orthogonal.
                Case AFTPipeDrawStyleEnum.Orthogonal
                    For Each ob As GoObject In bkg
                        If TypeOf ob Is AFTView_Pipe Then
                            Dim orthop As AFTView_Pipe = CType(ob, AFTView_Pipe)
                            If mAFTPipeDrawStyle = 0 Then
                            Else
                                orthop.MakeOrthogonal()
                            End If
                        End If
                    Next

                ' The repaint makes the grid redraw in isometric form even when no pipe changes.
                Case AFTPipeDrawStyleEnum.Isometric
                    Invalidate() 'issue with the grid paint not updating when in isometric layout view
                    ' Snapping is skipped while the workspace suppresses it; otherwise each pipe
                    ' snaps with an undefined undo action type.
                    If Not FORMWorkspace.SuppressSnapping Then
                        For Each ob As GoObject In bkg
                            If TypeOf ob Is AFTView_Pipe Then
                                Dim orthop As AFTView_Pipe = CType(ob, AFTView_Pipe)
                                orthop.AFTSnapToGrid(Me, UndoRedoMgr.ActionSetTypeEnum.actionSetUndefined)

                            ElseIf TypeOf ob Is AFTView_Junction Then
                                Dim orthoj As AFTView_Junction = CType(ob, AFTView_Junction)
                            End If
                        Next
                    End If

            End Select
        End Set
    End Property

#End Region

#Region " VIEW ALIGNMENT AND ZOOM "

    <Serializable()> Enum AFTSetCenterEnum
        Selection
        Point
        All
        SelectionNoRescale
    End Enum

    ''' <summary>
    ''' Converts the bounds to a width and height and delegates to the overload that searches grid
    ''' cells.
    ''' </summary>
    Friend Function AFTGetAvailableRectangle(b As AFTBounds, startpoint As PointF) As RectangleF
        Return AFTGetAvailableRectangle(b.Right - b.Left, b.bottom - b.Top, startpoint)
    End Function

    ''' <summary>
    ''' Centers the view on everything, on the selection, or on a given point, depending on
    ''' centerType.
    ''' </summary>
    Public Sub AFTSetCenter(centerType As AFTSetCenterEnum, p As PointF)
        Select Case centerType
            Case AFTSetCenterEnum.All
                ' All rescales to fit the whole diagram and ignores p.
                RescaleToFit()

            Case AFTSetCenterEnum.Selection
                If Selection.Count = 0 Then Exit Sub

                'Reset scale to maximimum extent
                AFTBoundsCompute(True)
                ' Selection fits the selected bounds into the control. The zoom is the smaller of
                ' the two fit ratios so both directions fit.
                Dim AFTViewCenter As PointF = Centerf(AFTBoundsSelectedAll)
                ' A view of 1000 by 600 with selection bounds of 2000 by 400 gives 0.5 here and
                ' 1.5 for y, so 0.5 is used.
                Dim xzoom As Single = Width / (AFTBoundsSelectedAll.Right - AFTBoundsSelectedAll.Left)
                Dim yzoom As Single = Height / (AFTBoundsSelectedAll.bottom - AFTBoundsSelectedAll.Top)

                Dim Zoom As Single
                If xzoom < yzoom Then
                    Zoom = xzoom
                Else
                    Zoom = yzoom
                End If

                ' Capped at 100%: a small selection is centered at normal size rather than
                ' magnified.
                If Zoom > 1 Then Zoom = 1 'prevent over zooming when there are only a few items in the selection
                RescaleWithCenter(Zoom, AFTViewCenter) 'arbitary point in space

            Case AFTSetCenterEnum.SelectionNoRescale
                If Selection.Count = 0 Then Exit Sub

                'Set the selection to center and retain zoom
                AFTBoundsCompute(True)
                Dim AFTViewCenter As PointF = Centerf(AFTBoundsSelectedAll)
                ' Same centering, but the current DocScale is kept.
                RescaleWithCenter(DocScale, AFTViewCenter) 'arbitary point in space


            Case AFTSetCenterEnum.Point
                Dim rightEdge As Integer = AFTBoundsAll.Right
                ' Point centers on p at the current scale.
                RescaleWithCenter(DocScale, p)
        End Select
    End Sub

    ''' <summary>
    ''' Fits by width only: the zoom is the control width over the rectangle width, and the height
    ''' is not considered.
    ''' </summary>
    Public Sub AFTSetCenter(pointA As PointF, rectSize As RectangleF)
        Dim Zoom As Single = Width / rectSize.Width
        RescaleWithCenter(Zoom, pointA)
    End Sub

    ''' <summary>
    ''' Snapshot of the selection. It is filled with the current selection each time
    ''' AFTSelectionMovable runs.
    ''' </summary>
    Property AFTLastSelection As GoCollection
    ''' <summary>
    ''' The objects are copied into a new GoCollection, so later changes to Selection do not alter
    ''' the snapshot.
    ''' </summary>
    Sub AFTSaveSelection()
        'Save the current selection of objects
        AFTLastSelection = New GoCollection
        For Each o As GoObject In Selection
            AFTLastSelection.Add(o)
        Next
    End Sub

#End Region

#Region " OBJECT SELECTION HANDLING "

    ''' <summary>
    ''' Decides whether the selection may be dragged. It detaches non-movable pipes from selected
    ''' junctions so a move does not drag them, and returns True when an error occurs.
    ''' </summary>
    Public Function AFTSelectionMovable() As Boolean
        'Enter with objects select.
        'If multiobjects are selected, exit false
        'If multiobjects are selected but unlocked, unlock all
        Dim difp As New List(Of AFTView_Pipe), dofp As New List(Of AFTView_Pipe)
        Try
            AFTSaveSelection()
            ' Any selected graph annotation allows moving at once, before the hidden and locked
            ' checks.
            If NumGraphAnnotationsSelected() > 0 Then Return True
            ' A hidden object in the selection blocks the move.
            If SelectedObjs.AnyHiddenSelected Then Return False
            For Each o As GoObject In Selection
                ' One selected object that is not Movable makes the whole selection immovable.
                If o.Movable Then
                    ' For a junction image, pipes that are attached to the parent junction's port
                    ' and are not movable are collected, split by direction.
                    If TypeOf o Is AFTDiagramImage Then
                        ' DestinationLinks start at this port, so their FromPort is cleared below.
                        ' SourceLinks end here, so their ToPort is cleared.
                        For Each fp As Object In CType(o.Parent, AFTView_Junction).Port.DestinationLinks
                            Dim ap As AFTView_Pipe = CType(fp, AFTView_Pipe)
                            If ap.Movable Then
                            Else
                                dofp.Add(ap)
                            End If
                        Next
                        For Each fp As Object In CType(o.Parent, AFTView_Junction).Port.SourceLinks
                            Dim ap As AFTView_Pipe = CType(fp, AFTView_Pipe)
                            If ap.Movable Then
                            Else
                                difp.Add(ap)
                            End If
                        Next
                    End If
                Else
                    Return False
                End If

                ' The lists grow across the outer loop and are applied on every pass. Pipes
                ' already detached are just set to Nothing again.
                For Each ap As AFTView_Pipe In difp
                    ap.ToPort = Nothing
                Next

                For Each ap As AFTView_Pipe In dofp
                    ap.FromPort = Nothing
                Next

            Next
            Return True
        Catch ex As Exception
            Return True
        End Try
    End Function

    ''' <summary>
    ''' Builds a rectangle from two opposite corners in any order, keeping it inside the positive
    ''' quadrant. Points (50,10) and (20,40) give X 20, Y 10, width 30 and height 30.
    ''' </summary>
    Shared Function AFTGetRectangleFrom2Points(p1 As PointF, p2 As PointF) As RectangleF
        'Given 2 input points, return a rectangle formed from those 2 points
        Dim retval As RectangleF
        Dim tmpx, tmpy, tmpwidth, tmpheight As Single

        ' Here tmpwidth and tmpheight first hold the larger coordinate and become sizes only when
        ' the rectangle is built.
        If p1.X > p2.X Then
            tmpx = p2.X
            tmpwidth = p1.X
        Else
            tmpx = p1.X
            tmpwidth = p2.X
        End If

        If p1.Y > p2.Y Then
            tmpy = p2.Y
            tmpheight = p1.Y
        Else
            tmpy = p1.Y
            tmpheight = p2.Y
        End If

        ' Every value is clamped to 0, so (-10,5) to (30,25) gives X 0, width 30. If both points
        ' are negative the size collapses to 0.
        If tmpx < 0 Then tmpx = 0
        If tmpy < 0 Then tmpy = 0
        If tmpwidth < 0 Then tmpwidth = 0
        If tmpheight < 0 Then tmpheight = 0

        retval = New RectangleF(tmpx, tmpy, tmpwidth - tmpx, tmpheight - tmpy)

        Return retval
    End Function

    ''' <summary>
    ''' Drops every selected pipe from the selection and adds it back, which rebuilds its selection
    ''' handles. Errors are ignored.
    ''' </summary>
    Public Sub AFTReSelectPipes()
        Dim lst As New List(Of AFTView_Pipe)
        Try
            ' First, collect the pipes you need to deselect/reselect into a list.
            For Each o As GoObject In Selection
                If TypeOf o Is AFTView_Pipe Then lst.Add(o)
            Next

            ' Now, iterate through the pipes you added to the list and deselect them, then reselect them.
            For Each o As AFTView_Pipe In lst
                ' Pipes are collected first because Selection cannot be changed while For Each
                ' walks it.
                Selection.Remove(o)
                Selection.Add(o)
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Selects everything, then adds each junction's image for indices 1 to MaxJctIndex, so the
    ''' junction icons are selected as well as their groups.
    ''' </summary>
    Friend Sub AFTSelectAll()
        'Select all but remove and readd junctions (blue blocked in yellow)
        SelectAll()
        For ic As Integer = 1 To MaxJctIndex
            Selection.Add(JctObj(ic).GoJunction.Image)
        Next
    End Sub

    ''' <summary>
    ''' Moves selected junctions sideways when they sit on another junction image: it walks right
    ''' from the other image until an empty spot is found, then shifts the selected junction's node
    ''' there. Errors end the pass silently.
    ''' </summary>
    Sub CheckJunctionsOnJunctions(sel As GoSelection)
        ' The enumerator is advanced by hand for exactly sel.Count steps, so moving nodes inside
        ' the loop does not restart the walk.
        Dim sele = sel.GetEnumerator
        Try
            For k As Integer = 0 To sel.Count - 1
                sele.MoveNext()
                If TypeOf sele.Current Is GoImage Then
                    ' Picks up to 10 selectable objects at the selected image's location, then
                    ' skips the image itself.
                    Dim pick As GoCollection = PickObjects(True, False, sele.Current.Location, True, Nothing, 10)
                    For Each o As GoObject In pick
                        If o Is sele.Current Then Continue For
                        If TypeOf o Is GoImage Then
                            Dim goi As GoImage = CType(o, GoImage)
                            Dim pos As PointF = New PointF(goi.Left + goi.Width, goi.Top)
                            ' Steps right one image width at a time until no object is picked at
                            ' that point.
                            While PickObject(True, False, pos, True) IsNot Nothing
                                pos.X = pos.X + goi.Width
                            End While
                            ' The node moves by the distance from the other image's left edge to
                            ' the free point. With the other image at Left 100 and width 32, one
                            ' occupied step gives pos.X 164, so the node shifts right by 64.
                            sele.Current.ParentNode.Left = sele.Current.ParentNode.Left + pos.X - goi.Left
                        End If
                    Next
                End If

                ' Same search for selected junction groups, but with 1-unit gaps between steps and
                ' a 1-unit drop, and skipping objects in the same node.
                If TypeOf sele.Current Is AFTView_Junction Then
                    Dim pick As GoCollection = PickObjects(True, False, sele.Current.Location, True, Nothing, 10)
                    For Each o As GoObject In pick
                        If o.ParentNode Is sele.Current.ParentNode Then Continue For
                        If TypeOf o Is GoImage Then
                            Dim pos As PointF = New PointF(o.Left + o.Width + 1, o.Top + 1)
                            While PickObject(True, False, pos, True) IsNot Nothing
                                pos.X = pos.X + o.Width + 1
                            End While
                            sele.Current.ParentNode.Left = sele.Current.ParentNode.Left + pos.X - o.Left
                            ' Besides moving right, the node is also pushed down by one unit.
                            sele.Current.ParentNode.Top = sele.Current.ParentNode.Top + 1
                        End If
                    Next
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Searches from startpoint in grid-cell steps for the first rectangle, one cell larger than
    ''' requested, that touches no selectable object. If every spot is taken, it places it just past
    ''' the diagram's shorter side.
    ''' </summary>
    Function AFTGetAvailableRectangle(width As Single, height As Single, startpoint As PointF) As RectangleF
        'Given an initial point, search for the closest location to place the rectangle so it does not overlap other objects
        Dim w, h As Single
        w = 0 : h = 0

        Dim cellSize As Single = GridCellSize.Width
        ' One cell is added to each dimension, leaving a gap around the placed item.
        width = width + cellSize : height = height + cellSize

        Dim retval As New RectangleF(w, h, width, height)

        'First, search for a blank location starting from the top left most corner
        Dim db As RectangleF = AFTBoundsAll
        ' The outer loop moves the Y offset and the inner loop the X offset, starting one cell
        ' from startpoint and stepping one cell at a time.
        For h = cellSize To db.Width Step cellSize
            For w = cellSize To db.Height Step cellSize
                retval.X = w + startpoint.X
                retval.Y = h + startpoint.Y
                ' Stops at the first candidate whose rectangle no selectable object intersects.
                Dim bkg As GoCollection = PickObjectsInRectangle(True, False, retval, GoPickInRectangleStyle.AnyIntersectsBounds, Nothing, 1)
                If bkg.Count = 0 Then Return (retval)
            Next
        Next

        'If no blank spaces detected to draw the annotation, then extend the width or height, whichever is less
        If db.Width > db.Height Then
            ' For a diagram of 800 by 600 with 16-unit cells, width is larger, so the rectangle
            ' goes at X 16 and Y ((600 \ 16) + 1) * 16 + 16 = 624, one cell below the content.
            Return (New RectangleF(cellSize, ((db.Height \ cellSize) + 1) * cellSize + cellSize, width, height))
        Else
            Return (New RectangleF(((db.Width \ cellSize) + 1) * cellSize, cellSize, width, height))
        End If
    End Function
#End Region

#Region " PAPER HANDLING "

    ''' <summary>
    ''' Applies the preference colors for background, grid and selection. Each property is written
    ''' only when it differs, because OnPaint calls this on every paint.
    ''' </summary>
    Public Sub checkProperties()
        ' The visual diagram uses its own background color when one is set, and then skips the
        ' grid and selection colors.
        If Name = "DiagramVR" AndAlso Not VisualOutput.VRBackColor.IsEmpty Then
            If BackColor <> VisualOutput.VRBackColor Then BackColor = VisualOutput.VRBackColor
            Exit Sub
        End If

        ' Without a scenario manager the base color is used. Otherwise generations 0 to 3 have
        ' their own color, and any other generation value uses the generation 4 color.
        If ScenarioMgr Is Nothing Then
            If BackColor <> WorkspacePref.WorkspaceBaseColor Then BackColor = WorkspacePref.WorkspaceBaseColor
        Else
            If ScenarioMgr.Generation = 0 Then
                If BackColor <> WorkspacePref.WorkspaceBaseColor Then BackColor = WorkspacePref.WorkspaceBaseColor
            ElseIf ScenarioMgr.Generation = 1 Then
                If BackColor <> WorkspacePref.WorkspaceChildColor Then BackColor = WorkspacePref.WorkspaceChildColor
            ElseIf ScenarioMgr.Generation = 2 Then
                If BackColor <> WorkspacePref.WorkspaceGrandChildColor Then BackColor = WorkspacePref.WorkspaceGrandChildColor
            ElseIf ScenarioMgr.Generation = 3 Then
                If BackColor <> WorkspacePref.WorkspaceGen3Color Then BackColor = WorkspacePref.WorkspaceGen3Color
            Else
                If BackColor <> WorkspacePref.WorkspaceGen4Color Then BackColor = WorkspacePref.WorkspaceGen4Color
            End If
        End If

        ' Hiding the grid is done by drawing its lines in the background color rather than
        ' changing the grid style.
        If WorkspacePref.ShowGrid Then
            If GridMajorLineColor <> WorkspacePref.GridColor Then GridMajorLineColor = WorkspacePref.GridColor
            If GridLineColor <> WorkspacePref.GridColor Then GridLineColor = WorkspacePref.GridColor
        Else
            If GridMajorLineColor <> BackColor Then GridMajorLineColor = BackColor
            If GridLineColor <> BackColor Then GridLineColor = BackColor
        End If

        ' Primary and secondary selections get the same color.
        If PrimarySelectionColor <> WorkspacePref.SelectColor Then PrimarySelectionColor = WorkspacePref.SelectColor
        If SecondarySelectionColor <> WorkspacePref.SelectColor Then SecondarySelectionColor = WorkspacePref.SelectColor
    End Sub

    Protected Overrides Sub PaintView(g As System.Drawing.Graphics, clipRect As RectangleF)
        MyBase.PaintView(g, clipRect)
        ' Page lines are drawn after the base view, so they lie over the diagram objects.
        DrawPaperlines(g)
    End Sub

    ''' <summary>
    ''' Refreshes preference colors, picks speed or quality rendering, and swallows exceptions
    ''' raised by base painting.
    ''' </summary>
    Protected Overrides Sub OnPaint(evt As PaintEventArgs)
        Try
            If Not DesignMode Then checkProperties()
        Catch ex As Exception
        End Try

        ' Performance mode turns off antialiasing and uses nearest-neighbor scaling and grid-fit
        ' text. Otherwise high-quality settings are used.
        If WorkspacePref.PerformanceMode Then
            CompositingQuality = Drawing2D.CompositingQuality.HighSpeed
            PixelOffsetMode = Drawing2D.PixelOffsetMode.None
            SmoothingMode = Drawing2D.SmoothingMode.None
            InterpolationMode = Drawing2D.InterpolationMode.NearestNeighbor
            TextRenderingHint = Drawing.Text.TextRenderingHint.SingleBitPerPixelGridFit
        Else
            CompositingQuality = Drawing2D.CompositingQuality.AssumeLinear
            PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality
            SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            TextRenderingHint = Drawing.Text.TextRenderingHint.SystemDefault
        End If

        Try
            ' The existing note explains why exceptions from base painting are swallowed.
            MyBase.OnPaint(evt)
        Catch ex As Exception
            'Basically known 'pixel fault' using GOXUtilityFunctions.PaintPath method definitely will mess with the last rectangle point in data. 
            'The method SHOULD be handling it but doesn't so it's overflowing the array index by one. Simply catching and trapping the
            'exception with no other actions allows seamless application usage.
        End Try
    End Sub

    ''' <summary>
    ''' Finds the printer paper size whose kind name matches Name, ignoring case, in hundredths of
    ''' an inch. The last match wins, and an unknown name returns 0 by 0.
    ''' </summary>
    Public Shared Function GetPaperSize(Name As String) As Size
        Dim tSize As New Size(0, 0)
        Name = Name.ToUpper()
        Dim settings As New Printing.PrinterSettings
        For Each ps As PaperSize In settings.PaperSizes
            ' Name is compared with the PaperKind enum name, for example LETTER, not the paper's
            ' display name.
            If ps.Kind.ToString().ToUpper() = Name Then
                tSize.Height = ps.Height
                tSize.Width = ps.Width
            End If
        Next
        Return tSize
    End Function

    ''' <summary>
    ''' Print area object shown on the workspace when a manual print area is in use. PrintAreaMover
    ''' is the handle created with it in ResetPrintArea, and it stays Nothing until then.
    ''' </summary>
    Friend Property PrintAreaSizer As RENVEVIAView_PrintArea = New RENVEVIAView_PrintArea(Me)
    Friend PrintAreaMover As MoveHandleObj

    ''' <summary>
    ''' Paper size cached by kind name, so GetPaperSize queries the printer settings only when the
    ''' paper kind changes between paints.
    ''' </summary>
    Dim CurrentPaperSize As Size
    Dim CurrentPaperKind As String = ""
    Dim CurrentPrintDocumentSize As SizeF
    ''' <summary>
    ''' On the workspace with page display on, it syncs the print area and draws dashed orange lines
    ''' at each page break across the print area. Otherwise it hides the print area objects.
    ''' </summary>
    Public Sub DrawPaperlines(g As System.Drawing.Graphics)
        'Draws vertical and horizontal print page margins
        If DesignMode Then Exit Sub
        If AFTPageConfiguration.ShowPages And Name = "DiagramWS" Then
            ' Runs on every paint, so changes to automatic or manual print area show up at once.
            ResetPrintArea()

            If CurrentPaperKind = AFTPageConfiguration.PaperKind.ToString Then

            Else
                CurrentPaperKind = AFTPageConfiguration.PaperKind.ToString
                CurrentPaperSize = GetPaperSize(AFTPageConfiguration.PaperKind.ToString)
            End If

            ' Landscape swaps the paper width and height.
            If AFTPageConfiguration.Landscape Then
                CurrentPrintDocumentSize = New SizeF(CurrentPaperSize.Height, CurrentPaperSize.Width)
            Else
                CurrentPrintDocumentSize = New SizeF(CurrentPaperSize.Width, CurrentPaperSize.Height)
            End If

            ' Margins come from the first shared page configuration, not from
            ' AFTPageConfiguration.
            Dim pgMargins As New Printing.Margins(Printer_Mod.PrintPageConfigs(1).marginLeft, Printer_Mod.PrintPageConfigs(1).marginRight, Printer_Mod.PrintPageConfigs(1).marginTop, Printer_Mod.PrintPageConfigs(1).marginBottom)
            ' Printable size is the paper minus margins. Letter at 850 by 1100 with 75 on every
            ' side gives 700 by 950.
            Dim pw As Single = CurrentPrintDocumentSize.Width - (pgMargins.Left + pgMargins.Right)
            Dim ph As Single = CurrentPrintDocumentSize.Height - (pgMargins.Top + pgMargins.Bottom)

            Dim paperlayout As New RectangleF(PrintDocumentTopLeft, PrintDocumentSize)
            Dim linestart As New PointF(paperlayout.X, paperlayout.Y)
            ' Dividing by PrintScale turns one printed page into document units. At PrintScale 0.5
            ' the example becomes 1400 by 1900, the spacing between lines.
            Dim xscalewidth As Single = pw / PrintScale
            Dim yscaleheight As Single = ph / PrintScale

            Dim endLinec As Boolean
            Dim pen As New Pen(Brushes.DarkOrange, 1)
            pen.DashStyle = Drawing2D.DashStyle.Dash

            ' Lines are drawn only for a positive step, so a zero or negative printable size
            ' cannot loop forever.
            If xscalewidth > 0 Then
                g.DrawLine(pen, linestart.X, paperlayout.Y, linestart.X, paperlayout.Bottom)
                ' Vertical lines from the print area's left edge, one step apart, until a line
                ' would pass the right edge.
                While Not endLinec
                    g.DrawLine(pen, linestart.X, paperlayout.Y, linestart.X, paperlayout.Bottom)
                    linestart.X = linestart.X + xscalewidth
                    If linestart.X > paperlayout.Right Then
                        endLinec = True
                    End If
                End While
            End If

            endLinec = False
            ' Horizontal lines work the same way from the top. The last line drawn before the
            ' bottom may fall short of it.
            If yscaleheight > 0 Then
                g.DrawLine(pen, paperlayout.X, linestart.Y, paperlayout.Right, linestart.Y)
                While Not endLinec
                    g.DrawLine(pen, paperlayout.X, linestart.Y, paperlayout.Right, linestart.Y)
                    linestart.Y = linestart.Y + yscaleheight
                    If linestart.Y > paperlayout.Bottom Then
                        endLinec = True
                    End If
                End While
            End If
            ' The right and bottom edges are always drawn, closing the last partial page.
            g.DrawLine(pen, paperlayout.Right, paperlayout.Y, paperlayout.Right, paperlayout.Bottom)
            g.DrawLine(pen, paperlayout.Left, paperlayout.Bottom, paperlayout.Right, paperlayout.Bottom)

            ' The print area objects are visible only while page lines are shown.
            PrintAreaSizer.Visible = True
            If PrintAreaMover IsNot Nothing Then PrintAreaMover.Visible = True
        Else
            PrintAreaSizer.Visible = False
            If PrintAreaMover IsNot Nothing Then PrintAreaMover.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Fills the selection lists and bounds from the current selection (True) or from every object
    ''' inside the document (False). Centering, rotation and placement read the results afterward.
    ''' </summary>
    Friend Sub AFTBoundsCompute(useSelected As Boolean)
        'Calcule bounds for the list of objects selected
        'if use selected is true, then it uses the objects selected, else it uses the entire collection of elements in the diagram (mostly used for the diagram sizing algorithm)
        AFTListPipesSelected.Clear()
        AFTListJunctionsSelected.Clear()
        AFTListAnnotationsSelected.Clear()

        ' Each bounds starts inverted, with Left and Top at the maximum and Right and Bottom at
        ' the minimum, so the first object sets all four edges.
        AFTBoundsSelectedPipes.Left = Single.MaxValue
        AFTBoundsSelectedPipes.Right = Single.MinValue
        AFTBoundsSelectedPipes.Top = Single.MaxValue
        AFTBoundsSelectedPipes.bottom = Single.MinValue

        AFTBoundsSelectedJunctions.Left = Single.MaxValue
        AFTBoundsSelectedJunctions.Right = Single.MinValue
        AFTBoundsSelectedJunctions.Top = Single.MaxValue
        AFTBoundsSelectedJunctions.bottom = Single.MinValue

        AFTBoundsSelectedAnnotations.Top = Single.MaxValue
        AFTBoundsSelectedAnnotations.bottom = Single.MinValue
        AFTBoundsSelectedAnnotations.Left = Single.MaxValue
        AFTBoundsSelectedAnnotations.Right = Single.MinValue

        AFTBoundsSelectedAll.Left = Single.MaxValue
        AFTBoundsSelectedAll.Right = Single.MinValue
        AFTBoundsSelectedAll.Top = Single.MaxValue
        AFTBoundsSelectedAll.bottom = Single.MinValue

        AFTBoundsSelectedAllAlign.Left = Single.MaxValue
        AFTBoundsSelectedAllAlign.Right = Single.MinValue
        AFTBoundsSelectedAllAlign.Top = Single.MaxValue
        AFTBoundsSelectedAllAlign.bottom = Single.MinValue

        AFTBoundsSelectedJunctionsAlign.Left = Single.MaxValue
        AFTBoundsSelectedJunctionsAlign.Right = Single.MinValue
        AFTBoundsSelectedJunctionsAlign.Top = Single.MaxValue
        AFTBoundsSelectedJunctionsAlign.bottom = Single.MinValue

        ' One enumerator and count serve both sources, and the loop advances the enumerator
        ' exactly count times.
        Dim bkg = Selection.GetEnumerator
        Dim count As Integer = 0
        If useSelected Then
            bkg = Selection.GetEnumerator
            count = Selection.Count
        Else
            ' Whole-document mode picks up to 10000 objects fully inside the document bounds.
            Dim bkg1 As GoCollection = PickObjectsInRectangle(True, True, ComputeDocumentBounds(), GoPickInRectangleStyle.AnyContained, Nothing, 10000)
            bkg = bkg1.GetEnumerator
            count = bkg1.Count
        End If

        For j As Integer = 0 To count - 1
            bkg.MoveNext()
            ' A junction is counted whether the item is the junction group itself or a child of
            ' one, such as its image. Its image bounds are used either way.
            If TypeOf bkg.Current.Parent Is AFTView_Junction Or TypeOf bkg.Current Is AFTView_Junction Then
                Dim aftjunction As AFTView_Junction
                ' A child always has a parent group, so a Nothing parent means the item itself is
                ' the junction.
                If bkg.Current.Parent Is Nothing Then
                    aftjunction = CType(bkg.Current, AFTView_Junction)
                Else
                    aftjunction = CType(bkg.Current.Parent, AFTView_Junction)
                End If
                If AFTBoundsSelectedJunctions.Left > aftjunction.Image.Bounds.Left Then AFTBoundsSelectedJunctions.Left = aftjunction.Image.Bounds.Left
                If AFTBoundsSelectedJunctions.Right < aftjunction.Image.Bounds.Right Then AFTBoundsSelectedJunctions.Right = aftjunction.Image.Bounds.Right
                If AFTBoundsSelectedJunctions.Top > aftjunction.Image.Bounds.Top Then AFTBoundsSelectedJunctions.Top = aftjunction.Image.Bounds.Top
                If AFTBoundsSelectedJunctions.bottom < aftjunction.Image.Bounds.Bottom Then AFTBoundsSelectedJunctions.bottom = aftjunction.Image.Bounds.Bottom

                If AFTBoundsSelectedAll.Left > aftjunction.Image.Bounds.Left Then AFTBoundsSelectedAll.Left = aftjunction.Image.Bounds.Left
                If AFTBoundsSelectedAll.Right < aftjunction.Image.Bounds.Right Then AFTBoundsSelectedAll.Right = aftjunction.Image.Bounds.Right
                If AFTBoundsSelectedAll.Top > aftjunction.Image.Bounds.Top Then AFTBoundsSelectedAll.Top = aftjunction.Image.Bounds.Top
                If AFTBoundsSelectedAll.bottom < aftjunction.Image.Bounds.Bottom Then AFTBoundsSelectedAll.bottom = aftjunction.Image.Bounds.Bottom


                ' Align bounds use the image center. A single image at (100,100) sized 32 by 32
                ' gives Left and Right 116 here, but 100 to 132 in the edge bounds.
                If AFTBoundsSelectedJunctionsAlign.Left > aftjunction.Image.Center.X Then AFTBoundsSelectedJunctionsAlign.Left = aftjunction.Image.Center.X
                If AFTBoundsSelectedJunctionsAlign.Right < aftjunction.Image.Center.X Then AFTBoundsSelectedJunctionsAlign.Right = aftjunction.Image.Center.X
                If AFTBoundsSelectedJunctionsAlign.Top > aftjunction.Image.Center.Y Then AFTBoundsSelectedJunctionsAlign.Top = aftjunction.Image.Center.Y
                If AFTBoundsSelectedJunctionsAlign.bottom < aftjunction.Image.Center.Y Then AFTBoundsSelectedJunctionsAlign.bottom = aftjunction.Image.Center.Y

                If AFTBoundsSelectedAllAlign.Left > aftjunction.Image.Center.X Then AFTBoundsSelectedAllAlign.Left = aftjunction.Image.Center.X
                If AFTBoundsSelectedAllAlign.Right < aftjunction.Image.Center.X Then AFTBoundsSelectedAllAlign.Right = aftjunction.Image.Center.X
                If AFTBoundsSelectedAllAlign.Top > aftjunction.Image.Center.Y Then AFTBoundsSelectedAllAlign.Top = aftjunction.Image.Center.Y
                If AFTBoundsSelectedAllAlign.bottom < aftjunction.Image.Center.Y Then AFTBoundsSelectedAllAlign.bottom = aftjunction.Image.Center.Y

                AFTListJunctionsSelected.Add(aftjunction)
            ElseIf TypeOf bkg.Current Is AFTView_Pipe Then
                Dim aftpipe As AFTView_Pipe = CType(bkg.Current, AFTView_Pipe)
                ' Pipes use the RealLink's extent for their own bounds, all bounds and the
                ' all-align bounds, since a pipe has no single center.
                If AFTBoundsSelectedPipes.Left > aftpipe.RealLink.Left Then AFTBoundsSelectedPipes.Left = aftpipe.RealLink.Left
                If AFTBoundsSelectedPipes.Right < aftpipe.RealLink.Left + aftpipe.RealLink.Width Then AFTBoundsSelectedPipes.Right = aftpipe.RealLink.Left + aftpipe.RealLink.Width
                If AFTBoundsSelectedPipes.Top > aftpipe.RealLink.Top Then AFTBoundsSelectedPipes.Top = aftpipe.RealLink.Top
                If AFTBoundsSelectedPipes.bottom < aftpipe.RealLink.Top + aftpipe.RealLink.Height Then AFTBoundsSelectedPipes.bottom = aftpipe.RealLink.Top + aftpipe.RealLink.Height

                If AFTBoundsSelectedAll.Left > aftpipe.RealLink.Left Then AFTBoundsSelectedAll.Left = aftpipe.RealLink.Left
                If AFTBoundsSelectedAll.Right < aftpipe.RealLink.Left + aftpipe.RealLink.Width Then AFTBoundsSelectedAll.Right = aftpipe.RealLink.Left + aftpipe.RealLink.Width
                If AFTBoundsSelectedAll.Top > aftpipe.RealLink.Top Then AFTBoundsSelectedAll.Top = aftpipe.RealLink.Top
                If AFTBoundsSelectedAll.bottom < aftpipe.RealLink.Top + aftpipe.RealLink.Height Then AFTBoundsSelectedAll.bottom = aftpipe.RealLink.Top + aftpipe.RealLink.Height

                If AFTBoundsSelectedAllAlign.Left > aftpipe.RealLink.Left Then AFTBoundsSelectedAllAlign.Left = aftpipe.RealLink.Left
                If AFTBoundsSelectedAllAlign.Right < aftpipe.RealLink.Left + aftpipe.RealLink.Width Then AFTBoundsSelectedAllAlign.Right = aftpipe.RealLink.Left + aftpipe.RealLink.Width
                If AFTBoundsSelectedAllAlign.Top > aftpipe.RealLink.Top Then AFTBoundsSelectedAllAlign.Top = aftpipe.RealLink.Top
                If AFTBoundsSelectedAllAlign.bottom < aftpipe.RealLink.Top + aftpipe.RealLink.Height Then AFTBoundsSelectedAllAlign.bottom = aftpipe.RealLink.Top + aftpipe.RealLink.Height
                AFTListPipesSelected.Add(aftpipe)
            ElseIf TypeOf bkg.Current Is AFTView_Annotation Or TypeOf bkg.Current Is AFTView_GraphAnnotation Then
                Dim aftannotation As AFTView_Annotation = CType(bkg.Current, AFTView_Annotation)

                If AFTBoundsSelectedAnnotations.Left > aftannotation.Left Then AFTBoundsSelectedAnnotations.Left = aftannotation.Left
                If aftannotation.Line.Visible AndAlso AFTBoundsSelectedAnnotations.Left > CType(aftannotation.Line, GoStroke).GetPoint(0).X Then AFTBoundsSelectedAnnotations.Left = CType(aftannotation.Line, GoStroke).GetPoint(0).X
                If aftannotation.Line.Visible AndAlso AFTBoundsSelectedAnnotations.Left > CType(aftannotation.Line, GoStroke).GetPoint(1).X Then AFTBoundsSelectedAnnotations.Left = CType(aftannotation.Line, GoStroke).GetPoint(1).X
                If AFTBoundsSelectedAnnotations.Right < aftannotation.Left + aftannotation.Width Then AFTBoundsSelectedAnnotations.Right = aftannotation.Left + aftannotation.Width
                If aftannotation.Line.Visible AndAlso AFTBoundsSelectedAnnotations.Right < CType(aftannotation.Line, GoStroke).GetPoint(0).X Then AFTBoundsSelectedAnnotations.Right = CType(aftannotation.Line, GoStroke).GetPoint(0).X
                If aftannotation.Line.Visible AndAlso AFTBoundsSelectedAnnotations.Right < CType(aftannotation.Line, GoStroke).GetPoint(1).X Then AFTBoundsSelectedAnnotations.Right = CType(aftannotation.Line, GoStroke).GetPoint(1).X
                If AFTBoundsSelectedAnnotations.Top > aftannotation.Top Then AFTBoundsSelectedAnnotations.Top = aftannotation.Top
                If aftannotation.Line.Visible AndAlso AFTBoundsSelectedAnnotations.Top > CType(aftannotation.Line, GoStroke).GetPoint(0).Y Then AFTBoundsSelectedAnnotations.Top = CType(aftannotation.Line, GoStroke).GetPoint(0).Y
                If aftannotation.Line.Visible AndAlso AFTBoundsSelectedAnnotations.Top > CType(aftannotation.Line, GoStroke).GetPoint(1).Y Then AFTBoundsSelectedAnnotations.Top = CType(aftannotation.Line, GoStroke).GetPoint(1).Y
                If AFTBoundsSelectedAnnotations.bottom < aftannotation.Top + aftannotation.Height Then AFTBoundsSelectedAnnotations.bottom = aftannotation.Top + aftannotation.Height
                If aftannotation.Line.Visible AndAlso AFTBoundsSelectedAnnotations.bottom < CType(aftannotation.Line, GoStroke).GetPoint(0).Y Then AFTBoundsSelectedAnnotations.bottom = CType(aftannotation.Line, GoStroke).GetPoint(0).Y
                If aftannotation.Line.Visible AndAlso AFTBoundsSelectedAnnotations.bottom < CType(aftannotation.Line, GoStroke).GetPoint(1).Y Then AFTBoundsSelectedAnnotations.bottom = CType(aftannotation.Line, GoStroke).GetPoint(1).Y

                If AFTBoundsSelectedAll.Left > aftannotation.Left Then AFTBoundsSelectedAll.Left = aftannotation.Left
                If aftannotation.Line.Visible AndAlso AFTBoundsSelectedAll.Left > CType(aftannotation.Line, GoStroke).GetPoint(0).X Then AFTBoundsSelectedAll.Left = CType(aftannotation.Line, GoStroke).GetPoint(0).X
                If aftannotation.Line.Visible AndAlso AFTBoundsSelectedAll.Left > CType(aftannotation.Line, GoStroke).GetPoint(1).X Then AFTBoundsSelectedAll.Left = CType(aftannotation.Line, GoStroke).GetPoint(1).X
                If AFTBoundsSelectedAll.Right < aftannotation.Left + aftannotation.Width Then AFTBoundsSelectedAll.Right = aftannotation.Left + aftannotation.Width
                If aftannotation.Line.Visible AndAlso AFTBoundsSelectedAll.Right < CType(aftannotation.Line, GoStroke).GetPoint(0).X Then AFTBoundsSelectedAll.Right = CType(aftannotation.Line, GoStroke).GetPoint(0).X
                If aftannotation.Line.Visible AndAlso AFTBoundsSelectedAll.Right < CType(aftannotation.Line, GoStroke).GetPoint(1).X Then AFTBoundsSelectedAll.Right = CType(aftannotation.Line, GoStroke).GetPoint(1).X
                If AFTBoundsSelectedAll.Top > aftannotation.Top Then AFTBoundsSelectedAll.Top = aftannotation.Top
                If aftannotation.Line.Visible AndAlso AFTBoundsSelectedAll.Top > CType(aftannotation.Line, GoStroke).GetPoint(0).Y Then AFTBoundsSelectedAll.Top = CType(aftannotation.Line, GoStroke).GetPoint(0).Y
                If aftannotation.Line.Visible AndAlso AFTBoundsSelectedAll.Top > CType(aftannotation.Line, GoStroke).GetPoint(1).Y Then AFTBoundsSelectedAll.Top = CType(aftannotation.Line, GoStroke).GetPoint(1).Y
                If AFTBoundsSelectedAll.bottom < aftannotation.Top + aftannotation.Height Then AFTBoundsSelectedAll.bottom = aftannotation.Top + aftannotation.Height
                If aftannotation.Line.Visible AndAlso AFTBoundsSelectedAll.bottom < CType(aftannotation.Line, GoStroke).GetPoint(0).Y Then AFTBoundsSelectedAll.bottom = CType(aftannotation.Line, GoStroke).GetPoint(0).Y
                If aftannotation.Line.Visible AndAlso AFTBoundsSelectedAll.bottom < CType(aftannotation.Line, GoStroke).GetPoint(1).Y Then AFTBoundsSelectedAll.bottom = CType(aftannotation.Line, GoStroke).GetPoint(1).Y
                AFTListAnnotationsSelected.Add(aftannotation)
            End If
        Next

        ' Junction bounds are merged into all bounds again. They were already merged per junction,
        ' so this changes nothing unless they were set elsewhere.
        If AFTBoundsSelectedAll.Left > AFTBoundsSelectedJunctions.Left Then AFTBoundsSelectedAll.Left = AFTBoundsSelectedJunctions.Left
        If AFTBoundsSelectedAll.Right < AFTBoundsSelectedJunctions.Right Then AFTBoundsSelectedAll.Right = AFTBoundsSelectedJunctions.Right
        If AFTBoundsSelectedAll.Top > AFTBoundsSelectedJunctions.Top Then AFTBoundsSelectedAll.Top = AFTBoundsSelectedJunctions.Top
        If AFTBoundsSelectedAll.bottom < AFTBoundsSelectedJunctions.bottom Then AFTBoundsSelectedAll.bottom = AFTBoundsSelectedJunctions.bottom


        ' Empty categories are set to zero, so callers see 0 instead of the inverted starting
        ' values.
        If AFTListJunctionsSelected.Count = 0 Then AFTBoundsSelectedJunctions.bottom = 0 : AFTBoundsSelectedJunctions.Left = 0 : AFTBoundsSelectedJunctions.Right = 0 : AFTBoundsSelectedJunctions.Top = 0
        If AFTListJunctionsSelected.Count = 0 Then AFTBoundsSelectedJunctionsAlign.bottom = 0 : AFTBoundsSelectedJunctionsAlign.Left = 0 : AFTBoundsSelectedJunctionsAlign.Right = 0 : AFTBoundsSelectedJunctionsAlign.Top = 0
        If AFTListPipesSelected.Count = 0 Then AFTBoundsSelectedPipes.bottom = 0 : AFTBoundsSelectedPipes.Left = 0 : AFTBoundsSelectedPipes.Right = 0 : AFTBoundsSelectedPipes.Top = 0
        If AFTListAnnotationsSelected.Count = 0 Then AFTBoundsSelectedAnnotations.bottom = 0 : AFTBoundsSelectedAnnotations.Left = 0 : AFTBoundsSelectedAnnotations.Right = 0 : AFTBoundsSelectedAnnotations.Top = 0


        ' With nothing counted, all bounds and all-align bounds become zero as well. Centering
        ' then uses a zero-size box.
        If AFTListAnnotationsSelected.Count + AFTListJunctionsSelected.Count + AFTListPipesSelected.Count = 0 Then
            AFTBoundsSelectedAll.bottom = 0
            AFTBoundsSelectedAll.Left = 0
            AFTBoundsSelectedAll.Right = 0
            AFTBoundsSelectedAll.Top = 0

            AFTBoundsSelectedAllAlign.bottom = 0
            AFTBoundsSelectedAllAlign.Left = 0
            AFTBoundsSelectedAllAlign.Right = 0
            AFTBoundsSelectedAllAlign.Top = 0
        End If
    End Sub

    ''' <summary>
    ''' With two or more objects selected, removes the handles of each selected pipe's underlying
    ''' stroke. A single selection keeps its handles.
    ''' </summary>
    Public Sub AFTRemoveSelectionHandles()
        If Selection.Count <= 1 Then Exit Sub
        For Each obj As GoObject In Selection
            If TypeOf obj Is AFTView_Pipe Then
                Dim pipe As AFTView_Pipe = CType(obj, AFTView_Pipe)
                Dim real As GoStroke = CType(pipe.RealLink, GoStroke)
                ' The handles belong to the RealLink stroke, not the pipe wrapper, so they are
                ' removed through the stroke.
                real.RemoveSelectionHandles(Selection)
            End If
        Next
    End Sub

#End Region

#Region " GRID HANDLING "

    ''' <summary>
    ''' Sets minor and major grid lines to the same color and remembers it for GridStyle.
    ''' </summary>
    Friend Property RENVEVIAGridLineColor As Color
        Get
            Return mRENVEVIAGridLineColor
        End Get
        Set(value As Color)
            GridLineColor = value
            GridMajorLineColor = value
            mRENVEVIAGridLineColor = value
        End Set
    End Property

    ''' <summary>
    ''' Style None also makes the grid lines transparent. Any other style brings back the remembered
    ''' color.
    ''' </summary>
    Overrides Property GridStyle As GoViewGridStyle
        Get
            Return MyBase.GridStyle
        End Get
        Set(value As GoViewGridStyle)
            If value = GoViewGridStyle.None Then
                MyBase.GridStyle = GoViewGridStyle.None
                GridLineColor = Color.Transparent
                GridMajorLineColor = Color.Transparent
            Else
                MyBase.GridStyle = value
                GridLineColor = mRENVEVIAGridLineColor
                GridMajorLineColor = mRENVEVIAGridLineColor
            End If
        End Set
    End Property

    ''' <summary>
    ''' Rebuilds the isometric grid points after the base cell size changes, so they are computed
    ''' from the new size.
    ''' </summary>
    Public Overrides Property GridCellSize() As SizeF
        Get
            Return MyBase.GridCellSize
        End Get
        Set(value As SizeF)
            MyBase.GridCellSize = value
            DirectCast(Grid, AFTViewGrid).InitializeIsoGridPoints()
        End Set
    End Property

    ''' <summary>
    ''' Supplies an AFTViewGrid that covers the whole coordinate range and starts hidden. GridStyle
    ''' later turns it on.
    ''' </summary>
    Public Overrides Function CreateGrid() As GoGrid
        Dim g As GoGrid = New AFTViewGrid()
        ' SnapOpaque is set to True on the new grid.
        g.SnapOpaque = True

        ' Maximum width and height make the grid unbounded.
        g.Width = Single.MaxValue
        g.Height = Single.MaxValue

        g.Style = GoViewGridStyle.None
        Return g
    End Function

#End Region

#Region "Printing Functions"
    Protected Overrides Sub OnResize(e As EventArgs)
        ' Just so it on resize of the window does nothing! 
    End Sub

    ''' <summary>
    ''' Custom mode only checks for cancellation. Diagram mode tracks the page number, checks
    ''' cancellation and paints the page configuration's decoration. Both then let the base class
    ''' add the page number.
    ''' </summary>
    Protected Overrides Sub PrintDecoration(g As System.Drawing.Graphics, e As PrintPageEventArgs, hpnum As Integer, hpmax As Integer, vpnum As Integer, vpmax As Integer)
        If AFTCustomPagePrinting Then
            ' Once cancelled, decoration is skipped, including the inherited page number.
            If AFTCancelPrint Then Exit Sub

            ' A True result stops the job, and it stays stopped until ResetPrintCounters clears
            ' the flag.
            If PrinterCancelCheck(frmPrint, pgCount, AFTMaxPrintPages) Then
                AFTCancelPrint = True
                Exit Sub
            End If
        Else

            Dim maxpagenum = vpmax * hpmax

            ' A vertical index of -1 means the page number comes straight from hpnum.
            If vpnum = -1 Then
                curpage = hpnum
                maxpagenum = -1
            Else
                ' Tile (0,0) starts a new run at page 1, and every other tile adds one. The count
                ' therefore follows the order in which pages are printed.
                If vpnum = 0 And hpnum = 0 Then
                    curpage = 1
                Else
                    curpage = curpage + 1
                End If
            End If

            ' Cancelling here cancels the print event itself and closes the print form.
            If PrinterCancelCheck(frmPrint, curpage, -1) Then
                e.Cancel = True
                frmPrint.Close()
                Exit Sub
            End If
            ' The decoration comes from the AFTPageConfiguration of the diagram the print form
            ' holds, with the tile indexes passed through.
            frmPrint.Diagram.AFTPageConfiguration.PaintPage(e, hpnum, hpmax, vpnum, vpmax, -1)
        End If

        'Inherited adds page number at the bottom
        MyBase.PrintDecoration(g, e, hpnum, hpmax, vpnum, vpmax)
    End Sub

    ''' <summary>
    ''' Target size used by CalcScaleForFit.
    ''' </summary>
    Dim maxWidth As Integer = 850
    Dim maxheight As Integer = 1100

    ''' <summary>
    ''' Cuts a flex grid into page-sized blocks and returns an image for each. Column blocks fit the
    ''' printable width, and row blocks assume 20 units per row. All row blocks of the first column
    ''' block come first, then the next column block.
    ''' </summary>
    Public Function GetGridImages(g As C1FlexGridClassic, PageTop As Single, e As System.Drawing.Printing.PrintPageEventArgs) As List(Of Image)
        Dim gridCellRanges As New List(Of CellRange)
        Dim Images As New List(Of Image)

        Dim PageTopRowRange As Integer
        Dim PageRightColRange As List(Of Point)
        Dim PageBottomRowRanges As List(Of Point)
        Dim OverRowRange As Integer
        Dim MaxCtrHeight As Single

        PageTopRowRange = 0
        OverRowRange = 0
        PageRightColRange = New List(Of Point)
        PageBottomRowRanges = New List(Of Point)

        ' The first page's width is the printable width minus padding on both sides. Later column
        ' blocks also subtract column 0.
        Dim MaxCtrWidth As Single = e.MarginBounds.Width - (AFTCustomPagePadding * 2)

        ' Determine what the cell ranges are
        'the below technique only measures after the first row, this works most of the time but not always.

        MaxCtrHeight = e.MarginBounds.Bottom - PageTop
        Dim BottomOffset As Integer
        ' A column block closes when a column's left edge is as far from the block's first column
        ' as the allowed width. OverRowRange holds the block's first column.
        For iColcount = 1 To g.Cols - 1
            If (g.ColumnCollection(iColcount).Left - g.ColumnCollection(OverRowRange).Left) < MaxCtrWidth Then
                Continue For
            End If
            ' The block ends two columns back, the next block starts one column back, and
            ' iColcount is stepped back so the next pass tests the column after the new block
            ' start.
            PageRightColRange.Add(New Point(OverRowRange, iColcount - 2))
            OverRowRange = iColcount - 1
            iColcount = iColcount - 1
            MaxCtrWidth = e.MarginBounds.Width - AFTCustomPagePadding * 2 - g.ColumnCollection(0).Width
        Next
        ' Whatever remains up to the last column forms the final column block.
        PageRightColRange.Add(New Point(OverRowRange, g.Cols - 1))

        ' Rows are not measured: each counts as 20 units. On the first page the height runs from
        ' PageTop to the bottom margin.
        For i = 0 To g.Rows - 1
            BottomOffset = BottomOffset + 20
            If BottomOffset < MaxCtrHeight Then
                Continue For
            End If
            ' A row block is closed only when it would span more than two rows. With a first-page
            ' height of 200, row 9 reaches 200, so rows 0 to 7 form the first block and row 8
            ' starts the next.
            If ((i - 2) > PageTopRowRange) Then
                PageBottomRowRanges.Add(New Point(PageTopRowRange, i - 2))
                PageTopRowRange = i - 1
                BottomOffset = 0
                i = i - 1
                ' Later pages use the full printable height minus padding and one more 20-unit
                ' row.
                MaxCtrHeight = e.MarginBounds.Height - AFTCustomPagePadding * 2 - 20
            End If
        Next
        PageBottomRowRanges.Add(New Point(PageTopRowRange, g.Rows - 1))

        ' GetCellRange takes row start, column start, row end and column end, from the row block's
        ' and column block's start and end pairs.
        For Each pr As Point In PageRightColRange
            For Each pbr As Point In PageBottomRowRanges
                Dim gcr As CellRange = g.GetCellRange(pbr.X, pr.X, pbr.Y, pr.Y)
                Images.Add(g.CreateImage(gcr))
            Next
        Next

        Return Images
    End Function

    ''' <summary>
    ''' Scale that makes the print area fit 850 by 1100. A print area 1700 wide gives scaleX 0.5.
    ''' The page arguments are not used.
    ''' </summary>
    Public Sub CalcScaleForFit(xPage As Integer, yPage As Integer, ByRef scaleX As Single, ByRef scaleY As Single)
        scaleX = maxWidth / PrintDocumentSize.Width
        scaleY = maxheight / PrintDocumentSize.Height
    End Sub

    ''' <summary>
    ''' Clears page, object and image positions and the cancel flag. Call it before each print run
    ''' so custom and diagram printing start from the first page.
    ''' </summary>
    Friend Sub ResetPrintCounters()
        curpage = -1
        pgCount = 0
        objcount = 0
        imageCount = -1
        AFTCancelPrint = False
    End Sub

    ''' <summary>
    ''' Print progress kept across page events. curpage is the diagram-mode page number, and -1
    ''' means no page printed yet. pgCount and objcount are the custom-mode page count and next
    ''' object index. imageCount is the next image index, or -1 for none pending.
    ''' </summary>
    Dim curpage As Integer = -1
    Dim pgCount As Integer
    Dim objcount As Integer
    Dim imageCount As Integer = -1

    ''' <summary>
    ''' Custom mode draws the next part of AFTCustomPrintObjects on this page and sets HasMorePages
    ''' to continue from objcount. Diagram mode may warn about a large page count before handing off
    ''' to the base class.
    ''' </summary>
    Public Overrides Sub PrintDocumentPage(sender As Object, e As Drawing.Printing.PrintPageEventArgs)
        If AFTCustomPagePrinting Then

            ' A cancelled job leaves the page empty and does not set HasMorePages, so the print
            ' run ends.
            If AFTCancelPrint Then Exit Sub

            ' The page decoration is painted first with the 1-based page number and -1 for the
            ' tile arguments.
            frmPrint.Diagram.AFTPageConfiguration.PaintPage(e, pgCount + 1, -1, -1, -1, -1)
            frmPrint.Show()

            If PrinterCancelCheck(frmPrint, pgCount, AFTMaxPrintPages) Then
                AFTCancelPrint = True
                Exit Sub
            End If

            ' Content starts inside the margins by the padding, with an extra 50 units at the top
            ' in landscape.
            Dim startPoint As New PointF(e.MarginBounds.Left + AFTCustomPagePadding, e.MarginBounds.Top + AFTCustomPagePadding + If(e.PageSettings.Landscape, 50, 0))

            ' Pending images are printed first. When one does not fit, its index is saved and a
            ' new page is requested, so the next call resumes there.
            If imageCount > -1 Then
                For i As Integer = imageCount To AFTCustomPrintImages.Count - 1
                    Dim img As Image = AFTCustomPrintImages(i)
                    'If it won't fits on this page, create a new page and return 
                    If startPoint.Y + img.Height > e.MarginBounds.Bottom Then
                        ' The index of the image that did not fit is stored, so it heads the next
                        ' page.
                        pgCount = pgCount + 1
                        imageCount = i
                        e.HasMorePages = True
                        AFTCancelPrint = CheckPageinfo(False, pgCount, objcount, e.Graphics)
                        Exit Sub
                    End If
                    'we need to repaint the object 
                    'visibility was set to false so it doesn't draw 
                    Dim transWidth As Single = img.Width
                    ' Images wider than the printable width are narrowed to it, but their height
                    ' is not scaled, so wide images print compressed sideways.
                    If transWidth > e.MarginBounds.Width - AFTCustomPagePadding Then transWidth = e.MarginBounds.Width - AFTCustomPagePadding
                    e.Graphics.DrawImage(img, startPoint.X, startPoint.Y, transWidth, img.Height)
                    startPoint.Y = startPoint.Y + img.Height + AFTCustomItemPadding
                Next

                ' Once every image is printed, the object that produced them is passed over and
                ' image mode is turned off.
                objcount = objcount + 1
                imageCount = -1
            End If

            ' hdr stays True until something is printed on this page. Section breaks are skipped
            ' for the first item, and it is passed to CheckPageinfo.
            Dim hdr = True
            For j As Integer = objcount To AFTCustomPrintObjects.Count - 1
                If TypeOf AFTCustomPrintObjects(j) Is Windows.Forms.Label Then
                    Dim c As Windows.Forms.Label = DirectCast(AFTCustomPrintObjects(j), Windows.Forms.Label)
                    ' A section label met after other content ends the page, and printing resumes
                    ' at that label on the next page. CBool needs the label's Tag to convert to
                    ' Boolean.
                    If Not hdr And AFTCustomPrintSectionNewPage And CBool(c.Tag) Then
                        objcount = j
                        pgCount = pgCount + 1
                        e.HasMorePages = True
                        AFTCancelPrint = CheckPageinfo(hdr, pgCount, objcount, e.Graphics)
                        Exit For
                    End If
                    'Determine if there is enough room to print the text on this page, if not, move onto a new page
                    Dim msize As New SizeF(e.MarginBounds.Width - AFTCustomPagePadding * 2, e.MarginBounds.Bottom - startPoint.Y)
                    ' Measures the text wrapped to the printable width and limited to the room
                    ' left on the page.
                    Dim measure As SizeF = e.Graphics.MeasureString(c.Text, c.Font, msize)

                    ' If the text plus 10 units of slack would pass the bottom margin, the label
                    ' moves to the next page.
                    If startPoint.Y + measure.Height + 10 > e.MarginBounds.Bottom Then
                        objcount = j
                        pgCount = pgCount + 1
                        e.HasMorePages = True
                        AFTCancelPrint = CheckPageinfo(hdr, pgCount, objcount, e.Graphics)
                        Exit For
                    End If
                    e.Graphics.DrawString(c.Text, c.Font, Brushes.Black, New RectangleF(startPoint.X, startPoint.Y, measure.Width, measure.Height))
                    startPoint.Y = startPoint.Y + measure.Height
                    hdr = False
                ElseIf TypeOf AFTCustomPrintObjects(j) Is C1FlexGridClassic Then
                    Dim gr As C1FlexGridClassic = DirectCast(AFTCustomPrintObjects(j), C1FlexGridClassic)
                    'Expands nodes on the current print page 
                    'PrintDecoration() executes again and expands the nodes on the next page 
                    If gr.Nodes.Length > 0 Then
                        ' Nodes are expanded before measuring, so collapsed rows still print.
                        For Each n As Node In gr.Nodes
                            n.Expanded = True
                        Next
                    End If
                    ' Paging state is reset only when a different grid index arrives, so a grid
                    ' split over pages continues where it stopped.
                    If Not currentGrid = j Then
                        colStart = 1
                        colEnd = 0
                        tooWide = False
                        rowStart = 1
                        rowEnd = 0
                        tooTall = False
                        newGridPage = False
                        currentGrid = j
                    End If

                    Do
                        ' A grid with only a header row prints nothing.
                        If gr.Rows < 2 Then Exit Do
                        ' A normal pass picks the next block here. After a page break the block
                        ' saved before the break is printed as it is.
                        If Not newGridPage Then
                            ' Wide grid: the next column block is printed with the same rows below
                            ' the previous block, so columns come before rows.
                            If tooWide Then
                                colStart = colEnd + 1
                                If colStart >= gr.Cols Then
                                    colStart = 1
                                End If
                                ' colEnd is the last column that fits from colStart, and tooWide
                                ' tells whether columns remain.
                                colEnd = FindMaxColumn(e, startPoint, gr, colStart, tooWide)
                                Dim maxRow As Integer = FindMaxRow(e, startPoint, gr, rowStart)
                                ' If the same rows no longer fit below, the block is held for the
                                ' next page.
                                If rowStart > maxRow OrElse maxRow < rowEnd Then
                                    newGridPage = True
                                    Exit Do
                                End If
                            ElseIf tooTall Then
                                ' All columns are done but rows remain. Columns start again from
                                ' column 1 and the next rows are taken.
                                colStart = colEnd + 1
                                If colStart >= gr.Cols Then
                                    colStart = 1
                                End If
                                colEnd = FindMaxColumn(e, startPoint, gr, colStart, tooWide)
                                rowStart = rowEnd + 1
                                If rowStart >= gr.Rows Then
                                    rowStart = 1
                                End If
                                ' If even the first remaining row does not fit, the block moves to
                                ' the next page. rowEnd is left unchanged, so the page-break
                                ' branch computes it again.
                                Dim mr As Integer = FindMaxRow(e, startPoint, gr, rowStart, tooTall)
                                If rowStart > mr Then
                                    newGridPage = True
                                    Exit Do
                                Else
                                    rowEnd = mr
                                End If
                            Else
                                ' First block of a grid, or a grid that fits on one page: column 1
                                ' onward and row 1 onward.
                                colStart = colEnd + 1
                                If colStart >= gr.Cols Then
                                    colStart = 1
                                End If
                                colEnd = FindMaxColumn(e, startPoint, gr, colStart, tooWide)

                                rowStart = rowEnd + 1
                                If rowStart >= gr.Rows Then
                                    rowStart = 1
                                End If
                                ' On the first block of the grid, colEnd and rowEnd are 0, so
                                ' colStart and rowStart become 1.
                                rowEnd = FindMaxRow(e, startPoint, gr, rowStart, tooTall)

                                ' Not even one row fits at the current position, so the grid state
                                ' is reset and the whole grid starts on the next page.
                                If rowStart > rowEnd Then
                                    colStart = 1
                                    colEnd = 0
                                    tooWide = False

                                    rowStart = 1
                                    rowEnd = 0
                                    tooTall = False
                                    objcount = j
                                    pgCount += 1
                                    e.HasMorePages = True
                                    Exit Sub
                                End If
                            End If
                        Else
                            ' After a break that left rowStart past rowEnd, the row block is
                            ' measured again from the top of the new page.
                            If rowStart > rowEnd Then
                                rowEnd = FindMaxRow(e, startPoint, gr, rowStart, tooTall)
                            End If
                        End If
                        ' Each printed block draws its headers, moves startPoint to the data area
                        ' and then draws the values. PrintGridValues leaves startPoint at the left
                        ' margin, 10 units below the grid.
                        newGridPage = False
                        PrintGridHeaders(e, startPoint, gr, rowStart, rowEnd, colStart, colEnd)
                        PrintGridValues(e, startPoint, gr, rowStart, rowEnd, colStart, colEnd)

                    Loop While tooWide OrElse tooTall

                    ' A held block ends the page. objcount stays on this grid so the next page
                    ' picks up the same grid state.
                    If newGridPage Then
                        objcount = j
                        pgCount += 1
                        e.HasMorePages = True
                        Exit Sub
                    End If
                ElseIf TypeOf AFTCustomPrintObjects(j) Is Bitmap Then
                    ' A bitmap takes a whole page: it is scaled to fit and the page ends right
                    ' after it.
                    hdr = False
                    Dim bmp = DirectCast(AFTCustomPrintObjects(j), Bitmap)

                    AFTCancelPrint = CheckPageinfo(hdr, pgCount, objcount, e.Graphics)

                    ' Wider-than-tall bitmaps are scaled to the printable width. A 2000 by 1000
                    ' bitmap with 680 units available has ratio about 2.94 and prints 680 by 340.
                    If bmp.Width > bmp.Height Then
                        ' The ratio is bitmap size over available size. Dividing the other
                        ' dimension by it keeps the aspect ratio.
                        Dim ratio As Single = CType(bmp.Width / (e.MarginBounds.Width - AFTCustomPagePadding - AFTCustomPagePadding), Single)
                        e.Graphics.DrawImage(bmp, startPoint.X, startPoint.Y, (e.MarginBounds.Width - AFTCustomPagePadding - AFTCustomPagePadding), CType(bmp.Height / ratio, Single))
                    Else
                        Dim ratio As Single = CType(bmp.Height / (e.MarginBounds.Height - AFTCustomPagePadding - AFTCustomPagePadding), Single)
                        e.Graphics.DrawImage(bmp, startPoint.X, startPoint.Y, CType(bmp.Width / ratio, Single), e.MarginBounds.Height - AFTCustomPagePadding - AFTCustomPagePadding)
                    End If
                    ' More pages are requested unless the bitmap was the last object.
                    e.HasMorePages = True
                    objcount = objcount + 1
                    If objcount > AFTCustomPrintObjects.Count - 1 Then
                        e.HasMorePages = False
                    Else
                        e.HasMorePages = True
                    End If

                    pgCount = pgCount + 1
                    startPoint.Y = startPoint.Y + bmp.Height + AFTCustomItemPadding
                    Exit Sub
                End If
            Next j
            ' At the end of the run the custom counters go back to the start, ready for another
            ' pass such as printing after a preview.
            If Not e.HasMorePages Then
                pgCount = 0
                objcount = 0
            End If

        Else
            ' Diagram mode prints only while the print form is visible.
            If frmPrint.Visible Then 'Set visibility = false somewhere to stop printing
                ' The page-count check runs only before the first page of a run, while curpage is
                ' still -1.
                If Not curpage = -1 Then
                Else
                    ' When printing a diagram dependant on the size of the diagram and the scaling on the page, a huge amount of pages can get generated and removed on scrolling.  This can lead to an out of memory exception 
                    Dim ExtentBounds = Document.ComputeBounds
                    Dim scale = PrintScale
                    ' Estimates pages from the diagram bounds, the preview's default page settings
                    ' and PrintScale.
                    Dim numberOfPages = CalculateNumberOfPages(ExtentBounds, frmPrint.C1PrintPreviewControl1.Document.DefaultPageSettings, scale)

                    ' Above 100 pages the user chooses to continue, to stop, or to open Print Page
                    ' Setup.
                    If numberOfPages > 100 Then
                        Dim printWarning As New General_MessageBox_Form("You are about to generate a print preview with ~" + numberOfPages.ToString + " pages. This may lead to memory-related issues. Do you wish to proceed?" + vbCrLf + vbCrLf + "To reduce the number of pages printed, you can adjust the content scaling in the Print Page Setup popout.", "Print Warning", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning, -1)
                        printWarning.BTN_No.DialogResult = DialogResult.No
                        printWarning.BTN_Cancel.Text = "Edit Print Page Setup"
                        printWarning.BTN_Cancel.Image = My.Resources.aft_printpagesetup
                        printWarning.BTN_Cancel.Size = New Size(printWarning.BTN_Cancel.Size.Width + 75, printWarning.BTN_Cancel.Size.Height)
                        printWarning.BTN_Cancel.DialogResult = DialogResult.Cancel
                        printWarning.BTN_Yes.DialogResult = DialogResult.OK
                        printWarning.MaximumSize = New Size(printWarning.Size.Width + 85, printWarning.Size.Height)
                        printWarning.MinimumSize = New Size(printWarning.Size.Width + 85, printWarning.Size.Height)
                        Dim printWarningResult = printWarning.ShowDialog()

                        ' Any answer but Yes cancels printing. The page setup choice also closes
                        ' the print form before showing the setup.
                        If printWarningResult <> DialogResult.OK Then
                            e.Cancel = True
                            e.HasMorePages = False

                            If printWarningResult = DialogResult.Cancel Then
                                frmPrint.Close()
                                FORMWorkspace.showPrinterPageSetup()
                            End If

                            Exit Sub
                        End If
                    End If
                End If
                MyBase.PrintDocumentPage(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Number of page tiles the document bounds need at the given scale: pages across times pages
    ''' down.
    ''' </summary>
    Private Function CalculateNumberOfPages(docBounds As RectangleF, pageSettings As PageSettings, scale As Single) As Integer
        ' Printable paper size divided by scale, in document units. Letter with 75 margins at
        ' scale 0.5 gives 1400 by 1900.
        Dim paperWidth As Single = ((pageSettings.PaperSize.Width - pageSettings.Margins.Left - pageSettings.Margins.Right) / scale)
        Dim paperHeight As Single = ((pageSettings.PaperSize.Height - pageSettings.Margins.Top - pageSettings.Margins.Bottom) / scale)
        ' Both counts round up. A document of 3000 by 2000 needs 3 by 2, so 6 pages.
        Dim widthInPages As Integer = Math.Ceiling(docBounds.Width / paperWidth)
        Dim heightInPages As Integer = Math.Ceiling(docBounds.Height / paperHeight)
        Return (widthInPages * heightInPages)
    End Function
#Region "GraphPrinting"

    ''' <summary>
    ''' Returns the last column, from startIndex on, that fits between the position after the
    ''' row-header column and the padded right margin. tooWide is True when more columns remain. An
    ''' index out of range returns 0 with tooWide False.
    ''' </summary>
    Private Function FindMaxColumn(e As Printing.PrintPageEventArgs, ptt As PointF, g As C1FlexGridClassic, startIndex As Integer, Optional ByRef tooWide As Boolean = False) As Integer
        If startIndex < 1 OrElse Not startIndex < g.Cols Then
            tooWide = False
            Return 0
        End If

        ' If the first column already does not fit, the result is startIndex - 1, one less than
        ' the start, which callers read as an empty block.
        Dim retVal = startIndex - 1
        Dim maxWidth As Integer = e.MarginBounds.Right - AFTCustomPagePadding
        ' Each column takes its width plus cellWidthPadding. With X at 85, column 0 of 60 and
        ' padding 2, counting starts at 147.
        Dim x As Integer = ptt.X + g.ColWidth(0) + cellWidthPadding
        For tempCol As Integer = startIndex To g.Cols - 1
            x += g.ColWidth(tempCol) + cellWidthPadding
            ' Continuing with columns 100 wide and a limit of 765: columns 1 to 6 reach 759,
            ' column 7 would reach 861, so the result is 6 and tooWide is True.
            If x > maxWidth Then
                tooWide = True
                Return retVal
            End If
            retVal += 1
        Next

        tooWide = False
        Return retVal
    End Function

    ''' <summary>
    ''' Same search downward: returns the last row from startIndex that fits above the padded bottom
    ''' margin, counting the header row first. tooTall is True when rows remain.
    ''' </summary>
    Private Function FindMaxRow(e As Printing.PrintPageEventArgs, ptt As PointF, g As C1FlexGridClassic, startIndex As Integer, Optional ByRef tooTall As Boolean = False) As Integer
        If startIndex < 1 OrElse Not startIndex < g.Rows Then
            tooTall = False
            Return 0
        End If

        Dim retVal = startIndex - 1
        Dim maxBottom As Integer = e.MarginBounds.Bottom - AFTCustomPagePadding
        ' Row heights are added without extra padding, matching how PrintGridRowHeaders and
        ' PrintGridValues advance.
        Dim y As Integer = ptt.Y + g.RowHeight(0)
        For tempRow As Integer = startIndex To g.Rows - 1
            y += g.RowHeight(tempRow)
            If y > maxBottom Then
                tooTall = True
                Return retVal
            End If
            retVal += 1
        Next

        tooTall = False
        Return retVal
    End Function

    ''' <summary>
    ''' Draws one grid cell at ptt: background, border, any outer-edge lines for the block, and the
    ''' cell text aligned from the grid's alignment setting.
    ''' </summary>
    Private Sub PrintCell(e As Printing.PrintPageEventArgs, ptt As PointF, g As C1FlexGridClassic, row As Integer, col As Integer, Optional header As Boolean = False, Optional columnHeader As Boolean = False, Optional inFirstRow As Boolean = False, Optional inFirstCol As Boolean = False, Optional inLastRow As Boolean = False, Optional inLastCol As Boolean = False)
        If columnHeader Then header = True
        ' Width includes cellWidthPadding, the same extra used by the column fit and by every X
        ' step.
        Dim rect As New Rectangle(ptt.X, ptt.Y, g.ColWidth(col) + cellWidthPadding, g.RowHeight(row))
        Dim clr As Color = CType(g.Cell(CellPropertySettings.flexcpData, row, col).BackColor, Color)
        ' Header row and column cells always use this fixed color instead of the cell's own
        ' background.
        If row = 0 OrElse col = 0 Then clr = Color.FromArgb(Integer.Parse("FFD0D4D8", System.Globalization.NumberStyles.HexNumber))
        e.Graphics.FillRectangle(New SolidBrush(clr), rect)
        ' Header cells get a black border and data cells a light gray one.
        e.Graphics.DrawRectangle(IIf(header, Pens.Black, Pens.LightGray), rect)
        If columnHeader Then
            ' Column headers get a strip doubleLineHeight tall under them, matching the gap
            ' PrintGridHeaders leaves before the rows.
            Dim lrect As New Rectangle(ptt.X, ptt.Y + rect.Height, rect.Width, doubleLineHeight)
            e.Graphics.FillRectangle(New SolidBrush(clr), lrect)
            e.Graphics.DrawRectangle(Pens.Black, lrect)
        End If
        ' Edge flags draw black lines around the printed block. Lines on a top or bottom edge
        ' extend one unit past interior cells so they meet the neighbors' lines.
        If inFirstRow Then
            Dim startP As New Point(ptt.X, ptt.Y)
            Dim toP As New Point(ptt.X + rect.Width, ptt.Y)
            If Not inFirstCol Then startP.X -= 1
            If Not inLastCol Then toP.X += 1
            e.Graphics.DrawLine(Pens.Black, startP, toP)
        End If
        If inFirstCol Then
            Dim startP As New Point(ptt.X, ptt.Y)
            Dim toP As New Point(ptt.X, ptt.Y + rect.Height)
            e.Graphics.DrawLine(Pens.Black, startP, toP)
        End If
        If inLastRow Then
            Dim startP As New Point(ptt.X, ptt.Y + rect.Height)
            Dim toP As New Point(ptt.X + rect.Width, ptt.Y + rect.Height)
            If Not inFirstCol Then startP.X -= 1
            If Not inLastCol Then toP.X += 1
            e.Graphics.DrawLine(Pens.Black, startP, toP)
        End If
        If inLastCol Then
            Dim startP As New Point(ptt.X + rect.Width, ptt.Y)
            Dim toP As New Point(ptt.X + rect.Width, ptt.Y + rect.Height)
            e.Graphics.DrawLine(Pens.Black, startP, toP)
        End If

        If Not String.IsNullOrEmpty(g.TextMatrix(row, col)) Then
            Dim c As String = g.TextMatrix(row, col)
            Dim fnt As Font = CType(g.Cell(CellPropertySettings.flexcpFont, row, col), Font)
            Dim fntClr As Color = CType(g.Cell(CellPropertySettings.flexcpForeColor, row, col), Color)
            Dim pt As New PointF(ptt.X, ptt.Y + g.RowHeight(row) / 2)
            Dim sf As New StringFormat()
            sf.LineAlignment = StringAlignment.Center
            ' Row-header text is always centered.
            If col = 0 Then
                sf.Alignment = StringAlignment.Center
                pt.X += rect.Width / 2
            Else
                ' Text is anchored at the left edge plus 1, the center, or the right edge minus 1,
                ' with a matching StringAlignment, so Far alignment ends the text at that point.
                Select Case CType(g.Cell(CellPropertySettings.flexcpAlignment, row, col), AlignmentSettings)
                    Case AlignmentSettings.flexAlignCenterBottom, AlignmentSettings.flexAlignCenterCenter, AlignmentSettings.flexAlignCenterTop
                        sf.Alignment = StringAlignment.Center
                        pt.X += rect.Width / 2
                    Case AlignmentSettings.flexAlignGeneral
                        ' With general alignment, header text is centered. Numbers and a few fixed
                        ' result strings from the language table align right, and other text
                        ' aligns left.
                        If row = 0 Then
                            sf.Alignment = StringAlignment.Center
                            pt.X += rect.Width / 2
                        ElseIf col = 0 Then
                            sf.Alignment = StringAlignment.Near
                            pt.X += 1
                        Else
                            Dim v As Double = 0D
                            If Double.TryParse(c, v) OrElse c = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "See Sizing") OrElse c = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "See Mult. Losses") OrElse c = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "No Solution") OrElse c = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "N/A") OrElse c = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "See General") Then
                                sf.Alignment = StringAlignment.Far
                                pt.X += rect.Width - 1
                            Else
                                sf.Alignment = StringAlignment.Near
                                pt.X += 1
                            End If
                        End If
                    Case AlignmentSettings.flexAlignLeftBottom, AlignmentSettings.flexAlignLeftCenter, AlignmentSettings.flexAlignLeftTop
                        sf.Alignment = StringAlignment.Near
                        pt.X += 1
                    Case AlignmentSettings.flexAlignRightBottom, AlignmentSettings.flexAlignRightCenter, AlignmentSettings.flexAlignRightTop
                        sf.Alignment = StringAlignment.Far
                        pt.X += rect.Width - 1
                End Select
            End If
            e.Graphics.DrawString(c, fnt, New SolidBrush(fntClr), pt, sf)
        End If
    End Sub

    ''' <summary>
    ''' Spacing shared by the grid printing routines. cellWidthPadding is added to every column
    ''' width and doubleLineHeight separates column headers from data.
    ''' </summary>
    Const cellTextPadding As Integer = 1
    Const cellWidthPadding As Integer = 2
    Const doubleLineHeight As Integer = 2
    ''' <summary>
    ''' Prints the corner cell and the header cells for colStart to colEnd, moving ptt right. It
    ''' does nothing unless 1 &lt;= colStart &lt;= colEnd &lt; Cols.
    ''' </summary>
    Private Sub PrintGridColumnHeaders(e As Printing.PrintPageEventArgs, ByRef ptt As PointF, g As C1FlexGridClassic, colStart As Integer, colEnd As Integer)
        If Not (colStart >= 1 AndAlso colStart <= colEnd) OrElse Not colEnd < g.Cols Then Exit Sub
        PrintCell(e, ptt, g, 0, 0, False, True, False, False, False, False)
        ptt.X += g.ColWidth(0) + cellWidthPadding
        For column As Integer = colStart To colEnd
            PrintCell(e, ptt, g, 0, column, False, True, False, False, False, False)
            ptt.X += g.ColWidth(column) + cellWidthPadding
        Next
    End Sub

    ''' <summary>
    ''' Prints the row-header cells for rowStart to rowEnd down the left side, moving ptt down. An
    ''' empty or out-of-range block prints nothing.
    ''' </summary>
    Private Sub PrintGridRowHeaders(e As Printing.PrintPageEventArgs, ByRef ptt As PointF, g As C1FlexGridClassic, rowStart As Integer, rowEnd As Integer)
        If Not (rowStart >= 1 AndAlso rowStart <= rowEnd) OrElse Not rowEnd < g.Rows Then Exit Sub
        For row As Integer = rowStart To rowEnd
            PrintCell(e, ptt, g, row, 0, True, False, False, False, False, False)
            ptt.Y += g.RowHeight(row)
        Next
    End Sub

    ''' <summary>
    ''' Draws column headers on the current line and row headers from the left margin below them,
    ''' then leaves ptt at the top-left of the data area.
    ''' </summary>
    Private Sub PrintGridHeaders(e As Printing.PrintPageEventArgs, ByRef ptt As PointF, g As C1FlexGridClassic, rowStart As Integer, rowEnd As Integer, colStart As Integer, colEnd As Integer)
        Dim topLeft As New PointF(e.MarginBounds.Left + AFTCustomPagePadding, e.MarginBounds.Top + AFTCustomPagePadding)
        Dim initY As Single = ptt.Y
        Dim colWidth = g.ColWidth(0)
        Dim rowHeight = g.RowHeight(0)

        PrintGridColumnHeaders(e, ptt, g, colStart, colEnd)

        ' Row headers always start at the padded left margin, so the block is assumed to begin
        ' there.
        ptt.X = topLeft.X
        ptt.Y += rowHeight + doubleLineHeight
        PrintGridRowHeaders(e, ptt, g, rowStart, rowEnd)

        ' Data starts right of the row-header column and below the header row and its separator,
        ' on the same line as the first row header.
        ptt.X = topLeft.X + colWidth + cellWidthPadding
        ptt.Y = initY + rowHeight + doubleLineHeight
    End Sub

    ''' <summary>
    ''' Prints the cells of the block row by row, marking the outer edges, then moves ptt back to
    ''' the padded left margin and 10 units below the block.
    ''' </summary>
    Private Sub PrintGridValues(e As Printing.PrintPageEventArgs, ByRef ptt As PointF, g As C1FlexGridClassic, rowStart As Integer, rowEnd As Integer, colStart As Integer, colEnd As Integer)
        If Not (rowStart >= 1 AndAlso rowStart <= rowEnd) OrElse Not rowEnd < g.Rows Then Exit Sub
        If Not (colStart >= 1 AndAlso colStart <= colEnd) OrElse Not colEnd < g.Cols Then Exit Sub

        Dim topLeft As New PointF(e.MarginBounds.Left + AFTCustomPagePadding, e.MarginBounds.Top + AFTCustomPagePadding)
        Dim initX As Single = ptt.X
        For row As Integer = rowStart To rowEnd
            For column As Integer = colStart To colEnd
                ' Each cell receives whether it lies on the block's first or last row or column,
                ' so only the outer border is drawn black.
                PrintCell(e, ptt, g, row, column, False, False, row = rowStart, column = colStart, row = rowEnd, column = colEnd)
                ptt.X += g.ColWidth(column) + cellWidthPadding
            Next
            ptt.X = initX
            ptt.Y += g.RowHeight(row)
        Next

        ptt.X = topLeft.X
        ptt.Y += 10
    End Sub

    ' Variables to help track the column and row range when printing grids - see PrintGridValues(...)
    Dim newGridPage As Boolean = False
    ''' <summary>
    ''' These fields persist between PrintDocumentPage calls, which lets a grid split across pages
    ''' resume at the right block. A new grid index resets them.
    ''' </summary>
    Dim rowStart As Integer = 1
    Dim rowEnd As Integer = CInt(0)
    Dim colStart As Integer = 1
    Dim colEnd As Integer = CInt(0)
    Dim tooWide As Boolean = False
    Dim tooTall As Boolean = False
    Dim currentGrid As Integer = CInt(-1)

    ' Set fonts and resize control for printing, or restore fonts after printing is completed.
    Private Sub SetFonts(ctrl As Windows.Forms.Control, font As Font, Optional ExtraPadOnHeaderRow As Integer = 0)
        ' Saves each text box, grid and list box's Tag and Font in its Tag as a two-item array,
        ' then applies the print font. RestoreFonts reverses this, so the two must be called on
        ' the same control tree.
        If TypeOf ctrl Is Windows.Forms.TextBox Or TypeOf ctrl Is C1FlexGridClassic Or TypeOf ctrl Is Windows.Forms.ListBox Then
            ctrl.Tag = New Object() {ctrl.Tag, ctrl.Font}
            ctrl.Font = font
            If TypeOf ctrl Is C1FlexGridClassic Then
                Dim gr As C1FlexGridClassic = DirectCast(ctrl, C1FlexGridClassic)
                'Cost Report is unique. Data in the right Column were being '#' out if the font sizing was cut off on grids set at auto size to fit
                'Fix for Case:00007256 - Cost Report
                If gr.Parent.Name.Contains("Cost_Report") Then
                    gr.AutoSizeCols(0, 0, gr.Rows - 1, gr.Cols - 1, 6, AutoSizeFlags.None)

                Else
                    gr.AutoSizeCols(0, 0, gr.Rows - 1, gr.Cols - 1, 4, AutoSizeFlags.None)

                End If

                ' Rows are fitted after the columns, so the new font's line heights are used.
                gr.AutoSizeRows()
                ' Optional extra height is added only to the header row.
                If ExtraPadOnHeaderRow > 0 Then
                    gr.RowHeight(0) += ExtraPadOnHeaderRow
                End If
            End If
        End If

        ' Child controls are handled the same way at every depth.
        For Each c As Windows.Forms.Control In ctrl.Controls
            SetFonts(c, font, ExtraPadOnHeaderRow)
        Next
    End Sub

    ''' <summary>
    ''' Restores Tag and Font from the array saved by SetFonts and autosizes grids again for the
    ''' original font.
    ''' </summary>
    Private Sub RestoreFonts(ctrl As Windows.Forms.Control)
        If TypeOf ctrl Is Windows.Forms.TextBox Or TypeOf ctrl Is C1FlexGridClassic Or TypeOf ctrl Is Windows.Forms.ListBox Then
            ' Expects the two-item array from SetFonts. Calling this without a matching SetFonts
            ' would read the control's own Tag.
            Debug.Assert(ctrl.Tag.Length = 2)
            ctrl.Font = ctrl.Tag(1)
            ctrl.Tag = ctrl.Tag(0)
            If TypeOf ctrl Is C1FlexGridClassic Then
                Dim gr As C1FlexGridClassic = DirectCast(ctrl, C1FlexGridClassic)
                'Cost Report is unique. Data in the right Column were being '#' out if the font sizing was cut off on grids set at auto size to fit
                'Fix for Case:00007256 - Cost Report
                If gr.Parent.Name.Contains("Cost_Report") Then
                    gr.AutoSizeCols(0, 0, gr.Rows - 1, gr.Cols - 1, 6, AutoSizeFlags.None)

                Else
                    gr.AutoSizeCols(0, 0, gr.Rows - 1, gr.Cols - 1, 4, AutoSizeFlags.None)

                End If
                gr.AutoSizeRows()

            End If
        End If

        For Each c As Windows.Forms.Control In ctrl.Controls
            RestoreFonts(c)
        Next
    End Sub
    ''' <summary>
    ''' Returns False in every case, so assignments from it set AFTCancelPrint to False.
    ''' </summary>
    Function CheckPageinfo(Firstpage As Boolean, pgcount As Integer, objcount As Integer, g As System.Drawing.Graphics) As Boolean
        Return False
    End Function


#End Region

    ''' <summary>
    ''' Switches the active input or output window to its print font, prints through the base class,
    ''' then restores the fonts. Other windows print unchanged.
    ''' </summary>
    Overrides Sub Print()
        Select Case FORMMDI.PrimaryWindowActive
            Case PrimaryWindowEnum.MODEL_DATA_WINDOW
                SetFonts(FORMInput, FORMInput.PrintFormat.Font, 0)
            Case PrimaryWindowEnum.OUTPUT_WINDOW
                SetFonts(FORMOutput, FORMOutput.PrintFormat.Font, 0)
        End Select
        ' PrintShowDialog below keeps the print form open modally, so the print fonts stay in
        ' place while it is open.
        MyBase.Print()
        Select Case FORMMDI.PrimaryWindowActive
            Case PrimaryWindowEnum.MODEL_DATA_WINDOW
                RestoreFonts(FORMInput)
            Case PrimaryWindowEnum.OUTPUT_WINDOW
                RestoreFonts(FORMOutput)
        End Select
    End Sub
    ''' <summary>
    ''' Print form created by each PrintShowDialog call. The page handlers read the diagram and
    ''' visibility from it.
    ''' </summary>
    Dim frmPrint As Print_Form
    Protected Overrides Sub PrintView(g As System.Drawing.Graphics, clipRect As RectangleF)
        MyBase.PrintView(g, clipRect)
    End Sub

    Public Overrides Sub PrintPreview()
        MyBase.PrintPreview()
    End Sub

    Dim marginOffset As Integer = 200
    Dim printAttempt As Integer

    ''' <summary>
    ''' Applies the page configuration to the print document, shows the print form modally, and
    ''' always returns Cancel, so printing happens through the print form.
    ''' </summary>
    Protected Overrides Function PrintShowDialog(pd As PrintDocument) As DialogResult
        frmPrint = New Print_Form
        'Workaround for rounding errors with margins: Use margins from the PrintPreview
        Try
            ' Margins of zero or less fall back to 75 hundredths of an inch. Errors while setting
            ' them are ignored.
            pd.DefaultPageSettings.Margins.Left = If(AFTPageConfiguration.marginLeft > 0, AFTPageConfiguration.marginLeft, 75)
            pd.DefaultPageSettings.Margins.Top = If(AFTPageConfiguration.marginTop > 0, AFTPageConfiguration.marginTop, 75)
            pd.DefaultPageSettings.Margins.Bottom = If(AFTPageConfiguration.marginBottom > 0, AFTPageConfiguration.marginBottom, 75)
            pd.DefaultPageSettings.Margins.Right = If(AFTPageConfiguration.marginRight > 0, AFTPageConfiguration.marginRight, 75)
            pd.DefaultPageSettings.Landscape = AFTPageConfiguration.Landscape
        Catch ex As Exception

        End Try
        ' The paper is chosen by matching RawKind to the configured paper kind. With no match the
        ' document's default paper is kept.
        For i As Integer = 0 To pd.PrinterSettings.PaperSizes.Count - 1
            If pd.PrinterSettings.PaperSizes(i).RawKind = AFTPageConfiguration.PaperKind Then
                pd.DefaultPageSettings.PaperSize = pd.PrinterSettings.PaperSizes(i)
                Exit For
            End If
        Next

        ' Scaling is a percentage: 50 gives PrintScale 0.5, and 0 means 100%.
        If AFTPageConfiguration.Scaling = 0 Then
            PrintScale = 1
        Else
            PrintScale = AFTPageConfiguration.Scaling / 100
        End If

        ' The configured document is stored in PrinterDoc before the form opens.
        PrinterDoc = pd
        frmPrint.Diagram = Me
        frmPrint.Visible = False
        frmPrint.TopMost = False

        frmPrint.ShowDialog()
        Return DialogResult.Cancel
    End Function

    ''' <summary>
    ''' Size to print: the whole document bounds in automatic mode, or the print area object's
    ''' bounds when the user sizes it.
    ''' </summary>
    Public Overrides ReadOnly Property PrintDocumentSize() As SizeF
        Get
            Dim r1 As RectangleF
            If PrintAreaSizer.AutoSize Then
                r1 = Document.ComputeBounds
            Else
                r1 = PrintAreaSizer.Bounds
            End If

            Return r1.Size
        End Get
    End Property

    ''' <summary>
    ''' Top-left of the printed region, taken from the same source as PrintDocumentSize, so the two
    ''' always describe one rectangle.
    ''' </summary>
    Public Overrides ReadOnly Property PrintDocumentTopLeft() As PointF
        Get
            Dim tl As PointF
            Dim rectf As RectangleF
            If PrintAreaSizer.AutoSize Then
                rectf = Document.ComputeBounds
            Else
                rectf = PrintAreaSizer.Bounds
            End If
            tl = New PointF(rectf.X, rectf.Y)
            Return tl
        End Get
    End Property

    ''' <summary>
    ''' Adds or removes the print area objects to match the automatic or manual setting, and pushes
    ''' the resulting size and position into the page configurations. DrawPaperlines calls it on
    ''' every paint.
    ''' </summary>
    Public Sub ResetPrintArea(Optional RemoveOnly As Boolean = False)
        ' RemoveOnly takes the objects out if present and does nothing else.
        If RemoveOnly Then
            If Document.Contains(PrintAreaSizer) Then
                Document.Remove(PrintAreaMover)
                Document.Remove(PrintAreaSizer)
                FORMWorkspace.DiagramWS.Invalidate()
            End If
            Exit Sub
        End If

        ' Automatic mode removes any print area objects and records the document bounds as the
        ' print area.
        If PrintAreaSizer.AutoSize Then
            If Document.Contains(PrintAreaSizer) Then
                Document.Remove(PrintAreaMover)
                Document.Remove(PrintAreaSizer)
                FORMWorkspace.DiagramWS.Invalidate()
            Else
            End If
            Printer_Mod.PrintPageConfigs(1).PrintAreaSize = PrintDocumentSize
            Printer_Mod.PrintPageConfigs(1).PrintAreaTopLeft = PrintDocumentTopLeft
            AFTPageConfiguration.PrintAreaSize = PrintDocumentSize
            AFTPageConfiguration.PrintAreaTopLeft = PrintDocumentTopLeft
        Else
            ' Manual mode adds the sizer only when it is not already in the document, so repeated
            ' paints never add it twice.
            If Document.Contains(PrintAreaSizer) Then
            Else
                ' A newly added print area starts at the current document bounds.
                Dim rect = Document.ComputeBounds
                PrintAreaSizer.Location = rect.Location
                PrintAreaSizer.Size = rect.Size
                Document.Add(PrintAreaSizer)
                ' A new move handle is created with each added sizer and linked to it, so the two
                ' move together.
                PrintAreaMover = New MoveHandleObj(PrintAreaSizer)
                PrintAreaSizer.ConnectedMoveHandle = PrintAreaMover
                Document.Add(PrintAreaMover)
            End If

            'Set the Print Area Margin to the default margins within the GO Code - used heavily in other printing functions so is update for safety. 
            Printer_Mod.PrintPageConfigs(1).PrintAreaSize = PrintAreaSizer.Size
            Printer_Mod.PrintPageConfigs(1).PrintAreaTopLeft = PrintAreaSizer.Location
            'AFTPageConfig was further abstracted - print area margin is now a item that is unique per diagram
            'We will keep strict tabs on the area and push the changes back into AFTPageConfig and their attached listeners.
            AFTPageConfiguration.PrintAreaSize = PrintDocumentSize
            AFTPageConfiguration.PrintAreaTopLeft = PrintDocumentTopLeft

        End If
    End Sub

#End Region

#Region " Labels and Elements "

    ''' <summary>
    ''' Shifts every junction and pipe by DeltaX and DeltaY, snapping each to the grid. Pipes are
    ''' first detached from all ports so moving junctions does not drag their ends. DeltaX and
    ''' DeltaY have no type, so they are Object and are added late-bound.
    ''' </summary>
    Friend Sub AFTMoveAll(DeltaX, DeltaY)
        'Handle routine to moving all objects by DeltaX and DeltaY coordinates

        'Breakpoints are grouped, so retrieve the junction object and delete both links
        Dim bkg As GoLayerCollectionObjectEnumerator = Document.GetEnumerator
        ' First pass: break every link-to-port connection before anything moves.
        Do While bkg.MoveNext
            Dim obj As GoObject = CType(bkg.Current, GoObject)
            ' For a junction image, every pipe on its parent junction's port loses both ends.
            If TypeOf obj Is AFTDiagramImage Then
                Dim agp = CType(obj.Parent, AFTView_Junction)
                For Each ap As AFTView_Pipe In agp.Port.Links
                    ap.ToPort = Nothing
                    ap.FromPort = Nothing
                Next
            ElseIf TypeOf obj Is AFTView_Pipe Then
                Dim ar As AFTView_Pipe = CType(obj, AFTView_Pipe)
                Dim lptf As New List(Of PointF)
                ' A pipe loses both ends on its underlying RealLink and on the wrapper.
                ar.RealLink.FromPort = Nothing
                ar.RealLink.ToPort = Nothing
                ar.FromPort = Nothing
                ar.ToPort = Nothing
            End If
        Loop

        ' Second pass moves objects. Pipes stay detached afterward.
        Dim ae As GoLayerCollectionObjectEnumerator = Document.GetEnumerator
        Do While ae.MoveNext
            Dim obj As GoObject = CType(ae.Current, GoObject)
            If TypeOf obj Is AFTView_Junction Then
                Dim p1a As New PointF(obj.Center.X + DeltaX, obj.Center.Y + DeltaY)
                ' Junction centers are shifted, then snapped with no object for context, so the
                ' final move can differ from the delta by up to the snap distance.
                p1a = Grid.SnapPoint(p1a, Nothing, Me)
                obj.DoMove(Me, obj.Center, p1a)

            ElseIf TypeOf obj Is AFTView_Pipe Then
                Dim ar As AFTView_Pipe = CType(obj, AFTView_Pipe)
                Dim ptf As PointF
                Dim lptf As New List(Of PointF)
                ' Each pipe point is shifted and snapped with the pipe as context, then all points
                ' are written back at once.
                For i As Integer = 0 To CType(ar.RealLink, GoStroke).PointsCount - 1
                    ptf = CType(ar.RealLink, GoStroke).GetPoint(i)
                    Dim p1a As New PointF(ptf.X + DeltaX, ptf.Y + DeltaY)
                    p1a = Grid.SnapPoint(p1a, obj, Me)
                    lptf.Add(p1a)
                Next
                CType(ar.RealLink, GoStroke).SetPoints(lptf.ToArray)
            Else
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Rotates pPoint around pOrigin. With Y growing downward, positive degrees turn clockwise on
    ''' screen: (110,100) about (100,100) by 90 gives (100,110).
    ''' </summary>
    Public Function RotatePoint(ByRef pPoint As PointF, ByRef pOrigin As PointF, Degrees As Single) As PointF
        'returns a rotated point given an origin and a point
        Dim R As PointF
        R.X = pOrigin.X + (System.Math.Cos(D2R(Degrees)) * (pPoint.X - pOrigin.X) - System.Math.Sin(D2R(Degrees)) * (pPoint.Y - pOrigin.Y))
        R.Y = pOrigin.Y + (System.Math.Sin(D2R(Degrees)) * (pPoint.X - pOrigin.X) + System.Math.Cos(D2R(Degrees)) * (pPoint.Y - pOrigin.Y))
        Return R
    End Function

    ''' <summary>
    ''' Degrees to radians: 90 gives about 1.5707964.
    ''' </summary>
    Public Function D2R(Angle As Single) As Single
        'Convert degrees to radians
        Return CType(Angle / 180 * 3.1415927, Single)
    End Function

    ''' <summary>
    ''' Rotates the selection a quarter turn in the chosen direction around a grid-snapped point
    ''' near its center. It asks first when locked items are included, detaches pipes and rotates
    ''' junction centers and pipe points, snapping each result.
    ''' </summary>
    Friend Sub AFTRotateSelection(Clockwise As Boolean)
        'Rotates the selection 90 or 180 degrees

        'Find the center of the selection bounds
        AFTBoundsCompute(True)
        ' AFTBoundsCompute must run just before, so the center comes from the current selection.
        Dim AFTRotationOrigin As PointF = Centerf(AFTBoundsSelectedAll)
        'May end up moving this code into grid snap functions
        If AFTRotationOrigin.Y > (AFTBoundsSelectedAll.Right - AFTBoundsSelectedAll.Left) / 2 Then
        Else
            ' After a quarter turn the selection's height is its old width, centered on the
            ' origin. If the center is not more than half that width from the top, it is moved
            ' down to half the width plus one cell, keeping the rotated top on the paper. With
            ' width 200 and center Y 30, Y becomes 116 for a 16-unit cell.
            AFTRotationOrigin.Y = AFTRotationOrigin.Y + Math.Abs((AFTRotationOrigin.Y - (AFTBoundsSelectedAll.Right - AFTBoundsSelectedAll.Left) / 2)) + GridCellSize.Width
        End If
        ' The X test mirrors this using the old height, which becomes the new width.
        If AFTRotationOrigin.X > (AFTBoundsSelectedAll.bottom - AFTBoundsSelectedAll.Top) / 2 Then
            'no offset needed
        Else
            AFTRotationOrigin.X = AFTRotationOrigin.X + Math.Abs(AFTRotationOrigin.X - (AFTBoundsSelectedAll.bottom - AFTBoundsSelectedAll.Top) / 2) + GridCellSize.Width
        End If

        ' The origin is snapped, so rotated points land on the grid.
        AFTRotationOrigin = Grid.SnapPoint(AFTRotationOrigin, Nothing, Me)

        'In isometric layout mode, override the default snapping to the center of the selection
        If AFTPipeDrawStyle = AFTPipeDrawStyleEnum.Isometric Then
            ' In isometric mode, a junction at the origin keeps it. Otherwise the nearest selected
            ' junction within one grid width becomes the origin.
            Dim centermoved = False

            Dim NearestDistance As Single = Single.MaxValue
            Dim JctDistance As Single
            Dim NearestCenter As New PointF(AFTRotationOrigin.X, AFTRotationOrigin.Y)

            For Each o In Selection
                If TypeOf o Is AFTDiagramImage Then
                    Dim j As AFTView_Junction = CType(o.Parent, AFTView_Junction)

                    ' An exact match ends the search at once.
                    If j.Center.Equals(AFTRotationOrigin) Then
                        centermoved = True
                        Exit For
                    End If

                    JctDistance = CType(Math.Abs(AFTDiagramPipeRealLink.Distance(j.Center, AFTRotationOrigin)), Single)
                    If JctDistance < NearestDistance Then
                        NearestCenter = j.Center
                        NearestDistance = JctDistance
                    End If
                End If
            Next

            If centermoved Then
            ElseIf NearestDistance < Grid.Size.Width Then
                ' A nearby junction moves the origin so that junction rotates in place.
                AFTRotationOrigin = NearestCenter
            End If
        End If

        Dim ppp As New PointF(AFTBoundsSelectedAll.Left, AFTBoundsSelectedAll.Top)

        ' The first locked junction or pipe asks once. Yes rotates the whole selection, No cancels
        ' before anything changes.
        For Each o In Selection
            If TypeOf o Is AFTDiagramImage Then
                Dim j As AFTView_Junction = CType(o.Parent, AFTView_Junction)
                If j.AFTJunction.Locked Then
                    Dim Message As String = "Some of the objects you are trying to rotate are locked. Do you still want to rotate the objects?"
                    If ShowMessage(Message, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0) = DialogResult.Yes Then
                        Exit For
                    Else
                        Exit Sub
                    End If
                End If
            ElseIf TypeOf o Is AFTView_Pipe Then
                Dim ar As AFTView_Pipe = CType(o, AFTView_Pipe)
                If ar.AFTPipe.Locked Then
                    Dim Message As String = "Some of the objects you are trying to rotate are locked. Do you still want to rotate the objects?"
                    If ShowMessage(Message, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0) = DialogResult.Yes Then
                        Exit For
                    Else
                        Exit Sub
                    End If
                End If
            End If
        Next

        'Breakpoints are grouped, so retrieve the junction object and delete both links
        For Each o In Selection
            ' Pipes touching selected junctions, and selected pipes themselves, lose their port
            ' connections, so each rotates independently.
            If TypeOf o Is AFTDiagramImage Then
                Dim agp = CType(o.Parent, AFTView_Junction)
                For Each ap As AFTView_Pipe In agp.Port.Links
                    ap.ToPort = Nothing
                    ap.FromPort = Nothing
                Next
            ElseIf TypeOf o Is AFTView_Pipe Then
                Dim ar As AFTView_Pipe = CType(o, AFTView_Pipe)
                Dim lptf As New List(Of PointF)
                ar.RealLink.FromPort = Nothing
                ar.RealLink.ToPort = Nothing
                ar.FromPort = Nothing
                ar.ToPort = Nothing
            End If
        Next

        ' Each junction moves to its rotated center, and each pipe's points are rotated one by
        ' one.
        For Each o In Selection
            Dim Delta As PointF
            Dim dx As Single
            Dim dy As Single
            If TypeOf o Is AFTDiagramImage Then
                Dim j As AFTView_Junction = CType(o.Parent, AFTView_Junction)
                If Clockwise Then
                    If AFTPipeDrawStyle = AFTPipeDrawStyleEnum.Isometric Then
                        Delta = Grid.SnapPoint(RotatePoint(o.Center, AFTRotationOrigin, 118), Nothing, Me)
                    Else
                        ' Quarter-turn clockwise on screen is (O.X - (y - O.Y), O.Y + (x - O.X)).
                        ' With origin (100,100), the point (120,100) goes to (100,120).
                        Delta = New PointF(AFTRotationOrigin.X - (o.Center.Y - AFTRotationOrigin.Y), AFTRotationOrigin.Y + (o.Center.X - AFTRotationOrigin.X))
                    End If
                Else
                    If AFTPipeDrawStyle = AFTPipeDrawStyleEnum.Isometric Then
                        Delta = RotatePoint(o.Center, AFTRotationOrigin, -59) '-180 + 120 - (-60)
                    Else
                        Delta = New PointF(AFTRotationOrigin.X + (o.Center.Y - AFTRotationOrigin.Y), AFTRotationOrigin.Y - (o.Center.X - AFTRotationOrigin.X))
                    End If
                End If
                ' Every rotated position is snapped again, including the isometric clockwise
                ' result that was already snapped.
                Delta = Grid.SnapPoint(Delta, Nothing, Me)
                ' The difference between the old and new center is applied to the parent group,
                ' moving the whole junction with its image.
                dx = o.Center.X - Delta.X
                dy = o.Center.Y - Delta.Y

                CType(o.Parent, GoGroup).Center = New PointF(CType(o.Parent, GoObject).Center.X - dx, CType(o.Parent, GoObject).Center.Y - dy)

            ElseIf TypeOf o Is AFTView_Pipe Then
                Dim ar As AFTView_Pipe = CType(o, AFTView_Pipe)
                Dim ptf As PointF
                Dim lptf As New List(Of PointF)
                ' Every bend point of the pipe is rotated, so its shape turns with the selection.
                For i As Integer = 0 To CType(ar.RealLink, GoStroke).PointsCount - 1
                    ptf = CType(ar.RealLink, GoStroke).GetPoint(i)
                    If Clockwise Then
                        If AFTPipeDrawStyle = AFTPipeDrawStyleEnum.Isometric Then
                            Delta = Grid.SnapPoint(RotatePoint(ptf, AFTRotationOrigin, 118), Nothing, Me)
                        Else
                            Delta = New PointF(AFTRotationOrigin.X - (ptf.Y - AFTRotationOrigin.Y), AFTRotationOrigin.Y + (ptf.X - AFTRotationOrigin.X))
                        End If
                    Else
                        If AFTPipeDrawStyle = AFTPipeDrawStyleEnum.Isometric Then
                            Delta = RotatePoint(ptf, AFTRotationOrigin, -59) '-180 + 120 - (-60)
                        Else
                            Delta = New PointF(AFTRotationOrigin.X + (ptf.Y - AFTRotationOrigin.Y), AFTRotationOrigin.Y - (ptf.X - AFTRotationOrigin.X))
                        End If
                    End If
                    Delta = Grid.SnapPoint(Delta, Nothing, Me)
                    lptf.Add(Delta)
                Next
                ' All points are set at once, then the pipe is snapped to the grid with a
                ' rotate-left or rotate-right undo action type.
                CType(ar.RealLink, GoStroke).SetPoints(lptf.ToArray)
                ar.AFTSnapToGrid(Me, If(Clockwise, UndoRedoMgr.ActionSetTypeEnum.actionSetRotateSelRight, UndoRedoMgr.ActionSetTypeEnum.actionSetRotateSelLeft))
            Else
            End If
        Next
    End Sub

#End Region

    ''' <summary>
    ''' These overrides pass straight through to GoView.
    ''' </summary>
    Overrides Property SheetStyle() As GoViewSheetStyle
        Get
            Return MyBase.SheetStyle
        End Get
        Set(value As GoViewSheetStyle)
            MyBase.SheetStyle = value
        End Set
    End Property

    Overrides Property Sheet() As GoSheet
        Get
            Return MyBase.Sheet
        End Get
        Set(value As GoSheet)
            MyBase.Sheet = value
        End Set
    End Property

    Public Overrides Function CreateSheet() As GoSheet
        Return MyBase.CreateSheet
    End Function

End Class
