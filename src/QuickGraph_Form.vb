''' <summary>
''' A modal quick-graph form that plots a range of grid rows as one line series on the chart in its
''' selected tab. It also has toolbar buttons to edit, copy the data of, copy as an image, print or
''' close that chart. ShowGridData does the main work: it reads X and Y arrays from the grid and
''' stops if none of the checked cells is numeric. It then replaces the chart's series, labels the
''' axes, computes bounds and widens any zero-width range before shared formatting. Finally it shows
''' the form with ShowDialog. The toolbar handlers all treat the first control of the selected tab
''' as the chart.
''' </summary>
Friend Class QuickGraph_Form

    ''' <summary>
    ''' When DisplayAsUC is True the close button is hidden, so the toolbar offers no way to close
    ''' the form.
    ''' </summary>
    Public Sub New(Optional ByVal DisplayAsUC As Boolean = False)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If DisplayAsUC Then BTN_Close.Visible = False
    End Sub

    Private Sub QuickGraphForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' With the preference on, pressing Enter clicks the close button; otherwise Enter has no
        ' default button.
        If ComponentData.GeneralPref.EnterToCloseForm Then
            Me.AcceptButton = Me.BTN_Close
        Else
            Me.AcceptButton = Nothing
        End If
        SetFonts(Me)
        ' The size after fonts are applied becomes the minimum, so the user can enlarge the form
        ' but not shrink it below this layout.
        Me.MinimumSize = Me.Size
        ' In EXE_Mode, errors in the remaining steps of this handler are skipped instead of
        ' raised.
        If EXE_Mode Then On Error Resume Next
        SetFonts(Me)
        SetFormStyles(Me, 0)
        ' The list is new, so Count is zero and the images are always added, in the order that
        ' indexes 0 to 4 below expect.
        Dim imlToolBar As New ImageList
        With imlToolBar
            If .Images.Count = 0 Then
                .Images.Add(My.Resources.aft16_chart_line_edit)
                .Images.Add(My.Resources.aft16_database_copy)
                .Images.Add(My.Resources.aft16_Copy)
                .Images.Add(My.Resources.aft16_Print)
                .Images.Add(My.Resources.aft16_close)
            End If
        End With

        Me.BTN_CustomGraph.Image = imlToolBar.Images(0)
        Me.BTN_CopyData.Image = imlToolBar.Images(1)
        Me.BTN_Copy.Image = imlToolBar.Images(2)
        Me.BTN_Print.Image = imlToolBar.Images(3)
        Me.BTN_Close.Image = imlToolBar.Images(4)
        ' Colors come from the main graph form so both charts look alike.
        With Me.GRA_Curve
            .ForeColor = FORMGraph.GRA_Data.ForeColor
            .BackColor = FORMGraph.GRA_Data.BackColor
        End With

        Me.Icon = FORMMDI.Icon

    End Sub

    Private Sub BTN_CustomGraph_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles BTN_CustomGraph.Click
        Dim Graph As DevExpress.XtraCharts.ChartControl
        ' The cast fails if the first control of the selected tab is not a ChartControl; the
        ' designer then opens modally on that chart.
        Graph = CType(Me.TabControl1.SelectedTab.Controls(0), DevExpress.XtraCharts.ChartControl)
        Dim dsgnr As New DevExpress.XtraCharts.Designer.ChartDesigner(CType(Graph, Object))
        dsgnr.ShowDialog()
    End Sub

    Private Sub BTN_CopyData_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles BTN_CopyData.Click
        Dim Graph As DevExpress.XtraCharts.ChartControl
        Graph = CType(Me.TabControl1.SelectedTab.Controls(0), DevExpress.XtraCharts.ChartControl)
        ' Data of the selected tab's chart is handed to the shared CopyGraphData helper.
        Graphics.CopyGraphData(Graph, Nothing)

    End Sub

    ''' <summary>
    ''' Creates a bmp and copies to the clipboard.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BTN_Copy_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles BTN_Copy.Click
        ' The chart is rendered as a BMP into memory and read back as a Bitmap for the clipboard.
        ' Position is reset because writing leaves the stream at its end.
        Dim ms As New System.IO.MemoryStream
        Dim Graph As RENVEVIAGraph
        Graph = CType(Me.TabControl1.SelectedTabPage.Controls(0), RENVEVIAGraph)
        Graph.ExportToImage(ms, System.Drawing.Imaging.ImageFormat.Bmp)
        ms.Position = 0
        Dim bm As Bitmap = CType(System.Drawing.Image.FromStream(ms), Bitmap)
        Clipboard.SetImage(bm)
        bm.Dispose()
        ms.Dispose()
    End Sub ' Copy to Clipboard

    Private Sub BTN_Print_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles BTN_Print.Click
        Dim Graph As DevExpress.XtraCharts.ChartControl
        Graph = CType(Me.TabControl1.SelectedTab.Controls(0), DevExpress.XtraCharts.ChartControl)
        ' The selected tab's chart is passed to the shared print routine with ExportEnum.none.
        PrintGeneralGraph(Graph, Printer_Mod.ExportEnum.none)

    End Sub ' Print Button Click

    Private Sub BTN_Close_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles BTN_Close.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shows the Quick Graph module and displays the data
    ''' </summary>
    ''' <param name="Grid"></param>
    ''' <param name="RowStart"></param>
    ''' <param name="RowEnd"></param>
    ''' <param name="ColumnX"></param>
    ''' <param name="ColumnY"></param>
    ''' <param name="ObjectText"></param>
    ''' <remarks></remarks>
    Public Sub ShowGridData(ByVal Grid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal RowStart As Integer, ByVal RowEnd As Integer, ByVal ColumnX As Integer, ByVal ColumnY As Integer, ByVal ObjectText As String, ByVal UseTimeBasedX As Boolean)
        Dim XArray As Single() ' time values (X axis)
        Dim YArray As Single()
        Dim i As Integer = 0
        Dim CurrentTime As String
        Dim CurrUnit As String
        Dim XValue As Single
        Dim NoNumericData As Boolean = True

        ' A reversed range returns before anything is shown; RowStart equal to RowEnd gives a
        ' single point.
        If RowStart > RowEnd Then Exit Sub

        Me.Text = "Quick Graph"
        ' ReDim takes an inclusive upper bound, so rows 3 to 7 give arrays of 5 elements, indexes
        ' 0 to 4.
        ReDim XArray(RowEnd - RowStart)
        ReDim YArray(RowEnd - RowStart)
        ' TimeBased is True when the Y column header, up to its first carriage return, is exactly
        ' "x". In that case Y values become row positions instead of cell values.
        Dim TimeBased As Boolean = (Grid.TextMatrix(0, ColumnY).Split(Chr(13))(0) = LCase("x"))

        ' Set the Time Units for the time based graphic. 
        If UseTimeBasedX Then
            ' CurrUnit is chosen once, before the loop. Format index 0 uses TimeFormat. Otherwise
            ' equal step and time units use the step units. Failing that, a span above 2 or a step
            ' of at least 100 uses TimeUnits (start 0, stop 5 gives a span of 5, so TimeUnits),
            ' else TimeStepUnits.
            If ComponentData.OutputData.TimeFormatIndex = 0 Then
                CurrUnit = ComponentData.OutputData.TimeFormat
            Else
                If ComponentData.TransientControl.TimeStepUnits = ComponentData.TransientControl.TimeUnits Then
                    CurrUnit = ComponentData.TransientControl.TimeStepUnits
                Else
                    If ComponentData.TransientControl.StopTime - ComponentData.TransientControl.StartTime > 2 Or ComponentData.TransientControl.TimeStep >= 100 Then
                        CurrUnit = ComponentData.TransientControl.TimeUnits
                    Else
                        CurrUnit = ComponentData.TransientControl.TimeStepUnits
                    End If
                End If
            End If
        End If

        For j As Integer = RowStart To RowEnd ' rows with data
            ' i starts at 1 for the first row, so i - 1 is the zero-based array index.
            i += 1
            ' Only the trailing parenthetical part of the ColumnX cell is kept as the time text.
            CurrentTime = GetEndParentheticalString(Grid.TextMatrix(j, ColumnX)) ' x axis

            If UseTimeBasedX Then
                If ComponentData.OutputData.TimeFormatIndex = 0 Then
                    XValue = CSingle(CurrentTime, False, False)
                Else
                    XValue = ConvertTimeFormat(ComponentData.OutputData.TimeFormatIndex, CurrentTime, CurrUnit)
                End If
            Else
                ' Without a time-based X, X is read from column 1 whatever ColumnX is.
                XValue = CSingle(Grid.TextMatrix(j, 1), False, False)

                ' In TimeBased mode Y is synthetic, so only column 1 can mark the data as numeric.
                If TimeBased Then
                    If IsNumeric(Grid.TextMatrix(j, 1)) Then
                        NoNumericData = False
                    End If
                End If
            End If
            XArray(i - 1) = XValue

            If TimeBased Then
                ' Row positions 0, 1, 2 and so on become the Y values.
                YArray(i - 1) = i - 1
            Else
                If IsNumeric(Grid.TextMatrix(j, ColumnY)) Then
                    YArray(i - 1) = CSingle(Grid.TextMatrix(j, ColumnY), False, False)
                    NoNumericData = False
                Else
                    ' Non-numeric Y cells become NaN and are left out of the Y bounds below.
                    YArray(i - 1) = Single.NaN
                End If
            End If

        Next


        ' The flag is cleared only by a numeric column 1 cell in TimeBased mode or a numeric Y
        ' cell otherwise. With both UseTimeBasedX and TimeBased True, no cell is checked and the
        ' message is shown.
        If NoNumericData Then
            Common_Mod.ShowMessage("A Quick Graph cannot be created if there no numeric values in the column.", MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            Exit Sub
        End If

        Dim GraphSeries As New DevExpress.XtraCharts.Series("Curve Fit", DevExpress.XtraCharts.ViewType.Line)
        For i = 0 To XArray.Length - 1
            ' Each point takes the X value as its argument and the Y value as its value.
            Dim ScatterSeriesPoint As New DevExpress.XtraCharts.SeriesPoint(XArray(i), YArray(i))
            'First parameter is the DATA VALUE.
            'Second parameter is the Y value.
            GraphSeries.Points.Add(ScatterSeriesPoint)
        Next
        ' Clearing the series means a repeated call shows only the latest rows.
        Dim CurveFit As RENVEVIAGraph = CType(TabControl1.SelectedTab.Controls(0), RENVEVIAGraph)
        With CurveFit
            .Series.Clear()
            .Series.Add(GraphSeries)
            .AxisX.WholeRange.Auto = True
            .AxisY.WholeRange.Auto = True
            Call .SetDefaultStyle(False, Nothing, Nothing)
            .AxisY.WholeRange.AlwaysShowZeroLevel = False
            .AxisY.WholeRange.AutoSideMargins = True

            CurveFit(0).LineStyle.Thickness = 2
            CurveFit(0).MarkerVisibility = DevExpress.Utils.DefaultBoolean.False

            Dim LeftAxisLabel As String
            Dim RightAxisLabel As String


            If UseTimeBasedX Then
                ' The time axis title uses the unit chosen above; other X titles come from the
                ' column 1 header.
                LeftAxisLabel = "Time " & AddParen(GetCustomDisplayUnit(24, CurrUnit), False)
            Else
                LeftAxisLabel = Grid.TextMatrix(0, 1)
                LeftAxisLabel = RemoveFluidComma(LeftAxisLabel, "", True)
                LeftAxisLabel = Non_vbCrLf_String(LeftAxisLabel)
            End If

            If TimeBased Then
                RightAxisLabel = "Station #"
            Else
                RightAxisLabel = Grid.TextMatrix(0, ColumnY)
            End If
            RightAxisLabel = RemoveFluidComma(RightAxisLabel, "", True)
            RightAxisLabel = Non_vbCrLf_String(RightAxisLabel)

            .AxisX.Title.Text = LeftAxisLabel
            .AxisY.Title.Text = RightAxisLabel

            ' ObjectText names the tab and the chart's first title, although that title is hidden.
            ' Empty or Nothing names the tab "Graph 1".
            If Not String.IsNullOrEmpty(ObjectText) Then
                Me.TabControl1.TabPages.Item(Me.TabControl1.SelectedIndex).Text = ObjectText
                .Titles.Item(0).Text = ObjectText
                .Titles.Item(0).Visibility = DevExpress.Utils.DefaultBoolean.False
                Me.TabControl1.SelectedTabPage.Text = ObjectText
            Else
                Me.TabControl1.TabPages.Item(Me.TabControl1.SelectedIndex).Text = "Graph 1"
            End If

            'call procedure to do the scaling 
            Dim XMin As Single = Single.MaxValue
            ' The bounds start at the opposite extremes so the first value read replaces them.
            Dim XMax As Single = Single.MinValue
            Dim YMin As Single = Single.MaxValue
            Dim YMax As Single = Single.MinValue

            For i = 0 To XArray.Length - 1

                If XArray(i) < XMin Then XMin = XArray(i)
                If XArray(i) > XMax Then XMax = XArray(i)
                If Not Single.IsNaN(YArray(i)) Then
                    If YArray(i) < YMin Then YMin = YArray(i)
                    If YArray(i) > YMax Then YMax = YArray(i)
                End If
            Next i
            ' A zero-width X range is widened. 500 gives Round(Log10 500) - 1 = 2, so the range is
            ' 498 to 502. 5 gives 0, raised to 1, so 4 to 6. For 0.25 there are two decimals after
            ' the point, so the increment is .01 and the range 0.24 to 0.26. For 0 the range is 0
            ' to 0.1. A negative value keeps an increment of 0.
            If XMin = XMax Then
                Dim IncValue As Single = 0
                If XMax >= 1 Then
                    IncValue = Math.Max(1, Math.Round(Math.Log10(XMax)) - 1)
                ElseIf XMax > 0 Then
                    Dim LengthOfString As Integer = XMax.ToString.Length - XMax.ToString.IndexOf(".") - 1
                    Dim NumberStr As String = "."
                    For n As Integer = 0 To LengthOfString - 2
                        NumberStr += "0"
                    Next
                    NumberStr += "1"
                    IncValue = Convert.ToSingle(NumberStr)
                ElseIf XMax = 0 Then
                    IncValue = 0.1
                End If
                XMax += IncValue
                If XMin <> 0 Then XMin -= IncValue
            End If
            ' Y is widened the same way, except YMin is always lowered, so an all-zero column
            ' gives -0.1 to 0.1.
            If YMin = YMax Then
                Dim IncValue As Single = 0
                If YMax >= 1 Then
                    IncValue = Math.Max(1, Math.Round(Math.Log10(YMax)) - 1)
                ElseIf YMax > 0 Then
                    Dim LengthOfString As Integer = YMax.ToString.Length - YMax.ToString.IndexOf(".") - 1
                    Dim NumberStr As String = "."
                    For n As Integer = 0 To LengthOfString - 2
                        NumberStr += "0"
                    Next
                    NumberStr += "1"
                    IncValue = Convert.ToSingle(NumberStr)
                ElseIf YMax = 0 Then
                    IncValue = 0.1
                End If
                YMax += IncValue
                YMin -= IncValue
            End If
            .ScaleMeForGrid()
            ' The computed bounds feed the shared best-fit formatting after the chart is scaled
            ' for grid display.
            FormatGraphVisualsBestFit(CurveFit, False, XMin, XMax, YMin, YMax, Double.NaN, Double.NaN, 10, False, False)
            ' In TimeBased mode the Y range is then set directly to the computed row-position
            ' bounds.
            If TimeBased Then
                CType(.AxisY.WholeRange, DevExpress.XtraCharts.Range).MaxValue = YMax
                CType(.AxisY.WholeRange, DevExpress.XtraCharts.Range).MinValue = YMin

            End If
        End With

        ' The form is shown modally, so the call returns only after the user closes it.
        Me.ShowDialog()

    End Sub

    Public Sub ShowGridStationData(ByVal Grid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal RowStart As Integer, ByVal RowEnd As Integer, ByVal ColumnX As Integer, ByVal ColumnY As Integer, ByVal ObjectText As String)

    End Sub
    Private Sub GRA_Curve_AxisScaleChanged(sender As Object, e As DevExpress.XtraCharts.AxisScaleChangedEventArgs) Handles GRA_Curve.AxisScaleChanged
        ' Axis scale changes go to the shared quick-graph handler.
        QuickGraphAxisChangedEvent(sender, e)
    End Sub

End Class
