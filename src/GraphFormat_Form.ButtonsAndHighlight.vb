' Handles the graph formatting form's buttons, layout and highlight flashing. It routes control
' edits into UpdateGraph on the active child graph, FORMGraphChild. A shared loading flag is set
' while defaults are applied and the form is re-initialised, so handlers that check it ignore the
' changes the code makes itself. The default buttons move a format string between
' CurrentGraphFormat, the baseline in CurrentGraphFormatLoaded and the INI file. ResizeMe lays the
' panels out either as a modal dialog or as an embedded pane. A timer alternates the graph
' selector's colour for a few ticks and then leaves the highlight on.
Partial Friend Class GraphFormat_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Series editor for the Lines tab; when that tab is selected it is given the child graph's
    ''' GRA_Data.
    ''' </summary>
    Private frmLines As GraphFormatSeries_Form
    ''' <summary>
    ''' Series editor for the lines-by-key tab; it is given Nothing for both arguments, and only
    ''' while that page is visible.
    ''' </summary>
    Private frmLinesKey As GraphFormatSeries_Form
    ''' <summary>
    ''' Format string captured right after application defaults are applied; CurrentGraphFormat is
    ''' compared against it to tell whether the user's format differs from that baseline.
    ''' </summary>
    Private CurrentGraphFormatLoaded As String
    ''' <summary>
    ''' Colour that TimHighlite_Tick alternates with white and leaves showing when flashing ends.
    ''' </summary>
    Private hiliteColor As Color

    Friend WithEvents Tab_Lines As DevExpress.XtraTab.XtraTabPage
    Private WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Public WithEvents btnCancel As System.Windows.Forms.Button
    Public WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents cmb_Graph As System.Windows.Forms.ComboBox
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TimHighlite As System.Windows.Forms.Timer
    Friend WithEvents lblStacked As System.Windows.Forms.Label

    ''' <summary>
    ''' Entry point for embedded controls reporting a change; it does nothing while loading so
    ''' values set during initialisation do not trigger redraws.
    ''' </summary>
    Public Sub UCPropertyChanged(ByVal ctrl As Control)
        If loading Then
            Exit Sub
        End If

        Call UpdateGraph(ctrl)

    End Sub

#Region "Button Code"

    Private Sub BTN_Help_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        HelpSource.HelpLinks(HelpSource.HelpEnum.Quick_Graph_Formatting).OpenHelpFile()
    End Sub

    ''' <summary>
    ''' CurrentGraphFormat is blanked around the reset and reInit so they start from application
    ''' defaults, then restored so the user's own setting is not lost.
    ''' </summary>
    Private Sub BTN_AppDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim curFormat As String
        curFormat = CurrentGraphFormat
        CurrentGraphFormat = ""
        loading = True
        If FORMGraphChild.GraphExists Then
            FORMGraphChild.GraphReset(Graph_UC.GraphAreaEnum.Graph)
            Call reInit()
        End If
        CurrentGraphFormat = curFormat
        ' Pending UI events run here while loading is still True, so change events raised by
        ' reInit are ignored by handlers that check the flag.
        Application.DoEvents()
        FORMGraphChild.GraphGraphset.Format.SetProperties(FORMGraphChild)
        ' The resulting properties, without titles, become the baseline that the user-default and
        ' set-as-default buttons compare against.
        CurrentGraphFormatLoaded = FORMGraphChild.GraphGraphset.Format.GetPropertiesWithoutTitles
        loading = False
        FORMGraphChild.FormatStackedGraphs()
    End Sub

    ''' <summary>
    ''' A format equal to the baseline is treated as no custom format. For example, if
    ''' CurrentGraphFormat equals CurrentGraphFormatLoaded it is cleared, and the graph is reset
    ''' instead of having the stored string applied.
    ''' </summary>
    Private Sub BTN_UserDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Read_INI_GraphPrefences(FileIO_Mod.INIFileDirectoryTypeEnum.INIFileDirectory_User)
        loading = True
        If FORMGraphChild.GraphExists Then
            If CurrentGraphFormat = CurrentGraphFormatLoaded Then CurrentGraphFormat = ""
            If CurrentGraphFormat = "" Then
                FORMGraphChild.GraphReset(Graph_UC.GraphAreaEnum.Graph)
            Else
                FORMGraphChild.GraphGraphset.Format.SetProperties(CurrentGraphFormat)
                FORMGraphChild.GraphGraphset.Format.ApplyProperties(FORMGraphChild, False)
            End If
            Call reInit()
        End If
        loading = False
        FORMGraphChild.FormatStackedGraphs()
    End Sub

    ''' <summary>
    ''' Captures the graph's current properties as the format string. If it matches the baseline,
    ''' both strings are emptied before Write_INI_Graph runs.
    ''' </summary>
    Private Sub BTN_SetAsDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FORMGraphChild.GraphGraphset.Format.SetProperties(FORMGraphChild)
        CurrentGraphFormat = FORMGraphChild.GraphGraphset.Format.GetPropertiesWithoutTitles
        If CurrentGraphFormat = CurrentGraphFormatLoaded Then
            CurrentGraphFormat = ""
            CurrentGraphFormatLoaded = ""
        End If
        Write_INI_Graph()
    End Sub

    Private Sub minmax_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        ErrorProvider1.Clear()
        Dim txt_Input As TextBox
        txt_Input = sender

        Try
            ' Val keeps only the leading number, so "12abc" becomes 12 and "abc" becomes 0, which
            ' normalises the box before the graph reads it.
            txt_Input.Text = Val(txt_Input.Text)
        Catch ex As Exception
        End Try

        Call UpdateGraph(sender)
    End Sub

    Private Sub BTN_SetAsDefault_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Write_INI_Graph()
    End Sub

    ''' <summary>
    ''' Each control gets its own Try, so if one Value assignment throws, for example when out of
    ''' range, that control keeps its old value and the rest still change. One UpdateGraph call then
    ''' redraws once.
    ''' </summary>
    Private Sub ResizeFont(ByVal incr As Integer)

        Try
            tbHHeader.Value += incr
        Catch
        End Try
        Try
            tbHX.Value += incr
        Catch
        End Try
        Try
            tbHY.Value += incr
        Catch
        End Try
        Try
            tbHY2.Value += incr
        Catch
        End Try
        Try
            tbL.Value += incr
        Catch
        End Try

        Call UpdateGraph(Nothing)
    End Sub

    Private Sub cmdFontSmall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call ResizeFont(-1)
    End Sub

    Private Sub cmdFontBig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call ResizeFont(1)
    End Sub

    ''' <summary>
    ''' Only the family and style come from the dialog. Each target keeps its own point size, and
    ''' the preview label uses the button's size.
    ''' </summary>
    Private Sub cmdFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim dlg As New FontDialog

        dlg.Font = lblFont.Font
        dlg.AllowVectorFonts = False

        Try
            If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then

                lblFont.Font = New Font(dlg.Font.FontFamily.Name, cmdFont.Font.SizeInPoints, dlg.Font.Style)
                lblFont.Text = dlg.Font.FontFamily.Name
                FORMGraphChild.GraphAxisX.Title.Font = New Font(dlg.Font.FontFamily.Name, FORMGraphChild.GraphAxisX.Title.Font.SizeInPoints, dlg.Font.Style)
                FORMGraphChild.GraphAxisY.Title.Font = New Font(dlg.Font.FontFamily.Name, FORMGraphChild.GraphAxisY.Title.Font.SizeInPoints, dlg.Font.Style)
                FORMGraphChild.GraphHeader.Font = New Font(dlg.Font.FontFamily.Name, FORMGraphChild.GraphHeader.Font.SizeInPoints, dlg.Font.Style)
                FORMGraphChild.GRA_Data.Legend.Font = New Font(dlg.Font.FontFamily.Name, FORMGraphChild.GRA_Data.Legend.Font.SizeInPoints, dlg.Font.Style)
                ' These sizes are read after the title fonts were replaced above; the Y2 axis
                ' takes its size from its own title.
                FORMGraphChild.GraphSetFonts(Graph_UC.GraphAreaEnum.XAxis, New Font(dlg.Font.FontFamily.Name, FORMGraphChild.GraphAxisX.Title.Font.SizeInPoints, dlg.Font.Style))
                FORMGraphChild.GraphSetFonts(Graph_UC.GraphAreaEnum.YAxis, New Font(dlg.Font.FontFamily.Name, FORMGraphChild.GraphAxisY.Title.Font.SizeInPoints, dlg.Font.Style))
                FORMGraphChild.GraphSetFonts(Graph_UC.GraphAreaEnum.YAxis2, New Font(dlg.Font.FontFamily.Name, FORMGraphChild.GraphAxisY2.Title.Font.SizeInPoints, dlg.Font.Style))
                FORMGraphChild.FormatStackedGraphs()
            End If
        Catch ex As Exception
            ' Any exception while building or assigning fonts ends the remaining assignments and
            ' shows a warning.
            Common_Mod.ShowMessage("Could not set Font Style for Graph", MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
        End Try

    End Sub

    ''' <summary>
    ''' Resets header, legend and the three axes individually rather than the whole graph area used
    ''' by the default buttons, then calls GetData.
    ''' </summary>
    Private Sub cmdResetScale_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FORMGraphChild.GraphReset(Graph_UC.GraphAreaEnum.Header)
        FORMGraphChild.GraphReset(Graph_UC.GraphAreaEnum.Legend)
        FORMGraphChild.GraphReset(Graph_UC.GraphAreaEnum.XAxis)
        FORMGraphChild.GraphReset(Graph_UC.GraphAreaEnum.YAxis)
        FORMGraphChild.GraphReset(Graph_UC.GraphAreaEnum.YAxis2)
        Call GetData()
    End Sub

#End Region

    ''' <summary>
    ''' A modal form becomes a dialog with Cancel and Close and a height that fits the panels plus
    ''' padding. Otherwise both panels show only when output and a graph exist.
    ''' </summary>
    Public Sub ResizeMe()
        If Me.Modal Then
            Me.Padding = New Padding(10)
            pnlTop.Dock = DockStyle.Top
            Me.ClientSize = New Size(Me.ClientSize.Width, Me.Padding.Top + pnlTop.Height + pnlBottom.Height + Me.Padding.Bottom)
            btnCancel.Visible = True
            btnClose.Visible = True
            Me.BackColor = SystemColors.Control
            pnlBottom.BackColor = SystemColors.Control
            pnlBottom.Visible = True
        Else
            If ComponentData.OutputData.IsThereOutput And FORMGraph.GraphExists Then
                pnlTop.Visible = True
                pnlBottom.Visible = True
                ' The label's Tag is used as a Boolean that selects the taller bottom panel.
                If lblStacked.Tag Then
                    lblStacked.Visible = True
                    pnlBottom.Height = 100
                Else
                    pnlBottom.Height = 60
                    lblStacked.Visible = False
                End If

                Me.Padding = New Padding(0)
                pnlTop.Dock = DockStyle.None
                pnlTop.Top = 8
                pnlTop.Left = -1
                pnlTop.Width = Me.Width + 6
                ' For example, form height 600 and bottom panel 60 give a top panel of 600 + 5 - 8
                ' - 60 = 537, placed 8 pixels down.
                pnlTop.Height = Me.Height + 5 - 8 - pnlBottom.Height
                pnlBottom.Visible = True
                pnlBottom.BackColor = Color.White
                btnCancel.Visible = False
                btnClose.Visible = False
                Me.BackColor = FORMMDI.BackColor
            Else
                pnlTop.Visible = False
                pnlBottom.Visible = False
            End If
        End If
    End Sub

    Private Sub GraphFormattingForm_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ResizeMe()
    End Sub

    Private Sub TAB_Font_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)

        If Me.Modal Then Exit Sub
        Dim ctrl As Control = sender
        Dim rect As Rectangle = New Rectangle
        ' Only the last child's bounds survive the loop. With no children, rect stays empty and
        ' its width of 0 ends the paint.
        For Each lctrl As Control In ctrl.Controls
            rect = lctrl.Bounds
        Next

        If rect.Width = 0 Then Exit Sub

        ' An unnamed graphset gets the new colour, a changed format the edit colour, and otherwise
        ' the normal colour. The fill is 6 pixels larger than the child's bounds.
        If FORMGraph.GraphGraphset.Name = "" Then
            e.Graphics.FillRectangle(New SolidBrush(GraphHighlightcolorEditNew), 5, 5, rect.Width + 6, rect.Height + 6)
        Else
            If FORMGraph.GraphGraphset.ChangedFormat Then
                e.Graphics.FillRectangle(New SolidBrush(GraphHighlightcolorEdit), 5, 5, rect.Width + 6, rect.Height + 6)
            Else
                e.Graphics.FillRectangle(New SolidBrush(GraphHighlightcolor), 5, 5, rect.Width + 6, rect.Height + 6)
            End If
        End If


    End Sub

    Private Sub TAB_Specs_SelectedPageChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs)
        ResizeMe()
        ' The series editors are reloaded on each switch to their tab, so they reflect the current
        ' child graph.
        If e.Page Is Tab_Lines Then frmLines.SetSeries(FORMGraphChild.GRA_Data, Nothing)
        If e.Page Is tab_LinesbyKey Then
            If tab_LinesbyKey.PageVisible Then frmLinesKey.SetSeries(Nothing, Nothing)
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs)
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs)
        Me.Close()
    End Sub

    Private Sub chkAutoScaleX_CheckedChanged(ByVal sender As System.Object, ByVal e As EventArgs)
        txtMinX.Enabled = Not chkAutoScaleX.Checked
        txtMaxX.Enabled = Not chkAutoScaleX.Checked
        txtMajorX.Enabled = Not chkAutoScaleX.Checked
        UpdateGraph(sender)
        ' Only the X axis toggle also reformats stacked graphs.
        FORMGraphChild.FormatStackedGraphs()
    End Sub

    Private Sub chkAutoScaleY_CheckedChanged(ByVal sender As System.Object, ByVal e As EventArgs)
        txtMinY.Enabled = Not chkAutoScaleY.Checked
        txtMaxY.Enabled = Not chkAutoScaleY.Checked
        txtMajorY.Enabled = Not chkAutoScaleY.Checked
        UpdateGraph(sender)
    End Sub

    Private Sub chkAutoScaleY2_CheckedChanged(ByVal sender As System.Object, ByVal e As EventArgs)
        txtMinY2.Enabled = Not chkAutoScaleY2.Checked
        txtMaxY2.Enabled = Not chkAutoScaleY2.Checked
        txtMajorY2.Enabled = Not chkAutoScaleY2.Checked
        UpdateGraph(sender)
    End Sub

    Private Sub cmb_Graph_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs)
        e.DrawBackground()
        If e.Index = -1 Then Exit Sub 'combo not loaded yet, just get out of Sub
        Dim Item As String
        Item = cmb_Graph.Items(e.Index)

        ' Items holding character code 20 are drawn as two columns split at that character.
        If Item.Contains(Convert.ToChar(20)) Then

            Dim Num1 As String = Item.Split(Convert.ToChar(20))(0)
            Dim Num2 As String = Item.Split(Convert.ToChar(20))(1)


            Dim start As Integer
            Dim sepX As Integer
            Dim finish As Integer
            start = e.Bounds.Location.X
            finish = start + e.Bounds.Width
            ' The / result is rounded into an Integer. For example, bounds X 0 and width 201 give
            ' 100.5, which rounds to 100.
            sepX = (finish - start) / 2
            Dim y As Integer
            Dim ymax As Integer
            y = e.Bounds.Location.Y
            ymax = y + e.Bounds.Height


            TextRenderer.DrawText(e.Graphics, Num1, e.Font, New Point(start, y), e.ForeColor)
            e.Graphics.DrawLine(SystemPens.ButtonFace, sepX, y, sepX, ymax)
            TextRenderer.DrawText(e.Graphics, Num2, e.Font, New Point(sepX + 5, y), e.ForeColor, TextFormatFlags.Default)

            e.DrawFocusRectangle()
        End If

    End Sub

    Private Sub cmb_Graph_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        If loading Then Exit Sub

        ' The first Graph_UC whose Tag matches the selected text becomes the child graph. Other
        ' controls are checked against the main graph form's Tag instead, and reInit refreshes the
        ' form from that graph.
        For Each var As Control In FORMGraph.pnlMultiGraph.Controls
            If TypeOf var Is Graph_UC Then
                If var.Tag.ToString = cmb_Graph.SelectedItem.ToString Then
                    Call Graph.SetGraphFormChild(var)
                    reInit()
                    Exit Sub
                End If
            Else
                If FORMGraph.Tag = cmb_Graph.SelectedItem.ToString Then
                    Call Graph.SetGraphFormChild(FORMGraph)
                    reInit()
                    Exit Sub
                End If
            End If
        Next

    End Sub

#Region "   Highlite Code"
    ''' <summary>
    ''' Stops flashing and restores the default backgrounds. It also hides the child graph's format
    ''' label.
    ''' </summary>
    Friend Sub TimHighliteStop()
        TimHighlite.Stop()
        FORMGraphChild.GRA_Data.BackColor = Color.White
        Panel1.BackColor = SystemColors.Control
        FORMGraphChild.lblFormat.Visible = False
    End Sub

    Private Sub TimHighlite_Tick(ByVal sender As Object, ByVal e As EventArgs)
        ' Timecount is only incremented here, so it must be zeroed before the timer starts for the
        ' six-tick limit to hold.
        Timecount += 1
        ' Colours toggle only when the form is visible and there is more than one graph to pick
        ' from.
        If Me.Visible And Me.cmb_Graph.Items.Count > 1 Then
            If cmb_Graph.BackColor = hiliteColor Then
                cmb_Graph.BackColor = Color.White
                FORMGraphChild.lblFormat.BackColor = Color.White
            Else
                cmb_Graph.BackColor = hiliteColor
                FORMGraphChild.lblFormat.BackColor = hiliteColor
            End If
        End If
        ' After six ticks the timer stops and leaves both controls in the highlight colour,
        ' whatever the last toggle was.
        If Timecount >= 6 Then
            TimHighlite.Stop()
            cmb_Graph.BackColor = hiliteColor
            FORMGraphChild.lblFormat.BackColor = hiliteColor
        End If
    End Sub

#End Region
    Private Sub txtHeader_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

End Class
