' Computes special junction output values for one junction or for every junction, writing each
' result into TempArray at that junction's index. OutType selects the quantity, and most cases
' hand the work to GetValveSumOutputVars, GetPumpSumOutputVars or GetJctOutputVars for the same
' junction, then adjust the result. Every slot in the range is prefilled with
' GetSpecialOutputFlags(3, False), so junctions a case skips keep that value. DispGenOptInfo is
' separate: it fills a ListBox with optimization or sizing settings text, each label looked up
' through LanguageObj.
Option Strict Off
Option Explicit On

Imports Arrow

Partial Module SolveMod


    '*************************************************
    'Constant


    Friend Sub GetJctOutputVarsSpecial(ByRef TempArray() As Double, ByRef OutType As Integer, ByRef Units As String, ByRef Index As Integer, ByVal UseOutputFile As Boolean)

        Dim i As Integer
        ' Used as a one-based list holding one junction index, matching the count of 1 passed to
        ' the summary routines; slot 0 is not read here.
        Dim PipeIndex(1) As Integer
        Dim LoopEnd As Integer
        Dim LoopStart As Integer
        Dim Press As Single
        Dim TempUnits As String
        Dim Area As Single
        ' Receives the summary routines' result in slot 1 for the single junction requested.
        Dim Properties(1) As Double
        Dim vp As Double

        ' get range of junctions
        If Index > 0 Then
            ' A positive Index limits work to that one junction; zero or a negative value walks
            ' junctions 1 through MaxJctIndex.
            LoopStart = Index
            LoopEnd = Index
        Else
            LoopStart = 1
            LoopEnd = MaxJctIndex
        End If

        ' Prefill first so junctions of the wrong type, or cases whose conditions fail, still hold
        ' a defined value after the Select.
        For i = LoopStart To LoopEnd
          TempArray(i) = GetSpecialOutputFlags(3, False)
        Next i


        ' Each paired case number, such as 103 and 104, runs the same code; any difference between
        ' them can only come from the Units passed in.
        Select Case OutType

            Case 103, 104 'Valve flow coefficent
                For i = LoopStart To LoopEnd
                    If JctObj(i).JctType = JunctionTypeEnum.VALVE Then
                        PipeIndex(1) = i
                        GetValveSumOutputVars(1, PipeIndex, Properties, ValvesumEnum.valvesumCV, Units, 1, True, -1, UseOutputFile)
                        TempArray(i) = Properties(1)
                    End If
                Next i

            Case 105 'Valve  current outlet vapor pressure
                For i = LoopStart To LoopEnd
                    If JctObj(i).JctType = JunctionTypeEnum.VALVE Then
                        ' Only fluids with vapor data get a value here; other valves keep the
                        ' value written by the summary call or the prefill.
                        If VaporDataExists(JctObj(i).FluidIndex) Then
                            TempUnits = "feet2"
                            PipeIndex(1) = i
                            GetValveSumOutputVars(1, PipeIndex, Properties, ValvesumEnum.valvesumReqCapacity, TempUnits, 1, True, -1, UseOutputFile)
                            TempArray(i) = Properties(1)
                            ' The required capacity returned above, in square feet, becomes the
                            ' area passed to StaticPress.
                            Area = TempArray(i)
                            ' The threshold from GetSpecialOutputFlags(0, True) guards against
                            ' using a flag value as an area; below it, the required capacity
                            ' itself stays in the array.
                            If Area > GetSpecialOutputFlags(0, True) Then
                                ' When the first connected pipe's flow is negative, the second
                                ' connected pipe is used instead, so the pipe chosen depends on
                                ' the sign of the first pipe's flow.
                                Dim pipeIdx As Integer = JctObj(i).PipeIndex(1)
                                If PipeObj(pipeIdx).OutputFlowPipe < 0.0# Then _
                                    pipeIdx = JctObj(i).PipeIndex(2)

                                ' The pipe end that touches this junction selects which Vp entry
                                ' of the pipe is subtracted.
                                Dim joint As Integer = FindPipeEndpoint(pipeIdx, i)
                                ' The static pressure at the restricted area minus the pipe's
                                ' vapor pressure at that end gives the margin above vapor pressure
                                ' stored for the valve.
                                Press = StaticPress(JctObj(i).OutputPressureStag, PipeObj(pipeIdx).OutputFlowPipe, Area, PipeObj(pipeIdx).Rho)
                                TempArray(i) = Press - PipeObj(pipeIdx).Vp(joint)
                            End If
                        End If
                    End If
                Next i

            Case 108, 109 'Valve C*  coefficent
                For i = LoopStart To LoopEnd
                    If JctObj(i).JctType = JunctionTypeEnum.VALVE Then
                        PipeIndex(1) = i
                        GetValveSumOutputVars(1, PipeIndex, Properties, ValvesumEnum.valvesumCStar, Units, 1, True, -1, UseOutputFile)
                        TempArray(i) = Properties(1)
                    End If
                Next i

            Case 203, 204 'Centrifugal Pump Efficiency

                    For i = LoopStart To LoopEnd
                        If JctObj(i).JctType = JunctionTypeEnum.PUMP Then
                            ' Only curve-type pumps are computed; other pumps keep the prefill
                            ' value.
                            If JctObj(i).JPump.PumpType = PumpTypeEnum.PumpTypeCurve Then
                                PipeIndex(1) = i
                                GetJctOutputVars(TempArray, JunctionOutputEnum.joutEff, Units, i, True, -1, UseOutputFile, 3, True)
                                ' GetJctOutputVars writes its result into TempArray(i), which is
                                ' read back and negated here, then divided by CompressorDP and
                                ' scaled by 100; for example, a returned -0.8 with CompressorDP 2
                                ' gives 40.
                                Dim Flow As Single = -TempArray(i)
                                Dim Delta As Single = CompressorDP(i, 0.0#, False, -1.0F, False, False, -1.0F)
                                TempArray(i) = (Flow / Delta) * 100.0F
                            End If
                        End If
                  Next i

            Case 207 'NPSH Reqd
                For i = LoopStart To LoopEnd
                    If JctObj(i).JctType = JunctionTypeEnum.PUMP Then
                        PipeIndex(1) = i
                        GetPumpSumOutputVars(1, PipeIndex, Properties, pumpsumOutputEnum.pumpsumNPSHR, Units, 1, False, True, -1, UseOutputFile)
                        TempArray(i) = Properties(1)
                        ' NPSHR is kept on its own unless it passes the threshold, and the
                        ' difference is taken only if NPSHA also passes it.
                        If TempArray(i) > GetSpecialOutputFlags(0, True) Then
                            'Compute available NPSH
                            GetPumpSumOutputVars(1, PipeIndex, Properties, pumpsumOutputEnum.pumpsumNPSHA, Units, 1, False, True, -1, UseOutputFile)
                            If Properties(1) > GetSpecialOutputFlags(0, True) Then
                                ' The result is available minus required; NPSHA 25 and NPSHR 10
                                ' give 15 in the caller's Units.
                                TempArray(i) = Properties(1) - TempArray(i)
                            End If
                        End If
                    End If
                Next i

            Case 208 'NPSH Avail and Reqd in ft
                For i = LoopStart To LoopEnd
                    If JctObj(i).JctType = JunctionTypeEnum.PUMP Then
                        PipeIndex(1) = i
                        ' Both NPSH values are forced to feet so the head difference can be
                        ' converted to pressure below; the caller's Units are applied only at the
                        ' end.
                        TempUnits = "feet"
                        GetPumpSumOutputVars(1, PipeIndex, Properties, pumpsumOutputEnum.pumpsumNPSHR, TempUnits, 1, False, True, -1, UseOutputFile)
                        TempArray(i) = Properties(1)
                        If TempArray(i) > GetSpecialOutputFlags(0, True) Then
                            'Compute available NPSH
                            GetPumpSumOutputVars(1, PipeIndex, Properties, pumpsumOutputEnum.pumpsumNPSHA, TempUnits, 1, False, True, -1, UseOutputFile)
                            vp = Properties(1)
                            If vp > GetSpecialOutputFlags(0, True) Then
                                TempArray(i) = Properties(1) - TempArray(i)
                                Dim pipeIdx As Integer = JctObj(i).PipeIndex(1)
                                ' HToP is given the module value G, or 1.0 when G is zero,
                                ' together with the junction's first connected pipe, to turn the
                                ' head margin into pressure.
                                If G <> 0.0# Then
                                    TempArray(i) = TempArray(i) * HToP(pipeIdx, G, True, False)
                                Else
                                    TempArray(i) = TempArray(i) * HToP(pipeIdx, 1.0F, True, False)
                                End If
                                Press = TempArray(i)
                                ' The pressure is converted from the empty source unit name into
                                ' the caller's Units before being stored.
                                TempArray(i) = ConvertPressure(Press, "", Units, -1.0F)
                            End If
                        End If
                    End If
                Next i

            Case 209 'NPSH Avail and Reqd %
                For i = LoopStart To LoopEnd
                    If JctObj(i).JctType = JunctionTypeEnum.PUMP Then
                        PipeIndex(1) = i
                        GetPumpSumOutputVars(1, PipeIndex, Properties, pumpsumOutputEnum.pumpsumNPSHR, Units, 1, False, True, -1, UseOutputFile)
                        TempArray(i) = Properties(1)
                        If TempArray(i) > GetSpecialOutputFlags(0, True) Then
                            'Compute available NPSH
                            GetPumpSumOutputVars(1, PipeIndex, Properties, pumpsumOutputEnum.pumpsumNPSHA, Units, 1, False, True, -1, UseOutputFile)
                            ' A zero NPSHR would divide by zero, so in that case the array keeps
                            ' NPSHR as it is.
                            If TempArray(i) = 0.0# Then
                            ElseIf (Properties(1) > TempArray(i)) Then
                                ' The fraction is relative to NPSHR, and its sign follows which
                                ' value is larger, not the sign of NPSHR; NPSHA 12 and NPSHR 10
                                ' give 0.2, NPSHA 8 gives -0.2.
                                TempArray(i) = Math.Abs((Properties(1) - TempArray(i)) / TempArray(i))
                            Else
                                TempArray(i) = -Math.Abs((Properties(1) - TempArray(i)) / TempArray(i))
                            End If
                        End If
                    End If
                Next i

            Case 212, 213 'Overall Power % and Shaft Power
                For i = LoopStart To LoopEnd
                    If JctObj(i).JctType = JunctionTypeEnum.PUMP Then
                        PipeIndex(1) = i
                        GetPumpSumOutputVars(1, PipeIndex, Properties, pumpsumOutputEnum.pumpsumOverallPower, Units, 1, False, True, -1, UseOutputFile)
                        TempArray(i) = Properties(1)
                    End If
                Next i

            Case 218, 219 '% BEP
                For i = LoopStart To LoopEnd
                    If JctObj(i).JctType = JunctionTypeEnum.PUMP Then
                        PipeIndex(1) = i
                        GetPumpSumOutputVars(1, PipeIndex, Properties, pumpsumOutputEnum.pumpsumPctBEP, Units, 1, False, True, -1, UseOutputFile)
                        TempArray(i) = Properties(1)
                    End If
                Next i

            Case 222, 223 'Equivalent Single Speed
                For i = LoopStart To LoopEnd
                    If JctObj(i).JctType = JunctionTypeEnum.PUMP Then
                        PipeIndex(1) = i
                        GetPumpSumOutputVars(1, PipeIndex, Properties, pumpsumOutputEnum.pumpsumSpeed, Units, 1, False, True, -1, UseOutputFile)
                        TempArray(i) = Properties(1)
                    End If
                Next i

            Case 301 'Valve vp based on the H of restricted area
                For i = LoopStart To LoopEnd
                    ' No junction type test is made; any junction whose fluid has vapor data and
                    ' whose restricted area option is the area method qualifies.
                    If VaporDataExists(JctObj(i).FluidIndex) And JctObj(i).SpecificJunctionType.JctHasRestrictedArea = VapReqdPressureOption.vpresAreaMethod Then
                        With JctObj(i).SpecificJunctionType
                            ' The restricted area is converted to square feet before StaticPress,
                            ' matching the area units used in case 105.
                            Area = .RestrictedArea * Convert_To_Feet_Squared(.RestrictedAreaUnits)
                        End With
                        ' The pipe and pipe end are chosen by the same flow-sign and endpoint rule
                        ' as in case 105.
                        Dim pipeIdx As Integer = JctObj(i).PipeIndex(1)
                        If PipeObj(pipeIdx).OutputFlowPipe < 0.0# Then _
                            pipeIdx = JctObj(i).PipeIndex(2)

                        Dim joint As Integer = FindPipeEndpoint(pipeIdx, i)
                        Press = StaticPress(JctObj(i).OutputPressureStag, PipeObj(pipeIdx).OutputFlowPipe, Area, PipeObj(pipeIdx).Rho)
                        TempArray(i) = Press - PipeObj(pipeIdx).Vp(joint)
                    End If
                Next

            Case 302 'PRV Regulator State Condition
                For i = LoopStart To LoopEnd
                    If JctObj(i).JctType = JunctionTypeEnum.jctRegXtic And JctObj(i).SpecialConditionSolver = ControlModeEnum.ctrlmodePRV Then
                        GetJctOutputVars(TempArray, JunctionOutputEnum.joutSpecialCondition, Units, i, True, -1, UseOutputFile, 3, True)
                    Else
                        ' Junctions that do not qualify get -1.0E+10 here, replacing the prefill
                        ' value.
                        TempArray(i) = -1.0E+10
                    End If
                Next

            Case 303 'PCV Regulator State Condition
                For i = LoopStart To LoopEnd
                    If JctObj(i).JctType = JunctionTypeEnum.jctRegXtic And JctObj(i).SpecialConditionSolver = ControlModeEnum.ctrlmodePRV Then
                        GetJctOutputVars(TempArray, JunctionOutputEnum.joutPSVPCVMethod, Units, i, True, -1, UseOutputFile, 3, True)
                    Else
                        TempArray(i) = -1.0E+10
                    End If
                Next

            Case 304, 305 'Q and V of NRV
                For i = LoopStart To LoopEnd
                    If JctObj(i).JctType = JunctionTypeEnum.CHECK_VALVE Then
                        GetJctOutputVars(TempArray, JunctionOutputEnum.joutNRVAmount, Units, i, True, -1, UseOutputFile, 3, True)
                        ' Values above the threshold are negated; values at or below it are left
                        ' unchanged.
                        If TempArray(i) > GetSpecialOutputFlags(0, True) Then
                            TempArray(i) = -TempArray(i)
                        End If
                    Else
                        ' Non-check-valve junctions are reset to the same value used by the
                        ' prefill.
                        TempArray(i) = GetSpecialOutputFlags(3, False)
                    End If
                Next

            Case 306, 307 'QNoExit and VNoExit of NSV
                For i = LoopStart To LoopEnd
                    If JctObj(i).JctType = JunctionTypeEnum.CHECK_VALVE Then
                        GetJctOutputVars(TempArray, JunctionOutputEnum.joutNRVNoExitAmount, Units, i, True, -1, UseOutputFile, 3, True)
                        If TempArray(i) > GetSpecialOutputFlags(0, True) Then
                            TempArray(i) = -TempArray(i)
                        End If
                    Else
                        TempArray(i) = GetSpecialOutputFlags(3, False)
                    End If
                Next

        End Select

    End Sub

    ''' <summary>
    ''' Appends optimization summary lines to List1 in display order; nothing is removed from Items,
    ''' so existing entries stay above the new ones.
    ''' </summary>
    Friend Sub DispGenOptInfo(ByRef List1 As ListBox)


      Dim i As Integer
      Dim JunctionStr As String
      Dim Str1 As String
        ' A WinForms ListBox with a DataSource set does not accept Items.Add, so binding is
        ' cleared first for this list type.
        If TypeOf List1 Is RENVEVIAListBox Then
            List1.DataSource = Nothing
        End If
        With List1

            ' The gscAccess mode takes priority; the APS/ANS sizing lines are shown only when it
            ' is not in use.
            If FORMMDI.gscAccess = gscAccessEnum.gscAccessUse Then
                List1.Items.Add("")
                'dot method
                .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, "Perturbation Derivative Method", "", "", "", "", "", "") & " = " _
                            & LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, GetDerivativeMethodText(NearInteger(GSCData.DOTCtrlData(AutoDetectCount).ParamVal, True), False), "", "", "", "", "", ""))
                'number of variables
                .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, "Number of Design Variables", "", "", "", "", "", "") & " = " _
                              & ToSTR(GetNumDesignVariables()))
            ElseIf APSEnabled Or ANSEnabled Then
                List1.Items.Add("")
                'Sizing Type
                .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, "Sizing Type", "", "", "", "", "", "") & " = " _
                              & LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, GetOptimizationLevelText(OptimizationData.OptimizeLevel), "", "", "", "", "", ""))
                ' Levels below 4 show only the sizing type; the method, objective, cost and count
                ' lines need level 4 or higher.
                If OptimizationData.OptimizeLevel >= 4 Then
                    'Sizing Method
                    .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, "Sizing Method", "", "", "", "", "", "") & " = " _
                                  & LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, GetOptimizationMethodText(OptimizationData.Method, False), "", "", "", "", "", ""))
                  ' Str1 starts the Objective line here, but it is added after the derivative
                  ' method line, so that line appears first in the list.
                  Str1 = LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, "Objective", "", "", "", "", "", "") & " = "
                  If OptimizationData.MinMaxFlag = 0 Then
                    Str1 = Str1 & LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, "Minimize", "", "", "", "", "", "")
                  Else
                    Str1 = Str1 & LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, "Maximize", "", "", "", "", "", "")
                  End If
                  .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, "Perturbation Derivative Method", "", "", "", "", "", "") & " = " _
                              & LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, GetDerivativeMethodText(NearInteger(OptimizationData.DOTCtrlData(AutoDetectCount).ParamVal, True), False), "", "", "", "", "", ""))
                    JunctionStr = GetObjectiveCategoryName(OptimizationData.ObjectiveCategory)
                    Str1 = Str1 & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, JunctionStr, "", "", "", "", "", "")
                    List1.Items.Add(Str1)
                    ' Cost types are read from index 1 to NumObjectiveCostTypes; a count of zero
                    ' adds no lines, and each listed type is padded 10 spaces to sit under the
                    ' objective.
                    For i = 1 To OptimizationData.NumObjectiveCostTypes
                        .Items.Add("".PadLeft(10) & LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, GetObjectiveCostTypeName(OptimizationData.ObjectiveCostType(i), False), "", "", "", "", "", ""))
                    Next i
                    ' System life is listed only when its units are recognised and the value is
                    ' positive.
                    If UnitsExist(CostSettings.SystemLifeUnits) And CostSettings.SystemLife > 0 Then
                        .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, "System Life", "", "", "", "", "", "") & " = " & ToSTR(CostSettings.SystemLife) & " " & GetCustomDisplayUnit(LJUnitTypeEnum.timeunit, CostSettings.SystemLifeUnits))
                    End If
                    ' Interest and inflation rates are listed only when positive, each followed by
                    ' the RatePerPeriod text.
                    If CostSettings.InterestRate > 0 Then
                        .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, "Interest Rate", "", "", "", "", "", "") & " = " & ToSTR(CostSettings.InterestRate) & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, "percent per", "", "", "", "", "", "") & " " & CostSettings.RatePerPeriod)
                    End If
                    If CostSettings.InflationRate > 0 Then
                        .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, "Inflation Rate", "", "", "", "", "", "") & " = " & ToSTR(CostSettings.InflationRate) & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, "percent per", "", "", "", "", "", "") & " " & CostSettings.RatePerPeriod)
                    End If
                    ' The pipe size count and the design requirement count are shown for every
                    ' level of 4 or higher.
                    .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, "Number of Independent Pipe Sizes", "", "", "", "", "", "") & " = " _
                                  & ToSTR(GetNumDesignVariables()))
                    .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, "Number of Design Requirements", "", "", "", "", "", "") & " = " _
                                  & ToSTR(GetNumConstraints()))
                End If
            End If

        End With

    End Sub

End Module
