' Builds pump-versus-system graph data and supplies the unit conversion factors used to scale
' stored results for display. The pump section checks whether all pumps in a graph instruction
' share one head curve. It solves a pump's flow for a target pressure rise by damped Newton
' iteration on CompressorDP, packages precomputed bleed-pump curves into ordered series, and picks
' the speed and flow/pressure factors a pump curve is drawn with. The conversion section maps a
' parameter ID or an output parameter's unit type to a multiplier and, for temperatures, an
' offset, written through ByRef arguments.
#Region " Imports "

Imports System.Collections.Generic
Imports System.Drawing

#End Region

Partial Module AFTGraphFunctions

#Region "   Pump versus System"

    ''' <summary>
    ''' Tells whether every pump in the instruction shares one head curve. The result is always
    ''' False when EnableMisaVoFeatures is set or when there are no pumps.
    ''' </summary>
    Private Function CheckPumpCurvesIdentical(ByVal Instruction As AFTGraphInstruction_PumpvSystem) As Boolean

        If EnableMisaVoFeatures Then Return False

        ' The pump set is keyed by junction tag, and each key is turned into a junction index
        ' through JctIndexFromTag before its data is read.
        Dim NumPumps As Integer = Instruction.PumpCurveSetByTag.Count

        If NumPumps = 0 Then Return False 'this should never happen

        ' The return variable doubles as a running flag: it starts True, any failed test below
        ' clears it without returning, and later steps read it.
        CheckPumpCurvesIdentical = True

        'check for configuration status
        For Each jtag As Integer In Instruction.PumpCurveSetByTag.Keys
            With JctObj(JctIndexFromTag(jtag))
                ' A pump fails the test if it is not curve-type or its CurrentConfig is 0. Or does
                ' not short-circuit, so both parts are evaluated for every pump.
                If .JPump.PumpType <> PumpTypeEnum.PumpTypeCurve Or .JPump.CurrentConfig = 0 Then CheckPumpCurvesIdentical = False
            End With
        Next jtag

        ' With a single pump there is nothing to compare, so the result is just the configuration
        ' test above.
        If NumPumps = 1 Then Exit Function

        ' Averages the flow on each pump's PipeIndex(2) pipe, with the index sign dropped; the
        ' head comparison below is made at this flow. For example, pipe flows of 90 and 110 give
        ' 100.
        Dim FlowAverage As Double = 0.0#
        For Each jtag As Integer In Instruction.PumpCurveSetByTag.Keys
            Dim Jindex As Integer = JctIndexFromTag(jtag)
            Dim PipeIndex2 As Integer = Math.Abs(JctObj(Jindex).PipeIndex(2))
            FlowAverage += PipeObj(PipeIndex2).OutputFlowPipe
        Next
        FlowAverage /= CDbl(NumPumps)

        ' Skips the pairwise comparison once the configuration test has failed.
        If Not CheckPumpCurvesIdentical Then Exit Function

        ' Compares every ordered pair of distinct pumps, so each pair is tested in both
        ' directions. Any mismatch at the average flow, with 12 as the last argument, leaves the
        ' result False.
        For Each jtag1 As Integer In Instruction.PumpCurveSetByTag.Keys
            Dim Jindex1 As Integer = JctIndexFromTag(jtag1)
            For Each jtag2 As Integer In Instruction.PumpCurveSetByTag.Keys
                If jtag1 = jtag2 Then Continue For
                Dim JIndex2 As Integer = JctIndexFromTag(jtag2)
                If Not PumpConfigurationHeadDataAreSame(Jindex1, JIndex2, FlowAverage, 12) Then CheckPumpCurvesIdentical = False
            Next
        Next


    End Function

    ''' <summary>
    ''' Returns the flow at which CompressorDP for the junction equals DPTarget at the given speed.
    ''' FlowGuess is ByRef, so a non-positive guess is replaced by 0.01 in the caller's variable
    ''' too. ErrFlag is cleared on entry and set when a flat curve is met or the iteration limit is
    ''' passed.
    ''' </summary>
    Private Function FindPumpFlowForGivenDP(ByRef JctIndex As Integer, ByRef Speed As Single, ByRef DPTarget As Single, ByRef ErrFlag As Boolean, _
        Optional ByRef FlowGuess As Single = 0.0!, _
        Optional ByRef ShowCorrectedCurves As Boolean = False, _
        Optional ByRef PumpStationPipingdP As RawDataSet = Nothing) As Single

        'called by pump curve construction.
        'Solves for total pump flow based on dP request, curve, speed, etc.  Does not grab existing states.

        Dim Bracket, Error1, FractionalErrorLast, Increment As Single
        ' Convergence is on the relative change in flow between outer passes: stop below 0.001 or
        ' after 5000 passes. Error1 starts large so at least one pass runs.
        Bracket = 0.001
        Error1 = 1000
        Dim MaxIterations = 5000
        ' The fraction of each Newton step actually taken. It drops to 0.01 for the rest of the
        ' call once a step goes negative.
        Increment = 0.1
        ErrFlag = False

        If FlowGuess <= 0.0! Then FlowGuess = 0.01
        Dim Flow As Double = FlowGuess
        Dim i As Integer = 0
        Do Until (Error1 < Bracket Or i > MaxIterations)
            Incr(i)
            ' FractionalErrorLast holds the flow that the next damped step starts from.
            FractionalErrorLast = CSng(Flow)

            Dim j As Integer = 0
            Dim Slope As Double
            Dim DeltaDP As Double

            Do
                Incr(j)

                ' The mismatch between the pressure rise at the current flow and the target. The
                ' slope is a central difference over plus and minus 1% of flow: at Flow 100 it
                ' samples 99 and 101 and divides by 2.
                DeltaDP = CompressorDP(JctIndex, Flow, True, Speed, False, False, -1.0!) - DPTarget
                Dim dQ As Double = Flow * 1.01
                Dim qDP As Double = Flow * 0.99
                Dim dQDP As Double = CompressorDP(JctIndex, dQ, True, Speed, False, False, -1.0!)
                Dim qDQDP As Double = CompressorDP(JctIndex, qDP, True, Speed, False, False, -1.0!)

                Slope = (dQDP - qDQDP) / (dQ - qDP)
                ' A NaN slope, such as 0/0 at zero flow where both samples equal Flow, is treated
                ' as flat so the wider retry below runs.
                If Double.IsNaN(Slope) Then Slope = 0.0#

                ' For a flat slope, retry with a plus and minus 10% window before giving up.
                If NearRealNumbers(Slope, 0.0#) Then
                    dQ = Flow * 1.1
                    qDP = Flow * 0.9
                    dQDP = CompressorDP(JctIndex, dQ, True, Speed, False, False, -1.0!)
                    qDQDP = CompressorDP(JctIndex, qDP, True, Speed, False, False, -1.0!)
                    Slope = (dQDP - qDQDP) / (dQ - qDP)
                    ' Only when FlowGuess is about 0.01, as set above for a non-positive guess, is
                    ' the flow restarted from the PipeIndex(2) pipe's output flow and resampled
                    ' with speed -1.
                    If NearRealNumbers(Slope, 0.0#) And NearRealNumbers(FlowGuess, 0.01) Then
                        'very flat head, most likely caused by neg init vel correction.  Set flow to something real and establish a non-flat curve
                        Flow = PipeObj(Math.Abs(JctObj(JctIndex).PipeIndex(2))).OutputFlowPipe
                        dQ = Flow * 1.1
                        qDP = Flow * 0.9
                        dQDP = CompressorDP(JctIndex, dQ, True, -1.0!, Speed <> 0.0!, False, -1.0!)
                        qDQDP = CompressorDP(JctIndex, qDP, True, -1.0!, Speed <> 0.0!, False, -1.0!)
                        Slope = (dQDP - qDQDP) / (dQ - qDP)
                    End If
                    ' If the slope is still flat, the message is shown only while ErrFlag is
                    ' clear, so a call produces at most one dialog, and ErrFlag is set for the
                    ' caller.
                    If NearRealNumbers(Slope, 0.0#) Then 'very flat head, most likely caused by neg init vel correction
                        Dim Message As String
                        Dim ErrorText() = {"Error calculating composite ", PumpTypeText, " curve for ", JctObj(JctIndex).NumberAndName(True, 1, True), "."}
                        Message = String.Concat(ErrorText)
                        Message &= " The " & PumpTypeText & " head curve has a region that is flat which cannot be solved with this graphing method."
                        Message &= " If you change the " & PumpTypeText & " data slghtly to make it sloped it may resolve this error."
                        If Not ErrFlag Then ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        ErrFlag = True
                    End If
                End If
                ' A non-negative slope means the point is not on a falling part of the curve. The
                ' flow is doubled, with the pre-doubling flow kept as the damping base, until a
                ' negative slope appears; the inner loop stops after 101 passes regardless.
                If Slope >= 0.0# Then
                    FractionalErrorLast = CSng(Flow)
                    Flow *= 2
                End If
                If j > 100 Then Exit Do
            Loop Until (Slope < 0.0#)
            ' Takes a Newton step, then damps it from FractionalErrorLast. For example, Flow 100,
            ' DeltaDP 5 and Slope -0.5 give a full step to 110; with Increment 0.1 the new flow is
            ' 100 + 0.1*(110-100) = 101. The relative change of 1/101, about 0.0099, is still
            ' above 0.001, so iteration continues.
            Flow -= DeltaDP / Slope
            Flow = FractionalErrorLast + Increment * (Flow - FractionalErrorLast)
            ' A negative flow is reset to 0.1, and every later step is damped ten times harder.
            If Flow < 0.0# Then
                Flow = 0.1
                Increment = 0.01
            End If
            If Double.IsNaN(Flow) Then Flow = 0.01
            ' Relative change is used except at zero flow, where the absolute change avoids
            ' dividing by zero.
            If Flow <> 0.0# Then
                Error1 = CSng(Math.Abs((Flow - FractionalErrorLast) / Flow))
            Else
                Error1 = CSng(Math.Abs(Flow - FractionalErrorLast))
            End If
        Loop

        ' When the iteration limit is passed, the log is written and FlowGuess, possibly already
        ' replaced by 0.01, is returned with ErrFlag set instead of the last iterate.
        If i > MaxIterations Then
            WriteLog()
            FindPumpFlowForGivenDP = FlowGuess
            ErrFlag = True
        Else
            FindPumpFlowForGivenDP = CSng(Flow)
        End If

    End Function


    ''' <summary>
    ''' Turns the lists from GetBleedPumpCurves into five graph series. In order, those lists are
    ''' the bleed head curve, the discharge curve with bleed closed, the discharge curve with bleed
    ''' open, and a two-point list holding the bleed and discharge operating points.
    ''' </summary>
    Public Function BuildPvSSeries_Interstage_AllCurves(ByVal Instruction As AFTGraphInstruction_PumpvSystem) As List(Of AFTSeries)
        ' interstage bleed pump
        Dim Output As New List(Of AFTSeries)

        ' extract the curves and operating points from the pre-existing method here
        Dim CurveData As List(Of List(Of PointF)) = GetBleedPumpCurves(Instruction)
        Dim BleedPumpHeadData As List(Of PointF) = CurveData.Item(0)
        Dim PumpHeadClosedData As List(Of PointF) = CurveData.Item(1)
        Dim PumpHeadOpenData As List(Of PointF) = CurveData.Item(2)
        Dim BleedOpOld As PointF = CurveData.Item(3).Item(0)
        Dim PumpOpOld As PointF = CurveData.Item(3).Item(1)

        Dim Series1 As New AFTSeries
        Dim Series2 As New AFTSeries
        Dim Series3 As New AFTSeries
        Dim Series4 As New AFTSeries
        Dim Series5 As New AFTSeries

        ' populate the series data
        For Each pointdata As PointF In BleedPumpHeadData
            Series1.XData.Add(pointdata.X)
            Series1.YData.Add(pointdata.Y)
        Next
        Series1.Name = "Bleed Head"

        For Each pointdata As PointF In PumpHeadClosedData
            Series3.XData.Add(pointdata.X)
            Series3.YData.Add(pointdata.Y)
        Next
        Series3.Name = "Discharge Head [Bleed Closed]"

        For Each pointdata As PointF In PumpHeadOpenData
            Series2.XData.Add(pointdata.X)
            Series2.YData.Add(pointdata.Y)
        Next
        Series2.Name = "Discharge Head [Bleed Open]"

        Series4.XData.Add(BleedOpOld.X)
        Series4.YData.Add(BleedOpOld.Y)
        Series4.Name = "Bleed Operation"
        Series5.XData.Add(PumpOpOld.X)
        Series5.YData.Add(PumpOpOld.Y)
        Series5.Name = "Discharge Operation"

        ' MSPRecords refer to series by position in Output: 3 and 4 are the bleed and discharge
        ' operating points, each at point 0 with its Y value. The Add order below must therefore
        ' stay as it is.
        FORMGraph.MSPRecords.Add(New Graph_UC.SeriesAndPointIndex(3, 0, BleedOpOld.Y))
        FORMGraph.MSPRecords.Add(New Graph_UC.SeriesAndPointIndex(4, 0, PumpOpOld.Y))

        ' Series2 (bleed open) is added before Series3 (bleed closed), so output positions do not
        ' follow the variable numbering.
        Output.Add(Series1) ' bleed head curve
        Output.Add(Series2) ' open discharge head curve
        Output.Add(Series3) ' closed discharge head curve
        Output.Add(Series4) ' bleed operating point
        Output.Add(Series5) ' discharge operating point

        Return Output
    End Function

    ''' <summary>
    ''' Returns an empty list, so no series are produced for slurry pumps here.
    ''' </summary>
    Public Function BuildPvSSeries_Slurry_AllCurves(ByVal Instruction As AFTGraphInstruction_PumpvSystem) As List(Of AFTSeries)
        ' slurry pump
        Dim Output As New List(Of AFTSeries)


        Return Output
    End Function

    ''' <summary>
    ''' Chooses the speed a pump curve is drawn at. It is the actual speed from GetPumpSpeed when
    ''' forced or when the pump is controlling, the stored Speed for a curve-type pump under
    ''' curve-pair control, and 1 otherwise.
    ''' </summary>
    Private Function GetPumpSpeedLocal(ByRef JctIndex As Integer, Optional ByRef ForceActualSpeed As Boolean = False) As Single
        If ForceActualSpeed Or JctObj(JctIndex).JPump.IsPumpControlling Then
            Return GetPumpSpeed(JctIndex, False)
        Else
            If JctObj(JctIndex).JPump.PumpType = PumpTypeEnum.PumpTypeCurve And JctObj(JctIndex).JPump.ControlType = ControlTypeEnum.TYPE_CURVE_PAIR Then
                Return JctObj(JctIndex).JPump.Speed
            Else
                Return 1.0!
            End If
        End If
    End Function

    ''' <summary>
    ''' Fills the factors that turn the instruction's flow units into mass flow and turn base
    ''' pressure-rise values, in psid or feet of head, into display units. RhoLocal and HToP must
    ''' already be set on PumpWorkingData.
    ''' </summary>
    Private Sub GetPumpConversionFactors(ByVal Instruction As AFTGraphInstruction_PumpvSystem, ByRef PumpWorkingData As PvS_PumpWorkingData, _
                                                            ByVal Rho As Single)
        With PumpWorkingData
            Select Case Instruction.FlowType
                ' Volumetric units go through cubic feet per second and then RhoLocal to reach
                ' mass flow; mass units convert directly to lbm/s.
                Case FlowTypeEnum.TYPE_VOLFLOW : .FactorFlowToMDot = Convert_To_CFS(Instruction.FlowUnits) * .RhoLocal
                Case FlowTypeEnum.TYPE_MASSFLOW : .FactorFlowToMDot = Convert_To_lbm_s(Instruction.FlowUnits, -1, -1)
            End Select

            ' HToP takes feet of head to psid, so the two factors differ by it in both branches.
            ' For example, with Convert_From_Feet 2 and HToP 0.5, FactorDPFromFeet is 2 and
            ' FactorDPFromPSID is 2/0.5 = 4. Other flow or pressure types leave their factors
            ' unchanged.
            Select Case Instruction.PressureType
                Case PressureTypeEnum.TYPE_HGL
                    .FactorDPFromPSID = Convert_From_Feet(Instruction.PressureUnits) / .HToP
                    .FactorDPFromFeet = Convert_From_Feet(Instruction.PressureUnits)
                Case PressureTypeEnum.TYPE_PRESSURE
                    .FactorDPFromPSID = ConvertPressure(1.0!, "", Instruction.PressureUnits, -1.0!)
                    .FactorDPFromFeet = ConvertPressure(1.0!, "", Instruction.PressureUnits, -1.0!) * .HToP
            End Select
        End With
    End Sub
#End Region

#Region " Data conversion "

    ''' <summary>
    ''' Maps a pipe transient parameter ID to the multiplier, plus an offset for temperature IDs,
    ''' that converts its base value to Units. Unlisted IDs leave Factor and Offset as the caller
    ''' passed them, and only the temperature case writes Offset.
    ''' </summary>
    Private Sub GetTransientPipeParameterConversionFactorAndOffset(ByVal ParameterID As Integer, ByRef Factor As Single, ByRef Offset As Single, ByVal Units As String)

        Select Case ParameterID
            Case 1, 2
                ' Pressures are converted from psia only when the target unit is absolute; any
                ' other pressure unit gets factor 1 here.
                If IsPressAbsolute(Units) Then
                    Factor = ConvertPressure(1.0!, "psia", Units, -1.0!)
                Else
                    Factor = 1.0!
                End If
            Case 36, 37, 46, 48, 49, 50
                GetTemperatureConversionConstants(Units, Factor, Offset)
            Case 47
                Factor = Convert_From_DeltaRankine(Units)
            Case 3, 4, 15, 23, 24
                Factor = Convert_From_Feet(Units)
            Case 5, 6, 7
                Factor = Convert_from_lbm_s(Units, -1, -1.0!, -1.0!)
            Case 17, 18, 19, 51, 52
                Factor = Convert_From_lbm(Units)
            Case 8, 9, 10
                Factor = Convert_From_CFS(Units)
            Case 20, 21, 22
                Factor = Convert_From_Feet_Cubed(Units)
            Case 39, 40
                Factor = Convert_From_lbm_ft3(Units)
            Case 34, 35
                Factor = Convert_From_Btu_p_lbm(Units)
            Case 11, 12, 13, 41
                Factor = Convert_From_FPS(Units)
            Case 14
                Factor = Convert_From_Feet_Cubed(Units)
            Case 44
                Factor = Convert_From_Btu_p_lbm_R(Units)
            Case 25, 53, 54, 56
                Factor = Convert_From_decimal(Units)
            Case 55, 57
                Factor = Convert_From_Feet_Cubed(Units)
            Case 26
                Factor = 1.0!
            Case 28
                Factor = 1.0!
            Case 29
                Factor = Convert_From_FtPerFt(Units)
            Case 30
                Factor = 1.0!
            Case 45
                Factor = Convert_From_lbm_p_sec_ft(Units)
        End Select

    End Sub

    ''' <summary>
    ''' Works the same way as the pipe table, keyed by junction transient parameter ID. Unlisted IDs
    ''' keep the caller's Factor and Offset, and only IDs 83, 88 and 89 set Offset.
    ''' </summary>
    Private Sub GetTransientJunctionParameterConversionFactorAndOffset(ByVal ParameterID As Integer, ByRef Factor As Single, ByRef Offset As Single, ByVal Units As String)

        Select Case ParameterID
            Case 5
                Factor = Convert_From_decimal(Units)
            Case 2, 6, 10, 16, 20, 28, 32, 53
                ' Standard or normal flow units get factor 1 instead of a conversion from lbm/s.
                If IsStdNormFlow(Units) Then
                    Factor = 1.0!
                Else
                    Factor = Convert_from_lbm_s(Units, -1, -1.0!, -1.0!)
                End If
            Case 8, 12, 18, 22, 30, 34, 55, 84
                Factor = Convert_From_lbm(Units)
            Case 3, 7, 11, 17, 21, 29, 33, 54, 94
                Factor = Convert_From_CFS(Units)
            Case 1, 9, 13, 19, 23, 31, 35, 50, 56, 96, 100
                Factor = Convert_From_Feet_Cubed(Units)
            Case 14, 15, 36, 37, 38, 39, 57, 58, 95
                Factor = Convert_From_Feet(Units)
            Case 24, 25, 26, 27, 92, 102
                Factor = 1.0!
            Case 40, 41, 42, 43
                Factor = 1.0!
            Case 44, 45, 46, 47
                Factor = 1.0!
            Case 48, 49, 97, 98, 99
                Factor = Convert_From_decimal(Units)
            Case 4
                If IsPressAbsolute(Units) Then Factor = ConvertPressure(1.0!, "psia", Units, -1.0!) Else Factor = 1.0!
            Case 51, 52
                Factor = Convert_From_decimal(Units)
            Case 59, 60, 62, 63
                If IsPressAbsolute(Units) Then Factor = ConvertPressure(1.0!, "psia", Units, -1.0!) Else Factor = 1.0!
            Case 61, 64
                Factor = Convert_From_Feet(Units)
            Case 65, 66
                If IsStdNormFlow(Units) Then
                    Factor = 1.0!
                Else
                    Factor = Convert_from_lbm_s(Units, -1, -1.0!, -1.0!)
                End If
            Case 67, 68
                Factor = Convert_From_CFS(Units)
            Case 77, 78
                Factor = Convert_From_FPS(Units)
            Case 69, 70, 71, 72, 82
                If IsPressAbsolute(Units) Then Factor = ConvertPressure(1.0!, "psia", Units, -1.0!) Else Factor = 1.0!
            Case 73, 74, 75, 76
                Factor = Convert_From_Feet(Units)
            Case 79
                ' Converts in two steps: from ft-lbf/s into Btu/s, then from Btu/s into Units.
                Factor = Convert_To_Btu_p_s("ft-lbf/s") * Convert_From_Btu_p_s(Units)
            Case 80, 81
                Factor = Convert_From_lbf_ft(Units)
            Case 83, 88, 89
                GetTemperatureConversionConstants(Units, Factor, Offset)
            Case 86, 90, 91
                Factor = Convert_From_lbm_ft3(Units)
            Case 85
                ' Uses the general ConvertValue routine for junction objects, converting a value
                ' of 1 between Units and BTU.
                Factor = ConvertValue(TransObjTypeEnum.TransObjTypeJct, 1.0!, Units, "BTU", -1)
            Case 87
                Factor = Convert_From_Btu_p_lbm(Units)
            Case 93
                Factor = Convert_From_DegreesAngle(Units)
        End Select

    End Sub

    ''' <summary>
    ''' Picks the output-parameter table for the transient object type and converts by that
    ''' parameter's UnitType. The target unit is taken from ParamInfo.YUnits.
    ''' </summary>
    Private Sub GetTransientXTSConversionFactorAndOffset(ByVal XTSObjType As objtypesEnum, ByVal ParamInfo As AFTGraphFunctions.AFTGraphParameterInfo, _
                                            ByRef Factor As Single, ByRef Offset As Single, ByVal Units As String)
        Dim ObjTransType As TransObjTypeEnum
        Dim OutputParam As OutputParameter
        Dim ParamIsAllInit As Boolean = False
        Select Case XTSObjType
            Case objtypesEnum.objtypePipeTransient
                ObjTransType = TransObjTypeEnum.TransObjTypePipe
                OutputParam = PipeTransOutputParams(ParamInfo.ParameterID)
                ParamIsAllInit = True
            Case objtypesEnum.objtypeJctTransient
                ObjTransType = TransObjTypeEnum.TransObjTypeJct
                OutputParam = JctTransOutputParams(ParamInfo.ParameterID)
            Case objtypesEnum.objtypePumpTransient
                ObjTransType = TransObjTypeEnum.TransObjTypePump
                OutputParam = PumpTransSumOutputParams(ParamInfo.ParameterID)
            Case objtypesEnum.objtypeValveTransient
                ObjTransType = TransObjTypeEnum.TransObjTypeValve
                OutputParam = ValveTransSumOutputParams(ParamInfo.ParameterID)
            Case objtypesEnum.objtypeHexTransient
                ObjTransType = TransObjTypeEnum.TransObjTypeHex
                OutputParam = HexTransSumOutputParams(ParamInfo.ParameterID)
            Case objtypesEnum.objtypeTankTransient
                ObjTransType = TransObjTypeEnum.TransObjTypeTank
                OutputParam = TankTransSumOutputParams(ParamInfo.ParameterID)
        End Select

        ' Unit types 5, 6 and 7 get the flow, pressure and temperature handling seen in the ID
        ' tables. Every other non-negative type converts from its unit family's base unit, with a
        ' zero offset.
        Select Case OutputParam.UnitType
            Case Is < 0
                ' A negative unit type without units is a plain number, so factor is 1 and offset
                ' 0. With UsesUnits set, Factor and Offset are left as passed.
                If Not OutputParam.UsesUnits Then
                    Factor = 1.0!
                    Offset = 0.0!
                End If
            Case 6
                If IsPressAbsolute(ParamInfo.YUnits) Then
                    Factor = ConvertPressure(1.0!, "psia", ParamInfo.YUnits, -1.0!)
                Else
                    Factor = 1.0!
                End If
            Case 7
                GetTemperatureConversionConstants(ParamInfo.YUnits, Factor, Offset)
            Case 5
                If IsStdNormFlow(ParamInfo.YUnits) Then
                    Factor = 1.0!
                Else
                    Factor = Convert_from_lbm_s(ParamInfo.YUnits, -1, -1.0!, -1.0!)
                End If
                Offset = 0.0!
            Case Else
                Factor = GetConversionFactor(OutputParam.UnitType, UnitFamily(OutputParam.UnitType).BaseUnit, ParamInfo.YUnits)
                Offset = 0.0!
        End Select

    End Sub

    ''' <summary>
    ''' Maps a profile parameter ID to a factor, plus an offset for temperature IDs 15, 16, 17, 22
    ''' and 24. Unlisted IDs keep the caller's values.
    ''' </summary>
    Private Sub GetProfileParameterConversionFactorAndOffset(ByVal ParameterID As Integer, ByRef Factor As Single, ByRef Offset As Single, ByVal Units As String)

        Select Case ParameterID
            Case 11, 12
                If IsPressAbsolute(Units) Then
                    Factor = ConvertPressure(1.0!, "psia", Units, -1.0!)
                Else
                    Factor = 1.0!
                End If
            Case 25
                Factor = Convert_From_DeltaRankine(Units)
            Case 15, 16, 17, 22, 24
                GetTemperatureConversionConstants(Units, Factor, Offset)
            Case 1
                Factor = Convert_From_Btu_p_hr_ft_R(Units)
            Case 2, 3, 23
                Factor = Convert_From_Btu_p_hr_ft2_R(Units)
            Case 4, 5 'density
                Factor = Convert_From_lbm_ft3(Units)
            Case 6, 7 'enthalpy
                Factor = Convert_From_Btu_p_lbm(Units)
            Case 10 'flow
                If IsStdNormFlow(Units) Then
                    Factor = 1.0!
                Else
                    Factor = Convert_from_lbm_s(Units, -1, -1.0!, -1.0!)
                End If
            Case 14
                Factor = Convert_From_Btu_p_lbm_R(Units)
            Case 21 'vol flow
                Factor = Convert_From_CFS(Units)
            Case 18, 19 'velocities
                Factor = Convert_From_FPS(Units)
            Case 20
                Factor = Convert_From_lbm_p_sec_ft(Units)
        End Select

    End Sub


#End Region

End Module
