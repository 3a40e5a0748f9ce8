#Region "UsingStatements"
Imports System.Math

Imports DevExpress.XtraCharts
#End Region

Partial Friend Class PumpSuggestGraph_Form
	Inherits System.Windows.Forms.Form
#Region "Classes"
#End Region
#Region "Variables and Constants"

	Friend FormJctObj As JunctionCommon
	Friend LocalCustomJctObj As CustomJct
    Friend LocalPumpIndex As Integer

    Dim LocalConfig As PumpConfig
    Dim LocalPump As Pump
    Private RawDataObj As RawDataSet

    Friend OperatingPressure As Single
    Friend OperatingHead As Single
    Friend OperatingFlow As Single
    Friend OperatingFlowType As Integer
    Friend OperatingDensity As Single
    Friend ParameterSource As Integer

#End Region
#Region "Enumerations"
Private Enum dataTypeEnum As Integer

dataTypePerformance = 1
dataTypeNPSH

dataTypeEfficiency

End Enum
#End Region

#Region "WinFormEvents"
Private Sub BTN_Close_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Close.Click
	Me.Close()
End Sub

Private Sub BTN_Copy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Copy.Click
	Dim B As Bitmap
	B = Me.GRA_Curve.GetBitmap
	' Replaces whatever the clipboard held with a bitmap of the chart as currently drawn.
	Clipboard.SetImage(B)
End Sub

Private Sub BTN_CustomGraph_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_CustomGraph.Click

End Sub

Private Sub PumpGraphForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
	SetFonts(Me)
	' Load runs inside ShowDialog, so this caption replaces the designer's text every time the
	' form opens.
	Me.Text = "Compressor/Fan Curve"
End Sub

Private Sub PumpGraphForm_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles MyBase.KeyDown

	Dim KeyAscii As Integer = eventArgs.KeyCode
	Dim Shift As Integer = eventArgs.KeyData \ &H10000
	If EXE_Mode Then On Error Resume Next

	If eventArgs.Modifiers = Keys.Control And eventArgs.KeyCode = Keys.K Then 'Ctrl+K

	End If

End Sub

Private Sub BTN_PrintGraph_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_PrintGraph.Click
	PrintGeneralGraph(GRA_Curve, Printer_Mod.ExportEnum.none)
End Sub
#End Region

