' Fills an array with one pipe result, chosen by OutType, taken either from the live pipe objects
' in PipeObj or from values already stored in a results file. A prologue first settles the time
' step and whether the file is read, then chooses the range of entries to fill. Each Select Case
' branch works out a unit factor or conversion once, then loops over the range. For every entry it
' asks GetPipeIndexOrValueFromOutFile for either a live pipe number k or a stored value sout. Live
' values are computed from pipe state and property routines, while stored values are only rescaled
' or passed through. Values at or below the GetSpecialOutputFlags() threshold act as markers and
' are usually copied unscaled. The mass-flow branch calls this same routine for outputs 177 and
' 178, filling the shared STPOutputArray and NormOutputArray before its own loop.
Option Strict Off
Option Explicit On

Partial Module SolveMod

    ''' <summary>
    ''' TempArray receives results only at positions StartIndex to EndIndex, so it must already be
    ''' dimensioned at least that far; entries outside the range keep what they had. Units names the
    ''' target units and only matters when ConvertUnits is True. TimeStep and UseOutputFile are
    ''' ByVal, so the prologue's changes to them stay inside this call. GetTrueInput is read only by
    ''' the area branch, 104.
    ''' </summary>
    Friend Sub GetPipeOutputVars(ByRef TempArray() As Double, ByRef OutType As Integer, ByRef Units As String,
                                     ByRef Index As Integer, Optional ByRef GetTrueInput As Boolean = False,
                                     Optional ByRef ConvertUnits As Boolean = True, Optional ByVal TimeStep As Integer = -1,
                                     Optional ByVal UseOutputFile As Boolean = False)
        Dim i As Integer
        ' TempSingle serves as a branch-wide unit factor in some branches and as a per-pipe value
        ' in others, such as the pressure and temperature branches. Because it is Single, a factor
        ' or value stored in it keeps only single precision before it is combined into the Double
        ' results.
        Dim TempSingle, FT, LR, H, TempSingle2 As Single
        Dim HC_InP, f As Double
        Dim sout As Double
        ' grad receives the per-point fluid masses that branch 174 sums.
        Dim grad() As Single
        Dim Rate As Double
        Dim k As Integer
        ' j and k2 are Double scratch values reused for pairs of end values, such as inlet and
        ' outlet pressures, viscosities, sonic speeds and temperatures, before they are averaged
        ' or subtracted.
        Dim j, k2 As Double
        Dim p, pc As Pipe_Cls
        ' For the steady and TransientWH analysis types, a file read keeps a time step only in the
        ' whole-list case. With Index = -1 and UseOutputFile set, TimeStep becomes 0; every other
        ' combination sets it to -1, so any step the caller passed is discarded.
        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Or FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
            If Index = -1 Then
                If UseOutputFile Then
                    TimeStep = 0
                Else
                    TimeStep = -1
                End If
            Else
                TimeStep = -1
            End If
        Else
            ' For the other analysis types, a caller that wants file values but names no step gets
            ' the step currently selected on FORMOutput.
            If TimeStep = -1 And UseOutputFile Then
                TimeStep = FORMOutput.CurrentStep
            End If
            ' Any non-negative step forces the file path. For example, TimeStep = 5 with
            ' UseOutputFile False still reads stored results for step 5, because UseOutputFile is
            ' switched on here.
            If TimeStep >= 0 Then UseOutputFile = True
        End If
        Dim StartIndex, EndIndex As Integer
        ' A positive Index fills that one slot, so Index = 3 gives StartIndex = EndIndex = 3.
        ' Index = -1 fills 1 to MSPipeOutput.NumItems. Zero and any other negative value fill 1 to
        ' MaxPipeIndex.
        If Index > 0 Then
            StartIndex = Index
            EndIndex = Index
        ElseIf Index = -1 Then
            StartIndex = 1
            EndIndex = MSPipeOutput.NumItems
        Else
            StartIndex = 1
            EndIndex = MaxPipeIndex
        End If

        ' With conversion off, the branches that multiply by TempSingle as a factor multiply by
        ' this 1 and so return raw internal values. Their own factor assignments are skipped
        ' because they are guarded by ConvertUnits.
        If Not ConvertUnits Then TempSingle = 1
        Select Case OutType

            ' Volumetric flow is the solver-reduced cross-section area times the velocity at index
            ' 1. The same index pattern (1 for the first point, 2 for the end point, 0 for the
            ' mid-point) recurs in the velocity, enthalpy, density, viscosity and temperature
            ' branches below.
            Case 1 ' Volumetric flow (velocity * area)
                If ConvertUnits Then TempSingle = Convert_From_CFS(Units)

                For i = StartIndex To EndIndex
                    ' The same lookup opens every loop. A k greater than zero means a live pipe to
                    ' compute from. Otherwise sout holds the stored value for entry i, and this
                    ' branch applies the same factor to it. A few branches pass a different item
                    ' number here to read a related stored quantity.
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        p = PipeObj(k)
                        TempArray(i) = TempSingle * PipeObj(k).Area(diaChangeEnum.diaSolverReduced) * VelocityInPipe(k, 1)
                    Else
                        ' Stored flow is assumed to be in the same internal units as the live
                        ' product, so one factor serves both paths.
                        TempArray(i) = TempSingle * sout
                    End If
                Next

            Case 2   ' volumetric flow at end point (velocity * area)
                If ConvertUnits Then TempSingle = Convert_From_CFS(Units)

                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        p = PipeObj(k)
                        TempArray(i) = TempSingle * PipeObj(k).Area(diaChangeEnum.diaSolverReduced) * VelocityInPipe(k, 2)
                    Else
                        TempArray(i) = TempSingle * sout
                    End If
                Next

            Case 3   ' volumetric flow at mid-point (velocity * area)
                If ConvertUnits Then TempSingle = Convert_From_CFS(Units)

                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        p = PipeObj(k)
                        TempArray(i) = TempSingle * PipeObj(k).Area(diaChangeEnum.diaSolverReduced) * VelocityInPipe(k, 0)
                    Else
                        TempArray(i) = TempSingle * sout
                    End If
                Next

            ' Standard or normal volumetric units need reference densities. Before the loop, this
            ' routine therefore calls itself for outputs 177 and 178 with conversion off and units
            ' "None", filling STPOutputArray and NormOutputArray in the same index layout. Those
            ' nested calls select other branches, so they do not re-enter this one.
            Case 4   ' Mass flow
                If ConvertUnits Then TempSingle = Convert_from_lbm_s(Units)
                If ConvertUnits Then
                    If IsStdNormFlow(Units) Then ' 180608
                        If Index >= 0 Then
                            ' The shared arrays are resized with Preserve: to MaxPipeIndex when
                            ' Index is 0 or above, and otherwise to MSPipeOutput.NumItems.
                            ReDim Preserve STPOutputArray(MaxPipeIndex)
                            GetPipeOutputVars(STPOutputArray, 177, "None", Index, False, False)
                            ReDim Preserve NormOutputArray(MaxPipeIndex)
                            GetPipeOutputVars(NormOutputArray, 178, "None", Index, False, False)
                        Else
                            ReDim Preserve STPOutputArray(MSPipeOutput.NumItems)
                            GetPipeOutputVars(STPOutputArray, 177, "None", Index, False, False)
                            ReDim Preserve NormOutputArray(MSPipeOutput.NumItems)
                            GetPipeOutputVars(NormOutputArray, 178, "None", Index, False, False)
                        End If
                    End If
                End If

                For i = StartIndex To EndIndex
                    ' Live mass flow is OutputFlowPipe times the factor, so its sign follows the
                    ' flow direction.
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        If ConvertUnits Then
                            ' For a live pipe in standard or normal units, the factor is
                            ' recomputed per pipe by passing k, since each pipe has its own
                            ' reference density. Other mass units keep the single factor set above
                            ' the loop.
                            If IsStdNormFlow(Units) Then TempSingle = Convert_from_lbm_s(Units, k)
                        End If
                        TempArray(i) = TempSingle * PipeObj(k).OutputFlowPipe
                    Else
                        ' For stored values, the reference densities come from entry i of the two
                        ' arrays filled above. They are passed to Convert_from_lbm_s with -1 in
                        ' place of a pipe number.
                        If OutputData.MultiScenDisplay = 1 AndAlso IsStdNormFlow(Units) Then ' 180710  '180629
                            TempSingle = Convert_from_lbm_s(Units, -1, STPOutputArray(i), NormOutputArray(i))
                            TempArray(i) = TempSingle * sout
                        Else
                            If ConvertUnits Then '180618
                                If IsStdNormFlow(Units) Then
                                    TempSingle = Convert_from_lbm_s(Units, -1, STPOutputArray(i), NormOutputArray(i))
                                    TempArray(i) = TempSingle * sout
                                Else ' 180618
                                    TempArray(i) = TempSingle * sout '180618
                                End If ' 180618
                            Else
                                TempArray(i) = TempSingle * sout 'OK
                            End If
                        End If
                    End If
                Next

            Case 5   ' Velocity
                ' Velocity branches scale linearly by the feet-per-second factor, so live and
                ' stored values are treated alike.
                If ConvertUnits Then TempSingle = Convert_From_FPS(Units)

                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = TempSingle * VelocityInPipe(k, 1)
                    Else
                        TempArray(i) = TempSingle * sout
                    End If
                Next

            Case 6  'Velocity at end point
                If ConvertUnits Then TempSingle = Convert_From_FPS(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = TempSingle * VelocityInPipe(k, 2)
                    Else
                        TempArray(i) = TempSingle * sout
                    End If
                Next

            Case 7
                If ConvertUnits Then TempSingle = Convert_From_FPS(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = TempSingle * VelocityInPipe(k, 0)
                    Else
                        TempArray(i) = TempSingle * sout
                    End If
                Next

            ' These six pressures map to MaxMinPipePress selectors 1 to 6 through OutType - 7. For
            ' example, OutType 8 asks for selector 1 and OutType 13 for selector 6.
            Case 8, 9, 10, 11, 12, 13
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempSingle = MaxMinPipePress(k, OutType - 7, False, False, False)
                    Else
                        TempSingle = sout
                    End If
                    ' When the target units are not absolute, the ambient pressure at end 1 is
                    ' handed to ConvertPressure as its fourth argument. It comes from the live
                    ' pipe, or from stored item 157 when reading a file. Absolute units pass 0
                    ' instead.
                    If ConvertUnits Then
                        If Not IsPressAbsolute(Units) Then
                            If k > 0 Then
                                TempSingle2 = GetPAmbientAt(PressureAmbientLocationEnum.UsePipeIndex, k, 1)
                            Else
                                ' This second lookup writes the ambient value straight into
                                ' TempSingle2. It also overwrites k, which is not used again in
                                ' this iteration.
                                GetPipeIndexOrValueFromOutFile(Index, i, 157, TimeStep, UseOutputFile, k, TempSingle2)
                            End If
                        Else
                            TempSingle2 = 0
                        End If
                        ' The value is converted from internal units, marked by the empty source
                        ' string, so each entry gets its own ambient argument rather than a shared
                        ' factor.
                        TempArray(i) = ConvertPressure(TempSingle, "", Units, TempSingle2)
                    Else
                        TempArray(i) = TempSingle
                    End If
                Next

            ' Like the branch above, except that OutType - 7 works out to selector 7 and the
            ' ambient value is taken at end 2. That value comes from the live pipe or from stored
            ' item 158.
            Case 14 ' internal end point pressure 1
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempSingle = MaxMinPipePress(k, OutType - 7, False, False, False)
                    Else
                        TempSingle = sout
                    End If
                    If ConvertUnits Then
                        If Not IsPressAbsolute(Units) Then
                            If k > 0 Then
                                TempSingle2 = GetPAmbientAt(PressureAmbientLocationEnum.UsePipeIndex, k, 2)
                            Else
                                GetPipeIndexOrValueFromOutFile(Index, i, 158, TimeStep, UseOutputFile, k, TempSingle2)
                            End If
                        Else
                            TempSingle2 = 0
                        End If
                        TempArray(i) = ConvertPressure(TempSingle, "", Units, TempSingle2)
                    Else
                        TempArray(i) = TempSingle
                    End If
                Next

            ' The minimum and maximum pipe pressures use selectors 7 and 8 and are converted with
            ' no ambient argument.
            Case 15 ' minimum pipe pressure
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempSingle = MaxMinPipePress(k, 7, False, False, False)
                    Else
                        TempSingle = sout
                    End If
                    If ConvertUnits Then
                        TempArray(i) = ConvertPressure(TempSingle, "", Units)
                    Else
                        TempArray(i) = TempSingle
                    End If
                Next

            Case 16 ' maximum pipe pressure
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempSingle = MaxMinPipePress(k, 8, False, False, False)
                    Else
                        TempSingle = sout
                    End If
                    If ConvertUnits Then
                        TempArray(i) = ConvertPressure(TempSingle, "", Units)
                    Else
                        TempArray(i) = TempSingle
                    End If
                Next

            ' Outputs 160 and 161 read selectors 5 and 6 with the fourth MaxMinPipePress argument
            ' set to True. The result is stored without any unit conversion.
            Case 160
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempSingle = MaxMinPipePress(k, 5, False, True, False)
                    Else
                        TempSingle = sout
                    End If
                    TempArray(i) = TempSingle
                Next

            Case 161
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempSingle = MaxMinPipePress(k, 6, False, True, False)
                    Else
                        TempSingle = sout
                    End If
                    TempArray(i) = TempSingle
                Next

            ' The factor is the size of one psid in the target units, so differential pressures
            ' scale linearly with no ambient offset. The live value is internal item 10 used as it
            ' is. The friction, gravity, loss, momentum and hydraulic branches below negate their
            ' internal items.
            Case 17 ' delta p
                If ConvertUnits Then TempSingle = ConvertPressure(1, "psid", Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempSingle2 = GetPipeInternalOutputVar(k, 10)  ' delta_p
                        TempArray(i) = TempSingle * TempSingle2
                    Else
                        TempArray(i) = TempSingle * sout
                    End If
                Next

            Case 18 ' delta p friction
                ' This factor comes from ConvertPressure with an empty source unit instead of
                ' "psid". Internal item 18 is negated before scaling.
                If ConvertUnits Then TempSingle = ConvertPressure(1, "", Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempSingle2 = -GetPipeInternalOutputVar(k, 18)  ' delta_p friction
                        TempArray(i) = TempSingle * TempSingle2
                    Else
                        TempArray(i) = TempSingle * sout
                    End If
                Next
            Case 19 ' delta p gravity
                If ConvertUnits Then TempSingle = ConvertPressure(1, "", Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempSingle2 = -GetPipeInternalOutputVar(k, 19)  ' delta_p gravity
                        TempArray(i) = TempSingle * TempSingle2
                    Else
                        TempArray(i) = TempSingle * sout
                    End If
                Next
            Case 20 ' Pressure loss/100 ft of length
                ' Internal item 47 is negated and scaled as a differential pressure. No division
                ' by length happens in this branch.
                If ConvertUnits Then TempSingle = ConvertPressure(1, "psid", Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempSingle2 = -GetPipeInternalOutputVar(k, 47)
                        TempArray(i) = TempSingle * TempSingle2
                    Else
                        TempArray(i) = TempSingle * sout
                    End If
                Next
            Case 21 ' delta p momentum
                If ConvertUnits Then TempSingle = ConvertPressure(1, "psid", Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempSingle2 = -GetPipeInternalOutputVar(k, 21)  ' delta_p momentum
                        TempArray(i) = TempSingle * TempSingle2
                    Else
                        TempArray(i) = TempSingle * sout
                    End If
                Next
            Case 142 ' delta_p_hydraulic
                If ConvertUnits Then TempSingle = ConvertPressure(1, "", Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempSingle2 = -GetPipeInternalOutputVar(k, 142)  ' delta_p hydraulic
                        TempArray(i) = TempSingle * TempSingle2
                    Else
                        TempArray(i) = TempSingle * sout
                    End If
                Next

            ' The inlet and outlet pressures come from selectors 3 and 4. Their difference is
            ' formed only when both lie above the special-flag threshold; otherwise flag 4 takes
            ' its place. For example, 120 and 100 give 20 before scaling.
            Case 22 '100*10*Delta p/Length 'delta_p heat transfer
                If ConvertUnits Then TempSingle = ConvertPressure(1, "psid", Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        j = MaxMinPipePress(k, 3, False, False, False)
                        k2 = MaxMinPipePress(k, 4, False, False, False)
                        If j > GetSpecialOutputFlags() And k2 > GetSpecialOutputFlags() Then
                            TempSingle2 = j - k2
                        Else
                            TempSingle2 = GetSpecialOutputFlags(4)
                        End If
                        TempArray(i) = TempSingle * TempSingle2
                    Else
                        TempArray(i) = TempSingle * sout
                    End If
                Next

            ' The same guarded difference divided by total length gives a gradient. For example,
            ' 120 and 100 over 50 ft give 0.4 per foot before the psia-per-foot factor is applied.
            Case 23
                If ConvertUnits Then TempSingle = Convert_From_psiaPerFt(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        j = MaxMinPipePress(k, 3, False, False, False)
                        k2 = MaxMinPipePress(k, 4, False, False, False)
                        If j > GetSpecialOutputFlags() And k2 > GetSpecialOutputFlags() Then
                            TempSingle2 = (j - k2) / PipeObj(k).LengthTotalFeet
                        Else
                            TempSingle2 = GetSpecialOutputFlags(4)
                        End If
                        TempArray(i) = TempSingle * TempSingle2
                    Else
                        TempArray(i) = TempSingle * sout
                    End If
                Next

            ' Internal item 24 is negated and then divided by total length. For example, an
            ' internal -5 over 50 ft yields 0.1 per foot before conversion.
            Case 24  ' Delta p heat transfer / ft
                If ConvertUnits Then TempSingle = Convert_From_psiaPerFt(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempSingle2 = -GetPipeInternalOutputVar(k, 24)  ' delta_p heat transfer
                        TempArray(i) = TempSingle * TempSingle2 / PipeObj(k).LengthTotalFeet
                    Else
                        TempArray(i) = TempSingle * sout
                    End If
                Next

            Case 25 ' Pressure loss/100 ft of length
                ' The momentum item 21 is treated the same way: negated, divided by length and
                ' scaled with the per-foot factor.
                If ConvertUnits Then TempSingle = Convert_From_psiaPerFt(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempSingle2 = -GetPipeInternalOutputVar(k, 21)
                        TempArray(i) = TempSingle * TempSingle2 / PipeObj(k).LengthTotalFeet
                    Else
                        TempArray(i) = TempSingle * sout
                    End If
                Next
            ' Temperature branches call ConvertTemperature rather than multiplying by a factor,
            ' because temperature scales carry offsets. For live pipes, solution status 8 or 10
            ' replaces an inlet value with flag 4. Outlet branches test 8 or 9, and the mid-point
            ' and average branches test 8, 9 or 10.
            Case 32 ' Temperature
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        If PipeObj(k).SolutionStatus = 8 Or PipeObj(k).SolutionStatus = 10 Then
                            TempSingle = GetSpecialOutputFlags(4)
                        Else
                            TempSingle = TemperatureStaticInPipe(k, 1)
                        End If
                    Else
                        TempSingle = sout
                    End If
                    If ConvertUnits Then
                        TempArray(i) = ConvertTemperature(TempSingle, "", Units)
                    Else
                        TempArray(i) = TempSingle
                    End If
                Next
            Case 33 ' Temperature
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        If PipeObj(k).SolutionStatus = 8 Or PipeObj(k).SolutionStatus = 9 Then
                            TempSingle = GetSpecialOutputFlags(4)
                        Else
                            TempSingle = TemperatureStaticInPipe(k, 2)
                        End If
                    Else
                        TempSingle = sout
                    End If
                    If ConvertUnits Then
                        TempArray(i) = ConvertTemperature(TempSingle, "", Units)
                    Else
                        TempArray(i) = TempSingle
                    End If
                Next
            ' The mid-point static temperature uses index 0 and the widest status test.
            Case 34
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        If PipeObj(k).SolutionStatus = 8 Or PipeObj(k).SolutionStatus = 10 Or PipeObj(k).SolutionStatus = 9 Then
                            TempSingle = GetSpecialOutputFlags(4)
                        Else
                            TempSingle = TemperatureStaticInPipe(k, 0)
                        End If
                    Else
                        TempSingle = sout
                    End If
                    If ConvertUnits Then
                        TempArray(i) = ConvertTemperature(TempSingle, "", Units)
                    Else
                        TempArray(i) = TempSingle
                    End If
                Next
            ' Stagnation temperatures come from OutputTemperatureStag: index 1 for the inlet and
            ' index 2 for the outlet.
            Case 35
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        If PipeObj(k).SolutionStatus = 8 Or PipeObj(k).SolutionStatus = 10 Then
                            TempSingle = GetSpecialOutputFlags(4)
                        Else
                            TempSingle = PipeObj(k).OutputTemperatureStag(1)
                        End If
                    Else
                        TempSingle = sout
                    End If
                    If ConvertUnits Then
                        TempArray(i) = ConvertTemperature(TempSingle, "", Units)
                    Else
                        TempArray(i) = TempSingle
                    End If
                Next

            Case 36
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        If PipeObj(k).SolutionStatus = 8 Or PipeObj(k).SolutionStatus = 9 Then
                            TempSingle = GetSpecialOutputFlags(4)
                        Else
                            TempSingle = PipeObj(k).OutputTemperatureStag(2)
                        End If
                    Else
                        TempSingle = sout
                    End If
                    If ConvertUnits Then
                        TempArray(i) = ConvertTemperature(TempSingle, "", Units)
                    Else
                        TempArray(i) = TempSingle
                    End If
                Next
            Case 37 ' AVERAGE STAGNATION temperature
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        If PipeObj(k).SolutionStatus = 8 Or PipeObj(k).SolutionStatus = 10 Or PipeObj(k).SolutionStatus = 9 Then
                            TempSingle = GetSpecialOutputFlags(4)
                        Else
                            ' The average is the arithmetic mean of the two ends. For example, 560
                            ' and 540 give 550 before conversion.
                            TempSingle = 0.5 * (PipeObj(k).OutputTemperatureStag(1) + PipeObj(k).OutputTemperatureStag(2))
                        End If
                    Else
                        TempSingle = sout
                    End If
                    If ConvertUnits Then
                        TempArray(i) = ConvertTemperature(TempSingle, "", Units)
                    Else
                        TempArray(i) = TempSingle
                    End If
                Next
            Case 38 ' Delta T
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        With PipeObj(k)
                            'the standard return will convert units to F or C so the difference is computed
                            If ConvertUnits Then
                                ' Each end is converted on its own and then subtracted, so the
                                ' scale offset cancels out. For example, 560 and 540 give 20 in a
                                ' Fahrenheit setting, and about 11.1 in Celsius (37.96 minus
                                ' 26.85).
                                TempSingle2 = ConvertTemperature(.OutputTemperatureStag(2), "", Units)
                                TempArray(i) = ConvertTemperature(.OutputTemperatureStag(1), "", Units) - TempSingle2
                            Else
                                TempArray(i) = .OutputTemperatureStag(1) - .OutputTemperatureStag(2)
                            End If
                        End With
                    Else
                        'just return the output regardless of the current units setting..it should be in consistent units
                        If ConvertUnits Then TempSingle = Convert_From_DeltaRankine(Units)
                        ' A stored value is already a difference, so it is scaled by the
                        ' offset-free factor from Convert_From_DeltaRankine instead of going
                        ' through ConvertTemperature.
                        TempArray(i) = TempSingle * sout
                    End If
                Next
            ' This branch matches output 38 but differences the static end temperatures instead of
            ' the stagnation ones.
            Case 152 ' Delta T
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        With PipeObj(k)
                            'the standard return will convert units to F or C so the difference is computed
                            If ConvertUnits Then
                                TempSingle2 = ConvertTemperature(.OutputTemperatureStatic(2), "", Units)
                                TempArray(i) = ConvertTemperature(.OutputTemperatureStatic(1), "", Units) - TempSingle2
                            Else
                                TempArray(i) = .OutputTemperatureStatic(1) - .OutputTemperatureStatic(2)
                            End If
                        End With
                    Else
                        'just return the output regardless of the current units setting..it should be in consistent units
                        If ConvertUnits Then TempSingle = Convert_From_DeltaRankine(Units)
                        TempArray(i) = TempSingle * sout
                    End If
                Next

            Case 39 ' Enthalpy(energy)
                ' Enthalpies scale linearly, so one factor per branch covers both the live and
                ' stored paths. The points follow the 1, 2, 0 index pattern.
                If ConvertUnits Then TempSingle = Convert_From_Btu_p_lbm(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = TempSingle * EnthalpyInPipe(k, 1)
                    Else
                        TempArray(i) = TempSingle * sout
                    End If
                Next

            Case 40 ' Enthalpy(energy) at end point
                If ConvertUnits Then TempSingle = Convert_From_Btu_p_lbm(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = TempSingle * EnthalpyInPipe(k, 2)
                    Else
                        TempArray(i) = TempSingle * sout
                    End If
                Next

            Case 41 'enthalpy at mid pipe
                If ConvertUnits Then TempSingle = Convert_From_Btu_p_lbm(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = TempSingle * EnthalpyInPipe(k, 0)
                    Else
                        TempArray(i) = TempSingle * sout
                    End If
                Next

            Case 42
                If ConvertUnits Then TempSingle = Convert_From_Btu_p_lbm(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        ' Outputs 42 and 43 use the stagnation enthalpy at ends 1 and 2, and
                        ' output 44 averages the two.
                        TempArray(i) = TempSingle * PipeObj(k).OutputEnthalpyStag(1)
                    Else
                        TempArray(i) = TempSingle * sout
                    End If
                Next

            Case 43
                If ConvertUnits Then TempSingle = Convert_From_Btu_p_lbm(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = TempSingle * PipeObj(k).OutputEnthalpyStag(2)
                    Else
                        TempArray(i) = TempSingle * sout
                    End If
                Next

            Case 44
                If ConvertUnits Then TempSingle = Convert_From_Btu_p_lbm(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = TempSingle * 0.5 * (PipeObj(k).OutputEnthalpyStag(1) + PipeObj(k).OutputEnthalpyStag(2))
                    Else
                        TempArray(i) = TempSingle * sout
                    End If
                Next

            Case 45

                If ConvertUnits Then TempSingle = Convert_From_Btu_p_lbm(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        ' These two lines yield the factor times (end 1 minus end 2). For example,
                        ' 1200 and 1150 give 50 before conversion, which is positive when enthalpy
                        ' falls from end 1 to end 2.
                        TempArray(i) = TempSingle * (PipeObj(k).OutputEnthalpyStag(2) - PipeObj(k).OutputEnthalpyStag(1))
                        TempArray(i) = -TempArray(i)
                    Else
                        TempArray(i) = TempSingle * sout
                    End If
                Next

            Case 50

                ' Outputs 50 to 52 are static densities at indices 1, 2 and 0; outputs 53 to 55
                ' give the stagnation density at the same points.
                If ConvertUnits Then TempSingle = Convert_From_lbm_ft3(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = TempSingle * DensityStaticInPipe(k, 1)
                    Else
                        TempArray(i) = TempSingle * sout
                    End If
                Next

            Case 51

                If ConvertUnits Then TempSingle = Convert_From_lbm_ft3(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = TempSingle * DensityStaticInPipe(k, 2)
                    Else
                        TempArray(i) = TempSingle * sout
                    End If
                Next

            Case 52

                If ConvertUnits Then TempSingle = Convert_From_lbm_ft3(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = TempSingle * DensityStaticInPipe(k, 0)
                    Else
                        TempArray(i) = TempSingle * sout
                    End If
                Next
            Case 53

                If ConvertUnits Then TempSingle = Convert_From_lbm_ft3(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = TempSingle * DensityStagnationInPipe(k, 1)
                    Else
                        TempArray(i) = TempSingle * sout
                    End If
                Next

            Case 54
                If ConvertUnits Then TempSingle = Convert_From_lbm_ft3(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = TempSingle * DensityStagnationInPipe(k, 2)
                    Else
                        TempArray(i) = TempSingle * sout
                    End If
                Next
            Case 55
                If ConvertUnits Then TempSingle = Convert_From_lbm_ft3(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = TempSingle * DensityStagnationInPipe(k, 0)
                    Else
                        TempArray(i) = TempSingle * sout
                    End If
                Next
            Case 59 ' viscosity inlet point
                ' Viscosity is evaluated by mu at the static temperature and pressure of the
                ' chosen end.
                If ConvertUnits Then TempSingle = Convert_From_lbm_p_sec_ft(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = TempSingle * (mu(k, TemperatureStaticInPipe(k, 1), PressureStaticInPipe(k, 1)))
                    Else
                        TempArray(i) = TempSingle * sout
                    End If
                Next
            Case 60 ' viscosity outlet pont
                If ConvertUnits Then TempSingle = Convert_From_lbm_p_sec_ft(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = TempSingle * (mu(k, TemperatureStaticInPipe(k, 2), PressureStaticInPipe(k, 2)))
                    Else
                        TempArray(i) = TempSingle * sout
                    End If
                Next
            Case 61
                If ConvertUnits Then TempSingle = Convert_From_lbm_p_sec_ft(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        j = mu(k, TemperatureStaticInPipe(k, 1), PressureStaticInPipe(k, 1))
                        k2 = mu(k, TemperatureStaticInPipe(k, 2), PressureStaticInPipe(k, 2))
                        ' The average viscosity is the mean of the two end evaluations, not an
                        ' evaluation at the mid-point state.
                        TempArray(i) = TempSingle * 0.5 * (j + k2)
                    Else
                        TempArray(i) = TempSingle * sout
                    End If
                Next
            Case 62 ' thermal conductivity inlet
                If ConvertUnits Then TempSingle = Convert_From_Btu_p_hr_ft_R(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        ' When no heat transfer is modeled, a live pipe gets flag 3, which is
                        ' stored without scaling.
                        If IsHeatTransferModeled() Then
                            TempArray(i) = TempSingle * kt(k, TemperatureStaticInPipe(k, 1), PressureStaticInPipe(k, 1))
                        Else
                            TempArray(i) = GetSpecialOutputFlags(3)
                        End If
                    Else
                        ' Stored values above the threshold are scaled. Values at or below it are
                        ' markers and are copied unchanged, so no marker is multiplied by the
                        ' factor on this line.
                        If sout > GetSpecialOutputFlags() Then TempArray(i) = TempSingle * sout Else TempArray(i) = sout
                    End If
                Next
            Case 63 'thermal conductivity outlet
                If ConvertUnits Then TempSingle = Convert_From_Btu_p_hr_ft_R(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        If IsHeatTransferModeled() Then
                            TempArray(i) = TempSingle * kt(k, TemperatureStaticInPipe(k, 2), PressureStaticInPipe(k, 2))
                        Else
                            TempArray(i) = GetSpecialOutputFlags(3)
                        End If
                    Else
                        If sout > GetSpecialOutputFlags() Then TempArray(i) = TempSingle * sout Else TempArray(i) = sout
                    End If
                Next
            Case 64
                If ConvertUnits Then TempSingle = Convert_From_Btu_p_hr_ft_R(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        If IsHeatTransferModeled() Then
                            TempArray(i) = TempSingle * kt(k, TemperatureStaticInPipe(k, 0), PressureStaticInPipe(k, 0))
                        Else
                            TempArray(i) = GetSpecialOutputFlags(3)
                        End If
                    Else
                        If sout > GetSpecialOutputFlags() Then TempArray(i) = TempSingle * sout Else TempArray(i) = sout
                    End If
                Next
            Case 65 ' specific heat inlet
                If ConvertUnits Then TempSingle = Convert_From_Btu_p_lbm_R(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then '180629
                        If IsHeatTransferModeled() Then
                            ' Specific heat is CP_Arrow evaluated at the static state of the
                            ' chosen point, and the outlet and centerline branches follow the same
                            ' 2 and 0 indices.
                            TempArray(i) = TempSingle * CP_Arrow(k, TemperatureStaticInPipe(k, 1), PressureStaticInPipe(k, 1))
                        Else
                            TempArray(i) = GetSpecialOutputFlags(3)
                        End If
                    Else
                        If sout > GetSpecialOutputFlags() Then TempArray(i) = TempSingle * sout Else TempArray(i) = sout
                    End If
                Next
            Case 66 ' specific heat outlet
                If ConvertUnits Then TempSingle = Convert_From_Btu_p_lbm_R(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        If IsHeatTransferModeled() Then
                            TempArray(i) = TempSingle * CP_Arrow(k, TemperatureStaticInPipe(k, 2), PressureStaticInPipe(k, 2))
                        Else
                            TempArray(i) = GetSpecialOutputFlags(3)
                        End If
                    Else
                        If sout > GetSpecialOutputFlags() Then TempArray(i) = TempSingle * sout Else TempArray(i) = sout
                    End If
                Next
            Case 67 ' specific heat centerline
                If ConvertUnits Then TempSingle = Convert_From_Btu_p_lbm_R(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        If IsHeatTransferModeled() Then
                            TempArray(i) = TempSingle * CP_Arrow(k, TemperatureStaticInPipe(k, 0), PressureStaticInPipe(k, 0))
                        Else
                            TempArray(i) = GetSpecialOutputFlags(3)
                        End If
                    Else
                        If sout > GetSpecialOutputFlags() Then TempArray(i) = TempSingle * sout Else TempArray(i) = sout
                    End If
                Next
            Case 68, 69 ' Heat transferred to or from the pipe
                If ConvertUnits Then TempSingle = Convert_From_Btu_p_s(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        If IsHeatTransferModeled() Then
                            ' Outputs 68 and 69 both report the same whole-pipe rate from
                            ' CalcPipeHeatRate.
                            HC_InP = CalcPipeHeatRate(k)
                            TempArray(i) = TempSingle * HC_InP
                        Else
                            TempArray(i) = GetSpecialOutputFlags(3)
                        End If
                    Else
                        If sout > GetSpecialOutputFlags() Then TempArray(i) = TempSingle * sout Else TempArray(i) = sout ' returns metric units
                    End If
                Next
            Case 70 ' heat flux
                If ConvertUnits Then TempSingle = Convert_From_Btu_p_s_ft2(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        If IsHeatTransferModeled() Then ' 130530
                            p = PipeObj(k)
                            ' Flux is the rate divided by the heat-transfer surface, which is
                            ' length times solver-reduced perimeter times HTAreaRatio. For
                            ' example, 10 Btu/s over 100 ft × 1.5 ft × 1 gives about 0.067 Btu/s
                            ' per square foot.
                            HC_InP = CalcPipeHeatRate(k) / (p.LengthTotalFeet * p.Perimeter(diaChangeEnum.diaSolverReduced) * p.HTAreaRatio)
                            TempArray(i) = TempSingle * HC_InP
                        Else
                            TempArray(i) = GetSpecialOutputFlags(3)
                        End If
                    Else
                        If sout > GetSpecialOutputFlags() Then TempArray(i) = TempSingle * sout Else TempArray(i) = sout
                    End If
                Next
            ' These six outputs share one dispatch on the pipe's heat-transfer model. When
            ' XTSenabled is set, the adiabatic path is taken whatever model the pipe carries.
            Case 71, 72, 73, 165, 166, 167
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        p = PipeObj(k)
                        Dim HT_Type As HT = p.HeatTransferModel
                        If XTSenabled Then HT_Type = HT.Adiabatic
                        Select Case HT_Type
                            ' For adiabatic and isothermal models, each pair 71/165, 72/166 and
                            ' 73/167 returns the same fluid stagnation temperature: inlet, outlet,
                            ' or the mean of the two.
                            Case HT.Adiabatic, HT.ISOTHERMAL
                                If OutType = 71 Or OutType = 165 Then 'Return temperature at inlet
                                    Select Case PipeObj(k).SolutionStatus
                                        Case 8, 10
                                            TempSingle = GetSpecialOutputFlags(4)
                                        Case Else
                                            TempSingle = p.OutputTemperatureStag(1)
                                    End Select
                                ElseIf OutType = 72 Or OutType = 166 Then
                                    Select Case PipeObj(k).SolutionStatus
                                        Case 8, 9
                                            TempSingle = GetSpecialOutputFlags(4)
                                        Case Else
                                            TempSingle = p.OutputTemperatureStag(2)
                                    End Select
                                ElseIf OutType = 73 Or OutType = 167 Then ' return centerline temperature
                                    Select Case PipeObj(k).SolutionStatus
                                        Case 8, 9, 10
                                            TempSingle = GetSpecialOutputFlags(4)
                                        Case Else
                                            j = p.OutputTemperatureStag(1)
                                            k2 = p.OutputTemperatureStag(2)
                                            TempSingle = 0.5 * (j + k2)
                                    End Select
                                End If
                                If ConvertUnits Then
                                    TempArray(i) = ConvertTemperature(TempSingle, "", Units)
                                Else
                                    TempArray(i) = TempSingle
                                End If
                            ' For convective models, outputs 71 to 73 read PipeWallHT row 1 at
                            ' column 0 and at column NumSections. Outputs 165 to 167 read
                            ' GetOuterSurfaceTemp at ends 1 and 2. The third output of each set
                            ' averages the pair, so 600 and 580 give 590.
                            Case HT.Convection, HT.Convection_HeatFlux, HT.CONVECTION_HEATTRACE, HT.BuriedPipe
                                If OutType = 71 Then
                                    Select Case PipeObj(k).SolutionStatus
                                        Case 8, 10
                                            TempSingle = GetSpecialOutputFlags(4)
                                        Case Else
                                            TempSingle = p.PipeWallHT(1, 0)
                                    End Select
                                ElseIf OutType = 72 Then
                                    Select Case PipeObj(k).SolutionStatus
                                        Case 8, 9
                                            TempSingle = GetSpecialOutputFlags(4)
                                        Case Else
                                            TempSingle = p.PipeWallHT(1, p.PipeWallHT.NumSections)
                                    End Select
                                ElseIf OutType = 73 Then
                                    Select Case PipeObj(k).SolutionStatus
                                        Case 8, 9, 10
                                            TempSingle = GetSpecialOutputFlags(4)
                                        Case Else
                                            j = p.PipeWallHT(1, 0)
                                            k2 = p.PipeWallHT(1, p.PipeWallHT.NumSections)
                                            TempSingle = 0.5 * (j + k2)
                                    End Select
                                ElseIf OutType = 165 Then
                                    Select Case PipeObj(k).SolutionStatus
                                        Case 8, 10
                                            TempSingle = GetSpecialOutputFlags(4)
                                        Case Else
                                            TempSingle = GetOuterSurfaceTemp(k, 1)
                                    End Select
                                ElseIf OutType = 166 Then
                                    Select Case PipeObj(k).SolutionStatus
                                        Case 8, 9
                                            TempSingle = GetSpecialOutputFlags(4)
                                        Case Else
                                            TempSingle = GetOuterSurfaceTemp(k, 2)
                                    End Select
                                ElseIf OutType = 167 Then
                                    Select Case PipeObj(k).SolutionStatus
                                        Case 8, 9, 10
                                            TempSingle = GetSpecialOutputFlags(4)
                                        Case Else
                                            TempSingle = GetOuterSurfaceTemp(k, 1)
                                            TempSingle += GetOuterSurfaceTemp(k, 2)
                                            TempSingle = 0.5 * TempSingle
                                    End Select
                                End If
                                ' A negative temperature is replaced by flag 3 instead of being
                                ' converted.
                                If TempSingle < 0.0# Then
                                    TempArray(i) = GetSpecialOutputFlags(3)
                                Else
                                    If ConvertUnits Then
                                        TempArray(i) = ConvertTemperature(TempSingle, "", Units)
                                    Else
                                        TempArray(i) = TempSingle
                                    End If
                                End If
                            ' Heat-flux and fixed-rate models get flag 3 for all six of these
                            ' outputs.
                            Case HT.HeatFlux
                                TempArray(i) = GetSpecialOutputFlags(3)
                            Case HT.FixedHeatRate
                                TempArray(i) = GetSpecialOutputFlags(3)
                        End Select
                    Else
                        ' Stored values above the threshold go through ConvertTemperature, and
                        ' markers are copied unchanged.
                        If sout > GetSpecialOutputFlags() Then TempArray(i) = ConvertTemperature(sout, "", Units) Else TempArray(i) = sout
                    End If
                Next
            Case 75  'Acoustic velocity inlet
                If ConvertUnits Then TempSingle = Convert_From_FPS(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        With PipeObj(k)
                            ' a_sonic receives Z, gamma and Rg from the same end as the static
                            ' temperature and pressure, so all of its inputs describe one point.
                            TempArray(i) = TempSingle * a_sonic(k, TemperatureStaticInPipe(k, 1), PressureStaticInPipe(k, 1),
                                                                .OutputZ(1), .OutputGamma(1), .OutputRg(1))
                        End With
                    Else
                        TempArray(i) = TempSingle * sout
                    End If
                Next
            Case 76  'Acoustic velocity outlet
                If ConvertUnits Then TempSingle = Convert_From_FPS(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        With PipeObj(k)
                            TempArray(i) = TempSingle * a_sonic(k, TemperatureStaticInPipe(k, 2), PressureStaticInPipe(k, 2),
                                                                .OutputZ(2), .OutputGamma(2), .OutputRg(2))
                        End With
                    Else
                        TempArray(i) = TempSingle * sout
                    End If
                Next
            Case 77  'Acoustic velocity center line
                If ConvertUnits Then TempSingle = Convert_From_FPS(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        With PipeObj(k)
                            j = a_sonic(k, TemperatureStaticInPipe(k, 1), PressureStaticInPipe(k, 1), .OutputZ(1),
                                        .OutputGamma(1), .OutputRg(1))
                            k2 = a_sonic(k, TemperatureStaticInPipe(k, 2), PressureStaticInPipe(k, 2), .OutputZ(2),
                                        .OutputGamma(2), .OutputRg(2))
                        End With
                        ' The centerline speed is the mean of the two end speeds. For example,
                        ' 1100 and 1080 ft/s give 1090 before the factor is applied.
                        TempArray(i) = TempSingle * 0.5 * (j + k2)
                    Else
                        TempArray(i) = TempSingle * sout
                    End If
                Next
            Case 78, 79
                If ConvertUnits Then TempSingle = Convert_From_Btu_p_s(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        If IsHeatTransferModeled() Then
                            With PipeObj(k)
                                If OutType = 78 Then
                                    With PipeObj(k)
                                        ' Energy flow is mass flow times stagnation enthalpy at
                                        ' end 1 for output 78 or end 2 for output 79. For example,
                                        ' 2 lbm/s at 1200 Btu/lbm gives 2400 Btu/s, with the sign
                                        ' of the flow.
                                        HC_InP = .OutputFlowPipe * .OutputEnthalpyStag(1)
                                    End With
                                Else
                                    With PipeObj(k)
                                        HC_InP = .OutputFlowPipe * .OutputEnthalpyStag(2)
                                    End With
                                End If
                                TempArray(i) = TempSingle * HC_InP
                            End With
                        Else
                            TempArray(i) = GetSpecialOutputFlags(3)
                        End If
                    Else
                        If sout > GetSpecialOutputFlags() Then TempArray(i) = TempSingle * sout Else TempArray(i) = sout
                    End If
                Next
            Case 80 'heat_Transfer_Coefficient
                If ConvertUnits Then TempSingle = Convert_From_Btu_p_hr_ft2_R(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        If IsHeatTransferModeled() Then
                            With PipeObj(k)
                                j = .OutputPipeTemperature(1)
                                k2 = .OutputPipeTemperature(2)
                                Rate = .AmbientTemperatureDegR
                                TempSingle2 = GetLogMeanTemperature(j, k2, Rate)
                                ' Only convective models compute the internal film coefficient.
                                ' Other models set 0, which passes the non-negative test below and
                                ' is stored as 0, while a negative coefficient becomes flag 3.
                                If .HeatTransferModel = HT.Convection Or .HeatTransferModel = HT.Convection_HeatFlux Or
                                .HeatTransferModel = HT.CONVECTION_HEATTRACE Or .HeatTransferModel = HT.BuriedPipe Then
                                    ' Correlation 1 evaluates hc_internal at the Avg_D of the two
                                    ' stagnation temperatures. Any other correlation uses the
                                    ' mid-point static temperature. Both use the mid-point static
                                    ' pressure.
                                    Select Case NusseltCorrelation ' corr_Nusselt
                                        Case 1
                                            With PipeObj(k)
                                                HC_InP = .OutputFlowPipe
                                                Rate = .OutputTemperatureStag(1)
                                                k2 = .OutputTemperatureStag(2)
                                                H = Avg_D(Rate, k2)
                                                .OutputTemperatureStag(2) = k2
                                                .OutputTemperatureStag(1) = Rate
                                            End With
                                            HC_InP = hc_internal(k, HC_InP, H, PressureStaticInPipe(k, 0))
                                        Case Else
                                            HC_InP = hc_internal(k, .OutputFlowPipe, TemperatureStaticInPipe(k, 0), PressureStaticInPipe(k, 0))
                                    End Select
                                Else
                                    HC_InP = 0.0#
                                End If
                            End With
                            If HC_InP >= 0.0# Then
                                TempArray(i) = TempSingle * HC_InP
                            Else
                                TempArray(i) = GetSpecialOutputFlags(3)
                            End If
                        Else
                            TempArray(i) = GetSpecialOutputFlags(3)
                        End If
                    Else
                        If sout > GetSpecialOutputFlags() Then TempArray(i) = TempSingle * sout Else TempArray(i) = sout
                    End If
                Next
            Case 168 'heat_Transfer_Coefficient
                If ConvertUnits Then TempSingle = Convert_From_Btu_p_hr_ft2_R(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        If IsHeatTransferModeled() Then
                            With PipeObj(k)
                                ' The external whole-pipe coefficient covers the same convective
                                ' models and uses the same zero and negative handling as output
                                ' 80.
                                If .HeatTransferModel = HT.Convection Or .HeatTransferModel = HT.Convection_HeatFlux Or
                                .HeatTransferModel = HT.CONVECTION_HEATTRACE Or .HeatTransferModel = HT.BuriedPipe Then
                                    HC_InP = hc_external_Wholepipe(k)
                                Else
                                    HC_InP = 0.0#
                                End If
                            End With
                            If HC_InP >= 0.0# Then
                                TempArray(i) = TempSingle * HC_InP
                            Else
                                TempArray(i) = GetSpecialOutputFlags(3)
                            End If
                        Else
                            TempArray(i) = GetSpecialOutputFlags(3)
                        End If
                    Else
                        If sout > GetSpecialOutputFlags() Then TempArray(i) = TempSingle * sout Else TempArray(i) = sout
                    End If
                Next

            Case 81, 111 ' heat_Transfer_Coefficient
                If ConvertUnits Then TempSingle = Convert_From_Btu_p_hr_ft2_R(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        If IsHeatTransferModeled() Then
                            With PipeObj(k)
                                ' The overall coefficient is given only for plain Convection.
                                ' Heat-flux convection, heat-trace and buried models get flag 3
                                ' here, unlike outputs 80 and 168.
                                If .HeatTransferModel = HT.Convection Then
                                    TempArray(i) = TempSingle * U_Overall_WholePipe(k)
                                Else
                                    TempArray(i) = GetSpecialOutputFlags(3)
                                End If
                            End With
                        Else
                            TempArray(i) = GetSpecialOutputFlags(3)
                        End If
                    Else
                        If sout > GetSpecialOutputFlags() Then TempArray(i) = TempSingle * sout Else TempArray(i) = sout
                    End If
                Next

            Case 83 ' Inlet Mach number with the appropriate sign
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        ' Multiplying by Math.Sign of the flow gives the Mach number the flow's
                        ' direction. For example, 0.3 with reverse flow becomes -0.3, and zero
                        ' flow gives 0.
                        TempArray(i) = PipeObj(k).OutputMachNumber(1) * Math.Sign(PipeObj(k).OutputFlowPipe)
                    Else
                        TempArray(i) = sout
                    End If
                Next

            Case 84 ' outlet Mach number with the appropriate sign
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = PipeObj(k).OutputMachNumber(2) * Math.Sign(PipeObj(k).OutputFlowPipe)
                    Else
                        TempArray(i) = sout
                    End If
                Next

            Case 85 ' average Mach number with the appropriate sign
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        ' The average applies the sign once to the mean of the two ends, so 0.2
                        ' and 0.4 with forward flow give 0.3.
                        TempArray(i) = 0.5 * (PipeObj(k).OutputMachNumber(1) + PipeObj(k).OutputMachNumber(2)) * Math.Sign(PipeObj(k).OutputFlowPipe)
                    Else
                        TempArray(i) = sout
                    End If
                Next

            Case 86 ' friction factor average diameter
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        ' Zero flow short-circuits to 0, so f_factor and Re_Arrow are not
                        ' evaluated. Otherwise the signed flow and the mid-point static state feed
                        ' Re_Arrow.
                        If PipeObj(k).OutputFlowPipe <> 0.0# Then
                            With PipeObj(k)
                                TempArray(i) = f_factor(k, .OutputFlowPipe, Re_Arrow(k, .OutputFlowPipe,
                                                            TemperatureStaticInPipe(k, 0), PressureStaticInPipe(k, 0)))
                            End With
                        Else
                            TempArray(i) = 0.0#
                        End If
                    Else
                        TempArray(i) = sout
                    End If
                Next
            Case 87 ' Reynolds number inlet
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        With PipeObj(k)
                            ' Reynolds numbers use the absolute flow, so direction does not change
                            ' them. Outputs 87, 88 and 89 evaluate at indices 1, 2 and 0.
                            TempArray(i) = Re_Arrow(k, Math.Abs(.OutputFlowPipe),
                                                            TemperatureStaticInPipe(k, 1), PressureStaticInPipe(k, 1))
                        End With
                    Else
                        TempArray(i) = sout
                    End If
                Next

            Case 88 ' Reynolds number outlet
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        With PipeObj(k)
                            TempArray(i) = Re_Arrow(k, Math.Abs(.OutputFlowPipe),
                                                            TemperatureStaticInPipe(k, 2), PressureStaticInPipe(k, 2))
                        End With
                    Else
                        TempArray(i) = sout
                    End If
                Next
            Case 89 ' Reynolds number average
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        With PipeObj(k)
                            TempArray(i) = Re_Arrow(k, Math.Abs(.OutputFlowPipe),
                                                            TemperatureStaticInPipe(k, 0), PressureStaticInPipe(k, 0))
                        End With
                    Else
                        TempArray(i) = sout
                    End If
                Next
            Case 93  'inlet z
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        ' The Z and gamma outputs are copied with no unit conversion. The averages
                        ' are plain means of ends 1 and 2.
                        TempArray(i) = PipeObj(k).OutputZ(1)
                    Else
                        TempArray(i) = sout
                    End If
                Next
            Case 94 'outlet z
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = PipeObj(k).OutputZ(2)
                    Else
                        TempArray(i) = sout
                    End If
                Next
            Case 95 'average z
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = 0.5 * (PipeObj(k).OutputZ(1) + PipeObj(k).OutputZ(2))
                    Else
                        TempArray(i) = sout
                    End If
                Next
            Case 96 'inlet gamma
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = PipeObj(k).OutputGamma(1)
                    Else
                        TempArray(i) = sout
                    End If
                Next
            Case 97  'outlet gamma
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = PipeObj(k).OutputGamma(2)
                    Else
                        TempArray(i) = sout
                    End If
                Next
            Case 98  'average gamma
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = 0.5 * (PipeObj(k).OutputGamma(1) + PipeObj(k).OutputGamma(2))
                    Else
                        TempArray(i) = sout
                    End If
                Next
            Case 99
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        p = PipeObj(k)
                        If p.OutputFlowPipe <> 0.0# Then
                            ' The friction term is f·L/D using the mid-point Reynolds number and
                            ' the solver-reduced diameter. For example, f = 0.02, L = 100 ft and D
                            ' = 0.5 ft give 4.
                            TempArray(i) = f_factor(k, p.OutputFlowPipe, Re_Arrow(k, p.OutputFlowPipe,
                                                        TemperatureStaticInPipe(k, 0), PressureStaticInPipe(k, 0))) *
                                                        p.LengthTotalFeet / p.IDFeet(diaChangeEnum.diaSolverReduced)
                        Else
                            TempArray(i) = 0.0#
                        End If
                    Else
                        TempArray(i) = sout
                    End If
                Next
            Case 100
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    'Accumulated K factor
                    If k > 0 Then
                        If PipeObj(k).OutputFlowPipe <> 0.0# Then
                            ' Accumulated K is the user K factors, plus, when
                            ' ShowEquivalentLengths is set, the equivalent length turned into K
                            ' through f/D. For example, K = 1.5, Le = 50 ft, f = 0.02 and D = 0.5
                            ' ft give 1.5 + 2 = 3.5. This f_factor call gets no Reynolds number.
                            TempArray(i) = GetPipeKFactor(k) ' user input K factors
                            If PipeObj(k).ShowEquivalentLengths Then
                                TempArray(i) += PipeObj(k).PipeTotalEquivLengthFeet * f_factor(k, PipeObj(k).OutputFlowPipe) / PipeObj(k).IDFeet(diaChangeEnum.diaSolverReduced)
                            End If
                        Else : TempArray(i) = 0.0#
                        End If
                    Else
                        TempArray(i) = sout
                    End If
                Next
            Case 101 ' K factor plus friction factor
                For i = StartIndex To EndIndex
                    ' The lookup asks for item 99 rather than 101. Live pipes then sum f·L/D and
                    ' K, while the file path keeps stored item 99 in TempSingle and adds stored
                    ' item 100 from a second lookup.
                    GetPipeIndexOrValueFromOutFile(Index, i, 99, TimeStep, UseOutputFile, k, sout)
                    'Accumulated K factor
                    If k > 0 Then
                        With PipeObj(k)
                            If .OutputFlowPipe <> 0.0# Then
                                TempArray(i) = f_factor(k, .OutputFlowPipe, Re_Arrow(k, .OutputFlowPipe, TemperatureStaticInPipe(k, 0),
                                                                    PressureStaticInPipe(k, 0))) * .LengthTotalFeet / .IDFeet(diaChangeEnum.diaSolverReduced) + GetPipeKFactor(k)
                            Else : TempArray(i) = 0.0#
                            End If
                        End With
                    Else
                        TempSingle = sout
                        Call GetPipeIndexOrValueFromOutFile(Index, i, 100, TimeStep, UseOutputFile, k, sout)
                        TempArray(i) = TempSingle + sout
                    End If
                Next
            Case 102 ' Pipe Length Feet
                ' Lengths, diameters and elevations all scale by the one foot-based factor.
                If ConvertUnits Then TempSingle = Convert_From_Feet(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = TempSingle * PipeObj(k).LengthTotalFeet
                    Else
                        TempArray(i) = TempSingle * sout
                    End If
                Next
            Case 103 ' Inside diameter Feet
                If ConvertUnits Then TempSingle = Convert_From_Feet(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = TempSingle * PipeObj(k).IDFeet(diaChangeEnum.diaSolverReduced)
                    Else
                        TempArray(i) = TempSingle * sout
                    End If
                Next
            Case 104 'Pipe Cross sectional area square feet
                ' A Units string that is not recognised falls back to the first preferred unit for
                ' the area factor.
                If CommonStrings.UnitsExist(Units) Then
                    If ConvertUnits Then TempSingle = Convert_From_Feet_Squared(Units)
                Else
                    If ConvertUnits Then TempSingle = Convert_From_Feet_Squared(ParameterData.PreferredUnits(1))
                End If
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        ' GetTrueInput selects the area of the entered diameter instead of the
                        ' solver-reduced one used by the other branches.
                        If GetTrueInput Then
                            TempArray(i) = TempSingle * PipeObj(k).Area(diaChangeEnum.diaInput)
                        Else
                            TempArray(i) = TempSingle * PipeObj(k).Area(diaChangeEnum.diaSolverReduced)
                        End If
                    Else
                        TempArray(i) = TempSingle * sout
                    End If
                Next
            Case 107  'Temperature  external HT
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        ' Ambient temperature is reported only for the convective models, and
                        ' other models get flag 3. Stored values are converted only when above the
                        ' threshold.
                        If PipeObj(k).HeatTransferModel = HT.Convection Or PipeObj(k).HeatTransferModel = HT.Convection_HeatFlux Or
                        PipeObj(k).HeatTransferModel = HT.CONVECTION_HEATTRACE Or PipeObj(k).HeatTransferModel = HT.BuriedPipe Then
                            If ConvertUnits Then
                                TempArray(i) = ConvertTemperature(PipeObj(k).AmbientTemperatureDegR, "", Units)
                            Else
                                TempArray(i) = PipeObj(k).AmbientTemperatureDegR
                            End If
                        Else
                            TempArray(i) = GetSpecialOutputFlags(3)
                        End If
                    Else
                        If sout > GetSpecialOutputFlags() Then
                            If ConvertUnits Then
                                TempArray(i) = ConvertTemperature(sout, "", Units)
                            Else
                                TempArray(i) = sout
                            End If
                        Else
                            TempArray(i) = sout
                        End If
                    End If
                Next

            Case 121 ' Total Component Cost
                If ConvertUnits Then TempSingle = 1
                Dim costFatType As Optimization_Mod.optobjCategoryEnum
                Dim costType As GlobalDeclarations.optobjCostTypeEnum
                ' With automated sizing, the cost category and first cost type come from
                ' OptimizationData; otherwise they come from CostSettings. Engineering objectives
                ' take their factor from GetEngUnitConversionFactor, and monetary ones use a
                ' dollar factor.
                If IsAutomatedSizingUsedAny() Then
                    costFatType = OptimizationData.ObjectiveCategory
                    costType = OptimizationData.ObjectiveCostType(1)
                Else
                    costFatType = CostSettings.CostDataType
                    costType = CostSettings.CostType(1)
                End If
                If costFatType = Optimization_Mod.optobjCategoryEnum.optobjCatEngineering Then
                    If ConvertUnits Then TempSingle = GetEngUnitConversionFactor(costType, Units)
                ElseIf costFatType = Optimization_Mod.optobjCategoryEnum.optobjCatMonetary Then
                    ' When Units is outside the AutoDetectCount family, the factor uses the
                    ' preferred unit instead. The display order entry for pipe output 121 is also
                    ' rewritten to that unit, which changes OutputData for later displays.
                    If Not IsUnitsInFamily(AutoDetectCount, Units) Then
                        If ConvertUnits Then TempSingle = Convert_From_USDollars(ParameterData.PreferredUnits(AutoDetectCount))
                        Dim obj As ComponentData.objtypesEnum = ComponentData.objtypesEnum.objtypePipe
                        Dim outparam As Integer = 121 '  Total cost output Param
                        Dim order As Integer = GetOutputParameterOrder(obj, outparam)
                        OutputData.DisplayOrderPipe(order).OutputDisplayUnits = ParameterData.PreferredUnits(AutoDetectCount) ' AutoDetectCount = 9 for pipe objects in preferred list
                    Else
                        If ConvertUnits Then TempSingle = Convert_From_USDollars(Units)
                    End If
                End If
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        If PipeObj(k).OptimizeFlag >= 1 Then
                            'only valid when the component is included in the optimization
                            'also add feed tank and product tank costs
                            TempArray(i) = TempSingle * PipeObj(k).CostTypeAmount(0)
                        Else
                            TempArray(i) = GetSpecialOutputFlags(3)
                        End If
                    Else
                        ' Stored costs above the threshold are scaled, and markers are kept as
                        ' they are.
                        If sout > GetSpecialOutputFlags() Then
                            TempArray(i) = TempSingle * sout
                        Else
                            TempArray(i) = sout
                        End If
                    End If
                Next


            Case 123 ' Saturation temperature Inlet
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        If PipeObj(k).SolutionStatus = 8 Or PipeObj(k).SolutionStatus = 10 Then
                            TempSingle = GetSpecialOutputFlags(4)
                        Else
                            ' Saturation temperature comes from GetSaturationTemperature at end 1,
                            ' or end 2 for output 124, with HC_InP passed as an argument.
                            ' Conversion is skipped for values at or below the threshold, so
                            ' markers stay raw.
                            TempSingle = GetSaturationTemperature(k, 0, 1, HC_InP)
                        End If
                    Else
                        TempSingle = sout
                    End If
                    If ConvertUnits And TempSingle > GetSpecialOutputFlags() Then
                        TempArray(i) = ConvertTemperature(TempSingle, "", Units)
                    Else
                        TempArray(i) = TempSingle
                    End If
                Next
            Case 124 ' Saturation temperature outlet
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        If PipeObj(k).SolutionStatus = 8 Or PipeObj(k).SolutionStatus = 9 Then
                            TempSingle = GetSpecialOutputFlags(4)
                        Else
                            TempSingle = GetSaturationTemperature(k, 0, 2, HC_InP)
                        End If
                    Else
                        TempSingle = sout
                    End If
                    If ConvertUnits And TempSingle > GetSpecialOutputFlags() Then
                        TempArray(i) = ConvertTemperature(TempSingle, "", Units)
                    Else
                        TempArray(i) = TempSingle
                    End If
                Next
            Case 125 ' Saturation degree of superheat inlet
                If ConvertUnits Then TempSingle = Convert_From_DeltaRankine(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        If PipeObj(k).SolutionStatus = 8 Or PipeObj(k).SolutionStatus = 10 Then
                            TempSingle2 = GetSpecialOutputFlags(4)
                        Else
                            ' Superheat is the static temperature minus the saturation
                            ' temperature, formed only when saturation is above the threshold. For
                            ' example, 700 and 650 give 50, which the delta factor turns into 50
                            ' in a Fahrenheit setting or about 27.8 in Celsius.
                            TempSingle2 = GetSaturationTemperature(k, 0, 1, HC_InP)
                            If TempSingle2 > GetSpecialOutputFlags() Then
                                TempSingle2 = TemperatureStaticInPipe(k, 1) - TempSingle2 ' degree of superheat
                            End If
                        End If
                    Else
                        TempSingle2 = sout
                    End If
                    If ConvertUnits And TempSingle2 > GetSpecialOutputFlags() Then
                        TempArray(i) = TempSingle * TempSingle2
                    Else
                        TempArray(i) = TempSingle2
                    End If
                Next

            Case 126 ' Saturation degree of superheat outlet
                If ConvertUnits Then TempSingle = Convert_From_DeltaRankine(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        If PipeObj(k).SolutionStatus = 8 Or PipeObj(k).SolutionStatus = 9 Then
                            TempSingle2 = GetSpecialOutputFlags(4)
                        Else
                            ' The outlet version uses end 2 and the outlet status test (8 or 9).
                            TempSingle2 = GetSaturationTemperature(k, 0, 2, HC_InP)
                            If TempSingle2 > GetSpecialOutputFlags() Then
                                TempSingle2 = TemperatureStaticInPipe(k, 2) - TempSingle2 ' degree of superheat
                            End If
                        End If
                    Else
                        TempSingle2 = sout
                    End If
                    If ConvertUnits And TempSingle2 > GetSpecialOutputFlags() Then
                        TempArray(i) = TempSingle * TempSingle2
                    Else
                        TempArray(i) = TempSingle2
                    End If
                Next

            Case 128  't_avg_vel_time
                If ConvertUnits Then TempSingle = Convert_From_seconds(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        With PipeObj(k)
                            If .OutputFlowPipe <> 0.0# Then
                                ' Residence time is length divided by the Avg_D of the velocities
                                ' at indices 0 and 1. For example, 100 ft at 10 ft/s gives 10 s,
                                ' and zero flow gives 0.
                                TempArray(i) = TempSingle * (.LengthTotalFeet / Avg_D(VelocityInPipe(k, 0), VelocityInPipe(k, 1)))
                            Else
                                TempArray(i) = 0.0#
                            End If
                        End With
                    Else
                        TempArray(i) = TempSingle * sout
                    End If
                Next

            Case 129  'Fanning_friction_factor l/d
                If ConvertUnits Then TempSingle = Convert_From_Feet(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        With PipeObj(k)
                            H = f_factor(k, .OutputFlowPipe, Re_Arrow(k, .OutputFlowPipe, TemperatureStaticInPipe(k, 0),
                                                PressureStaticInPipe(k, 0)))
                            ' Effective length is length plus equivalent length when
                            ' ShowEquivalentLengths is set; otherwise K is turned into length as
                            ' K·D/f. For example, L = 100, K = 2, D = 0.5 and f = 0.02 give 150. A
                            ' zero f or zero flow gives flag 3, so the division never sees a zero
                            ' f.
                            If H <> 0.0# And .OutputFlowPipe <> 0.0# Then
                                If .ShowEquivalentLengths Then
                                    TempArray(i) = .LengthTotalFeet + .PipeTotalEquivLengthFeet
                                Else
                                    TempArray(i) = .LengthTotalFeet + GetPipeKFactor(k) * .IDFeet(diaChangeEnum.diaSolverReduced) / H
                                End If
                                TempArray(i) = TempSingle * TempArray(i)
                            Else
                                TempArray(i) = GetSpecialOutputFlags(3)
                            End If
                        End With
                    Else
                        TempArray(i) = TempSingle * sout
                    End If
                Next
            Case 130  'Sl_element
                If ConvertUnits Then TempSingle = Convert_From_Feet(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = TempSingle * PipeObj(k).BeginElevFeet
                    Else
                        TempArray(i) = TempSingle * sout
                    End If
                Next
            Case 131  ' end elevation
                If ConvertUnits Then TempSingle = Convert_From_Feet(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        With PipeObj(k)
                            ' End elevation is the end elevation of the last length segment,
                            ' indexed by NumLengthSegments.
                            TempArray(i) = TempSingle * .LengthSegmentEndElevFeet(.NumLengthSegments)
                        End With
                    Else
                        TempArray(i) = TempSingle * sout
                    End If
                Next
            Case 132  'Design factor
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        ' Design factors are stored without conversion, and this one is read for
                        ' the solver diameter state.
                        TempArray(i) = PipeObj(k).DesignFactor(diaChangeEnum.diaSolver)
                    Else
                        TempArray(i) = sout
                    End If
                Next
            Case 133  'Design factor
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = PipeObj(k).DesignFactorLosses
                    Else
                        TempArray(i) = sout
                    End If
                Next
            Case 134 ' Design factor Heat Transfer
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = PipeObj(k).DesignFactorHeatTransfer
                    Else
                        TempArray(i) = sout
                    End If
                Next
            Case 135 ' specific volume inlet
                If ConvertUnits Then TempSingle = Convert_From_ft3_lbm(Units)
                For i = StartIndex To EndIndex
                    ' Specific volume is the factor divided by density. The file lookup asks for
                    ' density item 50 (51 and 52 in the next two branches) and inverts it. A
                    ' stored density of zero or less gives flag 3; 62.4 lbm/ft³ gives about 0.016
                    ' ft³/lbm.
                    GetPipeIndexOrValueFromOutFile(Index, i, 50, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = TempSingle / DensityStaticInPipe(k, 1)
                    Else
                        If sout > 0.0# Then
                            TempArray(i) = TempSingle / sout
                        Else
                            TempArray(i) = GetSpecialOutputFlags(3)
                        End If
                    End If
                Next

            Case 136  'Specific Volume outlet
                If ConvertUnits Then TempSingle = Convert_From_ft3_lbm(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, 51, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = TempSingle / DensityStaticInPipe(k, 2)
                    Else
                        If sout > 0.0# Then
                            TempArray(i) = TempSingle / sout
                        Else
                            TempArray(i) = GetSpecialOutputFlags(3)
                        End If
                    End If
                Next
            Case 137  'Specific Volume at mid-pipe
                If ConvertUnits Then TempSingle = Convert_From_ft3_lbm(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, 52, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = TempSingle / DensityStaticInPipe(k, 0)
                    Else
                        If sout > 0.0# Then
                            TempArray(i) = TempSingle / sout
                        Else
                            TempArray(i) = GetSpecialOutputFlags(3)
                        End If
                    End If
                Next
            Case 138 ' Pipe volume
                If ConvertUnits Then TempSingle = Convert_From_Feet_Cubed(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    ' Steady analyses return flag 3, and step 0 returns 0. Otherwise live volume
                    ' is OutputFlowAccPipe divided by p.rho. Stored values are compared with the
                    ' threshold from GetSpecialOutputFlags(0, True).
                    If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
                        TempArray(i) = GetSpecialOutputFlags(3)
                    Else
                        If TimeStep = 0 Then
                            TempArray(i) = 0.0#
                        ElseIf k > 0 Then
                            p = PipeObj(k)
                            TempArray(i) = TempSingle * p.OutputFlowAccPipe / p.rho
                        Else
                            If sout > GetSpecialOutputFlags(0, True) Then TempArray(i) = TempSingle * sout Else TempArray(i) = sout
                        End If
                    End If
                Next

            Case 139 ' Pipe mass
                If ConvertUnits Then TempSingle = Convert_From_lbm(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    ' Mass follows the volume branch but uses OutputFlowAccPipe directly. Here the
                    ' steady test comes first for stored and live entries alike.
                    If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
                        TempArray(i) = GetSpecialOutputFlags(3)
                    ElseIf TimeStep = 0 Then
                        TempArray(i) = 0.0#
                    ElseIf k > 0 Then
                        pc = PipeObj(k)
                        TempArray(i) = TempSingle * pc.OutputFlowAccPipe
                    Else
                        If sout > GetSpecialOutputFlags(0, True) Then TempArray(i) = TempSingle * sout Else TempArray(i) = sout
                    End If
                Next

            Case 143 ' model status
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        ' Model status, solution status and the solver code are copied as numbers
                        ' with no conversion.
                        TempArray(i) = PipeObj(k).ModelStatus
                    Else
                        TempArray(i) = sout
                    End If
                Next
            Case 144 ' solution status
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = PipeObj(k).SolutionStatus
                    Else
                        TempArray(i) = sout
                    End If
                Next
            Case 145  'solution code
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = PipeObj(k).SpecialConditionSolver
                    Else
                        TempArray(i) = sout
                    End If
                Next
            Case 153  ' Scaling factor
                ' The factor is the Convert_From_decimal value for Units divided by 100. It is
                ' applied to the solver scaling factor and to stored values alike.
                If ConvertUnits Then TempSingle = Convert_From_decimal(Units) / 100.0!
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        With PipeObj(k)
                            TempArray(i) = TempSingle * PipeObj(k).ScalingFactor(diaChangeEnum.diaSolver)
                        End With
                    Else
                        TempArray(i) = TempSingle * sout
                    End If
                Next

            Case 154 ' Pipe volume
                If ConvertUnits Then TempSingle = Convert_From_Feet_Cubed(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        With PipeObj(k)
                            ' Geometric volume is reduced area times length. For example, 0.196
                            ' ft² × 100 ft gives 19.6 ft³.
                            TempArray(i) = TempSingle * .Area(diaChangeEnum.diaSolverReduced) * .LengthTotalFeet
                        End With
                    Else
                        TempArray(i) = TempSingle * sout
                    End If
                Next

            Case 174 ' pipe mass solver
                If ConvertUnits Then TempSingle = Convert_From_lbm(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        With PipeObj(k)
                            ' GetAxialPointFluidMassArray receives ConvertUnits and Units and
                            ' handles conversion itself, so the live sum is not multiplied by
                            ' TempSingle. The elements are added into the Single LR.
                            grad = GetAxialPointFluidMassArray(k, ConvertUnits, Units)
                            LR = 0.0#
                            For Each grad_knot In grad
                                FT = grad_knot
                                LR += FT
                            Next
                            TempArray(i) = LR
                        End With
                    Else
                        TempArray(i) = TempSingle * sout
                    End If
                Next
            Case 155 ' hedstrom number
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        ' A Hedstrom number is produced only for viscosity models 4 and 8. With
                        ' variable properties the pipe's own ViscosityData decides, and with
                        ' constant properties the system-wide one does. Other models give flag 3.
                        Select Case ComponentData.SystemData.VariableProperties
                            Case 1 ' variable
                                If PipeObj(k).ViscosityData.chb = 4 Then '  Bingham plastic
                                    TempArray(i) = HedstromNumber(k)
                                ElseIf PipeObj(k).ViscosityData.chb = 8 Then ' HB
                                    TempArray(i) = HedstromNumberHB(k)
                                Else
                                    TempArray(i) = GetSpecialOutputFlags(3)
                                End If
                            Case 0 ' constant
                                If ComponentData.SystemData.ViscosityData.chb = 4 Then
                                    TempArray(i) = HedstromNumber(k)
                                ElseIf ComponentData.SystemData.ViscosityData.chb = 8 Then
                                    TempArray(i) = HedstromNumberHB(k)
                                Else
                                    TempArray(i) = GetSpecialOutputFlags(3)
                                End If
                        End Select
                    Else
                        TempArray(i) = sout
                    End If
                Next

            Case 157  ' local pipe ambient pressure
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempSingle = GetPAmbientAt(PressureAmbientLocationEnum.UsePipeIndex, k, 1)
                    Else
                        TempSingle = sout
                    End If
                    If ConvertUnits Then
                        ' Ambient pressure is converted with -1 as the last argument, whereas the
                        ' gauge-capable branches pass the ambient value itself.
                        TempArray(i) = ConvertPressure(TempSingle, "", Units, -1)
                    Else
                        TempArray(i) = TempSingle
                    End If
                Next
            Case 158  ' pipe ambient pressure 2
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempSingle = GetPAmbientAt(PressureAmbientLocationEnum.UsePipeIndex, k, 2)
                    Else
                        TempSingle = sout
                    End If
                    If ConvertUnits Then
                        TempArray(i) = ConvertPressure(TempSingle, "", Units, -1)
                    Else
                        TempArray(i) = TempSingle
                    End If
                Next
            Case 92 'calculated outside surface temperature
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        ' Without modeled heat transfer the entry is flag 3, and non-convective
                        ' models store 0.
                        If IsHeatTransferModeled() Then ' 130530
                            With PipeObj(k)
                                Rate = .OutputPipeTemperature(1)
                                k2 = .OutputPipeTemperature(2)
                                f = .AmbientTemperatureDegR
                                TempSingle = GetLogMeanTemperature(Rate, k2, f) '180423
                                If .HeatTransferModel = HT.Convection Or .HeatTransferModel = HT.Convection_HeatFlux Or
                                        .HeatTransferModel = HT.CONVECTION_HEATTRACE Or .HeatTransferModel = HT.BuriedPipe Then
                                Else
                                    TempArray(i) = 0.0#
                                End If
                            End With
                        Else
                            TempArray(i) = GetSpecialOutputFlags(3)
                        End If
                    Else
                        TempArray(i) = sout
                    End If
                Next
            ' Sets up cost units exactly like output 121, including rewriting the output-121
            ' display units, but the live value is OriginalTotalCost.
            Case 171 ' Total Component Cost
                If ConvertUnits Then TempSingle = 1
                Dim costFatType As Optimization_Mod.optobjCategoryEnum
                Dim costType As GlobalDeclarations.optobjCostTypeEnum
                If IsAutomatedSizingUsedAny() Then
                    costFatType = OptimizationData.ObjectiveCategory
                    costType = OptimizationData.ObjectiveCostType(1)
                Else
                    costFatType = CostSettings.CostDataType
                    costType = CostSettings.CostType(1)
                End If
                If costFatType = Optimization_Mod.optobjCategoryEnum.optobjCatEngineering Then
                    If ConvertUnits Then TempSingle = GetEngUnitConversionFactor(costType, Units)
                ElseIf costFatType = Optimization_Mod.optobjCategoryEnum.optobjCatMonetary Then
                    If Not IsUnitsInFamily(AutoDetectCount, Units) Then
                        If ConvertUnits Then TempSingle = Convert_From_USDollars(ParameterData.PreferredUnits(AutoDetectCount))
                        Dim obj As ComponentData.objtypesEnum = ComponentData.objtypesEnum.objtypePipe
                        Dim outparam As Integer = 121 '  Total cost output Param
                        Dim order As Integer = GetOutputParameterOrder(obj, outparam)
                        OutputData.DisplayOrderPipe(order).OutputDisplayUnits = ParameterData.PreferredUnits(AutoDetectCount) ' AutoDetectCount = 9 for pipe objects in preferred list
                    Else
                        If ConvertUnits Then TempSingle = Convert_From_USDollars(Units)
                    End If
                End If
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        If PipeObj(k).OptimizeFlag >= 1 Then
                            'only valid when the component is included in the optimization
                            'also add feed tank and product tank costs
                            TempArray(i) = TempSingle * PipeObj(k).OriginalTotalCost
                        Else
                            TempArray(i) = GetSpecialOutputFlags(3)
                        End If
                    Else
                        If sout > GetSpecialOutputFlags() Then
                            TempArray(i) = TempSingle * sout
                        Else
                            TempArray(i) = sout
                        End If
                    End If
                Next

            Case 175 ' laminar correction
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        ' The laminar correction, Nusselt, Prandtl, Grashof and external Reynolds
                        ' values are copied from the pipe without conversion.
                        TempArray(i) = PipeObj(k).LaminarOrNonNewtonianCorrectionValue
                    Else
                        TempArray(i) = sout
                    End If
                Next

            Case 177 'std density inlet
                If ConvertUnits Then TempSingle = Convert_From_lbm_ft3(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        ' Standard and normal densities; with conversion off these are the
                        ' reference values that the mass-flow branch reads back.
                        TempArray(i) = TempSingle * PipeObj(k).OutputSTPDensity
                    Else
                        TempArray(i) = TempSingle * sout
                    End If
                Next

            Case 178 'std density outlet
                If ConvertUnits Then TempSingle = Convert_From_lbm_ft3(Units)
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = TempSingle * PipeObj(k).OutputNormalDensity
                    Else
                        TempArray(i) = TempSingle * sout
                    End If
                Next

            Case 179 'Internal Nusselt number inlet
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = PipeObj(k).Nusselt_Int_Inlet
                    Else
                        TempArray(i) = sout
                    End If
                Next

            Case 180 'Internal Nusselt number outlet
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = PipeObj(k).Nusselt_Int_Outlet
                    Else
                        TempArray(i) = sout
                    End If
                Next
            Case 183 'External Prandtl number inlet
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = PipeObj(k).Prandtl_Ext_Inlet
                    Else
                        TempArray(i) = sout
                    End If
                Next
            Case 184 'External Prandtl number outlet
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = PipeObj(k).Prandtl_Ext_Outlet
                    Else
                        TempArray(i) = sout
                    End If
                Next
            Case 181 'External Nusselt number inlet
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = PipeObj(k).Nusselt_Ext_Inlet
                    Else
                        TempArray(i) = sout
                    End If
                Next
            Case 182 'External Nusselt number outlet
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = PipeObj(k).Nusselt_Ext_Outlet
                    Else
                        TempArray(i) = sout
                    End If
                Next
            Case 185 'External Grashof number inlet
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = PipeObj(k).Grashof_Ext_Inlet
                    Else
                        TempArray(i) = sout
                    End If
                Next
            Case 186 'External Grashof number outlet
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = PipeObj(k).Grashof_Ext_Outlet
                    Else
                        TempArray(i) = sout
                    End If
                Next
            Case 187   ' External Grashof times Prandtl number Inlet
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        ' Grashof times Prandtl is formed only when both factors are above the
                        ' threshold, so a marker never enters the product. For example, 2e6 and
                        ' 0.7 give 1.4e6.
                        If PipeObj(k).Grashof_Ext_Inlet > GetSpecialOutputFlags() AndAlso PipeObj(k).Prandtl_Ext_Inlet > GetSpecialOutputFlags() Then
                            TempArray(i) = PipeObj(k).Grashof_Ext_Inlet * PipeObj(k).Prandtl_Ext_Inlet
                        Else
                            TempArray(i) = GetSpecialOutputFlags(3)
                        End If
                    Else
                        TempArray(i) = sout
                    End If
                Next

            Case 188   ' External GrPr Outlet
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        If PipeObj(k).Grashof_Ext_Outlet > GetSpecialOutputFlags() AndAlso PipeObj(k).Prandtl_Ext_Outlet > GetSpecialOutputFlags() Then
                            TempArray(i) = PipeObj(k).Grashof_Ext_Outlet * PipeObj(k).Prandtl_Ext_Outlet
                        Else
                            TempArray(i) = GetSpecialOutputFlags(3)
                        End If
                    Else
                        TempArray(i) = sout
                    End If
                Next

            Case 189 ' External Reynolds number inlet
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = PipeObj(k).Reynolds_Ext_Inlet
                    Else
                        TempArray(i) = sout
                    End If
                Next

            Case 190 ' External Reynolds number outlet
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = PipeObj(k).Reynolds_Ext_Outlet
                    Else
                        TempArray(i) = sout
                    End If
                Next
            Case 191 'INPUT directional pressure change
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        ' Directional values come from the module arrays DP_In, DP_Out, KPipe_In
                        ' and KPipe_Out. Stored values at or below the threshold become 0 instead
                        ' of staying markers.
                        TempArray(i) = DP_In(i)
                    Else
                        If sout > GetSpecialOutputFlags() Then TempArray(i) = sout Else TempArray(i) = 0.0#
                    End If
                Next
            Case 192   'OUTPUT directional pressure change
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = DP_Out(i)
                    Else
                        If sout > GetSpecialOutputFlags() Then TempArray(i) = sout Else TempArray(i) = 0.0#
                    End If
                Next
            Case 193 'INPUT directional K factor
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = KPipe_In(i)
                    Else
                        If sout > GetSpecialOutputFlags() Then TempArray(i) = sout Else TempArray(i) = 0.0#
                    End If
                Next
            Case 194 'OUTPUT directional K factor
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = KPipe_Out(i)
                    Else
                        If sout > GetSpecialOutputFlags() Then TempArray(i) = sout Else TempArray(i) = 0.0#
                    End If
                Next
            Case 195 'Reaction Radius Inlet
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        ' OutputRg at ends 1 and 2 is copied without conversion, and stored
                        ' markers become 0.
                        TempArray(i) = PipeObj(k).OutputRg(1)
                    Else
                        If sout > GetSpecialOutputFlags() Then TempArray(i) = sout Else TempArray(i) = 0.0#
                    End If
                Next
            Case 196 'Reaction Radius Outlet
                For i = StartIndex To EndIndex
                    GetPipeIndexOrValueFromOutFile(Index, i, OutType, TimeStep, UseOutputFile, k, sout)
                    If k > 0 Then
                        TempArray(i) = PipeObj(k).OutputRg(2)
                    Else
                        If sout > GetSpecialOutputFlags() Then TempArray(i) = sout Else TempArray(i) = 0.0#
                    End If
                Next
            ' Any OutType not listed fills the whole range with flag 3, so each entry in the range
            ' is written.
            Case Else
                For i = StartIndex To EndIndex
                    TempArray(i) = GetSpecialOutputFlags(3)
                Next
        End Select

    End Sub

End Module
