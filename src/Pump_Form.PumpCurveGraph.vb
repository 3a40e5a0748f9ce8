' Builds the pump form's curve display from the selected pump configuration on FormJctObj.JPump:
' the head, NPSHR and efficiency graphs, the constants grid, the equation image and the tab
' captions. UpdatePumpCurveGraph first gathers units and fit settings and copies the curve-fit
' constants into their solver arrays. It then applies speed and impeller-diameter scaling through
' the pump's adjust methods. Each graph is plotted as an original and a modified curve, drawn
' either from fitted polynomials or from raw X-Y data sets. The pair is styled so that a second
' series and the legend appear only when the two curves differ, and DisplayFlag selects which
' sections run.
Option Compare Text
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid.Classic
Imports DevExpress.XtraCharts

Partial Friend Class Pump_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' DisplayFlag is ByRef but is only read here. Flags 0 and 3 run the caption and equation-image
    ''' section, flags 0 and 2 draw the graphs, and flags 0 and 1 rebuild the grid. The affinity
    ''' adjustment runs for every flag whenever a configuration is selected, so flag 1 still
    ''' recomputes it.
    ''' </summary>
    Private Sub UpdatePumpCurveGraph(Optional ByRef DisplayFlag As Integer = 0)

        'INPUTS:
        ' DisplayFlag = 0 update all
        '             = 1 update only grid
        '             = 2 update only graph
        '             = 3 update only graph, no regression

        Dim a As Integer
        Dim j As Integer
        Dim curvefittype As Integer
        Dim numconsts As Integer
        ' Holds up to five constants, indices 0 to 4. It is reused in turn for head, NPSHR and
        ' efficiency constants and for the grid, and each use reloads only the entries it needs.
        Dim ptrans(4) As Single
        Dim InputFlowType As Integer
        Dim InputPressType As Integer
        Dim InputFlowUnitString As String
        Dim InputPressUnitString As String
        Dim InputMaxX As Single
        Dim InputPowerType As Integer
        Dim InputPowerUnitString As String
        Dim PumpEffParamString As String
        ' Runout flow rescaled for the modified head curve. It is computed only while the head
        ' constants are compared, and the efficiency curve later in the loop reuses it.
        Dim curvefitofsolver As Single
        Dim TotalNumConfigs As Integer
        Dim DWData_indx As Integer
        Dim temp As String
        ' The original raw X-Y data for the current configuration when its fit type is 2. It stays
        ' Nothing otherwise and is released at the end.
        Dim DWData As RawDataSet
        Dim TMPRNG As Single
        Dim HasTempConfigs As Boolean
        Dim HasEfficiencyTempConfigs As Boolean
        ' Nothing in this method sets it except, possibly, the pump's adjust calls. It gates the
        ' NPSHR series styling after the graph loop.
        Dim LimitPressRange As Boolean
        Dim drawCurveOriginal As Boolean
        Dim drawCurveModified As Boolean
        Dim drawGraph As Boolean
        Dim DataIsSaved As Boolean = False

        If LoadFlag Then Exit Sub

        Dim itempconfig As New PumpConfig
        Dim ptemp(4) As Single
        ' TXT_Speed is read as a percentage, so 90 gives 0.9. CSingle throws on non-numeric text,
        ' and a result of zero is replaced by 1 so it cannot scale the curves to nothing.
        Dim speedRatio As Single = CSingle(TXT_Speed.Text) / 100
        Dim impellerDiaRatio As Single = 1

        ' Receives a copy of the raw data so the adjust call can write scaled points while DWData
        ' keeps the points for the Original series.
        Dim DWDataNew As New RawDataSet
        If (speedRatio = 0) Then
            speedRatio = 1
        End If
        ' Each solver array starts equal to its base constants. The adjust call below works with
        ' itempconfig, and the graph loop draws a second, modified series only where the solver
        ' and base constants differ.
        itempconfig = FormJctObj.JPump.PumpConfig(FormJctObj.JPump.CurrentConfig)
        If (Not IsNothing(itempconfig)) Then
            For a = 0 To (FormJctObj.JPump.PumpConfig(FormJctObj.JPump.CurrentConfig).NumCurveFitConsts - 1)
                itempconfig.CurveFitConstantSolver(a) = itempconfig.CurveFitConstant(a)
            Next a
            For a = 0 To (FormJctObj.JPump.PumpConfig(FormJctObj.JPump.CurrentConfig).NumNPSHCurveFitConsts - 1)
                itempconfig.NPSHCurveFitConstantSolver(a) = itempconfig.NPSHCurveFitConstant(a)
            Next a
            For a = 0 To (FormJctObj.JPump.PumpConfig(FormJctObj.JPump.CurrentConfig).NumEffCurveFitConsts - 1)
                itempconfig.EffCurveFitConstantSolver(a) = itempconfig.EffCurveFitConstant(a)
            Next a
        End If
        With FormJctObj.JPump
            HasTempConfigs = False
            ' Fit type 2 marks a configuration described by raw X-Y points instead of polynomial
            ' constants. The raw sets are built on first use, and GetRawDataString returns this
            ' configuration's index, with 0 or less meaning there is no set.
            If .CurrentConfig > 0 Then
                If .PumpConfig(.CurrentConfig).CurveFitType = 2 Then
                    HasTempConfigs = True
                    If NumTempRawData = 0 Then
                        SetupConfigRawData()
                    End If
                    GetRawDataString(.CurrentConfig, temp, TotalNumConfigs, DWData_indx)
                    If (DWData_indx > 0) Then
                        DWData = mvarTempRawDataObj(DWData_indx)
                        DWDataNew.CopyMeFrom(DWData)
                    End If
                End If
            End If
            ' Decides whether an efficiency graph exists. Raw data needs more than one valid point
            ' in Y column 2 of the set; otherwise PolyDataExists judges the efficiency polynomial
            ' constants.
            HasEfficiencyTempConfigs = False
            If .CurrentConfig > 0 Then
                With .PumpConfig(.CurrentConfig)
                    If .EffCurveFitType = 2 Then
                        If Not (DWData Is Nothing) Then
                            If mvarTempRawDataObj(DWData_indx).NumValidYDataPoints(2) > 1 Then HasEfficiencyTempConfigs = True
                        End If
                    Else
                        numconsts = .NumEffCurveFitConsts
                        For a = 0 To numconsts - 1
                            ptrans(a) = .EffCurveFitConstant(a)
                        Next

                        HasEfficiencyTempConfigs = Junction_Mod.PolyDataExists(numconsts, ptrans)

                    End If
                End With
            End If

            ' Without a selected configuration, the X-axis maximum defaults to 50.
            If .CurrentConfig > 0 Then
                InputMaxX = .PumpConfig(.CurrentConfig).MaxGraphX
            Else
                InputMaxX = 50
            End If

            InputFlowType = .FlowType
            InputPressType = .PressureType
            ' Units of "None" are replaced with the preferred units and written back to the pump,
            ' so later code sees real units.
            If .FlowUnits = "None" Then .FlowUnits = GetPreferredFlowUnits(InputFlowType)
            InputFlowUnitString = .FlowUnits 'Units of Pump Curve MAX X-Axis
            InputPressUnitString = .PressureUnits
            ' InputPressUnitString is read again after this substitution, so it holds the
            ' preferred units. The grid section checks it again at 481.
            If .PressureUnits = "None" Then .PressureUnits = GetPreferredPressureUnits(InputPressType, True)
            InputPressUnitString = .PressureUnits
            InputPowerType = .PowerType
            PumpEffParamString = EfficiencyParameterText(.PowerType, 0)
            ' Missing power units fall back to preferred-units entry 22 for power type 0 and entry
            ' 9 for type 1. These are the same codes passed to GetCustomDisplayUnit below. Any
            ' other power type leaves the string unset.
            If Not (UnitsExist(.PowerUnits)) Then
                Select Case .PowerType
                    Case 0
                        InputPowerUnitString = ParameterData.PreferredUnits(22)
                    Case 1
                        InputPowerUnitString = ParameterData.PreferredUnits(9)
                    Case Else
                End Select
            Else
                InputPowerUnitString = .PowerUnits
            End If
            ' TMPRNG is the runout flow passed with the original head curve. It stays 0 unless the
            ' configuration's runout flow has valid units.
            TMPRNG = 0.0#
            If .CurrentConfig > 0 Then
                If (UnitsExist(.PumpConfig(.CurrentConfig).RunoutFlowUnits)) Then TMPRNG = CSingle(ToSTR(.PumpConfig(.CurrentConfig).RunoutFlow))
            End If
            ' Picks the fit type and constant count for the equation image. A zero count becomes
            ' 4, no configuration gives type 1 with 4 constants, and raw data uses type 2.
            If ((DisplayFlag = 0) Or (DisplayFlag = 3)) Then
                If Not (HasTempConfigs) Then
                    If .CurrentConfig > 0 Then
                        numconsts = .PumpConfig(.CurrentConfig).NumCurveFitConsts
                        If numconsts = 0 Then numconsts = 4
                        curvefittype = .PumpConfig(.CurrentConfig).CurveFitType
                    Else
                        numconsts = 4
                        curvefittype = CDbl(1)
                    End If
                Else
                    curvefittype = 2
                End If
                ' The PAT category passes 0 instead of 1 as the second argument, which changes the
                ' head tab caption.
                If OPT_Category_PAT.Checked Then
                    TAB_Curve.TabPages(0).Text = PressureParameterText(InputPressType, 0, 0, False)
                Else
                    TAB_Curve.TabPages(0).Text = PressureParameterText(InputPressType, 1, 0, False)
                End If

                ' Only pressure types 0, 1 and 9 load an equation image, mapped to image codes 0,
                ' 1 and 10. Any other type leaves the current image in place.
                Select Case InputPressType
                    Case 0
                        LoadEqnImage(InputFlowType, 0, curvefittype, numconsts, False, IMG_Equation)
                End Select
                Select Case InputPressType
                    Case 1
                        LoadEqnImage(InputFlowType, 1, curvefittype, numconsts, False, IMG_Equation)
                End Select
                Select Case InputPressType
                    Case 9
                        LoadEqnImage(InputFlowType, 10, curvefittype, numconsts, False, IMG_Equation)
                End Select
                TAB_Curve.TabPages(2).Text = PumpEffParamString
                ' When efficiency constants exist, curvefittype becomes the efficiency fit type.
                ' The non-raw graph loop resets numconsts per graph but not curvefittype, so this
                ' value is the one DrawCurveOnGraph receives for each graph.
                If (HasEfficiencyTempConfigs = True) Then
                    If Not (HasTempConfigs) Then
                        numconsts = .PumpConfig(.CurrentConfig).NumEffCurveFitConsts
                        curvefittype = .PumpConfig(.CurrentConfig).EffCurveFitType
                    End If
                End If
            End If
            ' Flag 2 skips the section above, so curvefittype is set here by the same rule: the
            ' head fit type, replaced by the efficiency fit type when efficiency constants exist.
            If (DisplayFlag = 2) And (.CurrentConfig > 0) Then
                curvefittype = .PumpConfig(.CurrentConfig).CurveFitType
                If (HasEfficiencyTempConfigs = True) And Not (HasTempConfigs) Then curvefittype = .PumpConfig(.CurrentConfig).EffCurveFitType
            End If
            If .CurrentConfig > 0 Then
                ' Impeller scaling applies only while this check box is ticked. It is either a
                ' percentage (95 gives 0.95) or trim over the configured diameter (trim 9 with
                ' diameter 10 gives 0.9). Otherwise the ratio stays 1.
                If (FRM_ImpellerRatio.AFTCheckBox.Checked) Then
                    If (OPT_ImpellerRatio_RatioAsPercent.Checked) Then
                        impellerDiaRatio = CSingle(TXT_ImpellerRatio.Text) / 100
                    ElseIf (OPT_ImpellerRatio_ActualImpeller.Checked) Then
                        impellerDiaRatio = CSingle(TXT_ImpellerTrim.Text) / .PumpConfig(.CurrentConfig).ImpellerDia
                    End If
                    If speedRatio = 0 Then
                        speedRatio = 1
                    End If
                End If
                ' Raw data is scaled from DWData into DWDataNew; polynomial fits are passed with
                ' itempconfig, whose solver constants the loop compares later. Both calls use the
                ' speed and impeller ratios, the pump's CH, CQ and CE factors and the
                ' configuration's NPSH affinity exponent.
                If HasTempConfigs Then
                    If Not (DWData Is Nothing) Then .AdjustRawDataForPumpFormPlot(DWData, DWDataNew, LimitPressRange, HasEfficiencyTempConfigs, speedRatio, impellerDiaRatio, .PumpCH, .PumpCQ, .PumpCE, .PumpConfig(.CurrentConfig).NPSHAffinityExponent)
                Else
                    .AdjustCurveFitsForPumpData(.PumpConfig(.CurrentConfig), itempconfig, LimitPressRange, HasEfficiencyTempConfigs, speedRatio, impellerDiaRatio, .PumpCH, .PumpCQ, .PumpCE, .PumpConfig(.CurrentConfig).NPSHAffinityExponent)
                End If
            End If
        End With
        ' Only the graph-drawing flags replace a non-positive maximum with 50. The three max-axis
        ' text boxes below are filled for every flag.
        If ((DisplayFlag = 0) Or (DisplayFlag = 2)) Then
            If InputMaxX <= 0 Then
                InputMaxX = 50
            End If
        End If
        TXT_MaxAxisValue_Pump.Text = ToSTR(InputMaxX)
        TXT_MaxAxisValue_NPSHR.Text = ToSTR(InputMaxX)
        TXT_MaxAxisValue_Efficiency.Text = ToSTR(InputMaxX)
        If ((DisplayFlag = 0) Or (DisplayFlag = 2)) Then
            ' j selects the graph: 0 is head, 1 is NPSHR and 2 is efficiency.
            For j = 0 To 2
                Dim GRACUR As RENVEVIAGraph
                ' And binds tighter than Or. The head graph needs a selected configuration and the
                ' efficiency graph needs efficiency data. For j = 1 the test is false, so the
                ' ElseIf hides the NPSHR tab.
                If (j = 0 And FormJctObj.JPump.CurrentConfig > 0) Or j = 2 And HasEfficiencyTempConfigs Then
                    Select Case j
                        Case 0
                            GRACUR = GRA_Curve
                        Case 1
                            GRACUR = GRA_NPSHR
                        Case 2
                            GRACUR = GRA_Efficiency
                    End Select
                    With GRACUR
                        .Series.Clear()
                        Dim NumPlotPts As Integer
                        ' For raw data, the flags come from the scaling inputs. Any change in
                        ' speed, impeller ratio or CQ marks all three graphs as modified, and a CE
                        ' change marks only the efficiency graph. This branch sets the flags but
                        ' never clears them.
                        If HasTempConfigs Then
                            If (speedRatio <> CDbl(1)) Or _
                                (impellerDiaRatio <> CDbl(1)) Or (FormJctObj.JPump.PumpCQ <> 1.0) Then
                                drawCurveOriginal = True
                                drawCurveModified = True
                                drawGraph = True
                            End If
                            If (FormJctObj.JPump.PumpCE <> CDbl(1)) Then drawGraph = True
                        Else
                            ' For fitted curves, each graph compares its base constants with its
                            ' solver constants and sets its flag when any pair differs.
                            With FormJctObj.JPump
                                Select Case j
                                    Case 0
                                        numconsts = .PumpConfig(.CurrentConfig).NumCurveFitConsts
                                        drawCurveOriginal = False
                                        For a = 0 To numconsts - 1
                                            ptrans(a) = .PumpConfig(.CurrentConfig).CurveFitConstant(a)
                                            ptemp(a) = itempconfig.CurveFitConstantSolver(a)
                                            ' Scales the runout flow by the square root of the
                                            ' ratio of the first constants. For example, TMPRNG
                                            ' 100 with solver 81 and base 100 gives 90. Only index
                                            ' 0 is used, so repeating the line for each constant
                                            ' gives the same value.
                                            curvefitofsolver = TMPRNG * Math.Sqrt(ptemp(0) / ptrans(0))
                                            If (ptrans(a) <> ptemp(a)) Then
                                                drawCurveOriginal = True

                                            End If
                                        Next a
                                    Case 1
                                        numconsts = .PumpConfig(.CurrentConfig).NumNPSHCurveFitConsts
                                        drawCurveModified = False
                                        For a = 0 To numconsts - 1
                                            ptrans(a) = .PumpConfig(.CurrentConfig).NPSHCurveFitConstant(a)
                                            ptemp(a) = itempconfig.NPSHCurveFitConstantSolver(a)
                                            If (ptrans(a) <> ptemp(a)) Then
                                                drawCurveModified = True

                                            End If
                                        Next a
                                    Case 2
                                        numconsts = .PumpConfig(.CurrentConfig).NumEffCurveFitConsts
                                        drawGraph = False
                                        For a = 0 To numconsts - 1
                                            ptrans(a) = .PumpConfig(.CurrentConfig).EffCurveFitConstant(a)
                                            ptemp(a) = itempconfig.EffCurveFitConstantSolver(a)
                                            If (ptrans(a) <> ptemp(a)) Then
                                                drawGraph = True

                                            End If
                                        Next a
                                    Case Else

                                End Select
                            End With
                        End If
                        ' Each fitted curve is sampled at one point more than the model's table
                        ' limit.
                        NumPlotPts = ParameterData.MaxDataPointsInTablesThisModel + 1
                        If HasTempConfigs Then
                            ' Raw sets are drawn only when Y column 1 has data. Efficiency plots
                            ' column 2, and the head graph plots column j + 1.
                            If (Not (DWData Is Nothing)) AndAlso (DWData.YDataExists(1)) Then
                                If j = 2 Then
                                    DrawXYDataOnGraph(GRACUR, DWData, 2, False, 1, 1, "Original")
                                    If (FormJctObj.JPump.EfficiencyDataExists(0)) And (FormJctObj.JPump.PowerType = 0) Then
                                        DrawXYDataOnGraph(GRACUR, DWDataNew, 2, False, 1, 1, "Modified")
                                    ElseIf j = 2 Then
                                        DrawXYDataOnGraph(GRACUR, DWDataNew, 2, False, 1, 1, "Modified")
                                    End If
                                Else
                                    DrawXYDataOnGraph(GRACUR, DWData, j + 1, False, 1, 1, "Original")
                                    DrawXYDataOnGraph(GRACUR, DWDataNew, j + 1, False, 1, 1, "Modified")
                                End If
                            End If
                        Else
                            ' The modified curve uses the solver constants and passes
                            ' curvefitofsolver where the original curve passes TMPRNG.
                            DrawCurveOnGraph(GRACUR, curvefittype, numconsts, ptrans, InputMaxX, 0, NumPlotPts, False, TMPRNG, "Original")
                            DrawCurveOnGraph(GRACUR, curvefittype, numconsts, ptemp, InputMaxX, 0, NumPlotPts, False, curvefitofsolver, "Modified")
                        End If
                        'format the graph
                        If (.AxisY.WholeRange.MinValue > 0) Then .AxisY.WholeRange.MinValue = 0
                        TAB_Curve.TabPages(j).Visible = True
                        Select Case j
                            Case 0
                                Dim PtotalUnitsstring As String
                                ' Pressure axes use display-unit code 11 for pressure type 1 and 0
                                ' otherwise, matching the grid's pressure-units row.
                                PtotalUnitsstring = GetCustomDisplayUnit(If(InputPressType = 1, 11, 0), InputPressUnitString)
                                .AxisY.Title.Text = PressureParameterText(InputPressType, 1, 1, False) & " (" & PtotalUnitsstring & ")"
                            Case 1
                                Dim NPSHRUnitsString As String
                                NPSHRUnitsString = GetCustomDisplayUnit(If(InputPressType = 1, 11, 0), InputPressUnitString)
                                .AxisY.Title.Text = PressureParameterText(InputPressType, 1, 1, True) & " (" & NPSHRUnitsString & ")"
                            Case 2
                                Dim EfficiencyUnitsString As String
                                EfficiencyUnitsString = GetCustomDisplayUnit(If(InputPowerType = 0, 22, 9), InputPowerUnitString)
                                .AxisY.Title.Text = PumpEffParamString & " (" & EfficiencyUnitsString & ")"

                            Case Else
                        End Select
                        .AxisY.Visibility = DevExpress.Utils.DefaultBoolean.True
                        .AxisX.Visibility = DevExpress.Utils.DefaultBoolean.True
                        .AxisX.WholeRange.Auto = True
                        .AxisY.WholeRange.Auto = True
                        .AxisY2.WholeRange.Auto = True
                        ' The efficiency scale follows its current axis maximum: below 1 passes 1,
                        ' below 100 passes 100, and anything else passes -1. For example, 0.85
                        ' gives 1 and 72 gives 100. The other graphs test AxisY2 the same way and
                        ' pass the value in the third slot, and a NaN maximum skips the call.
                        If j = 2 Then
                            If Not (Single.IsNaN(.AxisY.WholeRange.MaxValue)) Then
                                If (.AxisY.WholeRange.MaxValue < 1) Then
                                    .SetDefaultStyle(True, New Single(2) {}, New Single() {InputMaxX, 1, -1})

                                ElseIf (.AxisY.WholeRange.MaxValue < 100) Then
                                    .SetDefaultStyle(True, New Single(2) {}, New Single() {InputMaxX, 100, -1})
                                Else
                                    .SetDefaultStyle(True, New Single(2) {}, New Single() {InputMaxX, -1, -1})
                                End If
                            End If
                        Else
                            If Not (Single.IsNaN(.AxisY2.WholeRange.MaxValue)) Then
                                If (.AxisY2.WholeRange.MaxValue < 1) Then
                                    .SetDefaultStyle(True, New Single(2) {}, New Single() {InputMaxX, -1, 1})
                                ElseIf (.AxisY2.WholeRange.MaxValue < 100) Then
                                    .SetDefaultStyle(True, New Single(2) {}, New Single() {InputMaxX, -1, 100})
                                Else
                                    .SetDefaultStyle(True, New Single(2) {}, New Single() {InputMaxX, -1, -1})
                                End If
                            End If
                        End If

                        ' Flow units use display code 4 for flow type 0 and code 5 for every other
                        ' type.
                        Dim FlowParamUnitsString As String
                        'Create new axis description - flow units

                        FlowParamUnitsString = GetCustomDisplayUnit(If(InputFlowType = 0, 4, 5), InputFlowUnitString)
                        ' Compressor maps and category 5 use the short parameter text. Flow type 6
                        ' appends inlet temperature to the 0.5 power over inlet pressure to the
                        ' units, type 5 shows plain units, and other types leave the title
                        ' unchanged.
                        If (OPT_Type_CompressorMap.Checked) OrElse FormJctObj.JPump.PumpCategory = 5 Then
                            If (InputFlowType = 6) Then
                                With FormJctObj.JPump
                                    GRACUR.AxisX.Title.Text = FlowParameterText(InputFlowType, 0) _
                                        & " (" & FlowParamUnitsString _
                                        & " * " & GetCustomDisplayUnit(7, .RefInletTemperatureUnits) & " ^ 0.5 / " _
                                        & GetCustomDisplayUnit(6, .RefInletPressureUnits) & ")"
                                End With
                            ElseIf (InputFlowType = 5) Then
                                .AxisX.Title.Text = FlowParameterText(InputFlowType, 0) & " (" & FlowParamUnitsString & ")"
                            End If
                        Else
                            .AxisX.Title.Text = FlowParameterText(InputFlowType, 1) & " (" & FlowParamUnitsString & ")"
                        End If

                    End With
                ElseIf j <> 0 Then
                    TAB_Curve.TabPages(j).Visible = False
                End If
                If Not (GRACUR Is Nothing) Then
                    Dim maxYForGraph As Double
                    ' Option Compare Text makes these unit checks case-insensitive. The efficiency
                    ' axis is capped at 1 for decimal and 100 for percent; the other graphs use
                    ' their own axis maximum.
                    If j = 2 And InputPowerUnitString = "Decimal" Then
                        maxYForGraph = 1.0
                    ElseIf j = 2 And InputPowerUnitString = "Percent" Then
                        maxYForGraph = 100.0
                    Else
                        maxYForGraph = GRACUR.AxisY.WholeRange.MaxValue
                    End If


                    FormatGraphVisualsBestFit(GRACUR, True, 0, GRACUR.AxisX.WholeRange.MaxValue, 0, maxYForGraph, 0, Double.NaN, 10, False, False)
                End If
                ' A local declared inside a loop body keeps its value between iterations. Without
                ' this reset, a later pass that draws nothing would reformat the previous graph.
                GRACUR = Nothing
            Next j
            ' Styling runs after all graphs are drawn. Series 0 is the original curve and series 1
            ' the modified one, the order used by every draw call above.
            If FormJctObj.JPump.CurrentConfig > 0 Then
                If (temp4QData.NumDataPoints <= 0) Or (OPT_HydroModel_MC.Checked) Or (DataIsSaved = False) Then
                    'This is for showing the original curve
                    If drawCurveOriginal Then
                        ' When the two curves differ, the original gets the light shade and the
                        ' modified curve the dark shade. Raw data points get triangle markers, and
                        ' the legend is shown.
                        GRA_Curve(0).Color = Color.LightBlue
                        GRA_Curve(1).Color = Color.Blue
                        If HasTempConfigs Then
                            GRA_Curve(0).LineMarkerOptions.Color = Color.LightBlue
                            GRA_Curve(1).LineMarkerOptions.Color = Color.Blue
                            GRA_Curve(0).LineMarkerOptions.Kind = MarkerKind.Triangle
                            GRA_Curve(1).LineMarkerOptions.Kind = MarkerKind.InvertedTriangle
                            GRA_Curve(0).MarkerVisibility = DevExpress.Utils.DefaultBoolean.True
                            CType(GRA_Curve(0).LineMarkerOptions, SimpleMarker).Size = 6
                            GRA_Curve(1).MarkerVisibility = DevExpress.Utils.DefaultBoolean.True
                            CType(GRA_Curve(1).LineMarkerOptions, SimpleMarker).Size = 6
                        End If
                        GRA_Curve.Legend.Visibility = DevExpress.Utils.DefaultBoolean.True
                    Else
                        GRA_Curve(0).Color = Color.Blue
                        If HasTempConfigs Then
                            GRA_Curve(0).LineMarkerOptions.Color = GRA_Curve(0).Color
                            GRA_Curve(0).LineMarkerOptions.Kind = MarkerKind.Square
                            GRA_Curve(0).MarkerVisibility = DevExpress.Utils.DefaultBoolean.True
                            CType(GRA_Curve(0).LineMarkerOptions, SimpleMarker).Size = 6
                        End If
                        ' When the curves match, only the original is kept visible: the modified
                        ' series is hidden if it exists, and the legend is turned off.
                        If GRA_Curve.Series.Count > 1 Then
                            GRA_Curve.Series(1).Visible = False
                        End If
                        GRA_Curve.Legend.Visibility = DevExpress.Utils.DefaultBoolean.False
                    End If
                End If
                ' NPSHR styling depends on LimitPressRange and drawCurveModified and otherwise
                ' follows the same pair-or-single pattern as the head graph.
                If LimitPressRange = True Then
                    If drawCurveModified Then
                        'This displays the modified curve
                        GRA_NPSHR(0).Color = Color.Pink
                        GRA_NPSHR(1).Color = Color.Red
                        If HasTempConfigs Then
                            GRA_NPSHR(0).LineMarkerOptions.Color = Color.Pink
                            GRA_NPSHR(1).LineMarkerOptions.Color = Color.Red
                            GRA_NPSHR(0).LineMarkerOptions.Kind = MarkerKind.Triangle
                            GRA_NPSHR(1).LineMarkerOptions.Kind = MarkerKind.InvertedTriangle
                            GRA_NPSHR(0).MarkerVisibility = DevExpress.Utils.DefaultBoolean.True
                            CType(GRA_NPSHR(0).LineMarkerOptions, SimpleMarker).Size = 6
                            GRA_NPSHR(1).MarkerVisibility = DevExpress.Utils.DefaultBoolean.True
                            CType(GRA_NPSHR(1).LineMarkerOptions, SimpleMarker).Size = 6
                        End If
                        GRA_NPSHR.Legend.Visibility = DevExpress.Utils.DefaultBoolean.True
                    Else

                        GRA_NPSHR(0).Color = Color.Red
                        If HasTempConfigs Then
                            GRA_NPSHR(0).LineMarkerOptions.Color = Color.Red
                            GRA_NPSHR(0).LineMarkerOptions.Kind = MarkerKind.Square
                            GRA_NPSHR(0).MarkerVisibility = DevExpress.Utils.DefaultBoolean.True
                            CType(GRA_NPSHR(0).LineMarkerOptions, SimpleMarker).Size = 6
                        End If
                        If GRA_NPSHR.Series.Count > 1 Then
                            GRA_NPSHR.Series(1).Visible = False
                        End If
                        GRA_NPSHR.Legend.Visibility = DevExpress.Utils.DefaultBoolean.False
                    End If
                End If

                If (temp4QData.NumDataPoints <= 0) Or (OPT_HydroModel_MC.Checked) Or (DataIsSaved = False) Then
                    ' Efficiency styling runs only when an efficiency graph exists, and drawGraph
                    ' chooses between the pair style and the single-curve style.
                    If (HasEfficiencyTempConfigs = True) Then
                        'This displays the original Eta as a function of Q
                        If (drawGraph) Then
                            GRA_Efficiency(0).Color = Color.LightGreen
                            GRA_Efficiency(1).Color = Color.Green
                            If HasTempConfigs Then
                                GRA_Efficiency(0).LineMarkerOptions.Color = Color.LightGreen
                                GRA_Efficiency(1).LineMarkerOptions.Color = Color.Green
                                GRA_Efficiency(0).LineMarkerOptions.Kind = MarkerKind.Triangle
                                GRA_Efficiency(1).LineMarkerOptions.Kind = MarkerKind.InvertedTriangle
                                GRA_Efficiency(0).MarkerVisibility = DevExpress.Utils.DefaultBoolean.True
                                CType(GRA_Efficiency(0).LineMarkerOptions, SimpleMarker).Size = 6
                                GRA_Efficiency(1).MarkerVisibility = DevExpress.Utils.DefaultBoolean.True
                                CType(GRA_Efficiency(1).LineMarkerOptions, SimpleMarker).Size = 6
                            End If
                            GRA_Efficiency.Legend.Visibility = DevExpress.Utils.DefaultBoolean.True

                        Else
                            GRA_Efficiency(0).Color = Color.Green
                            If HasTempConfigs Then
                                GRA_Efficiency(0).LineMarkerOptions.Color = Color.Green
                                GRA_Efficiency(0).LineMarkerOptions.Kind = MarkerKind.Square
                                GRA_Efficiency(0).MarkerVisibility = DevExpress.Utils.DefaultBoolean.True
                                CType(GRA_Efficiency(0).LineMarkerOptions, SimpleMarker).Size = 6
                            End If
                            If GRA_Efficiency.Series.Count > 1 Then
                                GRA_Efficiency.Series(1).Visible = False
                            End If
                            GRA_Efficiency.Legend.Visibility = DevExpress.Utils.DefaultBoolean.False
                        End If
                    End If
                End If

            End If 'If JPump.CurrentConfig > 0 Then

            ' Brings the head tab to the front after every graph redraw.
            TAB_Curve.SelectedIndex = 0
        End If 'If (DisplayFlag = 0) Or (DisplayFlag = 2) Then
        If ((DisplayFlag = 0) Or (DisplayFlag = 1)) Then
            ' The grid is rebuilt from scratch. Row 0 holds the flow parameter, and each row gets
            ' a GridDataType value through RowData that identifies its content.
            With GRD_Constants
                .Rows = 1
                .Clear()
                .TextMatrix(0, 0) = "Flow Parameter"
                .TextMatrix(0, 1) = FlowParameterText(InputFlowType, 0)
                .RowData(.Rows - 1) = GridDataType.gridDataTypeFlowParameter
                ' AddItem splits its text at the tab, putting the label in the first column and
                ' the value in the second.
                .AddItem("Flow Units" & vbTab & GetCustomDisplayUnit(If(InputFlowType = 0, 4, 5), InputFlowUnitString))
                .RowData(.Rows - 1) = GridDataType.gridDataTypeFlowUnits
                If InputPressUnitString = "None" Then
                    InputPressUnitString = GetPreferredPressureUnits(InputPressType, True)
                End If
                .AddItem("Pressure Parameter" & vbTab & PressureParameterText(InputPressType, 1, 0, False))
                .RowData(.Rows - 1) = GridDataType.gridDataTypePressureParameter
                .AddItem("Pressure Units" & vbTab & GetCustomDisplayUnit(If(InputPressType = 1, 11, 0), InputPressUnitString))
                .RowData(.Rows - 1) = GridDataType.gridDataTypePressureUnits
                If InputPressUnitString = "None" Then
                    InputPressUnitString = GetPreferredPressureUnits(InputPressType, True)
                End If
                .AddItem("Power/Eff. Parameter" & vbTab & PumpEffParamString)
                .RowData(.Rows - 1) = GridDataType.gridDataTypePowerParameter
                .AddItem("Power/Eff. Units" & vbTab & GetCustomDisplayUnit(If(InputPowerType = 0, 22, 9), InputPowerUnitString))
                .RowData(.Rows - 1) = GridDataType.gridDataTypePowerUnits
                ' Five constants are zeroed here. With no configuration selected, numconsts stays
                ' 5, so both constant sections list a to e as 0.
                numconsts = 5
                For a = 0 To (numconsts - 1)
                    ptrans(a) = 0
                Next a
                With FormJctObj.JPump
                    If .CurrentConfig > 0 Then
                        numconsts = .PumpConfig(.CurrentConfig).NumCurveFitConsts
                        For a = 0 To (numconsts - 1)
                            ptrans(a) = .PumpConfig(.CurrentConfig).CurveFitConstant(a)
                        Next a
                    End If
                End With
                If OPT_Category_Fan.Checked Then
                    .AddItem("FAN CONSTANTS")
                Else
                    .AddItem("COMPRESSOR CONSTANTS")
                End If
                ' Section headers carry RowData 0. Their value cell reads X-Y Data for raw
                ' configurations, or None when there are no constants.
                .RowData(.Rows - 1) = 0
                If (HasTempConfigs) Then
                    .TextMatrix(.Rows - 1, 1) = "X-Y Data"
                Else
                    If numconsts = 0 Then
                        .TextMatrix(.Rows - 1, 1) = "None"
                    Else
                        For a = 0 To (numconsts - 1)
                            ' Constants are labelled from Asc("a") plus the index and tagged 100
                            ' plus the index. For example, the third head constant is labelled c
                            ' with tag 102; efficiency constants use 300 plus the index.
                            .AddItem(Convert.ToChar(Asc("a") + a) & vbTab & ToSTR(ptrans(a)))
                            .RowData(.Rows - 1) = 100 + a
                        Next a
                    End If
                End If
                .AddItem(ToUpperAFT(EfficiencyParameterText(InputPowerType, 1)) & " CONSTANTS")
                .RowData(.Rows - 1) = 0
                ' ptrans still holds the head values. Only the first numconsts entries are
                ' overwritten with efficiency constants, and only those entries are listed.
                With FormJctObj.JPump
                    If .CurrentConfig > 0 Then
                        numconsts = .PumpConfig(.CurrentConfig).NumEffCurveFitConsts
                        For a = 0 To numconsts - 1
                            ptrans(a) = .PumpConfig(.CurrentConfig).EffCurveFitConstant(a)
                        Next a
                    End If
                End With
                If (HasTempConfigs) Then
                    .TextMatrix(.Rows - 1, 1) = "X-Y Data"
                Else
                    If numconsts = 0 Then
                        .TextMatrix(.Rows - 1, 1) = "None"
                    Else
                        For a = 0 To numconsts - 1
                            .AddItem(Convert.ToChar(Asc("a") + a) & vbTab & ToSTR(ptrans(a)))
                            .RowData(.Rows - 1) = 300 + a
                        Next a
                    End If
                End If
                SizeGridGeneric(GRD_Constants, 10, 0, False, False)
                .ColAlignment(0) = AlignmentSettings.flexAlignRightCenter
                .ColAlignment(1) = AlignmentSettings.flexAlignLeftCenter
            End With
        End If 'If ((DisplayFlag = 0) Or (DisplayFlag = 1)) Then
        ' The three update buttons end up disabled whatever DisplayFlag was.
        BTN_UpdateGraph_Pump.Enabled = False
        BTN_UpdateGraph_NPSHR.Enabled = False
        BTN_UpdateGraph_Efficiency.Enabled = False
        ' Drops this method's reference to the raw data set; mvarTempRawDataObj still holds the
        ' set.
        DWData = Nothing

    End Sub

End Class
