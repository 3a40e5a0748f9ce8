' Keeps a graph-formatting dialog and the active graph, FORMGraphChild, in step. Edits in the text
' boxes, font-size trackbars and autoscale checkboxes all go through UpdateGraph, which applies at
' most one setting per call and then refreshes the size labels. The Return-key, text-change,
' mouse-up and plus/minus handlers then call FormatStackedGraphs. The shared loading flag silences
' UpdateGraph and the text handler while the form fills its own controls. Load embeds two
' series-format forms in tab pages, and reInit, reInitAll and LoadCombo reload the data, fill the
' graph selector and choose which title and X-axis panels show for the chosen graph.
Partial Class GraphFormat_Form
    Inherits System.Windows.Forms.Form

    Public Sub UpdateGraph(ctrl As Control)
        ' With On Error Resume Next, a failing statement is skipped and the next one runs, for
        ' example a title case whose axis Tag is Nothing. The method therefore never throws to its
        ' caller.
        On Error Resume Next
        Dim i As Integer
        Dim addrange As Boolean
        ' Exits while loading, so values the form writes into its own controls are not sent back
        ' to the graph.
        If loading Then
            Exit Sub
        End If

        Dim S As String = If(ctrl Is Nothing, "", ctrl.Name)

        ' Select Case runs only the first matching branch, so each call applies at most one
        ' setting, and an empty name lands in the header case. A name that matches no case changes
        ' nothing but still refreshes the size labels below.
        Select Case ctrl.Name
            Case txtHeader.Name, ""
                ' Only the first header line is edited here, and the text from the first CrLf
                ' onward is kept. A header "Old" CrLf "Sub" with txtHeader "New" becomes "New"
                ' CrLf "Sub".
                If FORMGraphChild.GraphHeader.Text.Contains(ControlChars.CrLf) Then
                    FORMGraphChild.GraphHeader.Text = txtHeader.Text & FORMGraphChild.GraphHeader.Text.Substring(FORMGraphChild.GraphHeader.Text.IndexOf(ControlChars.CrLf))
                Else
                    FORMGraphChild.GraphHeader.Text = txtHeader.Text
                End If
            Case txtY.Name, ""
                ' The axis title is the trimmed box text, a space, then the axis Tag text. For box
                ' "Flow  " and Tag "(cfs)", the title is "Flow (cfs)".
                FORMGraphChild.GraphAxisY.Title.Text = txtY.Text.Trim & " " & FORMGraphChild.GraphAxisY.Tag.ToString
            Case txtX.Name, ""
                FORMGraphChild.GraphAxisX.Title.Text = txtX.Text.Trim & " " & FORMGraphChild.GraphAxisX.Tag.ToString
            Case txtY2.Name, ""
                FORMGraphChild.GraphAxisY2.Title.Text = txtY2.Text.Trim & " " & FORMGraphChild.GraphAxisY2.Tag.ToString
            Case tbHHeader.Name, ""
                ' FontMatches compares against a regular-style font of the same family, so a bold
                ' or italic title never matches and is rebuilt even at an unchanged size. The
                ' rebuilt font keeps the current family and style.
                If Not FontMatches(FORMGraphChild.GraphHeader.Font, tbHHeader.Value) Then
                    FORMGraphChild.GraphSetFonts(Graph_UC.GraphAreaEnum.Header, New Font(FORMGraphChild.GraphHeader.Font.FontFamily, tbHHeader.Value, FORMGraphChild.GraphHeader.Font.Style))
                End If
            Case tbHX.Name, ""
                If Not FontMatches(FORMGraphChild.GraphAxisX.Title.Font, tbHX.Value) Then
                    FORMGraphChild.GraphSetFonts(Graph_UC.GraphAreaEnum.XAxis, New Font(FORMGraphChild.GraphAxisX.Title.Font.FontFamily, tbHX.Value, FORMGraphChild.GraphAxisX.Title.Font.Style))
                End If
            Case tbHY.Name, ""
                If Not FontMatches(FORMGraphChild.GraphAxisY.Title.Font, tbHY.Value) Then
                    FORMGraphChild.GraphSetFonts(Graph_UC.GraphAreaEnum.YAxis, New Font(FORMGraphChild.GraphAxisY.Title.Font.FontFamily, tbHY.Value, FORMGraphChild.GraphAxisY.Title.Font.Style))
                End If
            Case tbHY2.Name, ""
                If Not FontMatches(FORMGraphChild.GraphAxisY2.Title.Font, tbHY2.Value) Then
                    FORMGraphChild.GraphSetFonts(Graph_UC.GraphAreaEnum.YAxis2, New Font(FORMGraphChild.GraphAxisY2.Title.Font.FontFamily, tbHY2.Value, FORMGraphChild.GraphAxisY2.Title.Font.Style))
                End If
            Case tbL.Name, ""
                ' The legend test rounds the point size instead. A 9.75 pt legend gives CInt 10,
                ' so a trackbar value of 10 leaves it untouched.
                If CInt(FORMGraphChild.GRA_Data.Legend.Font.SizeInPoints) <> tbL.Value Then
                    FORMGraphChild.GraphSetFonts(Graph_UC.GraphAreaEnum.Legend, New Font(FORMGraphChild.GRA_Data.Legend.Font.FontFamily, tbL.Value, FORMGraphChild.GRA_Data.Legend.Font.Style))
                End If
            Case txtMaxX.Name
                ' Val reads the leading number and ignores the rest, so "12abc" gives 12 and an
                ' empty box gives 0. addrange marks that the visual ranges are reset after the
                ' Select.
                FORMGraphChild.GraphAxisX.WholeRange.MaxValue = Val(txtMaxX.Text)
                addrange = True
            Case txtMinX.Name
                FORMGraphChild.GraphAxisX.WholeRange.MinValue = Val(txtMinX.Text)
                addrange = True
            Case txtMaxY.Name
                FORMGraphChild.GraphAxisY.WholeRange.MaxValue = Val(txtMaxY.Text)
                addrange = True
            Case txtMinY.Name
                FORMGraphChild.GraphAxisY.WholeRange.MinValue = Val(txtMinY.Text)
                addrange = True
            Case txtMaxY2.Name
                FORMGraphChild.GraphAxisY2.WholeRange.MaxValue = Val(txtMaxY2.Text)
                addrange = True
            Case txtMinY2.Name
                FORMGraphChild.GraphAxisY2.WholeRange.MinValue = Val(txtMinY2.Text)
                addrange = True
            Case txtMajorX.Name
                ' A zero or unparsable spacing is replaced by 1, so the grid spacing is never
                ' zero.
                FORMGraphChild.GraphAxisX.NumericScaleOptions.GridSpacing = If(Val(txtMajorX.Text) = 0, 1, Val(txtMajorX.Text))
                addrange = True
            Case txtMinorX.Name
                ' Minor boxes set a tick count rather than a spacing. CInt rounds the Val result,
                ' so "2.6" gives 3.
                FORMGraphChild.GraphAxisTickCountSet(Graph_UC.GraphAreaEnum.XAxis, CInt(Val(txtMinorX.Text)))
                addrange = True
            Case txtMajorY.Name
                FORMGraphChild.GraphAxisY.NumericScaleOptions.GridSpacing = If(Val(txtMajorY.Text) = 0, 1, Val(txtMajorY.Text))
                addrange = True
            Case txtMinorY.Name
                FORMGraphChild.GraphAxisTickCountSet(Graph_UC.GraphAreaEnum.YAxis, CInt(Val(txtMinorY.Text)))
                addrange = True
            Case txtMajorY2.Name
                FORMGraphChild.GraphAxisY2.NumericScaleOptions.GridSpacing = If(Val(txtMajorY2.Text) = 0, 1, Val(txtMajorY2.Text))
                addrange = True
            Case txtMinorY2.Name
                FORMGraphChild.GraphAxisTickCountSet(Graph_UC.GraphAreaEnum.YAxis2, CInt(Val(txtMinorY2.Text)))
                addrange = True
            Case chkAutoScaleX.Name
                If chkAutoScaleX.Checked Then
                    ' loading is raised while the range boxes are refilled, so the text handler
                    ' and UpdateGraph do not feed the reset values back as manual ranges. It is
                    ' cleared before the flags are stored.
                    loading = True
                    ' GraphReset recomputes the X scale, and the boxes then show the resulting
                    ' min, max and spacing. Unchecking skips this block and keeps the current
                    ' range.
                    FORMGraphChild.GraphReset(Graph_UC.GraphAreaEnum.XAxisScale)
                    txtMinX.Text = CStr(FORMGraphChild.GraphAxisX.WholeRange.MinValue)
                    txtMaxX.Text = CStr(FORMGraphChild.GraphAxisX.WholeRange.MaxValue)
                    txtMajorX.Text = CStr(FORMGraphChild.GraphAxisX.NumericScaleOptions.GridSpacing)
                    loading = False
                End If
                ' The autoscale flag is stored in two places: the graph set's format and the child
                ' graph itself.
                FORMGraphChild.GraphGraphset.Format.AutoScaleX = chkAutoScaleX.Checked
                FORMGraphChild.AutoScaleX = chkAutoScaleX.Checked
            Case chkAutoScaleY.Name
                If chkAutoScaleY.Checked Then
                    loading = True
                    FORMGraphChild.GraphReset(Graph_UC.GraphAreaEnum.YAxisScale)
                    txtMinY.Text = CStr(FORMGraphChild.GraphAxisY.WholeRange.MinValue)
                    txtMaxY.Text = CStr(FORMGraphChild.GraphAxisY.WholeRange.MaxValue)
                    txtMajorY.Text = CStr(FORMGraphChild.GraphAxisY.NumericScaleOptions.GridSpacing)
                    loading = False
                End If
                FORMGraphChild.GraphGraphset.Format.AutoScaleY = chkAutoScaleY.Checked
                FORMGraphChild.AutoScaleY = chkAutoScaleY.Checked
            Case chkAutoScaleY2.Name
                If chkAutoScaleY2.Checked Then
                    loading = True
                    FORMGraphChild.GraphReset(Graph_UC.GraphAreaEnum.Yaxis2Scale)
                    txtMinY2.Text = CStr(FORMGraphChild.GraphAxisY2.WholeRange.MinValue)
                    txtMaxY2.Text = CStr(FORMGraphChild.GraphAxisY2.WholeRange.MaxValue)
                    txtMajorY2.Text = CStr(FORMGraphChild.GraphAxisY2.NumericScaleOptions.GridSpacing)
                    loading = False
                End If
                FORMGraphChild.GraphGraphset.Format.AutoScaleY2 = chkAutoScaleY2.Checked
                FORMGraphChild.AutoScaleY2 = chkAutoScaleY2.Checked
        End Select

        ' The labels are refreshed on every call that loading did not cut off, even when no branch
        ' matched.
        Me.lH.Text = CStr(FORMGraphChild.GraphHeader.Font.SizeInPoints)
        Me.lYL.Text = CStr(FORMGraphChild.GraphAxisY.Title.Font.SizeInPoints)
        Me.lX.Text = CStr(FORMGraphChild.GraphAxisX.Title.Font.SizeInPoints)
        Me.lYR.Text = CStr(FORMGraphChild.GraphAxisY2.Title.Font.SizeInPoints)
        Me.lL.Text = CStr(FORMGraphChild.GRA_Data.Legend.Font.SizeInPoints)
        ' Only the X and Y visual ranges go back to automatic after a range, spacing or tick edit.
        ' The Y2 visual range is left as it is.
        If addrange Then
            FORMGraphChild.GraphAxisX.VisualRange.Auto = True
            FORMGraphChild.GraphAxisY.VisualRange.Auto = True
        End If
        i = 0
        On Error Resume Next
    End Sub

    ''' <summary>
    ''' Builds a throwaway comparison font of the given size in the current family, with default
    ''' style and point units, and disposes it on exit. Font.Equals also checks style and unit, so
    ''' only a regular, point-sized font of exactly that size matches.
    ''' </summary>
    Private Function FontMatches(current As Font, size As Integer) As Boolean
        Using cmp As New Font(current.FontFamily, size)
            Return current.Equals(cmp)
        End Using
    End Function

    Private Sub tbAll_Scroll(sender As Object, e As System.Windows.Forms.ScrollEventArgs)
        ' Master trackbar: its change is added to all five size bars, each clamped by SetValue.
        ' Moving it from 10 to 12 raises a header at 14 to 16, while a bar already at its Maximum
        ' stays there. Each SetValue already calls UpdateGraph for its own bar, and the last call
        ' passes the master bar itself.
        Dim dif As Integer = e.NewValue - e.OldValue

        SetValue(tbHHeader, tbHHeader.Value + dif)
        SetValue(tbHX, tbHX.Value + dif)
        SetValue(tbHY, tbHY.Value + dif)
        SetValue(tbHY2, tbHY2.Value + dif)
        SetValue(tbL, tbL.Value + dif)
        UpdateGraph(CType(sender, Control))
    End Sub

    Private Sub btnMinus_Click(sender As System.Object, e As System.EventArgs)
        ' Steps every size bar down one point. SetValue clamps each bar and applies it to the
        ' graph, and the stacked graphs are reformatted once at the end.
        SetValue(tbHHeader, tbHHeader.Value - 1)
        SetValue(tbHX, tbHX.Value - 1)
        SetValue(tbHY, tbHY.Value - 1)
        SetValue(tbHY2, tbHY2.Value - 1)
        SetValue(tbL, tbL.Value - 1)
        FORMGraphChild.FormatStackedGraphs()
    End Sub

    Private Sub btnPlus_Click(sender As System.Object, e As System.EventArgs)
        ' Mirror of btnMinus_Click, one point up, clamped at each bar's Maximum.
        SetValue(tbHHeader, tbHHeader.Value + 1)
        SetValue(tbHX, tbHX.Value + 1)
        SetValue(tbHY, tbHY.Value + 1)
        SetValue(tbHY2, tbHY2.Value + 1)
        SetValue(tbL, tbL.Value + 1)
        FORMGraphChild.FormatStackedGraphs()
    End Sub

    ''' <summary>
    ''' A value outside Minimum..Maximum is clamped to the nearest end. UpdateGraph is then called
    ''' in every case.
    ''' </summary>
    Sub SetValue(tb As AFTTrackBar, value As Integer)
        If value < tb.Minimum Then
            tb.Value = tb.Minimum
        ElseIf value > tb.Maximum Then
            tb.Value = tb.Maximum
        Else
            tb.Value = value
        End If
        UpdateGraph(tb)
    End Sub

    Private Sub tbHHeader_Scroll(sender As Object, e As System.EventArgs)
        ' Applies the size live while dragging. The stacked-graph reformat waits for MouseUp, so
        ' it runs once per drag rather than on each scroll step.
        UpdateGraph(CType(sender, Control))
    End Sub

    Private Sub tbHHeader_MouseUp(sender As Object, e As System.EventArgs)
        FORMGraphChild.FormatStackedGraphs()
    End Sub

    Private Sub txtHeader_KeyDown(sender As Object, e As KeyEventArgs)
        ' Return reapplies the box and reformats the stacked graphs even when the text has not
        ' changed since the last TextChanged.
        If e.KeyCode = Keys.Return Then
            UpdateGraph(CType(sender, Control))
            FORMGraphChild.FormatStackedGraphs()
        End If
    End Sub

    ''' <summary>
    ''' Shared text handler; the sender's Name picks the setting that UpdateGraph applies.
    ''' </summary>
    Private Sub txtHeader_TextChanged(sender As System.Object, e As System.EventArgs)
        If loading Then
            Exit Sub
        End If
        ' A maximum typed below its minimum pulls the minimum down to it. Max "5" and min "8"
        ' leave both boxes at "5".
        If Val(txtMaxX.Text) < Val(txtMinX.Text) Then
            Me.txtMinX.Text = Me.txtMaxX.Text
        End If
        If Val(txtMaxY.Text) < Val(txtMinY.Text) Then
            Me.txtMinY.Text = Me.txtMaxY.Text
        End If
        If Val(txtMaxY2.Text) < Val(txtMinY2.Text) Then
            Me.txtMinY2.Text = Me.txtMaxY2.Text
        End If

        Select Case DirectCast(sender, System.Windows.Forms.Control).Name
            ' For the numeric boxes, text that is not a number, such as an empty box during
            ' typing, stops here, so the graph keeps its previous value. Header and title boxes
            ' pass straight through.
            Case txtMajorX.Name, txtMajorY.Name, txtMajorY2.Name, txtMaxX.Name, txtMaxY.Name, txtMaxY2.Name, txtMinorX.Name, txtMinorY.Name, txtMinorY2.Name, txtMinX.Name, txtMinY.Name, txtMinY2.Name
                Dim p As String = DirectCast(sender, TextBox).Text
                If Not IsNumeric(p) Then
                    Exit Sub
                End If
        End Select

        UpdateGraph(CType(sender, Control))
        FORMGraphChild.FormatStackedGraphs()
    End Sub

    Private Sub GraphFormattingForm_BackColorChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub GraphFormattingForm_Deactivate(sender As System.Object, e As System.EventArgs)

    End Sub


    Private Sub GraphFormattingForm_Load(sender As System.Object, e As System.EventArgs)
        ' loading stays raised through the setup and is cleared only in reInit's visible branch.
        loading = True
        Me.BackColor = FORMMenus.MDIBackColor

        BTN_AppDefaults.Text = AppName.Trim & " &Default"

        CommonControls.SetFonts(Me)
        ResizeMe()
        ' Each series form is hosted as a borderless child control filling its tab page, with its
        ' own OK and Cancel buttons hidden.
        frmLines = New GraphFormatSeries_Form()
        frmLines.TopLevel = False
        frmLines.Dock = DockStyle.Fill
        frmLines.FormBorderStyle = FormBorderStyle.None
        frmLines.btnOK.Visible = False
        frmLines.BtnCancel.Visible = False
        Tab_Lines.Controls.Add(frmLines)
        frmLines.Show()
        frmLinesKey = New GraphFormatSeries_Form()
        frmLinesKey.TopLevel = False
        frmLinesKey.Dock = DockStyle.Fill
        frmLinesKey.FormBorderStyle = FormBorderStyle.None
        frmLinesKey.btnOK.Visible = False
        frmLinesKey.BtnCancel.Visible = False
        tab_LinesbyKey.Controls.Add(frmLinesKey)
        frmLinesKey.Show()

        reInit()
    End Sub

    Public Sub reInit()
        ' Data is reloaded only while the form is shown; ResizeMe runs either way.
        If Me.Visible Then
            loading = True
            GetData()
            ' The series tab gets the child's data. The by-key tab is refreshed, with no data,
            ' only when its page is visible.
            frmLines.SetSeries(FORMGraphChild.GRA_Data, Nothing)
            If tab_LinesbyKey.PageVisible Then
                frmLinesKey.SetSeries(Nothing, Nothing)
            End If
            ' loading is set again so it is true across LoadCombo whatever state the SetSeries
            ' calls left it in. It is cleared after the tab repaint requests.
            loading = True
            LoadCombo()

            TAB_Font.Invalidate()
            Tab_Lines.Invalidate()

            loading = False
        End If
        ResizeMe()
    End Sub

    Public Sub LoadCombo()
        ' Graph_UC controls are inserted at index 0, which reverses the panel order, and the main
        ' graph's Tag is appended last. Panel controls A, B give items B, A, main.
        Me.cmb_Graph.Items.Clear()
        For Each cc As Control In FORMGraph.pnlMultiGraph.Controls
            If TypeOf cc Is Graph_UC Then
                Me.cmb_Graph.Items.Insert(0, cc.Tag)
            End If

        Next
        Me.cmb_Graph.Items.Add(FORMGraph.Tag)

        ' Selects the item equal to the active child's Tag. The selector panel shows only when at
        ' least one stacked graph is listed besides the main one.
        Me.cmb_Graph.SelectedItem = FORMGraphChild.Tag
        If Me.cmb_Graph.Items.Count <= 1 Then
            Panel1.Visible = False
        Else
            Panel1.Visible = True
        End If
        SetVisibleControls()
    End Sub

    Public Sub SetVisibleControls()

        ' Or evaluates both sides. With a single item or no selection, every title and X-axis
        ' panel is shown.
        If cmb_Graph.Items.Count <= 1 Or cmb_Graph.SelectedIndex = -1 Then

            pnlTitle.Visible = True
            lblTitle.Visible = True
            lblX.Visible = True
            pnlX.Visible = True
            lblXScale.Visible = True
            pnlXScale.Visible = True

        Else
            ' Contains is case-sensitive and "Bottom" is tested first, so a name holding both
            ' words counts as bottom. A bottom graph keeps the X axis but hides the title, a top
            ' graph does the reverse, and any other graph hides both.
            If cmb_Graph.SelectedItem.ToString.Contains("Bottom") Then
                'hide header - show bottom axis
                pnlTitle.Visible = False
                lblTitle.Visible = False
                lblX.Visible = True
                pnlX.Visible = True
                lblXScale.Visible = True
                pnlXScale.Visible = True
            ElseIf cmb_Graph.SelectedItem.ToString.Contains("Top") Then
                pnlTitle.Visible = True
                lblTitle.Visible = True
                lblX.Visible = False
                pnlX.Visible = False
                lblXScale.Visible = False
                pnlXScale.Visible = False
            Else
                pnlTitle.Visible = False
                lblTitle.Visible = False
                lblX.Visible = False
                pnlX.Visible = False
                lblXScale.Visible = False
                pnlXScale.Visible = False
            End If
        End If
        ' Timecount restarts at zero each time TimHighlite is started. PerformLayout then reflows
        ' the table after the visibility changes.
        Me.Timecount = 0
        Me.TimHighlite.Start()
        Me.AftTableLayout1.PerformLayout()
    End Sub
    Friend Property Timecount As Integer
    ''' <summary>
    ''' Unlike reInit, this runs whether or not the form is visible. It also tolerates frmLines or
    ''' frmLinesKey being Nothing, as they are before Load creates them.
    ''' </summary>
    Public Sub reInitAll()
        loading = True
        GetData()

        ' Any exception from reloading is swallowed. loading is cleared again after the Try, so a
        ' failure cannot leave UpdateGraph silenced.
        Try
            If frmLines Is Nothing Then

            Else
                frmLines.SetSeries(FORMGraphChild.GRA_Data, Nothing)
            End If

            If frmLinesKey Is Nothing Then

            Else
                If tab_LinesbyKey.PageVisible Then
                    frmLinesKey.SetSeries(Nothing, Nothing)
                End If
            End If
            loading = True
            LoadCombo()
            TAB_Font.Invalidate()
            Tab_Lines.Invalidate()
            loading = False

        Catch ex As Exception
        End Try
        loading = False
        ResizeMe()
    End Sub


End Class
