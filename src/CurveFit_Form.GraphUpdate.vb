' Redraws the form's curve-fit charts from the definitions in DataChartDefinition, the per-column
' fit constants in ColCurveFitConstants, the raw data object and the data grid. For each chart
' definition it checks which Y columns hold data, then clears the chart and restyles it. It next
' draws each column as either a fitted curve or raw XY data, and overlays grid points where
' needed. Last, it assigns colours and markers and sets the axis ranges by form usage type. The
' form fields mvarMinGraphX and mvarMaxGraphX are read and written along the way, so later charts
' in the same call use the X range set by earlier ones.
Imports DevExpress.XtraCharts
Imports AFT
Imports AFT.Data.Relap
Imports Arrow.UserControls
Imports Arrow.BaseSystemDataSet

Partial Friend Class CurveFit_Form
    Inherits System.Windows.Forms.Form

#Region "Graph"


    ''' <summary>
    ''' Redraws one chart when DataType is a valid index into DataChartDefinition, or every chart
    ''' from 0 to NumDataCharts - 1 when it is left at -1. The index selects the chart definition,
    ''' while the graph control and tab page come from that definition's ChartOrder. All eight
    ''' update-graph buttons are disabled on exit, whichever charts were redrawn.
    ''' </summary>
    Private Sub UpdateGraph(Optional ByRef DataType As Integer = -1)
        'Draws axis limits and data from grid on the graph.
        'Should be called whenever the graph is updated or a point is added
        'DataTypes: 0...7 for the different charts

        Dim i, j As Integer
        Dim NumRows As Integer
        Dim StartX() As Single
        Dim StartY() As Single
        Dim DataExists As Boolean
        Dim DataColCount As Integer
        Dim k As Integer
        Dim GraphObj As RENVEVIAGraph
        Dim StartPoint As Integer
        Dim EndPoint As Integer
        Dim txtMAxTextBoxCtrl As System.Windows.Forms.TextBox
        Dim XColInTable As Integer
        Dim YColInTable As Integer
        Dim ColumnDefinedOnLeft As Boolean
        Dim Col As Integer
        Dim BestFitAxisAttributes As Boolean
        Dim UpdateBestFitData As Boolean
        Dim MinYVal As Double
        Dim MaxYVal As Double
        Dim MinY2Val As Double
        Dim MaxY2Val As Double
        Dim NumSeries As Integer
        Dim ChartOrd As Integer
        Dim ClearBestFit As Boolean

        ' The default of -1 selects the whole range, so one call refreshes every chart, for
        ' example after the table has loaded.
        If DataType = -1 Then
            StartPoint = 0
            EndPoint = NumDataCharts - 1
        Else
            StartPoint = DataType
            EndPoint = DataType
        End If



        ' The bounds of a VB For loop are evaluated once on entry, so the later reuse of
        ' StartPoint as a point offset does not change which charts are visited.
        For k = StartPoint To EndPoint    'specifies case where just update one chart

            ColumnDefinedOnLeft = False

            With DataChartDefinition(k)

                ' This first pass only counts the Y columns that hold data, so the whole chart can
                ' be skipped and its tab hidden when none do.
                DataColCount = 0

                For Col = 1 To .NumYCols
                    YColInTable = .YCol(Col)
                    NumRows = 0
                    ' NumRows is reset before each call so that the count reported for one column
                    ' cannot carry over into the next.
                    DataExists = DataExistsForColumn(YColInTable, NumRows)
                    If DataExists Then
                        DataColCount += 1
                        If Not .YOnRight(Col) Then ColumnDefinedOnLeft = True
                    End If
                Next Col

                ' Only charts with at least one populated Y column are cleared and redrawn;
                ' otherwise the chart is just flagged as having no data.
                If DataColCount > 0 Then
                    ' ChartOrder picks which of the eight graph controls and matching max-X text
                    ' boxes belong to this definition.
                    Select Case .ChartOrder
                        Case 0
                            GraphObj = GRA_Curve_0
                            txtMAxTextBoxCtrl = TXT_MaxX_0
                        Case 1
                            GraphObj = GRA_Curve_1
                            txtMAxTextBoxCtrl = TXT_MaxX_1
                        Case 2
                            GraphObj = GRA_Curve_2
                            txtMAxTextBoxCtrl = TXT_MaxX_2
                        Case 3
                            GraphObj = GRA_Curve_3
                            txtMAxTextBoxCtrl = TXT_MaxX_3
                        Case 4
                            GraphObj = GRA_Curve_4
                            txtMAxTextBoxCtrl = TXT_MaxX_4
                        Case 5
                            GraphObj = GRA_Curve_5
                            txtMAxTextBoxCtrl = TXT_MaxX_5
                        Case 6
                            GraphObj = GRA_Curve_6
                            txtMAxTextBoxCtrl = TXT_MaxX_6
                        Case 7
                            GraphObj = GRA_Curve_7
                            txtMAxTextBoxCtrl = TXT_MaxX_7
                        ' Any ChartOrder outside 0 to 7 falls back to the first graph and its text
                        ' box rather than leaving GraphObj unset.
                        Case Else
                            GraphObj = GRA_Curve_0
                            txtMAxTextBoxCtrl = TXT_MaxX_0
                    End Select

                    'clear the data in the graph series (does not clear the title)  Note that the data in the raw data object and in the grid are not cleared.  only the data attached to the graph object
                    GraphObj.Series.Clear()

                    ' The axis maxima read here are those left on the chart by the previous draw,
                    ' because Series.Clear above removes only the series and not the axis ranges.
                    Select Case mvarFormUsageType
                        Case formusageEnum.formusagePump
                            'note that this only should be called if the table has already been loaded up so that best fit if any has already been defined
                            If DataChartDefinition(k).Title = "Efficiency" Then
                                ' On the efficiency chart the left axis maximum chooses the Y
                                ' limit passed on. A previous maximum of 0.85 passes 1, a maximum
                                ' of 72 passes 100, and a maximum of 150 passes -1.
                                If GraphObj.AxisY.WholeRange.MaxValue < 1 Then
                                    Call GraphObj.SetDefaultStyle(True, New Single() {0, 0, 0}, New Single() {mvarMaxGraphX, 1, -1})
                                Else
                                    If GraphObj.AxisY.WholeRange.MaxValue < 100 Then
                                        Call GraphObj.SetDefaultStyle(True, New Single() {0, 0, 0}, New Single() {mvarMaxGraphX, 100, -1})
                                    Else
                                        Call GraphObj.SetDefaultStyle(True, New Single() {0, 0, 0}, New Single() {mvarMaxGraphX, -1, -1})
                                    End If
                                End If
                            Else
                                ' Every other pump chart applies the same 1 / 100 / -1 choice, but
                                ' it tests the right axis and passes the result in the third slot
                                ' instead of the second.
                                If GraphObj.AxisY2.WholeRange.MaxValue < 1 Then
                                    Call GraphObj.SetDefaultStyle(True, New Single() {0, 0, 0}, New Single() {mvarMaxGraphX, -1, 1})
                                Else
                                    If GraphObj.AxisY2.WholeRange.MaxValue < 100 Then
                                        Call GraphObj.SetDefaultStyle(True, New Single() {0, 0, 0}, New Single() {mvarMaxGraphX, -1, 100})
                                    Else
                                        Call GraphObj.SetDefaultStyle(True, New Single() {0, 0, 0}, New Single() {mvarMaxGraphX, -1, -1})
                                    End If
                                End If
                            End If

                        ' Non-pump charts pass the current min and max X with -1 in both Y slots.
                        Case Else
                            Call GraphObj.SetDefaultStyle(True, New Single() {mvarMinGraphX, -1, -1}, New Single() {mvarMaxGraphX, -1, -1})
                    End Select

                    GraphObj.Legend.Visibility = DevExpress.Utils.DefaultBoolean.True

                    ' This becomes True only when grid points are overlaid; the default range code
                    ' later uses it to widen the left Y range to cover the second series.
                    UpdateBestFitData = False

                    'assign unique colors to the curves which are not available
                    'Determine number of unique colors required
                    Dim ColorList As New List(Of System.Drawing.Color)
                    Dim ColorQueue As Queue(Of System.Drawing.Color)

                    ' The queue is filled from a request for one colour per Y column. Colours are
                    ' dequeued only in fluid-properties mode, once for each drawn column.
                    ColorList = Graphics.GetNumberOfUniqueColors(.NumYCols, 120)
                    ColorQueue = New Queue(Of System.Drawing.Color)(ColorList)

                    'Add the data to the graph from the grid and curves from the curve fit constants (note the data is added before the curve is added because the curve must be seen to have data for setting the upper range)
                    For Col = 1 To .NumYCols
                        XColInTable = .XCol
                        YColInTable = .YCol(Col)

                        ' The same existence check as in the counting pass is repeated, so columns
                        ' without data are skipped here as well and consume no colour.
                        NumRows = 0
                        DataExists = DataExistsForColumn(YColInTable, NumRows)

                        If DataExists Then

                            With ColCurveFitConstants(YColInTable)
                                ' A max X of zero or less, or above 1E20, is treated as unset and
                                ' is recomputed from this column's fit constants. Once it is set,
                                ' later columns and later charts in the same call keep it. For
                                ' Herschel-Bulkley usage the result is raised to nPowerLaw and
                                ' rounded before it is shown in the chart's max-X text box.
                                If mvarMaxGraphX <= 0 Or mvarMaxGraphX > 1.0E+20 Then
                                    mvarMaxGraphX = GetMaxXAxisValue(.ConstVal, .NumConstants)
                                    If mvarFormUsageType = formusageEnum.formusageNSLHerschelBulkley Then
                                        mvarMaxGraphX = RoundNumber(mvarMaxGraphX ^ nPowerLaw, 1, 1)
                                    End If
                                    txtMAxTextBoxCtrl.Text = mvarMaxGraphX
                                End If
                                ' Min X, unlike max X, is recomputed for every column with data,
                                ' so the last populated column of the last redrawn chart decides
                                ' the value left in the field.
                                mvarMinGraphX = GetMinXAxisValue(.ConstVal, .NumConstants)

                                ' Min X is raised to nPowerLaw and rounded after it is obtained.
                                ' Max X is raised only when it is recomputed from the constants.
                                If mvarFormUsageType = formusageEnum.formusageNSLHerschelBulkley Then
                                    mvarMinGraphX = RoundNumber(mvarMinGraphX ^ nPowerLaw, 1, 1)
                                End If
                            End With 'Curve fit constants


                            ' Points drawn for curves start just past the largest number of table
                            ' points the model allows. This keeps the drawn curve's indices apart
                            ' from the raw data indices.
                            StartPoint = ComponentData.ParameterData.MaxDataPointsInTablesThisModel + 1

                            'check if the data is on the right and if so draw it on the right
                            'Set y axis label on the right
                            'graph any curve fits
                            With ColCurveFitConstants(YColInTable)
                                ' A column is drawn against the right axis only when it is flagged
                                ' for the right side and the chart has more than one Y column. A
                                ' chart with a single Y column always uses the left axis.
                                If DataChartDefinition(k).YOnRight(Col) And (DataChartDefinition(k).NumYCols > 1) Then
                                    Select Case .CurveFitType
                                        Case curvefittypeEnums.curvefittypePolynomial, curvefittypeEnums.curvefittypePolynomialFluid
                                            'Already set the left axis to auto only. All issues for the left axis have been resolved prior, so should be the right axis

                                            Call Graphics.DrawCurveOnGraph(GraphObj, .CurveFitType, .NumConstants, .ConstVal, mvarMaxGraphX, mvarMinGraphX, StartPoint, DataChartDefinition(k).YOnRight(Col), 0, GetColDataTypeStringForCol(YColInTable))

                                        ' XY-interpolation columns have no fitted curve, so their
                                        ' raw points are drawn instead. The True argument places
                                        ' them on the right axis.
                                        Case curvefittypeEnums.curvefittypeXYInterpolation
                                            'Draw raw data
                                            'Already set the left axis to auto only

                                            Call Graphics.DrawXYDataOnGraph(GraphObj, RawDataObj, ColYRawDataIndex(YColInTable), True, 1, 1, GetColDataTypeStringForCol(YColInTable))

                                    End Select

                                    ' The right axis title is the column's data-type text,
                                    ' followed by its display unit in parentheses when the column
                                    ' has units.
                                    If UnitsExist(ColUnits(YColInTable)) Then
                                        GraphObj.AxisY2.Title.Text = GetColDataTypeStringForCol(YColInTable) & " (" & GetCustomDisplayUnit(ColUnits(YColInTable)) & ")"
                                    Else
                                        GraphObj.AxisY2.Title.Text = GetColDataTypeStringForCol(YColInTable)
                                    End If
                                    GraphObj.AxisY2.Color = GraphObj.AxisY.Color

                                    ' ChartOrder 0 gives -1, which is clamped to 0. ChartOrder 2
                                    ' gives 1, so column 1 becomes case 2 (red). ChartOrder 4 or
                                    ' higher gives 3 or more and is clamped back to 0.
                                    ChartOrd = DataChartDefinition(k).ChartOrder - 1
                                    'ChartOrd formats the x and y axis labels in the 2 repeating charts
                                    If (ChartOrd < 0) Or (ChartOrd > 2) Then ChartOrd = 0

                                    NumSeries = GraphObj.Series.Count
                                    ' Colour goes to the last series in the chart, which is the
                                    ' one the draw call above added for this column.
                                    If mvarFormUsageType = formusageEnum.formusageFluidProperties Then
                                        'Assign unique color
                                        GraphObj(NumSeries - 1).Color = ColorQueue.Dequeue
                                    Else
                                        ' Outside fluid-properties mode the colour comes from
                                        ' column number plus chart offset: 1 gives blue, 2 red, 3
                                        ' green, and anything larger black.
                                        Select Case Col + ChartOrd
                                            Case 1
                                                GraphObj(NumSeries - 1).Color = System.Drawing.Color.Blue
                                            Case 2
                                                GraphObj(NumSeries - 1).Color = System.Drawing.Color.Red
                                            Case 3
                                                GraphObj(NumSeries - 1).Color = System.Drawing.Color.Green
                                            Case Else
                                                GraphObj(NumSeries - 1).Color = System.Drawing.Color.Black
                                        End Select
                                    End If
                                Else
                                    ' Left-axis drawing. Polynomial and XY-interpolation columns
                                    ' pass the extra True flag to the label lookup for the
                                    ' saturation temperature, saturated enthalpy and vapour
                                    ' pressure data types.
                                    Select Case .CurveFitType
                                        Case curvefittypeEnums.curvefittypePolynomial, curvefittypeEnums.curvefittypePolynomialFluid
                                            'Draw curve
                                            Select Case ColDataType(YColInTable)
                                                Case colDataTypeEnum.colDataTypeTempSat, colDataTypeEnum.colDataTypeEnthalpyfSat, colDataTypeEnum.colDataTypePressureVapor
                                                    Call Graphics.DrawCurveOnGraph(GraphObj, .CurveFitType, .NumConstants, .ConstVal, mvarMaxGraphX, mvarMinGraphX, StartPoint, False, 0, GetColDataTypeStringForCol(YColInTable, True))
                                                Case Else
                                                    Call Graphics.DrawCurveOnGraph(GraphObj, .CurveFitType, .NumConstants, .ConstVal, mvarMaxGraphX, mvarMinGraphX, StartPoint, False, 0, GetColDataTypeStringForCol(YColInTable))
                                            End Select

                                        Case curvefittypeEnums.curvefittypeXYInterpolation
                                            'Draw raw data
                                            Select Case ColDataType(YColInTable)
                                                Case colDataTypeEnum.colDataTypeTempSat, colDataTypeEnum.colDataTypeEnthalpyfSat, colDataTypeEnum.colDataTypePressureVapor
                                                    Call Graphics.DrawXYDataOnGraph(GraphObj, RawDataObj, ColYRawDataIndex(YColInTable), False, 1, 1, GetColDataTypeStringForCol(YColInTable, True))
                                                Case Else
                                                    Call Graphics.DrawXYDataOnGraph(GraphObj, RawDataObj, ColYRawDataIndex(YColInTable), False, 1, 1, GetColDataTypeStringForCol(YColInTable))
                                            End Select

                                        ' Variable-K fits are drawn only in this left-axis branch.
                                        ' On the right axis only polynomial and interpolation
                                        ' types are drawn.
                                        Case curvefittypeEnums.curvefittypeVariableK
                                            'Draw curve
                                            Call Graphics.DrawCurveOnGraph(GraphObj, .CurveFitType, .NumConstants, .ConstVal, mvarMaxGraphX, mvarMinGraphX, StartPoint, False, 0, GetColDataTypeStringForCol(YColInTable))

                                    End Select

                                    'label graph axes
                                    If DataChartDefinition(k).ShowYAxisText(Col) Or (DataChartDefinition(k).NumYCols = 1) Then

                                        'Note 1 chart may have a number of x columns associated with it.
                                        If UnitsExist(ColUnits(XColInTable)) Then
                                            ' Axis titles are written only when this column is
                                            ' marked to show Y text, or when it is the chart's
                                            ' only Y column. The X title is derived from the
                                            ' chart's single X column.
                                            If PumpCompType = pumpcomptypeEnum.pumpcomptypeCompressorMap Then
                                                'get the unit for MFR based on which flow type is used (if the flow type is 0 or 1 then this should already be set regardless of mode.  If it is in fixed speed mode, then The PCE coefficient is not used
                                                Select Case FlowType
                                                    ' For a compressor map, flow type 6 labels X as a
                                                    ' corrected flow unit, built from the column unit,
                                                    ' the reference inlet pressure unit and the square
                                                    ' root of the reference inlet temperature unit. Flow
                                                    ' type 5 uses the plain column unit, and any other
                                                    ' flow type leaves the X title as it was.
                                                    Case 6
                                                        GraphObj.AxisX.Title.Text = GetColDataTypeStringForCol(XColInTable) & " (" & GetCustomDisplayUnit(ColUnitFamily(XColInTable), ColUnits(XColInTable)) & " * " & GetCustomDisplayUnit(6, CMB_RefInletPressureUnits.Text) & " / " & GetCustomDisplayUnit(7, CMB_RefInletTemperatureUnits.Text) & " ^ 0.5)"
                                                    Case 5
                                                        GraphObj.AxisX.Title.Text = GetColDataTypeStringForCol(XColInTable) & " (" & GetCustomDisplayUnit(ColUnitFamily(XColInTable), ColUnits(XColInTable)) & ")"
                                                End Select
                                            Else
                                                GraphObj.AxisX.Title.Text = GetColDataTypeStringForCol(XColInTable) & " (" & GetCustomDisplayUnit(ColUnitFamily(XColInTable), ColUnits(XColInTable)) & ")"
                                            End If
                                        Else
                                            GraphObj.AxisX.Title.Text = GetColDataTypeStringForCol(XColInTable)
                                        End If

                                        ' The left Y title follows the same pattern: data-type
                                        ' text, plus the display unit in parentheses when the
                                        ' column has units.
                                        If UnitsExist(ColUnits(YColInTable)) Then
                                            GraphObj.AxisY.Title.Text = GetColDataTypeStringForCol(YColInTable) & " (" & GetCustomDisplayUnit(ColUnitFamily(YColInTable), ColUnits(YColInTable)) & ")"
                                        Else
                                            GraphObj.AxisY.Title.Text = GetColDataTypeStringForCol(YColInTable)

                                        End If

                                    End If
                                    NumSeries = GraphObj.Series.Count

                                    ChartOrd = DataChartDefinition(k).ChartOrder - 1
                                    'ChartOrd formats the x and y axis labels in the 2 repeating charts
                                    If (ChartOrd < 0) Or (ChartOrd > 2) Then ChartOrd = 0

                                    ' The series count is checked before colouring, because a fit
                                    ' type that matches none of the cases above adds no series for
                                    ' this column.
                                    If NumSeries > 0 Then
                                        If mvarFormUsageType = formusageEnum.formusageFluidProperties Then
                                            'Assign unique color
                                            GraphObj(NumSeries - 1).Color = ColorQueue.Dequeue
                                        Else
                                            Select Case Col + ChartOrd
                                                Case 1
                                                    GraphObj(NumSeries - 1).Color = System.Drawing.Color.Blue
                                                Case 2
                                                    GraphObj(NumSeries - 1).Color = System.Drawing.Color.Red
                                                Case 3
                                                    GraphObj(NumSeries - 1).Color = System.Drawing.Color.Green
                                                Case Else
                                                    GraphObj(NumSeries - 1).Color = System.Drawing.Color.Black
                                            End Select
                                        End If
                                    End If
                                End If
                            End With

                            'Overlay data
                            'Only do this if 1 Y column with data exists and the curve type is not XY interpolation.  Otherwise the data is already there.
                            If (.NumYCols = 1) And Not ColCurveFitConstants(YColInTable).CurveFitType = curvefittypeEnums.curvefittypeXYInterpolation Then
                                'Get data from grid and plot it
                                Call LoadDataFromGrid(XColInTable, YColInTable, NumRows, StartX, StartY, False)
                                ' Grid points are overlaid only when the chart has one Y column
                                ' and a fitted curve. An interpolated column's points are already
                                ' on the chart.
                                If NumRows > 0 Then
                                    Call GraphObj.OverlayDataPointsOnGraph(NumRows, StartX, StartY, False)
                                    UpdateBestFitData = True
                                End If
                            ElseIf mvarFormUsageType = formusageEnum.formusageFluidProperties Then
                                ' In fluid-properties mode, enthalpy and density table columns get
                                ' their grid points overlaid even when the chart has several Y
                                ' columns.
                                If (ColDataType(YColInTable) = colDataTypeEnum.colDataTypeEnthalpyTable) Or (ColDataType(YColInTable) = colDataTypeEnum.colDataTypeDensityTable) Then
                                    'For fluid properties graphs, simply check if there is a data column without a curvefit type specified. Note that once these are added the curve fit type will be assigned.
                                    Call LoadDataFromGrid(XColInTable, YColInTable, NumRows, StartX, StartY, False)
                                    If NumRows > 0 Then
                                        Call GraphObj.OverlayDataPointsOnGraph(NumRows, StartX, StartY, False)
                                        UpdateBestFitData = True
                                    End If
                                End If
                            End If

                            'Hide the legend if only 1 curve is shown on a graph
                            If DataColCount = 1 Then
                                ' With a single populated column the legend adds nothing, so it is
                                ' hidden. It was set visible earlier on every redraw.
                                GraphObj.Legend.Visibility = DevExpress.Utils.DefaultBoolean.False
                            End If

                            'Set the title
                            If .Title.Length > 0 Then
                                'Set the title
                                GraphObj.Titles(0).Text = .Title
                                ' The title is resized to 14 points while keeping its current font
                                ' family. An empty title leaves the chart's existing title
                                ' untouched.
                                GraphObj.Titles(0).Font = New System.Drawing.Font(GraphObj.Titles(0).Font.FontFamily.Name, 14)

                                GraphObj.Titles(0).Visibility = DevExpress.Utils.DefaultBoolean.True

                            End If

                            ' This flag later decides whether the chart's tab page is shown.
                            .DoesChartHaveData = True
                        End If
                    Next Col

                    'Update the marker style and colors
                    Dim UnassignedMarkerKinds As Queue(Of Integer)
                    ' Marker kinds are handed out in order as integers 0 to 10 cast to MarkerKind.
                    ' The queue is refilled when empty, so a twelfth series gets kind 0 again.
                    UnassignedMarkerKinds = New Queue(Of Integer)({0, 1, 2, 3, 4, 5, 6, 7, 8, 9, 10})
                    Dim NewMarkerIndex As Integer = 0
                    Dim SeriesColor As Color = Color.Black

                    ' The fit type chosen in the list box, not the per-column fit type, selects
                    ' how markers are assigned.
                    If LST_CurveFitType.SelectedValue = curvefittypeEnums.curvefittypeXYInterpolation Then
                        For j = 0 To GraphObj.Series.Count - 1
                            If TypeOf GraphObj.Series(j).View Is LineSeriesView Then
                                Dim ChartSeries As LineSeriesView
                                ChartSeries = CType(GraphObj.Series(j).View, LineSeriesView)
                                ChartSeries.MarkerVisibility = DevExpress.Utils.DefaultBoolean.True
                                'make sure there is at least one entry in the queue
                                If UnassignedMarkerKinds.Count <= 0 Then
                                    UnassignedMarkerKinds = New Queue(Of Integer)({0, 1, 2, 3, 4, 5, 6, 7, 8, 9, 10})
                                End If
                                NewMarkerIndex = UnassignedMarkerKinds.Dequeue
                                ChartSeries.LineMarkerOptions.Kind = CType(NewMarkerIndex, MarkerKind)

                                SeriesColor = ChartSeries.Color
                                ChartSeries.LineMarkerOptions.Color = SeriesColor
                                ChartSeries.LineMarkerOptions.Size = 8
                                ChartSeries = Nothing
                            ElseIf TypeOf GraphObj.Series(j).View Is PointSeriesView Then
                                Dim ChartSeries As PointSeriesView
                                ChartSeries = CType(GraphObj.Series(j).View, PointSeriesView)
                                ' In interpolation mode a point series reuses the marker kind and
                                ' colour of the line series before it in the collection, so
                                ' overlaid points match their line. A point series that comes
                                ' first gets kind 0 and black.
                                ChartSeries.PointMarkerOptions.Kind = CType(NewMarkerIndex, MarkerKind)
                                ChartSeries.Color = SeriesColor
                                ChartSeries = Nothing
                            End If
                        Next j
                    Else
                        ' In other modes lines get no markers. Each point series takes the next
                        ' marker kind from the queue and the colour of the most recent line
                        ' series.
                        For j = 0 To GraphObj.Series.Count - 1
                            If TypeOf GraphObj.Series(j).View Is LineSeriesView Then
                                Dim ChartSeries As LineSeriesView
                                ChartSeries = CType(GraphObj.Series(j).View, LineSeriesView)
                                SeriesColor = ChartSeries.Color
                                ChartSeries = Nothing
                            ElseIf TypeOf GraphObj.Series(j).View Is PointSeriesView Then
                                Dim ChartSeries As PointSeriesView
                                ChartSeries = CType(GraphObj.Series(j).View, PointSeriesView)
                                'make sure there is at least one entry in the queue
                                If UnassignedMarkerKinds.Count <= 0 Then
                                    UnassignedMarkerKinds = New Queue(Of Integer)({0, 1, 2, 3, 4, 5, 6, 7, 8, 9, 10})
                                End If
                                ChartSeries.PointMarkerOptions.Kind = CType(UnassignedMarkerKinds.Dequeue, MarkerKind)
                                ChartSeries.Color = SeriesColor
                                ChartSeries = Nothing
                            End If
                        Next j
                    End If



                    'Set up based on type

                    GraphObj.AxisX.WholeRange.Auto = True
                    ' Ranges are set to automatic first, so that the values passed to the
                    ' formatter below start from a fresh automatic range and not from the last
                    ' draw.
                    GraphObj.AxisY.WholeRange.Auto = True
                    GraphObj.AxisY2.WholeRange.Auto = True
                    Select Case mvarFormUsageType

                        Case formusageEnum.formusagePump


                            ' A pump chart whose left axis title contains the percent unit of
                            ' volumetric fraction is capped at 100, and the decimal unit at 1. The
                            ' compressor-map case keeps the axis's current maximum instead. The
                            ' right axis is checked the same way when the left title matches
                            ' neither unit.
                            If GraphObj.AxisY.Title.Text.Contains(GetCustomDisplayUnit(UnitFamilies.eVolumetricFraction, "Percent")) Then
                                If PumpCompType = pumpcomptypeEnum.pumpcomptypeCompressorMap Then
                                    ' WholeRange.MaxValue is an object, so it is checked with
                                    ' IsNumeric, and NaN is passed in its place when it is not a
                                    ' number.
                                    MaxYVal = If(IsNumeric(GraphObj.AxisY.WholeRange.MaxValue), GraphObj.AxisY.WholeRange.MaxValue, Double.NaN)
                                Else
                                    MaxYVal = 100
                                End If
                                MaxY2Val = If(IsNumeric(GraphObj.AxisY2.WholeRange.MaxValue), GraphObj.AxisY2.WholeRange.MaxValue, Double.NaN)
                            ElseIf GraphObj.AxisY.Title.Text.Contains(GetCustomDisplayUnit(UnitFamilies.eVolumetricFraction, "Decimal")) Then
                                If PumpCompType = pumpcomptypeEnum.pumpcomptypeCompressorMap Then
                                    MaxYVal = If(IsNumeric(GraphObj.AxisY.WholeRange.MaxValue), GraphObj.AxisY.WholeRange.MaxValue, Double.NaN)
                                Else
                                    MaxYVal = 1
                                End If
                                MaxY2Val = If(IsNumeric(GraphObj.AxisY2.WholeRange.MaxValue), GraphObj.AxisY2.WholeRange.MaxValue, Double.NaN)
                            ElseIf GraphObj.AxisY2.Title.Text.Contains(GetCustomDisplayUnit(UnitFamilies.eVolumetricFraction, "Percent")) Then
                                MaxYVal = If(IsNumeric(GraphObj.AxisY.WholeRange.MaxValue), GraphObj.AxisY.WholeRange.MaxValue, Double.NaN)
                                MaxY2Val = 100
                            ElseIf GraphObj.AxisY2.Title.Text.Contains(GetCustomDisplayUnit(UnitFamilies.eVolumetricFraction, "Decimal")) Then
                                MaxYVal = If(IsNumeric(GraphObj.AxisY.WholeRange.MaxValue), GraphObj.AxisY.WholeRange.MaxValue, Double.NaN)
                                MaxY2Val = 1
                            Else
                                MaxYVal = If(IsNumeric(GraphObj.AxisY.WholeRange.MaxValue), GraphObj.AxisY.WholeRange.MaxValue, Double.NaN)
                                MaxY2Val = If(IsNumeric(GraphObj.AxisY2.WholeRange.MaxValue), GraphObj.AxisY2.WholeRange.MaxValue, Double.NaN)
                            End If


                            ' Pump charts pass 0 as both Y lower bounds, together with the maxima
                            ' chosen above.
                            Call CommonControls.FormatGraphVisualsBestFit(GraphObj, True, mvarMinGraphX, mvarMaxGraphX, 0, MaxYVal, 0, MaxY2Val, 10, False, False)



                        Case formusageEnum.formusageFluidProperties
                            'Set x to graph range

                            Dim MinYVal2 As Double = Double.MinValue
                            ' These start at the extremes and are compared the opposite way round.
                            ' After the scan, MaxYVal2 holds the smallest Y over all series and
                            ' MinYVal2 the largest. Values 3, 8 and 5 give 3 and 8.
                            Dim MaxYVal2 As Double = Double.MaxValue

                            If GraphObj.Series.Count > 0 Then
                                For Each s As Series In GraphObj.Series
                                    For i = 0 To s.Points.Count - 1
                                        If s.Points(i).Values(0) < MaxYVal2 Then
                                            MaxYVal2 = s.Points(i).Values(0)
                                        End If

                                        If s.Points(i).Values(0) > MinYVal2 Then
                                            MinYVal2 = s.Points(i).Values(0)
                                        End If
                                    Next i
                                Next s
                            Else
                                ' With no series both bounds are NaN. A series with no points
                                ' leaves the start values of Double.MaxValue and Double.MinValue
                                ' in place.
                                MaxYVal2 = Double.NaN
                                MinYVal2 = Double.NaN
                            End If


                            ' The smallest and largest Y, in that order, go to the formatter's
                            ' first Y pair, and the second pair is NaN.
                            Call CommonControls.FormatGraphVisualsBestFit(GraphObj, True, mvarMinGraphX, mvarMaxGraphX, MaxYVal2, MinYVal2, Double.NaN, Double.NaN, 10, False, False)

                        Case Else

                            'Set y axis range to include both the best fit and the original data - otherwise the user must keep refreshing the graph to change the x max as data is not considered within the range of the x axis
                            'Only consider the first Y axis

                            MinYVal = Double.MinValue
                            ' As in the fluid case, MaxYVal ends holding the smallest Y of the
                            ' first series and MinYVal the largest. Double.MinValue is the most
                            ' negative double, so any real value replaces it.
                            MaxYVal = Double.MaxValue

                            'Find the First original data y values of the first two series if they exist
                            If GraphObj.Series.Count > 0 Then

                                For i = 0 To GraphObj.Series(0).Points.Count - 1
                                    If GraphObj.Series(0).Points(i).Values(0) < MaxYVal Then
                                        MaxYVal = GraphObj.Series(0).Points(i).Values(0)
                                    End If

                                    If GraphObj.Series(0).Points(i).Values(0) > MinYVal Then
                                        MinYVal = GraphObj.Series(0).Points(i).Values(0)
                                    End If
                                Next i
                            Else
                                MaxYVal = Double.NaN
                                MinYVal = Double.NaN
                            End If


                            ' The second series is scanned the same way into MaxY2Val (smallest)
                            ' and MinY2Val (largest), or both are set to NaN when there is no
                            ' second series.
                            MinY2Val = Double.MinValue
                            MaxY2Val = Double.MaxValue
                            If GraphObj.Series.Count > 1 Then
                                For i = 0 To GraphObj.Series(1).Points.Count - 1
                                    If GraphObj.Series(1).Points(i).Values(0) < MaxY2Val Then
                                        MaxY2Val = GraphObj.Series(1).Points(i).Values(0)
                                    End If

                                    If GraphObj.Series(1).Points(i).Values(0) > MinY2Val Then
                                        MinY2Val = GraphObj.Series(1).Points(i).Values(0)
                                    End If
                                Next i
                            Else
                                MaxY2Val = Double.NaN
                                MinY2Val = Double.NaN
                            End If


                            'Check that the best fit y max value is also included.
                            If UpdateBestFitData Then
                                ' When grid points were overlaid, the left range is widened to
                                ' cover the second series. For first-series values 2 to 10 and
                                ' second-series values 1 to 12, MaxYVal becomes 1 and MinYVal
                                ' becomes 12.
                                If Not Double.IsNaN(MaxY2Val) Then
                                    If MaxY2Val < MaxYVal Then
                                        MaxYVal = MaxY2Val
                                    End If
                                End If

                                If Not Double.IsNaN(MinY2Val) Then
                                    If MinY2Val > MinYVal Then
                                        MinYVal = MinY2Val
                                    End If
                                End If
                            End If

                            ' Each bound pair is passed as smallest then largest, in the same
                            ' order as the fluid-properties call.
                            Call CommonControls.FormatGraphVisualsBestFit(GraphObj, True, mvarMinGraphX, mvarMaxGraphX, MaxYVal, MinYVal, MaxY2Val, MinY2Val, 10, False, False)

                            'Best fit can be the same as original data.  Set the axis of the best fit y2 look like the left y1 axis
                            BestFitAxisAttributes = True
                            ' After the merge above MaxYVal can no longer exceed MaxY2Val, so this
                            ' copy happens only when no points were overlaid. It then gives the
                            ' left axis the right axis's lower bound. Any NaN in the comparison
                            ' makes it false.
                            If (MaxY2Val < MaxYVal) Then GraphObj.AxisY.WholeRange.MinValue = GraphObj.AxisY2.WholeRange.MinValue

                    End Select


                    GraphObj = Nothing
                Else
                    'clear the chart series
                    .DoesChartHaveData = False
                End If

                'Show/hide tab
                If DataChartDefinition(k).DoesChartHaveData Then
                    ' Data tab pages start at index 3, so chart order 0 maps to page 3 and chart
                    ' order 7 to page 10. Hidden pages keep their caption.
                    TAB_Data.TabPages(3 + DataChartDefinition(k).ChartOrder).PageVisible = True
                    TAB_Data.TabPages(3 + DataChartDefinition(k).ChartOrder).Text = DataChartDefinition(k).TabCaption
                Else
                    TAB_Data.TabPages(3 + DataChartDefinition(k).ChartOrder).PageVisible = False
                End If

            End With 'data chartdefinition array
        Next k      'end of loop for charts to update

        'Pump data only
        'If the efficiency graph is not plotted, then plot the totla head and test point pressure
        Select Case mvarFormUsageType
            ' Runs once after all requested charts, reading the DataChartDefinition flags set
            ' above, including those of charts not redrawn in this call.
            Case formusageEnum.formusagePump
                'turn off efficiency graph visibility if there is no efficiency data.
                'Make it easier to update the fit by just modifying the efficiency curve.
                ClearBestFit = False
                ' When the efficiency chart has data nothing is hidden. Otherwise, if the
                ' head-pressure chart has data, definition 0 is flagged empty and the first data
                ' tab page is hidden.
                If DataChartDefinition(GetGraphIndexForType(colDataTypeEnum.colDataTypeEffPower)).DoesChartHaveData Then
                    ClearBestFit = True
                End If
                If Not ClearBestFit Then
                    If DataChartDefinition(GetGraphIndexForType(colDataTypeEnum.colDataTypeHeadPressure)).DoesChartHaveData Then
                        DataChartDefinition(0).DoesChartHaveData = False
                        TAB_Data.TabPages(3).PageVisible = False
                    End If
                End If

                ' The lower Y bound of the first two graphs is forced to 0 whenever the range came
                ' out above 0, which also turns off automatic ranging on that axis.
                If GRA_Curve_0.AxisY.WholeRange.MinValue > 0 Then
                    GRA_Curve_0.AxisY.WholeRange.Auto = False
                    GRA_Curve_0.AxisY.WholeRange.MinValue = 0
                End If
                If GRA_Curve_1.AxisY.WholeRange.MinValue > 0 Then
                    GRA_Curve_1.AxisY.WholeRange.Auto = False
                    GRA_Curve_1.AxisY.WholeRange.MinValue = 0
                End If

        End Select

        'Turn off update graph button as it is no longer necessary
        BTN_UpdateGraph_0.Enabled = False
        ' The update buttons are disabled because the charts now match the grid. The code that
        ' enables them again is elsewhere on the form.
        BTN_UpdateGraph_1.Enabled = False
        BTN_UpdateGraph_2.Enabled = False
        BTN_UpdateGraph_3.Enabled = False
        BTN_UpdateGraph_4.Enabled = False
        BTN_UpdateGraph_5.Enabled = False
        BTN_UpdateGraph_6.Enabled = False
        BTN_UpdateGraph_7.Enabled = False

    End Sub

#End Region


End Class
