' Fills a graph-formatting dialog from the chart on FORMGraphChild, which is a DevExpress chart
' with primary X and Y axes and an optional secondary Y axis. GetData reads header, axis-title and
' legend fonts, axis ranges, tick settings and auto-scale flags, and copies them into text boxes,
' track bars and labels. The loading flag is raised for the whole copy. Error handling is switched
' to resume-next, so a failing read skips only that one control.
Imports DevExpress.XtraCharts


Partial Class GraphFormat_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to True while GetData copies chart values into the controls, and set back to False at
    ''' the end of GetData.
    ''' </summary>
    Dim loading As Boolean

    Friend WithEvents lblY2 As System.Windows.Forms.Label
    Friend WithEvents lblY2Axis As System.Windows.Forms.Label
    Friend WithEvents lblFont As System.Windows.Forms.Label
    Friend WithEvents cmdFont As System.Windows.Forms.Button
    Friend WithEvents txtMinY As System.Windows.Forms.TextBox
    Friend WithEvents txtMaxY As System.Windows.Forms.TextBox
    Friend WithEvents txtMajorY As System.Windows.Forms.TextBox
    Friend WithEvents txtMinorY As System.Windows.Forms.TextBox
    Friend WithEvents pnlY2Axis As System.Windows.Forms.Panel
    Friend WithEvents txtMinY2 As System.Windows.Forms.TextBox
    Friend WithEvents txtMaxY2 As System.Windows.Forms.TextBox
    Friend WithEvents txtMajorY2 As System.Windows.Forms.TextBox
    Friend WithEvents txtMinorY2 As System.Windows.Forms.TextBox
    Friend WithEvents txtHeader As System.Windows.Forms.TextBox
    Friend WithEvents tbHHeader As AFTTrackBar
    Friend WithEvents lH As System.Windows.Forms.Label
    Friend WithEvents txtX As System.Windows.Forms.TextBox
    Friend WithEvents tbHX As AFTTrackBar
    Friend WithEvents lX As System.Windows.Forms.Label
    Friend WithEvents txtY As System.Windows.Forms.TextBox
    Friend WithEvents tbHY As AFTTrackBar
    Friend WithEvents lYL As System.Windows.Forms.Label
    Friend WithEvents pnlY2 As System.Windows.Forms.Panel
    Friend WithEvents txtY2 As System.Windows.Forms.TextBox
    Friend WithEvents tbHY2 As AFTTrackBar
    Friend WithEvents lYR As System.Windows.Forms.Label
    Friend WithEvents txtMinX As System.Windows.Forms.TextBox
    Friend WithEvents txtMaxX As System.Windows.Forms.TextBox
    Friend WithEvents txtMajorX As System.Windows.Forms.TextBox
    Friend WithEvents txtMinorX As System.Windows.Forms.TextBox
    Friend WithEvents tbL As AFTTrackBar
    Friend WithEvents lL As System.Windows.Forms.Label
    Friend WithEvents chkAutoScaleY As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutoScaleY2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutoScaleX As System.Windows.Forms.CheckBox
    Friend WithEvents tab_LinesbyKey As DevExpress.XtraTab.XtraTabPage

    Sub GetData()

        loading = True
        ' From here, any statement that raises an error is skipped and the next one runs, so that
        ' control keeps its previous value.
        On Error Resume Next
        If FORMGraphChild.GRA_Data.Diagram Is Nothing Then Exit Sub

        ' Only the first line of a multi-line header is edited; for example, a header "Pressure" +
        ' CrLf + "Run 3" gives "Pressure".
        If FORMGraphChild.GraphHeader.Text.Contains(vbCrLf) Then
            txtHeader.Text = FORMGraphChild.GraphHeader.Text.Substring(0, FORMGraphChild.GraphHeader.Text.IndexOf((vbCrLf)))
        Else
            txtHeader.Text = FORMGraphChild.GraphHeader.Text
        End If

        ' With no Y2 title, or with SameYParameterCheck set, the Y2 fields are cleared and
        ' auto-scale is disabled. The Y2 panels stay visible only when SameYParameterCheck is set.
        ' txtY2 is filled again further down from the stripped axis title.
        If FORMGraphChild.GraphAxisY2.Title.Text = "" Or FORMGraphChild.SameYParameterCheck Then
            txtMinorY2.Enabled = False
            txtY2.Text = ""
            txtMaxY2.Text = ""
            txtMinY2.Text = ""
            txtMajorY2.Text = ""
            txtMinorY2.Text = ""
            chkAutoScaleY2.Enabled = False
            If FORMGraphChild.SameYParameterCheck Then
                pnlY2.Visible = True
                lblY2.Visible = True
                txtY2.Visible = True
                pnlY2Axis.Visible = True
                lblY2Axis.Visible = True
            Else
                pnlY2.Visible = False
                lblY2.Visible = False
                pnlY2Axis.Visible = False
                lblY2Axis.Visible = False
            End If
        Else
            chkAutoScaleY2.Enabled = True
            txtY2.Enabled = True
            tbHY2.Enabled = True
            txtMinorY2.Enabled = True
            lYR.Enabled = True
            lYR.ForeColor = Color.Black
            pnlY2.Visible = True
            lblY2.Visible = True
            pnlY2Axis.Visible = True
            lblY2Axis.Visible = True
        End If

        ' When the legend is visible, nothing is changed here. Otherwise the legend size track bar
        ' and its label are greyed out.
        If FORMGraphChild.GRA_Data.Legend.Visibility = DevExpress.Utils.DefaultBoolean.True Then
        Else
            tbL.Enabled = False
            lL.Enabled = False
            lL.ForeColor = Color.LightGray
        End If

        txtX.Text = FORMGraphChild.GraphTitleStripUnits(Graph_UC.GraphAreaEnum.XAxis)
        txtY2.Text = FORMGraphChild.GraphTitleStripUnits(Graph_UC.GraphAreaEnum.YAxis2)
        txtY.Text = FORMGraphChild.GraphTitleStripUnits(Graph_UC.GraphAreaEnum.YAxis)

        ' The preview label takes the header's font family and style but keeps the font button's
        ' point size, so a large header font does not enlarge the label.
        lblFont.Font =
            New Font(FORMGraphChild.GraphHeader.Font.FontFamily.Name,
                     cmdFont.Font.SizeInPoints,
                     FORMGraphChild.GraphHeader.Font.Style)
        lblFont.Text = FORMGraphChild.GraphHeader.Font.FontFamily.Name
        ' Track bars and size labels receive the font sizes in points.
        tbHHeader.Value = FORMGraphChild.GraphHeader.Font.SizeInPoints
        tbHX.Value = FORMGraphChild.GraphAxisX.Title.Font.SizeInPoints
        tbHY.Value = FORMGraphChild.GraphAxisY.Title.Font.SizeInPoints
        ' The secondary-axis count decides the Y2 size. Any diagram that is not an XYDiagram is
        ' cast to SwiftPlotDiagram, because only these two types expose SecondaryAxesY here.
        If TypeOf FORMGraphChild.GRA_Data.Diagram Is XYDiagram Then
            If CType(FORMGraphChild.GRA_Data.Diagram, XYDiagram).SecondaryAxesY.Count = 0 Then
                ' With no secondary Y axis, the Y2 size track bar is set to 16 and its label is
                ' left blank.
                tbHY2.Value = 16
            Else
                tbHY2.Value = FORMGraphChild.GraphAxisY2.Title.Font.SizeInPoints
            End If
            tbL.Value = FORMGraphChild.GRA_Data.Legend.Font.SizeInPoints

            lH.Text = FORMGraphChild.GraphHeader.Font.SizeInPoints
            lYL.Text = FORMGraphChild.GraphAxisY.Title.Font.SizeInPoints
            lX.Text = FORMGraphChild.GraphAxisX.Title.Font.SizeInPoints
            If CType(FORMGraphChild.GRA_Data.Diagram, XYDiagram).SecondaryAxesY.Count = 0 Then
                lYR.Text = ""
            Else
                lYR.Text = FORMGraphChild.GraphAxisY2.Title.Font.SizeInPoints
            End If
        Else
            If CType(FORMGraphChild.GRA_Data.Diagram, SwiftPlotDiagram).SecondaryAxesY.Count = 0 Then
                tbHY2.Value = 16
            Else
                tbHY2.Value = FORMGraphChild.GraphAxisY2.Title.Font.SizeInPoints
            End If
            tbL.Value = FORMGraphChild.GRA_Data.Legend.Font.SizeInPoints

            lH.Text = FORMGraphChild.GraphHeader.Font.SizeInPoints
            lYL.Text = FORMGraphChild.GraphAxisY.Title.Font.SizeInPoints
            lX.Text = FORMGraphChild.GraphAxisX.Title.Font.SizeInPoints
            If CType(FORMGraphChild.GRA_Data.Diagram, SwiftPlotDiagram).SecondaryAxesY.Count = 0 Then
                lYR.Text = ""
            Else
                lYR.Text = FORMGraphChild.GraphAxisY2.Title.Font.SizeInPoints
            End If
        End If
        lL.Text = FORMGraphChild.GRA_Data.Legend.Font.SizeInPoints
        ' Range boxes show the axes' WholeRange limits. Minor-tick boxes come from
        ' GraphAxisTickCountGet, while major boxes show the axis GridSpacing.
        txtMaxX.Text = FORMGraphChild.GraphAxisX.WholeRange.MaxValue
        txtMinX.Text = FORMGraphChild.GraphAxisX.WholeRange.MinValue
        txtMaxY.Text = FORMGraphChild.GraphAxisY.WholeRange.MaxValue
        txtMinY.Text = FORMGraphChild.GraphAxisY.WholeRange.MinValue
        txtMinorX.Text = FORMGraphChild.GraphAxisTickCountGet(Graph_UC.GraphAreaEnum.XAxis)
        txtMajorX.Text = FORMGraphChild.GraphAxisX.NumericScaleOptions.GridSpacing
        txtMinorY.Text = FORMGraphChild.GraphAxisTickCountGet(Graph_UC.GraphAreaEnum.YAxis)
        txtMajorY.Text = FORMGraphChild.GraphAxisY.NumericScaleOptions.GridSpacing

        ' This check looks only at the Y2 title. So when SameYParameterCheck is set and Y2 has a
        ' title, the Y2 range and tick boxes are filled and the minor box is enabled again,
        ' overriding the clearing done above.
        If FORMGraphChild.GraphAxisY2.Title.Text = "" Then
            txtMaxY2.Text = ""
            txtMinY2.Text = ""
            txtMinorY2.Text = ""
            txtMajorY2.Text = ""
            txtMinorY2.Enabled = False
        Else
            txtMaxY2.Text = FORMGraphChild.GraphAxisY2.WholeRange.MaxValue
            txtMinY2.Text = FORMGraphChild.GraphAxisY2.WholeRange.MinValue
            txtMinorY2.Text = FORMGraphChild.GraphAxisTickCountGet(Graph_UC.GraphAreaEnum.YAxis2)
            txtMajorY2.Text = FORMGraphChild.GraphAxisY2.NumericScaleOptions.GridSpacing
            txtMinorY2.Enabled = True
        End If

        ' Auto-scale check boxes reflect the graph set's stored Format flags, not the current axis
        ' state.
        chkAutoScaleX.Checked = FORMGraphChild.GraphGraphset.Format.AutoScaleX
        chkAutoScaleY.Checked = FORMGraphChild.GraphGraphset.Format.AutoScaleY
        chkAutoScaleY2.Checked = FORMGraphChild.GraphGraphset.Format.AutoScaleY2

        ' The lines-by-key tab page is hidden in both branches of this feature flag.
        If GlobalDeclarations.EnableMisaVoFeatures Then
            tab_LinesbyKey.PageVisible = False
        Else
            tab_LinesbyKey.PageVisible = False
        End If

        ' Cleared only when GetData runs to the end. The early Exit Sub for a chart with no
        ' diagram returns while it is still True.
        loading = False


    End Sub

End Class
