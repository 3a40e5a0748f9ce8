' Solves a pipe's radial wall temperature profile and overall heat transfer coefficient by
' fixed-point iteration over its layered heat barrier. It also restores solver globals from
' archived run strings, and runs two passes over solver legs after a solve. The first pass,
' UpdateClosedLegPressures, walks closed, topping and zero-flow summed legs outward from junctions
' whose pressure can be passed on, then hands the unfinished ones to
' SetIsolatedLegsToNoSolution_Arrow. The second pass, UpdateDependentFlows, copies flows into
' dependent legs from their controlling leg and closes indirect dependent legs by a junction mass
' balance. The leg passes share the PipeObj, JctObj and SolverLegObj arrays, and each resets
' LegDoneStatus itself before relying on it.
Option Strict Off
Option Explicit On

Imports System.Text
Imports DevExpress.Utils.Extensions
Imports EGIS.ShapeFileLib
Imports ParametricDataDotNetStandard
Imports ParametricDataDotNetStandard.SaveLoadUtil
Partial Module SolveMod

    'Calculates the temperature profile through a cross section of pipe
    '   (radial heat conduction in each component of the heat barrier)
    Friend Sub CalcWallTemperatureProfile(ByRef Pipe As Integer, ByVal mdot1 As Double, ByRef T1_Fluid As Double, ByRef P1_Fluid As Double, ByRef TAmb As Double, ByRef TempProfile() As Double, ByRef U_Overall As Single, ByRef SumQSumR As Double, ByRef hInternalLocal As Single, ByRef hExternallocal As Single, ByRef Updatehexternal As Boolean)
        'Note hInternal and hExternal are set or calculated in this sub.  hExternal is only recalculated if Updatehexternal is set

        Dim FinRadius As Single
        ' FinRadius is the inner radius in feet; every case 0 resistance is scaled by it so that
        ' all resistances refer to the inner wall area. FinTipRadius adds the thickness of the
        ' layer in position 2 and is the radius at which a heat trace flux is applied.
        Dim FinTipRadius As Single
        ' r1 is the running outer radius as layers are added, and PrevResist holds the radius
        ' before the current layer; both are radii, despite the name.
        Dim r1 As Single
        Dim PrevResist As Single
        Dim TransAreaRatio As Single
        Dim sum_R As Double
        Dim hWaterLocal As Single

        Dim hLocal As Single
        Dim TempProfileMaxNumIterations As Integer
        Dim TempProfileMaxRelError As Single
        Dim TempProfileIteration As Integer
        Dim TAvg As Double
        Dim BuriedShapeFactor As Single
        Dim TAmbLocal As Double
        Dim ConvThicknessSum As Double
        Dim Lead_Meters As Double
        Dim TraceConstant_Meters As Double
        Dim QFluxCoef As Single
        Dim Q1 As Single

        Dim TempProfileErr As Single
        Dim ConvErr As Single
        Dim PrevhExternal As Single
        Dim PrevQ1 As Single

        ' TR is indexed by component number (HTResistanceOrder(position)), not by position.
        ' TempProfile uses positions: 0 is fluid, 1 to 5 are the interfaces after each layer, and
        ' 6 is ambient. TR is local and zero-filled, so a layer skipped in every pass adds nothing
        ' to sums that read it.
        Dim TR(6) As Double
        Dim i As Integer
        Dim Counter As Integer

        ' The loop test uses ">", so up to 1001 passes run before the error at the end is raised.
        Const TempProfileMaxNumIterationsDefault As Short = 1000

        TempProfileMaxRelError = 0.0001
        TempProfileMaxNumIterations = TempProfileMaxNumIterationsDefault

        ' Only the magnitude of flow is passed to hc_internal, so reversed flow gives the same
        ' film coefficient.
        mdot1 = Math.Abs(mdot1)
        TAmbLocal = TAmb
        ' SumQSumR stays 0 unless a heat flux or heat trace model adds an imposed flux, expressed
        ' as an equivalent temperature.
        SumQSumR = 0

        With PipeObj(Pipe)
            ' Zeroing the stored coefficient makes the first PrevhExternal 0. The first computed
            ' hExternal therefore gives ConvErr = 1, which forces at least one more pass.
            If .HTResistance(6).ConductivitySourceType <> 0 Then
                If Updatehexternal Then
                    .AmbientConvectionCoef = 0
                End If
            End If

            hExternallocal = .AmbientConvectionCoef

            TempProfileIteration = 0

            ' Seeding both errors at 1 makes the loop body run at least once, and Q1 = 1 gives
            ' PrevQ1 a value for the first relative change.
            TempProfileErr = 1
            ConvErr = 1
            Q1 = 1

            ' And binds tighter than Or, so the loop ends when both the flux and the external
            ' coefficient change by less than 1e-4 relative, or when the iteration cap is passed.
            Do Until TempProfileErr < TempProfileMaxRelError And ConvErr < TempProfileMaxRelError Or TempProfileIteration > TempProfileMaxNumIterations

                PrevhExternal = hExternallocal
                PrevQ1 = Q1

                TempProfileIteration += 1

                sum_R = 0

                'Calculate resistance R.  Heat flux Q = deltaT / R
                'First calculate hInternal and the internal resistance
                If .HTResistance(1).Applied Then
                    ' Applied is tested on component 1 directly, but the resistance is stored
                    ' under HTResistanceOrder(1). sum_R is assigned rather than added here, so it
                    ' restarts from the internal film on each pass.
                    hInternalLocal = hc_internal(Pipe, mdot1, T1_Fluid, P1_Fluid)
                    If (hInternalLocal > 0) Then
                        TR(.HTResistanceOrder(1)) = 1 / hInternalLocal / .HTResistance(.HTResistanceOrder(1)).HTAreaRatio
                        sum_R = TR(.HTResistanceOrder(1))
                    End If
                End If

                ' Case 0 is cylindrical conduction with logarithmic layers; case 1 uses flat slabs
                ' with thickness over conductivity.
                Select Case .ResistanceGeometry
                    Case 0
                        'Calculate individual resistances.
                        FinRadius = .IDFeet(diaChangeEnum.diaSolverReduced) / 2
                        FinTipRadius = FinRadius + .HTResistance(.HTResistanceOrder(2)).ThicknessFeet(diaChangeEnum.diaSolver)
                        r1 = FinRadius

                        ' Each layer's conductivity is evaluated at the mean of its two interface
                        ' temperatures from the previous pass. This temperature dependence is one
                        ' reason the routine iterates.
                        For i = 2 To 5

                            If .HTResistance(.HTResistanceOrder(i)).Applied Then
                                TAvg = Avg_D(TempProfile(i - 1), TempProfile(i))
                                PrevResist = r1
                                r1 += .HTResistance(.HTResistanceOrder(i)).ThicknessFeet(diaChangeEnum.diaSolver)
                                ' A zero-thickness layer leaves r1 equal to PrevResist and is
                                ' skipped, which avoids Log(1) = 0 and leaves its TR entry as it
                                ' was.
                                If r1 > PrevResist Then
                                    hWaterLocal = .WallConductivity(.HTResistanceOrder(i), TAvg)
                                    If hWaterLocal > 0 Then
                                        ' R = r_in * ln(r_out / r_in) / k, divided by the area
                                        ' ratio and the design factor. Example: r_in 0.5 ft,
                                        ' thickness 0.1 ft and k 0.5 give (0.5 / 0.5) * ln(0.6 /
                                        ' 0.5) = 0.182.
                                        TR(.HTResistanceOrder(i)) = (FinRadius / hWaterLocal) * Math.Log(r1 / PrevResist) / .HTResistance(.HTResistanceOrder(i)).HTAreaRatio / .DesignFactorHeatTransfer
                                        sum_R += TR(.HTResistanceOrder(i))

                                    End If
                                End If
                            End If
                        Next

                        If .HTResistance(.HTResistanceOrder(6)).Applied Then
                            If .HeatTransferModel = HT.BuriedPipe Then
                                ' The soil depth is the layer 6 Thickness converted to feet.
                                ' TransAreaRatio is depth / (2 * r1), so 2 * TransAreaRatio is
                                ' depth over the outer radius.
                                TransAreaRatio = Units_Mod.Convert_To_Feet(.PipeSoilDepthUnits) * .HTResistance(.HTResistanceOrder(6)).Thickness / (2 * r1)

                                ' ln(2x + sqrt(4x^2 - 1)) is arccosh(depth / r1), the buried
                                ' cylinder shape factor. Example: depth 3 ft and r1 0.5 ft give
                                ' ln(6 + sqrt(35)) = 2.48. A depth below r1 makes the root's
                                ' argument negative.
                                BuriedShapeFactor = Math.Log(2 * TransAreaRatio + Math.Sqrt(4 * TransAreaRatio ^ 2 - 1))
                                hWaterLocal = Convert_To_Btu_p_hr_ft_R(.ConductivityUnits) * .HTResistance(.HTResistanceOrder(6)).Conductivity

                                TR(.HTResistanceOrder(6)) = FinRadius * BuriedShapeFactor / hWaterLocal / .HTResistance(.HTResistanceOrder(6)).HTAreaRatio / .DesignFactorHeatTransfer
                                sum_R += TR(.HTResistanceOrder(6))
                            Else
                                If Updatehexternal Then
                                    ' TAmbLocal is the ambient temperature on the first pass and
                                    ' the outer surface temperature (TempProfile(5)) on later
                                    ' passes. This lets hc_external converge along with the
                                    ' profile.
                                    hExternallocal = hc_external(Pipe, TAmbLocal, Updatehexternal)
                                Else
                                    hExternallocal = .AmbientConvectionCoef * .DesignFactorHeatTransfer

                                End If

                                If hExternallocal > 0 Then
                                    ' The outer film resistance 1/h is multiplied by FinRadius /
                                    ' r1 so that it refers to the inner area like the other
                                    ' layers.
                                    TR(.HTResistanceOrder(6)) = (FinRadius / r1) / hExternallocal / .HTResistance(.HTResistanceOrder(6)).HTAreaRatio
                                    sum_R += TR(.HTResistanceOrder(6))
                                End If
                            End If
                        End If

                    Case 1
                        For i = 2 To 5
                            If .HTResistance(.HTResistanceOrder(i)).Applied Then
                                TAvg = Avg_D(TempProfile(i - 1), TempProfile(i))
                                hWaterLocal = .WallConductivity(.HTResistanceOrder(i), TAvg)
                                If hWaterLocal > 0 Then
                                    TR(.HTResistanceOrder(i)) = .HTResistance(.HTResistanceOrder(i)).ThicknessFeet(diaChangeEnum.diaSolver) / hWaterLocal / .HTResistance(.HTResistanceOrder(i)).HTAreaRatio / .DesignFactorHeatTransfer
                                    sum_R += TR(.HTResistanceOrder(i))
                                End If
                            End If

                        Next

                        ' In the slab case the stored ambient coefficient is used as given and
                        ' hc_external is never called, so ConvErr settles once hExternallocal
                        ' stops changing.
                        If .HTResistance(.HTResistanceOrder(6)).Applied Then
                            If .AmbientConvectionCoef > 0 Then
                                hExternallocal = .AmbientConvectionCoef
                                TR(.HTResistanceOrder(6)) = 1 / .AmbientConvectionCoef / .HTResistance(.HTResistanceOrder(6)).HTAreaRatio / .DesignFactorHeatTransfer
                                sum_R += TR(.HTResistanceOrder(6))
                            End If
                        End If
                End Select

                'The inner most column is the fluid temperature and the outer most column is the ambient temperature
                TempProfile(0) = T1_Fluid
                TempProfile(6) = TAmb

                ' U_Overall is the reciprocal of the series sum. Q1 is the flux at the inner wall,
                ' positive when ambient is hotter than the fluid.
                If sum_R > 0 Then
                    U_Overall = 1 / sum_R
                    If .HeatTransferModel = HT.Convection_HeatFlux And .PipeHeatFluxWithConvection <> 0 Then
                        ' An imposed surface flux is turned into an equivalent temperature rise,
                        ' flux / h, with the design factor removed from h. Example: flux 100, h
                        ' 10, area ratio 1, TAmb 70, T1 50 and sum_R 0.5 give SumQSumR 10 and Q1 =
                        ' (70 - 50 + 10) / 0.5 = 60.
                        SumQSumR = .PipeHeatFluxWithConvection / (hExternallocal / .DesignFactorHeatTransfer) / .HTResistance(.HTResistanceOrder(6)).HTAreaRatio
                        Q1 = (TAmb - T1_Fluid + SumQSumR) / sum_R
                        hLocal = Q1
                    ElseIf .HeatTransferModel = HT.Convection_HeatTrace Then

                        ConvThicknessSum = 0.0
                        ' This sums the resistances outside the trace (positions 3 to 6) with
                        ' their area ratios undone. The product with the trace flux is the
                        ' temperature rise the trace adds across them.
                        For i = 3 To 6

                            If .HTResistance(.HTResistanceOrder(i)).Applied Then
                                ConvThicknessSum += TR(.HTResistanceOrder(i)) * .HTResistance(.HTResistanceOrder(i)).HTAreaRatio
                            End If
                        Next

                        If .TraceType = TraceTypeEnum.Flux Then
                            QFluxCoef = .PipeHeatFluxWithConvection
                        Else
                            'Convert Power/L from Btu/(s ft) to Btu/(hr ft)
                            TraceConstant_Meters = .PowerPerLen * Units_Mod.Convert_To_Btu_p_s_ft(.PowerPerLenUnits) / Units_Mod.Convert_To_hrs("seconds")

                            'Convert NumTurnsPerL to NumTurns/ft
                            Lead_Meters = .NumTurnsPerLen / Units_Mod.Convert_To_Feet(.NumTurnsPerLenUnits)

                            ' The trace power per length times the helical trace length per pipe
                            ' length, divided by the circumference at FinTipRadius, gives the flux
                            ' per area. Example: with no turns and a 1 ft circumference, the flux
                            ' equals the power per length.
                            QFluxCoef = TraceConstant_Meters * (Math.Sqrt(1 / (2 * Math.PI * FinTipRadius) ^ 2 + Lead_Meters ^ 2))
                        End If

                        ' The trace flux is scaled by FinTipRadius / FinRadius to refer to the
                        ' inner area, and the design factor is removed, to match the resistance
                        ' basis.
                        SumQSumR = QFluxCoef * (FinTipRadius / FinRadius) * ConvThicknessSum / .DesignFactorHeatTransfer

                        Q1 = (TAmb - T1_Fluid + SumQSumR) / sum_R

                        ' hLocal is the flux through the layers outside the trace: the inner flux
                        ' minus the trace contribution. Positions 1 and 2 carry Q1, while the
                        ' positions beyond carry hLocal.
                        hLocal = Q1 - QFluxCoef * (FinTipRadius / FinRadius)
                    Else
                        SumQSumR = 0
                        Q1 = (TAmb - T1_Fluid + SumQSumR) / sum_R
                        hLocal = Q1
                    End If

                    ' This marches outward from the fluid temperature. Counter remembers the last
                    ' applied position, so each applied interface adds flux times resistance to
                    ' the previous real temperature. Unapplied positions copy their neighbour's
                    ' value.
                    Counter = 0
                    For i = 1 To 5

                        If .HTResistance(.HTResistanceOrder(i)).Applied Then
                            'update temperatures from heat fluxes
                            Select Case i
                                Case 1, 2
                                    TempProfile(i) = TempProfile(Counter) + Q1 * TR(.HTResistanceOrder(i))

                                Case Else
                                    TempProfile(i) = TempProfile(Counter) + hLocal * TR(.HTResistanceOrder(i))
                            End Select
                            Counter = i
                        Else
                            TempProfile(i) = TempProfile(i - 1)
                        End If
                    Next
                Else
                    ' With no resistance the wall is treated as perfectly conducting. Every
                    ' interface is set to the fluid temperature, and Q1 = 0 makes TempProfileErr 0
                    ' on this pass.
                    U_Overall = 1E+10

                    Q1 = 0

                    For i = 1 To 5
                        If .HTResistance(.HTResistanceOrder(i)).Applied Then
                            TempProfile(i) = T1_Fluid
                        Else
                            TempProfile(i) = TempProfile(i - 1)
                        End If
                    Next

                End If

                ' The outer surface temperature becomes the temperature given to hc_external on
                ' the next pass.
                TAmbLocal = TempProfile(5)

                ' Zero values count as converged so the relative change never divides by zero.
                If Not Q1 = 0 Then
                    TempProfileErr = Math.Abs((Q1 - PrevQ1) / Q1)
                Else
                    TempProfileErr = 0
                End If

                If Not hExternallocal = 0 Then
                    ConvErr = Math.Abs((hExternallocal - PrevhExternal) / hExternallocal)
                Else
                    ConvErr = 0
                End If
            Loop
        End With

        ' When the cap is hit, the last pass's profile and coefficients are still returned, and
        ' only SolverError records the failure.
        If TempProfileIteration > TempProfileMaxNumIterations Then
            SolverError = SolverErrorEnum.PIPE_HEAT_FLUX_ERROR
        End If

    End Sub

    'Applies saved run data from archive string to solver variables, given Archive DataType
    Friend Sub UnarchiveGeneralInfo(ByRef DataType As Integer, ByVal ArchiveSB As StringBuilder, Optional ArchiveData As List(Of Tuple(Of String, Integer)) = Nothing)
        ' ValveStrLength is the character count that prefixes each valve name in the type 2
        ' record.
        Dim ValveStrLength As Integer
        ' CharIndex is a 1-based read cursor that each Get*Data call advances past the field it
        ' reads and its tab separator.
        Dim CharIndex As Integer = 1
        Dim sepTypeTab As Integer = 0
        ' StringLength is the status output of the Get*Data helpers; the code treats 0 as a
        ' successful read.
        Dim StringLength As Integer
        Dim TempString As String
        Dim TempWarningLevel As Integer = 0
        Dim TempTimeStr As String
        Dim TempData As Single
        Dim IdxJct As Integer
        Dim TempTransientMsgTime As Single
        Dim Jct As Integer
        Dim i As Integer
        Dim TempString2 As String
        Dim StartIndex As Integer
        Dim LineArray() As String

        ' DataType selects the record layout. The fields within each case must be read in the
        ' exact order they were written, because they share one cursor.
        Select Case DataType
            Case 1
                TempString = ArchiveSB.ToString
                GetStringData(TempString, CharIndex, sepTypeTab, StartDateAndTime, StringLength, True)
                GetSingleData(TempString, CharIndex, sepTypeTab, Exec_Time, StringLength)
                GetIntegerData(TempString, CharIndex, sepTypeTab, TempWarningLevel, StringLength)
                ' Clearing before assigning makes the restored warning level replace the current
                ' level rather than combine with it.
                FORMOutput.ClearWarningLevel()
                FORMOutput.WarningLevel = TempWarningLevel
                GetIntegerData(TempString, CharIndex, sepTypeTab, TotalPIterations, StringLength)
                GetIntegerData(TempString, CharIndex, sepTypeTab, TotalTHIterations, StringLength)
                GetIntegerData(TempString, CharIndex, sepTypeTab, TotalFlowIterations, StringLength)
                GetIntegerData(TempString, CharIndex, sepTypeTab, TotalCIterations, StringLength)
                GetIntegerData(TempString, CharIndex, sepTypeTab, TotalOptimizationCalls, StringLength)
                ' -1 marks "not lowered". The archived value is kept only when it is positive and
                ' was read successfully.
                FlowRelaxLoweredVal = -1
                GetSingleData(TempString, CharIndex, sepTypeTab, TempData, StringLength)
                If TempData > 0 And StringLength = 0 Then FlowRelaxLoweredVal = TempData
                FlowTolLoweredVal = -1
                GetSingleData(TempString, CharIndex, sepTypeTab, TempData, StringLength)
                If TempData > 0 And StringLength = 0 Then FlowTolLoweredVal = TempData
                GetStringData(TempString, CharIndex, sepTypeTab, VersionRunForArchive, StringLength, True)
                ' A failed read clears the version; a successful one is passed through
                ' AddFluidComma before storage.
                If StringLength <> 0 Then
                    VersionRunForArchive = ""
                Else
                    VersionRunForArchive = AddFluidComma(VersionRunForArchive, True)
                End If
            Case 2
                'Valves found during special valve change solve method.
                TempString = ArchiveSB.ToString
                ' The record is a count followed by that many length-prefixed names. The array is
                ' sized to the count and filled from index 1.
                GetIntegerData(TempString, CharIndex, sepTypeTab, NumSpecialValveChange, StringLength)
                If NumSpecialValveChange > 0 Then
                    ReDim SpecialValveChange(NumSpecialValveChange)
                    For i = 1 To NumSpecialValveChange
                        GetIntegerData(TempString, CharIndex, sepTypeTab, ValveStrLength, StringLength)
                        ' Substring needs a 0-based start, hence CharIndex - 1. The extra +1 skips
                        ' the separator. Example: CharIndex 5 and length 3 read characters 5 to 7,
                        ' and the cursor moves to 9. A bad length or an overrun only steps the
                        ' cursor by one.
                        If ValveStrLength > 0 And CharIndex + ValveStrLength - 1 <= TempString.Length Then
                            SpecialValveChange(i) = TempString.Substring(CharIndex - 1, ValveStrLength)
                            CharIndex = CharIndex + ValveStrLength + 1
                        Else
                            CharIndex = CharIndex + 1
                        End If
                    Next
                End If
            Case 3
                ' Optimization data is restored only when automated sizing is in use and the
                ' optimize level is positive; otherwise the record is ignored.
                If IsAutomatedSizingUsedAny() Then
                    TempString = ArchiveSB.ToString
                    If OptimizationData.OptimizeLevel > 0 Then
                        UnarchiveGeneralOptInfo(TempString)
                    End If
                End If

            Case 4
                StringLength = 0
                ClearTransientMessagesByTime()
                ' Case 4 reads only ArchiveData, pairs of message text and junction tag, so the
                ' caller must pass it for this type. Existing transient messages are cleared
                ' first.
                For i = 0 To ArchiveData.Count - 1
                    TempString = ArchiveData(i).Item1
                    If Not String.IsNullOrEmpty(TempString) Then
                        TempString2 = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "seconds")
                        ' The message time is the last space-separated token before the localized
                        ' "seconds" word. Example: "Valve closed at 12.5 seconds" yields 12.5.
                        ' Messages without that word get -9999.
                        StartIndex = TempString.IndexOf(TempString2)
                        If StartIndex < 0 Then
                            TempTransientMsgTime = -9999
                        Else
                            TempTimeStr = TempString.Substring(0, StartIndex).Trim()
                            LineArray = TempTimeStr.Split(" "c)
                            TempTimeStr = LineArray(LineArray.GetLength(0) - 1)
                            TempTransientMsgTime = CSingle(TempTimeStr)
                        End If
                        ' Tags are mapped to junction indexes, and messages whose tag resolves to
                        ' no junction (index 0 or less) are dropped.
                        IdxJct = JctIndexFromTag(CInteger(ArchiveData(i).Item2))
                        If IdxJct > 0 Then
                            JctObj(IdxJct).AddTransientMessage(TempString, TempTransientMsgTime)
                        End If
                    End If
                Next
            Case 6
                TempString = ArchiveSB.ToString
                StringLength = 0
                ' The record is an unterminated list of junction tags, read until a field fails.
                ' Each positive tag that resolves to a junction marks it as having extrapolated
                ' transient data.
                While StringLength = 0
                    GetStringData(TempString, CharIndex, sepTypeTab, TempString2, StringLength, True)
                    If StringLength <> 0 Then Exit While
                    IdxJct = CInteger(TempString2)
                    If IdxJct > 0 Then
                        Jct = JctIndexFromTag(IdxJct)
                        If Jct > 0 Then JctObj(Jct).TransientDataExtrapolated = True
                    End If
                End While
            Case 7
                TempString = ArchiveSB.ToString
                ' Restores the run completion flag and, where the run stopped, the time step index
                ' and time.
                GetIntegerData(TempString, CharIndex, sepTypeTab, RunCompleteFlag, StringLength)
                GetIntegerData(TempString, CharIndex, sepTypeTab, RunTerminatedTimeStep, StringLength)
                GetSingleData(TempString, CharIndex, sepTypeTab, RunTerminatedTime, StringLength)
        End Select
    End Sub

    'Find any (non-closed) non-base legs that do not connect to a junction which has only one leg with unknown pressure.
    '   These legs cannot be backed-out, so set them to no solution.
    Private Sub UpdateClosedLegPressures()
        ' ReadyToUpdate collects the legs handed to SetIsolatedLegsToNoSolution_Arrow, and
        ' NumReadyToUpdate is its count from index 1.
        Dim ReadyToUpdate() As Integer
        Dim NumReadyToUpdate As Integer
        Dim JctIdx As Integer
        Dim LegIdx As Integer
        Dim LegBackingIdx As Integer
        Dim Jct As Integer
        Dim IsReadyToUpdate As Integer
        ' MinBackingIdx per leg: -1 means not a candidate or finished, 0 means a candidate not yet
        ' reached, and 1 or 2 is the end whose junction first set the leg's pressures.
        Dim MinBackingIdx() As Integer
        Dim Leg As Integer
        Dim IdxJct As Integer
        Dim StillToUpdateLegs As Integer

        Dim NumLegAtJct As Integer

        ReDim MinBackingIdx(NumSolverLegObjs)
        ReDim ReadyToUpdate(NumSolverLegObjs)

        ' Closed legs, topping legs and summed legs with zero flow are the candidates; every other
        ' leg starts at -1 and counts as already having known pressure.
        For LegIdx = 1 To NumSolverLegObjs
            'Assume only these types of legs need to be updated and will require backing.
            If SolverLegObj(LegIdx).LegType = SolverLegObject.legtypeEnum.legtypeClosed Then
                MinBackingIdx(LegIdx) = 0
            ElseIf SolverLegObj(LegIdx).LegType = SolverLegObject.legtypeEnum.legtypeTopping Then
                MinBackingIdx(LegIdx) = 0
            ElseIf SolverLegObj(LegIdx).LegType = SolverLegObject.legtypeEnum.legtypeSummed And SolverLegObj(LegIdx).FlowLeg = 0 Then
                MinBackingIdx(LegIdx) = 0
            Else
                MinBackingIdx(LegIdx) = -1
            End If
            SolverLegObj(LegIdx).LegDoneStatus = 0
        Next
        'Loop over both end junctions until all legs are done
        NumReadyToUpdate = 0
        StillToUpdateLegs = -1
        ' The outer loop repeats until a full sweep changes nothing. Each leg moves only from 0 to
        ' an end and then to -1, so the sweeps stop.
        Do While StillToUpdateLegs <> 0
            StillToUpdateLegs = 0
            For LegIdx = 1 To NumSolverLegObjs
                If MinBackingIdx(LegIdx) <> -1 Then
                    For JctIdx = 1 To 2
                        Jct = SolverLegObj(LegIdx).JctIndexAtEndPoint(JctIdx) 'find junction at end of leg
                        IdxJct = 0
                        ' IsReadyToUpdate uses -1 for True so that it can take part in the bitwise
                        ' And further down.
                        IsReadyToUpdate = 0
                        If JctCanSetLegPressure(LegIdx, Jct) Then
                            IsReadyToUpdate = -1
                        ElseIf JctObj(Jct).SolutionStatus = 0 Then
                            IsReadyToUpdate = -1
                        ElseIf JctObj(Jct).JctType = JunctionTypeEnum.SPRAY AndAlso SprayJctIsOpen(Jct, True) Then
                            IsReadyToUpdate = -1
                        ElseIf JctObj(Jct).JctType = JunctionTypeEnum.WEIR Then
                            ' At a weir, only the leg ending at the weir (end point 2) can take
                            ' pressure from it directly.
                            If SolverLegObj(LegIdx).JctIndexAtEndPoint(2) = Jct Then
                                IsReadyToUpdate = -1
                            End If

                        Else    'Determine if only one leg at the junction does not have updated pressure
                            ' Otherwise the junction can pass pressure if any other leg there is
                            ' at -1, meaning its pressure is known. A three-way valve in special
                            ' condition 3 or above must also pass pressure between the two legs,
                            ' and a weir never qualifies this way.
                            NumLegAtJct = JctObj(Jct).NumLegsAtJct
                            For LegBackingIdx = 1 To NumLegAtJct
                                Leg = JctObj(Jct).LegsAtJct(LegBackingIdx)
                                If LegIdx <> Leg Then
                                    If MinBackingIdx(Leg) = -1 Then
                                        If JctObj(Jct).JctType = JunctionTypeEnum.THREE_WAY_VALVE And JctObj(Jct).SpecialConditionSolver >= 3 Then 'Check if other side has driving pressure
                                            If ThreeWayValveCanPassPressure(LegIdx, Leg, Jct) Then
                                                IsReadyToUpdate = -1
                                                Exit For
                                            End If
                                        ElseIf JctObj(Jct).JctType = JunctionTypeEnum.WEIR Then
                                            IsReadyToUpdate = 0
                                        Else
                                            IsReadyToUpdate = -1
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next
                        End If

                        ' These checks can only veto readiness. With special condition 1, only a
                        ' spray junction with more than one pipe or a known-flow junction using
                        ' reference pressure stay eligible.
                        If JctObj(Jct).SpecialConditionSolver = 1 Then
                            If JctObj(Jct).JctType = JunctionTypeEnum.SPRAY And JctObj(Jct).NumberOfPipes > 1 Then
                            ElseIf JctObj(Jct).JctType = JunctionTypeEnum.FLOW_KNOWN Then
                                If JctObj(Jct).JFlowKnown.UseReferencePressure Then
                                Else
                                    IsReadyToUpdate = 0
                                End If
                            Else
                                IsReadyToUpdate = 0
                            End If
                        ElseIf JctObj(Jct).JctType = JunctionTypeEnum.CONTROL_VALVE And Not JctIsPDCV(Jct) Then
                            ' A control valve stays eligible only in model status 6 or 2, or in
                            ' status 3 or 4 when it is not closed by itself and either has failure
                            ' action 0 or always controls.
                            If JctObj(Jct).ModelStatus = 6 Then
                            ElseIf JctObj(Jct).ModelStatus = 2 Then
                            ElseIf JctObj(Jct).ModelStatus = 3 Or JctObj(Jct).ModelStatus = 4 Then
                                If IsObjClosedByItself(ComponentData.objtypesEnum.objtypeJct, JctObj(Jct).Number, JctObj(Jct).JctClosedBy) Then
                                    IsReadyToUpdate = 0
                                ElseIf JctObj(Jct).JControlValve.FailureActionInletSolver = 0 Or JctObj(Jct).JControlValve.AlwaysControl Then
                                Else
                                    IsReadyToUpdate = 0
                                End If
                            Else
                                IsReadyToUpdate = 0
                            End If
                        ElseIf JctObj(Jct).JctType = JunctionTypeEnum.PUMP Then
                            ' A pump passes pressure only in special condition 2 or when
                            ' submerged, and never in model status 5.
                            If Not JctObj(Jct).SpecialConditionSolver = 2 And Not IsSubmergedPump(Jct) Then
                                IsReadyToUpdate = 0
                            ElseIf JctObj(Jct).ModelStatus = 5 Then
                                IsReadyToUpdate = 0
                            End If
                        ElseIf JctObj(Jct).JctType = JunctionTypeEnum.THREE_WAY_VALVE Then
                            ' At a three-way valve, the pipe of the leg touching the valve is
                            ' compared with the valve's second and third pipes. That is the first
                            ' pipe for end 1 and the last pipe for end 2. Special condition 3
                            ' blocks the second pipe, 4 blocks the third, and 1 blocks both.
                            If JctIdx = 1 Then
                                If SolverLegObj(LegIdx).PipeIndex(1) = JctObj(Jct).PipeIndex(2) And (JctObj(Jct).SpecialConditionSolver = 3 Or JctObj(Jct).SpecialConditionSolver = 1) Then
                                    IsReadyToUpdate = 0
                                ElseIf SolverLegObj(LegIdx).PipeIndex(1) = JctObj(Jct).PipeIndex(3) And (JctObj(Jct).SpecialConditionSolver = 4 Or JctObj(Jct).SpecialConditionSolver = 1) Then
                                    IsReadyToUpdate = 0
                                End If
                            Else
                                If SolverLegObj(LegIdx).LastPipeIndex(False) = JctObj(Jct).PipeIndex(2) And (JctObj(Jct).SpecialConditionSolver = 3 Or JctObj(Jct).SpecialConditionSolver = 1) Then
                                    IsReadyToUpdate = 0
                                ElseIf SolverLegObj(LegIdx).LastPipeIndex(False) = JctObj(Jct).PipeIndex(3) And (JctObj(Jct).SpecialConditionSolver = 4 Or JctObj(Jct).SpecialConditionSolver = 1) Then
                                    IsReadyToUpdate = 0
                                End If
                            End If
                        ElseIf JctObj(Jct).JctType = JunctionTypeEnum.RELIEF_VALVE Then
                            If Not JctObj(Jct).SpecialConditionSolver = 2 Then
                                IsReadyToUpdate = 0
                            End If
                        End If
                        ' The Boolean is widened to -1 or 0 for the bitwise And. An end that
                        ' already set the leg is not used a second time.
                        If IsReadyToUpdate And (MinBackingIdx(LegIdx) <> JctIdx) Then

                            ' A weir moves from 8 to 9 or 10 depending on the side first reached.
                            ' It returns to 0 only after the leg on the other side has also been
                            ' processed.
                            If JctObj(Jct).JctType = JunctionTypeEnum.WEIR Then
                                If JctObj(Jct).SolutionStatus = 8 Then
                                    If SolverLegObj(LegIdx).JctIndexAtEndPoint(2) = Jct Then
                                        JctObj(Jct).SolutionStatus = 9
                                    Else
                                        JctObj(Jct).SolutionStatus = 10
                                    End If
                                ElseIf JctObj(Jct).SolutionStatus = 10 Then
                                    If SolverLegObj(LegIdx).JctIndexAtEndPoint(2) = Jct Then
                                        JctObj(Jct).SolutionStatus = 0
                                    End If
                                ElseIf JctObj(Jct).SolutionStatus = 9 Then
                                    If SolverLegObj(LegIdx).JctIndexAtEndPoint(1) = Jct Then
                                        JctObj(Jct).SolutionStatus = 0
                                    End If
                                End If
                            Else
                                JctObj(Jct).SolutionStatus = 0
                            End If

                            SetLegPressures(LegIdx, Jct, JctIdx, IdxJct)
                            ' A leg already set from its other end is now finished. If IdxJct is
                            ' still 0 it is listed and marked done, and IdxJct = -1 then retires
                            ' it below. On a first update only the end is recorded, so the other
                            ' end can still be tried.
                            If MinBackingIdx(LegIdx) > 0 Then
                                If Not IdxJct Then
                                    NumReadyToUpdate += 1
                                    ReadyToUpdate(NumReadyToUpdate) = LegIdx
                                    SolverLegObj(LegIdx).LegDoneStatus = -1
                                End If
                                IdxJct = -1
                            Else
                                MinBackingIdx(LegIdx) = JctIdx
                            End If
                            StillToUpdateLegs = -1
                        End If
                        ' A nonzero IdxJct retires the leg and skips its remaining end.
                        If IdxJct <> 0 Then
                            MinBackingIdx(LegIdx) = -1
                            Exit For
                        End If
                    Next
                End If
            Next
        Loop
        'Update any legs that could not be backed out, because these legs are isolated.
        For LegIdx = 1 To NumSolverLegObjs
            ' Candidates never reached from both ends and not already listed are added, so the
            ' list passed on holds every candidate that did not reach -1 without being marked
            ' done.
            If MinBackingIdx(LegIdx) <> -1 And SolverLegObj(LegIdx).LegDoneStatus <> -1 Then
                NumReadyToUpdate += 1
                ReadyToUpdate(NumReadyToUpdate) = LegIdx
            End If
        Next
        If NumReadyToUpdate > 0 Then SetIsolatedLegsToNoSolution_Arrow(NumReadyToUpdate, ReadyToUpdate)
    End Sub

    'Update the flows for dependent type legs by knowing the flow controlled leg on either end and performing a mass balance
    Private Sub UpdateDependentFlows()
        Dim LegIdx As Integer
        Dim ControlLeg As Integer
        Dim LegsUpdated As Boolean
        Dim NumReadyToUpdate As Integer
        Dim Jct As Integer
        Dim i As Integer
        Dim LegFlowInto As Double
        Dim AssignedOrientation As Integer
        ' TestValue stays True only while every other leg at the junction has a known flow that
        ' can enter the mass balance.
        Dim TestValue As Boolean         'Flag if all legs at junction are known
        Dim LegBackingIdx As Integer
        Dim Leg As Integer
        Dim LegsInJct As Integer

        NumReadyToUpdate = 0
        ' NumReadyToUpdate is used only as a flag here. Leg types 1 to 3 start unresolved and
        ' every other leg counts as resolved.
        For LegIdx = 1 To NumSolverLegObjs
            Select Case SolverLegObj(LegIdx).LegType
                Case 1 To 3
                    SolverLegObj(LegIdx).LegDoneStatus = 0
                    NumReadyToUpdate = -1
                Case Else
                    SolverLegObj(LegIdx).LegDoneStatus = -1
            End Select
        Next
        If NumReadyToUpdate = 0 Then Exit Sub

        'Update dependent legs from their controlling leg
        LegsUpdated = True
        ' This phase repeats until no leg changes, so a chain of direct dependents resolves over
        ' successive sweeps.
        Do While LegsUpdated
            LegsUpdated = False
            For LegIdx = 1 To NumSolverLegObjs
                With SolverLegObj(LegIdx)
                    If (.LegType = SolverLegObject.legtypeEnum.legtypeDependent Or .LegType = SolverLegObject.legtypeEnum.legtypeDependentDirect) And .LegDoneStatus = 0 Then
                        'Find the controlling leg; if last junction is a PRV or first junction is a PSV then
                        'the controlling leg is the other leg at that junction.
                        If JctIsPRV(.LastJctIndex) Then
                            ' These junctions are treated as having exactly two legs. The
                            ' controlling leg is whichever of the first two is not this leg.
                            ControlLeg = JctObj(.LastJctIndex).LegsAtJct(1)
                            If ControlLeg = LegIdx Then ControlLeg = JctObj(.LastJctIndex).LegsAtJct(2)
                        ElseIf JctIsPSV(.FirstJctIndex) Then
                            ControlLeg = JctObj(.FirstJctIndex).LegsAtJct(1)
                            If ControlLeg = LegIdx Then ControlLeg = JctObj(.FirstJctIndex).LegsAtJct(2)
                        ElseIf JctIsControlDischargePressurePump(.LastJctIndex) Then
                            ControlLeg = JctObj(.LastJctIndex).LegsAtJct(1)
                            If ControlLeg = LegIdx Then ControlLeg = JctObj(.LastJctIndex).LegsAtJct(2)
                        ElseIf JctIsControlSuctionPressurePump(.FirstJctIndex) Then
                            ControlLeg = JctObj(.FirstJctIndex).LegsAtJct(1)
                            If ControlLeg = LegIdx Then ControlLeg = JctObj(.FirstJctIndex).LegsAtJct(2)
                        Else
                            ControlLeg = 0
                        End If

                        If ControlLeg > 0 Then
                            ' Not binds tighter than And, and And tighter than Or. Flow is copied
                            ' unless the controlling leg is a direct dependent that is still
                            ' unresolved.
                            If Not SolverLegObj(ControlLeg).LegType = SolverLegObject.legtypeEnum.legtypeDependentDirect Or SolverLegObj(ControlLeg).LegType = SolverLegObject.legtypeEnum.legtypeDependentDirect And SolverLegObj(ControlLeg).LegDoneStatus = -1 Then
                                .FlowLeg = SolverLegObj(ControlLeg).FlowLeg
                                .LegDoneStatus = -1
                                LegsUpdated = True
                            End If
                        End If
                    End If

                End With
            Next
        Loop

        'Update all remaining indirect dependent legs by a mass balance.
        LegsUpdated = True
        ' Indirect dependent legs are resolved after all direct copying. Each sweep may enable the
        ' mass balance at a neighbouring junction, so the sweeps repeat until nothing changes.
        Do While LegsUpdated
            LegsUpdated = False
            For LegIdx = 1 To NumSolverLegObjs
                With SolverLegObj(LegIdx)
                    If .LegType = SolverLegObject.legtypeEnum.legtypeDependentIndirect And .LegDoneStatus = 0 Then
                        'Loop over both junctions at ends of leg
                        For i = 1 To 2
                            Jct = .JctIndexAtEndPoint(i)
                            TestValue = True
                            With JctObj(Jct)
                                ' The balance is never taken at these junction types. Types 16 and
                                ' 26 are excluded only in special condition 0.
                                If .JctType = 16 And .SpecialCondition = 0 Then
                                    TestValue = False
                                ElseIf .JctType = 2 Then
                                    TestValue = False
                                ElseIf .JctType = 4 Then
                                    TestValue = False
                                ElseIf .JctType = 26 And .SpecialCondition = 0 Then
                                    TestValue = False
                                End If
                            End With
                            'Make sure all legs attached have been solved for flow
                            If TestValue Then
                                ' A branch with an external flow starts the balance with that
                                ' flow; every other junction starts at 0.
                                If JctObj(Jct).JctType = JunctionTypeEnum.BRANCH And Not JctObj(Jct).FlowJct = 0 Then
                                    LegFlowInto = JctObj(Jct).FlowJct
                                Else
                                    LegFlowInto = 0
                                End If
                                AssignedOrientation = 1
                                LegsInJct = JctObj(Jct).NumLegsAtJct
                                For LegBackingIdx = 1 To LegsInJct
                                    Leg = JctObj(Jct).LegsAtJct(LegBackingIdx)
                                    If LegIdx = Leg Then
                                        ' This leg's own orientation is the sign of its signed
                                        ' entry at the junction, and it decides the sign of the
                                        ' result.
                                        AssignedOrientation = Math.Sign(JctObj(Jct).LegsAtJctSigned(LegBackingIdx))
                                    ElseIf SolverLegObj(Leg).LegDoneStatus = -1 Then
                                        ' Another leg enters the balance only if it is resolved,
                                        ' its type is at least 2 and not topping, and the junction
                                        ' is not a PRV or PSV and has pump control state 4 or
                                        ' less. Any other leg aborts the balance at this end.
                                        If SolverLegObj(Leg).LegType >= 2 And Not SolverLegObj(Leg).LegType = SolverLegObject.legtypeEnum.legtypeTopping And (Not JctIsPRV(Jct) And Not JctIsPSV(Jct) And PumpCtrlState(Jct) <= 4) Then
                                            LegFlowInto = LegFlowInto + SolverLegObj(Leg).FlowLeg * Math.Sign(JctObj(Jct).LegsAtJctSigned(LegBackingIdx))
                                        Else
                                            TestValue = False
                                            Exit For
                                        End If
                                    Else
                                        TestValue = False
                                        Exit For
                                    End If
                                Next
                                If TestValue Then
                                    'All legs have been set so update the unknown pressure dependent leg
                                    .FlowLeg = LegFlowInto * -AssignedOrientation
                                    .LegDoneStatus = -1
                                    LegsUpdated = True
                                    Exit For 'next Leg
                                End If
                            End If
                        Next
                    End If
                End With
            Next
        Loop
    End Sub

End Module
