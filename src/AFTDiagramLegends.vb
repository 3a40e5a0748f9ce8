' Draws a legend box that stacks text rows from top to bottom, each optionally preceded by a
' coloured square. AddText stores a GoAFTLegendTextSection and grows Height by an estimated row
' height. Paint lays the rows out from Location, then resets Height and Width from what it
' actually drew. A legend with no rows hides itself. ClearText empties the rows so the legend can
' be rebuilt.
Imports System.Drawing
Imports Northwoods.Go
Imports System.Drawing.Drawing2D

Class GoAFTLegend
    Inherits GoNode
    ''' <summary>
    ''' List order is drawing order, from top to bottom.
    ''' </summary>
    Private TextSections As New List(Of GoAFTLegendTextSection)
    Friend Property BorderShow As Boolean = True
    Friend Property BorderColor As Color = Color.Black
    ''' <summary>
    ''' Side length of the colour square. Rows with a square also reserve a 4 unit gap beside it.
    ''' </summary>
    Friend Property MapColorSize As Integer = 16
    ''' <summary>
    ''' Clear all labels in the legend
    ''' </summary>
    Friend Sub ClearText()
        TextSections.Clear()
        ' This is only a starting height. Paint recalculates Height from the drawn rows.
        Height = 10
    End Sub
    ''' <summary>
    ''' Set printable property to current visible property to avoid
    ''' printing legend records set to not visible.
    ''' </summary>
    Public Overrides Property Printable As Boolean
        Get
            ' Printing follows visibility, so an empty, hidden legend is not printed.
            Return Visible
        End Get
        Set(ByVal value As Boolean)
            MyBase.Printable = value
        End Set
    End Property
    ''' <summary>
    ''' Adds a labels to the legend
    ''' </summary>
    ''' <param name="text">Text for label</param>
    ''' <param name="font">Text font</param>
    ''' <param name="align">Alignment within the text box</param>
    ''' <param name="textcolor">Text color</param>
    ''' <param name="mapcolor">Color-number rectangle fill color</param>
    ''' <param name="pad">Padding between Left, Top, Right, Bottom</param>
    Friend Sub AddText(ByVal text As String, ByVal font As Font, ByVal Bold As Boolean, ByVal align As ContentAlignment, ByVal textcolor As Color, ByVal mapcolor As Color, ByVal pad As Padding)
        Dim fontf As Font
        ' Builds a new font with only Bold or Regular, so any other style on the passed font is
        ' dropped.
        If Bold Then
            fontf = New Font(font, FontStyle.Bold)
        Else
            fontf = New Font(font, FontStyle.Regular)
        End If
        TextSections.Add(New GoAFTLegendTextSection(text, fontf, align, textcolor, mapcolor, pad))
        Dim g As System.Drawing.Graphics = FORMVisual.DiagramVR.CreateGraphics
        ' Measures with wrapping at the legend width minus horizontal padding, with a height limit
        ' of 2000.
        Dim textSize As SizeF = g.MeasureString(text, fontf, New SizeF(Width - pad.Left - pad.Right, 2000))

        ' Each row adds the larger of the text height or MapColorSize+4, plus vertical padding.
        ' For example, text 15 high with padding 4 gives 16+4+8=28, while text 30 high gives 38.
        If mapcolor.IsEmpty Then
            Height += textSize.Height + pad.Top + pad.Bottom
        Else
            If textSize.Height > MapColorSize + 4 Then
                Height += textSize.Height + pad.Top + pad.Bottom
            Else
                Height += MapColorSize + 4 + pad.Top + pad.Bottom
            End If
        End If

    End Sub

    Public Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal view As Northwoods.Go.GoView)
        ' The legend is never narrower than 125 before the 10% margin.
        Dim maxwidth As Single = 125

        ' With no rows the legend hides itself, but the border below is still drawn when
        ' BorderShow is set.
        If TextSections.Count = 0 Then
            Visible = False
        Else
            Visible = True
            g.FillRectangle(New SolidBrush(Color.White), Bounds)
            Dim X As Single = Location.X
            Dim Y As Single = Location.Y
            Dim worksize As SizeF
            Dim TextRectangle As RectangleF
            Dim CenterFormat As System.Drawing.StringFormat
            For Each LS As GoAFTLegendTextSection In TextSections
                CenterFormat = New System.Drawing.StringFormat
                ' Only the column part of the alignment is used; rows are always top-aligned and
                ' unwrapped.
                Select Case LS.textAlign
                    Case Drawing.ContentAlignment.BottomCenter, Drawing.ContentAlignment.TopCenter, Drawing.ContentAlignment.MiddleCenter
                        CenterFormat.Alignment = System.Drawing.StringAlignment.Center
                    Case Drawing.ContentAlignment.BottomLeft, Drawing.ContentAlignment.TopLeft, Drawing.ContentAlignment.MiddleLeft
                        CenterFormat.Alignment = System.Drawing.StringAlignment.Near
                    Case Drawing.ContentAlignment.BottomRight, Drawing.ContentAlignment.TopRight, Drawing.ContentAlignment.MiddleRight
                        CenterFormat.Alignment = System.Drawing.StringAlignment.Far

                End Select
                CenterFormat.LineAlignment = System.Drawing.StringAlignment.Near
                CenterFormat.FormatFlags = Drawing.StringFormatFlags.NoWrap
                If LS.mapColor.IsEmpty Then
                    worksize = TextRenderer.MeasureText(LS.text, LS.textfont, New System.Drawing.Size(2000, 100), TextFormatFlags.SingleLine)

                    worksize = TextRenderer.MeasureText(LS.text, LS.textfont, New System.Drawing.Size(2000, 100), TextFormatFlags.SingleLine)
                    ' Widens maxwidth to the row's single-line width plus padding.
                    If worksize.Width + LS.Pad.Left + LS.Pad.Right > maxwidth Then
                        maxwidth = worksize.Width + LS.Pad.Left + LS.Pad.Right
                    End If
                    ' Each text box runs from the current Y down to the node's bottom.
                    TextRectangle = New Rectangle(X + LS.Pad.Left, Y + LS.Pad.Top, Width - LS.Pad.Right - LS.Pad.Left, Bottom - Y - LS.Pad.Top - LS.Pad.Bottom)
                    g.DrawString(LS.text, LS.textfont, New SolidBrush(LS.textColor), TextRectangle, CenterFormat)
                    Y += worksize.Height + LS.Pad.Top + LS.Pad.Bottom
                Else
                    worksize = TextRenderer.MeasureText(LS.text, LS.textfont, New System.Drawing.Size(2000, 100), TextFormatFlags.SingleLine)
                    If worksize.Width + LS.Pad.Left + LS.Pad.Right > maxwidth Then
                        maxwidth = worksize.Width + LS.Pad.Left + LS.Pad.Right
                    End If
                    ' Centres the square on half the text height. The integer division halves
                    ' MapColorSize, giving 8 for size 16.
                    g.FillRectangle(New SolidBrush(LS.mapColor), X + LS.Pad.Left, Y + worksize.Height / 2 - MapColorSize \ 2, MapColorSize, MapColorSize)
                    TextRectangle = New Rectangle(X + LS.Pad.Left + MapColorSize + 4, Y + LS.Pad.Top, Width - LS.Pad.Right - LS.Pad.Left - MapColorSize - 4, Bottom - Y - LS.Pad.Top - LS.Pad.Bottom)
                    g.DrawString(LS.text, LS.textfont, New SolidBrush(LS.textColor), TextRectangle, CenterFormat)
                    ' The row advances by whichever is taller. For example, text 20 high with
                    ' padding 4 and 4 does not exceed 28, so Y advances by 28.
                    If worksize.Height > MapColorSize + 4 + LS.Pad.Top + LS.Pad.Bottom Then
                        Y += worksize.Height + LS.Pad.Top + LS.Pad.Bottom
                    Else
                        Y += MapColorSize + 4 + LS.Pad.Top + LS.Pad.Bottom
                    End If

                End If

            Next
            ' Height becomes the drawn content plus 4. Width becomes maxwidth plus 10%, so 125
            ' gives 137.5. Both affect the next paint.
            Height = Y - Top + 4
            Width = maxwidth + maxwidth * 0.1
        End If

        If BorderShow Then
            ' The 1-pixel border is drawn just inside the bounds.
            g.DrawRectangle(New Pen(BorderColor, 1), Left, Top, Width - 1, Height - 1)
        End If
    End Sub

    Friend Function WidestText() As Integer
        ' Stays at Integer.MinValue when there are no rows, which triggers the fallback of 100.
        Dim length As Integer = Integer.MinValue
        For Each legendLine As GoAFTLegendTextSection In TextSections
            Dim thisLength As Integer = TextRenderer.MeasureText(legendLine.text, legendLine.textfont).Width
            If thisLength > length Then length = thisLength
        Next
        If length > 0 Then
            ' Returns the widest row's natural width plus 40. For example, a row 85 wide gives
            ' 125.
            Return length + 40
        Else
            Return 100
        End If
    End Function
    Public Sub New()
        Selectable = True
        Movable = True
        Me.Resizable = False
        MyBase.PickableBackground = True

        Me.Width = 200
        ' Starts at zero height so that each AddText call builds the height from nothing.
        Me.Height = 0

    End Sub
