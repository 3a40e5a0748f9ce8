' Fills TempArray with one heat exchanger summary quantity, chosen by OutType, for a single row or
' a range of rows, optionally converted from the solver's internal units into Units. For each row,
' GetHexSumJctIndexOrValueFromOutFile yields either a junction index or a stored Value. With a
' junction index, the result is computed from the live JctObj and PipeObj solver state; otherwise
' the stored Value is only converted or passed through. The analysis type, Index and UseOutputFile
' first settle TimeStep and NeedOutput, which every lookup then receives unchanged. Values at or
' below the GetSpecialOutputFlags(0, True) threshold are passed through unscaled, and rows with
' nothing to report receive GetSpecialOutputFlags(3, False).
Option Strict Off
Option Explicit On
Imports System.Math
Imports Microsoft.VisualBasic
Imports DevExpress.Utils.StructuredStorage.Internal.Writer
Imports System.Numerics

Partial Module SolveMod

    ''' <summary>
    ''' Index selects the rows: a positive value fills only that row, -1 fills every row of
    ''' MSHexSumOutput, and any other value fills rows 1 to NumDataObjs. TempArray must already be
    ''' dimensioned up to EndIndex, and entries outside the chosen range are left untouched.
    ''' TimeStep is ByVal, so the adjustments made below never reach the caller.
    ''' </summary>
    Friend Sub GetHexSumOutputVars(ByRef NumDataObjs As Integer, ByRef RowHexIndex() As Integer, ByRef TempArray() As Double, ByRef OutType As Integer, ByRef Units As String, ByRef Index As Integer, Optional ByRef ConvertUnits As Boolean = True, Optional ByVal TimeStep As Integer = -1, Optional ByVal UseOutputFile As Boolean = False)
        ' Declared Single, so each conversion factor is held at single precision before it
        ' multiplies a Double value.
        Dim UnitMultiplier As Single
        Dim JctIndex As Integer
        Dim Value As Double
        Dim Delta As Double
        Dim PipeIndex As Integer
        Dim PipeEnd As Integer
        Dim EnergyRate As Double
        Dim TestPoint As Single
        ' Scratch buffer for GetJctOutputVars. That routine is indexed by junction number, so the
        ' buffer is sized to MaxJctIndex and only the entry at JctIndex is read back.
        Dim TempArray2(MaxJctIndex) As Double
        Dim NeedOutput As Boolean
        Dim I As Integer
        Dim StartIndex As Integer
        Dim EndIndex As Integer

        ' NeedOutput starts from the caller's request and may be forced on below for other
        ' analysis types when a real step is known.
        NeedOutput = UseOutputFile

        ' For steady and transient WH runs the caller's step is ignored: a hex summary request
        ' (Index -1) that uses the output file gets step 0, and every other request gets -1.
        If (FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady) Or (FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH) Then
            If Index = -1 Then
                If UseOutputFile = True Then
                    TimeStep = 0
                Else
                    TimeStep = -1
                End If
            Else
                TimeStep = -1
            End If
        Else
            ' For the other analysis types, an unspecified step of -1 becomes the step currently
            ' selected in FORMOutput, but only when output-file data was requested.
            If (TimeStep = -1) And (NeedOutput = True) Then
                TimeStep = FORMOutput.CurrentStep
            End If
            ' Any real step turns NeedOutput on, whether it was passed in or picked up above. For
            ' example, TimeStep 5 with UseOutputFile False still reaches the lookup with
            ' NeedOutput True.
            If TimeStep >= 0 Then
                NeedOutput = True
            End If
        End If
        If Index > 0 Then
            StartIndex = Index
            EndIndex = Index
        ElseIf Index = -1 Then 'hex summary
            StartIndex = 1
            EndIndex = MSHexSumOutput.NumItems
        Else
            ' Index 0, or any negative value other than -1, falls here.
            StartIndex = 1
            EndIndex = NumDataObjs
        End If
        ' Without conversion, every multiplier below stays at 1. With conversion, each case sets
        ' its own factor; the cases that go through ConvertTemperature or GetJctOutputVars do not
        ' use it for live values.
        If Not ConvertUnits Then UnitMultiplier = 1.0
        ' Every case loops over the same StartIndex to EndIndex range. Cases 1, 4 and 11 write
        ' nothing to TempArray.
        Select Case OutType
            Case 1 'OUTPUTARRAY_JCTNUMBER
                'no action required
            Case 2 'OUTPUTARRAY_MASSFLOW
                ' Base factor for flows in lbm/s. It may be recomputed per row below, after the
                ' pipe's fluid state is loaded.
                If ConvertUnits Then UnitMultiplier = Convert_from_lbm_s(Units, -1, -1.0, -1.0)
                For I = StartIndex To EndIndex
                    ' The lookup decides per row whether live junction data (JctIndex > 0) or the
                    ' stored Value is used. Both are read after the call as its results.
                    GetHexSumJctIndexOrValueFromOutFile(Index, I, RowHexIndex, OutType, TimeStep, NeedOutput, JctIndex, Value)
                    If JctIndex > 0 Then
                        If (JctObj(JctIndex).SpecialConditionSolver = 1) Or (JctObj(JctIndex).JctClosedBy <> "") Then
                            TempArray(I) = 0.0# 'If CONNECTED to CLOSED junction, set HEX sum mass flow to zero (open junctions are not considered)
                        Else
                            ' Flow is taken from the first connected pipe, so PipeIndex(1) must be
                            ' valid for every junction reaching this branch.
                            PipeIndex = JctObj(JctIndex).PipeIndex(1)
                            ' For database sources 2 and 3 (and 6 below) with a concentration
                            ' balance, the pipe's concentrations or STP conditions are loaded
                            ' before the factor is recomputed. Recomputing first would still
                            ' reflect whatever fluid state was loaded earlier.
                            If ((SystemData.DatabaseSource = 2) Or (SystemData.DatabaseSource = 3)) And SolutionData.ConcentrationBalance Then
                                Chempak.AFTSetConcentrations(NumberOfPureFluids, PipeIndex, objtypesEnum.objtypePipe, SolutionData.ConcentrationBalance)
                                If ConvertUnits Then UnitMultiplier = Convert_from_lbm_s(Units, -1, -1.0, -1.0)
                            ElseIf (SystemData.DatabaseSource = 6) And SolutionData.ConcentrationBalance Then
                                UpdateSTPConditions(PipeIndex, objtypesEnum.objtypePipe)
                                If ConvertUnits Then UnitMultiplier = Convert_from_lbm_s(Units, -1, -1.0, -1.0)
                            End If
                            TempArray(I) = UnitMultiplier * PipeObj(PipeIndex).OutputFlowPipe
                        End If
                    Else
                        ' Standard or normal volumetric units need a factor specific to this row
                        ' and step from GetStdOrNormConvFactor. That factor then remains in
                        ' UnitMultiplier for any following row.
                        If ConvertUnits AndAlso IsStdNormFlow(Units) Then
                            UnitMultiplier = GetStdOrNormConvFactor(objtypesEnum.objtypeHexSummary, Index, I, Units, TimeStep)
                        End If
                        TempArray(I) = UnitMultiplier * Value
                    End If
                Next
            Case 19 'OUTPUTARRAY_PRESSUREDROP
                ' Only the stored-value branch uses this psid multiplier; live values go through
                ' ConvertPressure.
                If ConvertUnits Then UnitMultiplier = Convert_From_psid(Units)
                For I = StartIndex To EndIndex
                    GetHexSumJctIndexOrValueFromOutFile(Index, I, RowHexIndex, OutType, TimeStep, NeedOutput, JctIndex, Value)
                    If JctIndex > 0 Then
                        If (JctObj(JctIndex).SpecialConditionSolver = 1) Or (JctObj(JctIndex).JctClosedBy <> "") Then
                            TempArray(I) = 0.0# 'If CONNECTED to CLOSED junction, set HEX sum pressure drop to zero (open junctions are not considered)
                        Else
                            ' DP_Jct gives the junction's drop directly. A value at or below the
                            ' special-flag threshold is replaced by the no-output flag rather than
                            ' converted.
                            Delta = DP_Jct(JctIndex)
                            If Delta > GetSpecialOutputFlags(0, True) Then
                                If ConvertUnits Then
                                    TempArray(I) = ConvertPressure(Delta, "", Units, -1.0)
                                Else
                                    TempArray(I) = Delta
                                End If
                            Else
                                TempArray(I) = GetSpecialOutputFlags(3, False)
                            End If
                        End If
                    Else
                        ' Stored drops above the threshold are scaled. Anything else is a special
                        ' flag and is copied as it is, so conversion never alters a flag.
                        If Value > GetSpecialOutputFlags(0, True) Then
                            TempArray(I) = UnitMultiplier * Value
                        Else
                            TempArray(I) = Value 'No special output required.
                        End If
                    End If
                Next
            Case 3 'OUTPUTARRAY_PIPEPRESSUREDROP
                ' Same structure as case 19, except that the live drop is built from the connected
                ' pipes' static pressures.
                If ConvertUnits Then UnitMultiplier = Convert_From_psid(Units)
                For I = StartIndex To EndIndex
                    GetHexSumJctIndexOrValueFromOutFile(Index, I, RowHexIndex, OutType, TimeStep, NeedOutput, JctIndex, Value)
                    If JctIndex > 0 Then
                        If (JctObj(JctIndex).SpecialConditionSolver = 1) Or (JctObj(JctIndex).JctClosedBy <> "") Then
                            TempArray(I) = 0.0# 'If CONNECTED to CLOSED junction, set HEX sum pressure drop to zero (open junctions are not considered)
                        Else
                            With JctObj(JctIndex)
                                ' The drop runs across the junction in the flow direction. With
                                ' positive flow in the first pipe it is end 2 of the first pipe
                                ' minus end 1 of the second; otherwise it is the reverse. For
                                ' example, 100 and 95 give 5 with positive flow, and -5 when the
                                ' flow is zero or negative.
                                If PipeObj(.PipeIndex(1)).OutputFlowPipe > 0.0# Then
                                    Delta = PipeObj(.PipeIndex(1)).OutputPressureStatic(2) - PipeObj(.PipeIndex(2)).OutputPressureStatic(1)
                                Else
                                    Delta = PipeObj(.PipeIndex(2)).OutputPressureStatic(1) - PipeObj(.PipeIndex(1)).OutputPressureStatic(2)
                                End If
                            End With
                            If Delta > GetSpecialOutputFlags(0, True) Then
                                If ConvertUnits Then
                                    TempArray(I) = ConvertPressure(Delta, "", Units, -1.0)
                                Else
                                    TempArray(I) = Delta
                                End If
                            Else
                                TempArray(I) = GetSpecialOutputFlags(3, False)
                            End If
                        End If
                    Else
                        If Value > GetSpecialOutputFlags(0, True) Then
                            TempArray(I) = UnitMultiplier * Value
                        Else
                            TempArray(I) = Value 'No special output required.
                        End If
                    End If
                Next
            Case 4 'OUTPUTARRAY_TEMPCHANGE
                'no action required
            Case 5 'OUTPUTARRAY_JCTTEMPDELTA
                ' Live values are converted inside GetJctOutputVars, because ConvertUnits is
                ' passed on to it; this delta-Rankine factor serves stored values only.
                If ConvertUnits Then UnitMultiplier = Convert_From_DeltaRankine(Units)
                For I = StartIndex To EndIndex
                    GetHexSumJctIndexOrValueFromOutFile(Index, I, RowHexIndex, OutType, TimeStep, NeedOutput, JctIndex, Value)
                    If JctIndex > 0 Then
                        ' Without heat transfer modeling there is no temperature change to report,
                        ' so live rows get the no-output flag.
                        If IsHeatTransferModeled() Then
                            ' Output type 16 is requested for this junction alone, and the
                            ' converted result is read back from its slot in TempArray2.
                            Call GetJctOutputVars(TempArray2, 16, Units, JctIndex, ConvertUnits, -1, False, 3, True)
                            TempArray(I) = TempArray2(JctIndex)
                        Else
                            TempArray(I) = GetSpecialOutputFlags(3, False)
                        End If
                    Else
                        If Value > GetSpecialOutputFlags(0, True) Then
                            TempArray(I) = UnitMultiplier * Value
                        Else
                            TempArray(I) = Value 'No special output required.
                        End If
                    End If
                Next
            Case 20 'OUTPUTARRAY_JCTTEMPDELTASHELL
                If ConvertUnits Then UnitMultiplier = Convert_From_DeltaRankine(Units)
                For I = StartIndex To EndIndex
                    GetHexSumJctIndexOrValueFromOutFile(Index, I, RowHexIndex, OutType, TimeStep, NeedOutput, JctIndex, Value)
                    If JctIndex > 0 Then
                        If IsHeatTransferModeled() Then
                            ' Type 12 is read first. If it is already a special flag, the type 13
                            ' read is skipped and the row gets the no-output flag.
                            Call GetJctOutputVars(TempArray2, 12, Units, JctIndex, ConvertUnits, -1, False, 3, True)
                            Delta = TempArray2(JctIndex)
                            If Delta > GetSpecialOutputFlags(0, True) Then 'Only want temperature if not heat transfer condition.
                                Call GetJctOutputVars(TempArray2, 13, Units, JctIndex, ConvertUnits, -1, False, 3, True)
                                If TempArray2(JctIndex) > GetSpecialOutputFlags(0, True) Then 'Closed junctions and special condition have precedence on no heat transfer condition.
                                    ' With type 12 at 150 and type 13 at 100, this gives 100 - 150
                                    ' = -50, which is negated to 50. The net result is type 12
                                    ' minus type 13.
                                    Delta = TempArray2(JctIndex) - Delta
                                    Delta = -Delta 'Want shell - tube sign convention.
                                Else
                                    'No special output required.
                                    Delta = GetSpecialOutputFlags(3, False)
                                End If
                            Else
                                'No special output required.
                                Delta = GetSpecialOutputFlags(3, False)
                            End If
                            TempArray(I) = Delta
                        Else
                            TempArray(I) = GetSpecialOutputFlags(3, False)
                        End If
                    Else
                        If Value > GetSpecialOutputFlags(0, True) Then
                            TempArray(I) = UnitMultiplier * Value
                        Else
                            TempArray(I) = Value 'No special output required.
                        End If
                    End If
                Next
            Case 21 'OUTPUTARRAY_JCTENDTEMP
                ' Reports the stagnation temperature downstream of the junction. With zero or
                ' forward flow in the first pipe it is end 1 of the second pipe; with reverse flow
                ' it is end 2 of the first pipe. ConvertTemperature converts from degrees Rankine,
                ' so no multiplier is set for this case.
                For I = StartIndex To EndIndex
                    GetHexSumJctIndexOrValueFromOutFile(Index, I, RowHexIndex, OutType, TimeStep, NeedOutput, JctIndex, Value)
                    If JctIndex > 0 Then
                        PipeIndex = JctObj(JctIndex).PipeIndex(1)
                        ' Zero flow counts as forward here, whereas the pipe pressure drop case
                        ' treats zero flow as reverse.
                        If PipeObj(PipeIndex).OutputFlowPipe >= 0.0# Then
                            Delta = PipeObj(JctObj(JctIndex).PipeIndex(2)).OutputTemperatureStag(1)
                        Else
                            Delta = PipeObj(PipeIndex).OutputTemperatureStag(2)
                        End If
                    Else
                        Delta = Value
                    End If
                    If ConvertUnits Then
                        TempArray(I) = ConvertTemperature(Delta, "deg. R", Units)
                    Else
                        TempArray(I) = Delta
                    End If
                Next
            Case 6
                ' Same end selection as case 21, but using static rather than stagnation
                ' temperatures.
                For I = StartIndex To EndIndex
                    GetHexSumJctIndexOrValueFromOutFile(Index, I, RowHexIndex, OutType, TimeStep, NeedOutput, JctIndex, Value)
                    If JctIndex > 0 Then
                        PipeIndex = JctObj(JctIndex).PipeIndex(1)
                        If PipeObj(PipeIndex).OutputFlowPipe >= 0.0# Then
                            Delta = PipeObj(JctObj(JctIndex).PipeIndex(2)).OutputTemperatureStatic(1)
                        Else
                            Delta = PipeObj(PipeIndex).OutputTemperatureStatic(2)
                        End If
                    Else
                        Delta = Value
                    End If
                    If ConvertUnits Then
                        TempArray(I) = ConvertTemperature(Delta, "deg. R", Units)
                    Else
                        TempArray(I) = Delta
                    End If
                Next
            Case 22
                ' Mirror of case 21: zero or forward flow takes end 2 of the first pipe, and
                ' reverse flow takes end 1 of the second pipe.
                For I = StartIndex To EndIndex
                    GetHexSumJctIndexOrValueFromOutFile(Index, I, RowHexIndex, OutType, TimeStep, NeedOutput, JctIndex, Value)
                    If JctIndex > 0 Then
                        PipeIndex = JctObj(JctIndex).PipeIndex(1)
                        If PipeObj(PipeIndex).OutputFlowPipe >= 0.0# Then
                            Delta = PipeObj(PipeIndex).OutputTemperatureStag(2)
                        Else
                            Delta = PipeObj(JctObj(JctIndex).PipeIndex(2)).OutputTemperatureStag(1)
                        End If
                    Else
                        Delta = Value
                    End If
                    If ConvertUnits Then
                        TempArray(I) = ConvertTemperature(Delta, "deg. R", Units)
                    Else
                        TempArray(I) = Delta
                    End If
                Next
            Case 14 'OUTPUTARRAY_JCTTEMPSTATICOUTGOING
                ' Same end selection as case 22, using static temperatures.
                For I = StartIndex To EndIndex
                    GetHexSumJctIndexOrValueFromOutFile(Index, I, RowHexIndex, OutType, TimeStep, NeedOutput, JctIndex, Value)
                    If JctIndex > 0 Then
                        PipeIndex = JctObj(JctIndex).PipeIndex(1)
                        If PipeObj(PipeIndex).OutputFlowPipe >= 0.0# Then
                            Delta = PipeObj(PipeIndex).OutputTemperatureStatic(2)
                        Else
                            Delta = PipeObj(JctObj(JctIndex).PipeIndex(2)).OutputTemperatureStatic(1)
                        End If
                    Else
                        Delta = Value
                    End If
                    If ConvertUnits Then
                        TempArray(I) = ConvertTemperature(Delta, "deg. R", Units)
                    Else
                        TempArray(I) = Delta
                    End If
                Next
            Case 7 'OUTPUTARRAY_ENERGY
                ' Btu/s factor, applied both to the live rate computed below and to stored values
                ' above the threshold.
                If ConvertUnits Then UnitMultiplier = Convert_From_Btu_p_s(Units)
                For I = StartIndex To EndIndex
                    GetHexSumJctIndexOrValueFromOutFile(Index, I, RowHexIndex, OutType, TimeStep, NeedOutput, JctIndex, Value)
                    If JctIndex > 0 Then
                        PipeIndex = JctObj(JctIndex).PipeIndex(1)
                        ' A rate is reported only when heat transfer is modeled, the first pipe
                        ' carries nonzero flow and the junction has no special condition;
                        ' otherwise the no-output flag is written.
                        If IsHeatTransferModeled() And (PipeObj(PipeIndex).OutputFlowPipe <> 0.0) And (JctObj(JctIndex).SpecialCondition = 0) Then
                            ' Flow times the stagnation enthalpy rise from end 2 of the first pipe
                            ' to end 1 of the second. For example, 2 × (120 - 100) gives 40. With
                            ' flow -2 the result is -40, because the enthalpy difference is not
                            ' reordered for reverse flow.
                            EnergyRate = PipeObj(PipeIndex).OutputFlowPipe * (PipeObj(JctObj(JctIndex).PipeIndex(2)).OutputEnthalpyStag(1) - PipeObj(PipeIndex).OutputEnthalpyStag(2))
                            TempArray(I) = UnitMultiplier * EnergyRate
                        Else
                            TempArray(I) = GetSpecialOutputFlags(3, False)
                        End If
                    Else
                        If Value > GetSpecialOutputFlags(0, True) Then
                            TempArray(I) = UnitMultiplier * Value
                        Else
                            TempArray(I) = Value 'No special output required.
                        End If
                    End If
                Next
            Case 9 'OUTPUTARRAY_VELOCITY
                If ConvertUnits Then UnitMultiplier = Convert_From_FPS(Units)
                For I = StartIndex To EndIndex
                    GetHexSumJctIndexOrValueFromOutFile(Index, I, RowHexIndex, OutType, TimeStep, NeedOutput, JctIndex, Value)
                    If JctIndex > 0 Then
                        PipeIndex = JctObj(JctIndex).PipeIndex(1)
                        ' Velocity is reported only for LossType 4. The value comes from
                        ' VelocityInPipe at whichever end of the first pipe FindPipeEndpoint finds
                        ' attached to this junction.
                        If JctObj(JctIndex).JHeatExch.LossType = 4 Then
                            With JctObj(JctIndex).JHeatExch
                                If .PctBlockedTubes > 0.0 Then
                                    TestPoint = Abs(PipeObj(PipeIndex).OutputFlowPipe) / ((.TotalNumTubes / .NumPasses) * (100 - .PctBlockedTubes) / AutoDetectMultiplier)
                                Else
                                    TestPoint = Abs(PipeObj(PipeIndex).OutputFlowPipe) / (.TotalNumTubes / .NumPasses)
                                End If
                                PipeEnd = FindPipeEndpoint(PipeIndex, JctIndex)
                                TempArray(I) = UnitMultiplier * VelocityInPipe(PipeIndex, PipeEnd)
                            End With
                        Else
                            TempArray(I) = GetSpecialOutputFlags(3, False)
                        End If
                    Else
                        If Value > GetSpecialOutputFlags(0, True) Then
                            TempArray(I) = UnitMultiplier * Value
                        Else
                            TempArray(I) = Value 'No special output required.
                        End If
                    End If
                Next
            Case 10 'OUTPUTARRAY_EXITTEMP
                For I = StartIndex To EndIndex
                    GetHexSumJctIndexOrValueFromOutFile(Index, I, RowHexIndex, OutType, TimeStep, NeedOutput, JctIndex, Value)
                    If JctIndex > 0 Then
                        ' HexType 1 to 6 and 9 are computed, and types 0, 7, 8 and 10 to 12 get
                        ' the no-output flag. Any other type is logged with WriteLog before being
                        ' flagged.
                        Select Case JctObj(JctIndex).JHeatExch.HexType
                            Case 0, 7, 8, 10, 11, 12
                                TempArray(I) = GetSpecialOutputFlags(3, False)
                            Case 1, 2, 3, 4, 5, 6, 9
                                PipeIndex = JctObj(JctIndex).PipeIndex(1)
                                With JctObj(JctIndex).JHeatExch
                                    ' The exit temperature is the secondary inlet temperature
                                    ' minus HeatRateSolver divided by HexCSecond; inlet 600, heat
                                    ' rate 1000 and HexCSecond 50 give 580. Zero flow or a zero
                                    ' HexCSecond returns the inlet temperature and avoids a
                                    ' division by zero.
                                    If (PipeObj(PipeIndex).OutputFlowPipe = 0.0#) Or (.HexCSecond = 0.0#) Then
                                        Delta = .SecondInletTempSolver
                                    Else
                                        Delta = -.HeatRateSolver / .HexCSecond + .SecondInletTempSolver
                                    End If
                                End With
                                If ConvertUnits Then
                                    TempArray(I) = ConvertTemperature(Delta, "deg. R", Units)
                                Else
                                    TempArray(I) = Delta
                                End If
                            Case Else
                                Call WriteLog()
                                TempArray(I) = GetSpecialOutputFlags(3, False)
                        End Select
                    Else
                        ' Stored values above the threshold always go through ConvertTemperature
                        ' from degrees Rankine in this branch.
                        If Value > GetSpecialOutputFlags(0, True) Then
                            Delta = Value
                            TempArray(I) = ConvertTemperature(Delta, "deg. R", Units)
                        Else
                            TempArray(I) = Value  'No special output required.
                        End If
                    End If
                Next
            ' Case 11 has no body, so TempArray keeps whatever the caller passed in.
            Case 11 'OUTPUTARRAY_ENERGYLOSSTRANSIENT
            Case 12 'OUTPUTARRAY_MASSFLOWACCUMULATED
                ' Mass factor in lbm, applied to accumulated totals above the threshold.
                If ConvertUnits Then UnitMultiplier = Convert_From_lbm(Units)
                For I = StartIndex To EndIndex
                    GetHexSumJctIndexOrValueFromOutFile(Index, I, RowHexIndex, OutType, TimeStep, NeedOutput, JctIndex, Value)
                    ' The order of these tests matters. A steady run has no accumulation, so every
                    ' row is flagged; at step 0 nothing has accumulated yet, so zero is written
                    ' before any junction or stored value is consulted.
                    If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
                        TempArray(I) = GetSpecialOutputFlags(3, False)
                    ElseIf TimeStep = 0 Then
                        TempArray(I) = 0
                    ElseIf JctIndex > 0 Then
                        ' The live total is read from the heat exchanger's own accumulator and
                        ' scaled only when it is above the special-flag threshold.
                        TempArray(I) = JctObj(JctIndex).JHeatExch.OutputMassFlowAcc
                        If TempArray(I) > GetSpecialOutputFlags(0, True) Then
                            TempArray(I) = UnitMultiplier * TempArray(I)
                        End If
                    Else
                        If Value > GetSpecialOutputFlags(0, True) Then
                            TempArray(I) = UnitMultiplier * Value
                        Else
                            TempArray(I) = Value 'No special output required.
                        End If
                    End If
                Next
            Case 13 'OUTPUTARRAY_ACCUMULATEDENERGY
                ' The total is kept in Btu (heat rate in Btu/s times seconds).
                If ConvertUnits Then UnitMultiplier = Convert_From_kW_hr(Units) * Convert_To_kW_hr("Btu")
                For I = StartIndex To EndIndex
                    GetHexSumJctIndexOrValueFromOutFile(Index, I, RowHexIndex, OutType, TimeStep, NeedOutput, JctIndex, Value)
                    ' Same sequence of checks as case 12: steady runs are flagged, step 0 gives
                    ' zero, and otherwise the live or stored total is used.
                    If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
                        TempArray(I) = GetSpecialOutputFlags(3, False)
                    ElseIf TimeStep = 0 Then
                        TempArray(I) = 0
                    ElseIf JctIndex > 0 Then
                        TempArray(I) = JctObj(JctIndex).JHeatExch.OutputEnergyAcc
                        If TempArray(I) > GetSpecialOutputFlags(0, True) Then
                            TempArray(I) = UnitMultiplier * TempArray(I)
                        End If
                    Else
                        If Value > GetSpecialOutputFlags(0, True) Then
                            TempArray(I) = UnitMultiplier * Value
                        Else
                            TempArray(I) = Value 'No special output required.
                        End If
                    End If
                Next
            Case 15
                ' Reports the secondary inlet temperature held by the solver, using the same
                ' HexType grouping as case 10.
                For I = StartIndex To EndIndex
                    GetHexSumJctIndexOrValueFromOutFile(Index, I, RowHexIndex, OutType, TimeStep, NeedOutput, JctIndex, Value)
                    If JctIndex > 0 Then
                        Select Case JctObj(JctIndex).JHeatExch.HexType
                            Case 0, 7, 8, 10, 11, 12
                                TempArray(I) = GetSpecialOutputFlags(3, False)
                            Case 1, 2, 3, 4, 5, 6, 9
                                Delta = JctObj(JctIndex).JHeatExch.SecondInletTempSolver
                                If ConvertUnits Then
                                    TempArray(I) = ConvertTemperature(Delta, "deg. R", Units)
                                Else
                                    TempArray(I) = Delta
                                End If
                            Case Else
                                Call WriteLog()
                                TempArray(I) = GetSpecialOutputFlags(3, False)
                        End Select
                    Else
                        ' Stored temperatures above the threshold always go through
                        ' ConvertTemperature in this branch.
                        If Value > GetSpecialOutputFlags(0, True) Then
                            Delta = Value
                            TempArray(I) = ConvertTemperature(Delta, "deg. R", Units)
                        Else
                            TempArray(I) = Value  'No special output required.
                        End If
                    End If
                Next
            Case 17
                For I = StartIndex To EndIndex
                    GetHexSumJctIndexOrValueFromOutFile(Index, I, RowHexIndex, OutType, TimeStep, NeedOutput, JctIndex, Value)
                    If JctIndex > 0 Then
                        Select Case JctObj(JctIndex).JHeatExch.HexType
                            Case 0, 7, 8, 10, 11, 12
                                TempArray(I) = GetSpecialOutputFlags(3, False)
                            Case 1, 2, 3, 4, 5, 6, 9
                                ' The GetLMTDHex result is treated as a Rankine temperature
                                ' difference. It is scaled by the delta factor, with no offset,
                                ' instead of going through ConvertTemperature.
                                Delta = GetLMTDHex(JctIndex)
                                If ConvertUnits Then
                                    TempArray(I) = Delta * Convert_From_DeltaRankine(Units)
                                Else
                                    TempArray(I) = Delta
                                End If
                            Case Else
                                Call WriteLog()
                                TempArray(I) = GetSpecialOutputFlags(3, False)
                        End Select
                    Else
                        If Value > GetSpecialOutputFlags(0, True) Then
                            Delta = Value
                            TempArray(I) = Delta * Convert_From_DeltaRankine(Units)
                        Else
                            TempArray(I) = Value  'No special output required.
                        End If
                    End If
                Next
            Case 23
                For I = StartIndex To EndIndex
                    GetHexSumJctIndexOrValueFromOutFile(Index, I, RowHexIndex, OutType, TimeStep, NeedOutput, JctIndex, Value)
                    If JctIndex > 0 Then
                        Select Case JctObj(JctIndex).JHeatExch.HexType
                            Case 0, 7, 8, 10, 11, 12
                                TempArray(I) = GetSpecialOutputFlags(3, False)
                            Case 1, 2, 3, 4, 5, 6, 9
                                ' U is reported for the Constant and Estimated modes. VaryWithFlow
                                ' and any other mode get the no-output flag.
                                Select Case JctObj(JctIndex).JHeatExch.OverallUCalculationMode 'only have an output when in a constant u mode
                                    Case HeatExchanger.OverallUMode.Constant, HeatExchanger.OverallUMode.Estimated
                                        If ConvertUnits Then
                                            ' HexU uses the same Btu per hr ft² R factor as the
                                            ' convection coefficients in cases 24 and 25.
                                            TempArray(I) = JctObj(JctIndex).JHeatExch.HexU * Convert_From_Btu_p_hr_ft2_R(Units)
                                        Else
                                            TempArray(I) = JctObj(JctIndex).JHeatExch.HexU
                                        End If
                                    Case HeatExchanger.OverallUMode.VaryWithFlow
                                        TempArray(I) = GetSpecialOutputFlags(3, False)
                                    Case Else
                                        TempArray(I) = GetSpecialOutputFlags(3, False)
                                End Select
                            Case Else
                                Call WriteLog()
                                TempArray(I) = GetSpecialOutputFlags(3, False)
                        End Select
                    Else
                        If Value > GetSpecialOutputFlags(0, True) Then
                            Delta = Value
                            TempArray(I) = Delta * Convert_From_Btu_p_hr_ft2_R(Units)
                        Else
                            TempArray(I) = Value  'No special output required.
                        End If
                    End If
                Next
            Case 24
                For I = StartIndex To EndIndex
                    GetHexSumJctIndexOrValueFromOutFile(Index, I, RowHexIndex, OutType, TimeStep, NeedOutput, JctIndex, Value)
                    If JctIndex > 0 Then
                        Select Case JctObj(JctIndex).JHeatExch.HexType
                            Case 0, 7, 8, 10, 11, 12
                                TempArray(I) = GetSpecialOutputFlags(3, False)
                            Case 1, 2, 3, 4, 5, 6, 9
                                ' The primary-side coefficient is reported only in Estimated mode,
                                ' using the same HexType grouping as case 10.
                                Select Case JctObj(JctIndex).JHeatExch.OverallUCalculationMode 'only have an output when the u value is estimated
                                    Case HeatExchanger.OverallUMode.Estimated
                                        If ConvertUnits Then
                                            TempArray(I) = JctObj(JctIndex).JHeatExch.PrimaryConvectionCoeffSolver * Convert_From_Btu_p_hr_ft2_R(Units)
                                        Else
                                            TempArray(I) = JctObj(JctIndex).JHeatExch.PrimaryConvectionCoeffSolver
                                        End If
                                    Case Else
                                        TempArray(I) = GetSpecialOutputFlags(3, False)
                                End Select
                            Case Else
                                Call WriteLog()
                                TempArray(I) = GetSpecialOutputFlags(3, False)
                        End Select
                    Else
                        If Value > GetSpecialOutputFlags(0, True) Then
                            Delta = Value
                            TempArray(I) = Delta * Convert_From_Btu_p_hr_ft2_R(Units)
                        Else
                            TempArray(I) = Value  'No special output required.
                        End If
                    End If
                Next
            Case 25
                For I = StartIndex To EndIndex
                    GetHexSumJctIndexOrValueFromOutFile(Index, I, RowHexIndex, OutType, TimeStep, NeedOutput, JctIndex, Value)
                    If JctIndex > 0 Then
                        Select Case JctObj(JctIndex).JHeatExch.HexType
                            Case 0, 7, 8, 10, 11, 12
                                TempArray(I) = GetSpecialOutputFlags(3, False)
                            Case 1, 2, 3, 4, 5, 6, 9
                                ' Secondary-side counterpart of case 24, reading
                                ' SecondConvectionCoeffSolver under the same mode and HexType
                                ' rules.
                                Select Case JctObj(JctIndex).JHeatExch.OverallUCalculationMode 'only have an output when the u value is estimated
                                    Case HeatExchanger.OverallUMode.Estimated
                                        If ConvertUnits Then
                                            TempArray(I) = JctObj(JctIndex).JHeatExch.SecondConvectionCoeffSolver * Convert_From_Btu_p_hr_ft2_R(Units)
                                        Else
                                            TempArray(I) = JctObj(JctIndex).JHeatExch.SecondConvectionCoeffSolver
                                        End If
                                    Case Else
                                        TempArray(I) = GetSpecialOutputFlags(3, False)
                                End Select
                            Case Else
                                Call WriteLog()
                                TempArray(I) = GetSpecialOutputFlags(3, False)
                        End Select
                    Else
                        If Value > GetSpecialOutputFlags(0, True) Then
                            Delta = Value
                            TempArray(I) = Delta * Convert_From_Btu_p_hr_ft2_R(Units)
                        Else
                            TempArray(I) = Value  'No special output required.
                        End If
                    End If
                Next


            ' Unrecognised output types skip the lookup entirely and put the no-output flag in
            ' every row of the range.
            Case Else
                For I = StartIndex To EndIndex
                    TempArray(I) = GetSpecialOutputFlags(3, False)
                Next

        End Select


    End Sub


End Module
