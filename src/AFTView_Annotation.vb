' A GoDiagram node for one diagram annotation. It paints a background, an optional image, a border
' and aligned text inside a chosen shape, or, in Line mode, collapses to a 1x1 node and shows its
' companion AFTDiagramAnnotationLine instead. The BorderShape setter picks a figure for the child
' AFTView_Drawing, whose path Paint uses as the fill outline for non-rectangle shapes. Paint works
' out an inner text rectangle for each shape, and getImageScale can shrink the node to keep an
' image's aspect ratio. Changes to bounds or location realign the line unless the node is in Line
' mode.
Imports Northwoods.Go
Imports System.Drawing.Drawing2D

<Serializable>
Friend Class AFTView_Annotation
	Inherits GoNode
	''' <summary>
	''' Backing model for this node. When it is set, Selectable is read from it, and Paint draws
	''' text only while it is set.
	''' </summary>
	Private mAnnotation As Annotation
	Private mLine As New AFTDiagramAnnotationLine
	''' <summary>
	''' Companion line that this node owns. It links back through parentAnnotation, and the
	''' line-styling properties below forward to it.
	''' </summary>
	Friend Property Line As AFTDiagramAnnotationLine
		Get
			Return mLine
		End Get
		Set(value As AFTDiagramAnnotationLine)
			mLine = value
		End Set
	End Property
	''' <summary>
	''' The setter builds a new Pen from the line's current color and width, so changing the dash
	''' keeps both of those.
	''' </summary>
	Friend Property LineStyle As System.Drawing.Drawing2D.DashStyle
		Get
			Return Line.Pen.DashStyle
		End Get
		Set(value As System.Drawing.Drawing2D.DashStyle)
			Dim p As New Pen(Line.PenColor, Line.PenWidth)
			p.DashStyle = value
			Line.Pen = p
		End Set
	End Property
	Friend Property LineThickness As Integer
		Get
			Return Line.PenWidth
		End Get
		Set(value As Integer)
			Line.PenWidth = value
		End Set
	End Property
	Friend Property LineColor As System.Drawing.Color
		Get
			Return Line.PenColor
		End Get
		Set(value As System.Drawing.Color)
			' Pen and brush both take the color, so filled arrowheads match the stroke.
			Line.PenColor = value
			Line.BrushColor = value
		End Set
	End Property
	''' <summary>
	''' ShowStartArrow maps to the line's To end and ShowEndArrow to its From end.
	''' </summary>
	Friend Property ShowStartArrow As Integer
		Get
			Return Line.ToArrow
		End Get
		Set(value As Integer)
			Line.ToArrow = value
		End Set
	End Property
	Friend Property ShowEndArrow As Integer
		Get
			Return Line.FromArrow
		End Get
		Set(value As Integer)
			Line.FromArrow = value
		End Set
	End Property
	''' <summary>
	''' The setter stores three times the value in length, shaft length and width at both ends. The
	''' getter reads back only ToArrowLength: setting 4 stores 12, and 12 / 3 returns 4.
	''' </summary>
	Friend Property ArrowSize As Integer
		Get
			Return Line.ToArrowLength / 3
		End Get
		Set(value As Integer)
			Line.ToArrowLength = value * 3
			Line.ToArrowShaftLength = value * 3
			Line.ToArrowWidth = value * 3
			Line.FromArrowLength = value * 3
			Line.FromArrowShaftLength = value * 3
			Line.FromArrowWidth = value * 3
		End Set
	End Property
	Friend Property ArrowStyle As Integer
		Get
			' CInt(True) is -1, so Abs gives 1 for filled and 0 for unfilled.
			Return Math.Abs(CInt(Line.ToArrowFilled))
		End Get
		Set(value As Integer)
			' Any non-zero value fills both ends.
			If value = 0 Then
				Line.ToArrowFilled = False
				Line.FromArrowFilled = False
			Else
				Line.ToArrowFilled = True
				Line.FromArrowFilled = True
			End If
		End Set
	End Property
	Friend Property ArrowAngle As Single
		Get
			Dim tmpLval As Single
			Return tmpLval
		End Get
		Set(value As Single)
		End Set
	End Property

	Friend Property AFTAnnotation As Annotation
		Get
			Return mAnnotation
		End Get
		Set(value As Annotation)
			mAnnotation = value
		End Set
	End Property
	Private mImagePath As String = ""
	Public Property ImagePath As String
		Get
			Return mImagePath
		End Get
		Set(value As String)
			mImagePath = value

			If mImagePath.Trim <> "" Then
				Try
					Img = New System.Drawing.Bitmap(value)
				Catch
					Try
						Dim v As String() = value.Split("\"c)

						Img = New System.Drawing.Bitmap(GetFolderPathOnly(ProjectPathName) & "\" & v(v.Length - 1))

					Catch
						Img = Nothing
					End Try
				End Try
			Else
				Img = Nothing
			End If

		End Set
	End Property
	Public Property Img As Image
	''' <summary>
	''' The default comes from the workspace diagram font. The constructor swaps in a 12-point font
	''' of FORMMDI's family when that succeeds.
	''' </summary>
	Private mfont As System.Drawing.Font = FORMWorkspace.DiagramWS.Font
	Public Property TextFont As System.Drawing.Font
		Get
			Return mfont
		End Get
		Set(value As System.Drawing.Font)
			mfont = value
		End Set
	End Property
	Private mBorderStyle As System.Drawing.Drawing2D.DashStyle = Drawing2D.DashStyle.Solid
	Public Property borderStyle As System.Drawing.Drawing2D.DashStyle
		Get
			Return mBorderStyle
		End Get
		Set(value As System.Drawing.Drawing2D.DashStyle)
			mBorderStyle = value
		End Set
	End Property


	Private mpadding As New Padding(4)
	Friend Property Padding As Padding
		Get
			Return mpadding
		End Get
		Set(value As Padding)
			mpadding = value
		End Set
	End Property
	Private mBorderColor As Color = Color.Black
	Public Property borderColor As Color
		Get
			Return mBorderColor
		End Get
		Set(value As Color)
			mBorderColor = value
		End Set
	End Property

	Private mTextColor As Color = Color.Black
	Public Property TextColor As Color
		Get
			Return mTextColor
		End Get
		Set(value As Color)
			mTextColor = value
		End Set
	End Property

	Private mBackgroundColor As Color = Color.White
	Public Property BackgroundColor As Color
		Get
			Return mBackgroundColor
		End Get
		Set(value As Color)
			mBackgroundColor = value
			' The child figure's brush is kept in step, so the shape outline fills with the same
			' color.
			Drawing.BrushColor = value
		End Set
	End Property

	Private mBorderWidth As Single = 1
	Public Property BorderWidth As Single
		Get
			Return mBorderWidth
		End Get
		Set(value As Single)
			mBorderWidth = value
		End Set
	End Property



	Public Property BorderShow As Boolean
	Private mShowText As Boolean = True
	Public Property ShowText As Boolean
		Get
			Return mShowText
		End Get
		Set(value As Boolean)
			mShowText = value
		End Set
	End Property


	Private mBorderShape As Annotation.AnnotationShapeEnum
	''' <summary>
	''' Moving from Line to another shape first restores a 50x50 size, because Line mode had shrunk
	''' the node to 1x1. Setting Line while already in Line mode does nothing. Every figure that
	''' ends up as Rectangle (the Rectangle, Line and unknown shapes) clears the child objects, and
	''' Paint then fills Bounds directly. Any other figure is sized and placed over the node and
	''' added as a child.
	''' </summary>
	Friend Property BorderShape As Annotation.AnnotationShapeEnum
		Get
			Return mBorderShape
		End Get
		Set(value As Annotation.AnnotationShapeEnum)

			If mBorderShape = Annotation.AnnotationShapeEnum.Line Then
				If value = Annotation.AnnotationShapeEnum.Line Then
					Exit Property
				Else
					Size = New SizeF(50, 50)
					MyBase.InvalidateViews()
				End If
			End If

			mBorderShape = value
			Select Case value
				Case Annotation.AnnotationShapeEnum.Cloud : Drawing.Figure = GoFigure.Cloud
				Case Annotation.AnnotationShapeEnum.Diamond : Drawing.Figure = GoFigure.Diamond
				Case Annotation.AnnotationShapeEnum.Ellipse : Drawing.Figure = GoFigure.Ellipse
				Case Annotation.AnnotationShapeEnum.Hexagon : Drawing.Figure = GoFigure.Hexagon
				Case Annotation.AnnotationShapeEnum.Line
					Drawing.Figure = GoFigure.Rectangle
					Size = New SizeF(1, 1)
					Line.Visible = True
					MyBase.InvalidateViews()

				Case Annotation.AnnotationShapeEnum.Octagon : Drawing.Figure = GoFigure.Octagon
				Case Annotation.AnnotationShapeEnum.Pentagon : Drawing.Figure = GoFigure.Pentagon
				Case Annotation.AnnotationShapeEnum.Rectangle : Drawing.Figure = GoFigure.Rectangle
				Case Annotation.AnnotationShapeEnum.RoundedRectangle : Drawing.Figure = GoFigure.RoundRectangle
				Case Annotation.AnnotationShapeEnum.Triangle : Drawing.Figure = GoFigure.Triangle
				Case Else
					Drawing.Figure = GoFigure.Rectangle
			End Select

			If Drawing.Figure = GoFigure.Rectangle Then
				Clear()
			Else
				Drawing.Size = Size
				Drawing.Location = Location
				Add(Drawing)
			End If
		End Set
	End Property

	Private mBorderCornerRadius As Integer = 10
	Friend Property BorderCornerRadius As Integer
		Get
			Return mBorderCornerRadius
		End Get
		Set(value As Integer)
			mBorderCornerRadius = value
		End Set
	End Property


	Private mtext As String
	Public Property Text As String
		Get
			Return mtext
		End Get
		Set(value As String)
			mtext = value
		End Set
	End Property
	''' <summary>
	''' Printing follows visibility, so hidden annotations are left out. The value written by the
	''' setter is never read back here.
	''' </summary>
	Public Overrides Property Printable As Boolean
		Get
			Return Visible
		End Get
		Set(value As Boolean)
			MyBase.Printable = value
		End Set
	End Property

	Friend Property Drawing As New AFTView_Drawing
	''' <summary>
	''' The line gets two points at the origin so it has both endpoints for later alignment. It
	''' cannot be deleted on its own. If creating the FORMMDI font throws, the workspace font is
	''' kept. ComputeBounds later raises the initial 20x20 size to at least 11x11.
	''' </summary>
	Public Sub New()
		MyBase.New()
		Selectable = True
		Movable = True
		Resizable = True
		Me.PickableBackground = True
		SkipsUndoManager = False
		BackgroundColor = Color.White
		Try
			mfont = New System.Drawing.Font(FORMMDI.Font.FontFamily, 12)
		Catch ex As Exception
		End Try
		BorderShow = True
		mShowText = True
		Line.AddPoint(0, 0)
		Line.AddPoint(0, 0)
		Line.Movable = True
		Line.ToArrowFilled = True
		Line.FromArrowFilled = True

		Line.Deletable = False
		Line.parentAnnotation = Me

		Drawing.Figure = GoFigure.Rectangle
		Drawing.Selectable = False
		Me.Size = New Size(20, 20)
	End Sub
	''' <summary>
	''' Once bound to an Annotation, its WorkspaceAllowSelect decides selectability. The base value
	''' written by the setter applies only while unbound.
	''' </summary>
	Public Overrides Property Selectable As Boolean
		Get
			If mAnnotation Is Nothing Then
				Return MyBase.Selectable
			Else
				Return mAnnotation.WorkspaceAllowSelect
			End If
		End Get
		Set(value As Boolean)
			MyBase.Selectable = value
		End Set
	End Property
	''' <summary>
	''' Line mode gets no handles. A handle at the line's second point is disabled while the line is
	''' visible and selected, so it does not cover the line's endpoint. Below 10 pixels in width or
	''' height, the top-center, bottom-center, top-right and bottom-right handles are disabled. The
	''' rest are orange squares. Exceptions are swallowed.
	''' </summary>
	Public Overrides Sub AddSelectionHandles(sel As GoSelection, selectedObj As GoObject)
		If BorderShape = Annotation.AnnotationShapeEnum.Line Then Exit Sub

		MyBase.AddSelectionHandles(sel, Me)
		If Movable Then
			Try
				Dim pt As PointF = Line.GetPoint(1)
				For Each h As GoHandle In sel.GetHandleEnumerable(Me)
					If h.ContainsPoint(pt) And Line.Visible And sel.Contains(Line) Then
						h.HandleID = 0
						h.Style = GoHandleStyle.None
					ElseIf (Bounds.Width < 10 Or Bounds.Height < 10) And (h.HandleID = GoHandleID.TopCenter Or h.HandleID = GoHandleID.BottomCenter Or h.HandleID = GoHandleID.BottomRight Or h.HandleID = GoHandleID.TopRight) Then
						h.HandleID = 0
						h.Style = GoHandleStyle.None
					Else
						h.Style = GoHandleStyle.ResizeSquare
						h.BrushColor = Color.Orange
						h.PenColor = Color.Black
						h.PenWidth = 1
					End If
				Next
			Catch ex As Exception
			End Try
		End If
	End Sub

	Public Overrides Sub DoResize(view As GoView, origRect As RectangleF, newPoint As PointF, whichHandle As Integer, evttype As GoInputState, min As SizeF, max As SizeF)
		MyBase.DoResize(view, origRect, newPoint, whichHandle, evttype, min, max)
	End Sub
	Dim br As TextureBrush
	''' <summary>
	''' Paint order is the base node, background, image, border, text, then lock or hidden icons.
	''' Later layers paint over earlier ones.
	''' </summary>
	Public Overrides Sub Paint(g As System.Drawing.Graphics, view As GoView)

		MyBase.Paint(g, view)

		' The back-reference is reset on every paint, so it still holds if the Line property was
		' replaced with another line.
		mLine.parentAnnotation = Me

		Dim p As GraphicsPath = Drawing.MakePath
		Using backBrush As New SolidBrush(mBackgroundColor)
		' Rectangle has no child figure, so it fills Bounds. The other shapes fill the figure's
		' path, and Line mode fills nothing.
		If BorderShape = Annotation.AnnotationShapeEnum.Rectangle Then
			g.FillRectangle(backBrush, Bounds)
		ElseIf BorderShape <> Annotation.AnnotationShapeEnum.Line Then
			g.FillPath(backBrush, p)
		End If
		End Using

		If Img Is Nothing = False Then
			' Clamp stops the texture from tiling. The brush is moved to the node's corner and
			' scaled, so one copy of the image covers the node.
			br = New TextureBrush(Img)
			br.WrapMode = Drawing2D.WrapMode.Clamp
			Dim z As PointF = getImageScale(Bounds)
			br.TranslateTransform(Bounds.X, Bounds.Y)
			br.ScaleTransform(z.X, z.Y)

			If BorderShape = Annotation.AnnotationShapeEnum.Rectangle And BorderShow Then
				g.FillRectangle(br, Bounds)
			ElseIf BorderShape <> Annotation.AnnotationShapeEnum.Line Then
				g.FillPath(br, p)
			End If
			br.Dispose()
		End If

		Dim rect_gross As RectangleF = Bounds
		Dim rect_border As RectangleF = Bounds
		Dim rect_fill As RectangleF = Bounds
		' The border stroke is centered on its rectangle, so the rectangle is inset by half the
		' pen width to keep the stroke inside Bounds. A width of 4 insets 2 on each side.
		rect_border.Inflate(-mBorderWidth / 2, -mBorderWidth / 2)


		' Padding becomes half the border width using integer division: 3 gives CLng(3) \ 2 = 1,
		' and 1 gives 0. The initial Padding(4) is replaced on the first paint unless the width
		' rounds to 8 or 9.
		If Padding.All <> CLng(mBorderWidth) \ 2 Then mpadding = New Padding(CLng(mBorderWidth) \ 2)

		Using borderPen As New Pen(mBorderColor, mBorderWidth)
		borderPen.DashStyle = mBorderStyle

		' Each shape sets rect_fill, the inner rectangle used for text. Only Rectangle strokes a
		' border here. For RoundedRectangle and Cloud, a 115-wide node gives x + 10 and width 115
		' - 20 = 95. Diamond uses the central half. Line mode forces the node back to 1x1 on every
		' paint.
		Select Case mBorderShape
			Case Annotation.AnnotationShapeEnum.Rectangle
				rect_fill = rect_border : If BorderShow Then g.DrawRectangle(borderPen, rect_border.X, rect_border.Y, rect_border.Width, rect_border.Height)
			Case Annotation.AnnotationShapeEnum.Ellipse
				rect_fill = GetEllipseRectangle(Me.Bounds.X, Me.Bounds.Y, Me.Bounds.Width, Me.Bounds.Height, mBorderWidth)
			Case Annotation.AnnotationShapeEnum.RoundedRectangle, Annotation.AnnotationShapeEnum.Cloud
				rect_fill = New RectangleF(Bounds.X + (Bounds.Width / 11.5), Bounds.Y + Bounds.Height / 11.5, Bounds.Width - Bounds.Width / 5.75, Bounds.Height - Bounds.Height / 5.75)
			Case Annotation.AnnotationShapeEnum.Diamond
				rect_fill = New RectangleF(Bounds.X + Bounds.Width / 4, Bounds.Y + Bounds.Height / 4, Bounds.Width / 2, Bounds.Height / 2)

			Case Annotation.AnnotationShapeEnum.Pentagon
				rect_fill = New RectangleF(Bounds.X + Bounds.Width / 5.2, Bounds.Y + Bounds.Height / 4.2, Bounds.Width - Bounds.Width / 2.6, Bounds.Height - Bounds.Height / 4.2)
			Case Annotation.AnnotationShapeEnum.Hexagon
				rect_fill = New RectangleF(Bounds.X + Bounds.Width / 6, Bounds.Y + Bounds.Height / 6, Bounds.Width - Bounds.Width / 3, Bounds.Height - Bounds.Height / 3)
			Case Annotation.AnnotationShapeEnum.Octagon
				rect_fill = GetEllipseRectangle(Me.Bounds.X, Me.Bounds.Y, Me.Bounds.Width, Me.Bounds.Height, mBorderWidth)
			Case Annotation.AnnotationShapeEnum.Triangle
				rect_fill = New RectangleF(Bounds.X + Bounds.Width / 3.6, Bounds.Y + Bounds.Height / 2.3, Bounds.Width - Bounds.Width / 1.8, Bounds.Height - Bounds.Height / 2.3)
			Case Annotation.AnnotationShapeEnum.Line
				Me.Width = 1
				Me.Height = 1
		End Select
		End Using

		Try
			' Text needs a bound annotation, a non-Line shape and ShowText. These early exits also
			' skip the icons below.
			If AFTAnnotation Is Nothing Then Exit Sub
			If mBorderShape = Annotation.AnnotationShapeEnum.Line Then Exit Sub
			If mShowText = False Then Exit Sub
			'text
			Using sf As New StringFormat, textBrush As New SolidBrush(TextColor)

			' The row of ContentAlignment sets the vertical LineAlignment (bottom Far, middle
			' Center, top Near). The column sets the horizontal Alignment in the next Select.
			Select Case AFTAnnotation.TextAlignment
				Case System.Drawing.ContentAlignment.BottomLeft, System.Drawing.ContentAlignment.BottomCenter, System.Drawing.ContentAlignment.BottomRight
					sf.LineAlignment = StringAlignment.Far
				Case System.Drawing.ContentAlignment.MiddleLeft, System.Drawing.ContentAlignment.MiddleCenter, System.Drawing.ContentAlignment.MiddleRight
					sf.LineAlignment = StringAlignment.Center
				Case System.Drawing.ContentAlignment.TopLeft, ContentAlignment.TopCenter, ContentAlignment.TopRight
					sf.LineAlignment = StringAlignment.Near
			End Select

			Select Case AFTAnnotation.TextAlignment
				Case System.Drawing.ContentAlignment.MiddleLeft, System.Drawing.ContentAlignment.BottomLeft, ContentAlignment.TopLeft
					sf.Alignment = StringAlignment.Near
				Case ContentAlignment.BottomCenter, ContentAlignment.MiddleCenter, ContentAlignment.TopCenter
					sf.Alignment = StringAlignment.Center
				Case System.Drawing.ContentAlignment.BottomRight, System.Drawing.ContentAlignment.MiddleRight, System.Drawing.ContentAlignment.TopRight
					sf.Alignment = StringAlignment.Far
			End Select

			' When printing, the padding offsets are halved.
			If view.IsPrinting Then
				g.DrawString(Text, mfont, textBrush, New Rectangle(rect_fill.Left + mpadding.Left / 2, rect_fill.Top + mpadding.Top / 2, rect_fill.Width - (mpadding.Right - mpadding.Left) / 2, rect_fill.Height - (mpadding.Top - mpadding.Bottom) / 2), sf)
			Else
				g.DrawString(Text, mfont, textBrush, New Rectangle(rect_fill.Left + mpadding.Left, rect_fill.Top + mpadding.Top, rect_fill.Width - mpadding.Right - mpadding.Left, rect_fill.Height - mpadding.Top - mpadding.Bottom), sf)
			End If
			End Using

			' Only non-movable nodes get an icon. A hidden node gets the disabled-eyeball image
			' above and left of its location. Otherwise the lock image may be drawn in the
			' DiagramWS or DiagramVR view when the workspace's ShowLockState is All or Selected.
			If Movable Then
			Else
				If Visible = False Then
					g.DrawImageUnscaled(My.Resources.aft16_eyeballDisabled, Location.X - My.Resources.aft16_eyeballDisabled.Width - 8, Location.Y - My.Resources.aft16_eyeballDisabled.Height - 4)
				ElseIf (FORMWorkspace.ShowLockState = Workspace_Form.ShowLockStateEnum.All Or FORMWorkspace.ShowLockState = Workspace_Form.ShowLockStateEnum.Selected) And (view.Name = "DiagramWS" Or view.Name = "DiagramVR") Then
					If view.Selection.Contains(GoObject) Then g.DrawImageUnscaled(FORMWorkspace.LockImage, Location.X - FORMWorkspace.LockImage.Width - 8, Location.Y - 4)
				End If
			End If
		Catch ex As Exception
		End Try
	End Sub
	''' <summary>
	''' The result is the (X, Y) scale for the image brush. Without stretching it is (1, 1).
	''' Stretching without keeping the aspect ratio scales each axis separately. Keeping the aspect
	''' ratio uses one scale for both axes and shrinks the node's free side when the node is movable
	''' and selectable. For example, a 200x100 image in a 300x100 node gives scale (1, 1) and a
	''' width cut of 100. If anything throws, such as AFTAnnotation being Nothing, the function
	''' returns the default PointF (0, 0).
	''' </summary>
	Function getImageScale(imgrect As Object) As PointF
		Dim res As New PointF(1, 1)
		Try
			Try
				If AFTAnnotation.ImageStretch Then
					If AFTAnnotation.ImageKeepAspectRatio Then
						Dim repHeight As Single = imgrect.Height / Img.Height
						Dim resWidth As Single = Img.Width * repHeight
						If resWidth < imgrect.Width Then
							' /* Increase the Image Width */
							repHeight = imgrect.Height / Img.Height
							Dim big_Diff As Single = imgrect.Width - Img.Width * repHeight
							imgrect.Width = Img.Width * repHeight
							res.X = repHeight
							res.Y = imgrect.Height / Img.Height
							If Movable And Selectable Then Width -= big_Diff
						Else
							' /* Increase the Image Height */
							repHeight = imgrect.Width / Img.Width
							Dim big_Diff As Single = imgrect.Height - Img.Height * repHeight
							Dim imgHeight As Single = Img.Height * repHeight
							res.Y = repHeight
							res.X = imgrect.width / Img.Width
							imgrect.Height = imgHeight
							If Movable And Selectable Then Height -= big_Diff
						End If
					Else
						res.X = imgrect.width / Img.Width
						res.Y = imgrect.Height / Img.Height
					End If
					Return res
				Else
					Return res
				End If
			Catch ex As Exception
			End Try
		Catch ex As Exception
		End Try
	End Function


	Public Overrides Sub Changing(subhint As Integer)
		MyBase.Changing(subhint)
	End Sub

	Public Overrides Sub Changed(subhint As Integer, oldI As Integer, oldVal As Object, oldRect As RectangleF, newI As Integer, newVal As Object, newRect As RectangleF)
		MyBase.Changed(subhint, oldI, oldVal, oldRect, newI, newVal, newRect)
	End Sub


	''' <summary>
	''' The result is the rectangle inscribed in the ellipse. Each side is inset by (1 - 1/√2) of
	''' the half-size, and the size is √2 times the half-size, with the border width adjusted in.
	''' For x = y = 0, 100x100 and border 2: left = 50 × 0.2929 + 1 ≈ 15.64 and size ≈ 70.71 - 1 =
	''' 69.71.
	''' </summary>
	Friend Shared Function GetEllipseRectangle(x As Single, y As Single, w As Single, h As Single, borderWidth As Integer) As RectangleF

		Dim ew As Single = w / 2.0
		Dim eh As Single = h / 2.0
		Dim xfer As Single = 1.0 - 1.0 / Math.Sqrt(2.0)
		Dim scale As Single = 2.0 / Math.Sqrt(2.0)

		Dim center As New PointF(Convert.ToSingle(ew * xfer + x + borderWidth / 2), Convert.ToSingle(eh * xfer + y + borderWidth / 2))
		Dim outer As New SizeF(Convert.ToSingle(ew * scale - borderWidth / 2), Convert.ToSingle(eh * scale - borderWidth / 2))

		Dim result As New RectangleF(center, outer)
		Return result
	End Function

	''' <summary>
	''' Outside Line mode, bounds are held to at least 11x11, and the child figure is resized to
	''' match so its path lines up with Bounds.
	''' </summary>
	Protected Overrides Function ComputeBounds() As RectangleF

		Dim r As RectangleF = MyBase.ComputeBounds()
		If mBorderShape = Annotation.AnnotationShapeEnum.Line Then Return r

		If r.Width < 11 Then r.Width = 11
		If r.Height < 11 Then r.Height = 11
		Drawing.Height = r.Height
		Drawing.Width = r.Width
		Return r
	End Function

	Protected Overrides Sub OnBoundsChanged(old As RectangleF)
		' Every bounds change outside Line mode realigns the companion line to the node.
		If mBorderShape <> Annotation.AnnotationShapeEnum.Line Then Line.Align()
		MyBase.OnBoundsChanged(old)
	End Sub

	Public Overrides Property Location As PointF
		Get
			Return MyBase.Location
		End Get
		Set(value As PointF)
			' The base location is set first, so Line.Align sees the new position.
			MyBase.Location = value
			If mBorderShape = Annotation.AnnotationShapeEnum.Line Then Exit Property
			Line.Align()
		End Set
	End Property


	Public Overrides Sub DoMove(view As GoView, origLoc As PointF, newLoc As PointF)
		MyBase.DoMove(view, origLoc, newLoc)
	End Sub


End Class
