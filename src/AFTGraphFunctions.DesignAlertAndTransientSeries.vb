' Builds chart series for graphs: flat design-alert limit lines, one time series per pipe station
' and one per junction for a scenario. Each builder first gets a unit offset and multiplier for
' the parameter and converts each raw value as offset plus multiplier times value. Pressures are
' also converted from psia to non-absolute units using an ambient pressure. Standard or normal
' flow units are rescaled by a factor read from a pipe's transient output file. The alert builder
' asks IsDAParamPressure whether a limit needs the pressure step, and it shares the module-level
' DesignAlertNamePlotted list across calls so each alert name is drawn once.
Imports System.Math
Imports System.Windows.Forms.DataVisualization.Charting
Imports DevExpress.Office.Drawing
Imports DevExpress.XtraCharts
Imports C1.C1Excel
Imports System.IO
Imports EGIS.ShapeFileLib
Imports System.Drawing.Design


Partial Module AFTGraphFunctions

    'Track DesignAlerts to avoid adding the same design alert as 2 series.  Dim is at this level.
    ''' <summary>
    ''' Builds one flat limit line per design alert whose parameter matches the graph, across every
    ''' component on the graph. Each alert is keyed by its name plus a Min or Max suffix.
    ''' DesignAlertNamePlotted must already hold a list before this is called. Names in it are
    ''' skipped, so a name added by an earlier call is not plotted again until the caller resets the
    ''' list.
    ''' </summary>
    Public Function BuildAllDesignAlertSeriesForParam(ByVal Instruction As AFTGraphInstruction_Standard,
                                                ByVal ParamInfo As AFTGraphParameterInfo,
                                                ByVal XValues As List(Of Single), ByVal YAxisNum As Integer,
                                                Optional ByVal GroupName As String = "") As List(Of AFTSeries)

        ' Collects one series per distinct alert name. It comes back empty when no component has a
        ' matching alert or every matching name was already plotted.
        Dim NewSeries As New List(Of AFTSeries)
        ' Junction graphs read junction alerts. For XTS graphs the next line overrides this, so
        ' every object type except pipe transient, such as a pump or tank, reads junction alerts.
        Dim UseJunctions As Boolean = (Instruction.GraphType = GraphTypeEnum.TransientJct)
        Dim ComponentIndices As List(Of Integer)
        Dim Unit_Multiplier As Single
        Dim Unit_Offset As Single
        Dim XUnit_Multiplier As Single
        Dim YUnit As String

        If Instruction.GraphType = GraphTypeEnum.TransientXTS Then UseJunctions = (Instruction.TransientXTSObjType <> ComponentData.objtypesEnum.objtypePipeTransient)

        ' Offset 0 and multiplier 1 are identity defaults, so raw limits pass through unchanged
        ' unless the conversion routine below sets other values.
        Unit_Offset = 0
        Unit_Multiplier = 1
        If Instruction.GraphType = GraphTypeEnum.Profile Then
            XUnit_Multiplier = Convert_From_Feet(ParamInfo.XUnits)
        Else
            XUnit_Multiplier = Convert_From_seconds(ParamInfo.XUnits)
        End If
        YUnit = ParamInfo.YUnits

        ' The analysis type is tested before the graph type. Under analysisTypeTransientWH even an
        ' XTS graph takes the pipe or junction transient factors. XTS factors apply only in other
        ' analyses, and everything else gets the profile factors.
        If FORMMDI.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeTransientWH Then
            If UseJunctions Then
                GetTransientJunctionParameterConversionFactorAndOffset(ParamInfo.ParameterID, Unit_Multiplier, Unit_Offset, YUnit)
            Else
                GetTransientPipeParameterConversionFactorAndOffset(ParamInfo.ParameterID, Unit_Multiplier, Unit_Offset, YUnit)
            End If
        ElseIf Instruction.GraphType = GraphTypeEnum.TransientXTS Then
            GetTransientXTSConversionFactorAndOffset(Instruction.TransientXTSObjType, ParamInfo, Unit_Multiplier, Unit_Offset, YUnit)
        Else
            'Treat profile as steady
            GetProfileParameterConversionFactorAndOffset(ParamInfo.ParameterID, Unit_Multiplier, Unit_Offset, YUnit)
        End If

        ' Profile graphs take their components from the flow path named by GroupName, so that path
        ' must exist in the instruction. Other graphs use every pipe key of PipeStationsByIndex,
        ' copied into a new list, or the instruction's junction indices.
        If Instruction.GraphType = GraphTypeEnum.Profile Then
            'ParamInfo.ComponentIndices is not used for groups.  We must retrieve the list of junctions or pipes from the flow path
            If Not UseJunctions Then
                ComponentIndices = Instruction.ProfilePlotFlowPathByGroupName(GroupName).PipeIndices
            Else
                ComponentIndices = Instruction.ProfilePlotFlowPathByGroupName(GroupName).JctIndices
            End If
        Else
            If Not UseJunctions Then
                ComponentIndices = New List(Of Integer)(Instruction.PipeStationsByIndex.Keys)
            Else
                ComponentIndices = Instruction.JctIndices
            End If
        End If
        Dim SetHasIndexList As New List(Of Integer)
        Dim IsProfile As Boolean = (Instruction.GraphType = GraphTypeEnum.Profile)

        ' Alerts are gathered per component, but names are de-duplicated below. An alert name
        ' carried by several components is therefore plotted once, at the limit of the first
        ' component in ComponentIndices that has it.
        For Each CompIndex As Integer In ComponentIndices
            Dim DesignAlerts As List(Of Tuple(Of String, MaxMinEnum, Single))
            If UseJunctions Then
                ' Each tuple holds the alert name, its max or min flag and its limit in the raw
                ' units that ParamValue converts.
                DesignAlerts = JctObj(CompIndex).GetAllXTSJunctionDesignAlertsMatchingGraphParam(ParamInfo.ParameterID, Instruction.TransientXTSObjType)
            Else
                DesignAlerts = PipeObj(CompIndex).GetAllPipeDesignAlertsMatchingGraphParam(ParamInfo.ParameterID, Instruction.GraphType <> GraphTypeEnum.TransientXTS)
            End If
            If DesignAlerts.Count > 0 Then

                Dim Vals As New List(Of Single)
                For Each DA As Tuple(Of String, MaxMinEnum, Single) In DesignAlerts
                    ' Rebuilt for each alert. Outside profile graphs it stays empty and is never
                    ' read.
                    SetHasIndexList.Clear()
                    'If Profile, need to find the DA set has only the component indices in the profile.
                    If IsProfile Then
                        ' Sets are numbered from 1 to NumDesignAlertSets. Every set whose name
                        ' equals the alert name adds the path components it uses, so sets sharing
                        ' a name have their components merged.
                        For I As Integer = 1 To DesignAlertMgr.NumDesignAlertSets
                            If DesignAlertMgr.DesignAlertSet(I).DASetName = DA.Item1 Then
                                For Each ulPoint As Integer In ComponentIndices
                                    If DesignAlertMgr.DesignAlertSet(I).IsObjectIndexUsed(ulPoint) Then
                                        SetHasIndexList.Add(ulPoint)
                                    End If
                                Next
                            End If
                        Next
                    End If
                    Dim CompleteDAName As String
                    ' Any flag other than MaxFlag is labelled Min. For example, "HiPress" with
                    ' MaxFlag becomes "HiPress (Max)", while a min flag gives the separate key
                    ' "HiPress (Min)", so both limits of one alert can be drawn.
                    CompleteDAName = DA.Item1 & If(DA.Item2 <> MaxMinEnum.MaxFlag, " (Min)", " (Max)")

                    ' Continue For moves to the next alert of this component, not the next
                    ' component, and adds nothing to either list.
                    If DesignAlertNamePlotted.Contains(CompleteDAName) Then Continue For
                    Vals.Clear()
                    ' The limit goes through the parameter's unit conversion first. With offset 0
                    ' and multiplier 2, a limit of 50 becomes 100 before the pressure or flow step
                    ' below.
                    Dim ParamValue As Single = Unit_Offset + Unit_Multiplier * DA.Item3
                    ' Only pressure parameters need ambient pressure, and absolute target units
                    ' skip it because the value is already absolute.
                    If IsDAParamPressure(Instruction, UseJunctions, ParamInfo.ParameterID, Instruction.TransientXTSObjType) Then
                        'Convert from PSIA to units requested.
                        If Not Units_Mod.IsPressAbsolute(ParamInfo.YUnits) Then
                            Dim Pambient As Single
                            ' With constant ambient variation the system ambient in psia is used.
                            ' Otherwise ambient is found by elevation with every location argument
                            ' zero, so one ambient value serves all components.
                            If ComponentData.SystemData.AmbientPressureVariation = GlobalDeclarations.AmbientPressureVariationEnum.ConstantPressure Then
                                Pambient = ComponentData.SystemData.PAmbientPSIA
                            Else
                                Pambient = GetPAmbientAt(PressureAmbientLocationEnum.UseElevation, 0, 0, 0, 0)
                            End If
                            ParamValue = ConvertPressure(ParamValue, "psia", ParamInfo.YUnits, Pambient)
                        End If

                    ElseIf Units_Mod.IsStdNormFlow(ParamInfo.YUnits) Then
                        'StdNormFLOW calcs unit mult
                        Dim UsePipeNumber As Integer
                        ' Standard or normal flow units are rescaled from a pipe's own transient
                        ' output. A junction uses its first connected pipe, with the sign of the
                        ' stored pipe number dropped by Math.Abs.
                        Dim FlowMultiplier As Single
                        If UseJunctions Then
                            UsePipeNumber = Math.Abs(JctObj(CompIndex).PipeNumber(1))
                        Else
                            UsePipeNumber = PipeObj(CompIndex).Number
                        End If
                        ' The pipe number is mapped to its object index in the transient output
                        ' file before the reference flow value is read.
                        Dim ObjIndex As Integer = TransOutFile.GetObjIndexFromTag(TransObjTypeEnum.TransObjTypePipe, UsePipeNumber, 0)

                        If Units_Mod.IsStdMassFlowType(ParamInfo.YUnits) Then
                            Dim StdFlowValue As Single = TransOutFile.GetSingleValue(TransObjTypeEnum.TransObjTypePipe, ObjIndex, 177, 0, -1, "None", True, 0)
                            ' This factor is built from this pipe's transient output. It is kept
                            ' apart from Unit_Multiplier, which is also used in the ParamValue
                            ' step above, so alerts handled after this one start from the original
                            ' value.
                            FlowMultiplier = Convert_from_lbm_s(YUnit, -1, StdFlowValue, StdFlowValue)
                        Else
                            'use normal actual flow
                            Dim ActFlowValue As Single = TransOutFile.GetSingleValue(TransObjTypeEnum.TransObjTypePipe, ObjIndex, 178, 0, -1, "None", True, 0)
                            FlowMultiplier = Convert_from_lbm_s(YUnit, -1, ActFlowValue, ActFlowValue)
                        End If

                        ' The flow factor multiplies the limit that was already converted, so it
                        ' applies on top of Unit_Offset and Unit_Multiplier.
                        ParamValue = FlowMultiplier * ParamValue
                    End If

                    ' Profile series need one Y per plotted point along the path, so values are
                    ' laid out pipe by pipe with the same point counts the profile uses. Other
                    ' graphs get one constant Y per X value.
                    If IsProfile Then
                        'Add a numeric for all points on the profile. Only add the value for dots that were found in the flowpath
                        Dim XUnitString As String = ""
                        Dim AppNum As appNumbers = GetAppNumber(XUnitString)
                        Dim UseValue As Single

                        For Each Idx As Integer In ComponentIndices
                            ' Components outside the alert's set get NaN, which leaves a gap in
                            ' the limit line over those pipes.
                            If SetHasIndexList.Contains(Idx) Then UseValue = ParamValue Else UseValue = Single.NaN
                            Select Case AppNum
                                Case appNumbers.appNumberFathom, appNumbers.appNumberImpulse
                                    ' Fathom always, and Impulse only in steady analyses, add
                                    ' NumLengthSegments + 1 values per pipe; 4 segments give 5
                                    ' equal values. An Impulse transient adds NSections + 1 values
                                    ' instead.
                                    If AppNum = appNumbers.appNumberFathom OrElse FORMMDI.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeSteady Then
                                        'One point per every section (if steady TF type).
                                        For I As Integer = 0 To PipeObj(Idx).NumLengthSegments
                                            Vals.Add(UseValue)
                                        Next
                                    Else
                                        'One point per fate point.
                                        For I As Integer = 0 To PipeObj(Idx).NSections
                                            Vals.Add(UseValue)
                                        Next
                                    End If
                                Case appNumbers.appNumberArrow, appNumbers.appNumberXStream
                                    ' The output file is opened only to read the axial point count
                                    ' and is closed before any values are added.
                                    TransOutFile.OpenFile(False, -1, False, False)
                                    Dim PipeIndex As Integer = TransOutFile.GetObjIndexFromTag(TransObjTypeEnum.TransObjTypePipe, PipeObj(Idx).Number, 0)
                                    ' NumStations is the axial point count minus one, so looping 0
                                    ' To NumStations adds one value per axial point. For example,
                                    ' 11 axial points give NumStations 10 and 11 values.
                                    Dim NumStations As Integer = TransOutFile.GetNumAxPointsForPipe(PipeIndex, 0, -1) - 1
                                    TransOutFile.CloseFile(False)

                                    ' Arrow always, and XStream only in steady analyses, use the
                                    ' station count. An XStream transient adds NSections + 1
                                    ' values, like Impulse.
                                    If AppNum = appNumbers.appNumberArrow OrElse FORMMDI.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeSteady Then
                                        'One point per station (pipe section)
                                        For I As Integer = 0 To NumStations
                                            Vals.Add(UseValue)
                                        Next
                                    Else
                                        'One point per fate point.  Sect is OK.
                                        For I As Integer = 0 To PipeObj(Idx).NSections
                                            Vals.Add(UseValue)
                                        Next
                                    End If


                            End Select
                        Next

                    Else
                        ' Only the count of XValues matters here. Each entry gets the same
                        ' converted limit, making a flat line as long as the X data.
                        For Each XValue As Single In XValues
                            Vals.Add(ParamValue)
                        Next
                    End If

                    ' The group name is appended so limits from different profile groups get
                    ' distinct labels. The de-duplication key is still CompleteDAName without the
                    ' group.
                    NewSeries.Add(New AFTSeries(CompleteDAName & If(GroupName = "", "", " - " & GroupName), XValues, Vals, ParamInfo, Instruction.GraphType, YAxisNum) With {.IsDesignAlertSeries = True})
                    ' Recording the name once the series is added makes later alerts with this
                    ' name, in this call or later ones, be skipped.
                    DesignAlertNamePlotted.Add(CompleteDAName)
                Next
            End If
        Next

        Return NewSeries
    End Function

    ''' <summary>
    ''' Reports whether the graphed parameter is a pressure, so the alert builder knows to convert
    ''' the limit from psia. It follows the same analysis-then-graph-type order as the caller's
    ''' choice of conversion factors.
    ''' </summary>
    Private Function IsDAParamPressure(ByVal Instruction As AFTGraphInstruction_Standard, ByVal isJct As Boolean, ByVal ParamID As Integer, ByVal XTSObjType As ComponentData.objtypesEnum) As Boolean
        If FORMMDI.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeTransientWH Then
            If isJct Then
                Select Case ParamID
                    ' These junction IDs match the pressure case in
                    ' BuildAllTransientJunctionSeriesForScenario. Any other junction ID falls
                    ' through to the final Return False.
                    Case 4, 59, 60, 62, 63, 69, 70, 71, 72, 82
                        Return True ' Pressure
                End Select
            Else
                ' Pipe parameters 1 and 2 count as pressure, matching the pressure branch of the
                ' pipe series builder. Or evaluates both sides, which is harmless for plain
                ' comparisons.
                Return ((ParamID = 1) Or (ParamID = 2))
            End If
        ElseIf Instruction.GraphType = GraphTypeEnum.TransientXTS Then
            Dim UseObjType As TransObjTypeEnum
            Dim Param As OutputParameter
            ' For XTS graphs the parameter definition is looked up in the output table for the
            ' object type, and its unit type decides. Pipe and junction use their transient output
            ' tables, while the other types use summary tables.
            Select Case XTSObjType
                Case objtypesEnum.objtypePipeTransient
                    UseObjType = TransObjTypeEnum.TransObjTypePipe
                    Param = PipeTransOutputParams(ParamID)
                Case objtypesEnum.objtypeJctTransient
                    UseObjType = TransObjTypeEnum.TransObjTypeJct
                    Param = JctTransOutputParams(ParamID)
                Case objtypesEnum.objtypePumpTransient
                    UseObjType = TransObjTypeEnum.TransObjTypePump
                    Param = PumpTransSumOutputParams(ParamID)
                Case objtypesEnum.objtypeValveTransient
                    UseObjType = TransObjTypeEnum.TransObjTypeValve
                    Param = ValveTransSumOutputParams(ParamID)
                Case objtypesEnum.objtypeHexTransient
                    UseObjType = TransObjTypeEnum.TransObjTypeHex
                    Param = HexTransSumOutputParams(ParamID)
                Case objtypesEnum.objtypeTankTransient
                    UseObjType = TransObjTypeEnum.TransObjTypeTank
                    Param = TankTransSumOutputParams(ParamID)
            End Select
            Return Param.UnitType = UnitTypeEnum.Pressure
        Else 'Profile
            ' Profile graphs treat parameters 11 and 12 as pressure.
            Return ((ParamID = 11) Or (ParamID = 12))
        End If
        Return False
    End Function


    ''' <summary>
    ''' Builds one time series per listed station of each pipe for one scenario, labelled by pipe
    ''' number and station, with optional scenario text.
    ''' </summary>
    Public Function BuildAllTransientPipeSeriesForScenario(ByVal Instruction As AFTGraphInstruction_Standard,
                                                ByVal ParamInfo As AFTGraphParameterInfo, ByVal ScenarioIndex As Integer, ByVal YAxisNum As Integer, ByVal AddScenarioText As Boolean) As List(Of AFTSeries)

        Dim NewSeries As New List(Of AFTSeries)
        'This routine called for both the parameter value graph and profile graphs

        Dim Times As AFTGraphInstruction_Standard.TimeRangeInfo
        Dim StartSecondIndex As Integer
        Dim StopSecondIndex As Integer
        Dim StartSeconds As Single
        Dim StopSeconds As Single
        Dim DataFrequency As Integer
        Dim SkipSeconds As Boolean = False
        Dim XData() As Single 'includes pre-process data.  Index 0 is preprocess data
        Dim DimXArray As Integer
        Dim YData() As Single
        Dim DimArray As Integer 'Size of X and Y array entries
        Dim SkipData As Boolean
        Dim DecFileNum As Integer = 1  'Reading full data
        Const Maxpts As Integer = 350
        'To return all data points set DecFileNum = full
        Dim IndexXArray As Integer 'Size of XDataY array entries.  This is the dimension of all pts.  May not be the number of pts returned if decimated.
        Dim NumPlots As Integer
        Dim Unit_Offset As Single
        Dim Unit_Multiplier As Single
        Dim XUnit_Multiplier As Single
        Dim YUnit As String

        'Get start/stop seconds.
        Times = Instruction.TimeStepRangeByScenario(ScenarioIndex)
        ' Each time-range entry pairs a time-step index (Key) with its time in seconds (Value).
        ' The index span and the file data frequency set the number of points.
        StartSecondIndex = Times.StartTimeSecondsByTimeStep.Key
        StopSecondIndex = Times.StopTimeSecondsByTimeStep.Key
        StartSeconds = Times.StartTimeSecondsByTimeStep.Value
        StopSeconds = Times.StopTimeSecondsByTimeStep.Value
        DataFrequency = Times.FileDataFrequency

        ' DimArray counts the stored steps from start to stop inclusive. For example, index 0 to
        ' 1000 at frequency 10 gives 1000 / 10 + 1 = 101 points.
        DimArray = NearLong((StopSecondIndex - StartSecondIndex) / DataFrequency + 1, False)
        NumPlots = Instruction.NumPlots

        Dim YMult As Single
        Dim XMult As Single

        If ((NumPlots * DimArray) / DecFileNum) > GraphMaxTotalPoints Then
            DecFileNum = Int(((NumPlots * DimArray) / DecFileNum) / GraphMaxTotalPoints) + 1
        End If

        If DecFileNum < 1 Then
            DecFileNum = 1
        End If
        If DecFileNum > 1 Then
            SkipSeconds = True
        End If

        Unit_Offset = 0
        Unit_Multiplier = 1
        ' Time on X is converted from seconds to the requested X units by a single multiplier.
        XUnit_Multiplier = Convert_From_seconds(ParamInfo.XUnits)
        YUnit = ParamInfo.YUnits

        ' Offset and multiplier are set once for the whole call. The flow branch below may replace
        ' the multiplier.
        GetTransientPipeParameterConversionFactorAndOffset(ParamInfo.ParameterID, Unit_Multiplier, Unit_Offset, YUnit)

        ' Series are produced pipe by pipe, then station by station in the order stored in
        ' PipeStationsByIndex, and the returned list keeps that order.
        For Each ulPipe As Integer In Instruction.PipeStationsByIndex.Keys
            Dim PipeNum As Integer = PipeObj(ulPipe).Number
            For Each ulSectionNumberOrComputeSequence As Integer In Instruction.PipeStationsByIndex(ulPipe) 'ordered ascending, so the position in the graph Is Set Each time
                'If graphing pressure or flow rate, need to filter values with old error
                Dim IsFirstStation As Boolean = False
                ' A negative station key marks the pipe outlet. It is replaced by the pipe's
                ' compute-section count from this scenario's output info, and the label later gets
                ' "Outlet".
                If ulSectionNumberOrComputeSequence < 0 Then
                    IsFirstStation = True
                    ulSectionNumberOrComputeSequence = TransOutFile.PipeNumComputeSec(FORMGraph.GraphGrTransObj.TransOutInfoPipes(ScenarioIndex)(PipeNum))
                End If
                'GraphTransientTankLevel
                Dim Unmult_int As Single() = New Single(DimArray) {}
                ' Both arrays have DimArray + 1 elements, indices 0 to DimArray. The loop reads 1
                ' to DimArray, so index 0 is never plotted; Unmult_int gives the Y values and
                ' Mult_int the times in seconds.
                Dim Mult_int() As Single = New Single(DimArray) {}
                Dim PAmbientTransient As Single
                Dim ArrayLength As Integer 'What this returns isn't clear.
                If IndexXArray > DimArray Then
                    WriteLog()
                End If

                Dim XValues As New List(Of Single)
                Dim YValues As New List(Of Single)
                Dim NumVals As Integer = DimArray
                Dim Index As Integer
                Dim PlotPoint As Boolean
                Dim NewY As Single
                ' Each index adds exactly one X and one Y, either a real point or a NaN pair, so
                ' both lists end with DimArray entries and stay aligned.
                For Index = 1 To NumVals
                    PlotPoint = True
                    ' Flow reversal points are plotted only above the special output flag
                    ' threshold. Other points add a NaN X and Y so the line breaks.
                    If ParamInfo.ParameterID = 29 Then  'flow reversal returns 1 or -1
                        If Unmult_int(Index) > GetSpecialOutputFlags(0, True) Then
                            PlotPoint = True
                        Else
                            PlotPoint = False
                        End If
                    ElseIf ((ParamInfo.ParameterID = 1) Or (ParamInfo.ParameterID = 2)) Then ' Pressure
                        ' Pressure is converted from psia, using the ambient at this pipe's index,
                        ' before the offset and multiplier are applied at the end of the loop.
                        If Not Units_Mod.IsPressAbsolute(ParamInfo.YUnits) Then
                            PAmbientTransient = GetPAmbientAt(PressureAmbientLocationEnum.UsePipeIndex, ulPipe, 1, 0, 0)
                            Unmult_int(Index) = ConvertPressure(Unmult_int(Index), "psia", ParamInfo.YUnits, PAmbientTransient)
                        End If
                    ElseIf ((ParamInfo.ParameterID = 5) Or (ParamInfo.ParameterID = 6) Or (ParamInfo.ParameterID = 7)) Then ' %StdNormFLOW
                        ' Standard or normal flow units replace Unit_Multiplier with a factor from
                        ' this pipe's transient output. The variable belongs to the method, so the
                        ' new factor stays in effect for later points and pipes in this call.
                        If Units_Mod.IsStdNormFlow(ParamInfo.YUnits) Then
                            Dim ObjAnalysisIndex As Integer = TransOutFile.GetObjIndexFromTag(TransObjTypeEnum.TransObjTypePipe, PipeNum, 0)

                            If Units_Mod.IsStdMassFlowType(ParamInfo.YUnits) Then
                                'units were mass/s
                                Dim StdFlowValue As Single = TransOutFile.GetSingleValue(TransObjTypeEnum.TransObjTypePipe, ObjAnalysisIndex, 177, 0, -1, "None", True, 0)
                                Unit_Multiplier = Convert_from_lbm_s(YUnit, -1, StdFlowValue, StdFlowValue)
                            Else
                                'NormalACTUALflowi pipe is 178
                                Dim ActFlowValue As Single = TransOutFile.GetSingleValue(TransObjTypeEnum.TransObjTypePipe, ObjAnalysisIndex, 178, 0, -1, "None", True, 0)
                                Unit_Multiplier = Convert_from_lbm_s(YUnit, -1, ActFlowValue, ActFlowValue)
                            End If
                        End If
                        PlotPoint = True
                    Else
                        PlotPoint = True
                    End If
                    If PlotPoint Then
                        ' For example, offset 0, multiplier 2 and a raw value of 10 give Y = 20. X
                        ' is the stored time times XUnit_Multiplier.
                        NewY = Unit_Offset + Unit_Multiplier * Unmult_int(Index)
                        XValues.Add(Mult_int(Index) * XUnit_Multiplier)
                        YValues.Add(NewY)
                    Else
                        ' A NaN in both lists breaks the line here instead of joining the
                        ' neighbouring points.
                        XValues.Add(Single.NaN) 'Add a gap
                        YValues.Add(Single.NaN)
                    End If
                Next

                Dim SeriesLabel As String = ""
                If AddScenarioText Then SeriesLabel = SeriesLabel & ComponentData.ScenarioMgr.Scenario(ScenarioIndex).Name & " - "
                ' Gives, for example, "Scen1 - Pressure - P5 , Sta. 3", with the scenario part
                ' only when AddScenarioText is set.
                SeriesLabel = SeriesLabel & ParamInfo.ParameterName & " - P" & PipeNum & " , Sta. " & ulSectionNumberOrComputeSequence

                If IsFirstStation Then
                    ' The outlet test comes first, so a replaced negative key is labelled Outlet
                    ' even when the compute-section count is 0. Otherwise station 0 is labelled
                    ' Inlet.
                    SeriesLabel = SeriesLabel & " (" & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Outlet", "", "", "", "", "", "") & ")"
                ElseIf ulSectionNumberOrComputeSequence = 0 Then
                    'May not include 0 if decimation is too large.
                    SeriesLabel = SeriesLabel & " (" & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Inlet", "", "", "", "", "", "") & ")"
                End If
                Dim NewSeries1 As New AFTSeries(SeriesLabel, XValues, YValues, ParamInfo, Instruction.GraphType, YAxisNum)
                NewSeries.Add(NewSeries1)
            Next
        Next
        Return NewSeries
    End Function

    ''' <summary>
    ''' Builds one time series per junction in JctIndices for one scenario. It uses the same time
    ''' range, point count and conversion scheme as the pipe builder, but adds no NaN gaps.
    ''' </summary>
    Public Function BuildAllTransientJunctionSeriesForScenario(ByVal Instruction As AFTGraphInstruction_Standard, ByVal ParamInfo As AFTGraphParameterInfo, ByVal ScenarioIndex As Integer, ByVal YAxisNum As Integer, ByVal AddScenarioText As Boolean) As List(Of AFTSeries)
        Dim NewSeries As New List(Of AFTSeries)
        'This routine called for both the parameter value graph and profile graphs

        Dim TimeRange As AFTGraphInstruction_Standard.TimeRangeInfo
        Dim StartSecondIndex As Integer
        Dim StopSecondIndex As Integer
        Dim StartSeconds As Single
        Dim StopSeconds As Single
        Dim DataFrequency As Integer
        Dim SkipSeconds As Boolean = False
        Dim XData() As Single 'includes pre-process data.  Index 0 is preprocess data
        Dim DimXArray As Integer
        Dim YData() As Single
        Dim DimArray As Integer 'Size of X and Y array entries
        Dim SkipData As Boolean
        Dim DecFileNum As Integer = 1  'Reading full data
        Const Maxpts As Integer = 350
        'To return all data points set DecFileNum = full
        Dim IndexXArray As Integer 'Size of XDataY array entries.  This is the dimension of all pts.  May not be the number of pts returned if decimated.
        Dim NumPlots As Integer
        Dim Unit_Offset As Single
        Dim Unit_Multiplier As Single
        Dim XUnit_Multiplier As Single
        Dim YUnit As String

        'Get start/stop seconds.
        TimeRange = Instruction.TimeStepRangeByScenario(ScenarioIndex)
        StartSecondIndex = TimeRange.StartTimeSecondsByTimeStep.Key
        StopSecondIndex = TimeRange.StopTimeSecondsByTimeStep.Key
        StartSeconds = TimeRange.StartTimeSecondsByTimeStep.Value
        StopSeconds = TimeRange.StopTimeSecondsByTimeStep.Value
        DataFrequency = TimeRange.FileDataFrequency


        ' Same inclusive step count as the pipe builder; start 0, stop 500 and frequency 5 give
        ' 101 points.
        DimArray = NearLong((StopSecondIndex - StartSecondIndex) / DataFrequency + 1, False)
        NumPlots = Instruction.NumPlots

        Dim YMult As Single
        Dim XMult As Single

        If ((NumPlots * DimArray) / DecFileNum) > GraphMaxTotalPoints Then
            DecFileNum = Int(((NumPlots * DimArray) / DecFileNum) / GraphMaxTotalPoints) + 1
        End If

        If DecFileNum < 1 Then
            DecFileNum = 1
        End If
        If DecFileNum > 1 Then
            SkipSeconds = True
        End If


        Unit_Offset = 0
        Unit_Multiplier = 1
        XUnit_Multiplier = Convert_From_seconds(ParamInfo.XUnits)
        YUnit = ParamInfo.YUnits

        ' Junction factors are taken once here. Flow-type IDs below may replace the multiplier.
        GetTransientJunctionParameterConversionFactorAndOffset(ParamInfo.ParameterID, Unit_Multiplier, Unit_Offset, YUnit)

        ' There is no station loop, so each junction gives exactly one series.
        For Each ulPW As Integer In Instruction.JctIndices

            Dim JunctionNum As Integer = JctObj(ulPW).Number

            'GraphTransientTankLevel
            Dim Unmult_int As Single() = New Single(DimArray) {}
            Dim Mult_int() As Single = New Single(DimArray) {}
            Dim PAmbientTransient As Single
            Dim ArrayLength As Integer
            If IndexXArray > DimArray Then
                WriteLog()
            End If


            Dim XValues As New List(Of Single)
            Dim YValues As New List(Of Single)
            Dim NumVals As Integer = DimArray
            Dim Index As Integer
            Dim NewY As Single
            Dim PipeNumber As Integer
            Dim iPipeObjType As TransObjTypeEnum
            Dim ObjAnalysisIndex As Integer
            For Index = 1 To NumVals

                Select Case ParamInfo.ParameterID
                    ' Pressure IDs are converted from psia, using the ambient at this junction's
                    ' JctElevation(2). Absolute units leave the value as it is.
                    Case 4, 59, 60, 62, 63, 69, 70, 71, 72, 82 ' Pressure
                        If Not Units_Mod.IsPressAbsolute(ParamInfo.YUnits) Then
                            PAmbientTransient = GetPAmbientAt(PressureAmbientLocationEnum.UseElevation, 0, 0, JctObj(ulPW).JctElevation(2), 0)
                            Unmult_int(Index) = ConvertPressure(Unmult_int(Index), "psia", ParamInfo.YUnits, PAmbientTransient)
                        End If

                    ' IDs 97, 98 and 99, like Case Else, change neither the value nor the factors,
                    ' so only the common offset and multiplier apply.
                    Case 98, 99

                    Case 97

                    Case 2, 6, 10, 20, 28, 53, 65, 66

                        ' For these IDs the multiplier comes from the junction's first connected
                        ' pipe. It is replaced whatever the Y units are and carries over to later
                        ' points and junctions.
                        PipeNumber = Math.Abs(JctObj(ulPW).PipeNumber(1))
                        ObjAnalysisIndex = TransOutFile.GetObjIndexFromTag(TransObjTypeEnum.TransObjTypePipe, PipeNumber, 0)

                        If Units_Mod.IsStdMassFlowType(ParamInfo.YUnits) Then
                            'units were mass/s
                            Dim StdFlowValue As Single = TransOutFile.GetSingleValue(TransObjTypeEnum.TransObjTypePipe, ObjAnalysisIndex, 177, 0, -1, "None", True, 0)
                            Unit_Multiplier = Convert_from_lbm_s(YUnit, -1, StdFlowValue, StdFlowValue)
                        Else
                            'NormalACTUALflowi pipe is 178
                            Dim ActFlowValue As Single = TransOutFile.GetSingleValue(TransObjTypeEnum.TransObjTypePipe, ObjAnalysisIndex, 178, 0, -1, "None", True, 0)
                            Unit_Multiplier = Convert_from_lbm_s(YUnit, -1, ActFlowValue, ActFlowValue)
                        End If

                    Case Else

                End Select
                ' Every index is plotted, so XValues and YValues each end with DimArray entries.
                NewY = Unit_Offset + Unit_Multiplier * Unmult_int(Index)
                XValues.Add(Mult_int(Index) * XUnit_Multiplier)
                YValues.Add(NewY)
            Next
            Dim SeriesLabel As String = ""
            If AddScenarioText Then SeriesLabel = SeriesLabel & ComponentData.ScenarioMgr.Scenario(ScenarioIndex).Name & " - "

            ' The label is the optional scenario prefix, the parameter name and the junction's
            ' number and name from NumberAndName.
            Dim NewSeries1 As New AFTSeries(SeriesLabel & ParamInfo.ParameterName & " - " & JctObj(ulPW).NumberAndName(True, 1, True), XValues, YValues, ParamInfo, Instruction.GraphType, YAxisNum)
            NewSeries.Add(NewSeries1)

        Next
        Return NewSeries
    End Function

End Module
