' Holds the print layout settings for a page (frame line style, margins, paper, scaling, an
' information box and an optional picture) and draws the frame and box onto each printed page. A
' print handler calls PaintPage once per page. PaintPage works out the frame rectangle from the
' margin bounds and the box position, advances a page counter kept between calls, and passes the
' work to DrawBox. DrawBox fills a three-column strip with the application, date and page text, a
' title and the picture. Setting ImagePath loads the picture at once, and Clone copies the
' settings into a new instance.
Imports System.Drawing.Printing

Friend Class AFTPageConfig
    Friend Property LineColor As Color = Color.Black
    Friend Property LineStyle As Drawing2D.DashStyle = Drawing2D.DashStyle.Solid
    Friend Property LineCount As Print_Form.LineCountEnum = Print_Form.LineCountEnum.SingleLine
    Friend Property LineWidth As Integer = 1
    Friend Property marginTop As Single = 100
    Friend Property marginLeft As Single = 100
    Friend Property marginRight As Single = 100
    Friend Property marginBottom As Single = 100
    Friend Property Landscape As Boolean
    Friend Property Scaling As Integer = 100
    Friend Property ShowPages As Boolean = False
    Friend Property PrintAreaTopLeft As New PointF(0, 0)
    Friend Property PrintAreaSize As New SizeF(0, 0)
    Friend Property BoxHeight As Integer = 100
    Friend Property BoxPosition As Print_Form.BoxPositionEnum = Print_Form.BoxPositionEnum.Bottom
    Friend Property BoxFont As Font
    Friend Property BoxMiddleText As String = ""
    Friend Property PaperKind As PaperKind = PaperKind.Letter
    Friend Property Filename As String = ""
    Friend Property StretchImage As Boolean = False
    Friend Property ExportAs As Printer_Mod.ExportEnum = Printer_Mod.ExportEnum.none
    ''' <summary>
    ''' The setter stores the path even when loading fails. If the file is missing, it retries with
    ''' only the file name under ProjectDir, so "C:\old\logo.png" becomes ProjectDir &amp;
    ''' "\logo.png". Any exception clears Image. A null or empty path stores the path but leaves the
    ''' current Image as it is.
    ''' </summary>
    Friend Property ImagePath As String
        Get
            Return mImagePath
        End Get
        Set(value As String)
            mImagePath = value
            Try
                If String.IsNullOrEmpty(value) = False Then
                    If IO.File.Exists(value) Then
                        SetImage(LoadBitmap(value))
                    Else
                        Try
                            Dim data() = value.Split("\"c)
                            If IO.File.Exists(ProjectDir & "\" & data(data.Length - 1)) Then
                                SetImage(LoadBitmap(ProjectDir & "\" & data(data.Length - 1)))
                            Else
                                SetImage(Nothing)
                            End If
                        Catch ex As Exception
                            SetImage(Nothing)
                        End Try
                    End If
                End If

            Catch ex As Exception
                SetImage(Nothing)
            End Try
        End Set
    End Property
    Private mImagePath As String
    ''' <summary>
    ''' The previous image is disposed only when it is a different object, so assigning the image
    ''' already in use does not destroy it.
    ''' </summary>
    Private Sub SetImage(img As Image)
        Dim old As Image = Image
        Image = img
        If old IsNot Nothing AndAlso old IsNot img Then old.Dispose()
    End Sub
    ''' <summary>
    ''' The picture is copied into a new Bitmap and the file-backed source is disposed, because GDI+
    ''' keeps a file locked while a Bitmap made from it is alive. The copy's resolution is then set
    ''' to match the source.
    ''' </summary>
    Private Shared Function LoadBitmap(path As String) As Bitmap
        Using src As New Bitmap(path)
            Dim copy As New Bitmap(src)
            copy.SetResolution(src.HorizontalResolution, src.VerticalResolution)
            Return copy
        End Using
    End Function
    Friend Property Image As Image
    ''' <summary>
    ''' The page counter persists across PaintPage calls, so sequential numbering relies on the
    ''' first page being painted with hpnum = 0 and vpnum = 0.
    ''' </summary>
    Private curpage As Integer = 0
    Public Sub New(fnt As Font)
        BoxFont = fnt
    End Sub
    ''' <summary>
    ''' BoxFont is shared by reference. Image is not copied; the clone loads its own bitmap again
    ''' through the ImagePath setter, so a file that can no longer be found leaves the clone without
    ''' a picture.
    ''' </summary>
    Public Function Clone() As AFTPageConfig
        Dim pc As New AFTPageConfig(BoxFont)
        pc.LineColor = LineColor
        pc.LineStyle = LineStyle
        pc.LineCount = LineCount
        pc.LineWidth = LineWidth
        pc.BoxHeight = BoxHeight
        pc.BoxPosition = BoxPosition
        pc.BoxFont = BoxFont
        pc.BoxMiddleText = BoxMiddleText
        pc.StretchImage = StretchImage
        pc.ImagePath = ImagePath
        pc.Landscape = Landscape
        pc.marginTop = marginTop
        pc.marginLeft = marginLeft
        pc.marginRight = marginRight
        pc.marginBottom = marginBottom
        If pc.Scaling = 0 Then
            pc.Scaling = 0
        End If
        pc.ExportAs = ExportAs
        pc.PaperKind = PaperKind
        pc.ShowPages = ShowPages
        pc.Scaling = Scaling
        pc.PrintAreaTopLeft = PrintAreaTopLeft
        pc.PrintAreaSize = PrintAreaSize
        Return pc
    End Function
    Public Sub PaintPage(e As System.Drawing.Printing.PrintPageEventArgs, hpnum As Integer, hpmax As Integer, vpnum As Integer, vpmax As Integer, Optional pageOverride As Integer = -1)
        ' For Bottom and Top the frame grows by BoxHeight so the box sits outside the margin area.
        ' For Top, Math.Abs keeps Y from going negative: margin Y 100 with BoxHeight 100 gives 0,
        ' but margin Y 50 gives 50.
        Dim rect As Rectangle = New Rectangle(e.MarginBounds.X, e.MarginBounds.Y, e.MarginBounds.Width, e.MarginBounds.Height + BoxHeight)
        Select Case BoxPosition
            Case Print_Form.BoxPositionEnum.None
                rect = New Rectangle(e.MarginBounds.X, e.MarginBounds.Y, e.MarginBounds.Width, e.MarginBounds.Height)
            Case Print_Form.BoxPositionEnum.Bottom
                rect = New Rectangle(e.MarginBounds.X, e.MarginBounds.Y, e.MarginBounds.Width, e.MarginBounds.Height + BoxHeight)
            Case Print_Form.BoxPositionEnum.Top
                rect = New Rectangle(e.MarginBounds.X, Math.Abs(e.MarginBounds.Y - BoxHeight), e.MarginBounds.Width, e.MarginBounds.Height + BoxHeight)
        End Select
        ' When vpnum is -1, hpnum is the page number itself and the total is -1, which DrawBox
        ' prints as "Page n" with no "of". Otherwise (0,0) resets the count to 1 and each later
        ' call adds 1, with a total of vpmax*hpmax (2 by 3 gives "Page k of 6"). A positive
        ' pageOverride replaces either result.
        Dim MaxNumPages As Integer = vpmax * hpmax
        If vpnum = -1 Then
            curpage = hpnum
            MaxNumPages = -1
        Else
            If vpnum = 0 And hpnum = 0 Then
                curpage = 1
            Else
                curpage += 1
            End If
        End If
        If pageOverride > 0 Then
            curpage = pageOverride
        End If
        Dim pn As Pen = New Pen(LineColor)
        pn.DashStyle = LineStyle
        pn.Width = LineWidth
        Dim data() = My.User.Name.Split("\"c)
        Dim usrname As String = ""
        Try
            usrname = data(data.Length - 1)
        Catch ex As Exception
        End Try
        ' None draws neither the frame nor the box. DoubleLine adds an outer rectangle pushed out
        ' by 3 + LineWidth on each side, so a width of 2 puts it 5 units outside the inner one.
        Select Case LineCount
            Case Print_Form.LineCountEnum.None

            Case Print_Form.LineCountEnum.SingleLine
                Dim rect2 As Rectangle = rect
                DrawBox(rect2, pn, e.Graphics, curpage, MaxNumPages, usrname)
                e.Graphics.DrawRectangle(pn, rect2)
            Case Print_Form.LineCountEnum.DoubleLine
                Dim rect2 As Rectangle = rect
                Dim rect3 As Rectangle = rect
                rect3.Inflate(3 + LineWidth, 3 + LineWidth)
                DrawBox(rect2, pn, e.Graphics, curpage, MaxNumPages, usrname)
                e.Graphics.DrawRectangle(pn, rect2)
                e.Graphics.DrawRectangle(pn, rect3)
        End Select
        pn.Dispose()
    End Sub
    ''' <summary>
    ''' The frame width is split into three columns by integer division, so a width of 650 gives
    ''' columns of 216. The left column gets the application text, the middle column gets the title,
    ''' and the right column gets the picture.
    ''' </summary>
    Public Sub DrawBox(rect As Rectangle, pn As Pen, e As System.Drawing.Graphics, pageNum As Integer, maxPageNum As Integer, username As String)
        Dim graphleft As RectangleF
        Dim modleft As RectangleF
        Dim Picleft As RectangleF
        Dim col As Single = (rect.Right - rect.Left) \ 3
        Dim lstr As String = "Workspace"
        ' While any CurveFit_Form is open, the active-window label is left out of the application
        ' text.
        Dim running As Boolean = True
        For Each frm As Windows.Forms.Form In My.Application.OpenForms
            If TypeOf (frm) Is CurveFit_Form Then
                running = False
            End If
        Next
        Select Case FORMMDI.PrimaryWindowActive
            Case PrimaryWindowEnum.GRAPH_RESULTS_WINDOW
                lstr = "Graph"
            Case PrimaryWindowEnum.MODEL_DATA_WINDOW
                lstr = "Model"
            Case PrimaryWindowEnum.OUTPUT_WINDOW
                lstr = "Output"
            Case PrimaryWindowEnum.VISUAL_REPORT_WINDOW
                lstr = "Visual Report"
            Case PrimaryWindowEnum.WORKSPACE_WINDOW
                lstr = "Workspace"
            Case PrimaryWindowEnum.SIZING_WINDOW
                lstr = "Sizing"
        End Select

        ' The result is, for example, the app name followed by "  (Graph)", then the short date,
        ' then the page line, each on its own line.
        Dim AppStr As String = AFTAppNameVer & "  (" & lstr & ")"
        If running = False Then AppStr = AFTAppNameVer 'curve fit window open
        AppStr &= vbCrLf & Now.ToShortDateString
        If maxPageNum = -1 Then
            AppStr &= vbCrLf & "Page " & pageNum
        Else
            AppStr &= vbCrLf & "Page " & pageNum & " of " & maxPageNum
        End If
        Dim sf As StringFormat = New StringFormat()
        sf.Alignment = StringAlignment.Center
        ' For Top each column is shifted 1 unit further right; for Bottom the columns sit flush.
        ' With None the three rectangles keep their default empty value.
        Select Case BoxPosition
            Case Print_Form.BoxPositionEnum.None
                'no box
            Case Print_Form.BoxPositionEnum.Top
                graphleft = New RectangleF(rect.Left, rect.Top, col, BoxHeight)
                modleft = New RectangleF(rect.Left + col + 1, rect.Top, col, BoxHeight)
                Picleft = New RectangleF(rect.Left + col + col + 2, rect.Top, col, BoxHeight)
            Case Print_Form.BoxPositionEnum.Bottom
                graphleft = New RectangleF(rect.Left, rect.Bottom - BoxHeight, col, BoxHeight)
                modleft = New RectangleF(rect.Left + col, rect.Bottom - BoxHeight, col, BoxHeight)
                Picleft = New RectangleF(rect.Left + col + col, rect.Bottom - BoxHeight, col, BoxHeight)
        End Select

        ' The text columns are inset by half the line width plus 4 so the text clears the drawn
        ' lines; with LineWidth 1 that is 4.5. The picture column is inset only by half the line
        ' width.
        graphleft.Inflate(-LineWidth / 2 - 4, -LineWidth / 2 - 4)
        modleft.Inflate(-LineWidth / 2 - 4, -LineWidth / 2 - 4)
        Picleft.Inflate(-LineWidth / 2, -LineWidth / 2)

        'left box
        e.DrawString(AppStr, BoxFont, Brushes.Black, graphleft, sf)

        ' An empty BoxMiddleText falls back to the trimmed output title, or to the default title
        ' when that title is blank.
        Dim longestlinestr As String = BoxMiddleText
        If longestlinestr = "" Then
            If ComponentData.OutputData.Title.Trim = "" Then
                longestlinestr = Output_Mod.GetDefaultTitle()
            Else
                longestlinestr = ComponentData.OutputData.Title.Trim
            End If
        End If

        'middle box
        e.DrawString(longestlinestr, BoxFont, Brushes.Black, modleft, sf)
        If Image IsNot Nothing Then
            ' Stretched pictures fill the column plus 2 units of width and 1 of height. Otherwise,
            ' each dimension larger than the column is clipped from the column's left or top edge,
            ' and a smaller one is centred: a 100-wide picture in a 200-wide column starts at X +
            ' 50. DrawImageUnscaledAndClipped keeps the native size and clips to the destination.
            If StretchImage = True Then
                e.DrawImage(Image, Picleft.X, Picleft.Y, Picleft.Width + 2, Picleft.Height + 1)
            Else
                Dim width As Integer
                Dim height As Integer
                Dim X2 As Integer
                Dim Y2 As Integer


                Dim bound As RectangleF = Image.GetBounds(GraphicsUnit.Pixel)
                If bound.Width > Picleft.Width Then
                    width = Picleft.Width + 2
                    X2 = Picleft.X
                Else
                    width = bound.Width
                    X2 = Picleft.X + (Picleft.Width / 2) - (bound.Width / 2)
                End If

                If bound.Height > Picleft.Height Then
                    height = Picleft.Height + 1
                    Y2 = Picleft.Y
                Else
                    height = bound.Height
                    Y2 = Picleft.Y + (Picleft.Height / 2) - (bound.Height / 2)
                End If
                Dim destinationRect = New Rectangle(X2, Y2, width, height)
                e.DrawImageUnscaledAndClipped(Image, destinationRect)

            End If
        End If
        ' These lines draw the horizontal divider between the box and the page area, then vertical
        ' dividers at one and two column widths.
        Select Case BoxPosition
            Case Print_Form.BoxPositionEnum.None
            Case Print_Form.BoxPositionEnum.Top
                e.DrawLine(pn, rect.X, rect.Y + BoxHeight + 0, rect.Right + 0, rect.Y + BoxHeight + 0)
                e.DrawLine(pn, rect.Left + col, rect.Y, rect.Left + col, rect.Y + BoxHeight)
                e.DrawLine(pn, rect.Left + col * 2, rect.Y, rect.Left + col * 2, rect.Y + BoxHeight)
            Case Print_Form.BoxPositionEnum.Bottom
                e.DrawLine(pn, rect.X, rect.Bottom - BoxHeight + 0, rect.Right + 0, rect.Bottom - BoxHeight + 0)
                e.DrawLine(pn, rect.Left + col, rect.Bottom, rect.Left + col, rect.Bottom - BoxHeight)
                e.DrawLine(pn, rect.Left + col * 2, rect.Bottom, rect.Left + col * 2, rect.Bottom - BoxHeight)
        End Select


    End Sub


End Class
