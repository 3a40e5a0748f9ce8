' A user control for choosing which rotations or flips apply to one icon, with an optional text
' overlay. Each toolbar button's Tag holds a rotate-flip value, and clicking a button toggles its
' checked state. Every button repaints as a 32-pixel preview that draws the text at the typed
' offset using that button's rotation. Edits to the text, offsets or font invalidate the toolbar
' so the previews redraw. GetChecked turns the current choices into a line of VB source keyed by
' IconKey, so IconKey should be set before calling it.
Option Strict Off
Option Explicit On
Friend Class IconRotations_UC
    Private Sub ToolStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStrip1.ItemClicked
        Dim bt As System.Windows.Forms.ToolStripButton = e.ClickedItem
        bt.Checked = Not bt.Checked
    End Sub

    Friend Property IconKey As String

    Friend Function GetChecked() As String
        Dim ret As String = ""
        For i As Integer = 0 To ToolStrip1.Items.Count - 1
            Dim bt As ToolStripButton = ToolStrip1.Items(i)
            If bt.Checked Then
                ' Tags of the checked buttons are joined with commas, e.g. tags 0 and 1 give
                ' "0,1," and the trailing comma is cut below to "0,1".
                ret &= ToolStrip1.Items(i).Tag & ","
            End If
        Next
        If ret = "" Then
        Else
            ret = ret.Substring(0, ret.Length - 1)
        End If

        ' text for iconstring
        Dim s As String = ""
        If tText.Text.Trim = "" Then
        Else
            ' Commas are stripped because the spec is comma-separated, and quotes are doubled and
            ' line breaks spliced as vbCrLf so the text remains a valid VB string literal inside
            ' the generated code.
            s = tText.Text.Trim.Replace(",", "").Replace("""", """""").Replace(vbCrLf, """ & vbcrlf & """) & ","
            ' Non-numeric offsets are written as 0.
            If IsNumeric(tx.Text) Then
                s &= CInt(tx.Text) & ","
            Else
                s &= "0,"
            End If
            If IsNumeric(ty.Text) Then
                s &= CInt(ty.Text) & ","
            Else
                s &= "0,"
            End If
            s &= "NAME=" & bFont.Font.Name & "~SIZE=" & bFont.Font.SizeInPoints & "~STYLE=" & bFont.Font.Style
        End If

        ' The result is source text, not a live object: e.g. ImageProps.Add("key", New
        ' ImageProp("0,1","")) when no text is given.
        Return "ImageProps.Add(""" & IconKey & """, New ImageProp(""" & ret & """,""" & s & """))"
    End Function

    Private Sub IconRotations_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetFonts(Me)
        For Each ToolStripButton As System.Windows.Forms.ToolStripButton In ToolStrip1.Items
            ' Every toolbar item must be a ToolStripButton, or this loop fails.
            AddHandler ToolStripButton.Paint, AddressOf paintbt
        Next
    End Sub

    Public Sub paintbt(ByVal o As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim f1 As IconRotateSet_Form = GetParentForm(Me)
        Dim bt As System.Windows.Forms.ToolStripButton = o
        ' The button's Tag is read as a RotateFlipType, so each preview draws the text in its own
        ' orientation.
        Dim rf As System.Drawing.RotateFlipType = CInt(bt.Tag)
        Dim pt As PointF = New PointF(0, 0)
        If IsNumeric(tx.Text) Then pt.X = CInteger(tx.Text, False)
        If IsNumeric(ty.Text) Then pt.Y = CInteger(ty.Text, False)

        If CType(o, System.Windows.Forms.ToolStripButton).Checked Then
            ' A checked button gets a MistyRose background.
            e.Graphics.FillRectangle(Brushes.MistyRose, 0, 0, 32, 32)
        Else
            e.Graphics.FillRectangle(Brushes.White, 0, 0, 32, 32)
        End If
        e.Graphics.DrawImage(bt.Image, 0, 0, 32, 32)
        If tText.Text = "" Then
        Else
            JunctionImages.DrawString(e.Graphics, Nothing, pt, tText.Text, bFont.Font, rf)
        End If
        e.Graphics.DrawRectangle(Pens.Gray, 0, 0, 32, 32)
    End Sub

    Private Sub tText_TextChanged(sender As Object, e As EventArgs) Handles tText.TextChanged
        ' Repaint all previews so they show the new text.
        ToolStrip1.Invalidate()
    End Sub

    Private Sub tx_TextChanged(sender As Object, e As EventArgs) Handles tx.TextChanged
        ToolStrip1.Invalidate()
    End Sub

    Private Sub ty_TextChanged(sender As Object, e As EventArgs) Handles ty.TextChanged
        ToolStrip1.Invalidate()
    End Sub
    Private Sub tw_TextChanged(sender As Object, e As EventArgs)
        ToolStrip1.Invalidate()
    End Sub

    Private Sub th_TextChanged(sender As Object, e As EventArgs)
        ToolStrip1.Invalidate()
    End Sub

    Private Sub bFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bFont.Click
        ' The dialog opens on the current font; if it throws, the font stays unchanged.
        Dim ff As System.Windows.Forms.FontDialog = New System.Windows.Forms.FontDialog()
        ff.Font = bFont.Font
        ff.AllowVectorFonts = False
        ff.AllowVerticalFonts = False
        Try
            If ff.ShowDialog = Windows.Forms.DialogResult.OK Then
                bFont.Font = ff.Font

                ' update font
                ToolStrip1.Invalidate()
            End If

        Catch ex As Exception
        End Try
    End Sub
End Class
