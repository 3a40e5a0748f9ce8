' Shows and styles the chart's series in two ways. ShowDataPointData copies the visible series of
' GRA_Data into the lstData tree, with one parent node per series and one child node per point. It
' pads the text so the argument and value columns line up, then reselects the node at the
' previously selected position. FormatSeriesLine styles each series by its view type, the graph
' type and keywords in its Tag. It takes colours from GetColorforSeries, whose red and blue queues
' resetMinMaxColors refills, or hands the series to SetSpecialFormat. SetSpecialFormat picks from
' the SpecialFormats table that LoadSpecialFormats fills, guided by PumpColorIndexes and the
' shared SystemPlotToggle, so resetting before a batch of series gives repeatable colours.
Imports DevExpress.XtraCharts
Imports DevExpress.Utils
Imports DevExpress.XtraCharts.Printing
Imports System.Data.SqlClient
Imports System.Math
Imports C1.C1Excel
Imports C1.C1Pdf
Imports C1.Win.C1Report
Imports DevExpress.Drawing
Imports DevExpress.XtraCharts.Native

Partial Friend Class Graph_UC
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Rebuilds the tree only when it is empty after the optional clear. With clear False and
    ''' existing nodes, the tree is left as it is and no node is reselected. Parent and child nodes
    ''' carry the Series and the point in Tag, so later code can reach the chart objects from a tree
    ''' node.
    ''' </summary>
    Public Sub ShowDataPointData(ByVal clear As Boolean)
        Dim minvalue As Double
        Dim maxvalue As Double
        Dim icount As Integer = 0
        Dim jcount As Integer = 0
        Dim curSeriesidx As Integer = -1
        Dim selectedchildidx As Integer = -1
        Dim selectednode As TreeNode = Nothing
        Dim prevIsExpanded As Boolean

        ' Remembers the position of the selected node so the same position can be reselected after
        ' the rebuild. The expansion state is only kept when a series node was selected.
        If lstData.SelectedNode IsNot Nothing Then
            If lstData.SelectedNode.Level = 0 Then
                curSeriesidx = lstData.SelectedNode.Index
                prevIsExpanded = lstData.SelectedNode.IsExpanded
            Else
                curSeriesidx = lstData.SelectedNode.Parent.Index
                selectedchildidx = lstData.SelectedNode.Index
            End If
        End If
        If clear Then lstData.Nodes.Clear()

        Dim numserieswithdata As Integer
        Dim ds As Series
        Dim ftootip As Integer
        Dim stootip As Integer
        ' The names run opposite to the values. diagramMinx and diagramMiny end up as the largest
        ' last-point argument and value over the shown series, and diagramMaxx and diagramMaxy as
        ' the smallest. Starting at the Long extremes makes the first point replace both.
        Dim diagramMinx As Long = Long.MinValue
        Dim diagramMiny As Long = Long.MinValue
        Dim diagramMaxx As Long = Long.MaxValue
        Dim diagramMaxy As Long = Long.MaxValue
        Dim bshow As Boolean
        Dim lval As Long
        Try
            ' Nothing is listed unless the show-data button is pressed or checked. The Finally
            ' block still resets the cursor and resumes layout on this exit.
            If tb_gr_ShowData.Pressed = False And tb_gr_ShowData.Checked = False Then Exit Sub
            lstData.SuspendLayout()
            numserieswithdata = 0
            If lstData.Nodes.Count = 0 Then
                Cursor = Cursors.WaitCursor
                ' The first pass only measures: it reads the last point of each shown series to
                ' size the columns. A series that throws here is left out of the range but may
                ' still be listed below.
                For iSeries As Integer = 0 To GRA_Data.Series.Count - 1
                    Try
                        ds = GRA_Data.Series(iSeries)
                        bshow = ds.Visible
                        If TypeOf GRA_Data.Series(iSeries).View Is SwiftPlotSeriesView Then
                            If TypeOf CType(GRA_Data.Series(iSeries).View, SwiftPlotSeriesView).AxisY Is SwiftPlotDiagramSecondaryAxisY Then

                                If ds.Tag Is Nothing OrElse ds.Tag.ToString = "" Then
                                End If
                            End If
                        End If
                        ' Series named Junctions are never listed, whatever their visibility.
                        If ds.Name = "Junctions" Then
                            bshow = False
                        End If
                        If bshow Then
                            If ds.Points.Count > 0 Then
                                lval = CLng(ds.Points(ds.Points.Count - 1).NumericalArgument)
                                If lval > diagramMinx Then diagramMinx = lval
                                If lval < diagramMaxx Then diagramMaxx = lval
                                lval = CLng(ds.Points(ds.Points.Count - 1).Values(0))
                                If lval > diagramMiny Then diagramMiny = lval
                                If lval < diagramMaxy Then diagramMaxy = lval
                            End If
                        End If
                    Catch ex As Exception

                    End Try
                Next
                ' Each column width is the length of the formatted largest last argument or value,
                ' plus one. For example, if that argument formats to five characters, every
                ' argument is padded to six so the separators line up.
                ftootip = FormattedNumber(diagramMinx, diagramMinx, diagramMinx, ComponentData.OutputData.Digits).Length + 1
                stootip = FormattedNumber(diagramMiny, diagramMiny, diagramMiny, ComponentData.OutputData.Digits).Length + 1
                ' The second pass applies the same visibility rules, so the listed series match
                ' the ones measured.
                For iSeries As Integer = 0 To GRA_Data.Series.Count - 1
                    ds = GRA_Data.Series(iSeries)
                    bshow = ds.Visible
                    If TypeOf GRA_Data.Series(iSeries).View Is SwiftPlotSeriesView Then
                        If TypeOf CType(GRA_Data.Series(iSeries).View, SwiftPlotSeriesView).AxisY Is SwiftPlotDiagramSecondaryAxisY Then

                            If ds.Tag Is Nothing OrElse ds.Tag.ToString = "" Then
                            End If
                        End If
                    End If
                    If ds.Name = "Junctions" Then
                        bshow = False
                    End If
                    If bshow Then
                        Dim scurrentdata As New TreeNode(ds.LegendText)
                        scurrentdata.Tag = ds
                        For iPoint As Integer = 0 To ds.Points.Count - 1
                            Dim scurrentdatai As New TreeNode
                            ' An empty point has no value to show, so its line carries only the
                            ' argument, followed by a colon padded to the value column width.
                            If ds.Points(iPoint).IsEmpty Then
                                minvalue = ds.Points(iPoint).NumericalArgument
                                scurrentdatai.Text = FormattedNumber(minvalue, diagramMinx, diagramMaxx, ComponentData.OutputData.Digits).PadLeft(ftootip) & " " & ": ".PadLeft(stootip)
                            Else
                                minvalue = ds.Points(iPoint).NumericalArgument
                                maxvalue = ds.Points(iPoint).Values(0)
                                scurrentdatai.Text = FormattedNumber(minvalue, diagramMinx, diagramMaxx, ComponentData.OutputData.Digits).PadLeft(ftootip) & " : " & FormattedNumber(maxvalue, diagramMiny, diagramMaxy, ComponentData.OutputData.Digits).PadLeft(stootip)
                            End If
                            scurrentdatai.Tag = ds.Points(iPoint)
                            scurrentdata.Nodes.Add(scurrentdatai)
                            ' icount counts only the series nodes added, not chart series indexes,
                            ' so a saved position maps to whichever node now sits there. If the
                            ' set of shown series changed, a different series may be reselected.
                            If icount = curSeriesidx And jcount = selectedchildidx Then selectednode = scurrentdatai
                            jcount += 1
                        Next
                        ' When no child matched, for example because a series node was selected
                        ' before, the series node itself is reselected.
                        If selectednode Is Nothing And icount = curSeriesidx Then selectednode = scurrentdata
                        numserieswithdata += 1
                        jcount = 0
                        lstData.Nodes.Add(scurrentdata)
                        icount += 1
                    End If
                Next
            End If
            If selectednode Is Nothing Then Exit Sub
            lstData.SelectedNode = selectednode
            If prevIsExpanded Then lstData.SelectedNode.Expand()
        Catch ex As Exception

        Finally
            Cursor = Cursors.Default
            lstData.ResumeLayout()
        End Try

    End Sub
    ''' <summary>
    ''' Restarts the colour sequences that GetColorforSeries hands out and the SYSTEM alternation in
    ''' SetSpecialFormat. Call it before formatting a new set of series so colours repeat the same
    ''' way.
    ''' </summary>
    Public Sub resetMinMaxColors()
        SystemPlotToggle = 0
        nextRedColors.Clear()
        nextRedColors.Add(Color.Red)
        nextRedColors.Add(Color.Firebrick)
        nextRedColors.Add(Color.OrangeRed)
        nextBlueColors.Clear()
        nextBlueColors.Add(Color.Blue)
        nextBlueColors.Add(Color.LightBlue)
        nextBlueColors.Add(Color.DodgerBlue)

    End Sub
    ''' <summary>
    ''' Returns DefaultColor unchanged for pump system curves, for graph type -1, or when there is
    ''' more than one scenario. Otherwise a title containing MAX takes the next red and a title
    ''' containing MIN the next blue, each removed from its queue. For example, three MAX titles get
    ''' Red, Firebrick and OrangeRed, and a fourth gets Red again because an empty queue is refilled
    ''' with one entry. A title with both words uses up one of each and ends blue.
    ''' </summary>
    Public Function GetColorforSeries(ByVal LineTitle As String, ByVal DefaultColor As Color) As Color
        Dim retcolor As Color = DefaultColor
        If GraphGraphset.GraphType = GraphData_Form.formusageEnum.formusagePumpSystemCurve Or GraphGraphset.GraphType = -1 Or ScenarioIDXsExisting.Count > 1 Then
            Return retcolor
        End If
        If LineTitle.ToUpper.Contains("MAX") Then
            If nextRedColors.Count = 0 Then nextRedColors.Add(Color.Red)
            retcolor = nextRedColors(0)
            nextRedColors.RemoveAt(0)
        End If
        If LineTitle.ToUpper.Contains("MIN") Then
            If nextBlueColors.Count = 0 Then nextBlueColors.Add(Color.Blue)
            retcolor = nextBlueColors(0)
            nextBlueColors.RemoveAt(0)
        End If
        Return retcolor
    End Function
    ''' <summary>
    ''' Maps a tag prefix (the text before the last " - ", or an empty string) to a list of
    ''' keyword-to-index entries into SpecialFormats; SetSpecialFormat reads it.
    ''' </summary>
    Friend Property PumpColorIndexes As SortedList(Of String, SortedList(Of String, Integer))
    ''' <summary>
    ''' icount indexes the palette built for the current series count, so it must lie between 0 and
    ''' that count minus one. Only the SwiftPlot branch accepts -1, which falls back to the first
    ''' entry.
    ''' </summary>
    Public Sub FormatSeriesLine(ByVal icount As Integer, ByVal dss As Series)
        If TypeOf dss.View Is LineSeriesView Then
            Dim lsv As LineSeriesView = CType(dss.View, LineSeriesView)
            Dim palete() As PaletteEntry = GRA_Data.GetPaletteEntries(GRA_Data.Series.Count)
            Dim newColor As Color
            If dss.Tag Is Nothing Then
                newColor = GetColorforSeries("", palete(icount).Color)
            Else
                newColor = GetColorforSeries(dss.Tag.ToString(), palete(icount).Color)
            End If
            lsv.Color = newColor
            lsv.LineMarkerOptions.Color = newColor
            lsv.LineMarkerOptions.BorderColor = newColor
            lsv.LineMarkerOptions.FillStyle.FillMode = FillMode.Solid
            lsv.LineStyle.DashStyle = DashStyle.Solid
            lsv.LineMarkerOptions.Kind = MarkerKind.Circle
            lsv.LineMarkerOptions.Size = 6
            ' Markers are set up but hidden, so only the line shows unless marker visibility is
            ' switched on.
            lsv.MarkerVisibility = DefaultBoolean.False
            If dss.Tag Is Nothing Then
            Else
                dss.LegendText = dss.Tag.ToString()
                ' Min and max lines on gradeline or profile graphs are dashed only when
                ' ShowAnimationUsing is positive.
                If (dss.Tag.ToString().ToUpper.Contains("MIN") Or dss.Tag.ToString().ToUpper.Contains("MAX")) And (GraphGraphset.GraphType = GraphData_Form.formusageEnum.formusageGraphGradeline Or GraphGraphset.GraphType = GraphData_Form.formusageEnum.formusageGraphProfile) Then
                    If GraphGraphset.ShowAnimationUsing > 0 Then lsv.LineStyle.DashStyle = DashStyle.Dash

                End If
                If dss.Tag.ToString().ToUpper.Contains("100%") And GraphGraphset.GraphType = GraphData_Form.formusageEnum.formusagePumpSystemCurve Then
                    lsv.LineStyle.DashStyle = DashStyle.Dash
                End If
            End If
            lsv.LineStyle.Thickness = 2

        Else
            ' Every other view is treated as a SwiftPlot view. Series without a Tag, or tagged
            ' Junctions, keep their current look.
            If dss.Tag Is Nothing Then
            Else
                If dss.Tag.ToString().Trim() = "Junctions" Then
                Else
                    ' With EnableMisaVoFeatures set, pump system curves and graph type -1 use the
                    ' fixed SpecialFormats scheme instead of the palette.
                    If EnableMisaVoFeatures And (GraphGraphset.GraphType = GraphData_Form.formusageEnum.formusagePumpSystemCurve Or GraphGraphset.GraphType = -1) Then
                        SetSpecialFormat(dss)
                    Else
                        Dim lsv As SwiftPlotSeriesView = CType(dss.View, SwiftPlotSeriesView)
                        Dim palete() As PaletteEntry = GRA_Data.GetPaletteEntries(GRA_Data.Series.Count)
                        Dim newColor As Color
                        ' A negative icount takes the first palette colour with an empty title, so
                        ' such a series never draws from the MIN/MAX queues.
                        If icount > -1 Then
                            If dss.Tag Is Nothing Then
                                newColor = GetColorforSeries("", palete(icount).Color)
                            Else
                                newColor = GetColorforSeries(dss.Tag.ToString(), palete(icount).Color)
                            End If
                        Else
                            newColor = GetColorforSeries("", palete(0).Color)
                        End If
                        lsv.Color = newColor
                        lsv.LineStyle.DashStyle = DashStyle.Solid
                        lsv.LineStyle.Thickness = 2
                        lsv.Antialiasing = True
                        If dss.Tag Is Nothing Then
                        Else
                            dss.LegendText = dss.Tag.ToString()
                            ' With several scenarios the MIN/MAX dashing is skipped. Series with a
                            ' DataSource are never dashed here.
                            If ScenarioIDXsExisting.Count > 1 Then
                            Else
                                If (dss.Tag.ToString().ToUpper.Contains("MIN") Or dss.Tag.ToString().ToUpper.Contains("MAX")) And (GraphGraphset.GraphType = GraphData_Form.formusageEnum.formusageGraphGradeline Or GraphGraphset.GraphType = GraphData_Form.formusageEnum.formusageGraphProfile) And dss.DataSource Is Nothing Then
                                    If GraphGraphset.ShowAnimationUsing > 0 Then lsv.LineStyle.DashStyle = DashStyle.Dash
                                End If
                            End If
                            ' For pump system curves these keyword checks run in order, and each
                            ' one overrides the colour set before it. GetColorforSeries already
                            ' returned the palette colour for this graph type, so these are the
                            ' only fixed colours.
                            If dss.Tag.ToString().ToUpper.Contains("BLEED OPEN") And GraphGraphset.GraphType = GraphData_Form.formusageEnum.formusagePumpSystemCurve Then
                                lsv.LineStyle.DashStyle = DashStyle.Dash
                                lsv.Color = Color.Gray
                            End If
                            If dss.Tag.ToString().ToUpper.Contains("BLEED OPERATION") And GraphGraphset.GraphType = GraphData_Form.formusageEnum.formusagePumpSystemCurve Then
                                lsv.Color = Color.Blue
                            End If
                            If dss.Tag.ToString().ToUpper.Contains("DISCHARGE OPERATION") And GraphGraphset.GraphType = GraphData_Form.formusageEnum.formusagePumpSystemCurve Then
                                lsv.Color = Color.Green
                            End If
                            If dss.Tag.ToString().ToUpper.Contains("AOR") And GraphGraphset.GraphType = GraphData_Form.formusageEnum.formusagePumpSystemCurve Then
                                lsv.Color = Color.Red
                            End If
                            If dss.Tag.ToString().ToUpper.Contains("POR") And GraphGraphset.GraphType = GraphData_Form.formusageEnum.formusagePumpSystemCurve Then
                                lsv.Color = Color.Blue
                            End If

                        End If

                    End If
                End If
            End If
            If dss.Tag Is Nothing Then
            Else
                ' lasttag keeps the Tag of the most recent non-line series formatted, whichever
                ' branch styled it.
                lasttag = dss.Tag.ToString
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clearing first lets the table be rebuilt without duplicate keys. Keys 1 to 16 are the
    ''' indexes that SetSpecialFormat and PumpColorIndexes refer to.
    ''' </summary>
    Public Sub LoadSpecialFormats()
        SpecialFormats.Clear()
        SpecialFormats.Add(1, Color.FromArgb(61, 65, 62)) 'dkg
        SpecialFormats.Add(2, Color.FromArgb(144, 151, 135)) 'med gray
        SpecialFormats.Add(3, Color.FromArgb(193, 206, 199)) 'lt gray
        SpecialFormats.Add(4, Color.FromArgb(232, 70, 58)) 'red
        SpecialFormats.Add(5, Color.FromArgb(0, 143, 209)) 'light blue
        SpecialFormats.Add(6, Color.FromArgb(161, 196, 48)) ' green
        SpecialFormats.Add(7, Color.FromArgb(109, 207, 246)) 'lt blue
        SpecialFormats.Add(8, Color.FromArgb(79, 161, 43)) 'dkg
        SpecialFormats.Add(9, Color.FromArgb(51, 42, 134)) 'purple
        SpecialFormats.Add(10, Color.FromArgb(252, 148, 37)) 'orange
        SpecialFormats.Add(11, Color.FromArgb(159, 42, 134)) 'lt purple
        SpecialFormats.Add(12, Color.FromArgb(252, 212, 120)) 'lt orange
        SpecialFormats.Add(13, Color.FromArgb(238, 70, 120)) 'hot pink

        SpecialFormats.Add(14, Color.FromArgb(105, 113, 70)) 'green gray
        SpecialFormats.Add(15, Color.FromArgb(205, 223, 39)) 'limeade
        SpecialFormats.Add(16, Color.FromArgb(14, 129, 147)) 'turquate
    End Sub
    ''' <summary>
    ''' Requires dss.Tag to be set and dss.View to be a SwiftPlot view; otherwise the calls below
    ''' throw.
    ''' </summary>
    Public Sub SetSpecialFormat(ByRef dss As Series)
        If SpecialFormats.Count = 0 Then
            LoadSpecialFormats()
        End If
        Dim roseries As SwiftPlotSeriesView = CType(dss.View, SwiftPlotSeriesView)
        roseries.Antialiasing = True
        dss.LegendText = dss.Tag.ToString()
        Dim plottype As String = dss.Tag.ToString()
        ' Only the text from the last hyphen onward is matched, hyphen included. For example,
        ' "Pump A - Corrected" becomes "- Corrected", so words in the prefix cannot trigger
        ' keywords.
        If plottype.Contains("-") Then plottype = plottype.Substring(plottype.LastIndexOf("-"))
        Dim dcolorindex As Integer = -1
        ' This is the look for anything no rule below changes: medium gray, thickness 2,
        ' dash-dot-dot.
        dss.View.Color = SpecialFormats(2) : roseries.LineStyle.Thickness = 2 : roseries.LineStyle.DashStyle = DashStyle.DashDotDot
        Try
            Dim PumpColorIndexeskey As String
            Dim PumpColorIndexeslist As SortedList(Of String, Integer)
            ' For graph type -1 the index list is chosen by the tag prefix before the last " - ".
            ' Otherwise, or when there is no such separator, the list under the empty key is used.
            If GraphGraphset.GraphType = -1 Then
                Dim PumpColorIndexeskeytosplit As String = dss.Tag.ToString
                If PumpColorIndexeskeytosplit Is Nothing Then PumpColorIndexeskeytosplit = ""
                Dim SNames As String = ""
                If PumpColorIndexeskeytosplit.Contains(" - ") Then
                    PumpColorIndexeslist = PumpColorIndexes(PumpColorIndexeskeytosplit.Substring(0, PumpColorIndexeskeytosplit.LastIndexOf(" - ")))
                    PumpColorIndexeskeytosplit = PumpColorIndexeskeytosplit.Substring(PumpColorIndexeskeytosplit.LastIndexOf(" - "))
                Else
                    PumpColorIndexeslist = PumpColorIndexes("")
                End If

            Else
                PumpColorIndexeslist = PumpColorIndexes("")
            End If
            ' The first key, in the list's order, that the upper-cased plot type contains gives
            ' the colour index, so keys only match when written in upper case.
            For Each PumpColorIndexeskey In PumpColorIndexeslist.Keys
                If plottype.ToUpper.Contains(PumpColorIndexeskey) Then
                    dcolorindex = PumpColorIndexeslist(PumpColorIndexeskey)
                    Exit For
                End If
            Next
        Catch ex As Exception
        End Try

        ' Only one branch of this chain applies, checked in order. 100% and MIN keep the gray
        ' default, CORRECTED and EFFICIENCY need a looked-up index, and CORRECTION uses dark gray.
        ' "CORRECTED" does not contain "CORRECTION", so a CORRECTED curve without an index keeps
        ' the default.
        If plottype.ToUpper.Contains("100%") Then
            roseries.LineStyle.DashStyle = DashStyle.DashDotDot : roseries.LineStyle.Thickness = 2 : dss.View.Color = SpecialFormats(2)
        ElseIf plottype.ToUpper.Contains("MIN") Then
            roseries.LineStyle.DashStyle = DashStyle.DashDotDot : roseries.LineStyle.Thickness = 2 : dss.View.Color = SpecialFormats(2)
        ElseIf plottype.ToUpper.Contains("CORRECTED") And dcolorindex > 0 Then
            roseries.LineStyle.DashStyle = DashStyle.Solid : roseries.LineStyle.Thickness = 3 : dss.View.Color = SpecialFormats(dcolorindex)
        ElseIf plottype.ToUpper.Contains("EFFICIENCY") And dcolorindex > 0 Then
            roseries.LineStyle.DashStyle = DashStyle.DashDot : roseries.LineStyle.Thickness = 2 : dss.View.Color = SpecialFormats(dcolorindex)
        ElseIf plottype.ToUpper.Contains("CORRECTION") Then
            roseries.LineStyle.DashStyle = DashStyle.Solid : roseries.LineStyle.Thickness = 2 : dss.View.Color = SpecialFormats(1)  'dkg
        End If
        ' The checks from here on are independent and run after the chain, so each overrides the
        ' chain and any earlier check here. roseries and dss.View are the same object, so setting
        ' either colour changes the line.
        If plottype.ToUpper.Contains("AOR") Then
            roseries.LineStyle.DashStyle = DashStyle.Dash : roseries.LineStyle.Thickness = 2 : roseries.Color = SpecialFormats(4) : dss.View.Color = SpecialFormats(4)
        End If
        If plottype.ToUpper.Contains("POR") Then
            roseries.LineStyle.DashStyle = DashStyle.Dash : roseries.LineStyle.Thickness = 2 : roseries.Color = SpecialFormats(6) : dss.View.Color = SpecialFormats(6)
        End If
        If plottype.ToUpper.Contains("SYSTEM") Then
            ' SYSTEM curves alternate between SpecialFormats 4 and 5 through the shared
            ' SystemPlotToggle. For example, three system curves after a reset get 4, 5 and 4.
            roseries.LineStyle.DashStyle = DashStyle.Solid : roseries.LineStyle.Thickness = 3 : roseries.Color = SpecialFormats(4 + SystemPlotToggle)
            If Me.SystemPlotToggle <> 0 Then
                SystemPlotToggle = 0
            Else
                SystemPlotToggle = 1
            End If
        End If
        ' COMPOSITE is checked last, so a tag matching several keywords ends up solid with colour
        ' 7.
        If plottype.ToUpper.Contains("COMPOSITE") Then
            roseries.LineStyle.DashStyle = DashStyle.Solid : roseries.LineStyle.Thickness = 3 : roseries.Color = SpecialFormats(7)
        End If
    End Sub
End Class
