' Fills TempArray with one junction result, chosen by OutType, for one junction or a whole range
' of them, either from the live junction and pipe objects or from values read out of an output
' file. The header first works out which time step to read and whether the file is used. That
' depends on the analysis type held in FORMMDI and on the current step of FORMOutput or
' FORMVisual. It then sets the index range, and each Select Case branch loops over it. For each
' element, GetJctIndexOrValueFromOutFile decides between the live path (a positive JctIndex into
' JctObj) and the file path (TempNumber). Values above the threshold from GetSpecialOutputFlags(0,
' True) are converted into Units, and lower values are passed on unchanged as flags.
Option Strict Off
Option Explicit On

Partial Module SolveMod

    ''' <summary>
    ''' Each element written is TempArray(x) for x from Startx to Stopx, so the caller's array must
    ''' reach Stopx. Index &gt; 0 asks for one element, -1 for every item in MSJctOutput, and 0 or
    ''' other negatives for every junction up to MaxJctIndex. TimeStep and UseOutputFile are ByVal
    ''' and are rewritten locally below. PrimaryWindow only chooses which form supplies the current
    ''' step. CallFromRun changes how pipe inlet and outlet temperatures are taken. Besides
    ''' TempArray, the cost branch may write display units into OutputData, and the flow branches
    ''' may update fluid concentrations.
    ''' </summary>
    Friend Sub GetJctOutputVars(ByRef TempArray() As Double, ByRef OutType As Integer, ByRef Units As String, ByRef Index As Integer, Optional ByRef ConvertUnits As Boolean = True, Optional ByVal TimeStep As Integer = -1, Optional ByVal UseOutputFile As Boolean = False, Optional ByRef PrimaryWindow As Integer = 3, Optional ByVal CallFromRun As Boolean = True)

        ' Filled per element by GetJctIndexOrValueFromOutFile: a positive JctIndex selects the
        ' live JctObj/PipeObj path, otherwise TempNumber carries the value used instead.
        Dim JctIndex As Integer
        Dim Temp As Double
        ' Single-precision scale factor applied to most non-pressure, non-temperature results. It
        ' is forced to 1 when ConvertUnits is False, so multiplications then leave internal values
        ' untouched; each case that converts sets it before its loop.
        Dim ConvertFactor As Single
        Dim TempCondition As Double
        Dim TempPress As Single
        Dim TempTemperature As Single
        Dim TempX As Single
        Dim TempStData As Double
        Dim TempInteger As Integer
        Dim Startx As Integer
        Dim Stopx As Integer
        Dim x As Integer
        Dim StartPt As Integer
        Dim StopPt As Integer
        Dim TempArea As Single
        Dim TempPipeIndex As Integer
        Dim PhaseFlag As Integer
        Dim J2 As JunctionCommon
        Dim TempNumber As Double
        Dim i As Integer
        Dim NumRunPipes As Integer
        Dim TempStNo As Integer
        Dim TempStNoSigned As Integer
        Dim TempTotalFlowThruJct As Double
        Dim TempDrop As Double
        Dim AcumErr As Double
        Dim NextPt As Integer
        Dim FirstPipe As Integer
        Dim SecondPipe As Integer
        Dim TotalFlowThruJct As Single
        Dim TempX2 As Single
        Dim TempX1 As Single
        Dim JctFlag As Double
        Dim k As Double
        Dim TempRestriction As Double

        Dim TempVel As Double
        Dim JType As Integer
        Dim OptimizationCategory As Optimization_Mod.optobjCategoryEnum
        Dim OptimizationCostType As GlobalDeclarations.optobjCostTypeEnum

        'Determine if data is from an unsteady output file
        If (FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Or FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH) Then
            ' Steady and waterhammer-transient runs have a single result set. Only an all-items
            ' request (Index = -1) read from the file uses step 0; every other request is marked
            ' -1, meaning no step.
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
            ' For other analysis types, a file request without an explicit step takes the step
            ' currently shown. PrimaryWindow = 5 uses FORMVisual's step, any other value uses
            ' FORMOutput's.
            If TimeStep = -1 And UseOutputFile Then
                If PrimaryWindow = 5 Then
                    TimeStep = FORMVisual.CurrentStep
                Else
                    TimeStep = FORMOutput.CurrentStep
                End If
            End If
            ' Any concrete step (0 or more) implies reading from the output file, even if the
            ' caller passed UseOutputFile = False.
            If TimeStep >= 0 Then
                UseOutputFile = True
            End If
        End If

        ' Example: Index = 7 gives Startx = Stopx = 7, so only TempArray(7) is written. Index = -1
        ' with 40 output items gives 1 to 40. Index = 0 spans 1 to MaxJctIndex.
        If (Index > 0) Then
            Startx = Index
            Stopx = Index
        ElseIf (Index = -1) Then
            Startx = 1
            Stopx = MSJctOutput.NumItems
        Else
            Startx = 1
            Stopx = MaxJctIndex
        End If

        ' Only the False case is set here; with ConvertUnits True, ConvertFactor stays unset until
        ' a case assigns its own unit factor.
        If Not ConvertUnits Then
            ConvertFactor = 1
        End If

        ' Each case below follows one shape: fetch the junction index or file value, compute or
        ' copy the raw number, then convert only when it lies above the flag threshold. An OutType
        ' not listed falls to Case Else and gets the flag value for every element.
        Select Case OutType
            Case OutIndexToPressure1
                ' Convert pressure to output flags and that sort of
                For x = Startx To Stopx
                    ' Passing OutType lets the file reader pick the column for this quantity at
                    ' TimeStep. When the live path applies, JctIndex comes back positive and
                    ' TempNumber is not used.
                    Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)

                    If JctIndex > 0 Then
                        Temp = InOutJctPress(JctIndex, 1)
                    Else ' TempNumber
                        Temp = TempNumber
                    End If

                    ' A value above the GetSpecialOutputFlags(0, True) threshold is a real
                    ' pressure and is converted. Anything at or below it is a flag already stored
                    ' (possibly in the .out file) and is copied unchanged so the flag survives to
                    ' the display.
                    If Temp > GetSpecialOutputFlags(0, True) And ConvertUnits Then
                        ' Gauge units need the ambient pressure to subtract. Live junctions
                        ' compute it from their first elevation, while file results read it from
                        ' the stored ambient-pressure column. Absolute units pass 0 instead.
                        If Not IsPressAbsolute(Units) Then
                            If JctIndex > 0 Then
                                TempPress = GetPAmbientAt(PressureAmbientLocationEnum.UseElevation, 0, 0, JctObj(JctIndex).JctElevation(1), 0)
                            Else
                                ' This second lookup reuses JctIndex and TempPress as outputs, so
                                ' the ambient value lands in TempPress (a Single) for the
                                ' conversion that follows.
                                Call GetJctIndexOrValueFromOutFile(Index, x, OutindexToAmbPress1, TimeStep, UseOutputFile, JctIndex, TempPress)
                            End If
                        Else
                            TempPress = 0
                        End If
                        ' The pressure is narrowed to Single before conversion, and the empty
                        ' source-unit string is passed with the target Units and the ambient
                        ' pressure worked out above.
                        TempArray(x) = ConvertPressure(CSng(Temp), "", Units, TempPress)
                    Else ' error flags may have been written to .out file
                        TempArray(x) = Temp
                    End If
                Next
            ' Same flow as the first pressure case, but it reads pressure column 2 and takes the
            ' ambient pressure from the junction's second elevation (or the second ambient column
            ' in the file).
            Case OutIndexToPressure2
                ' Used for 2-pipe boundary parameters in OptimizeCond_Mod.vb
                For x = Startx To Stopx
                    Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)

                    If JctIndex > 0 Then
                        Temp = InOutJctPress(JctIndex, 2)
                    Else
                        Temp = TempNumber
                    End If

                    If Temp > GetSpecialOutputFlags(0, True) And ConvertUnits Then
                        If Not IsPressAbsolute(Units) Then
                            If JctIndex > 0 Then
                                TempPress = GetPAmbientAt(PressureAmbientLocationEnum.UseElevation, 0, 0, JctObj(JctIndex).JctElevation(2), 0)
                            Else
                                Call GetJctIndexOrValueFromOutFile(Index, x, OutindexToAmbPress2, TimeStep, UseOutputFile, JctIndex, TempPress)
                            End If
                        Else
                            TempPress = 0
                        End If
                        TempArray(x) = ConvertPressure(CSng(Temp), "", Units, TempPress)
                    Else
                        TempArray(x) = Temp
                    End If
                Next
            Case OutIndexToPressure3
                ' Used for press flag in FlowRoutingRpt_Mod
                '   It appears the setting for Run/FlowPressOut to FALSE, already converts the JctPress(3) to JctPress(1) for multi-
                '       phash usage.
                For x = Startx To Stopx
                    ' Pressure column 3 is paired with the first elevation and first ambient
                    ' column, unlike columns 2 and 4, which use the second.
                    Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)

                    If JctIndex > 0 Then
                        Temp = InOutJctPress(JctIndex, 3)
                    Else
                        Temp = TempNumber
                    End If

                    If Temp > GetSpecialOutputFlags(0, True) And ConvertUnits Then
                        If Not IsPressAbsolute(Units) Then
                            If JctIndex > 0 Then
                                TempPress = GetPAmbientAt(PressureAmbientLocationEnum.UseElevation, 0, 0, JctObj(JctIndex).JctElevation(1), 0)
                            Else
                                Call GetJctIndexOrValueFromOutFile(Index, x, OutindexToAmbPress1, TimeStep, UseOutputFile, JctIndex, TempPress)
                            End If
                        Else
                            TempPress = 0
                        End If
                        TempArray(x) = ConvertPressure(CSng(Temp), "", Units, TempPress)
                    Else
                        TempArray(x) = Temp
                    End If
                Next
            ' Column 4 pairs with the second elevation and second ambient column, mirroring the
            ' second pressure case.
            Case OutIndexToPressure4
                For x = Startx To Stopx
                    Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)

                    If JctIndex > 0 Then
                        Temp = InOutJctPress(JctIndex, 4)
                    Else
                        Temp = TempNumber
                    End If

                    If Temp > GetSpecialOutputFlags(0, True) And ConvertUnits Then
                        If Not IsPressAbsolute(Units) Then
                            If JctIndex > 0 Then
                                TempPress = GetPAmbientAt(PressureAmbientLocationEnum.UseElevation, 0, 0, JctObj(JctIndex).JctElevation(2), 0)
                            Else
                                Call GetJctIndexOrValueFromOutFile(Index, x, OutindexToAmbPress2, TimeStep, UseOutputFile, JctIndex, TempPress)
                            End If
                        Else
                            TempPress = 0
                        End If
                        TempArray(x) = ConvertPressure(CSng(Temp), "", Units, TempPress)
                    Else
                        TempArray(x) = Temp
                    End If
                Next
            ' Dynamic pressure here comes from DPStatic_Jct and is converted with -1 in place of
            ' an ambient pressure, so no gauge offset is applied.
            Case OutIndexToPressureDynamic
                For x = Startx To Stopx
                    Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)

                    If JctIndex > 0 Then
                        ' A pump whose SpecialConditionSolver is 2 reports zero instead of calling
                        ' DPStatic_Jct.
                        If (JctObj(JctIndex).JctType = JunctionTypeEnum.PUMP AndAlso JctObj(JctIndex).SpecialConditionSolver = 2) Then
                            TempPress = 0
                        Else
                            TempPress = DPStatic_Jct(JctIndex)
                        End If
                    Else
                        TempPress = TempNumber
                    End If

                    ' Three bands apply. Above the GetSpecialOutputFlags(0, True) threshold the
                    ' value is converted. Between the (2, True) threshold and that one it is
                    ' replaced by the (3, False) flag. At or below the (2, True) threshold it is
                    ' passed through as it stands.
                    If TempPress > GetSpecialOutputFlags(0, True) Then
                        If ConvertUnits Then
                            TempArray(x) = ConvertPressure(TempPress, "", Units, -1)
                        Else
                            TempArray(x) = TempPress
                        End If
                    ElseIf TempPress > GetSpecialOutputFlags(2, True) Then
                        TempArray(x) = GetSpecialOutputFlags(3, False)
                    Else
                        TempArray(x) = TempPress
                    End If
                Next
            ' Like the previous case but uses DP_Jct, and has only two bands: any value at or
            ' below the threshold is copied unchanged rather than remapped.
            Case OutIndexToPressureDynamicOnly

                For x = Startx To Stopx
                    Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)

                    If JctIndex > 0 Then
                        If (JctObj(JctIndex).JctType = JunctionTypeEnum.PUMP AndAlso JctObj(JctIndex).SpecialConditionSolver = 2) Then
                            TempPress = 0                'No dynamic pressure at vert sep
                        Else
                            TempPress = DP_Jct(JctIndex)
                        End If
                    Else
                        TempPress = TempNumber
                    End If

                    If TempPress > GetSpecialOutputFlags(0, True) And ConvertUnits Then
                        TempArray(x) = ConvertPressure(TempPress, "", Units, -1)
                    Else
                        TempArray(x) = TempPress
                    End If
                Next
            ' These OutType values, and 11 below, write nothing, so TempArray keeps whatever the
            ' caller put there.
            Case 7, 8, 9, 10
            Case 11

            ' InOutJctTemp is called with "Inlet" and True here. The pipe-inlet case further down
            ' passes False for the same side.
            Case OutIndexToInletTemperature
                'Unique Temp
                For x = Startx To Stopx
                    Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)

                    If JctIndex > 0 Then
                        Temp = InOutJctTemp(JctIndex, "Inlet", True)
                    Else
                        Temp = TempNumber
                    End If

                    If Temp > GetSpecialOutputFlags(0, True) And ConvertUnits Then
                        TempArray(x) = ConvertTemperature(CSng(Temp), "", Units)
                    Else
                        TempArray(x) = Temp
                    End If
                Next
                Exit Select
            ' Mirror of the inlet case with "Outlet", still passing True as the third argument.
            Case OutIndexToOutletTemperature
                'This Junction gets its value from the pipe either forward or reverse, not Jct().JctTempOut
                For x = Startx To Stopx
                    Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)

                    If JctIndex > 0 Then
                        Temp = InOutJctTemp(JctIndex, "Outlet", True)
                    Else ' TempNumber
                        Temp = TempNumber
                    End If

                    If Temp > GetSpecialOutputFlags(0, True) And ConvertUnits Then
                        TempArray(x) = ConvertTemperature(CSng(Temp), "", Units)
                    Else
                        TempArray(x) = Temp
                    End If
                Next
            Case OutIndexToPipeInletTemperature
                ' During a run, the pipe-side temperature always comes straight from InOutJctTemp
                ' with False; the per-type choices below apply only outside a run.
                If CallFromRun Then
                    For x = Startx To Stopx
                        Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)

                        If JctIndex > 0 Then
                            Temp = InOutJctTemp(JctIndex, "Inlet", False)
                        Else
                            Temp = TempNumber
                        End If

                        If Temp > GetSpecialOutputFlags(0, True) And ConvertUnits Then
                            TempArray(x) = ConvertTemperature(CSng(Temp), "", Units)
                        Else
                            TempArray(x) = Temp
                        End If
                    Next
                Else
                    ' Outside a run, boundary junctions with more than one pipe report the
                    ' temperature held by their type's solver object, not the InOutJctTemp value.
                    For x = Startx To Stopx
                        Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)
                        If JctIndex > 0 Then
                            ' JctType is tested numerically: 4, 3 and 2 (marked pressure, flow and
                            ' tank in the inline comments) each read TemperatureSolver from their
                            ' own sub-object. Single-pipe junctions of those types still use
                            ' InOutJctTemp.
                            Select Case JctObj(JctIndex).JctType
                                Case 4 ' pressure
                                    If JctObj(JctIndex).NumberOfPipes = 1 Then
                                        ' just use total jct temperature
                                        Temp = InOutJctTemp(JctIndex, "Inlet", False)
                                    Else
                                        Temp = JctObj(JctIndex).JPresKnown.TemperatureSolver
                                    End If
                                Case 3 'flow
                                    If JctObj(JctIndex).NumberOfPipes = 1 Then
                                        Temp = InOutJctTemp(JctIndex, "Inlet", False)
                                    Else
                                        'What if JFlowKnown or TempFraction1 is out of range 0 to 1?
                                        Temp = JctObj(JctIndex).JFlowKnown.TemperatureSolver
                                    End If
                                Case 2 '2nd law tank jct
                                    If JctObj(JctIndex).NumberOfPipes = 1 Then
                                        Temp = InOutJctTemp(JctIndex, "Inlet", False)
                                    Else
                                        'What if JPresKnown or TempFraction1 is out of range 0 to 1
                                        Temp = JctObj(JctIndex).JTank.TemperatureSolver
                                    End If
                                ' Every other junction type uses the InOutJctTemp inlet value,
                                ' whatever its pipe count.
                                Case Else ' added to be the same as case 16 adiabatic mix tee.
                                    ' this captures bug 5111 where one of the boundary pipes is closed
                                    ' and throws this off --- need to know which intended pipe index is open.
                                    Temp = InOutJctTemp(JctIndex, "Inlet", False)
                            End Select
                        Else
                            Temp = TempNumber
                        End If

                        If Temp > GetSpecialOutputFlags(0, True) And ConvertUnits Then
                            TempArray(x) = ConvertTemperature(CSng(Temp), "", Units)
                        Else
                            TempArray(x) = Temp
                        End If
                    Next
                End If
            Case OutIndexToPipeOutletTemperature
                If CallFromRun Then
                    For x = Startx To Stopx
                        Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)

                        If JctIndex > 0 Then
                            Temp = InOutJctTemp(JctIndex, "Outlet", False)
                        Else
                            Temp = TempNumber
                        End If

                        If Temp > GetSpecialOutputFlags(0, True) And ConvertUnits Then
                            TempArray(x) = ConvertTemperature(CSng(Temp), "", Units)
                        Else
                            TempArray(x) = Temp
                        End If
                    Next
                Else
                    For x = Startx To Stopx
                        Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)

                        If JctIndex > 0 Then

                            ' Unlike the inlet branch, types 4, 3 and 2 read TemperatureSolver
                            ' here whatever the pipe count, and all other types use InOutJctTemp
                            ' with "Outlet".
                            Select Case JctObj(JctIndex).JctType
                                Case 4 ' pressure
                                    Temp = JctObj(JctIndex).JPresKnown.TemperatureSolver
                                Case 3 'flow
                                    'What if JFlowKnown or TempFraction1 is out of range 0 to 1?
                                    Temp = JctObj(JctIndex).JFlowKnown.TemperatureSolver

                                Case 2 '2nd law tank jct
                                    'What if JPresKnown or TempFraction1 is out of range 0 to 1
                                    Temp = JctObj(JctIndex).JTank.TemperatureSolver
                                Case Else
                                    ' Bug # 39  Output file value for Outlet Temperature vs Temperature
                                    ' match because a similiar change in Run.cls
                                    Temp = InOutJctTemp(JctIndex, "Outlet", False)
                            End Select

                        Else

                            Temp = TempNumber

                        End If

                        If Temp > GetSpecialOutputFlags(0, True) And ConvertUnits Then
                            TempArray(x) = ConvertTemperature(CSng(Temp), "", Units)
                        Else
                            TempArray(x) = Temp
                        End If

                    Next
                End If


            ' Live junctions give inlet minus outlet, each converted on its own first. For an
            ' affine temperature scale the offsets cancel, so the difference comes out in the
            ' scale of Units.
            Case OutindexToDeltaTemp
                For x = Startx To Stopx

                    Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)

                    If JctIndex > 0 Then
                        ' If either the inlet or the outlet temperature is at or below the flag
                        ' threshold, the element gets the (4, False) flag instead of a difference.
                        Temp = InOutJctTemp(JctIndex, "Inlet", False)
                        If Temp > GetSpecialOutputFlags(0, True) Then
                            If ConvertUnits Then
                                Temp = ConvertTemperature(CSng(Temp), "", Units)
                            End If
                            TempArray(x) = Temp
                            Temp = InOutJctTemp(JctIndex, "Outlet", False)

                            If Temp > GetSpecialOutputFlags(0, True) Then
                                If ConvertUnits Then
                                    Temp = ConvertTemperature(CSng(Temp), "", Units)
                                End If
                                ' Example: inlet converts to 150 and outlet to 120, so
                                ' TempArray(x) becomes 150 - 120 = 30. The inlet is stored first
                                ' at TempArray(x) and then reduced in place.
                                TempArray(x) = TempArray(x) - Temp
                            Else
                                TempArray(x) = GetSpecialOutputFlags(4, False)
                            End If
                        Else
                            TempArray(x) = GetSpecialOutputFlags(4, False)
                        End If
                    Else
                        ' A stored difference is only scaled, using the factor from
                        ' Convert_From_DeltaRankine, since ConvertTemperature would add an offset.
                        ' Flags at or below the threshold are copied as they stand.
                        If TempNumber > GetSpecialOutputFlags(0, True) Then
                            If ConvertUnits Then
                                ConvertFactor = Convert_From_DeltaRankine(Units)
                            End If
                            TempArray(x) = ConvertFactor * TempNumber
                        Else
                            TempArray(x) = TempNumber
                        End If
                    End If
                Next
            ' The enthalpy factor depends only on Units, so it is computed once before the loop
            ' and reused for every element.
            Case OutIndexToInletEnthalpy
                If ConvertUnits Then
                    ConvertFactor = Convert_From_Btu_p_lbm(Units)
                End If

                For x = Startx To Stopx

                    Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)

                    If JctIndex > 0 Then
                        ' True selects the junction side, as in the temperature cases. The two
                        ' pipe-enthalpy cases that follow pass False.
                        Temp = InOutJctEnthalpy(JctIndex, "Inlet", True)
                    Else
                        Temp = TempNumber
                    End If

                    If Temp > GetSpecialOutputFlags(0, True) And ConvertUnits Then
                        TempArray(x) = ConvertFactor * Temp
                    Else
                        TempArray(x) = Temp
                    End If

                Next
            Case OutIndexToOutletEnthalpy
                If ConvertUnits Then
                    ConvertFactor = Convert_From_Btu_p_lbm(Units)
                End If

                For x = Startx To Stopx

                    Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)

                    If JctIndex > 0 Then
                        Temp = InOutJctEnthalpy(JctIndex, "Outlet", True)
                    Else
                        Temp = TempNumber
                    End If

                    If Temp > GetSpecialOutputFlags(0, True) And ConvertUnits Then
                        TempArray(x) = ConvertFactor * Temp
                    Else
                        TempArray(x) = Temp
                    End If

                Next
            Case OutIndexToPipeInletEnthalpy
                If ConvertUnits Then
                    ConvertFactor = Convert_From_Btu_p_lbm(Units)
                End If

                For x = Startx To Stopx

                    Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)

                    If JctIndex > 0 Then
                        Temp = InOutJctEnthalpy(JctIndex, "Inlet", False)
                    Else
                        Temp = TempNumber
                    End If

                    If Temp > GetSpecialOutputFlags(0, True) And ConvertUnits Then
                        TempArray(x) = ConvertFactor * Temp
                    Else
                        TempArray(x) = Temp
                    End If

                Next
            Case OutIndexToPipeOutletEnthalpy
                If ConvertUnits Then
                    ConvertFactor = Convert_From_Btu_p_lbm(Units)
                End If

                For x = Startx To Stopx

                    Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)

                    If JctIndex > 0 Then
                        Temp = InOutJctEnthalpy(JctIndex, "Outlet", False)
                    Else
                        Temp = TempNumber
                    End If

                    If Temp > GetSpecialOutputFlags(0, True) And ConvertUnits Then
                        TempArray(x) = ConvertFactor * Temp
                    Else
                        TempArray(x) = Temp
                    End If

                Next
            ' DH_Jct supplies the live enthalpy change, which is scaled by the same enthalpy
            ' factor. File values above the threshold get the same factor.
            Case OutIndexToDeltaEnthalpyActual
                If ConvertUnits Then
                    ConvertFactor = Convert_From_Btu_p_lbm(Units)
                End If

                For x = Startx To Stopx

                    Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)

                    If JctIndex > 0 Then
                        Temp = DH_Jct(JctIndex)
                    Else
                        Temp = TempNumber
                    End If

                    If Temp > GetSpecialOutputFlags(0, True) And ConvertUnits Then
                        TempArray(x) = ConvertFactor * Temp
                    Else
                        TempArray(x) = Temp
                    End If

                Next
            ' Volume flow and mass flow share the loop. Only the unit factor and PhaseFlag differ:
            ' 0 for volume, 1 for mass, passed to FlowImbalance.
            Case OutIndexToMassFlow, OutIndexToVolumeflow
                Select Case OutType
                    Case OutIndexToVolumeflow
                        If ConvertUnits Then
                            ConvertFactor = Convert_From_CFS(Units)
                        End If
                        PhaseFlag = 0
                    Case OutIndexToMassFlow
                        If ConvertUnits Then
                            ConvertFactor = Convert_from_lbm_s(Units, -1, -1, -1)
                        End If
                        PhaseFlag = 1
                End Select

                For x = Startx To Stopx
                    Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)

                    ' The live result is the negated flow imbalance at the junction, so its sign
                    ' is the reverse of what FlowImbalance returns.
                    If JctIndex > 0 Then
                        ' Bug #4074 - Need to use ConcentrationBalance property here
                        If Not SolutionData.ConcentrationBalance Then
                            TempArray(x) = -ConvertFactor * FlowImbalance(JctIndex, PhaseFlag, False)
                        Else
                            ' Bug #4802 - still need to recalc the convert factor
                            ' Bug #5400 & 7359 - Align 9/16/2013 changes with this code
                            If ConvertUnits Then
                                ' Bug7445
                                If OutType = OutIndexToMassFlow Then
                                    ' Under concentration balance, a mass flow shown in standard
                                    ' or normal volume units needs a factor tied to a specific
                                    ' pipe. It is recomputed per junction from the first connected
                                    ' pipe, replacing the loop-wide factor.
                                    If IsStdNormFlow(Units) Then
                                        ' run oriented rate conversion factor is being used in standard volume flow mode
                                        If JctObj(JctIndex).NumberOfPipes = 1 Then
                                            TempPipeIndex = JctObj(JctIndex).PipeIndex(1)
                                            ConvertFactor = Convert_from_lbm_s(Units, TempPipeIndex, -1, -1)
                                        Else
                                            ' Bug 7677
                                            ' boundary junction with more than 1 pipe, verify it is a pressure type
                                            If IsJctAPressTypeBoundary(JctIndex) Then
                                                'UpdateConcentrations
                                                If (SystemData.DatabaseSource = 2 Or SystemData.DatabaseSource = 3) And SolutionData.ConcentrationBalance Then
                                                    ' For a multi-pipe pressure-type boundary, database
                                                    ' sources 2 or 3 update Chempak concentrations, and
                                                    ' source 6 updates the STP conditions. This happens
                                                    ' before the per-pipe factor is taken, so the factor
                                                    ' sees current fluid data.
                                                    Chempak.AFTSetConcentrations(NumberOfPureFluids, JctIndex, objtypesEnum.objtypeJct, SolutionData.ConcentrationBalance)

                                                ElseIf SystemData.DatabaseSource = 6 And SolutionData.ConcentrationBalance Then
                                                    UpdateSTPConditions(JctIndex, objtypesEnum.objtypeJct)
                                                End If

                                                ' Both the pressure-type and other multi-pipe
                                                ' branches end by using the first connected pipe.
                                                ' They differ only in the concentration update done
                                                ' beforehand.
                                                TempPipeIndex = JctObj(JctIndex).PipeIndex(1)
                                                ConvertFactor = Convert_from_lbm_s(Units, TempPipeIndex, -1, -1)
                                            Else
                                                TempPipeIndex = JctObj(JctIndex).PipeIndex(1)
                                                ConvertFactor = Convert_from_lbm_s(Units, TempPipeIndex, -1, -1)
                                            End If
                                        End If
                                    End If

                                End If

                            End If
                            TempArray(x) = -ConvertFactor * FlowImbalance(JctIndex, PhaseFlag, False)
                        End If
                    Else ' TempNumber
                        ' Bug #4802 - recalc the convert factor
                        If ConvertUnits AndAlso OutType = OutIndexToMassFlow AndAlso IsStdNormFlow(Units) Then
                            ' File values in standard or normal units get their factor from
                            ' GetStdOrNormConvFactor for this element and step, because the live
                            ' pipe data is not used on this path.
                            ConvertFactor = GetStdOrNormConvFactor(objtypesEnum.objtypeJct, Index, x, Units, TimeStep)
                        End If
                        TempArray(x) = ConvertFactor * TempNumber

                    End If
                Next
            ' Through-flow is undefined for several junction layouts, and the checks below run in
            ' order with the first match winning. A closed junction therefore reports 0 even if it
            ' also has more than two pipes.
            Case OutIndexToMassFlowThru, OutIndexToVolFlowThru
                If OutType = OutIndexToVolFlowThru Then
                    If ConvertUnits Then
                        ConvertFactor = Convert_From_CFS(Units)
                    End If
                    PhaseFlag = 0
                Else
                    If ConvertUnits Then
                        ConvertFactor = Convert_from_lbm_s(Units, -1, -1, -1)
                    End If
                    PhaseFlag = 1
                End If

                For x = Startx To Stopx

                    Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)

                    If JctIndex > 0 Then
                        J2 = JctObj(JctIndex)
                        ' A junction closed by another object reports zero through-flow. The only
                        ' exception is a two-pipe spray, which falls through to the later spray
                        ' checks.
                        If Not String.IsNullOrEmpty(JctObj(JctIndex).JctClosedBy) And Not (J2.JctType = JunctionTypeEnum.SPRAY And J2.NumberOfPipes = 2) Then 'says closed -- add in check for equiv jct
                            '   Jct is forced closed by another pipe or vert sep,eq jct, the closing of JctPress and JctLink is handled directly
                            '       forcing Jct(jct).PipeClosedStatus   = ForceClosed and Jct(pipe index - for JctLink closed)
                            '   Here, when a Jct is forced closed set to 0
                            'Note:  Jct(joined to pipe).PipeClosedStatus is checked in JctFlowsUpdatePLF to zero flow if pipe is closed by a joined jct
                            TempArray(x) = 0
                        ElseIf J2.NumberOfPipes > 2 Then
                            ' With more than two pipes there is no single through path, so the
                            ' flag value is written.
                            TempArray(x) = GetSpecialOutputFlags(3, False)
                        '========================================================================================
                        'Removes the problem of junction thru flows between zero and 1% close to the answer
                        '   Bug 5340
                        '========================================================================================
                        ElseIf (J2.JctType = JunctionTypeEnum.TANK Or J2.JctType = JunctionTypeEnum.PRESSURE_KNOWN) And J2.NumberOfPipes = 2 Then
                            ' Two-pipe tank and known-pressure junctions also get the flag rather
                            ' than a computed through-flow.
                            TempArray(x) = GetSpecialOutputFlags(3, False)
                        ElseIf J2.JctType = JunctionTypeEnum.SPRAY And J2.JctEqnNumber > 0 Then
                            'the vapor thru flow is being calculated thru the error pipe
                            TempArray(x) = GetSpecialOutputFlags(3, False)
                        ElseIf J2.JctType = JunctionTypeEnum.RELIEF_VALVE And J2.JctEqnNumber > 0 Then
                            'the vapor thru flow is being calculated thru the error pipe
                            TempArray(x) = GetSpecialOutputFlags(3, False)
                        ElseIf J2.JctType = JunctionTypeEnum.BRANCH And J2.NumberOfPipes = 2 And Not JctObj(JctIndex).FlowJct = 0 Then
                            'if there is flow thru on a 2 pipe control volume the total flow thru is undefined
                            '   - The implicit junction thru flow calculation which attempts to assign the unused portion
                            '     of the total flow to the opposite branch of a control volume is only valid if the
                            '     total control volume flow is zero.
                            'If jct(junction).flowThru does not equal 0, this should be applied only to junction total flow thru
                            '     (jct(junction).jct(juction).FLowJct) because it is an explicit junction thru flow
                            '     (as compared to an implicit jct(junction).pipe(pipe).PLFThruFlow)
                            TempArray(x) = GetSpecialOutputFlags(3, False)
                        ElseIf J2.JctType = JunctionTypeEnum.SEPARATOR_JCT And Not JctObj(JctIndex).FlowJct = 0 Then
                            'This now covers multiphase junction total flow thru
                            TempArray(x) = GetSpecialOutputFlags(3, False)
                        Else


                            ' Same per-pipe standard or normal volume factor logic as the net-flow
                            ' case, here without a concentration-balance test.
                            If ConvertUnits Then
                                ' Bug #4802 - recalc the convert factor
                                If OutType = OutIndexToMassFlowThru Then
                                    If IsStdNormFlow(Units) Then
                                        ' run oriented rate conversion factor is being used in standard volume flow mode
                                        If JctObj(JctIndex).NumberOfPipes = 1 Then
                                            TempPipeIndex = JctObj(JctIndex).PipeIndex(1)
                                            ConvertFactor = Convert_from_lbm_s(Units, TempPipeIndex, -1, -1)
                                        Else
                                            ' Bug 7677
                                            ' boundary junction with more than 1 pipe, verify it is a pressure type
                                            If IsJctAPressTypeBoundary(JctIndex) Then
                                                'UpdateConcentrations
                                                If (SystemData.DatabaseSource = 2 Or SystemData.DatabaseSource = 3) And SolutionData.ConcentrationBalance Then
                                                    Chempak.AFTSetConcentrations(NumberOfPureFluids, JctIndex, objtypesEnum.objtypeJct, SolutionData.ConcentrationBalance)

                                                ElseIf SystemData.DatabaseSource = 6 And SolutionData.ConcentrationBalance Then
                                                    UpdateSTPConditions(JctIndex, objtypesEnum.objtypeJct)
                                                End If

                                                TempPipeIndex = JctObj(JctIndex).PipeIndex(1)
                                                ConvertFactor = Convert_from_lbm_s(Units, TempPipeIndex, -1, -1)
                                            Else
                                                TempPipeIndex = JctObj(JctIndex).PipeIndex(1)
                                                ConvertFactor = Convert_from_lbm_s(Units, TempPipeIndex, -1, -1)
                                            End If
                                        End If
                                    End If
                                End If

                            End If
                            ' The through-flow is the flow of the first open upstream pipe, taken
                            ' at that pipe's station 2, times an optional sign.
                            TempPipeIndex = JctObj(JctIndex).GetFirstOpenUpstreamPipeIndex(False)

                            ' For a spray, the sign of pipe 1's signed index sets the direction.
                            ' If the chosen pipe has a nonzero SpecialConditionSolver and pipe 2
                            ' exists with zero, pipe 2 and its sign are used instead. Other types
                            ' use +1.
                            If J2.JctType = JunctionTypeEnum.SPRAY Then
                                SecondPipe = Math.Sign(JctObj(JctIndex).PipeIndexSigned(1)) ' assume it's pipe 1
                                If PipeObj(TempPipeIndex).SpecialConditionSolver Then
                                    If JctObj(JctIndex).PipeIndex(2) > 0 Then
                                        If PipeObj(JctObj(JctIndex).PipeIndex(2)).SpecialConditionSolver = 0 Then
                                            TempPipeIndex = JctObj(JctIndex).PipeIndex(2)
                                            SecondPipe = Math.Sign(JctObj(JctIndex).PipeIndexSigned(2))
                                        End If
                                    End If
                                End If
                            Else
                                SecondPipe = 1
                            End If

                            If PhaseFlag = 0 Then
                                ' must convert to volume flow so divide by rho
                                ' note we are dealing with a static property in Jct() but a total property in Pipe()
                                ' so in the ratio of mass flow to rho, density has to be static.
                                TempArray(x) = ConvertFactor * PipeObj(TempPipeIndex).OutputFlowPipe / DensityStaticInPipe(TempPipeIndex, 2, -1.0E+20) * SecondPipe
                            Else
                                ' Mass through-flow uses the pipe flow directly with the factor
                                ' and the sign.
                                TempArray(x) = ConvertFactor * PipeObj(TempPipeIndex).OutputFlowPipe * SecondPipe
                            End If
                        End If
                        'UPGRADE_NOTE: Object J2 may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
                        J2 = Nothing
                    Else ' TempNumber
                        ' File values above the threshold are scaled, with a step-specific
                        ' standard or normal factor for mass through-flow. Flags are copied
                        ' unchanged.
                        If TempNumber > GetSpecialOutputFlags(0, True) And ConvertUnits Then
                            ' Bug #4802 - need to recalc the convert factor
                            If ConvertUnits Then
                                If OutType = OutIndexToMassFlowThru Then
                                    If IsStdNormFlow(Units) Then
                                        ' run oriented rate conversion factor is being used in standard volume flow mode
                                        ConvertFactor = GetStdOrNormConvFactor(objtypesEnum.objtypeJct, Index, x, Units, TimeStep)
                                    End If
                                End If

                            End If

                            TempArray(x) = ConvertFactor * TempNumber
                        Else
                            TempArray(x) = TempNumber
                        End If
                    End If
                Next
            ' Without heat transfer modelled the flag is written. Otherwise, for the listed
            ' junction types, it sums each connected pipe's stagnation enthalpy times flow, scaled
            ' by the factor from Convert_From_Btu_p_s.
            Case OutIndexToAreaVena
                If ConvertUnits Then
                    ConvertFactor = Convert_From_Btu_p_s(Units)
                End If

                For x = Startx To Stopx

                    Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)

                    If JctIndex > 0 Then
                        If (Not IsHeatTransferModeled()) Then
                            TempArray(x) = GetSpecialOutputFlags(3, False)
                        Else
                            TempX = 0
                            Select Case JctObj(JctIndex).JctType
                                ' The sign of each signed pipe index selects the pipe end read:
                                ' positive reads station 2, negative reads station 1. The same
                                ' sign, negated, sets the direction of the term.
                                Case 1, 2, 3, 4, 15, 16, 17, 21, 26
                                    For i = 1 To JctObj(JctIndex).NumberOfPipes
                                        TempStNoSigned = JctObj(JctIndex).PipeIndexSigned(i)
                                        TempPipeIndex = Math.Abs(TempStNoSigned)
                                        If TempStNoSigned > 0 Then
                                            TempStNo = 2
                                        Else
                                            TempStNo = 1
                                        End If
                                        ' Example: pipe +5 with enthalpy 100 and flow 2 adds -200,
                                        ' and pipe -6 with enthalpy 120 and flow 2 adds +240,
                                        ' giving a net TempX of 40.
                                        TempStData = -Math.Sign(TempStNoSigned) * PipeObj(TempPipeIndex).OutputEnthalpyStag(TempStNo) * PipeObj(TempPipeIndex).OutputFlowPipe
                                        TempX = TempX + TempStData
                                    Next
                                ' For types outside the list no term is added, so TempX stays 0
                                ' and the element ends as 0 after the scaling below.
                                Case Else
                                    TempArray(x) = 0
                            End Select
                            TempArray(x) = ConvertFactor * TempX
                        End If
                    Else
                        If TempNumber > GetSpecialOutputFlags(0, True) Then
                            TempArray(x) = ConvertFactor * TempNumber
                        Else
                            TempArray(x) = TempNumber
                        End If
                    End If

                Next 'X


            ' The live area comes from FindSonicAreaForOutput and is scaled by a square-feet
            ' factor only when above the threshold.
            Case OutIndexToArea
                If ConvertUnits Then
                    ConvertFactor = Convert_From_Feet_Squared(Units)
                End If

                For x = Startx To Stopx

                    Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)

                    If JctIndex > 0 Then
                        ' The very large negative value is the starting value handed to
                        ' FindSonicAreaForOutput, and its return replaces it.
                        TempArea = -1.0E+30!
                        TempArea = FindSonicAreaForOutput(JctIndex, TempArea)
                    Else
                        TempArea = TempNumber
                    End If

                    If TempArea > GetSpecialOutputFlags(0, True) And ConvertUnits Then
                        TempArray(x) = ConvertFactor * TempArea
                    Else
                        TempArray(x) = TempArea
                    End If
                Next
            ' The first elevation is scaled by the length factor. There is no flag check here, so
            ' file values are always multiplied.
            Case OutIndexToElevation
                If ConvertUnits Then
                    ConvertFactor = Convert_From_Feet(Units)
                End If

                For x = Startx To Stopx
                    Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)

                    If JctIndex > 0 Then
                        TempArray(x) = ConvertFactor * JctObj(JctIndex).JctElevation(1)
                    Else
                        TempArray(x) = ConvertFactor * TempNumber
                    End If
                Next
            ' The loss factor is FinalKFactor, unconverted. Two cases replace it with the flag: a
            ' negative value at a control valve or weir, and a pump whose PumpCategory is 4.
            Case OutIndexToLoss1
                For x = Startx To Stopx
                    Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)

                    If JctIndex > 0 Then
                        TempArray(x) = FinalKFactor(JctIndex, False)
                        If (TempArray(x) < 0.0# AndAlso (JctObj(JctIndex).JctType = JunctionTypeEnum.CONTROL_VALVE Or JctObj(JctIndex).JctType = JunctionTypeEnum.WEIR)) Then
                            TempArray(x) = GetSpecialOutputFlags(3, False)
                        Else
                            If (JctObj(JctIndex).JctType = JunctionTypeEnum.PUMP AndAlso JctObj(JctIndex).JPump.PumpCategory = 4) Then
                                TempArray(x) = GetSpecialOutputFlags(3, False)
                            End If
                        End If
                    Else
                        TempArray(x) = TempNumber
                    End If
                Next
            ' Cost output: the factor starts at 1 and changes only for the engineering and
            ' monetary categories. Any other category leaves values unscaled.
            Case OutIndexToEndSrcQuantity
                If ConvertUnits Then
                    ConvertFactor = 1
                End If

                'Call Optimization to get Objective Function Category and Cost Code.
                If IsAutomatedSizingUsedAny() Then
                    'Get Objective Function Characteristics from Optimization Module.
                    OptimizationCategory = OptimizationData.ObjectiveCategory
                    ' The category and cost type come from the optimization settings when
                    ' automated sizing is in use, otherwise from the cost settings. Both arrays
                    ' are read at index 1.
                    OptimizationCostType = OptimizationData.ObjectiveCostType(1)           'Note 1-Based Array.
                Else
                    OptimizationCategory = CostSettings.CostDataType
                    OptimizationCostType = CostSettings.CostType(1)                       'Note 1-Based Array.
                End If

                ' For "Engineering" Data Type, Cost will always be converted by Internal Factor.
                If OptimizationCategory = Optimization_Mod.optobjCategoryEnum.optobjCatEngineering Then
                    ' The engineering category takes its factor from the cost type and the
                    ' requested Units.
                    If ConvertUnits Then
                        ConvertFactor = GetEngUnitConversionFactor(OptimizationCostType, Units)
                    End If
                ElseIf OptimizationCategory = Optimization_Mod.optobjCategoryEnum.optobjCatMonetary Then
                    ' If Units are not in the AutoDetectCount family, the preferred units are used
                    ' for the factor. They are also written into the junction display order, a
                    ' side effect that changes later output labels.
                    If Not IsUnitsInFamily(AutoDetectCount, Units) Then
                        'Convert SI Units to Non-SI Units.
                        If ConvertUnits Then
                            ConvertFactor = Convert_From_USDollars(ParameterData.PreferredUnits(AutoDetectCount))
                        End If
                        'Save Order for Preferred Units for Output Later (Will Always be in Family).
                        TempInteger = GetOutputParameterOrder(objtypesEnum.objtypeJct, OutIndexToEndSrcQuantity)
                        OutputData.DisplayOrderJct(TempInteger).OutputDisplayUnits = ParameterData.PreferredUnits(AutoDetectCount)
                    Else
                        ' Disregard 1-Time Preferred Units Display.
                        'Convert non-SI Units to SI Units.
                        If ConvertUnits Then
                            ConvertFactor = Convert_From_USDollars(Units)
                        End If
                    End If
                End If

                For x = Startx To Stopx
                    Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)

                    If JctIndex > 0 Then
                        ' Junctions below the cost-report optimization level get the flag.
                        ' Otherwise the element is CostTypeAmount(0) times the factor.
                        If JctObj(JctIndex).JctOptimizationLevel >= optlevelEnum.optlevelCostReportOnly Then
                            TempArray(x) = ConvertFactor * JctObj(JctIndex).CostTypeAmount(0)
                        Else
                            TempArray(x) = GetSpecialOutputFlags(3, False)
                        End If
                    Else
                        If TempNumber > GetSpecialOutputFlags(0, True) Then
                            TempArray(x) = ConvertFactor * TempNumber
                        Else
                            TempArray(x) = TempNumber
                        End If
                    End If
                Next
            ' RestrictionMachNumber gives a value for the junction's restriction, which gates the
            ' result. Above the threshold, a static pressure is computed from the first pipe's
            ' station-2 stagnation state and that value.
            Case OutIndexToNCmetric
                For x = Startx To Stopx
                    Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)

                    If JctIndex > 0 Then
                        TempPipeIndex = JctObj(JctIndex).PipeIndex(1)
                        TempTotalFlowThruJct = RestrictionMachNumber(JctIndex, TempRestriction)
                        If TempTotalFlowThruJct > GetSpecialOutputFlags(0, True) Then                      ' flag - isolated, steady, impeller quit, NMC solution
                            ' Several steps below depend on this order: PStatic receives that
                            ' value along with the station-2 stagnation pressure, gamma, gas
                            ' constant and temperatures of pipe 1, and -1 as the last argument.
                            Temp = PStatic(TempPipeIndex, PipeObj(TempPipeIndex).OutputPressureStag(2), TempTotalFlowThruJct, PipeObj(TempPipeIndex).OutputGamma(2), PipeObj(TempPipeIndex).OutputRg(2), PipeObj(TempPipeIndex).OutputTemperatureStag(2), PipeObj(TempPipeIndex).OutputTemperatureStatic(2), -1)
                        Else
                            Temp = GetSpecialOutputFlags(3, False)
                        End If

                        ' A computed pressure at or below the threshold is replaced by the flag
                        ' rather than passed through, unlike the file path below.
                        If Temp > GetSpecialOutputFlags(0, True) Then
                            If ConvertUnits Then
                                TempArray(x) = ConvertPressure(CSng(Temp), "", Units, -1)
                            Else
                                TempArray(x) = Temp
                            End If
                        Else
                            TempArray(x) = GetSpecialOutputFlags(3, False)
                        End If
                    Else
                        If TempNumber > GetSpecialOutputFlags(0, True) And ConvertUnits Then
                            TempArray(x) = ConvertPressure(CSng(TempNumber), "", Units, -1)
                        Else
                            TempArray(x) = TempNumber
                        End If
                    End If
                Next
            ' Same gating as the previous case, but TStatic turns the first pipe's station-2
            ' stagnation temperature and static pressure into a static temperature at the
            ' restriction.
            Case OutindexToNcTemp
                For x = Startx To Stopx
                    Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)
                    If JctIndex > 0 Then
                        TempPipeIndex = JctObj(JctIndex).PipeIndex(1)
                        TempTotalFlowThruJct = RestrictionMachNumber(JctIndex, TempRestriction)
                        If TempTotalFlowThruJct > GetSpecialOutputFlags(0, True) Then                      ' flag - isolated, steady, impeller quit, NMC solution
                            With PipeObj(TempPipeIndex)
                                Temp = TStatic(TempPipeIndex, .OutputTemperatureStag(2), .OutputPressureStatic(2), TempTotalFlowThruJct, .OutputGamma(2), .OutputRg(2), -1)
                            End With
                        Else
                            Temp = GetSpecialOutputFlags(3, False)
                        End If

                        If Temp > GetSpecialOutputFlags(0, True) Then
                            If ConvertUnits Then
                                TempArray(x) = ConvertTemperature(CSng(Temp), "", Units)
                            Else
                                TempArray(x) = Temp
                            End If
                        Else
                            TempArray(x) = GetSpecialOutputFlags(3, False)
                        End If
                    Else
                        If TempNumber > GetSpecialOutputFlags(0, True) And ConvertUnits Then
                            TempArray(x) = ConvertTemperature(CSng(TempNumber), "", Units)
                        Else
                            TempArray(x) = TempNumber
                        End If
                    End If
                Next
            Case OutIndexToNCdeltah
                If ConvertUnits Then
                    ConvertFactor = Convert_From_Btu_p_lbm(Units)
                End If

                For x = Startx To Stopx
                    Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)

                    If JctIndex > 0 Then
                        TempPipeIndex = JctObj(JctIndex).PipeIndex(1)

                        TempTotalFlowThruJct = RestrictionMachNumber(JctIndex, TempRestriction)
                        If TempTotalFlowThruJct > GetSpecialOutputFlags(0, True) Then                      ' flag - isolated, steady, impeller quit, NMC solution
                            With PipeObj(TempPipeIndex)
                                Temp = TStatic(TempPipeIndex, .OutputTemperatureStag(2), .OutputPressureStatic(2), TempTotalFlowThruJct, .OutputGamma(2), .OutputRg(2), -1)
                                ' The restriction velocity is the value from RestrictionMachNumber
                                ' times the a_calc result at the static temperature and the
                                ' restriction value.
                                TempStData = TempTotalFlowThruJct * a_calc(Temp, TempRestriction, .OutputGamma(2), .OutputRg(2))
                                ' The result is the pipe's station-2 stagnation enthalpy less a
                                ' fixed coefficient times the squared velocity, then scaled by the
                                ' enthalpy factor.
                                TempCondition = .OutputEnthalpyStag(2) - 0.00001997056415669279 * TempStData ^ 2
                            End With

                            TempArray(x) = ConvertFactor * TempCondition
                        Else
                            TempArray(x) = GetSpecialOutputFlags(3, False)
                        End If

                    Else
                        If TempNumber > GetSpecialOutputFlags(0, True) Then
                            TempArray(x) = ConvertFactor * TempNumber
                        Else
                            TempArray(x) = TempNumber
                        End If
                    End If
                Next
            ' This case works from the first open upstream pipe rather than pipe 1. It scales by a
            ' density factor, and a zero CdASolver(True) gives the flag, which avoids dividing by
            ' zero below.
            Case OutindexToNChOutlet
                If ConvertUnits Then
                    ConvertFactor = Convert_From_lbm_ft3(Units)
                End If
                For x = Startx To Stopx

                    Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)


                    If JctIndex > 0 Then
                        TempPipeIndex = JctObj(JctIndex).GetFirstOpenUpstreamPipeIndex(False)

                        TempTotalFlowThruJct = RestrictionMachNumber(JctIndex, TempRestriction)
                        If TempTotalFlowThruJct > GetSpecialOutputFlags(0, True) Then                      ' flag - isolated, steady, impeller quit, NMC solution
                            If JctObj(JctIndex).CdASolver(True) = 0 Then
                                TempArray(x) = GetSpecialOutputFlags(3, False)
                            ElseIf TempTotalFlowThruJct = 0 Then
                                ' When the gating value is exactly 0 there is no velocity to
                                ' divide by, so the pipe's station-2 static density is used
                                ' directly.
                                TempArray(x) = ConvertFactor * DensityStaticInPipe(TempPipeIndex, 2, -1.0E+20)
                            Else
                                ' Junctions with an equation number use their own static
                                ' temperature and the negated net flow into the junction. Others
                                ' use the pipe's TStatic result and the pipe flow.
                                If JctObj(JctIndex).JctEqnNumber > 0 Then
                                    Temp = JctObj(JctIndex).OutputTemperatureStatic
                                    TempStData = TempTotalFlowThruJct * a_calc(Temp, TempRestriction, PipeObj(TempPipeIndex).OutputGamma(2), PipeObj(TempPipeIndex).OutputRg(2))
                                    ' Flow divided by velocity and by CdA gives a density. For
                                    ' example, flow 10, velocity 500 and CdA 0.02 give 10 / 500 /
                                    ' 0.02 = 1.
                                    TempCondition = -NetFlowIntoJunction(JctIndex, 1) / TempStData / JctObj(JctIndex).CdASolver(True)
                                Else
                                    With PipeObj(TempPipeIndex)
                                        Temp = TStatic(TempPipeIndex, .OutputTemperatureStag(2), .OutputPressureStatic(2), TempTotalFlowThruJct, .OutputGamma(2), .OutputRg(2), -1)
                                        TempStData = TempTotalFlowThruJct * a_calc(Temp, TempRestriction, .OutputGamma(2), .OutputRg(2))

                                        ' Same division as above, using the upstream pipe flow in
                                        ' place of the junction's net inflow.
                                        TempCondition = .OutputFlowPipe / TempStData / JctObj(JctIndex).CdASolver(True)
                                    End With

                                End If
                                TempArray(x) = ConvertFactor * TempCondition
                            End If
                        Else
                            TempArray(x) = GetSpecialOutputFlags(3, False)
                        End If
                    Else
                        If TempNumber > GetSpecialOutputFlags(0, True) Then
                            TempArray(x) = ConvertFactor * TempNumber
                        Else
                            TempArray(x) = TempNumber
                        End If

                    End If

                Next
            ' Velocity at the restriction: the gating value times a_calc at the TStatic
            ' temperature, scaled by the feet-per-second factor.
            Case OutindexToNxvelo
                If ConvertUnits Then
                    ConvertFactor = Convert_From_FPS(Units)
                End If

                For x = Startx To Stopx

                    Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)

                    If JctIndex > 0 Then
                        TempPipeIndex = JctObj(JctIndex).PipeIndex(1)
                        TempTotalFlowThruJct = RestrictionMachNumber(JctIndex, TempRestriction)
                        If TempTotalFlowThruJct > GetSpecialOutputFlags(0, True) Then
                            ' flag - isolated, steady, impeller quit, NMC solution
                            With PipeObj(TempPipeIndex)
                                Temp = TStatic(TempPipeIndex, .OutputTemperatureStag(2), .OutputPressureStatic(2), TempTotalFlowThruJct, .OutputGamma(2), .OutputRg(2), -1)
                                TempStData = TempTotalFlowThruJct * a_calc(Temp, TempRestriction, .OutputGamma(2), .OutputRg(2))
                            End With
                            TempArray(x) = ConvertFactor * TempStData
                        Else
                            TempArray(x) = GetSpecialOutputFlags(3, False)
                        End If
                    Else
                        If TempNumber > GetSpecialOutputFlags(0, True) And ConvertUnits Then
                            TempArray(x) = ConvertFactor * TempNumber
                        Else
                            TempArray(x) = TempNumber
                        End If
                    End If
                Next
            ' The RestrictionMachNumber result itself is stored unconverted, with the flag written
            ' when it is at or below the threshold.
            Case OutIndexToNC
                For x = Startx To Stopx

                    Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)

                    If JctIndex > 0 Then
                        TempPipeIndex = JctObj(JctIndex).PipeIndex(1)
                        TempTotalFlowThruJct = RestrictionMachNumber(JctIndex, TempRestriction)
                        If TempTotalFlowThruJct > GetSpecialOutputFlags(0, True) Then
                            TempArray(x) = TempTotalFlowThruJct
                        Else
                            TempArray(x) = GetSpecialOutputFlags(3, False)
                        End If
                    Else
                        TempArray(x) = TempNumber
                    End If
                Next
            ' This case reports the junction's second elevation, scaled with the same length
            ' factor as elevations.
            Case OutindexToNCRoutAreaRatio
                If ConvertUnits Then
                    ConvertFactor = Convert_From_Feet(Units)
                End If

                For x = Startx To Stopx

                    Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)

                    If JctIndex > 0 Then
                        'Two Pipe Junctions
                        With JctObj(JctIndex)
                            TempArray(x) = ConvertFactor * .JctElevation(2)
                        End With
                    Else
                        TempArray(x) = ConvertFactor * TempNumber
                    End If

                Next
            ' The live pressure drop comes from DP_Jct and is converted with -1 for ambient
            ' pressure. Values at or below the threshold are copied as they stand.
            Case OutIndexToDeltaP
                For x = Startx To Stopx

                    Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)

                    If JctIndex > 0 Then

                        TempPress = DP_Jct(JctIndex)
                        If TempPress > GetSpecialOutputFlags(0, True) Then
                            If ConvertUnits Then
                                TempArray(x) = ConvertPressure(TempPress, "", Units, -1)
                            Else
                                TempArray(x) = TempPress
                            End If
                        Else
                            TempArray(x) = TempPress
                        End If
                    Else
                        If TempNumber > GetSpecialOutputFlags(0, True) And ConvertUnits Then
                            TempArray(x) = ConvertPressure(CSng(TempNumber), "", Units, -1)
                        Else
                            TempArray(x) = TempNumber
                        End If
                    End If
                Next
            ' This OutType writes nothing to TempArray.
            Case OutIndexToAccErr
            ' Design factor, model status, solution status, special-condition code and junction
            ' state below are all copied without conversion from the object or the file.
            Case OutIndexToDesignFactor
                For x = Startx To Stopx

                    Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)

                    If JctIndex > 0 Then
                        TempArray(x) = JctObj(JctIndex).DesignFactor
                    Else
                        TempArray(x) = TempNumber
                    End If
                Next
            ' Accumulated quantities have no meaning for a steady run, so every element gets the
            ' flag there. Step 0 always reports zero accumulation.
            Case OutIndexToMassFlowAcc
                If ConvertUnits Then
                    ConvertFactor = Convert_From_lbm(Units)
                End If

                For x = Startx To Stopx

                    Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)

                    If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
                        TempArray(x) = GetSpecialOutputFlags(3, False)
                    Else
                        If TimeStep = 0 Then
                            TempArray(x) = 0.0#
                        Else
                            If JctIndex > 0 Then
                                'Get a Mass Flow for the Passed TimeStep
                                If JctObj(JctIndex).OutputMassFlowAcc > GetSpecialOutputFlags(0, True) Then
                                    ' If the stored accumulation is at or below the threshold,
                                    ' nothing is written, so TempArray(x) keeps the caller's value
                                    ' on the live path.
                                    TempArray(x) = JctObj(JctIndex).OutputMassFlowAcc
                                    TempArray(x) = ConvertFactor * TempArray(x)
                                End If
                            Else
                                If TempNumber > GetSpecialOutputFlags(0, True) Then
                                    TempArray(x) = ConvertFactor * TempNumber
                                Else
                                    TempArray(x) = TempNumber
                                End If
                            End If
                        End If
                    End If
                Next
            ' Same rules as accumulated mass flow, using the volume accumulator and a cubic-feet
            ' factor.
            Case OutIndexToVolFlowAcc
                If ConvertUnits Then
                    ConvertFactor = Convert_From_Feet_Cubed(Units)
                End If

                For x = Startx To Stopx

                    Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)

                    If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
                        TempArray(x) = GetSpecialOutputFlags(3, False)
                    Else
                        If TimeStep = 0 Then
                            TempArray(x) = 0.0#
                        Else
                            If JctIndex > 0 Then
                                'Get a Vol Flow for the Passed TimeStep
                                If JctObj(JctIndex).OutputVolFlowAcc > GetSpecialOutputFlags(0, True) Then
                                    TempArray(x) = JctObj(JctIndex).OutputVolFlowAcc
                                    TempArray(x) = ConvertFactor * TempArray(x)
                                End If
                            Else
                                If TempNumber > GetSpecialOutputFlags(0, True) Then
                                    TempArray(x) = ConvertFactor * TempNumber
                                Else
                                    TempArray(x) = TempNumber
                                End If
                            End If
                        End If
                    End If
                Next
            ' Same rules again for accumulated through mass flow, scaled by the mass factor.
            Case OutIndexToMassFlowThruAcc
                If ConvertUnits Then
                    ConvertFactor = Convert_From_lbm(Units)
                End If

                For x = Startx To Stopx

                    Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)

                    If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
                        TempArray(x) = GetSpecialOutputFlags(3, False)
                    Else
                        If TimeStep = 0 Then
                            TempArray(x) = 0.0#
                        Else
                            If JctIndex > 0 Then
                                'Get a Mass Flow for the Passed TimeStep
                                If JctObj(JctIndex).OutputMassFlowThruAcc > GetSpecialOutputFlags(0, True) Then
                                    TempArray(x) = JctObj(JctIndex).OutputMassFlowThruAcc
                                    TempArray(x) = ConvertFactor * TempArray(x)
                                End If
                            Else
                                If TempNumber > GetSpecialOutputFlags(0, True) Then
                                    TempArray(x) = ConvertFactor * TempNumber
                                Else
                                    TempArray(x) = TempNumber
                                End If
                            End If
                        End If
                    End If
                Next

            ' Same rules for accumulated through volume flow, scaled by the cubic-feet factor.
            Case OutIndexToVolFlowThruAcc
                If ConvertUnits Then
                    ConvertFactor = Convert_From_Feet_Cubed(Units)
                End If

                For x = Startx To Stopx

                    Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)

                    If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
                        TempArray(x) = GetSpecialOutputFlags(3, False)
                    Else
                        If TimeStep = 0 Then
                            TempArray(x) = 0.0#
                        Else
                            If JctIndex > 0 Then
                                'Get a Vol Flow for the Passed Time
                                If JctObj(JctIndex).OutputVolFlowThruAcc > GetSpecialOutputFlags(0, True) Then
                                    TempArray(x) = JctObj(JctIndex).OutputVolFlowThruAcc
                                    TempArray(x) = ConvertFactor * TempArray(x)
                                End If
                            Else
                                If TempNumber > GetSpecialOutputFlags(0, True) Then
                                    TempArray(x) = ConvertFactor * TempNumber
                                Else
                                    TempArray(x) = TempNumber
                                End If
                            End If
                        End If
                    End If
                Next
            Case OutIndexToModelStatus
                For x = Startx To Stopx
                    Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)

                    If JctIndex > 0 Then
                        TempArray(x) = JctObj(JctIndex).ModelStatus
                    Else
                        TempArray(x) = TempNumber
                    End If
                Next
            Case OutIndexToSolutionStatus
                For x = Startx To Stopx

                    Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)

                    If JctIndex > 0 Then
                        TempArray(x) = JctObj(JctIndex).SolutionStatus
                    Else
                        TempArray(x) = TempNumber
                    End If
                Next
            Case OutIndexToSpecialConditionSolver
                For x = Startx To Stopx

                    Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)

                    If JctIndex > 0 Then
                        TempArray(x) = JctObj(JctIndex).SpecialConditionSolver
                    Else
                        TempArray(x) = TempNumber
                    End If
                Next
            Case OutIndexToJctState
                For x = Startx To Stopx

                    Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)

                    If JctIndex > 0 Then
                        TempArray(x) = JctObj(JctIndex).GetJctState()
                    Else
                        TempArray(x) = TempNumber
                    End If
                Next

            ' Only junction type 9 has a valve type to report, read from its control-valve data.
            ' All other types report 0.
            Case OutIndexToValveType
                For x = Startx To Stopx

                    Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)

                    If JctIndex > 0 Then
                        JType = JctObj(JctIndex).JctType
                        Select Case JType
                            Case 9
                                TempArray(x) = JctObj(JctIndex).JControlValve.ValveType
                            Case Else
                                TempArray(x) = 0
                        End Select
                    Else
                        TempArray(x) = TempNumber
                    End If
                Next
            ' Ambient pressure at the first elevation, converted with -1 as the ambient argument.
            ' Unlike the other cases there is no flag test, so file values are always converted
            ' when ConvertUnits is set.
            Case OutindexToAmbPress1
                For x = Startx To Stopx

                    Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)

                    If JctIndex > 0 Then
                        Temp = GetPAmbientAt(PressureAmbientLocationEnum.UseElevation, 0, 0, JctObj(JctIndex).JctElevation(1), 0)
                    Else
                        Temp = TempNumber
                    End If

                    If ConvertUnits Then
                        TempArray(x) = ConvertPressure(CSng(Temp), "", Units, -1)
                    Else
                        TempArray(x) = Temp
                    End If
                Next
            ' Same as the first ambient case but at the second elevation.
            Case OutindexToAmbPress2
                For x = Startx To Stopx

                    Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)

                    If JctIndex > 0 Then
                        Temp = GetPAmbientAt(PressureAmbientLocationEnum.UseElevation, 0, 0, JctObj(JctIndex).JctElevation(2), 0)
                    Else
                        Temp = TempNumber
                    End If

                    If ConvertUnits Then
                        TempArray(x) = ConvertPressure(CSng(Temp), "", Units, -1)
                    Else
                        TempArray(x) = Temp
                    End If
                Next
            ' Equivalent length: the friction factor of the first pipe is found from its flow and
            ' a Reynolds number taken at that pipe's static temperature and pressure. It is kept
            ' in TempX2 for the branches below.
            Case OutIndexToFIP
                If ConvertUnits Then
                    ConvertFactor = Convert_From_Feet(Units)
                End If

                For x = Startx To Stopx

                    Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)

                    If JctIndex > 0 Then
                        TempPipeIndex = JctObj(JctIndex).PipeIndex(1)
                        If TempPipeIndex > 0 Then
                            With PipeObj(TempPipeIndex)
                                TempX2 = f_factor(TempPipeIndex, .OutputFlowPipe, Re_Arrow(TempPipeIndex, .OutputFlowPipe, TemperatureStaticInPipe(TempPipeIndex, 0), PressureStaticInPipe(TempPipeIndex, 0), False, False, 0, 0, 0, 0), False, -1, True, -1)
                            End With
                        End If

                        ' Control valves get the flag. Valves with LossType 10, and elbows of type
                        ' 5, report their stored equivalent length scaled by the length factor.
                        If JctObj(JctIndex).JctType = JunctionTypeEnum.CONTROL_VALVE Then
                            TempArray(x) = GetSpecialOutputFlags(3, False)
                        ElseIf JctObj(JctIndex).JctType = JunctionTypeEnum.VALVE Then
                            If JctObj(JctIndex).JValve.LossType = 10 Then
                                TempArray(x) = JctObj(JctIndex).JValve.EquivLengthSolver * ConvertFactor
                            Else
                                'Find IDP for Jct.
                                With PipeObj(TempPipeIndex)
                                    ' Both friction factor and flow must be nonzero to divide. The
                                    ' second assignment replaces the first, so the stored length
                                    ' is FinalKFactor times the reduced inside diameter over the
                                    ' friction factor. For example, K 0.5, diameter 0.5 ft and
                                    ' friction 0.02 give 12.5 ft.
                                    If TempX2 <> 0 And .OutputFlowPipe <> 0 Then

                                        'Compute Equivalent Length according to Crane's Formula
                                        TempArray(x) = JctConstant(JctIndex, 0) * (PipeObj(TempPipeIndex).IDFeet(diaChangeEnum.diaSolverReduced)) / TempX2 * ConvertFactor

                                        'Compute Equivalent Length according to Collebrook Formula
                                        TempArray(x) = FinalKFactor(JctIndex, False) * (PipeObj(TempPipeIndex).IDFeet(diaChangeEnum.diaSolverReduced)) / TempX2 * ConvertFactor

                                    Else
                                        TempArray(x) = GetSpecialOutputFlags(3, False)
                                    End If
                                End With
                            End If

                        ElseIf JctObj(JctIndex).JctType = JunctionTypeEnum.ELBOW Then
                            If JctObj(JctIndex).JElbow.ElbowType = 5 Then
                                TempArray(x) = JctObj(JctIndex).JElbow.EquivLengthSolver * ConvertFactor
                            ElseIf JctObj(JctIndex).JElbow.ElbowType = 4 Then
                                ' Type 4 elbows use only the FinalKFactor form of the length,
                                ' under the same nonzero guard.
                                If TempX2 <> 0 And PipeObj(TempPipeIndex).OutputFlowPipe <> 0 Then
                                    'Compute Equivalent Length according to Collebrook Formula
                                    TempArray(x) = FinalKFactor(JctIndex, False) * (PipeObj(TempPipeIndex).IDFeet(diaChangeEnum.diaSolverReduced)) / TempX2 * ConvertFactor
                                Else
                                    TempArray(x) = GetSpecialOutputFlags(3, False)
                                End If
                            Else
                                With PipeObj(TempPipeIndex)
                                    If TempX2 <> 0 And .OutputFlowPipe <> 0 Then
                                        'Compute Equivalent Length according to Crane's Formula
                                        TempArray(x) = JctConstant(JctIndex, 0) * (PipeObj(TempPipeIndex).IDFeet(diaChangeEnum.diaSolverReduced)) / TempX2 * ConvertFactor

                                        'Compute Equivalent Length according to Collebrook Formula
                                        TempArray(x) = FinalKFactor(JctIndex, False) * (PipeObj(TempPipeIndex).IDFeet(diaChangeEnum.diaSolverReduced)) / TempX2 * ConvertFactor

                                    Else
                                        TempArray(x) = GetSpecialOutputFlags(3, False)
                                    End If
                                End With
                            End If


                        Else
                            ' All other junction types follow the same K times diameter over
                            ' friction-factor rule, with the flag when the guard fails.
                            With PipeObj(TempPipeIndex)
                                If TempX2 <> 0 And .OutputFlowPipe <> 0 Then
                                    'Compute Equivalent Length according to Crane's Formula
                                    TempArray(x) = JctConstant(JctIndex, 0) * (PipeObj(TempPipeIndex).IDFeet(diaChangeEnum.diaSolverReduced)) / TempX2 * ConvertFactor

                                    'Compute Equivalent Length according to Collebrook Formula
                                    TempArray(x) = FinalKFactor(JctIndex, False) * (PipeObj(TempPipeIndex).IDFeet(diaChangeEnum.diaSolverReduced)) / TempX2 * ConvertFactor

                                Else
                                    TempArray(x) = GetSpecialOutputFlags(3, False)
                                End If
                            End With
                        End If
                    Else
                        ' File equivalent lengths are scaled without a flag test.
                        TempArray(x) = TempNumber * ConvertFactor
                    End If

                Next
            ' Laminar or non-Newtonian correction, sound power level and expansibility below are
            ' copied without conversion.
            Case OutIndexToLaminarNonNewtonian
                For x = Startx To Stopx

                    Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)

                    If JctIndex > 0 Then
                        TempArray(x) = JctObj(JctIndex).LaminarOrNonNewtonianCorrectionValue
                    Else
                        TempArray(x) = TempNumber
                    End If
                Next
            Case OutIndexToSoundPowerLevel
                For x = Startx To Stopx

                    Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)

                    If JctIndex > 0 Then
                        TempArray(x) = JctObj(JctIndex).SoundPowerLevel
                    Else
                        TempArray(x) = TempNumber
                    End If
                Next
            Case OutIndexToExpansibility
                For x = Startx To Stopx

                    Call GetJctIndexOrValueFromOutFile(Index, x, OutType, TimeStep, UseOutputFile, JctIndex, TempNumber)

                    If JctIndex > 0 Then
                        TempArray(x) = JctObj(JctIndex).Expansibility
                    Else
                        TempArray(x) = TempNumber
                    End If
                Next
            ' Unrecognised OutType values fill the whole range with the (3, False) flag, without
            ' looking up any junction.
            Case Else
                For x = Startx To Stopx
                    TempArray(x) = GetSpecialOutputFlags(3, False)
                Next
        End Select
    End Sub
End Module
