' Keeps the graph control's change status and save menus in step with what the user does on the
' chart. CheckChanges copies the control's current format into the graph set and compares it with
' the stored original. From that result it sets the changed flag and tab icon, refreshes scenario
' series for pump-curve and group graphs, and then decides which save commands are enabled and
' what their captions say. SetupFormatMenu fills the shared format panel from whichever chart area
' was picked. The mouse handlers let the user drag the legend and titles into snap zones or draw a
' selection rectangle, and MouseUp clears the drag flags and calls CheckChanges so alignments
' moved by a drag count as changes. ProcessManualPoints converts the drawn rectangle to data
' coordinates and selects the highest local peak inside it.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Math
Imports DevExpress.XtraCharts
Imports DevExpress.Office.Utils
Imports DevExpress.Spreadsheet
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports CodeBase.AFTSqlDatabase
Imports System.Windows.Forms

Partial Friend Class Graph_UC
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Re-evaluates whether the displayed format differs from the saved one, then rebuilds the
    ''' save-related menu state. MouseUp calls it after every drag, so alignment changes made by
    ''' dragging are picked up here.
    ''' </summary>
    Public Sub CheckChanges()

        ' When the control fills its host, GetGraphs reports more than one graph and the second
        ' has a name, the comparison is skipped. The changed flag is cleared and the method
        ' returns before any scenario or save menu state is touched.
        If Dock = DockStyle.Fill Then
            Dim listOfGraphs As List(Of Graph_UC) = GetGraphs()
            If listOfGraphs.Count > 1 Then 'This is for case of having 2 graphs with the same title
                If listOfGraphs(1).GraphGraphset.Name = "" Then
                Else
                    GraphGraphset.ChangedFormat = False
                    If FORMGraphFormatting.Visible Then FORMGraphFormatting.reInit()
                    Exit Sub
                End If
            End If
        End If

        ' A filled control with an unnamed graph set is not compared, but it still falls through
        ' to the scenario and menu updates below.
        If GraphGraphset.Name = "" And Dock = DockStyle.Fill Then
        Else


            Dim graphset = GraphGraphset

            ' Pushes the control's current settings into the format object first, so the
            ' comparison on the next line sees what is on screen rather than stale values.
            graphset.Format.SetProperties(Me)

            Dim changed As Boolean
            ' Any difference from OriginalFormat counts as a change. Putting every setting back to
            ' its original value clears the flag again on the next call.
            If graphset.Format.GetProperties = graphset.OriginalFormat Then
                changed = False
            Else
                changed = True
            End If

            ' The error label is tested case-insensitively. A message containing "included" in any
            ' casing forces the graph to be treated as changed, even when the format matches.
            If lblError.Text.ToUpper.Contains("INCLUDED") Then
                changed = True
            End If

            If changed Then
                graphset.ChangedFormat = True
                GraphGraphset.ChangedFormat = True
                ' A tiled graph always gets the same tiled image, whatever the changed flag says.
                ' Otherwise the icon index is the graph type plus a changed offset, plus a
                ' multi-scenario offset when more than one scenario index exists.
                If docGraphTiler.Graphs.Count > 0 Then
                    docTabMain.Image = GraphIcons.Images(12 + GraphIconsloaded) 'Tiled image
                Else
                    If ScenarioIDXsExisting.Count > 1 Then
                        docTabMain.Image = GraphIcons.Images(graphset.GraphType + GraphIconsChanged + GraphIconsMultiScenario)
                    Else
                        docTabMain.Image = GraphIcons.Images(graphset.GraphType + GraphIconsChanged)
                    End If
                End If
                FormGraphTabber.SetTabStyles()



            Else
                graphset.ChangedFormat = False
                GraphGraphset.ChangedFormat = False
                If docGraphTiler.Graphs.Count > 0 Then
                    docTabMain.Image = GraphIcons.Images(12 + GraphIconsloaded) 'Tiled image
                Else

                    ' The multi-scenario test comes first, so an out-of-date multi-scenario graph
                    ' still shows the multi-scenario icon. The fixed out-of-date image is used
                    ' only for unchanged single-scenario graphs; the changed branch never shows
                    ' it.
                    If ScenarioIDXsExisting.Count > 1 Then
                        docTabMain.Image = GraphIcons.Images(GraphGraphset.GraphType + GraphIconsloaded + GraphIconsMultiScenario)
                    ElseIf GraphGraphset.ScenarioData.UpToDateStatus = CGraphScenario.UpToDateStatusEnum.OutOfDate Then
                        docTabMain.Image = GraphIcons.Images(78)
                    Else
                        docTabMain.Image = GraphIcons.Images(GraphGraphset.GraphType + GraphIconsloaded)
                    End If
                End If
                FormGraphTabber.SetTabStyles()
            End If
        End If

        Try
        Catch ex As Exception
        End Try
        If FORMGraphFormatting.Visible Then FORMGraphFormatting.reInit()
        Dim listOfGraphs1 As List(Of Graph_UC) = GetGraphs()
        Dim multiWindow As Boolean = False
        ' Repeats the graph-count test from the top of the method. Here it only decides whether
        ' the save commands are disabled across all instances.
        If listOfGraphs1.Count > 1 Then 'This is for case of having 2 graphs with the same title
            If listOfGraphs1(1).GraphGraphset.Name = "" Then
            Else
                multiWindow = True
            End If
        End If
        ' Stays empty when nothing is selected in the graph list, so captions built from it below
        ' end in a bare ": ".
        Dim selectedNodeText As String = ""
        If FORMMDI.GraphList.lst_Current.SelectedNode Is Nothing Then
        Else
            selectedNodeText = FORMMDI.GraphList.lst_Current.SelectedNode.Text
        End If
        ' For pump system curves and graph groups, the scenario data is cleared and rebuilt from
        ' the chart's current series and the scenario manager's current path. It therefore mirrors
        ' what is plotted now rather than accumulating.
        If GraphGraphset.GraphType = GraphData_Form.formusageEnum.formusagePumpSystemCurve Or GraphGraphset.GraphType = GraphData_Form.formusageEnum.formusageGraphGroup Then
            GraphGraphset.ScenarioData.clear()
            GraphGraphset.ScenarioData.ScenarioFullPath = ScenarioMgr.CurrentPathName
            GraphGraphset.ScenarioData.AddAllSeries(GRA_Data.Series, GraphGraphset)
            Dim selectedNode As TreeNode = FORMMDI.GraphList.lst_Current.SelectedNode
            If FORMMDI.GraphList.lst_Current.SelectedNode Is Nothing Then
            Else
                ' The list entry is matched by name only, and its Tag is cast to Graph_Cls. A node
                ' sharing this graph's name must therefore carry a Graph_Cls; it receives the same
                ' rebuilt series.
                If selectedNode.Text = GraphGraphset.Name Then
                    CType(selectedNode.Tag, Graph_Cls).ScenarioData.clear()
                    CType(selectedNode.Tag, Graph_Cls).ScenarioData.ScenarioFullPath = ScenarioMgr.CurrentPathName
                    CType(selectedNode.Tag, Graph_Cls).ScenarioData.AddAllSeries(GRA_Data.Series, CType(selectedNode.Tag, Graph_Cls))
                End If
            End If
        End If
        ' Uses the non-short-circuit And, so both sides are always evaluated. This works only
        ' because the right side does not touch GraphGroup, which may be Nothing.
        If Not docGraphTiler.GraphGroup Is Nothing And (GraphGraphset.GraphType = GraphData_Form.formusageEnum.formusageGraphGroup) Then
            ' For a multi-scenario group, only Save stays enabled, its caption names the group,
            ' and data selection is turned off. The Exit Sub below skips the ordinary save menu
            ' logic entirely.
            If docGraphTiler.GraphGroup.MultiScenario Then
                'MultiScenario graph
                tb_gr_SaveAs.Enabled = False
                tb_gr_Save.Enabled = True
                tb_gr_Save.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Update Multi-Scenario Graph: " & docGraphTiler.GraphGroup.Name, "", "", "", "", "", "")
                tb_gr_SaveOverwrite.Enabled = False
                tb_gr_SaveOverwrite.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Replace Graph in List", "", "", "", "", "", "")
                tb_GR_SelectGraphData.Enabled = False

                Dim selectedNode As TreeNode = FORMMDI.GraphList.lst_Current.SelectedNode
                ' Only a root-level node is taken as the graph group. Its Tag is assigned to a
                ' CGraphGroup, so root nodes are expected to hold one, and it receives the
                ' control's current format.
                If selectedNode IsNot Nothing AndAlso selectedNode.Level = 0 Then
                    Dim graphgroup As CGraphGroup = selectedNode.Tag
                    graphgroup.Format.SetProperties(Me)
                End If
                Exit Sub
            End If
        End If
        ' With several graphs reported, every listed instance has all save commands disabled, not
        ' just this one. No copy can then be saved over the list entry.
        If multiWindow Then
            For Each item As Graph_UC In listOfGraphs1
                'There is more than 1 graph of the same name
                'Enable only the save as and the Replace, Not Save
                item.tb_gr_SaveAs.Enabled = False
                item.tb_gr_Save.Enabled = False
                item.tb_gr_Save.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Update Current Graph in List", "", "", "", "", "", "")
                item.tb_gr_SaveOverwrite.Enabled = False
                item.tb_gr_SaveOverwrite.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Replace Graph in List", "", "", "", "", "", "")
                item.tb_GR_SelectGraphData.Enabled = False
            Next

        Else
            If listOfGraphs1.Count > 0 Then
                ' An unnamed first graph cannot be updated in place, so Save is disabled. Replace
                ' is enabled only when a child node is selected whose text differs from that
                ' graph's name. Its Enabled is only ever set to True here, so otherwise it keeps
                ' its previous state.
                If listOfGraphs1(0).GraphGraphset.Name.Trim = "" Then
                    tb_gr_Save.Enabled = False
                    tb_gr_Save.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Update Current Graph in List", "", "", "", "", "", "")
                    tb_gr_SaveOverwrite.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Replace Graph in List", "", "", "", "", "", "") & ": "
                    If FORMMDI.GraphList.lst_Current.SelectedNode Is Nothing Then
                    ElseIf FORMMDI.GraphList.lst_Current.SelectedNode.Level = 0 Then
                    Else
                        If listOfGraphs1(0).GraphGraphset.Name <> selectedNodeText Then
                            tb_gr_SaveOverwrite.Enabled = True
                            tb_gr_SaveOverwrite.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Replace Graph in List", "", "", "", "", "", "") & ": " & selectedNodeText
                        End If
                    End If
                Else

                    ' A named graph gets Save enabled on each listed instance. The caption is the
                    ' language string followed by ": " and the selected node's text.
                    For Each item As Graph_UC In listOfGraphs1
                        'Enable only the save
                        item.tb_gr_Save.Enabled = True
                        item.tb_gr_Save.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Update Current Graph in List", "", "", "", "", "", "") & ": " & selectedNodeText
                    Next
                End If
            End If

        End If

    End Sub


    ''' <summary>
    ''' Prepares the shared format panel for one chart area. The opening lines re-enable the scale
    ''' boxes and hide the area-specific buttons so state from a previously shown area does not
    ''' linger. The Text, LegendAlign and Scale buttons are not reset here; each case sets them, and
    ''' the Graph case leaves them as they were.
    ''' </summary>
    Public Sub SetupFormatMenu(ByVal area As GraphAreaEnum, Optional ByVal Center As Boolean = False)
        txtMax.Enabled = True
        txtMin.Enabled = True
        txtMajor.Enabled = True
        txtMinor.Enabled = True
        pnlFont.Width = pnlScale.Width
        tb_gr_LegendDirection.Visible = False
        tb_gr_BackColor.Visible = False
        chkLogarithmic.Visible = False
        lblLogarithmic.Visible = False

        Select Case area
            Case GraphAreaEnum.Graph
                tb_gr_FontGet.Visible = True
                tb_gr_BackColor.Visible = True
                cmGraphObject.Text = "Graph"

            Case GraphAreaEnum.Header
                tb_gr_Text.Visible = True
                tb_gr_LegendAlign.Visible = False
                tb_gr_Scale.Visible = False
                LegendSetAlignValue()
                cmGraphObject.Text = "Header"


                ' The header is shown without its last line. For "Flow" & vbCrLf & "Scenario 2"
                ' the box gets "Flow"; with three lines, only the text after the last break is
                ' dropped.
                If GraphHeader.Text.Contains(vbCrLf) Then
                    txtGr.Text = GraphHeader.Text.Substring(0, GraphHeader.Text.LastIndexOf(vbCrLf))
                Else
                    txtGr.Text = GraphHeader.Text
                End If
                ' CInt rounds to the nearest whole number with ties to even. A 10.5 pt font sets
                ' the track bar to 10 and an 11.5 pt font sets it to 12, while lblFont shows the
                ' exact size.
                tbL.Value = CInt(GraphHeader.Font.SizeInPoints)
                lblFont.Text = GraphHeader.Font.SizeInPoints

            Case GraphAreaEnum.Legend
                pnlFont.Width = pnlLegend.Width
                tb_gr_Text.Visible = False
                tb_gr_LegendAlign.Visible = True
                tb_gr_Scale.Visible = False
                tb_gr_LegendDirection.Visible = True
                chkShowLegend.Checked = tb_GR_Legend.Checked
                chkShowCheckBoxes.Checked = tb_gr_LegendShowCheckMarks.Checked
                LegendSetAlignValue()
                cmGraphObject.Text = "Legend"

                tbL.Value = CInt(GRA_Data.Legend.Font.SizeInPoints)
                lblFont.Text = GRA_Data.Legend.Font.SizeInPoints
                tb_gr_LegendShowCheckMarks.Visible = True
                tb_GR_Legend.Visible = True
            Case GraphAreaEnum.Series
                cmGraphObject.Text = "Series"
                ' The series area opens its own modal dialog instead of using the panel. It
                ' appears at the mouse pointer unless Center is requested and is disposed once
                ' closed; the formatting form is then reinitialised to reflect any series edits.
                Dim FormToShow As New GraphFormatSeries_Form
                If Center Then
                    FormToShow.StartPosition = FormStartPosition.CenterParent
                Else
                    FormToShow.StartPosition = FormStartPosition.Manual
                    FormToShow.Location = Cursor.Position
                End If
                FormToShow.SetSeries(GRA_Data, Nothing)
                FormToShow.ShowDialog()
                FormToShow.Dispose()
                If FORMGraphFormatting.Visible Then FORMGraphFormatting.reInit()
            Case GraphAreaEnum.XAxis
                tb_gr_Text.Visible = True
                tb_gr_LegendAlign.Visible = False
                tb_gr_Scale.Visible = True
                cmGraphObject.Text = "AxisX"
                txtGr.Text = GraphTitleStripUnits(GraphAreaEnum.XAxis)
                tbL.Value = CInt(GraphAxisX.Title.Font.SizeInPoints)
                lblFont.Text = GraphAxisX.Title.Font.SizeInPoints

                txtMax.Text = CStr(GraphAxisX.WholeRange.MaxValue)
                txtMin.Text = CStr(GraphAxisX.WholeRange.MinValue)
                txtMajor.Text = CStr(GraphAxisX.NumericScaleOptions.GridSpacing)
                txtMinor.Text = CStr(GraphAxisTickCountGet(GraphAreaEnum.XAxis))
                chkAutoScale.Enabled = True
                ' The Tag tells the shared auto-scale handler which axis it acts on, so it must be
                ' set before the handler is called below.
                chkAutoScale.Tag = "X"
                chkAutoScale.Checked = GraphGraphset.Format.AutoScaleX
                AutoScaleX = GraphGraphset.Format.AutoScaleX
                ' Setting Checked raises CheckedChanged only when the value actually changes. The
                ' handler is also called directly so the scale boxes follow the auto-scale state
                ' even when the box already had that value.
                chkAutoScale_CheckedChanged(Nothing, Nothing)
            Case GraphAreaEnum.YAxis
                tb_gr_Text.Visible = True
                tb_gr_LegendAlign.Visible = False
                tb_gr_Scale.Visible = True
                cmGraphObject.Text = "AxisY"
                txtGr.Text = GraphTitleStripUnits(GraphAreaEnum.YAxis)
                tbL.Value = CInt(GraphAxisY.Title.Font.SizeInPoints)
                lblFont.Text = GraphAxisY.Title.Font.SizeInPoints
                txtMax.Text = CStr(GraphAxisY.WholeRange.MaxValue)
                txtMin.Text = CStr(GraphAxisY.WholeRange.MinValue)
                txtMajor.Text = CStr(GraphAxisY.NumericScaleOptions.GridSpacing)
                txtMinor.Text = CStr(GraphAxisTickCountGet(GraphAreaEnum.YAxis))
                chkAutoScale.Enabled = True
                chkAutoScale.Tag = "Y"
                chkAutoScale.Checked = GraphGraphset.Format.AutoScaleY
                AutoScaleY = GraphGraphset.Format.AutoScaleY
                chkAutoScale_CheckedChanged(Nothing, Nothing)
                ' The condition ends in Or True, so it always holds. The logarithmic option is
                ' therefore shown for every graph type on the Y axis, and the Else branch is never
                ' taken.
                If GraphGraphset.GraphType = GraphData_Form.formusageEnum.formusagePFA Or True Then
                    chkLogarithmic.Visible = True
                    lblLogarithmic.Visible = True
                Else
                    chkLogarithmic.Visible = False
                    lblLogarithmic.Visible = False
                End If

            Case GraphAreaEnum.YAxis2
                tb_gr_Text.Visible = True
                tb_gr_LegendAlign.Visible = False
                tb_gr_Scale.Visible = True
                cmGraphObject.Text = "AxisY2"
                txtGr.Text = GraphTitleStripUnits(GraphAreaEnum.YAxis2)
                tbL.Value = CInt(GraphAxisY2.Title.Font.SizeInPoints)
                lblFont.Text = GraphAxisY2.Title.Font.SizeInPoints
                txtMax.Text = CStr(GraphAxisY2.WholeRange.MaxValue)
                txtMin.Text = CStr(GraphAxisY2.WholeRange.MinValue)
                txtMajor.Text = CStr(GraphAxisY2.NumericScaleOptions.GridSpacing)
                txtMinor.Text = CStr(GraphAxisTickCountGet(GraphAreaEnum.YAxis2))
                chkAutoScale.Enabled = True
                chkAutoScale.Tag = "Y2"
                chkAutoScale.Checked = GraphGraphset.Format.AutoScaleY2
                AutoScaleY2 = GraphGraphset.Format.AutoScaleY2
                chkAutoScale_CheckedChanged(Nothing, Nothing)
                ' Runs after the auto-scale handler, so it overrides whatever that handler
                ' enabled. When SameYParameterCheck returns True, the secondary axis range cannot
                ' be edited; only its major spacing can.
                If SameYParameterCheck() Then 'Disable since they are the same parameter
                    chkAutoScale.Enabled = False
                    txtMax.Enabled = False
                    txtMin.Enabled = False
                    txtMajor.Enabled = True
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Handles three situations in order. Hover tracking with no button pressed returns at once;
    ''' with no drag active, a left-button move grows the selection rectangle; and past a 10-pixel
    ''' threshold from startpoint, any active drag snaps its element to a zone.
    ''' </summary>
    Private Sub GRA_Data_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles GRA_Data.MouseMove

        If hottracking And e.Button = Windows.Forms.MouseButtons.None Then
            Exit Sub
        ElseIf StartLegendDrag Or StartAxisXDrag Or StartAxisY2Drag Or StartAxisYDrag Or StartTitleDrag Then
            'Moving is occuring
        Else
            If e.Button = Windows.Forms.MouseButtons.Left Then

                ' An empty first corner means no selection was started, so the rectangle is left
                ' alone. It is rebuilt only when the new corner is valid and differs from the
                ' first, which avoids a zero-size rectangle.
                If Not firstSelectionCorner.IsEmpty Then 'We are drawing the rectangle
                    lastSelectionCorner = Me.GetLastSelectionCornerPosition(e.Location, CalculateDiagramBounds())

                    If Not lastSelectionCorner.IsEmpty AndAlso firstSelectionCorner <> lastSelectionCorner Then
                        selectionRectangle = Me.CreateRectangle(firstSelectionCorner, lastSelectionCorner)
                        GRA_Data.Invalidate()
                    End If
                End If


            End If
        End If
        ' The dead zone is measured separately on X and Y against startpoint, so a move of (8, 12)
        ' passes because the Y distance alone exceeds 10. The Invalidate at the end runs for any
        ' move past the threshold, with or without a button pressed.
        If Math.Abs(startpoint.X - e.X) > 10 Or Math.Abs(startpoint.Y - e.Y) > 10 Then
            If e.Button = MouseButtons.Left Then
                ' Each drag flag is checked on its own, so if more than one were set, every
                ' matching element would move on the same mouse move.
                If StartLegendDrag Or StartAxisXDrag Or StartAxisY2Drag Or StartAxisYDrag Or StartTitleDrag Then
                    If StartLegendDrag And e.Button = MouseButtons.Left Then '4 legend positions
                        Cursor = Cursors.SizeAll
                        Dim c As ChartHitInfo = GRA_Data.CalcHitInfo(New System.Drawing.Point(e.X, e.Y), True)
                        ' The legend snaps to five columns and five rows. On a 500-pixel-wide
                        ' chart, x below 10 gives LeftOutside, below 200 Left, below 300 Center,
                        ' below 490 Right, and anything else RightOutside; rows use Height the
                        ' same way.
                        If e.X < 10 Then
                            GRA_Data.Legend.AlignmentHorizontal = LegendAlignmentHorizontal.LeftOutside
                        ElseIf e.X < GRA_Data.Width / 5 * 2 Then
                            GRA_Data.Legend.AlignmentHorizontal = LegendAlignmentHorizontal.Left
                        ElseIf e.X < GRA_Data.Width / 5 * 3 Then
                            GRA_Data.Legend.AlignmentHorizontal = LegendAlignmentHorizontal.Center
                        ElseIf e.X < GRA_Data.Width - 10 Then
                            GRA_Data.Legend.AlignmentHorizontal = LegendAlignmentHorizontal.Right
                        Else
                            GRA_Data.Legend.AlignmentHorizontal = LegendAlignmentHorizontal.RightOutside
                        End If
                        If e.Y < 10 Then
                            GRA_Data.Legend.AlignmentVertical = LegendAlignmentVertical.TopOutside
                        ElseIf e.Y < GRA_Data.Height / 5 * 2 Then
                            GRA_Data.Legend.AlignmentVertical = LegendAlignmentVertical.Top
                        ElseIf e.Y < GRA_Data.Height / 5 * 3 Then
                            GRA_Data.Legend.AlignmentVertical = LegendAlignmentVertical.Center
                        ElseIf e.Y < GRA_Data.Height - 10 Then
                            GRA_Data.Legend.AlignmentVertical = LegendAlignmentVertical.Bottom
                        Else
                            GRA_Data.Legend.AlignmentVertical = LegendAlignmentVertical.BottomOutside
                        End If
                    End If
                    If StartTitleDrag And e.Button = MouseButtons.Left Then '3 title positions
                        Cursor = Cursors.SizeAll
                        ' Header and X-axis titles use three equal columns. On a 600-pixel chart,
                        ' x below 200 gives Near, below 400 Center, and anything else Far.
                        If e.X < GRA_Data.Width / 3 Then
                            GraphHeader.Alignment = StringAlignment.Near
                        ElseIf e.X < GRA_Data.Width / 3 * 2 Then
                            GraphHeader.Alignment = StringAlignment.Center
                        Else
                            GraphHeader.Alignment = StringAlignment.Far
                        End If
                    End If
                    If StartAxisXDrag And e.Button = MouseButtons.Left Then 'x axis 3 positions
                        Cursor = Cursors.SizeAll
                        If e.X < GRA_Data.Width / 3 Then
                            GraphAxisX.Title.Alignment = StringAlignment.Near
                        ElseIf e.X < GRA_Data.Width / 3 * 2 Then
                            GraphAxisX.Title.Alignment = StringAlignment.Center
                        Else
                            GraphAxisX.Title.Alignment = StringAlignment.Far
                        End If
                    End If
                    If StartAxisYDrag And e.Button = MouseButtons.Left Then '3 positions
                        Cursor = Cursors.SizeAll
                        ' The Y-axis thirds run the other way: the top third of the chart height
                        ' sets Far and the bottom third sets Near. The secondary Y axis below uses
                        ' the same mapping.
                        If e.Y < GRA_Data.Height / 3 Then
                            GraphAxisY.Title.Alignment = StringAlignment.Far
                        ElseIf e.Y < GRA_Data.Height / 3 * 2 Then
                            GraphAxisY.Title.Alignment = StringAlignment.Center
                        Else
                            GraphAxisY.Title.Alignment = StringAlignment.Near
                        End If
                    End If
                    If StartAxisY2Drag And e.Button = MouseButtons.Left Then '3 positions
                        Cursor = Cursors.SizeAll
                        If e.Y < GRA_Data.Height / 3 Then
                            GraphAxisY2.Title.Alignment = StringAlignment.Far
                        ElseIf e.Y < GRA_Data.Height / 3 * 2 Then
                            GraphAxisY2.Title.Alignment = StringAlignment.Center
                        Else
                            GraphAxisY2.Title.Alignment = StringAlignment.Near
                        End If
                    End If

                End If

            End If
            GRA_Data.Invalidate()
        End If


    End Sub

    Private Sub GRA_Data_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles GRA_Data.MouseUp
        'Used for Dragging
        Try
            ' Ends any drag gesture by clearing all drag flags and restoring the cursor before
            ' CheckChanges runs. The new alignments are then compared against the original format
            ' and the menus refreshed; any exception in these steps is caught and discarded.
            globalToolTip.Hide()
            Cursor = Cursors.Default
            StartLegendDrag = False
            StartAxisXDrag = False
            StartAxisYDrag = False
            StartAxisY2Drag = False
            StartTitleDrag = False
            ResetJunctionSeries()
            CheckChanges()
            ' Returns keyboard focus to the data list when its panel is shown, so list navigation
            ' continues after a click on the chart.
            If panelData.Visible Then
                lstData.Focus()
            End If
        Catch ex As Exception

        End Try


    End Sub


    'generic routine to find the highest selected point
    Private Sub ProcessManualPoints()
        'Diagram is the actual surface of the graph
        Dim SeriesIDX As Integer
        Dim SeriesPointIDX As Integer
        ' The cast requires the chart's diagram to be a SwiftPlotDiagram. Both selection corners
        ' are then converted from pixels to data coordinates through the XY diagram.
        Dim diagram As SwiftPlotDiagram = CType(GRA_Data.Diagram, SwiftPlotDiagram)
        'Calculate rectangle for the selected area
        Dim firstSelectionalDiagramCorner As DiagramCoordinates = CType(diagram, XYDiagram2D).PointToDiagram(firstSelectionCorner)
        Dim lastSelectionalDiagramCorner As DiagramCoordinates = CType(diagram, XYDiagram2D).PointToDiagram(lastSelectionCorner)
        ' If the first corner lies outside the plotting area, nothing is done; only the last
        ' corner gets the retry below.
        If firstSelectionalDiagramCorner.IsEmpty Then
            Exit Sub
        End If
        ' A last corner outside the diagram is walked upward one pixel at a time at the same X
        ' until it lands inside. Starting at y=300, the tries are 299, 298 and so on; once YDelta
        ' drops below 0, the method returns without selecting anything.
        If lastSelectionalDiagramCorner.IsEmpty Then
            Dim YDelta As Integer = lastSelectionCorner.Y
            Do While lastSelectionalDiagramCorner.IsEmpty 'Sometimes there is a line at the bottom that is considered outside the diagram
                YDelta -= 1
                lastSelectionalDiagramCorner = CType(diagram, XYDiagram2D).PointToDiagram(New System.Drawing.Point(lastSelectionCorner.X, YDelta))
                If YDelta < 0 Then Exit Sub
            Loop
        End If

        Dim PtCorner1 As New PointF(CSng(firstSelectionalDiagramCorner.NumericalArgument), CSng(firstSelectionalDiagramCorner.NumericalValue))
        Dim PtCorner2 As New PointF(CSng(lastSelectionalDiagramCorner.NumericalArgument), CSng(lastSelectionalDiagramCorner.NumericalValue))
        ' The rectangle is in data units (argument, value), so Contains below tests raw point
        ' coordinates, not pixels.
        Dim rectangleF2 As RectangleF = CreateRectangle(PtCorner1, PtCorner2)

        Dim MaximumPoint As SeriesPoint = Nothing 'this is a reference so set to nothing to see if it is pointting to something.
        Dim MaxSeriesIDX As Integer = 0
        Dim MaxPointIDX As Integer = 0
        'Iterate through the series and then iterate through each datapoint
        For SeriesIDX = 0 To GRA_Data.Series.Count - 1 'Each series checked in the legend
            Dim SeriesBase = GRA_Data.Series(SeriesIDX)
            ' Only series ticked in the legend are searched, so a hidden series can never supply
            ' the peak.
            If SeriesBase.CheckedInLegend Then
                Dim S As Series = CType(SeriesBase, Series)

                ' Walks consecutive triples and tests the middle point. A series with fewer than
                ' three points gives a negative upper bound and is skipped, and the first and last
                ' points of a series can never be chosen.
                For SeriesPointIDX = 0 To S.Points.Count - 3
                    Dim spT As SeriesPoint = S.Points(SeriesPointIDX)
                    Dim spM As SeriesPoint = S.Points(SeriesPointIDX + 1)
                    Dim spB As SeriesPoint = S.Points(SeriesPointIDX + 2)
                    Dim x As Single = CSng(spM.NumericalArgument)
                    Dim y As Single = CSng(spM.Values(0))
                    'Now see if the point is inside the box:
                    If rectangleF2.Contains(x, y) Then 'Is is inside?
                        ' The middle point counts only as a strict local peak: values 2, 5, 3
                        ' qualify, but 2, 5, 5 do not. Among the peaks inside the rectangle, the
                        ' highest wins, and because the later test uses a strict less-than, a tie
                        ' keeps the earlier series or point.
                        If CSng(spT.Values(0)) < CSng(spM.Values(0)) And CSng(spM.Values(0)) > CSng(spB.Values(0)) Then
                            'This just takes the highest above the lower corner, we could also seperate the differnetial also, so if one is higher it works
                            'Now see if this is the highest:
                            If MaximumPoint Is Nothing Then
                                MaximumPoint = spM
                                ' Stores the middle point's index, which is one past the triple's
                                ' start.
                                MaxPointIDX = SeriesPointIDX + 1
                                MaxSeriesIDX = SeriesIDX
                            ElseIf MaximumPoint.Values(0) < spM.Values(0) Then
                                MaximumPoint = spM
                                MaxPointIDX = SeriesPointIDX + 1
                                MaxSeriesIDX = SeriesIDX
                            End If
                        End If

                    End If
                Next
            End If
        Next

        ' Assigned before the empty check, so when no peak is found MaxSelectedSeriesIndex is
        ' reset to 0.
        MaxSelectedSeriesIndex = MaxSeriesIDX
        If MaximumPoint Is Nothing Then Exit Sub 'There were no points in the rectangle.
        If lstData.Nodes.Count = 0 Then
        Else
            ' Assumes the data list mirrors the chart, with top-level nodes in series order and
            ' child nodes in point order. The indices found above then address the same point
            ' there.
            lstData.SelectedNode = lstData.Nodes(MaxSeriesIDX).Nodes(MaxPointIDX)
        End If
        Me.CreateMaximumAnnotation(MaximumPoint)
    End Sub



End Class
