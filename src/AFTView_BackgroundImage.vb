' Shows a picture file as a background node on a Northwoods Go diagram. Assigning ImagePath loads
' the file into Img, with a fallback lookup in the project folder, and records whether loading ran
' out of memory. Paint hands the node's Bounds to DrawBitmap, which scales Img into them,
' optionally keeping its aspect ratio. Reading or writing Bounds while in a view re-runs
' MoveAfter(Nothing, Me) on the default layer. The remaining drawing helpers compute
' rounded-rectangle and inscribed-ellipse geometry for callers.
Imports Northwoods.Go
Imports System.Drawing.Image
Imports System.Drawing.Imaging
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes

<Serializable()> _
Class AFTView_BackgroundImage
    Inherits GoNode

    ''' <summary>
    ''' When True, DrawBitmap shrinks one side of the target rectangle so the image keeps its
    ''' proportions; when False, it stretches the image to fill Bounds.
    ''' </summary>
    Friend Property ImageKeepAspectRatio As Boolean = True
    Private mImagePath As String = ""
    ''' <summary>
    ''' Set only when the Bitmap constructor throws OutOfMemoryException, and cleared on every
    ''' ImagePath assignment, so it describes the latest load only.
    ''' </summary>
    Friend encounteredMemoryIssue As Boolean = False

    Friend Property ImagePath() As String
        Get
            Return mImagePath
        End Get
        Set(ByVal Value As String)
            ' The path is stored even if loading fails below, so ImagePath can be non-empty while
            ' Img is Nothing.
            mImagePath = Value
            encounteredMemoryIssue = False
            ' The previous image is disposed before any load attempt, so a failed load leaves no
            ' image rather than the old one.
            If Img IsNot Nothing Then
                Img.Dispose()
                Img = Nothing
            End If
            If mImagePath.Trim <> "" Then
                Try
                    Img = New System.Drawing.Bitmap(Value)
                Catch outEx As OutOfMemoryException
                    encounteredMemoryIssue = True
                    Img = Nothing
                Catch ex As Exception
                    Try
                        ' Keeps only the part after the last backslash, e.g. "C:\a\b\pic.png"
                        ' gives "pic.png", which is then looked up in the folder derived from
                        ' ProjectPathName.
                        Dim arr = Value.Split("\"c)
                        Img = New System.Drawing.Bitmap(CommonFiles.GetFolderPathOnly(ProjectPathName) & "\" & arr(arr.Length - 1))
                    Catch ex2 As Exception
                        Img = Nothing
                    End Try
                End Try
            Else
                Img = Nothing
            End If
        End Set
    End Property

    Public Property Img() As System.Drawing.Image

    Dim lastRect As RectangleF = Me.Bounds

    ''' <summary>
    ''' Because Movable and Selectable both start False, DrawBitmap leaves Width and Height alone
    ''' unless code enables both later.
    ''' </summary>
    Public Sub New()
        Me.Selectable = False
        Me.Movable = False
        Resizable = True
        PickableBackground = False
        SkipsUndoManager = True

    End Sub
    Public Overloads Overrides Property Bounds() As System.Drawing.RectangleF
        Get
            ' Runs on every read, so each time any caller, Paint included, asks for Bounds, the
            ' node's position in the default layer is reasserted.
            If IsInView Then View.Document.DefaultLayer.MoveAfter(Nothing, Me)
            Return MyBase.Bounds
        End Get
        Set(ByVal value As System.Drawing.RectangleF)
            MyBase.Bounds = value
            If IsInView Then View.Document.DefaultLayer.MoveAfter(Nothing, Me)
        End Set
    End Property
    Public Overrides Sub AddSelectionHandles(ByVal sel As GoSelection, ByVal selectedObj As GoObject)
        ' why are we arriving here if not selectable???

    End Sub
    ''' <summary>
    ''' CInt rounds to the nearest integer with ties going to even, e.g. X 2.5 becomes 2 and 3.5
    ''' becomes 4; it does not truncate.
    ''' </summary>
    Public Function ToRectangle(ByVal rect As RectangleF) As Rectangle
        Dim r As New Rectangle(CInt(rect.X), CInt(rect.Y), CInt(rect.Width), CInt(rect.Height))
        Return r
    End Function

    Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal view As GoView)
        Dim x As RectangleF = Me.Bounds
        Dim y As RectangleF = Me.Bounds
        Dim z As RectangleF = Me.Bounds
        z = New RectangleF(Me.Bounds.X, Me.Bounds.Y, Me.Bounds.Width, Me.Bounds.Height)
        DrawBitmap(g, z)
    End Sub

    ''' <summary>
    ''' The rectangle keeps its top-left corner, so a fitted image sits against the top or left edge
    ''' rather than centred. All exceptions are swallowed and nothing is drawn.
    ''' </summary>
    Public Sub DrawBitmap(ByVal g As System.Drawing.Graphics, ByVal imgrect As System.Drawing.RectangleF)

        Try
            Try
                If (Img IsNot Nothing) Then

                    If ImageKeepAspectRatio = True Then
                        ' Example: image 200x100 into 300x300 gives factor 3 and aFactor 600,
                        ' which is not below 300, so the else branch uses factor 1.5 and draws
                        ' 300x150. An image of 100x200 instead takes the first branch and draws
                        ' 150x300.
                        Dim factor As Single = imgrect.Height / Img.Height
                        Dim aFactor As Single = Img.Width * factor
                        Dim delta As Single
                        If aFactor < imgrect.Width Then
                            factor = imgrect.Height / Img.Height
                            delta = imgrect.Width - Img.Width * factor
                            imgrect.Width = (Img.Width * factor)
                            ' Only a movable, selectable node shrinks its own size by the unused
                            ' delta, so its Bounds then match the drawn image.
                            If Movable And Selectable Then
                                Width = Width - delta
                            End If
                        Else
                            factor = imgrect.Width / Img.Width
                            delta = imgrect.Height - Img.Height * factor
                            Dim aFactor2 As Single = Img.Height * factor

                            imgrect.Height = aFactor2
                            If Movable And Selectable Then
                                Height = Height - delta

                            End If
                        End If
                        g.DrawImage(Img, imgrect)
                    Else
                        g.DrawImage(Img, imgrect)
                    End If
                End If
            Catch ex As Exception
            End Try

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The origin is forced to 0,0. If either side exceeds Img, the whole Img pixel bounds replace
    ''' the rectangle before cloning from bmp.
    ''' </summary>
    Private Function CropBitmap(ByRef bmp As Bitmap, ByVal rect As RectangleF) As Bitmap
        rect.X = 0
        rect.Y = 0
        If rect.Width > Img.Width Then
            rect.Width = Img.Width
            rect = Img.GetBounds(Drawing.GraphicsUnit.Pixel)

        End If
        If rect.Height > Img.Height Then
            rect.Height = Img.Height
            rect = Img.GetBounds(Drawing.GraphicsUnit.Pixel)

        End If
        Dim nResult As Bitmap = bmp.Clone(rect, bmp.PixelFormat)

        Return nResult
    End Function

    ''' <summary>
    ''' Draws four quarter arcs in diameter-sized corner squares, going clockwise from 180 degrees
    ''' at top-left, joined by straight edges. The right, bottom and left edges offset by
    ''' CInt(diameter / 2), so an odd diameter such as 5 rounds 2.5 to 2, while the top edge uses
    ''' the exact 2.5.
    ''' </summary>
    Friend Sub DrawRoundedRectangle(ByVal objGraphics As System.Drawing.Graphics, ByVal p As System.Drawing.Pen, ByVal m_intxAxis As Integer, ByVal m_intyAxis As Integer, ByVal m_intWidth As Integer, ByVal m_intHeight As Integer, ByVal m_diameter As Integer)
        Dim m_rectBoundingBox As New RectangleF(m_intxAxis, m_intyAxis, m_intWidth, m_intHeight)
        Dim m_rectangleArc As New RectangleF(m_rectBoundingBox.Location, New SizeF(m_diameter, m_diameter))
        objGraphics.DrawArc(p, m_rectangleArc, 180, 90)
        objGraphics.DrawLine(p, CSng(m_intxAxis + m_diameter / 2), CSng(m_intyAxis), _
        m_intxAxis + CSng(m_intWidth - m_diameter / 2), CSng(m_intyAxis))
        m_rectangleArc.X = m_rectBoundingBox.Right - m_diameter
        objGraphics.DrawArc(p, m_rectangleArc, 270, 90)
        objGraphics.DrawLine(p, m_intxAxis + m_intWidth, _
        m_intyAxis + CInt(m_diameter / 2), m_intxAxis + m_intWidth, _
        m_intyAxis + m_intHeight - CInt(m_diameter / 2))
        m_rectangleArc.Y = m_rectBoundingBox.Bottom - m_diameter
        objGraphics.DrawArc(p, m_rectangleArc, 0, 90)
        objGraphics.DrawLine(p, m_intxAxis + CInt(m_diameter / 2), _
        m_intyAxis + m_intHeight, m_intxAxis + m_intWidth - CInt(m_diameter / 2), _
        m_intyAxis + m_intHeight)
        m_rectangleArc.X = m_rectBoundingBox.Left
        objGraphics.DrawArc(p, m_rectangleArc, 90, 90)
        objGraphics.DrawLine(p, m_intxAxis, m_intyAxis + CInt(m_diameter / 2), _
        m_intxAxis, m_intyAxis + m_intHeight - CInt(m_diameter / 2))
    End Sub

    Friend Sub FillRoundedRectangle(ByVal objGraphics As System.Drawing.Graphics, ByVal b As Brush, ByVal m_intxAxis As Integer, ByVal m_intyAxis As Integer, ByVal m_intWidth As Integer, ByVal m_intHeight As Integer, ByVal m_diameter As Integer)

        Dim m_rectBoundingBox As New RectangleF(m_intxAxis, m_intyAxis, m_intWidth, m_intHeight)
        Dim m_rectangleArc As New RectangleF(m_rectBoundingBox.Location, New SizeF(m_diameter, m_diameter))
        ' Two overlapping strips form a cross, each widened by 1 pixel to hide seams. For
        ' 0,0,100,50 with diameter 20, the vertical strip spans x 9 to 90 and the horizontal strip
        ' spans y 9 to 40. The four pies then fill the corners.
        objGraphics.FillRectangle(b, CSng(m_rectBoundingBox.Left + m_diameter / 2) - 1, m_rectBoundingBox.Top, m_rectBoundingBox.Width - m_diameter + 1, m_rectBoundingBox.Height)
        objGraphics.FillRectangle(b, m_rectBoundingBox.Left, CSng(m_rectBoundingBox.Top + m_diameter / 2) - 1, m_rectBoundingBox.Width, m_rectBoundingBox.Height - m_diameter + 1)
        objGraphics.FillPie(b, m_rectangleArc.Left, m_rectangleArc.Top, m_rectangleArc.Width, m_rectangleArc.Height, 180, 90)
        m_rectangleArc.X = m_rectBoundingBox.Right - m_diameter
        objGraphics.FillPie(b, m_rectangleArc.Left, m_rectangleArc.Top, m_rectangleArc.Width, m_rectangleArc.Height, 270, 90)
        m_rectangleArc.Y = m_rectBoundingBox.Bottom - m_diameter
        objGraphics.FillPie(b, m_rectangleArc.Left, m_rectangleArc.Top, m_rectangleArc.Width, m_rectangleArc.Height, 0, 90)
        m_rectangleArc.X = m_rectBoundingBox.Left
        objGraphics.FillPie(b, m_rectangleArc.Left, m_rectangleArc.Top, m_rectangleArc.Width, m_rectangleArc.Height, 90, 90)

    End Sub


    ''' <summary>
    ''' Returns the rectangle inscribed in the ellipse, with corners on the curve. C is about 0.2929
    ''' and D about 1.4142, so a 100x100 box at 0,0 with border 0 gives about 14.64,14.64 sized
    ''' 70.71x70.71. The border moves the origin by half its width and reduces the size by half
    ''' once.
    ''' </summary>
    Friend Function GetEllipseRectangle(ByVal x As Single, ByVal y As Single, ByVal w As Single, ByVal h As Single, ByVal borderWidth As Integer) As System.Drawing.RectangleF

        Dim a As Single = w / 2
        Dim b As Single = h / 2
        Dim C As Single = 1 - 1 / System.Math.Sqrt(2)
        Dim D As Single = 2 / System.Math.Sqrt(2)
        Dim r As RectangleF = New RectangleF(New PointF((a * C + x + (borderWidth / 2)), (b * C + y + (borderWidth / 2))), New SizeF((a * D - (borderWidth / 2)), b * D - (borderWidth / 2)))
        Return r
    End Function
    ''' <summary>
    ''' This and Location below only forward to the base, so moving or resizing needs no image
    ''' reload: the next Paint redraws Img into the new Bounds.
    ''' </summary>
    Protected Overrides Sub OnBoundsChanged(ByVal old As System.Drawing.RectangleF)
        MyBase.OnBoundsChanged(old)
    End Sub
    Overrides Property Location As PointF
        Get
            Return MyBase.Location
        End Get
        Set(ByVal value As PointF)
            MyBase.Location = value


        End Set
    End Property

End Class
