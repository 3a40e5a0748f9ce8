' Holds the state and routines of a chart user control that draws a result graph with an optional
' overlay of junction markers. clear puts the chart back to an empty state. GraphExists then turns
' the toolbar items on or off to suit the current axes, diagram type and generation details.
' TimeSettingsApply and TimeSettingsSave copy the TimeLabel properties to and from the time label
' controls. AddJunctionLabels turns JunctionLabels into orange dotted constant lines on the X axis
' plus a point series named Junctions, and ShowJunctionLabels hides or shows both. clear and the
' GraphExists setter call methods on ErrorMessages, JunctionLabels, GraphFormatIndexes and
' GraphsToAnimate, so these lists must exist before either runs.
Imports DevExpress.XtraCharts
Imports DevExpress.Utils
Imports System.ComponentModel

Partial Friend Class Graph_UC
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

    Friend Property CheckedOtherGraphs As Boolean
    Friend Property docTabMain As DevExpress.XtraBars.Docking2010.Views.BaseDocument
    Friend Property docGraphTiler As GraphTiler_UC
    Friend Property DocPanel As DevExpress.XtraBars.Docking.DockPanel
    ''' <summary>
    ''' Messages for the error label; clear shows the first one when it is asked to keep errors.
    ''' </summary>
    Friend Property ErrorMessages As List(Of String)
    Friend Property GraphGrTransObj As GraphTransient
    Friend Property GraphsAll As List(Of Graph_UC)
    Friend Property GraphsToAnimate As List(Of Graph_UC)
    ''' <summary>
    ''' Set while this graph shows concatenated (special) animation data; the crosshair is then off.
    ''' </summary>
    Friend Property SpecialConcatMode As Boolean = False