End Class

''' <summary>
''' Holds one legend row's text, font, alignment, colours and padding. Paint reads these values for
''' every row.
''' </summary>
Class GoAFTLegendTextSection
    ''' <summary>
    ''' Represents a single line in the legend
    ''' </summary>
    ''' <param name="t">Text</param>
    ''' <param name="f">Font</param>
    ''' <param name="a">Text alignment within the label box</param>
    ''' <param name="c">Text color</param>
    ''' <param name="m">Map color</param>
    ''' <param name="p">Padding</param>
    Friend Sub New(ByVal t As String, ByVal f As Font, ByVal a As ContentAlignment, ByVal c As Color, ByVal m As Color, ByVal p As Padding)
        ' The constructor sets all six properties, replacing the initializer defaults below.
        text = t
        textfont = f
        textAlign = a
        textColor = c
        mapColor = m
        Pad = p

    End Sub
    ''' <summary>
    ''' Color.Empty means the row has no colour square.
    ''' </summary>
    Friend Property mapColor As Color = Color.Empty
    Friend Property textColor As Color = Color.Black
    Friend Property text As String = ""
    Friend Property textfont As Font = FORMWorkspace.Font
    Friend Property textAlign As ContentAlignment
    Friend Property Pad As Padding = New Padding(4)

End Class
