' Builds per-pipe result arrays for reporting, and picks out isolated pressure junctions before
' solving. FindToppingJcts scans pressure junctions that have a single pipe and appends each one
' that IsPresJctIsolated accepts to the topping-junction arrays. The three getters share one
' pattern: Index > 0 selects one pipe, otherwise every pipe from 1 to MaxPipeIndex is filled, and
' entries that cannot be reported get a code from GetSpecialOutputFlags. GetPipeHTOutputVars reads
' wall-layer temperatures and conductivities from PipeWallHT or the output file, and hands pipes
' without a detailed wall model to GetPipeOutputVars. GetPipeOutputVarsSpecial reduces
' InternalPipeResults over each pipe's sections to a maximum or a minimum.
Imports System.Runtime.InteropServices

Partial Module SolveMod

    ''' <summary>
    ''' Appends to ToppingJctIndex each single-pipe, known-pressure or reference-elevation pressure
    ''' junction whose pipe leg is open and that IsPresJctIsolated accepts. NumToppingJcts is not
    ''' reset here, so new entries go after whatever count it holds on entry.
    ''' </summary>
    Private Sub FindToppingJcts()

        Dim l As Integer
        Dim j As Integer
        Dim ThisLegIndex As Integer
        Dim IsPresJctToppingJct As Boolean
        Dim SetTopping As Boolean

        ' Determine if a given junction should have a fixed pressure or flow rate. 
        For j = 1 To MaxJctIndex
            ' Clears every junction's done flag so the skip test in the next loop starts from a
            ' known state.
            JctObj(j).JctDoneStatus = 0
        Next j

        For j = 1 To MaxJctIndex
            SetTopping = False
            ' Only junctions with exactly one pipe qualify, so LegsAtJct(1) below is that pipe's
            ' only leg.
            If JctObj(j).NumberOfPipes <> 1 Then Continue For
            ' Every flag was cleared above, so this skips a junction only if its flag was set
            ' during an earlier pass of this loop.
            If JctObj(j).JctDoneStatus Then Continue For
            ' A junction whose system curve fixes the flow is never a topping junction, even if
            ' its type is a pressure type.
            If JctObj(j).SystemCurveIsFixedFlow Then Continue For
            If JctObj(j).JctType = JunctionTypeEnum.PRESSURE_KNOWN Then
                SetTopping = True
            ElseIf JctObj(j).JctType = ComponentData.Jct.JctTypeEnum.jtypRefElevPresJct Then
                SetTopping = True
            End If
            If SetTopping Then
                ' Leg flags are reset for each candidate junction so that every isolation search
                ' starts fresh. Closed legs are marked done beforehand, which keeps the search out
                ' of them.
                For l = 1 To NumSolverLegObjs
                    If SolverLegObj(l).LegType = SolverLegObject.legtypeEnum.legtypeClosed Then
                        SolverLegObj(l).LegDoneStatus = 1
                    Else
                        SolverLegObj(l).LegDoneStatus = 0
                    End If
                Next l

                ' The first and only leg at this junction; if it is closed its flag is already 1
                ' and the junction is rejected without a search.
                ThisLegIndex = JctObj(j).LegsAtJct(1)
                'Look for isolated pressure junctions (pressure junctions connected with only one pipe, 
                ' where the other side of the pipe has an open boundary for backflows). why are these handled by setting a topping pressure for the pipe? 
                ' because it is faster than trying to pick up the junction getting a negative backflow and then setting it to be a flow source.
                ' Also it might take more than one iteration to find it and set the junctionfixedpressure seeing that all pipes at this junction are in the opposite direction and ths would require more iterations
                If SolverLegObj(ThisLegIndex).LegDoneStatus = 0 Then
                    ' IsPresJctIsolated receives both the junction and its leg and may change leg
                    ' flags; those changes do not carry over, because the next candidate resets
                    ' them.
                    IsPresJctToppingJct = IsPresJctIsolated(j, ThisLegIndex)
                Else
                    IsPresJctToppingJct = False
                End If

                If IsPresJctToppingJct Then
                    ' The count is also the new upper bound, so entries are used from index 1 up;
                    ' index 0 is left unused.
                    NumToppingJcts = NumToppingJcts + 1

                    ' The three arrays grow together and keep their contents, so they stay the
                    ' same length; only ToppingJctIndex is filled here.
                    ReDim Preserve ToppingJctIndex(NumToppingJcts)
                    ReDim Preserve SetToppingJctIndex(NumToppingJcts)
                    ReDim Preserve SetToppingPres(NumToppingJcts)
                    ToppingJctIndex(NumToppingJcts) = j
                End If
            End If
        Next j

    End Sub


    ''' <summary>
    ''' Fills TempStrArray with pipe names, either for the single pipe Index or for pipes 1 to
    ''' MaxPipeIndex; the array must already reach the last pipe index written.
    ''' </summary>
    Friend Sub GetPipeHTInputVars(ByRef TempStrArray() As String, ByRef InputType As Integer, ByRef Index As Integer)
        Dim J As Integer
        Dim StartPipe As Integer
        Dim EndPipe As Integer

        If Index > 0 Then
            StartPipe = Index
            EndPipe = Index
        Else
            StartPipe = 1
            EndPipe = MaxPipeIndex
        End If

        ' Only InputType 1 writes anything; any other value leaves TempStrArray unchanged.
        Select Case InputType
            Case 1
                For J = StartPipe To EndPipe
                    TempStrArray(J) = PipeObj(J).Name
                Next J
        End Select
    End Sub

    ''' <summary>
    ''' Fills TempArray for each selected pipe with a wall-layer temperature, a layer conductivity
    ''' or a heat value, chosen by OutType. All-section types read section 0 and single-section
    ''' types read the last section of PipeWallHT. Any value that cannot be reported becomes
    ''' GetSpecialOutputFlags code 3, or code 4 for certain solution statuses.
    ''' </summary>
    Friend Sub GetPipeHTOutputVars(ByRef TempArray() As Double, ByRef OutType As Integer, ByRef Units As String, ByRef Index As Integer, Optional UseOutputFile As Boolean = False, Optional ByRef ConvertUnits As Boolean = True)
        Dim J As Integer
        Dim Section As Integer
        Dim StartPipe As Integer
        Dim EndPipe As Integer
        Dim Resistance As Integer = 0
        Dim ThisSection As Integer
        Dim TempValue As Double
        Dim AvgWallTemp As Double
        ' -1 means no value can be reported. It is declared outside the pipe loop, so for OutType
        ' 23 and 24, which the inner Select never assigns, it stays 0 for every pipe.
        Dim ResistanceIndex As Integer = -1
        ' 0 reads section 0 of PipeWallHT, -2 reads the pipe's last section, and -1, kept for any
        ' OutType not listed below, forces code 3 for wall-model pipes.
        Dim SectionIndex As Integer = -1

        If Index > 0 Then
            StartPipe = Index
            EndPipe = Index
        Else
            StartPipe = 1
            EndPipe = MaxPipeIndex
        End If

        Select Case OutType
            Case 2, 3, 4, 5, 6, 7, 14, 15, 16, 17, 21, 25, 26, 27
                'All section values
                SectionIndex = 0
            Case 8, 9, 10, 11, 12, 13, 18, 19, 20, 22, 28, 29, 30
                'Mix of all section values and 1-sec values values
                SectionIndex = -2
            ' Heat values are reported from section 0, and ResistanceIndex 0 lets them pass the
            ' checks below.
            Case 23, 24
                SectionIndex = 0
                ResistanceIndex = 0
        End Select

        For J = StartPipe To EndPipe
            With PipeObj(J)
                ' Only the convection variants and buried pipes have wall temperatures, and only
                ' when the solution method is neither fast-forward nor direct real-time. All other
                ' pipes go to the Else branch.
                If (.HeatTransferModel = HT.Convection Or .HeatTransferModel = HT.Convection_HeatFlux Or .HeatTransferModel = HT.Convection_HeatTrace Or .HeatTransferModel = HT.BuriedPipe) AndAlso ComponentData.SolutionData.SolutionMethod <> ComponentData.Solve.SolutionMethodEnum.FastForwardMethod AndAlso ComponentData.SolutionData.SolutionMethod <> ComponentData.Solve.SolutionMethodEnum.DirectRealTimeMethod Then
                    If SectionIndex = -2 Then
                        ' Single-section output uses the pipe's own last section number, so pipes
                        ' with different section counts each report their final section.
                        Section = .PipeWallHT.NumSections
                    Else
                        Section = SectionIndex
                    End If
                    ' HTResistanceOrder(k) gives the row in PipeWallHT of the outer surface of
                    ' layer k, and the row below it is that layer's inner surface. For example, if
                    ' HTResistanceOrder(4) = 3, the insulation outer surface is row 3 and its
                    ' inner surface is row 2.
                    Select Case OutType
                        'Temperatures
                        Case 2, 8, 21, 22
                            'All and single-section outer surface temperatures of film
                            ResistanceIndex = 0
                        Case 3, 9
                            'All and single-section inner surface temperatures of insulating film layer
                            ResistanceIndex = .HTResistanceOrder(2) - 1
                        Case 4, 10
                            'All and single-section outer wall temperature 
                            ResistanceIndex = .HTResistanceOrder(2)
                        Case 15, 18
                            'All and single-section inner surface temperatures of insulating coating layer
                            If .HTResistance(.HTResistanceOrder(3)).Applied Then
                                ResistanceIndex = .HTResistanceOrder(3) - 1
                                ' An inner surface is reported only if the same layer's
                                ' outer-surface entry is non-negative; a negative entry marks that
                                ' layer as missing in this section.
                                If .PipeWallHT(ResistanceIndex + 1, Section) < 0 Then
                                    ResistanceIndex = -1
                                End If
                            Else
                                ResistanceIndex = -1
                            End If
                        Case 5, 11, 25, 28
                            'All and single-section outer surface temperatures of insulating coating layer
                            If .HTResistance(.HTResistanceOrder(3)).Applied Then
                                ' Outer-surface types for unapplied layers fall to -1 and report
                                ' code 3. Types 25 to 30 reuse these rows to find the layer whose
                                ' conductivity they report.
                                ResistanceIndex = .HTResistanceOrder(3)
                            Else
                                ResistanceIndex = -1
                            End If
                        Case 16, 19
                            'All and single-section inner surface temperatures of insulation layer
                            If .HTResistance(.HTResistanceOrder(4)).Applied Then
                                ResistanceIndex = .HTResistanceOrder(4) - 1
                                If .PipeWallHT(ResistanceIndex + 1, Section) < 0 Then
                                    ResistanceIndex = -1
                                End If
                            Else
                                ResistanceIndex = -1
                            End If
                        Case 6, 12, 26, 29
                            'All and single-section outer surface temperatures of insulation layer
                            If .HTResistance(.HTResistanceOrder(4)).Applied Then
                                ResistanceIndex = .HTResistanceOrder(4)
                            Else
                                ResistanceIndex = -1
                            End If
                        Case 17, 20
                            'All and single-section inner surface temperatures of jacket layer
                            If .HTResistance(.HTResistanceOrder(5)).Applied Then
                                ResistanceIndex = .HTResistanceOrder(5) - 1
                                If .PipeWallHT(ResistanceIndex + 1, Section) < 0 Then
                                    ResistanceIndex = -1
                                End If
                            Else
                                ResistanceIndex = -1
                            End If
                        Case 7, 13, 27, 30
                            'All and single-section outer surface temperatures of jacket layer
                            If .HTResistance(.HTResistanceOrder(5)).Applied Then
                                ResistanceIndex = .HTResistanceOrder(5)
                            Else
                                ResistanceIndex = -1
                            End If
                        ' The soil interface row is taken without checking Applied; the
                        ' non-negative test further down still guards it.
                        Case 14
                            'All and single-section outer surface temperatures of buried pipe to soil
                            ResistanceIndex = .HTResistanceOrder(6)
                    End Select

                    ' SectionIndex -1 can only come from an OutType with no section mapping above.
                    If ResistanceIndex = -1 Or SectionIndex = -1 Then
                        TempArray(J) = GetSpecialOutputFlags(3, False)
                    Else
                        ' Status 8 blocks every type, while status 10 blocks only all-section
                        ' types and status 9 only single-section types.
                        If PipeObj(J).SolutionStatus = 8 Then
                            TempArray(J) = GetSpecialOutputFlags(4, False)
                        ElseIf PipeObj(J).SolutionStatus = 10 And SectionIndex = 0 Then
                            TempArray(J) = GetSpecialOutputFlags(4, False)
                        ElseIf PipeObj(J).SolutionStatus = 9 And SectionIndex = -2 Then
                            TempArray(J) = GetSpecialOutputFlags(4, False)
                        Else
                            ' Negative temperatures in PipeWallHT mark entries that do not exist,
                            ' so they report code 3 instead of a value.
                            If .PipeWallHT(ResistanceIndex, Section) >= 0 Then
                                If UseOutputFile Then
                                    ' Reads the stored value for this pipe and OutType into
                                    ' TempValue. On this path units are always converted, and
                                    ' ConvertUnits is not consulted.
                                    GetPipeHTIndexOrValueFromOutFile(0, J, OutType, 0, True, ThisSection, TempValue)
                                    Select Case OutType
                                        Case 23
                                            ' Heat values and conductivities are scaled by a
                                            ' factor for the target units, while temperatures go
                                            ' through ConvertTemperature from the internal units.
                                            TempArray(J) = TempValue * Convert_From_Btu_p_s(Units)
                                        Case 24
                                            TempArray(J) = TempValue * Convert_From_Btu_p_s_ft2(Units)
                                        Case 25, 26, 27, 28, 29, 30
                                            TempArray(J) = TempValue * Convert_From_Btu_p_hr_ft_R(Units)
                                        Case Else
                                            TempArray(J) = ConvertTemperature(CType(TempValue, Single), "", Units)
                                    End Select

                                Else
                                    ' Types 21 to 24 are taken from the general pipe results,
                                    ' reading memory rather than the file, and do not use the wall
                                    ' rows found above.
                                    Select Case OutType
                                        Case 21
                                            GetPipeOutputVars(TempArray, 35, Units, J, False, ConvertUnits, -1, False)
                                        Case 22
                                            GetPipeOutputVars(TempArray, 36, Units, J, False, ConvertUnits, -1, False)
                                        Case 23
                                            GetPipeOutputVars(TempArray, 69, Units, J, False, ConvertUnits, -1, False)
                                        Case 24
                                            GetPipeOutputVars(TempArray, 70, Units, J, False, ConvertUnits, -1, False)
                                        Case 25, 28
                                            ' Conductivity is evaluated at a temperature that
                                            ' Avg_D derives from the layer's inner row and its
                                            ' outer row. Layers 3, 4 and 5 are passed to
                                            ' WallConductivity for coating, insulation and jacket.
                                            AvgWallTemp = CommonNumbers.Avg_D(.PipeWallHT(ResistanceIndex - 1, Section), .PipeWallHT(ResistanceIndex, Section))
                                            TempArray(J) = .WallConductivity(3, AvgWallTemp)
                                            If ConvertUnits Then TempArray(J) = TempArray(J) * Convert_From_Btu_p_hr_ft_R(Units)
                                        Case 26, 29
                                            AvgWallTemp = CommonNumbers.Avg_D(.PipeWallHT(ResistanceIndex - 1, Section), .PipeWallHT(ResistanceIndex, Section))
                                            TempArray(J) = .WallConductivity(4, AvgWallTemp)
                                            If ConvertUnits Then TempArray(J) = TempArray(J) * Convert_From_Btu_p_hr_ft_R(Units)
                                        Case 27, 30
                                            AvgWallTemp = CommonNumbers.Avg_D(.PipeWallHT(ResistanceIndex - 1, Section), .PipeWallHT(ResistanceIndex, Section))
                                            TempArray(J) = .WallConductivity(5, AvgWallTemp)
                                            If ConvertUnits Then TempArray(J) = TempArray(J) * Convert_From_Btu_p_hr_ft_R(Units)
                                        Case Else
                                            ' The value is narrowed to Single before conversion,
                                            ' so temperatures keep only single precision.
                                            TempValue = .PipeWallHT(ResistanceIndex, Section)
                                            TempArray(J) = ConvertTemperature(CType(TempValue, Single), "", Units)
                                    End Select
                                End If
                            Else
                                TempArray(J) = GetSpecialOutputFlags(3, False)
                            End If
                        End If
                    End If
                Else
                    ' Pipes without a wall model can still report these six types through
                    ' GetPipeOutputVars, which here honours UseOutputFile. Every other type is not
                    ' applicable for them.
                    Select Case OutType
                        Case 2
                            GetPipeOutputVars(TempArray, 32, Units, J, False, ConvertUnits, -1, UseOutputFile)
                        Case 8
                            GetPipeOutputVars(TempArray, 33, Units, J, False, ConvertUnits, -1, UseOutputFile)
                        Case 21
                            GetPipeOutputVars(TempArray, 35, Units, J, False, ConvertUnits, -1, UseOutputFile)
                        Case 22
                            GetPipeOutputVars(TempArray, 36, Units, J, False, ConvertUnits, -1, UseOutputFile)
                        Case 23
                            GetPipeOutputVars(TempArray, 69, Units, J, False, ConvertUnits, -1, UseOutputFile)
                        Case 24
                            GetPipeOutputVars(TempArray, 70, Units, J, False, ConvertUnits, -1, UseOutputFile)
                        Case Else
                            TempArray(J) = GetSpecialOutputFlags(3, False)
                    End Select
                End If
            End With
        Next J

    End Sub

    ''' <summary>
    ''' Computes per-pipe extremes over the computing sections, or the minimum end pressure net of
    ''' vapor pressure, with each result converted to the requested units where a conversion
    ''' applies.
    ''' </summary>
    Friend Sub GetPipeOutputVarsSpecial(ByRef TempArray() As Double, ByRef OutType As Integer, ByRef Units As String, ByRef Index As Integer)
        Dim J As Integer
        Dim SegCount As Integer = 0
        Dim StartPipe As Integer
        Dim EndPipe As Integer
        Dim MaxVal As Single
        Dim MinVal As Single
        Dim P1 As Single
        Dim P2 As Single

        If Index > 0 Then
            StartPipe = Index
            EndPipe = Index
        Else
            StartPipe = 1
            EndPipe = MaxPipeIndex
        End If

        For J = StartPipe To EndPipe
            ' Every selected entry starts as code 3, so an OutType not handled below, or a pipe
            ' without vapor data, reports not applicable.
            TempArray(J) = GetSpecialOutputFlags(3, False)
        Next J

        ' These sentinels are reset again for each pipe in the cases below, so results from one
        ' pipe never leak into the next.
        MaxVal = -1.0E+30F
        MinVal = 1.0E+30F

        Select Case OutType
            Case 11
                For J = StartPipe To EndPipe
                    ' Vapor data is checked per pipe, because each pipe can carry a different
                    ' fluid.
                    If Not VaporDataExists(PipeObj(J).FluidIndex) Then
                        TempArray(J) = GetSpecialOutputFlags(3, False)
                    Else

                        ' End 1 and end 2 are handled the same way. When flag 4 is nonzero, each
                        ' end's vapor pressure is subtracted. For example, P1 = 50 and vp(1) = 10
                        ' give 40, and P2 = 45 and vp(2) = 12 give 33, so 33 is converted and
                        ' stored.
                        P1 = MaxMinPipePress(J, 1, False, False, False)

                        If GetSpecialOutputFlags(4, True) <> 0 Then
                            P1 = P1 - PipeObj(J).vp(1)
                        Else
                            TempArray(J) = P1
                        End If

                        P2 = MaxMinPipePress(J, 2, False, False, False)

                        If GetSpecialOutputFlags(4, True) <> 0 Then P2 = P2 - PipeObj(J).vp(2)
                        ' The smaller margin is converted from internal units; this overwrites any
                        ' value stored above for end 1.
                        TempArray(J) = ConvertPressure(CommonNumbers.Minimum(P1, P2), "", Units, -1)

                    End If
                Next J
            Case 1
                For J = StartPipe To EndPipe
                    MaxVal = -1.0E+30F
                    With PipeObj(J)
                        ' Sections run from 0 to NumCompSections inclusive, so NumCompSections + 1
                        ' points are scanned, and the results are held as Single.
                        For SegCount = 0 To .NumCompSections
                            MaxVal = CommonNumbers.Maximum(MaxVal, InternalPipeResults(J, SegCount).V)
                        Next SegCount
                        TempArray(J) = MaxVal * Convert_From_FPS(Units)
                    End With
                Next J
            Case 2
                For J = StartPipe To EndPipe
                    MinVal = 1.0E+30F
                    With PipeObj(J)
                        For SegCount = 0 To .NumCompSections
                            MinVal = CommonNumbers.Minimum(MinVal, InternalPipeResults(J, SegCount).V)
                        Next SegCount
                        TempArray(J) = MinVal * Convert_From_FPS(Units)
                    End With
                Next J
            Case 7
                For J = StartPipe To EndPipe
                    MaxVal = -1.0E+30F
                    With PipeObj(J)
                        For SegCount = 0 To .NumCompSections
                            ' Velocity times the solver-reduced area gives the volumetric flow at
                            ' each section, which is then converted with the CFS factor.
                            MaxVal = CommonNumbers.Maximum(MaxVal, InternalPipeResults(J, SegCount).V * .Area(diaChangeEnum.diaSolverReduced))
                        Next SegCount
                        TempArray(J) = MaxVal * Convert_From_CFS(Units)
                    End With
                Next J
            Case 8
                For J = StartPipe To EndPipe
                    MinVal = 1.0E+30F
                    With PipeObj(J)
                        For SegCount = 0 To .NumCompSections
                            MinVal = CommonNumbers.Minimum(MinVal, InternalPipeResults(J, SegCount).V * .Area(diaChangeEnum.diaSolverReduced))
                        Next SegCount
                        TempArray(J) = MinVal * Convert_From_CFS(Units)
                    End With
                Next J
            Case 38
                For J = StartPipe To EndPipe
                    MaxVal = -1.0E+30F
                    With PipeObj(J)
                        For SegCount = 0 To .NumCompSections
                            ' Reynolds number is dimensionless, so no unit conversion is applied.
                            MaxVal = CommonNumbers.Maximum(MaxVal, InternalPipeResults(J, SegCount).ReNum)
                        Next SegCount
                        TempArray(J) = MaxVal
                    End With
                Next J
            Case 39
                For J = StartPipe To EndPipe
                    MinVal = 1.0E+30F
                    With PipeObj(J)
                        For SegCount = 0 To .NumCompSections
                            MinVal = CommonNumbers.Minimum(MinVal, InternalPipeResults(J, SegCount).ReNum)
                        Next SegCount
                        TempArray(J) = MinVal
                    End With
                Next J
            Case 44
                For J = StartPipe To EndPipe
                    MaxVal = -1.0E+30F
                    With PipeObj(J)
                        For SegCount = 0 To .NumCompSections
                            ' M is stored as it is, with no unit conversion.
                            MaxVal = CommonNumbers.Maximum(MaxVal, InternalPipeResults(J, SegCount).M)
                        Next SegCount
                        TempArray(J) = MaxVal
                    End With
                Next J
            Case 45
                For J = StartPipe To EndPipe
                    MinVal = 1.0E+30F
                    With PipeObj(J)
                        For SegCount = 0 To .NumCompSections
                            MinVal = CommonNumbers.Minimum(MinVal, InternalPipeResults(J, SegCount).M)
                        Next SegCount
                        TempArray(J) = MinVal
                    End With
                Next J
        End Select
    End Sub

End Module