#End Region


    ''' <summary>
    ''' Pushes the stored TimeLabel values onto the label, its font and the show toggle, then
    ''' refreshes the text through UpdateTime. TimeLabelUnits is saved by TimeSettingsSave but not
    ''' applied here.
    ''' </summary>
    Public Sub TimeSettingsApply()
        lblTimeDecimals.Text = TimeLabelDecimals
        lblAnimation.Font = New System.Drawing.Font(lblAnimation.Font.FontFamily.Name, TimeLabelFontSize)
        lblAnimation.Left = TimeLabelLocX
        lblAnimation.Top = TimeLabelLocY
        tb_gr_TimeShow.Checked = TimeLabelShow
        lblAnimation.Visible = TimeLabelShow
        UpdateTime()
    End Sub
    Public Sub TimeSettingsSave()
        ' Skipped while GraphResetting is set, so no control state is copied back or checked for
        ' changes during a reset.
        If GraphResetting Then Exit Sub
        ' Val reads the leading number in the text and gives 0 for non-numeric text. Storing the
        ' result into an Integer rounds it, so "2.7" becomes 3.
        TimeLabelDecimals = Val(lblTimeDecimals.Text)
        TimeLabelUnits = AnimtaionTimeUnits
        ' Font.Size is a Single and is rounded into the Integer property, so a size of 9.75 is
        ' saved as 10.
        TimeLabelFontSize = lblAnimation.Font.Size
        TimeLabelLocX = lblAnimation.Left
        TimeLabelLocY = lblAnimation.Top
        TimeLabelShow = tb_gr_TimeShow.Checked
        CheckChanges()
    End Sub

    ''' <summary>
    ''' The header text without the time line: the text before the first line break.
    ''' </summary>
    Friend ReadOnly Property GraphHeaderNoTime() As String
        Get
            ' Only a vbCrLf pair splits the text: "Flow" & vbCrLf & "T=3.5" gives "Flow", while a
            ' lone line feed leaves the whole text.
            If GraphHeader.Text.Contains(vbCrLf) Then Return GraphHeader.Text.Substring(0, GraphHeader.Text.IndexOf(vbCrLf))
            Return GraphHeader.Text
        End Get
    End Property

    <Bindable(True)> Friend Property GraphName As String
        Get
            ' A non-empty graphset name takes priority over the header's first line. The setter
            ' ignores its value, so writes through binding change nothing.
            If GraphGraphset.Name = "" Then
                Return GraphHeaderNoTime
            Else
                Return GraphGraphset.Name
            End If
        End Get
        Set(value As String)
        End Set
    End Property

    Friend Property TimeLabelDecimals As Integer
    Friend Property TimeLabelUnits As String
    Friend Property TimeLabelFontSize As Integer
    Friend Property TimeLabelLocX As Integer
    Friend Property TimeLabelLocY As Integer
    Friend Property TimeLabelShow As Boolean

    Friend Property AutoScaleX As Boolean
    Friend Property AutoScaleY As Boolean
    Friend Property AutoScaleY2 As Boolean

    Friend Property GraphFormatIndexes As List(Of Integer)

    Friend Property PrintPReview As Boolean

    Friend Property GenerationDetails As Object

    ''' <summary>
    ''' Every assignment runs the whole setter, including when the value is unchanged. The loop
    ''' enables or disables every bar item by the new value. The lines after it run for both values,
    ''' so the items they set override the loop's result.
    ''' </summary>
    Friend Property GraphExists As Boolean
        Get
            Return mGraphExists
        End Get
        Set(value As Boolean)
            mGraphExists = value
            Dim Item As DevExpress.XtraBars.BarItem
            For Each Item In BarManager1.Items
                Item.Enabled = mGraphExists
            Next

            ' With no junction labels the overlay toggle is unchecked and disabled, together with
            ' the label manager button.
            If JunctionLabels.Count = 0 Then
                tb_Gr_ShowJctOverlay.Checked = False
                tb_Gr_ShowJctOverlay.Enabled = False
                tb_gr_ManageJunctionLabels.Enabled = False

            End If
            If ComponentData.OutputData.IsThereOutput Then
                tb_GR_SelectGraphData.Enabled = True
            End If
            cmGraph.Enabled = True
            tb_gr_SaveOverwrite.Enabled = False
            tb_gr_AddNewTab.Enabled = True

            ' The secondary Y format button is shown only when a Y2 axis exists and its title text
            ' is non-empty; otherwise the primary button reads plain "Y-Axis".
            If GraphAxisY2 Is Nothing Then
                tb_gr_FmtAxisY2.Enabled = False
                tb_gr_FmtAxisY2.Visible = False
                tb_gr_FmtAxisY.Text = "Y-Axis"
            Else
                If CType(GraphAxisY2.Title, DevExpress.XtraCharts.Title).Text = "" Then
                    tb_gr_FmtAxisY2.Enabled = False
                    tb_gr_FmtAxisY2.Visible = False
                    tb_gr_FmtAxisY.Text = "Y-Axis"
                Else
                    tb_gr_FmtAxisY2.Enabled = True
                    tb_gr_FmtAxisY2.Visible = True
                    tb_gr_FmtAxisY.Text = "Y-Axis (Primary)"
                End If
            End If
            tb_gr_GraphGuide.Enabled = True
            tb_gr_timeFontSize.Visible = True
            tb_gr_TimeShow.Visible = True
            tb_gr_timeUnits.Visible = True
            tb_gr_TimeDecimalPlaces.Visible = True
            tb_gr_ShowPointMarkers.Visible = False
            ' Swift plot diagrams also get the point marker button disabled; it is hidden just
            ' above for every diagram type.
            If TypeOf (GRA_Data.Diagram) Is DevExpress.XtraCharts.SwiftPlotDiagram Then
                tb_gr_ShowPointMarkers.Enabled = False
            End If

            If GenerationDetails = "" Then
                tb_gr_GenerationDetails.Visible = False
            Else
                tb_gr_GenerationDetails.Visible = True
            End If
            ' The setting decides whether the copy command appears on the toolbar or in the
            ' context menu, never both.
            If EnableMisaVoFeatures Then
                tb_GR_CopyData.Visible = False
                cmCopyData.Visible = True
            Else
                tb_GR_CopyData.Visible = True
                cmCopyData.Visible = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Resets series, axes, annotations, error display, animation state and the graphset. With
    ''' KeepErrors the message list survives and its first entry is put back into lblError.
    ''' </summary>
    Friend Sub clear(Optional KeepErrors As Boolean = False)
        GraphAxisY2Clear()
        GraphFormatIndexes.Clear()
        GenerationDetails = ""

        GraphAxisY.Logarithmic = False
        GraphAxisY.LogarithmicBase = 10
        GraphAxisY.WholeRange.AlwaysShowZeroLevel = True
        chkLogarithmic.Checked = False
        GraphGrTransObj.FRMGraph = Me
        ' Walks from the last index down to 1, so RemoveAt does not shift controls not yet
        ' visited. Index 0 is never removed, and only Graph_UC children are disposed.
        If pnlMultiGraph.Controls.Count > 1 Then
            For Panelindex As Integer = pnlMultiGraph.Controls.Count - 1 To 1 Step -1
                If TypeOf pnlMultiGraph.Controls(Panelindex) Is Graph_UC Then
                    Dim GraphUC As Graph_UC = pnlMultiGraph.Controls(Panelindex)
                    pnlMultiGraph.Controls.RemoveAt(Panelindex)
                    DisposeControls(GraphUC)
                End If
            Next
        End If
        AnimationMode = AnimationModeEnum.AnimationModeNotUsed

        GraphHeader.Text = ""
        lblError.Visible = False
        lblError.Text = ""
        btnError.Visible = False

        lstData.Nodes.Clear()
        If KeepErrors Then
            ' lblError was hidden a few lines above, so the restored text stays hidden until
            ' something shows the label.
            If ErrorMessages.Count > 0 Then lblError.Text = ErrorMessages(0)
        Else
            ErrorMessages.Clear()
        End If

        JunctionLabels.Clear()

        If GraphAxisX.ConstantLines IsNot Nothing Then
            GraphAxisX.ConstantLines.Clear()
        End If
        ' Any diagram that is not an XYDiagram is cast to SwiftPlotDiagram. Another diagram type
        ' would make that cast throw, and the empty Catch swallows it.
        Try
            If GRA_Data.Diagram IsNot Nothing Then
                If TypeOf GRA_Data.Diagram Is XYDiagram Then
                    CType(GRA_Data.Diagram, XYDiagram).SecondaryAxesY.Clear()
                Else
                    CType(GRA_Data.Diagram, SwiftPlotDiagram).SecondaryAxesY.Clear()
                End If
            End If
        Catch ex As Exception

        End Try
        ' The name is cleared on the old graphset before a fresh one with an empty format and a
        ' PropertiesChanged handler replaces it.
        GraphGraphset.Name = ""
        GraphGraphset = New Graph_Cls
        GraphGraphset.Format = New CGraphSetFormat
        AddHandler GraphGraphset.PropertiesChanged, AddressOf GraphPropertiesChanged
        GRA_Data.Series.Clear()
        GRA_Data.AnnotationRepository.Clear()

        GRA_Data.BackColor = System.Drawing.Color.White
        GRA_Data.Legend.Visibility = DevExpress.Utils.DefaultBoolean.True
        GRA_Data.PaletteName = "Default"

        ' Max is written before Min, so the new maximum is never below the old minimum at the
        ' moment it is set. Auto then hands both visual ranges back to automatic scaling.
        GraphAxisX.VisualRange.MaxValue = Double.MaxValue
        GraphAxisX.VisualRange.MinValue = Double.MinValue
        GraphAxisY.VisualRange.MaxValue = Double.MaxValue
        GraphAxisY.VisualRange.MinValue = Double.MinValue

        GraphAxisX.VisualRange.Auto = True
        GraphAxisX.VisualRange.SideMarginsValue = 0
        GraphAxisY.VisualRange.Auto = True
        GraphAxisY.VisualRange.SideMarginsValue = 0
        GraphAxisY.VisualRange.AutoSideMargins = False
        GraphAxisX.VisualRange.AutoSideMargins = False
        ' The three assignments run the setter three times. The final False leaves every bar item
        ' disabled, apart from those the setter sets explicitly.
        GraphExists = False
        GraphExists = True
        GraphExists = False

        FORMMDI.UpdateGraphMenus(Me)

        CheckedOtherGraphs = False
        lblFormat.Visible = False
        lblAnimation.Visible = False
        pnlFontTime.SendToBack()
        pnlTimeDecimals.SendToBack()

        AnimationType = GlobalDeclarations.paramValEnum.paramValMaxMin
        ShowTime = False
        GraphsToAnimate.Clear()
        CurrentScenarioIndex = 0
        RemoveSeriesNotShownLabel()

    End Sub

    ''' <summary>
    ''' Runs only when there are at least two series. It moves the newest series onto a new pane
    ''' with its own secondary X and Y axes. Diagram and series view are converted implicitly to
    ''' XYDiagram and LineSeriesView. Each call adds one more pane and axis pair with the same
    ''' names.
    ''' </summary>
    Public Sub PutSeriesOnPanel()
        If GRA_Data.Series.Count > 1 Then
            Dim theXYDiagram As DevExpress.XtraCharts.XYDiagram
            Dim ln As DevExpress.XtraCharts.LineSeriesView
            Dim mySeries As DevExpress.XtraCharts.Series
            mySeries = GRA_Data.Series(GRA_Data.Series.Count - 1)
            theXYDiagram = GRA_Data.Diagram
            theXYDiagram.SecondaryAxesX.Add(New DevExpress.XtraCharts.SecondaryAxisX("My Axis X"))
            theXYDiagram.SecondaryAxesY.Add(New DevExpress.XtraCharts.SecondaryAxisY("My Axis Y"))
            theXYDiagram.Panes.Add(New DevExpress.XtraCharts.XYDiagramPane("My Pane"))

            ln = mySeries.View
            ln.AxisX = theXYDiagram.SecondaryAxesX(theXYDiagram.SecondaryAxesX.Count - 1)
            ln.AxisY = theXYDiagram.SecondaryAxesY(theXYDiagram.SecondaryAxesY.Count - 1)
            ln.Pane = theXYDiagram.Panes(theXYDiagram.Panes.Count - 1)
        End If
    End Sub

    Public Sub ShowJunctionOverlay(show As Boolean)
    End Sub

    Friend Property AnnotationMode As Boolean
    ''' <summary>
    ''' Keeps the Label toggle on FORMMenus in step with the flag.
    ''' </summary>
    Public Sub SetAnnotationMode(mode As Boolean)
        AnnotationMode = mode
        FORMMenus.tb_Gr_Label.Checked = mode
    End Sub

    Friend Property JunctionLabels As List(Of JunctionLabelData)

    ''' <summary>
    ''' Every visible label gets a unique X position. Then each label with a non-zero JctIndex gets
    ''' a constant line and a marker point. All existing X-axis constant lines are cleared first,
    ''' and a new Jseries is built on each call.
    ''' </summary>
    Public Sub AddJunctionLabels()
        If JunctionLabels.Count > 0 Then
            GraphAxisX.ConstantLines.Clear()
            Jseries = New Series
            CType(Jseries, DevExpress.XtraCharts.Series).ChangeView(DevExpress.XtraCharts.ViewType.Point)

            ' The dictionary is keyed and sorted by X, so lines and points are created in
            ' ascending X order.
            Dim usedXLocations As New SortedDictionary(Of Single, JunctionLabelData)
            For Each item In JunctionLabels
                If item.Visible Then
                    Dim added As Boolean = False
                    Dim tries As Integer = 0
                    Do Until added = True
                        If usedXLocations.ContainsKey(item.XValue) Then
                            ' A clash nudges the label right by the larger of 0.00001 and one
                            ' millionth of |X|. For example, 100 becomes 100.0001 and 2 becomes
                            ' 2.00001. The nudged value is written back into the label itself.
                            item.XValue = item.XValue + Math.Max(0.00001, Math.Abs(item.XValue) * 0.000001)
                        Else
                            usedXLocations.Add(item.XValue, item)
                            added = True
                        End If
                        tries += 1
                        ' After ten attempts for one label, Exit Do gives up on that label only,
                        ' so it gets no line or marker and the scan moves on to the next label.
                        If tries > 9 Then
                            Exit Do
                        End If
                    Loop
                End If
            Next

            Dim i As Integer
            For Each jl As JunctionLabelData In usedXLocations.Values
                ' Labels with JctIndex 0 keep their X slot but get no line or marker.
                If jl.JctIndex = 0 Then Continue For
                Dim Jline As New ConstantLine
                i = i + 1
                Jline.AxisValue = jl.XValue

                Jline.ShowInLegend = False
                Jline.LegendText = "J" & CStr(JctObj(jl.JctIndex).Number)
                Jline.Color = System.Drawing.Color.Orange
                Jline.LineStyle.DashStyle = DevExpress.XtraCharts.DashStyle.Dot
                Jline.LineStyle.Thickness = 1
                Jline.ShowBehind = True
                ' The marker sits 2% of the whole Y range below its top. For example, a range of 0
                ' to 50 puts it at 49. Below 400 pixels of control height the offset becomes 5% of
                ' the visual range but is still taken from the whole range's maximum.
                Dim transy = (GraphAxisY.WholeRange.MaxValue - GraphAxisY.WholeRange.MinValue) * 0.02
                If Me.Height < 400 Then transy = (GraphAxisY.VisualRange.MaxValue - GraphAxisY.VisualRange.MinValue) * 0.05
                GraphSeriesAddPoint(Jseries, jl.XValue, (GraphAxisY.WholeRange.MaxValue - transy), True)
                ' The point's tag carries the same "J" plus junction number text as the line's
                ' legend text.
                Jseries.Points(Jseries.Points.Count - 1).Tag = "J" & CStr(JctObj(jl.JctIndex).Number)
                GraphAxisX.ConstantLines.Add(Jline)
            Next
            ' Point labels start hidden. The overlap settings below take effect only if labels are
            ' switched on later; the crosshair stays enabled for the markers.
            Jseries.LabelsVisibility = DevExpress.Utils.DefaultBoolean.False

            Jseries.Label.ResolveOverlappingMode = ResolveOverlappingMode.JustifyAroundPoint
            Jseries.Label.ResolveOverlappingMinIndent = 10

            Jseries.Name = "Junctions"
            Jseries.Tag = "Junctions"
            Jseries.ShowInLegend = False
            Jseries.CrosshairEnabled = DevExpress.Utils.DefaultBoolean.True
            CType(Jseries.View, DevExpress.XtraCharts.PointSeriesView).Color = Color.DimGray
            CType(Jseries.View, DevExpress.XtraCharts.PointSeriesView).PointMarkerOptions.Size = 1
            GRA_Data.Series.Add(Jseries)
            ResetJunctionSeries()
            tb_Gr_ShowJctOverlay.Checked = True
            tb_Gr_ShowJctOverlay.Enabled = True
            tb_gr_ManageJunctionLabels.Enabled = True

        Else
            tb_Gr_ShowJctOverlay.Checked = False
            tb_Gr_ShowJctOverlay.Enabled = False
            tb_gr_ManageJunctionLabels.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Toggles every constant line on the X axis, not only junction lines, and then the Junctions
    ''' series if one has been built.
    ''' </summary>
    Public Sub ShowJunctionLabels(show As Boolean)
        For Each CL As ConstantLine In GraphAxisX.ConstantLines
            CL.Visible = show
        Next
        If Jseries Is Nothing Then Exit Sub
        Jseries.Visible = show
    End Sub

    ''' <summary>
    ''' Parses the value's text as an Integer: a Double 3.0 prints as "3" and passes, while 3.5
    ''' fails. A Nothing value throws on ToString.
    ''' </summary>
    Friend Function IsInteger(value As Object) As Boolean
        Dim struct As Integer
        Dim result As Boolean = Integer.TryParse(value.ToString(), struct)
        If result = True Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub GRA_Data_AxisVisualRangeChanged(sender As Object, e As DevExpress.XtraCharts.AxisRangeChangedEventArgs) Handles GRA_Data.AxisVisualRangeChanged
        ' The flag is consumed once per range change, so the junction series reset and the
        ' stacked-graph zoom run only after something has set RangeChanged.
        If RangeChanged Then
            RangeChanged = False

            ResetJunctionSeries()
            ZoomStackedGraphs()
        End If
        Try
            ' Double.Equals, unlike the = operator, treats NaN as equal to NaN, so this does
            ' detect a NaN minimum and sets the whole range minimum to 0. Conversion errors are
            ' swallowed.
            If CDbl(e.MinChange.NewValue).Equals(Double.NaN) Then
                e.Axis.WholeRange.MinValue = 0
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub GRA_Data_CustomDrawAxisLabel(sender As Object, e As DevExpress.XtraCharts.CustomDrawAxisLabelEventArgs) Handles GRA_Data.CustomDrawAxisLabel
        Try
            ' Only for solution graphs on the primary X axis, integer ticks are replaced by
            ' PipeAxisXIndex entries. With five entries, tick 2 shows entry 2, while ticks 0, 5 or
            ' 2.5 show blank.
            If GraphGraphset.GraphType = GraphData_Form.formusageEnum.formusageGraphSolutions Then
                If e.Item.Axis.Name = "Primary AxisX" Then
                    If IsInteger(e.Item.AxisValue) Then
                        If PipeAxisXIndex.Count > CInt(e.Item.AxisValue) And e.Item.AxisValue > 0 Then
                            e.Item.Text = CStr(PipeAxisXIndex.Item(CInt(e.Item.AxisValue)))
                        Else
                            e.Item.Text = ""
                        End If
                    Else
                        e.Item.Text = ""
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
