' Builds the main title and the two axis titles for a chart, choosing the wording from the
' instruction's GraphType. Pump-versus-system and slurry graphs read an
' AFTGraphInstruction_PumpvSystem, and every other graph type reads an
' AFTGraphInstruction_Standard, so the caller must pass the derived instance that matches
' GraphType or CType throws. The pump title's singular or plural wording depends on how many
' curve-set tags were collected, and standard graphs take their titles from their parameter list.
' The remaining classes only carry fields, apart from the standard instruction's NumPlots count.
Partial Module AFTGraphFunctions
    Partial Class AFTGraphInstruction_Standard
        Inherits AFTGraphInstruction
        ''' <summary>
        ''' Each key maps to a list of stations. NumPlots counts every entry of every list, so a
        ''' station listed under two keys is counted twice.
        ''' </summary>
        Friend PipeStationsByIndex As New Dictionary(Of Integer, List(Of Integer))
        ''' <summary>
        ''' Each entry adds one plot to NumPlots, on top of the pipe-station entries.
        ''' </summary>
        Friend JctIndices As New List(Of Integer)
        Friend TimeStepRangeByScenario As New Dictionary(Of Integer, TimeRangeInfo)
        ''' <summary>
        ''' The title builder walks this list in order. Each entry overwrites the titles set by the
        ''' one before it, so the last parameter decides the axis titles.
        ''' </summary>
        Friend Parameters As New List(Of AFTGraphParameterInfo)
        Friend ForceSetInfo As AFTGraphForceInfo

        Friend ProfilePlotFlowPathByGroupName As New Dictionary(Of String, FlowPathSimple)

        Friend TransientXTSObjType As ComponentData.objtypesEnum
        Friend AnimateMode As AnimationMode = AnimationMode.None
        Friend AnimationUnits As String

        ''' <summary>
        ''' Sums the lengths of all pipe-station lists, then adds the junction count. For example,
        ''' lists of 3 and 2 stations plus one junction index give 6. Empty collections give 0.
        ''' </summary>
        Public Function NumPlots() As Integer
            Dim retval As Integer = 0
            For Each objtype As Integer In PipeStationsByIndex.Keys
                retval = retval + PipeStationsByIndex.Item(objtype).Count
            Next
            retval = retval + JctIndices.Count
            NumPlots = retval
        End Function

    End Class

    ''' <summary>
    ''' Holds X and Y values as two separate lists, with no pairing logic of its own.
    ''' </summary>
    Private Class ProfileSeriesRawData
        Friend XData As New List(Of Single)
        Friend YData As New List(Of Single)
    End Class

    ''' <summary>
    ''' Only declares working values. The two curve-need flags below start False explicitly, and
    ''' every other field starts at its type default until it is assigned.
    ''' </summary>
    Private Class PvS_PumpWorkingData
        Friend PumpIndex As Integer
        Friend PumpObj As JunctionCommon
        Friend PumpConfig As PumpConfig

        Friend FactorFlow, FactorDp As Single
        Friend HToP As Single
        Friend FactorFlowToMDot, FactorDPFromPSID, FactorDPFromFeet As Single
        Friend Speed As Single
        Friend DP As Single
        Friend FlowSplitFactor As Single

        Friend PumpStationInfo As PumpStationClass
        Friend EndOfCurve As Single
        Friend PumpAtEndOfCurve As Boolean

        Friend ShowCorrection As Boolean
        Friend PumpRunningAtThisFlow As Boolean
        Friend RhoLocal As Single

        Friend DoesPumpNeedCurve As Boolean
        Friend FlowToUse As Single
        Friend Efficiency As Single
        Friend LastEff As Single
        Friend LastFlow As Single


        Friend DoesPumpNeedCatalogCurve As Boolean = False
        Friend DoesPumpNeedCorrectedCurve As Boolean = False

        Friend DPMod As Single
        Friend LastDP As Single
    End Class

    ''' <summary>
    ''' A field-only record of slurry values, with no logic to tie the fields together.
    ''' </summary>
    Friend Class SlurryInfo
        Friend SlurryVsm As Single
        Friend SlurryMdot As Single
        Friend SlurryV As Single
        Friend SlurryQ As Single
        Friend SlurryID As Single
        Friend SlurryRho As Single
        Friend SlurryPumpsExistAllHaveCurves As Boolean
        Friend SlurrySs As Single
        Friend SlurryCvd As Single
    End Class

    ''' <summary>
    ''' The base class carries only GraphType, which is the value GetGraphMainTitleAndAxesTitles
    ''' branches on before casting to a derived instruction.
    ''' </summary>
    Friend Class AFTGraphInstruction
        Friend GraphType As GlobalDeclarations.GraphTypeEnum
    End Class


    ''' <summary>
    ''' Returns the main title, the X title, the Y title and the second Y title, in that order. Only
    ''' the standard branch with linked parameters assigns the second Y title, so otherwise it comes
    ''' back as Nothing.
    ''' </summary>
    Public Function GetGraphMainTitleAndAxesTitles(Instruction As AFTGraphInstruction) As Tuple(Of String, String, String, String)
        Dim GraphMainTitle As String = ""
        Dim XAxisTitle, YAxisTitle, YAxisTitle2 As String

        If Instruction.GraphType = GraphTypeEnum.PumpVsSystemCurve Then
            ' Find Tags
            Dim SStagStr As String = ""
            ' Becomes True as soon as a second tag is appended. It later picks the plural "Pumps"
            ' or "Compressor/Fans" wording.
            Dim AlreadyGotOne As Boolean = False
            ' Keeps the separator off the first tag, so keys 5 and 7 give "5, 7" rather than ", 5,
            ' 7".
            Dim FirstTime As Boolean = True

            Dim Params As AFTGraphInstruction_PumpvSystem = CType(Instruction, AFTGraphInstruction_PumpvSystem)

            ' Tags come out in the dictionary's enumeration order. With keys 5, 99999999 and 7,
            ' this loop builds "5, 7" and sets AlreadyGotOne.
            For Each junctionTag In Params.PumpCurveSetByTag.Keys
                ' This key is left out of the tag text and does not count toward the plural
                ' wording.
                If junctionTag = 99999999 Then
                    Continue For
                Else
                    If Not FirstTime Then
                        SStagStr = SStagStr & ", "
                        AlreadyGotOne = True
                    End If
                    SStagStr = SStagStr & CStr(junctionTag)
                    FirstTime = False
                End If
            Next
            Dim SinglePumpCurve As Boolean
            ' Curve type 0 always takes the single-curve path. For any other type, Count includes
            ' the 99999999 key, so a dictionary holding that key and one real tag has Count 2 and
            ' takes the composite path.
            If CInt(Params.PumpSysCurveType) = 0 Then
                SinglePumpCurve = True
            Else
                SinglePumpCurve = Params.PumpCurveSetByTag.Count = 1
            End If
            If SinglePumpCurve Then
                ' JctIndexFromTag is treated as returning 0 or less when the tag resolves to no
                ' junction, and that result fails the pstag > 0 test here.
                Dim pstag As Integer = JctIndexFromTag(Params.GetFirstCurveSetPumpTag)
                ' The "… Curve vs." prefix is added only when the junction resolves and its
                ' PumpType is 0 or less. Otherwise the title starts directly with the system-curve
                ' text below.
                Dim isValidPump As Boolean = (pstag > 0) AndAlso JctObj(pstag).JPump.PumpType <= 0
                If isValidPump Then
                    '----------------------------------------------------------------------------------------------------------------
                    '----------------------------------------------------------------------------------------------------------------
                    ' Pump vs System Curve
                    '----------------------------------------------------------------------------------------------------------------
                    '----------------------------------------------------------------------------------------------------------------
                    Dim WhichApp As String = ""
                    If (GetAppNumber(WhichApp) = ChartsAppTypeEnum.Fathom) Then
                        If Params.PumpSysCurveType = AFTGraphInstruction_PumpvSystem.PumpSystemCurveTypeEnum.InterstageBleed Then
                            GraphMainTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Interstage Bleed Pump Curve")
                        Else
                            GraphMainTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Pump Curve")
                        End If
                    Else
                        GraphMainTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Compressor/Fan Curve")
                    End If

                    GraphMainTitle = GraphMainTitle & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "vs.") & " "
                End If

                ' This step runs whether or not the prefix above was added, so the system-curve
                ' part is always present.
                Dim WhichAppTwo As String = ""
                If (GetAppNumber(WhichAppTwo) = ChartsAppTypeEnum.Fathom) Then
                    If Params.PumpSysCurveType = AFTGraphInstruction_PumpvSystem.PumpSystemCurveTypeEnum.InterstageBleed Then
                        GraphMainTitle = GraphMainTitle & LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Flow")
                        Dim SourcePSTagKey As Integer
                        ' Takes the first key in enumeration order and stops there. If the
                        ' dictionary is empty, SourcePSTagKey stays 0.
                        For Each SourcePSTagKey In Params.PumpCurveSetByTag.Keys
                            Exit For
                        Next
                        ' The name is appended only when the key resolves to a positive junction
                        ' index.
                        Dim SourcePSTag As Integer = JctIndexFromTag(SourcePSTagKey)
                        If (SourcePSTag > 0) Then
                            GraphMainTitle = GraphMainTitle & " - " & CStr(JctObj(SourcePSTag).NumberAndName(True, 1, False))
                            ' A positive downstream tag adds "/name" after the source pump, giving
                            ' a "Flow - pump/junction" form. A downstream tag that fails to
                            ' resolve is silently left out.
                            If JctObj(SourcePSTag).JPump.DownstreamJctForTakeoffCalcs > 0 Then
                                Dim ds As Integer = JctIndexFromTag(JctObj(SourcePSTag).JPump.DownstreamJctForTakeoffCalcs)
                                If ds > 0 Then
                                    GraphMainTitle = GraphMainTitle & "/" & CStr(JctObj(ds).NumberAndName(True, 1, False))
                                End If
                            End If
                        End If
                    Else
                        ' The localized text is looked up with the collected tag list passed as an
                        ' extra argument.
                        GraphMainTitle = GraphMainTitle & LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "System Curve for Pump xxxx", SStagStr)
                    End If
                Else
                    GraphMainTitle = GraphMainTitle & LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "System Curve for Compressor/Fan xxxx", SStagStr)
                End If
            Else


                ' PumpFound is set if any tag resolves to a junction whose PumpType is above 0.
                ' Once set, the "Composite … Curve vs." prefix is dropped.
                Dim PumpFound As Boolean = False
                For Each junctionTag In Params.PumpCurveSetByTag.Keys
                    Dim pumpIndex = JctIndexFromTag(junctionTag)
                    If pumpIndex > 0 Then
                        If JctObj(pumpIndex).JPump.PumpType > 0 Then
                            PumpFound = True
                        End If
                    End If
                Next
                If Not PumpFound Then
                    '----------------------------------------------------------------------------------------------------------------
                    '----------------------------------------------------------------------------------------------------------------
                    ' and Pump vs System Curve
                    '----------------------------------------------------------------------------------------------------------------
                    '----------------------------------------------------------------------------------------------------------------
                    Dim WhichApp As String = ""
                    If (GetAppNumber(WhichApp) = ChartsAppTypeEnum.Fathom) Then
                        GraphMainTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Composite Pump Curve")
                    Else
                        GraphMainTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Composite Compressor/Fan Curve")
                    End If
                    GraphMainTitle = GraphMainTitle & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "vs.") & " "
                End If

                ' Always appended, so the composite title reads, for example, "Composite Pump
                ' Curve vs. System Curve - Pumps 5, 7".
                GraphMainTitle = GraphMainTitle & LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "System Curve")

                Dim WhichAppOne As String = ""
                ' AlreadyGotOne picks the plural lookup key only when at least two non-skipped
                ' tags were collected.
                If (GetAppNumber(WhichAppOne) = ChartsAppTypeEnum.Fathom) Then
                    GraphMainTitle = GraphMainTitle & " - " & LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, If(AlreadyGotOne, "Pumps xxxx", "Pump xxxx"), SStagStr)
                Else
                    GraphMainTitle = GraphMainTitle & " - " & LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, If(AlreadyGotOne, "Compressor/Fans xxxx", "Compressor/Fan xxxx"), SStagStr)
                End If
            End If
            ' The axis text is "localized parameter name (unit)". Flow uses the single-argument
            ' GetCustomDisplayUnit form, while pressure also passes its unit family.
            XAxisTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, Junction_Mod.FlowParameterText(Params.FlowType, 0)) & " (" & GetCustomDisplayUnit(Params.FlowUnits) & ")"
            YAxisTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, Junction_Mod.PressureParameterText(Params.PressureType, 2, 0, False)) & " (" & GetCustomDisplayUnit(UnitFamilyIndex.Pressure, Params.PressureUnits) & ")"
        ElseIf Instruction.GraphType = GraphTypeEnum.SlurrySystemCurve Then
            '----------------------------------------------------------------------------------------------------------------
            '----------------------------------------------------------------------------------------------------------------
            ' Slurry System Curve
            '----------------------------------------------------------------------------------------------------------------
            '----------------------------------------------------------------------------------------------------------------
            Dim Params As AFTGraphInstruction_PumpvSystem = CType(Instruction, AFTGraphInstruction_PumpvSystem)
            ' Without the pump flag, the title is just "System Curve".
            If Params.SlurryShowPumpCurve Then
                If GetAppNumber() = ChartsAppTypeEnum.Fathom Then
                    GraphMainTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Pump")
                Else
                    GraphMainTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Compressor/Fan")
                End If
                GraphMainTitle = GraphMainTitle & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "vs.") & " "
            End If

            GraphMainTitle = GraphMainTitle & LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "System Curve")

            ' The parameter names come straight from the instruction and go through the same
            ' localized lookup and "(unit)" suffix as the pump branch.
            XAxisTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, Params.SlurryFlowParamName) & " (" & GetCustomDisplayUnit(Params.FlowUnits) & ")"
            YAxisTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, Params.SlurryPressureParamName) & " (" & GetCustomDisplayUnit(UnitFamilyIndex.Pressure, Params.PressureUnits) & ")"
        Else
            '----------------------------------------------------------------------------------------------------------------
            '----------------------------------------------------------------------------------------------------------------
            ' Profile, Transient, Forces Case
            '----------------------------------------------------------------------------------------------------------------
            '----------------------------------------------------------------------------------------------------------------
            Dim xaxislabel As String
            ' Only Profile, the three transient types and Forces assign xaxislabel. The three
            ' SetupScenarios calls differ only in passing True as the second argument for
            ' transient graphs.
            Select Case Instruction.GraphType
                Case GraphTypeEnum.Profile
                    ' "Flow Length" is chosen for either named application, or for a steady
                    ' analysis in any application. Otherwise a transient run outside those
                    ' applications gets the general "Length" label.
                    If GetAppNumber() = ChartsAppTypeEnum.Fathom Or GetAppNumber() = ChartsAppTypeEnum.GasNetworks OrElse FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
                        xaxislabel = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Flow Length")
                    Else
                        xaxislabel = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Length")
                    End If
                    FORMGraphData.SetupScenarios(False, False, False)
                Case GraphTypeEnum.TransientPipe, GraphTypeEnum.TransientJct, GraphTypeEnum.TransientXTS
                    xaxislabel = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Time")
                    FORMGraphData.SetupScenarios(False, True, False)
                Case GraphTypeEnum.Forces
                    xaxislabel = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Time")
                    FORMGraphData.SetupScenarios(False, False, False)
            End Select

            ' Every graph type reaching this branch must be backed by a standard instruction for
            ' the cast to succeed.
            Dim TypeInstruct As AFTGraphInstruction_Standard = CType(Instruction, AFTGraphInstruction_Standard)

            ' An empty Parameters list leaves the main title as "" and the X and Y titles
            ' unassigned. With several parameters, only the last one's titles survive.
            For Each parameter In TypeInstruct.Parameters
                Dim ParameterString As String = parameter.ParameterName

                If Instruction.GraphType = GraphTypeEnum.Forces Then
                    GraphMainTitle = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Force") & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "vs.") & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Time")
                Else
                    If Instruction.GraphType = GraphTypeEnum.Profile Then
                        ' The prefix is applied only on profile graphs, when a max or min flag is
                        ' set and steady state is off. For example, both flags on "Pressure" give
                        ' "Maximum / Minimum Pressure".
                        If (parameter.ShowMax Or parameter.ShowMin) And Not parameter.ShowSteadyState Then
                            If parameter.ShowMax And parameter.ShowMin Then
                                ParameterString = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Maximum") & " / " & LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Minimum") & " " & ParameterString
                            ElseIf parameter.ShowMax Then
                                ParameterString = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Maximum") & " " & ParameterString
                            ElseIf parameter.ShowMin Then
                                ParameterString = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Minimum") & " " & ParameterString
                            End If
                        End If
                    End If
                    ' Linked parameter names are appended to the title text only, not to the main
                    ' Y-axis title.
                    For Each p In parameter.LinkedParameters
                        ParameterString = ParameterString & ", " & p.ParameterName
                    Next
                    ' Worked example: "Maximum / Minimum Pressure" linked to "Velocity" with label
                    ' "Length" gives "Maximum / Minimum Pressure, Velocity vs. Length", followed
                    ' by ProfilePipeString.
                    GraphMainTitle = ParameterString & " vs. " & xaxislabel & TypeInstruct.ProfilePipeString
                End If

                ' AddParen wraps the X unit that GetCustomDisplayUnit resolves for the parameter's
                ' X unit family.
                XAxisTitle = xaxislabel & " " & AddParen(GetCustomDisplayUnit(parameter.XUnitFamily, parameter.XUnits), False)

                ' This uses the raw ParameterName, so the Maximum/Minimum prefix never reaches the
                ' Y axis. The unit suffix is dropped when UnitsExist reports no units.
                YAxisTitle = parameter.ParameterName & If(Not UnitsExist(parameter.YUnits), "", (" " & AddParen(GetCustomDisplayUnit(parameter.YUnitFamily, parameter.YUnits), False)))

                ' When there are several linked parameters, each one overwrites YAxisTitle2, so
                ' the last linked parameter names the second axis.
                For Each p In parameter.LinkedParameters
                    YAxisTitle2 = p.ParameterName & If(Not UnitsExist(p.YUnits), "", (" " & AddParen(GetCustomDisplayUnit(p.YUnitFamily, p.YUnits), False)))
                Next
            Next

        End If
        ' The tuple order is main title, X title, Y title, second Y title, and callers unpack the
        ' titles by this order.
        Return Tuple.Create(GraphMainTitle, XAxisTitle, YAxisTitle, YAxisTitle2)
    End Function

End Module
