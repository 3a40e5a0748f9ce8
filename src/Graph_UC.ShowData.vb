Partial Friend Class Graph_UC

    ''' <summary>
    ''' Shows the data already plotted in GRA_Data: the legend titles set in Graphics.NumSetTitles
    ''' (1-based, slot i titles series i - 1; empty slots leave the series' own text) go onto the
    ''' series, the data point list is rebuilt when Refresh is set, and the error messages are
    ''' shown. Returns "" when there is data to show, otherwise the message to show instead.
    ''' </summary>
    Friend Function ShowData(ByVal Refresh As Boolean) As String

        If GRA_Data.Series.Count = 0 Then
            If ErrorMessages IsNot Nothing AndAlso ErrorMessages.Count > 0 Then Return ErrorMessages(0)
            Return "There is no data to graph."
        End If

        If Graphics.NumSetTitles IsNot Nothing Then
            For i As Integer = 1 To Math.Min(Graphics.NumSetTitles.GetUpperBound(0), GRA_Data.Series.Count)
                If Not String.IsNullOrEmpty(Graphics.NumSetTitles(i)) Then GRA_Data.Series(i - 1).LegendText = Graphics.NumSetTitles(i)
            Next i
        End If

        ShowDataPointData(Refresh)
        If ErrorMessages IsNot Nothing AndAlso ErrorMessages.Count > 0 Then ShowErrorMessages()
        If Refresh Then GRA_Data.Refresh()
        Return ""

    End Function

    ''' <summary>
    ''' Shows or hides the point markers of every line series of the graph. Swift plot series
    ''' draw no markers and are left as they are. RefreshGraph redraws the chart afterwards.
    ''' </summary>
    Friend Sub ShowPoints(ByVal Show As Boolean, ByVal RefreshGraph As Boolean)
        Dim Visibility As DevExpress.Utils.DefaultBoolean = If(Show, DevExpress.Utils.DefaultBoolean.True, DevExpress.Utils.DefaultBoolean.False)
        For Each s As DevExpress.XtraCharts.Series In GRA_Data.Series
            If TypeOf s.View Is DevExpress.XtraCharts.LineSeriesView Then DirectCast(s.View, DevExpress.XtraCharts.LineSeriesView).MarkerVisibility = Visibility
        Next s
        If RefreshGraph Then GRA_Data.Refresh()
    End Sub

    ''' <summary>
    ''' Brings up the graph parameters (the Graph Control data selection) for this graph, hiding
    ''' the formatting panel.
    ''' </summary>
    Friend Sub SelectGraphData()
        FORMMDIControls.MdiControlsGraph1.ShowFormatting(False)
        If FORMGraphData IsNot Nothing Then FORMGraphData.Visible = True
    End Sub

    ''' <summary>
    ''' Adds a text annotation in the middle of the chart with the last annotation's style and
    ''' opens it for editing. An annotation left without text is removed again. Link is the bar
    ''' link the command came from.
    ''' </summary>
    Friend Sub CreateAnnotation(ByVal Link As DevExpress.XtraBars.BarItemLink)
        Try
            Dim ANN As DevExpress.XtraCharts.TextAnnotation = GRA_Data.Annotations.AddTextAnnotation("A" & GRA_Data.Annotations.Count, "")
            ANN.RuntimeAnchoring = True
            ANN.RuntimeResizing = True
            ANN.RuntimeRotation = True
            ANN.ShapeKind = LastAnnotation.ShapeKind
            ANN.ConnectorStyle = LastAnnotation.ConnectorStyle
            ANN.BackColor = LastAnnotation.BackColor
            ANN.TextColor = LastAnnotation.TextColor
            ANN.Border.Color = LastAnnotation.BorderColor
            ANN.Border.Thickness = LastAnnotation.BorderThickness
            ANN.TextAlignment = StringAlignment.Near
            ANN.AutoSize = True
            ANN.AnchorPoint = New DevExpress.XtraCharts.ChartAnchorPoint(GRA_Data.Width \ 2, GRA_Data.Height \ 2)

            Dim aForm As New GraphAnnotation_Form
            aForm.CurrentLabel = ANN
            ANN.RuntimeMoving = False
            aForm.ShowDialog()
            ANN.RuntimeMoving = True
            If String.IsNullOrEmpty(ANN.Text) Then GRA_Data.Annotations.Remove(ANN)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Ends a recording started with BTN_Record: the recorder stops and the user is told where
    ''' the recorded frames (numbered PNG images) are.
    ''' </summary>
    Friend Sub WriteMovie()
        RecordAnimation = False
        If recorder Is Nothing Then Exit Sub
        recorder.RecordStop()
        If recorder.FramesRecorded > 0 Then
            ShowMessage("The animation was recorded as " & recorder.FramesRecorded & " frames in " & recorder.FrameFolder & ".", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

End Class
