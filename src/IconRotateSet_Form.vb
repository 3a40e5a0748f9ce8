''' <summary>
''' Builds a scrolling list of rotation editors, one per junction image whose key starts with the
''' prefix chosen by LoadOld, each row showing the image in eight RotateFlip orientations with
''' stored rotations checked and stored text, position and font filled in. LoadOld must be set
''' before Load runs. Panel1 stays hidden while rows are added and is shown at the end. Button
''' handlers read the built rows back as text, or list every junction object's type, pipe angles and
''' icon settings to the clipboard.
''' </summary>
Friend Class IconRotateSet_Form
    Friend Property LoadOld As Boolean

    Private Sub IconRotateSet_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetFonts(Me)
        Dim t As String = "z"
        Try
            If LoadOld Then
                t = "x"
            End If
            Cursor = Cursors.WaitCursor
            Dim sl = JunctionImages.GetAllImages
            Dim i As Integer
            Dim y As IconRotations_UC
            Panel1.Visible = False
            ' Calling Show inside Load puts the window on screen before the slow image loop, and
            ' the DoEvents call further down lets it repaint between rows.
            Show()
            For Each s As String In sl.Keys
                ' Replace strips every "x" and "z" character from the key, not only the prefix,
                ' before it is looked up in CustomKeys, so a matching key is never given a row.
                If JunctionImages.CustomKeys.Contains(s.Replace("x", "").Replace("z", "")) Then Continue For

                If s.StartsWith(t) Then
                    i = i + 1
                    y = New IconRotations_UC
                    y.Label1.Text = s
                    y.IconKey = s

                    'Load at 0 degrees angles
                    y.Show()
                    ' k is used as a RotateFlipType, so 0 to 3 are rotations of 0, 90, 180 and 270
                    ' degrees, and 4 to 7 are the same rotations with an X flip.
                    For k As Integer = 0 To 7
                        ' A failure for one orientation is swallowed, so that button keeps no
                        ' image and the loop goes on with the next k.
                        Try
                            ' Each pass copies the source bitmap, so rotations never pile up and
                            ' the source image in sl is left unchanged.
                            Dim x As Bitmap = New Bitmap(CType(sl.Item(s), Bitmap))
                            x.RotateFlip(k)
                            ' Pixels of exactly this colour become transparent in each copy.
                            x.MakeTransparent(Color.FromArgb(&HFF, &HAE, &HC9))
                            Select Case k
                                Case 0
                                    y.ToolStrip1.Items(y.T00.Name).Image = x
                                Case 1
                                    y.ToolStrip1.Items(y.T01.Name).Image = x
                                Case 2
                                    y.ToolStrip1.Items(y.T02.Name).Image = x
                                Case 3
                                    y.ToolStrip1.Items(y.T03.Name).Image = x
                                Case 4
                                    y.ToolStrip1.Items(y.T04.Name).Image = x
                                Case 5
                                    y.ToolStrip1.Items(y.T05.Name).Image = x
                                Case 6
                                    y.ToolStrip1.Items(y.T06.Name).Image = x
                                Case 7
                                    y.ToolStrip1.Items(y.T07.Name).Image = x
                            End Select

                            'set checked items
                            For Each q In JunctionImages.GetRotations(s)
                                Select Case q
                                    Case 0
                                        CType(y.ToolStrip1.Items(y.T00.Name), ToolStripButton).Checked = True
                                    Case 1
                                        CType(y.ToolStrip1.Items(y.T01.Name), ToolStripButton).Checked = True
                                    Case 2
                                        CType(y.ToolStrip1.Items(y.T02.Name), ToolStripButton).Checked = True
                                    Case 3
                                        CType(y.ToolStrip1.Items(y.T03.Name), ToolStripButton).Checked = True
                                    Case 4
                                        CType(y.ToolStrip1.Items(y.T04.Name), ToolStripButton).Checked = True
                                    Case 5
                                        CType(y.ToolStrip1.Items(y.T05.Name), ToolStripButton).Checked = True
                                    Case 6
                                        CType(y.ToolStrip1.Items(y.T06.Name), ToolStripButton).Checked = True
                                    Case 7
                                        CType(y.ToolStrip1.Items(y.T07.Name), ToolStripButton).Checked = True
                                End Select
                            Next

                        Catch ex As Exception

                        End Try
                    Next
                    'set the text
                    Dim tt As String
                    Dim p As Drawing.PointF
                    Dim fnt As Font
                    ' An empty result leaves the row's text boxes and font button at their
                    ' defaults; otherwise p and fnt, as they stand after the call, fill them.
                    tt = JunctionImages.GetText(s, p, fnt)
                    If tt = "" Then
                    Else
                        y.tText.Text = tt
                        y.tx.Text = p.X
                        y.ty.Text = p.Y
                        y.bFont.Font = fnt
                    End If

                    y.Dock = DockStyle.Top
                    Panel1.Controls.Add(y)
                    ' SendToBack changes the z-order, which decides where the new row lands among
                    ' the top-docked rows.
                    y.SendToBack()
                    ' The title shows the current key and a running count of eight per icon, so it
                    ' reads 24 after the third icon.
                    Me.Text = s & " - " & i * 8
                    Invalidate()
                    My.Application.DoEvents()
                End If
            Next
            Panel1.Visible = True
            ' The final count is also eight per loaded icon, so five icons give "Icon Rotations
            ' (40)".
            Me.Text = "Icon Rotations (" & i * 8 & ")"
            Cursor = Cursors.Default
        Catch ex As Exception
            ShowMessage(ex, Me, "")
        End Try

    End Sub

    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        'get the code for all
        Dim s As String = ""
        ' Only IconRotations_UC children add text, one GetChecked line each, in Controls
        ' collection order.
        For Each y As Control In Panel1.Controls
            If TypeOf y Is IconRotations_UC Then
                s += CType(y, IconRotations_UC).GetChecked & vbCrLf
            End If
        Next

        ' The result goes into a throwaway modal form with a fill-docked multiline box, so the
        ' text can be selected and copied.
        Dim f As New Form
        Dim t As New TextBox
        t.Text = s
        t.Multiline = True
        t.ScrollBars = ScrollBars.Vertical
        t.Dock = DockStyle.Fill
        f.Controls.Add(t)
        f.StartPosition = FormStartPosition.CenterScreen
        f.ShowDialog()

    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        ' Invalidate followed by Refresh makes the form repaint right away with the new checked
        ' state.
        ToolStripButton1.Checked = Not ToolStripButton1.Checked
        Invalidate()
        Refresh()
    End Sub

    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        Dim s As String = ""
        ' Index 0 of JctObj is skipped. Each line has the form IconAutoRotations.Add("type:a1:a2",
        ' New IconAutoRotation(index, rotation)); a junction of type T with pipe angles 0 and 90
        ' gives "T:0:90".
        For y As Integer = 1 To JctObj.Length - 1
            Dim t As String = "IconAutoRotations.Add(" & Chr(34) & JctObj(y).JctType
            'get the junction type and angles
            Dim pipes As List(Of Integer) = JctObj(y).GoJunction.AFTPipeAngles
            For Each p In pipes
                t += ":" & p
            Next
            t += Chr(34) & ", New IconAutoRotation("
            t += JctObj(y).IconIndex & ", " & JctObj(y).IconRotation & "))" & vbCrLf
            s += t
        Next
        ' The clipboard contents are replaced, and the same text is shown in the message box.
        Clipboard.SetText(s)
        ShowMessage(s, MessageBoxButtons.OK, MessageBoxIcon.Information, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)

    End Sub
End Class
