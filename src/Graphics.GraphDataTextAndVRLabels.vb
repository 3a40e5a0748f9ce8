' Turns chart series into delimited text rows, sets the colours of diagram labels, and fills the
' Visual Report diagram with annotations and per-object labels. BuildGraphDataStr writes a graph
' into a shared list of StringBuilder lines, one per output row, so that several graphs can be
' placed side by side. LoadVRLabCtrls hands out consecutive VR indices to pipes and then junctions
' until the image capacity is reached, and it stores the final count in VisualOutput.NumVRImages.
' In EXE mode most routines turn on On Error Resume Next, so a failing step is skipped and the
' rest still runs.
Option Compare Text
Option Strict Off
Option Explicit On

Imports DevExpress.Utils
Imports DevExpress.XtraNavBar

Imports ARRRAYL
Imports VB = Microsoft.VisualBasic

Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.UI
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports Microsoft.VisualBasic.ControlChars

Imports Northwoods.Go
Imports CodeBase.ComponentData
Imports CodeBase.CommonMath
Imports System.Runtime.InteropServices
Imports CodeBase.CalculatorSupport
Imports CodeBase.Common_Mod

Partial Module Graphics

    ''' <summary>
    ''' Writes its output into datalines rather than returning text. When AfterFirstGraph is False,
    ''' the data rows are appended and then addressed as datalines(idx), so the index only lines up
    ''' when datalines is empty on entry. When AfterFirstGraph is True, a line must already exist at
    ''' every index this graph reaches, because the columns are appended to the right of those
    ''' lines.
    ''' </summary>
    Private Function BuildGraphDataStr(ByRef LocalGraph As ChartControl, ByVal Series As Series, ByRef datalines As List(Of System.Text.StringBuilder),
                                       ByVal AfterFirstGraph As Boolean, ByVal Separator As String, ByVal IncludeHeaders As Boolean)

        ' Each array is indexed from 1 (series number, point number), and row and column 0 are
        ' left unused.
        Dim CatData(,), xAxisData() As Double, YData(,) As Double, YSum(), SumTemp(), XSave() As Double
        Dim MaxPoints_Renamed As Integer

        Dim XTitle As String = CType(LocalGraph.Diagram, SwiftPlotDiagram).AxisX.Title.Text
        Dim YTitle As String = CType(LocalGraph.Diagram, SwiftPlotDiagram).AxisY.Title.Text

        Dim Colheads As New List(Of String)
        Dim NumPoints_Renamed As Integer, NumSer As Integer
        Dim y As Integer, x As Integer, I As Integer
        Dim SimpleData As Boolean, Match As Boolean
        Dim tstr1 As String
        Dim JunctionsPresent As Boolean = False
        Dim tstrbldr As New System.Text.StringBuilder
        Dim tstrbldrHdr As New System.Text.StringBuilder
        Dim TempGraph As ChartControl
        Dim SecondaryYAxes As New List(Of String)
        Dim MultipleAxis As Boolean = False
        If EXE_Mode Then
            On Error Resume Next
        End If
        Dim i_indices() As Integer
        ' The series are trimmed on a clone so that removing hidden series never touches the chart
        ' being displayed.
        TempGraph = LocalGraph.Clone
        Dim SecondaryYAxesSeries As New List(Of String)
        ' Walking backwards means RemoveAt does not shift the indices of series that are still to
        ' be checked.
        For I = TempGraph.Series.Count - 1 To 0 Step -1
            If CBool(TempGraph.Series(I).Visible) = False Then
                TempGraph.Series.RemoveAt(I)
            Else
                If TempGraph.Series(I).Name <> "Junctions" Then
                    ' The legend texts of the series plotted on the axis named "YAxis2" are
                    ' collected here so their column headers can use the secondary axis title
                    ' later.
                    If CType(TempGraph.Series(I).View, SwiftPlotSeriesView).AxisY.Name = "YAxis2" Then
                        SecondaryYAxesSeries.Add(TempGraph.Series(I).LegendText)
                    End If
                End If
            End If
        Next I

        If CType(LocalGraph.Diagram, SwiftPlotDiagram).SecondaryAxesY.Count > 0 Then
            MultipleAxis = True
            ' With a secondary axis, the header rows are forced on outside batch mode so the
            ' reader can tell which axis each column belongs to.
            If BatchMode = False Then IncludeHeaders = True
            For x = 0 To CType(LocalGraph.Diagram, SwiftPlotDiagram).SecondaryAxesY.Count - 1
                SecondaryYAxes.Add(CType(LocalGraph.Diagram, SwiftPlotDiagram).SecondaryAxesY(x).Title.Text)
            Next
        End If
        With TempGraph
            NumSer = .Series.Count
            ' i_indices(y) keeps each series' own point count, so that shorter series produce
            ' blank cells and not stale zeros.
            ReDim i_indices(NumSer)
            MaxPoints_Renamed = 0
            For y = 0 To NumSer - 1
                If .Series(y).Name = "Junctions" Then
                    JunctionsPresent = True
                Else
                    ' The Junctions series does not count towards MaxPoints, which sets the number
                    ' of data rows.
                    If .Series(y).Points.Count > MaxPoints_Renamed Then MaxPoints_Renamed = .Series(y).Points.Count
                End If
                i_indices(y) = .Series(y).Points.Count
            Next
            ' Dropping one from the count makes the fill loop below read one fewer series.
            If JunctionsPresent = True Then NumSer = NumSer - 1
            If Series Is Nothing Then
                ReDim CatData(NumSer + 1, MaxPoints_Renamed)
                ReDim xAxisData(MaxPoints_Renamed)
                ReDim YData(NumSer + 1, MaxPoints_Renamed)
                ReDim YSum(MaxPoints_Renamed)
                ReDim SumTemp(MaxPoints_Renamed)
                ReDim XSave(MaxPoints_Renamed)
                For y = 1 To NumSer
                    Colheads.Add(.Series(y - 1).LegendText)
                    NumPoints_Renamed = .Series(y - 1).Points.Count

                    For x = 1 To NumPoints_Renamed
                        CatData(y, x) = .Series(y - 1).Points.Item(x - 1).NumericalArgument
                        YData(y, x) = CDbl(.Series(y - 1).Points(x - 1).Values(0))
                        ' Empty points become NaN, and NaN is written out later as a blank cell.
                        If .Series(y - 1).Points(x - 1).IsEmpty Then
                            YData(y, x) = Double.NaN
                        Else
                            YData(y, x) = CDbl(.Series(y - 1).Points(x - 1).Values(0))
                        End If
                    Next x
                Next y
            Else
                ' When a single series is passed in, only that series is exported, as series 1,
                ' whatever the chart's visibility settings are.
                NumSer = 1
                ReDim CatData(NumSer, MaxPoints_Renamed)
                ReDim xAxisData(MaxPoints_Renamed)
                ReDim YData(NumSer, MaxPoints_Renamed)
                ReDim YSum(MaxPoints_Renamed)
                ReDim SumTemp(MaxPoints_Renamed)
                ReDim XSave(MaxPoints_Renamed)
                Colheads.Add(Series.LegendText)
                NumPoints_Renamed = Series.Points.Count
                i_indices(0) = NumPoints_Renamed
                For x = 1 To NumPoints_Renamed
                    CatData(1, x) = CDbl(Series.Points.Item(x - 1).NumericalArgument)
                    If Series.Points(x - 1).IsEmpty Then
                        YData(1, x) = Double.NaN
                    Else
                        YData(1, x) = CDbl(Series.Points.Item(x - 1).Values(0))
                    End If
                Next x
            End If
        End With
        ' The values go through Object temporaries for the helper call and are copied back
        ' afterwards, so any change the helper makes to them is kept.
        Dim temp As Object = CatData
        Dim temp1 As Object = NumSer
        Dim temp2 As Object = MaxPoints_Renamed
        SimpleData = AllArrayValuesSame(temp, temp1, temp2)
        MaxPoints_Renamed = temp2
        NumSer = temp1
        CatData = temp
        Match = SimpleData
        ' Data_Renamed(i) is set to True when series i needs its own X column, because its X
        ' values differ from those of series i-1. Series 1 never gets this flag, since it always
        ' carries the leading X column.
        Dim Data_Renamed(NumSer) As Boolean

        If Not Match Then
            Dim CommonData(MaxPoints_Renamed), CommonData2(MaxPoints_Renamed) As Double
            With TempGraph
                ' Each series' X column is compared with the one before it across every row up to
                ' MaxPoints, and the unfilled zero cells take part in the comparison.
                For i = 2 To NumSer
                    For numpts = 1 To MaxPoints_Renamed
                        CommonData(numpts) = CatData(i - 1, numpts)
                        CommonData2(numpts) = CatData(i, numpts)
                    Next
                    Match = CompareArrays(CommonData, CommonData2)
                    If Match = False Then Data_Renamed(i) = True
                Next
            End With
        End If

        '========================================================

        If BatchMode = False Then
            ' With more than one series, a second header row holding the legend names is needed
            ' outside batch mode.
            If Colheads.Count > 1 Then IncludeHeaders = True
        End If

        ' For example, with X title Time, Y title P, series A and B and the separator ",": if both
        ' share X values the header is "Time,P,P" and the name row is ",A,B". If B has its own X
        ' values they become "Time,P,,Time,P" and ",A,,,B", which keeps the names lined up over
        ' their Y columns.
        tstrbldr.Append(XTitle + Separator)
        For pt = 0 To Colheads.Count - 1
            If pt > 0 Then
                tstrbldr.Append(Separator)
                ' pt counts from 0 here, so pt+1 is the series number used by Data_Renamed.
                If Data_Renamed(pt + 1) = True Then
                    tstrbldr.Append(Separator + XTitle + Separator)
                    tstrbldrHdr.Append(Separator + Separator)
                End If
            End If
            ' Only the first secondary axis title is used, whichever secondary axis the series is
            ' on.
            If MultipleAxis = True AndAlso SecondaryYAxesSeries.Contains(Colheads(pt)) Then
                tstrbldr.Append(SecondaryYAxes(0))
            Else
                tstrbldr.Append(YTitle)
            End If
            ' Separator characters are removed from legend names so that a name cannot split into
            ' extra columns.
            If Colheads.Item(pt).Contains(",") AndAlso Separator = "," Then Colheads.Item(pt) = Colheads.Item(pt).Replace(",", "")
            If Colheads.Item(pt).Contains(Chr(9)) AndAlso Separator = Chr(9) Then Colheads.Item(pt) = Colheads.Item(pt).Replace(Chr(9), "")
            tstrbldrHdr.Append(Separator + Colheads.Item(pt))
        Next

        If IncludeHeaders = True Then
            If AfterFirstGraph = True Then
                ' A later graph is placed to the right of the earlier ones, starting with three
                ' separators: one ends the earlier last column and two leave blank spacer columns.
                ' The data rows below use the same offset.
                datalines(0).Append(Separator + Separator + Separator + tstrbldr.ToString)
                If Colheads.Count > 1 Then datalines(1).Append(Separator + Separator + Separator + tstrbldrHdr.ToString)
            Else
                datalines.Add(tstrbldr)
                If Colheads.Count > 1 Then datalines.Add(tstrbldrHdr)
            End If
        End If
        ' idx is the first data line: it is 0 with no headers, 1 after the title row, and 2 when
        ' the legend name row is there too.
        Dim idx As Integer = 0
        If IncludeHeaders = True Then
            If Colheads.Count > 1 Then
                idx = 2
            Else
                idx = 1
            End If
        End If
        For I = 1 To MaxPoints_Renamed
            Dim sbldr As New System.Text.StringBuilder
            For pt = 1 To NumSer
                ' Rows past a series' own point count give an empty cell, so shorter series leave
                ' blanks below their last value.
                If I <= i_indices(pt - 1) Then
                    tstr1 = ToSTR(YData(pt, I))
                Else
                    tstr1 = ""
                End If
                ' The comparison ignores case because Option Compare Text is set, so any case of
                ' NaN counts as missing.
                If ToUpperAFT(tstr1) = "NAN" Then tstr1 = ""
                If AfterFirstGraph Then
                    If Data_Renamed(pt) = False Then
                        If pt > 1 Then
                            datalines(idx).Append(Separator + tstr1)
                        Else
                            ' An empty first-series cell still writes four separators, matching
                            ' the spacer, spacer, X and Y columns of a filled cell, so later
                            ' columns stay aligned.
                            If tstr1 = "" Then
                                datalines(idx).Append(Separator + Separator + Separator + Separator)
                            Else
                                datalines(idx).Append(Separator + Separator + Separator + ToSTR(CatData(pt, I)) + Separator + tstr1)
                            End If
                        End If
                    Else
                        If pt > 1 Then
                            If tstr1 = "" Then
                                datalines(idx).Append(Separator + Separator + Separator)
                            Else
                                datalines(idx).Append(Separator + Separator + ToSTR(CatData(pt, I)) + Separator + tstr1)
                            End If
                        Else
                            If tstr1 = "" Then
                                datalines(idx).Append(Separator + Separator + Separator + Separator)
                            Else
                                datalines(idx).Append(Separator + Separator + Separator + ToSTR(CatData(pt, I)) + Separator + tstr1)
                            End If
                        End If
                    End If
                Else      'if beginning a new graph, check to see if first separate x data set is required
                    ' In a new graph, series 1 starts the row with a fresh builder and the series
                    ' after it append to that same row through idx.
                    If Data_Renamed(pt) = False Then
                        If pt > 1 Then
                            datalines(idx).Append(Separator + tstr1)
                        Else
                            ' A single separator stands in for the blank X and Y cells of the
                            ' first series.
                            If tstr1 = "" Then
                                datalines.Add(sbldr.Append(Separator))
                            Else
                                datalines.Add(sbldr.Append(ToSTR(CatData(pt, I)) + Separator + tstr1))
                            End If
                        End If
                    Else
                        If pt > 1 Then
                            ' Three separators keep the blank spacer, the own-X column and the Y
                            ' column for a series whose data has run out.
                            If tstr1 = "" Then
                                datalines(idx).Append(Separator + Separator + Separator)
                            Else
                                datalines(idx).Append(Separator + Separator + ToSTR(CatData(pt, I)) + Separator + tstr1)
                            End If
                        Else
                            If tstr1 = "" Then
                                datalines.Add(sbldr.Append(Separator))
                            Else
                                datalines.Add(sbldr.Append(ToSTR(CatData(pt, I)) + Separator + tstr1))
                            End If
                        End If
                    End If
                End If
            Next
            ' idx moves down one line per point, whether the row was newly added or extended.
            idx += 1
        Next

    End Function

    Friend Sub RefreshVRGraphics(Optional ByVal CallFromRun As Boolean = True)

    End Sub

    ''' <summary>
    ''' Only ObjType 1 uses the pipe label colour, and every other value uses the junction colour. A
    ''' set VR background colour takes precedence over both preferences and picks a text colour that
    ''' is readable on that background.
    ''' </summary>
    Public Sub FormatObjLabel(ByRef ObjectLabel As Northwoods.Go.GoText, ByRef ScaleRatio As Single, ByRef ObjType As Integer)

        If EXE_Mode Then
            On Error Resume Next
        End If

        If ObjType = 1 Then
            If VisualOutput.VRBackColor.IsEmpty = True Then
                ObjectLabel.TextColor = ComponentData.WorkspacePref.PipeLabelColor
            Else
                ObjectLabel.TextColor = JunctionImages.IdealTextColor(VisualOutput.VRBackColor)
            End If
        Else
            If VisualOutput.VRBackColor.IsEmpty = True Then
                ObjectLabel.TextColor = ComponentData.WorkspacePref.JctLabelColor
            Else
                ObjectLabel.TextColor = JunctionImages.IdealTextColor(VisualOutput.VRBackColor)
            End If
        End If

    End Sub

    Friend Sub LoadVRAnnotations()

        ' Annotations are numbered from 1. An annotation is added only when it belongs to the
        ' Visual Report layer and its indexed check for that layer and the current scenario path
        ' returns True.
        If AnnotationMgr Is Nothing = False Then
            For AnnotationID As Integer = 1 To AnnotationMgr.NumAnnotations
                If AnnotationMgr(AnnotationID).OwnerForm = AFTDiagramLayers.VisualReport Then
                    If AnnotationMgr(AnnotationID)(AFTDiagramLayers.VisualReport, ScenarioMgr.CurrentPathName) = True Then
                        ' Contains checks stop a repeated load from adding the same line or
                        ' annotation twice. The line goes in first, and any exception is swallowed
                        ' so that one bad annotation does not stop the loop.
                        Try
                            If FORMVisual.DiagramVR.Document.Contains(AnnotationMgr(AnnotationID).GoAnnotation.Line) = True Then
                            Else
                                FORMVisual.DiagramVR.Document.Add(AnnotationMgr(AnnotationID).GoAnnotation.Line)
                            End If
                            If FORMVisual.DiagramVR.Document.Contains(AnnotationMgr(AnnotationID).GoAnnotation) = True Then
                            Else
                                FORMVisual.DiagramVR.Document.Add(AnnotationMgr(AnnotationID).GoAnnotation)
                            End If
                        Catch ex As Exception
                        End Try
                    End If
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Builds one label per pipe and then per junction, up to VisualOutput.MaxVRImages labels in
    ''' total. For example, with a capacity of 5, three pipes and four junctions, the pipes take
    ''' indices 0 to 2, junctions 1 and 2 take 3 and 4, junctions 3 and 4 are hidden, and
    ''' NumVRImages ends at 5.
    ''' </summary>
    Public Sub LoadVRLabCtrls()
        If EXE_Mode Then
            On Error Resume Next
        End If
        Dim PipeInd As Integer, JctInd As Integer
        Dim VRIndex As Integer = 0

        ' The legend and title are added to the document before the object labels.
        FORMVisual.DiagramVR.Document.Add(FORMVisual.PIC_Legend)
        FORMVisual.DiagramVR.Document.Add(FORMVisual.LBL_Title)
        ' Clearing the list first keeps LBL_ObjText(VRIndex) pointing at the label just added,
        ' because exactly one label is added per index.
        FORMVisual.LBL_ObjText.Clear()
        For PipeInd = 1 To MaxPipeIndex
            If VRIndex < VisualOutput.MaxVRImages Then
                PipeObj(PipeInd).VRIndex = VRIndex
                With FORMVisual
                    Dim tempVRDiagramLabel As New AFTDiagramLabel(PipeObj(PipeInd).VRObject)
                    tempVRDiagramLabel.ViewName = FORMVisual.DiagramVR.Name
                    tempVRDiagramLabel.Font = VisualOutput.Font
                    .LBL_ObjText.Add(tempVRDiagramLabel)
                    PipeObj(PipeInd).VRObject.DiagramVRLabel = tempVRDiagramLabel
                    PipeObj(PipeInd).VRObject.Add(PipeObj(PipeInd).VRObject.DiagramVRLabel)
                    ' A saved position of zero or less counts as unset, and the label then copies
                    ' the position of the object's label on the main diagram.
                    If PipeObj(PipeInd).VRLabelX > 0 Then
                        tempVRDiagramLabel.Left = PipeObj(PipeInd).VRLabelX
                    Else
                        tempVRDiagramLabel.Left = PipeObj(PipeInd).GoPipe.AFTLabel.Left
                    End If

                    If PipeObj(PipeInd).VRLabelY > 0 Then
                        tempVRDiagramLabel.Top = PipeObj(PipeInd).VRLabelY
                    Else
                        tempVRDiagramLabel.Top = PipeObj(PipeInd).GoPipe.AFTLabel.Top
                    End If
                    ' Pipe tags hold the negated pipe index and junction tags the positive
                    ' junction index, so the two kinds can be told apart.
                    .LBL_ObjText(VRIndex).Tag = ToSTR((-PipeInd))
                End With
                VRIndex = VRIndex + 1
            Else
                ' Objects over capacity are hidden. Their VRIndex becomes 0 when DispVRObjText
                ' returns True for the signed index and -1 otherwise.
                If DispVRObjText((-PipeInd)) Then
                    PipeObj(PipeInd).VRIndex = 0
                    PipeObj(PipeInd).VRObject.Visible = False
                Else
                    PipeObj(PipeInd).VRIndex = -1
                    PipeObj(PipeInd).VRObject.Visible = False
                End If
            End If
        Next PipeInd

        For JctInd = 1 To MaxJctIndex
            If VRIndex < VisualOutput.MaxVRImages Then
                JctObj(JctInd).VRIndex = VRIndex
                With FORMVisual
                    Dim tempVRDiagramLabel As New AFTDiagramLabel(JctObj(JctInd).VRObject)
                    tempVRDiagramLabel.Font = VisualOutput.Font
                    tempVRDiagramLabel.ViewName = FORMVisual.DiagramVR.Name
                    .LBL_ObjText.Add(tempVRDiagramLabel)
                    JctObj(JctInd).VRObject.DiagramVRLabel = tempVRDiagramLabel
                    ' A hidden junction's label goes straight into the document, not into its VR
                    ' object.
                    If (JctObj(JctInd).VRObject.Visible) Then
                        JctObj(JctInd).VRObject.Add(JctObj(JctInd).VRObject.DiagramVRLabel)
                    Else
                        FORMVisual.DiagramVR.Document.Add(JctObj(JctInd).VRObject.DiagramVRLabel)
                    End If
                    If JctObj(JctInd).VRLabelX > 0 Then
                        tempVRDiagramLabel.Left = JctObj(JctInd).VRLabelX
                    Else
                        tempVRDiagramLabel.Left = JctObj(JctInd).GoJunction.AFTLabel.Left
                    End If
                    If JctObj(JctInd).VRLabelY > 0 Then
                        tempVRDiagramLabel.Top = JctObj(JctInd).VRLabelY
                    Else
                        tempVRDiagramLabel.Top = JctObj(JctInd).GoJunction.AFTLabel.Top
                    End If
                    .LBL_ObjText(VRIndex).Tag = ToSTR(JctInd)
                End With
                VRIndex = VRIndex + 1
            Else
                If DispVRObjText(JctInd) Then
                    JctObj(JctInd).VRIndex = 0
                    JctObj(JctInd).VRObject.Visible = False
                Else
                    JctObj(JctInd).VRIndex = -1
                    JctObj(JctInd).VRObject.Visible = False
                End If
            End If
        Next JctInd
        ' This is the number of labels actually created, which is never more than MaxVRImages.
        VisualOutput.NumVRImages = VRIndex

    End Sub

End Module