#Region "FormEvents"
	Private Sub SetupPumpObjects()
		Dim X As Integer

		''PROGRAM: Setup Pump Curves
		'PURPOSE:
		'   Set up version of Pump Object to Draw Curves from.  This allows for us to get many curves where a single "real" pump object doesn't exist
		'INPUT(S): None
		'RETURNS: None
		'RESTRICTIONS: None
		'COMMENTS: Created for pumps in series or parallel that need to be graphed
		'REVISIONS (and comments): 24Jul2013 If a pump has CurveFitType - Raw Data, set up a raw data object for it also

        'Setup Config
        LocalConfig = Nothing
        LocalConfig = New PumpConfig
        With FormJctObj.JPump
            LocalConfig = .PumpConfig(.CurrentConfig)
        End With

        'Setup Pump object
        LocalPump = Nothing
		LocalPump = New Pump
		LocalPump = FormJctObj.JPump

		'Set up raw data objects
        If LocalConfig.CurveFitType = 2 Or LocalConfig.NPSHCurveFitType = 2 Or LocalConfig.EffCurveFitType = 2 Then
            ' RawDataObj is only filled when some fit type is 2, which is also the only case in
            ' which the raw data branches read it.
            RawDataObj = New RawDataSet
            RawDataObj = LocalCustomJctObj.RawDataSet(LocalPump.CurrentConfig)
        End If

	End Sub

	Friend Sub ShowForm()

		''PROGRAM: ShowPumpGraphForm
		'PURPOSE:
		'   Set up the pump objects, draw the graph and show the form modally
		'INPUT(S): None
		'RETURNS: None
		'RESTRICTIONS: None
		'COMMENTS: None
		'REVISIONS (and comments): 24Jul2013 Custom users need to see the exact raw data on the graph

		Dim CurCursor As Cursor

		' When EXE_Mode is true, errors from here on are ignored, so a failed setup step still
		' leads to ShowDialog.
		If EXE_Mode Then On Error Resume Next

		CurCursor = Cursor.Current
		Cursor.Current = Cursors.WaitCursor

        SetupPumpObjects()
        UpdateGraph(dataTypeEnum.dataTypePerformance)

        'SHOW MODAL and RESTORE CURSOR on CLOSE
        Cursor.Current = CurCursor
        ' The cursor is restored before ShowDialog because that call blocks until the form closes.
        ' The graph is built first so the dialog opens with data.
        Me.ShowDialog()

	End Sub

    ''' <summary>
    ''' Draws the head curve, then the operating marker, then the efficiency curve. Later steps find
    ''' series by that order.
    ''' </summary>
    Private Sub UpdateGraph(Optional ByRef DataType As Integer = dataTypeEnum.dataTypePerformance)

        ''PROGRAM: DrawPumpPerform
        'PURPOSE:
        '   Draws the pump's performance curve on an AFTGraph
        'INPUT(S): DataType --> type of data to draw
        'RETURNS: None
        'RESTRICTIONS: Currently assumes that only 1 Efficiency and 1 Performance curve exits
        'COMMENTS: None
        'REVISIONS (and comments): None

        If EXE_Mode Then On Error Resume Next

        Dim MaxNumPoints As Integer
        Dim CoeffMaxGrX As Single
        MaxNumPoints = ComponentData.ParameterData.MaxDataPointsInTablesThisModel + 1

        GRA_Curve.SetDefaultStyle(True, Nothing, Nothing)

        'Set up data for writing the pump curves.
        Dim FlowConvFactor As Single
        Dim PressConvFactor As Single
        Dim PowerConvFactor As Single
        Dim CoeffRunoutFlow As Single
        Dim IIC As Integer ' Coefficient counter
        Dim JIC As Integer ' Iteration counter
        Dim a() As Single, H As Single, Rho As Single, Q As Single
        Dim FlowUnits As String
        Dim PressUnits As String
        Dim powerUnits As String
        Dim PowerConversionFactor As Single

        Dim PumpStyle As String
        Dim PumpNumAndName As String
        Dim tempGraphHead As String
        Dim tempGraphSubhead As String
        Dim JIdx As Integer

        If ParameterSource = 0 Then
            If OperatingFlowType = 1 Then      'Mass Flow
                FlowUnits = ComponentData.ParameterData.PreferredUnits(5)
            ElseIf OperatingFlowType = 0 Then  'std Vol Flow
                FlowUnits = ComponentData.ParameterData.PreferredUnits(4)
            End If
            PressUnits = ComponentData.ParameterData.PreferredUnits(11)

            If LocalPump.PowerType = 1 Then
                powerUnits = ComponentData.ParameterData.PreferredUnits(9)
            ElseIf LocalPump.PowerType = 0 Then
                powerUnits = ComponentData.ParameterData.PreferredUnits(22)
            End If
        Else
            FlowUnits = LocalPump.FlowUnits
            PressUnits = LocalPump.PressureUnits
            powerUnits = LocalPump.PowerUnits
        End If

        'Set up a default value to send to draw curve on graph
        CoeffRunoutFlow = 0
        ' Source 0 converts from the pump's stored units to the model's preferred units. Source 1
        ' plots the pump's own units unchanged, so every factor is 1.
        If ParameterSource = 0 Then
            'Set up conversion factor for output of curve shape
            PressConvFactor = ConvertPressure(1, LocalPump.PressureUnits, PressUnits, -1)
            If OperatingFlowType = 1 Then 'Mass Flow
                If LocalPump.FlowType = 1 Then 'Volume Flow
                    FlowConvFactor = GetConversionFactor(5, LocalPump.FlowUnits, FlowUnits)
                ElseIf LocalPump.FlowType = 0 Then 'Standard Volume Flow
                    ' Converting between flow types goes through OperatingDensity, so it must be
                    ' set before UpdateGraph runs.
                    FlowConvFactor = OperatingDensity * Convert_To_CFS(LocalPump.FlowUnits) * Convert_From_lbm_s(FlowUnits, -1, -1, -1)
                End If
            ElseIf OperatingFlowType = 0 Then
                If LocalPump.FlowType = 1 Then 'Volume Flow
                    ' Divides by OperatingDensity, so a zero density makes the factor non-finite
                    ' rather than raising an error.
                    FlowConvFactor = Convert_To_lbm_s(LocalPump.FlowUnits, -1, -1) * Convert_From_CFS(FlowUnits) / OperatingDensity
                Else 'Standard Volume Flow
                    FlowConvFactor = GetConversionFactor(4, LocalPump.FlowUnits, FlowUnits)
                End If
            End If

            If LocalPump.PowerType = 1 Then
                PowerConversionFactor = GetConversionFactor(9, LocalPump.PowerUnits, powerUnits)
            ElseIf LocalPump.PowerType = 0 Then
                PowerConversionFactor = GetConversionFactor(22, LocalPump.PowerUnits, powerUnits)
            End If

        ElseIf ParameterSource = 1 Then
            PressConvFactor = 1
            FlowConvFactor = 1
            PowerConversionFactor = 1
        End If

        'Set up run out condition (which will be max flow for plotting condition)
        If LocalConfig.RunoutFlow > 0 Then
            ' CoeffRunoutFlow stays 0 unless the config has a positive runout, and the marker
            ' lead-in then falls back to the axis range.
            CoeffRunoutFlow = LocalConfig.RunoutFlow * FlowConvFactor
        End If

        'WITH THINGS IN DISPLAY UNITS - convert max
        CoeffMaxGrX = LocalConfig.MaxGraphX * FlowConvFactor

        'Set up number of curve fit coefficients
        ReDim a(LocalConfig.NumEffCurveFitConsts - 1)
        ReDim a(LocalConfig.NumNPSHCurveFitConsts - 1)
        ReDim a(LocalConfig.NumCurveFitConsts - 1)

        'CLEAR THE SERIES
        GRA_Curve.Series.Clear()

        Select Case LocalConfig.CurveFitType
            Case 1  'Curve fit
                For IIC = 0 To LocalConfig.NumCurveFitConsts - 1
                    ' Rescales each fitted coefficient into display units. With H = sum c(i)·Q^i,
                    ' H' = P·H and Q' = F·Q give c'(i) = c(i)·P/F^i. Example: P = 2 and F = 10
                    ' turn c(2) = 0.5 into 0.5·2/100 = 0.01.
                    a(IIC) = (LocalConfig.CurveFitConstant(IIC) * PressConvFactor / Pow(FlowConvFactor, IIC))
                Next IIC

                Graphics.DrawCurveOnGraph(GRA_Curve, curvefittypeEnums.curvefittypePumpHead, LocalConfig.NumCurveFitConsts, a, CoeffMaxGrX, 0, MaxNumPoints, False, CoeffRunoutFlow, "")

            Case 2 'Raw data
                Graphics.DrawXYDataOnGraph(GRA_Curve, RawDataObj, 1, False, FlowConvFactor, PressConvFactor, "")
        End Select

        ' Series 0 is the head curve because the series were cleared just before it was drawn. The
        ' marker and the efficiency curve are added after it.
        GRA_Curve(0).LineStyle.DashStyle = DevExpress.XtraCharts.DashStyle.Solid
        GRA_Curve(0).LineStyle.Thickness = 2
        GRA_Curve(0).Color = Color.Red

        'Create a custom series
        Dim X() As Single : Dim Y() As Single
        Dim IndexOfSeries As Integer
        Dim customSeries = New Series("New", ViewType.Line)
        ReDim X(2) : ReDim Y(2)
        ' The operating point marker has three points: a horizontal lead-in ending at
        ' (OperatingFlow, OperatingPressure), then a drop below it. With a runout of 1000 the
        ' lead-in starts at OperatingFlow - 30. With no runout it spans 5% of the current X axis
        ' width.
        If CoeffRunoutFlow > 0 Then
            X(0) = OperatingFlow - (0.03 * CoeffRunoutFlow)
        Else
            X(0) = OperatingFlow - (0.05 * (GRA_Curve.AxisX.WholeRange.MaxValue - GRA_Curve.AxisX.WholeRange.MinValue))
        End If
        Y(0) = OperatingPressure
        X(1) = OperatingFlow
        Y(1) = OperatingPressure
        X(2) = OperatingFlow
        ' The drop is 5% of the value from MaxHeadInGraph, so the head curve must already be
        ' series 0 at this point.
        Y(2) = OperatingPressure - (0.05 * MaxHeadInGraph())
        For JIC = 0 To X.Length - 1
            customSeries.Points.Add(New SeriesPoint(X(JIC), New Double() {Y(JIC)}))
        Next
        ' Series.Add returns the new index, which is used to style the marker series.
        IndexOfSeries = GRA_Curve.Series.Add(customSeries)
        GRA_Curve(IndexOfSeries).LineStyle.DashStyle = DevExpress.XtraCharts.DashStyle.Solid
        GRA_Curve(IndexOfSeries).LineStyle.Thickness = 2
        GRA_Curve(IndexOfSeries).Color = Color.Black
        GRA_Curve(IndexOfSeries).MarkerVisibility = DevExpress.Utils.DefaultBoolean.False


        If LocalConfig.EfficiencyDataExists Then
            Select Case LocalConfig.EffCurveFitType
                Case 1  'Curve fit
                    ReDim a(LocalConfig.NumEffCurveFitConsts - 1)
                    For IIC = 0 To LocalConfig.NumEffCurveFitConsts - 1
                        ' Same rescaling as for the head curve, with the power factor in place of
                        ' the pressure factor.
                        a(IIC) = (LocalConfig.EffCurveFitConstant(IIC) * PowerConversionFactor / Pow(FlowConvFactor, IIC))
                    Next IIC

                    Graphics.DrawCurveOnGraph(GRA_Curve, curvefittypeEnums.curvefittypePumpHead, LocalConfig.NumEffCurveFitConsts, a, CoeffMaxGrX, 0, MaxNumPoints, True, CoeffRunoutFlow, "")

                Case 2 'raw data
                    'EFFICIENCY---------------------------------------------------------------------------------------
                    Graphics.DrawXYDataOnGraph(GRA_Curve, RawDataObj, 3, True, FlowConvFactor, PowerConversionFactor, "")
            End Select

            ' The efficiency curve is styled as whatever series was added last.
            GRA_Curve(GRA_Curve.Series.Count - 1).LineStyle.DashStyle = DevExpress.XtraCharts.DashStyle.Dash
            GRA_Curve(GRA_Curve.Series.Count - 1).LineStyle.Thickness = 2
            GRA_Curve(GRA_Curve.Series.Count - 1).Color = Color.Yellow
        End If
        JIdx = LocalPumpIndex
        tempGraphHead = "Custom Pump: " & FormJctObj.CustomName
        tempGraphSubhead = "Operating Pump: " & JctObj(JIdx).NumberAndName(True, 1, False)

        ' Head and subhead share one title on two lines when together they fit in 80 characters.
        ' Otherwise the subhead is dropped and the head is cut to 80 characters.
        If tempGraphHead.Length + tempGraphSubhead.Length <= 80 Then
            tempGraphHead = tempGraphHead & vbLf & tempGraphSubhead
        Else
            If tempGraphHead.Length > 80 Then tempGraphHead = tempGraphHead.Substring(0, 80)
        End If


        ' The title is added once and reused, so later redraws overwrite its text instead of
        ' stacking titles.
        If GRA_Curve.Titles.Count = 0 Then GRA_Curve.Titles.Add(New ChartTitle)
        GRA_Curve.Titles(0).Text = tempGraphHead

        'Update Axes
        UpdateXAxis()
        UpdateYAxis()

        'Update Graph
        FormatGraphVisualsBestFit(GRA_Curve, True, GRA_Curve.AxisX.WholeRange.MinValue, GRA_Curve.AxisX.WholeRange.MaxValue,
                                                GRA_Curve.AxisY.WholeRange.MinValue, GRA_Curve.AxisY.WholeRange.MaxValue,
                                                Double.NaN, Double.NaN, 10, False, False)

        ' UpdateYAxis can turn the legend on. This line runs after it, so the legend always ends
        ' hidden.
        GRA_Curve.Legend.Visibility = DevExpress.Utils.DefaultBoolean.False


    End Sub

    Private Sub UpdateXAxis()
        Dim xaxis As Axis2D
        'XAXIS
        With GRA_Curve
            xaxis = .AxisX
            xaxis.Title.Text = FlowParameterText(OperatingFlowType, 0)
            If ParameterSource = 0 Then
                If OperatingFlowType = 1 Then
                    xaxis.Title.Text = xaxis.Title.Text & " (" & ComponentData.ParameterData.PreferredUnits(5) & ")"
                Else
                    xaxis.Title.Text = xaxis.Title.Text & " (" & ComponentData.ParameterData.PreferredUnits(4) & ")"
                End If
            Else
                xaxis.Title.Text = xaxis.Title.Text & " (" & LocalPump.FlowUnits & ")"
            End If
        End With
        xaxis = Nothing
    End Sub

    Private Sub UpdateYAxis()
        'YAXIS
        Dim PressUnits As String
        With GRA_Curve
            If ParameterSource = 0 Then
                .AxisY.Title.Text = PressureParameterText(LocalPump.PressureType, -1, 0, False) & " " & AddParen(ComponentData.ParameterData.PreferredUnits(11), False)
            Else
                .AxisY.Title.Text = PressureParameterText(LocalPump.PressureType, -1, 0, False) & " " & AddParen(FormJctObj.JPump.PressureUnits, False)
            End If

            If LocalConfig.EfficiencyDataExists Then
                .AxisY2.Title.Text = EfficiencyParameterText(LocalPump.PowerType, 0)
                'Add Y2 Units (if applicable)
                If ParameterSource = 0 Then
                    If LocalPump.PowerType = 1 Then 'Wire Power
                        .AxisY2.Title.Text = .AxisY2.Title.Text & " " & AddParen(ComponentData.ParameterData.PreferredUnits(9), False)
                    Else
                        .AxisY2.Title.Text = .AxisY2.Title.Text & " " & AddParen(ComponentData.ParameterData.PreferredUnits(22), False)
                    End If
                ElseIf ParameterSource = 1 Then
                    .AxisY2.Title.Text = .AxisY2.Title.Text & " " & AddParen(LocalPump.PowerUnits, False)
                End If

                .Legend.Visibility = DevExpress.Utils.DefaultBoolean.True
                .Series(0).Name = PressureParameterText(LocalPump.PressureType, 0, 1, False)
                .Series(.Series.Count - 1).Name = EfficiencyParameterText(LocalPump.PowerType, 1)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Reads series 0 only, so it must run after the head curve is drawn. With no points the
    ''' loop does not run and 0 is returned.
    ''' </summary>
    Private Function MaxHeadInGraph() As Single
        Dim I As Integer
        Dim TempSer As Series
        MaxHeadInGraph = 0

        With GRA_Curve
            TempSer = .Series.Item(0)
            For I = 0 To TempSer.Points.Count - 1
                If TempSer.Points(I).Values(0) > MaxHeadInGraph Then MaxHeadInGraph = TempSer.Points(I).Values(0)
            Next
        End With
        TempSer = Nothing

    End Function

#End Region

    Private Sub QG_AxisScaleChanged(sender As Object, e As AxisScaleChangedEventArgs) Handles GRA_Curve.AxisScaleChanged
        QuickGraphAxisChangedEvent(sender, e)
    End Sub

End Class
