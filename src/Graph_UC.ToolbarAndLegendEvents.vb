' Handles the chart's mouse, toolbar and legend-option events for this graph control. The mouse
' wheel picks an axis from a hit test or from the pointer's position, then narrows or widens that
' axis around its centre; X changes are passed on to stacked graphs, while Y changes stay local. A
' right click over a junction label opens a popup whose item hides that junction's labels. A
' checklist dialog maps junction numbers back to label positions. Most option handlers apply a
' setting to every graph from GetGraphs and then call ClickReset, which redraws the junction
' series, checks for changes and reformats the stacked graphs, in that order. Clicking the error
' tree builds a help text from the first ten characters of the top-level message and shows it in
' an info form.
Partial Class Graph_UC
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Zooms one axis by a tenth of its current visible span, split evenly between the two ends.
    ''' For example, an X range of 0..100 gives a chunk of 10: scrolling with a negative delta
    ''' widens it to -5..105, and scrolling with a positive delta narrows it to 5..95.
    ''' </summary>
    Private Sub GRA_Data_MouseWheel(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles GRA_Data.MouseWheel
        Dim hitInfo As DevExpress.XtraCharts.ChartHitInfo = GRA_Data.CalcHitInfo(e.Location, True)
        ' Stays empty unless a case below names an axis; an empty name means the wheel does
        ' nothing.
        Dim AxisName As String = ""

        ' The hit-test codes listed with no action deliberately leave AxisName empty, so the wheel
        ' has no effect over those chart parts.
        Select Case hitInfo.HitTest
            Case CType(14, DevExpress.XtraCharts.ChartHitTest)
                'Do Nothing
            Case CType(3, DevExpress.XtraCharts.ChartHitTest)
                ' For an axis hit, the axis object's string form decides: containing "X" means the
                ' X axis, and anything else falls back to the primary Y axis.
                If hitInfo.HitObject.ToString.Contains("X") Then
                    AxisName = "X"
                Else
                    AxisName = "Y"
                End If
            Case CType(2, DevExpress.XtraCharts.ChartHitTest)
                'do nothing
            Case CType(6, DevExpress.XtraCharts.ChartHitTest)
                'do nothing
            Case CType(7, DevExpress.XtraCharts.ChartHitTest)
                'does nothing
            Case CType(8, DevExpress.XtraCharts.ChartHitTest)
                'does nothing
            Case CType(5, DevExpress.XtraCharts.ChartHitTest)
                'does nothing
            Case Else
                ' When nothing specific was hit, a 100-pixel band decides. Near the left maps to
                ' Y, near the right maps to Y only when the secondary Y axis has a title, and near
                ' the bottom maps to X. The checks run in that order, so a bottom-left corner
                ' counts as Y.
                If e.X < (GRA_Data.Left + 100) Then
                    AxisName = "Y"
                ElseIf e.X > (GRA_Data.Width - 100) And GraphAxisY2.Title.Text <> "" Then
                    AxisName = "Y"
                ElseIf e.Y > (GRA_Data.Height - 100) Then
                    AxisName = "X"
                End If
        End Select

        'Define Axis
        If AxisName = "X" Then
            Dim whole As Double = GraphAxisX.VisualRange.MaxValue - GraphAxisX.VisualRange.MinValue
            Dim chunk As Double = whole / 10.0

            ' A negative delta (wheel turned toward the user) widens the range, which zooms out; a
            ' positive delta narrows it.
            If e.Delta < 0 Then 'Under
                GraphAxisX.VisualRange.MaxValue = GraphAxisX.VisualRange.MaxValue + chunk / 2.0
                GraphAxisX.VisualRange.MinValue = GraphAxisX.VisualRange.MinValue - chunk / 2.0
            Else
                GraphAxisX.VisualRange.MaxValue = GraphAxisX.VisualRange.MaxValue - chunk / 2.0
                GraphAxisX.VisualRange.MinValue = GraphAxisX.VisualRange.MinValue + chunk / 2.0
            End If

            ' The comparison is exact, so it only matches when the steps land precisely on the
            ' whole range. In that case X auto-ranging is turned back on for every graph, not just
            ' this one.
            If GraphAxisX.WholeRange.MaxValue = GraphAxisX.VisualRange.MaxValue And
                    GraphAxisX.WholeRange.MinValue = GraphAxisX.VisualRange.MinValue Then
                'All graphs must be zoomed out to Auto
                For Each g As Graph_UC In GetGraphs()
                    g.GraphAxisX.Range.Auto = True
                Next
            End If

            ' An auto range needs nothing more. Otherwise the manual range is flagged and copied
            ' to the stacked graphs, keeping their X axes aligned.
            If GraphAxisX.Range.Auto Then
            Else
                RangeChanged = True
                ZoomStackedGraphs()
            End If

        ElseIf AxisName = "Y" Then
            ' Same tenth-of-span arithmetic as the X branch, but it applies only to this graph's
            ' primary Y axis.
            Dim whole As Double = GraphAxisY.VisualRange.MaxValue - GraphAxisY.VisualRange.MinValue
            Dim chunk As Double = whole / 10.0

            If e.Delta < 0 Then 'Under
                GraphAxisY.VisualRange.MaxValue = GraphAxisY.VisualRange.MaxValue + chunk / 2.0
                GraphAxisY.VisualRange.MinValue = GraphAxisY.VisualRange.MinValue - chunk / 2.0
            Else
                GraphAxisY.VisualRange.MaxValue = GraphAxisY.VisualRange.MaxValue - chunk / 2.0
                GraphAxisY.VisualRange.MinValue = GraphAxisY.VisualRange.MinValue + chunk / 2.0
            End If

            If GraphAxisY.WholeRange.MaxValue = GraphAxisY.VisualRange.MaxValue And
                    GraphAxisY.WholeRange.MinValue = GraphAxisY.VisualRange.MinValue Then
                ' Unlike X, returning to the whole range re-enables auto only on this graph's Y
                ' axis.
                GraphAxisY.Range.Auto = True
            End If

            If GraphAxisY.Range.Auto Then
                ' Once back on auto, Zoom100 restores the full view; a manual Y range only sets
                ' the RangeChanged flag.
                Zoom100()
            Else
                RangeChanged = True
            End If
        End If
    End Sub

    Private Sub tb_gr_AddToPFATable_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tb_gr_AddToPFATable.ItemClick

    End Sub

    ''' <summary>
    ''' Returns (pipe number, section, point index) for the series holding pt. The series tag is
    ''' upper-cased and split on spaces, and needs at least two words. For example, "p12 s3" gives
    ''' pipe 12 and section 3. If no series contains the point, all three values stay 0.
    ''' </summary>
    Public Function FindPipeSectionForPoint(pt As DevExpress.XtraCharts.SeriesPoint) As Tuple(Of Integer, Integer, Integer)

        Dim tempPipeIdx As Integer
        Dim tempPipeSectionIdx As Integer
        Dim tempPointIdx As Integer

        For Each ser As DevExpress.XtraCharts.Series In GRA_Data.Series
            If ser.Points.Contains(pt) Then
                tempPointIdx = ser.Points.IndexOf(pt)
                Dim cmprs As String() = ser.Tag.ToString.ToUpper.Split(" "c)
                ' The first word, minus its "P", is a pipe number, not an array position;
                ' PipeIndexFromTag converts it before PipeObj is read.
                tempPipeIdx = CInt(cmprs(0).Replace("P", ""))
                ' INLET maps to section 0, and OUTLET maps to the pipe's NSections, so the outlet
                ' sits one past the last interior section index when sections start at 0. Any
                ' other word must be "S" followed by a number.
                If cmprs(1).Trim = "INLET" Then
                    tempPipeSectionIdx = 0
                ElseIf cmprs(1).Trim = "OUTLET" Then
                    tempPipeSectionIdx = PipeObj(PipeIndexFromTag(tempPipeIdx)).NSections
                Else
                    tempPipeSectionIdx = CInt(cmprs(1).Trim.Replace("S", ""))
                End If
                Exit For
            End If
        Next

        Return New Tuple(Of Integer, Integer, Integer)(tempPipeIdx, tempPipeSectionIdx, tempPointIdx)

    End Function

    Private Sub tb_gr_RemoveFromPFATable_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tb_gr_RemoveFromPFATable.ItemClick

    End Sub

    Private Sub tb_gr_GenerationDetails_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tb_gr_GenerationDetails.ItemClick
        Dim frm As New General_Info_Form
        ' vbCrLf is listed before the single-character breaks so that a CR LF pair splits as one
        ' line break instead of leaving an empty line between the two characters.
        Dim strarr() As String = GenerationDetails.Split(New String() {vbCrLf, vbCr, vbLf}, StringSplitOptions.None)
        frm.Text = "Graph Data Generation Details"
        frm.BTN_Help.Visible = False
        ' The last argument is the index of the final line, hence Length - 1.
        frm.ShowDataWithArray(0, 0, strarr, strarr.Length - 1)
        frm.ShowDialog()

    End Sub

    Public Sub Export(graph As DevExpress.XtraCharts.ChartControl, filepath As String)

    End Sub

    ''' <summary>
    ''' For simple graphs, alternates legend text colour by scenario. For multi-scenario graphs,
    ''' highlights the current scenario's series in blue.
    ''' </summary>
    Private Sub GRA_Data_CustomDrawSeries(sender As Object, e As DevExpress.XtraCharts.CustomDrawSeriesEventArgs) Handles GRA_Data.CustomDrawSeries

        If GraphGraphset.GraphType = GraphData_Form.formusageEnum.SimpleGraph Then
            ' The counter is reset when the first series draws. This assumes series are drawn in
            ' collection order, so the count for later series builds up during one redraw.
            If e.Series Is GRA_Data.Series(0) Then
                CurrentScenarioIndex = 0
                CurrentScenario = ""
            End If
            ' Untagged series keep the default legend colour and do not advance the scenario
            ' counter.
            If e.Series.Tag Is Nothing Then Return
            Dim TagConts As String = e.Series.Tag.ToString
            ' The scenario is the tag text before " - ". Each change of prefix advances the index,
            ' and Mod 2 alternates between the first two ScenarioColors. For example, tags "A -
            ' x", "A - y", "B - x" give indices 1, 1, 2 and colours 1, 1, 0.
            If TagConts.Contains(" - ") Then
                Dim jus As String = TagConts.Substring(0, TagConts.IndexOf(" - "))
                If CurrentScenario <> jus Then
                    CurrentScenario = jus
                    CurrentScenarioIndex += 1
                End If
                e.LegendTextColor = ScenarioColors(CurrentScenarioIndex Mod 2)
            End If
        Else
            ' With only one scenario present, legend colours are left untouched.
            If ScenarioIDXsExisting.Count > 1 Then
                If e.Series.ShowInLegend Then
                    If SeriesScenarioIDX.ContainsKey(GRA_Data.Series.IndexOf(e.Series)) Then
                        ' Blue only when the series maps to the currently loaded scenario and
                        ' highlighting is checked; both conditions are evaluated because And does
                        ' not short-circuit.
                        If SeriesScenarioIDX(GRA_Data.Series.IndexOf(e.Series)) = ComponentData.ScenarioMgr.CurrentNumber And chkHiLiteScenarioPath.Checked Then
                            e.LegendTextColor = Color.Blue
                        Else
                            e.LegendTextColor = Color.Black
                        End If
                    Else
                        e.LegendTextColor = Color.Black
                    End If
                End If
            End If
        End If

    End Sub


    Private Sub GRA_Data_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles GRA_Data.MouseClick

        ' Stops the right-button timer first. An empty TimerRightMouseDownIdx means no junction
        ' label was identified while the button was held, so no menu is shown.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            'Did a juction label generation time out? Yes show right click menu
            'no do nothing

            TimerRightMouseDown.Stop()

            If TimerRightMouseDownIdx = "" Then Exit Sub

            For i As Integer = 0 To JCTrects.Count - 1
                Dim cJCTr = JCTrects(i)
                ' The first label rectangle containing the click wins. A blank label ends the
                ' search without a menu.
                If cJCTr.rect.Contains(e.Location) Then

                    If cJCTr.text.Trim = "" Then Exit For

                    Dim z As Point = Cursor.Position
                    ' The junction tag is stored on the menu item so its click handler knows which
                    ' junction to hide. The popup is offset 16 pixels right of the cursor.
                    tb_gr_RemoveJunctionLabel.UserData = TimerRightMouseDownIdx
                    cmJunctionsi.ShowPopup(New Point(Cursor.Position.X + 16, Cursor.Position.Y))
                    Exit For
                End If
            Next

        End If

    End Sub

    Private Sub cmJunctionsi_CloseUp(sender As Object, e As EventArgs) Handles cmJunctionsi.CloseUp
        ' Hides the shared tooltip whenever the junction popup closes.
        globalToolTip.Hide()
    End Sub

    Private Sub tb_gr_RemoveJunctionLabel_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tb_gr_RemoveJunctionLabel.ItemClick
        ' UserData holds the junction tag stored by the right-click handler. It is converted to an
        ' index because labels are keyed by junction index.
        Dim jctTag As Integer = CInt(tb_gr_RemoveJunctionLabel.UserData)
        Dim JctIdx As Integer = Workspace_Mod.JctIndexFromTag(jctTag)
        ' Every label for that junction is hidden, not just the one clicked; the labels and series
        ' are then rebuilt.
        For Each jlData In JunctionLabels
            If jlData.JctIndex = JctIdx Then
                jlData.Visible = False
            End If
        Next
        AddAndResetJunctionLabels()

    End Sub

    Private Sub tb_gr_ManageJunctionLabels_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tb_gr_ManageJunctionLabels.ItemClick
        Dim form As New General_Checklist_Form
        With form
            .Text = "Manage Junction Labels"

            .LBL_GeneralCheckListHeader.Text = "Select Visible Junction Labels"

            ' Maps junction number to position in JunctionLabels so dialog results, keyed by
            ' number, can be written back. Add throws on a repeated number, so each junction may
            ' appear only once in JunctionLabels.
            Dim jctNumbers As New SortedList(Of Integer, Integer)
            For i As Integer = 0 To JunctionLabels.Count - 1
                jctNumbers.Add(JctObj(JunctionLabels(i).JctIndex).Number, i)
            Next
            For i As Integer = 0 To JunctionLabels.Count - 1
                form.AddItemToList(JctObj(JunctionLabels(i).JctIndex).Number, JctObj(JunctionLabels(i).JctIndex).NumberAndName(, , False), JunctionLabels(i).Visible)
            Next

            .FinializeLists()

            .ShowDialog(Me)

            If .DialogResult = DialogResult.OK Then

                ' Only entries returned in FormChkListChecked are written back. Each one sets the
                ' visibility of the label at the mapped position.
                For i As Integer = 0 To .FormChkListChecked.Count - 1
                    Dim jctnum As Integer = .FormChkListChecked.Keys(i)
                    Dim index As Integer = jctNumbers(jctnum)
                    JunctionLabels(index).Visible = .FormChkListChecked(jctnum)
                Next
            End If

        End With

        ' Rebuild runs whether the dialog was accepted or cancelled.
        AddAndResetJunctionLabels()


    End Sub

    Public Sub AddAndResetJunctionLabels()
        ' The overlay toggle's state is saved before the rebuild and restored after it, so
        ' rebuilding labels leaves the user's overlay choice as it was.
        Dim oldvis As Boolean = tb_Gr_ShowJctOverlay.Checked
        AddJunctionLabels()
        ResetJunctionSeries()
        tb_Gr_ShowJctOverlay.Checked = oldvis
    End Sub

    Public Sub ResetArea()
        ' The context menu's text names the clicked chart object; text not listed here resets
        ' nothing.
        Select Case cmGraphObject.Text
            Case Is = "Legend"
                GraphReset(GraphAreaEnum.Legend)
            Case Is = "AxisX"
                GraphReset(GraphAreaEnum.XAxis)
            Case Is = "AxisY"
                GraphReset(GraphAreaEnum.YAxis)
            Case Is = "AxisY2"
                GraphReset(GraphAreaEnum.YAxis2)
            Case Is = "Header"
                GraphReset(GraphAreaEnum.Header)
            Case Is = "Series"
                GraphReset(GraphAreaEnum.Series)
            Case Is = "Graph"
                GraphReset(GraphAreaEnum.Graph)
        End Select
    End Sub

    Private Sub btnResetDefaultsText_Click(sender As Object, e As EventArgs) Handles btnResetDefaultsText.Click
        ' Resets the object the menu was opened on, hides the options panel, then refreshes
        ' through ClickReset.
        ResetArea()
        ControlForm.Hide()
        ClickReset()
    End Sub

    Private Sub btnResetDefaultsLegend_Click(sender As Object, e As EventArgs) Handles btnResetDefaultsLegend.Click
        ' Same steps as the text reset button, reached from the legend panel.
        ResetArea()
        ControlForm.Hide()
        ClickReset()
    End Sub

    Private Sub btnLegendOrientation_Click(sender As Object, e As EventArgs) Handles btnLegendOrientation.Click
        ' Toggles between horizontal and vertical; any other direction becomes LeftToRight.
        If GRA_Data.Legend.Direction = DevExpress.XtraCharts.LegendDirection.LeftToRight Then
            GRA_Data.Legend.Direction = DevExpress.XtraCharts.LegendDirection.TopToBottom
        Else

            GRA_Data.Legend.Direction = DevExpress.XtraCharts.LegendDirection.LeftToRight
        End If
        ControlForm.Hide()
        ClickReset()
    End Sub

    Public Sub CheckLegend(show As Boolean)
        ' Applies legend visibility and the toolbar check to every graph, then refreshes only this
        ' control through ClickReset.
        For Each g As Graph_UC In GetGraphs()
            g.tb_GR_Legend.Checked = show
            g.GRA_Data.Legend.Visibility = If(show, DevExpress.Utils.DefaultBoolean.True, DevExpress.Utils.DefaultBoolean.False)
        Next
        ClickReset()
    End Sub

    Private Sub chkShowLegend_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowLegend.CheckedChanged

        CheckLegend(chkShowLegend.Checked)
    End Sub

    ''' <summary>
    ''' Draws a light separator along the control's bottom pixel row; ClientRectangle.Bottom is one
    ''' past the last row, hence the -1. pnlFontSizeTextScale is also handled below, so it gets
    ''' lines at both top and bottom.
    ''' </summary>
    Private Sub ControlBottomLine_Paint(sender As Object, e As PaintEventArgs) Handles chkShowCheckBoxes.Paint, chkShowLegend.Paint, pnlFontSizeLegend.Paint, pnlFontSizeTextScale.Paint, chkShowTime.Paint
        Dim cntl As Control = DirectCast(sender, Control)
        e.Graphics.DrawLine(Pens.LightGray, cntl.ClientRectangle.Left, cntl.ClientRectangle.Bottom - 1, cntl.ClientRectangle.Right, cntl.ClientRectangle.Bottom - 1)
    End Sub

    Private Sub ControlTopLine_Paint(sender As Object, e As PaintEventArgs) Handles btnResetDefaultsLegend.Paint, btnLegendOrientation.Paint, btnResetDefaultsText.Paint, pnlFontSizeTextScale.Paint, btnResetDefaultTime.Paint, chkShowScenarioPath.Paint, chkHiLiteScenarioPath.Paint
        Dim cntl As Control = DirectCast(sender, Control)
        ' Draws the matching separator along the top row of the listed controls.
        e.Graphics.DrawLine(Pens.LightGray, cntl.ClientRectangle.Left, cntl.ClientRectangle.Top, cntl.ClientRectangle.Right, cntl.ClientRectangle.Top)
    End Sub

    ''' <summary>
    ''' Shared by the toolbar item and the checkbox. The new state is the inverse of this graph's
    ''' time label visibility, not the checkbox value, so either source toggles it.
    ''' </summary>
    Private Sub chkShowTime_CheckedChanged(sender As Object, e As EventArgs) Handles tb_gr_TimeShow.ItemClick, chkShowTime.CheckedChanged

        ' Skipped while a reset is in progress, so reset code can set these controls without
        ' starting a toggle.
        If GraphResetting Then Exit Sub

        Dim checked1 As Boolean = Not lblAnimation.Visible

        For Each g As Graph_UC In FORMGraph.GetGraphs()
            g.tb_gr_TimeShow.Checked = checked1
            g.lblAnimation.Visible = checked1
            ' Each graph saves its own time settings after its label and toolbar check are
            ' updated.
            g.TimeSettingsSave()
        Next

        ' Layout is recalculated because showing or hiding the time label changes the space
        ' available.
        ResizeMe()

    End Sub

    Private Sub btnResetDefaultTime_Click(sender As Object, e As EventArgs) Handles btnResetDefaultTime.Click
        ' Resets only the time label area, then hides the panel and refreshes like the other reset
        ' buttons.
        GraphReset(GraphAreaEnum.TimeLabel)
        ControlForm.Hide()
        ClickReset()
    End Sub

    Public Sub ClickReset()
        ' Junction series are redrawn first, then changes are checked, and finally the stacked
        ' graphs are formatted to match.
        ResetJunctionSeries()
        CheckChanges()
        FormatStackedGraphs()
    End Sub

    Private Sub lblError_Paint(sender As Object, e As PaintEventArgs) Handles lblError.Paint

    End Sub

    Private Sub lstError_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles lstError.AfterSelect

    End Sub

    Private Sub lstError_NodeMouseClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles lstError.NodeMouseClick
        Dim p As TreeNode
        ' A child node shows its parent's message, so every explanation is keyed on a top-level
        ' node.
        If e.Node.Level = 0 Then p = e.Node Else p = e.Node.Parent
        Dim DescriptionLines As New List(Of String)
        DescriptionLines.Add("Detailed Message Description:")
        DescriptionLines.Add(p.Text)
        DescriptionLines.Add("")
        ' The explanation is chosen by the message's first ten characters. A prefix not listed
        ' here, or "One of the", shows only the header and the message itself. Text shorter than
        ' ten characters makes Substring throw.
        Select Case p.Text.Substring(0, 10)
            Case Is = "One of the"

            Case Is = "Pipes do n"
                DescriptionLines.Add("The desired pipe(s) in the multi-scenario graph do not exist in some of the scenarios.")
                DescriptionLines.Add("    ")
                DescriptionLines.Add("The pipe(s) have either been deleted or the pipe number has been changed in the listed scenarios.")
                DescriptionLines.Add("    ")
                DescriptionLines.Add("If you want to display this multi-scenario graph with the pipe which do not exist, you will need to")
                DescriptionLines.Add("re-create each scenario. Otherwise, there is no way to display results for these pipes.")
            Case Is = "Junctions "
                DescriptionLines.Add("The desired junction(s) in the multi-scenario graph do not exist in some of the scenarios. ")
                DescriptionLines.Add("    ")
                DescriptionLines.Add("The junctions(s) have either been deleted or the junction number has been changed in the listed")
                DescriptionLines.Add("scenarios.")
                DescriptionLines.Add("    ")
                DescriptionLines.Add("If you want to display this multi-scenario graph with the junctions which do not exist, you will")
                DescriptionLines.Add("need to re-create each scenario. Otherwise, there is no way to display results for these junctions.")
            Case Is = "Section in"
                DescriptionLines.Add("You have used different pipe sectioning in these scenarios based on the Pipe Sectioning and Output Group in Analysis Setup. ")
                DescriptionLines.Add("This has made it difficult to compare results between certain scenarios.")
                DescriptionLines.Add("    ")
                DescriptionLines.Add("If you want to create this multi-scenario graph with all selected scenarios, you will need to ")
                DescriptionLines.Add("load each scenario which differs, open Analysis Setup and re-section the piping to make it the ")
                DescriptionLines.Add("same as the other scenarios. Then rerun it.")
                DescriptionLines.Add("    ")
                DescriptionLines.Add("If you want to keep the pipe sectioning different as it is now, you cannot create the multi-scenario")
                DescriptionLines.Add("graph. Consider creating separate graphs for each scenario which has different sectioning.")

            Case Is = "The output"
                DescriptionLines.Add("Multi-scenario graphs can only display scenarios which have previously generated Output results. ")
                DescriptionLines.Add("    ")
                DescriptionLines.Add("If you want to display this multi-scenario graph with all scenarios, you need to Load and Run")
                DescriptionLines.Add("each scenario which currently does not have an Output file.  Then regenerate this graph.")
                DescriptionLines.Add("    ")
                DescriptionLines.Add("If you do not want the scenarios with missing output files in this multi-scenario graph, ")
                DescriptionLines.Add("you need to open the Multi-Scenario (Select Scenarios) and remove each scenario from the ")
                DescriptionLines.Add("list of selections. Then regenerate this graph.")

            Case Is = "The curren"
                DescriptionLines.Add("The selected scenarios in the displayed graph do not include the current scenario.  The current")
                DescriptionLines.Add("scenario was added because a multi-scenario graph cannot be displayed which does not include")
                DescriptionLines.Add("which scenario is currently active.")
                DescriptionLines.Add("    ")
                DescriptionLines.Add("If you want to keep the current scenario included with the selected scenarios, create or update")
                DescriptionLines.Add("a Graph List item.")
                DescriptionLines.Add("    ")
                DescriptionLines.Add("If you do not want the current scenario in this graph, then switch to one of the selected scenarios")
                DescriptionLines.Add("in the graph and regenerate the graph.")

            Case Is = "Transient "
                DescriptionLines.Add("The selected scenarios in the displayed graph have differences in transient data.")
                DescriptionLines.Add("     ")
                DescriptionLines.Add("The following transient control parameters must be equal:")
                DescriptionLines.Add("     ")
                DescriptionLines.Add("   - Time Step Value")
                DescriptionLines.Add("   - Total Number of Time Steps")
                DescriptionLines.Add("   - Frequency")
                DescriptionLines.Add("   - Start Time")
                DescriptionLines.Add("   - Stop Time")
            Case Is = "This graph"
                DescriptionLines.Add("Due to limitations in graphing large amounts of data, the graph has skipped some data points.")
                DescriptionLines.Add("")
                ' Reports the current point limit so the user can compare it with the option named
                ' on the next line.
                DescriptionLines.Add("Your current maximum number of datapoints per graph is: " & GraphMaxTotalPoints)
                DescriptionLines.Add("    ")
                DescriptionLines.Add("You can change this value under Tools-->User Options-->General-->Other-->Data Points per Graph.")
            Case Is = "Analysis T"
                DescriptionLines.Add("Scenarios using Steady State Analysis will not have Maximum or Minimum Profile plots")
            Case Is = "Note: The "
                ' Messages starting "Note: The " are told apart by whether they contain "longer".
                ' The two cases explain truncated plots versus plots that go blank at a scenario's
                ' stop time.
                If p.Text.Contains("longer") Then
                    DescriptionLines.Add("The animation time range is based on the currently loaded scenario.")
                    DescriptionLines.Add("Max/Min plots are evaluated for all time steps regardless of current scenario,")
                    DescriptionLines.Add(" but the plot for specific time steps will be contained to the current scenario's time range.")
                Else
                    DescriptionLines.Add("The animation time range is based on the currently loaded scenario.")
                    DescriptionLines.Add("When the animation reaches the given scenario's stop time,")
                    DescriptionLines.Add(" the related plot(s) will become blank.")
                End If
        End Select
        Dim gen As New General_Info_Form
        Dim strarr() As String = DescriptionLines.ToArray
        gen.Text = "Multi-Scenario Graphing Message Description"
        ' The header label is cleared, so the first description line acts as the heading.
        gen.LBL_Header.Text = ""
        gen.BTN_Help.Visible = False
        gen.ShowDataWithArray(0, 0, strarr, strarr.Length - 1)
        gen.ShowDialog()
    End Sub

    Private Sub chkShowCheckBoxes_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowCheckBoxes.CheckedChanged
        ' Keeps the toolbar check mark in step with the panel checkbox that switches legend check
        ' boxes on or off.
        GRA_Data.Legend.UseCheckBoxes = chkShowCheckBoxes.Checked
        tb_gr_LegendShowCheckMarks.Checked = chkShowCheckBoxes.Checked
    End Sub
End Class
