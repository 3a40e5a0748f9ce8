' Turns transient output-file data into chart series. BuildAllTransientXTSSeriesForScenario takes
' one scenario's time window from the graph instruction and picks the object type and
' output-parameter table from the instruction's transient object type. It then works out unit
' factors and, for each selected junction or pipe, reads a range of values from TransOutFile and
' converts them into one AFTSeries. BuildProfileSeriesForScenarioAtTimeStep opens TransOutFile for
' the scenario when asked or when it is not open. It then collects profile series for the main
' parameter and each linked parameter across every flow path group, tagging each series with the
' scenario index.
Imports DevExpress.XtraCharts
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports DevExpress.Utils.Filtering.Internal
Imports DevExpress.XtraCharts.Native
Imports DevExpress.XtraSpreadsheet.Commands.Runtime
Imports DevExpress.XtraSpreadsheet.Services.Implementation
Imports DevExpress.XtraVerticalGrid
Imports EGIS.ShapeFileLib

Partial Module AFTGraphFunctions

    ''' <summary>
    ''' Returns one series per junction or pipe in the instruction, or an empty list when the
    ''' parameter's unit family is negative but the parameter still uses units.
    ''' </summary>
    Function BuildAllTransientXTSSeriesForScenario(ByVal Instruction As AFTGraphInstruction_Standard, ByVal ParamInfo As AFTGraphParameterInfo, ByVal ScenarioIndex As Integer, ByVal YAxisNum As Integer, ByVal AddScenarioText As Boolean) As List(Of AFTSeries)
        Dim NewSeriesList As New List(Of AFTSeries)

        ' The dictionary entry's Key holds the time step and its Value holds the time in seconds,
        ' for both the start and the stop of the window.
        Dim TimeRangeInfo As AFTGraphInstruction_Standard.TimeRangeInfo = Instruction.TimeStepRangeByScenario.Item(ScenarioIndex)
        Dim StartTimeStep As Integer = TimeRangeInfo.StartTimeSecondsByTimeStep.Key
        Dim StopTimeStep As Integer = TimeRangeInfo.StopTimeSecondsByTimeStep.Key
        Dim StartTimeSeconds As Single = TimeRangeInfo.StartTimeSecondsByTimeStep.Value
        Dim StopTimeSeconds As Single = TimeRangeInfo.StopTimeSecondsByTimeStep.Value
        Dim ShortFreq As Integer = TimeRangeInfo.FileDataFrequency

        'Time series
        Dim UseShortIncrement As Boolean = False
        Dim CalcOrDataRecords As Integer = 1 '1 is Pipe File, 2 is Snapshot or annual data
        ' Expected number of records in the window. For example, steps 0 to 100 with a file
        ' frequency of 10 give 100 / 10 + 1 = 11 values, passed through NearLong.
        Dim NumDisplayValues As Integer = NearLong((StopTimeStep - StartTimeStep) / ShortFreq + 1, False)
        Dim ShortIncrement As Integer

        If CalcOrDataRecords < 1 Then CalcOrDataRecords = 1
        If CalcOrDataRecords > 1 Then
            UseShortIncrement = True
        End If

        Dim ParameterOfInterestID As Integer
        Dim PipeGraph As Boolean = False
        Dim IsMassFlow As Boolean = False

        Dim ObjTypeIndex As TransObjTypeEnum
        Dim TransParam As OutputParameter

        ' Only the pipe case sets PipeGraph, so every other object type loops over the
        ' instruction's junction indices.
        Select Case Instruction.TransientXTSObjType
            Case objtypesEnum.objtypePipeTransient
                ObjTypeIndex = TransObjTypeEnum.TransObjTypePipe
                TransParam = PipeTransOutputParams(ParamInfo.ParameterID)
                PipeGraph = True
            Case objtypesEnum.objtypeJctTransient
                ObjTypeIndex = TransObjTypeEnum.TransObjTypeJct
                TransParam = JctTransOutputParams(ParamInfo.ParameterID)
            Case objtypesEnum.objtypePumpTransient
                ObjTypeIndex = TransObjTypeEnum.TransObjTypePump
                TransParam = PumpTransSumOutputParams(ParamInfo.ParameterID)
            Case objtypesEnum.objtypeValveTransient
                ObjTypeIndex = TransObjTypeEnum.TransObjTypeValve
                TransParam = ValveTransSumOutputParams(ParamInfo.ParameterID)
            Case objtypesEnum.objtypeHexTransient
                ObjTypeIndex = TransObjTypeEnum.TransObjTypeHex
                TransParam = HexTransSumOutputParams(ParamInfo.ParameterID)
            Case objtypesEnum.objtypeTankTransient
                ObjTypeIndex = TransObjTypeEnum.TransObjTypeTank
                TransParam = TankTransSumOutputParams(ParamInfo.ParameterID)
        End Select

        ''conversion factors, temp units variable for temperature conversion calc
        Dim BaseToUserFactor As Single = 0  'pressure and temperature are special cases
        ' Plotted values are computed as BaseToUserFactor + SourceToUserFactor * raw value, so the
        ' base factor acts as an additive offset and stays 0 for every family except temperature.
        Dim SourceToUserFactor As Single = 1
        ''    'convert from base units to user units
        Dim TempUnits As String
        ' Multiplier applied to each time in seconds to give the X value in the user's X units.
        Dim Conversion As Single = Convert_From_seconds(ParamInfo.XUnits)

        Dim YUnits As String = ParamInfo.YUnits
        Dim CurrentUserUnitsID As UnitsFamilyEnum = TransParam.UnitType

        Select Case CurrentUserUnitsID
            Case Is < 0
                ' A parameter without units keeps the identity factors; one that uses units but
                ' has no valid family yields no series at all.
                If Not TransParam.UsesUnits Then
                    SourceToUserFactor = 1
                    BaseToUserFactor = 0
                Else
                    Return NewSeriesList
                End If
            Case UnitsFamilyEnum.PRESSURE
                ' Absolute units are scaled from psia here. For gauge units the factor stays 1,
                ' because the read below passes the user's Y units to GetRangeValues in that case
                ' instead of "None".
                If IsPressAbsolute(ParamInfo.YUnits) Then
                    SourceToUserFactor = Units_Mod.ConvertPressure(1, "psia", ParamInfo.YUnits, -1)
                Else
                    SourceToUserFactor = 1
                End If
            Case UnitsFamilyEnum.TEMPERATURE
                ' Temperature scales are offset from one another, so this call supplies both the
                ' scale factor and the additive base factor.
                GetTemperatureConversionConstants(ParamInfo.YUnits,
                                                                 SourceToUserFactor, BaseToUserFactor)
            Case UnitsFamilyEnum.MASSFLOW
                ' Standard or normal flow units cannot be scaled by a fixed factor. IsMassFlow
                ' makes the loop recompute the factor for each value from pipe flow rates.
                If IsStdNormFlow(ParamInfo.YUnits) Then
                    SourceToUserFactor = 1
                    IsMassFlow = True
                Else
                    SourceToUserFactor = Convert_from_lbm_s(ParamInfo.YUnits, -1, -1, -1)
                End If

                BaseToUserFactor = 0
            Case Else
                ' Every remaining family is scaled from its base unit to the user's Y units, with
                ' no offset.
                SourceToUserFactor = GetConversionFactor(TransParam.UnitType, UnitFamily(TransParam.UnitType).BaseUnit,
                                                     ParamInfo.YUnits)
                BaseToUserFactor = 0

        End Select

        'Get the dX and Y values here, make series and add to list here.
        Dim TransPipeNo As Integer
        Dim TransObjIndex As Integer


        ' Junction graphs iterate junction indices and pipe graphs iterate the keys of the pipe
        ' station map; TransIndex indexes JctObj or PipeObj to match.
        For Each TransIndex As Integer In If(Not PipeGraph, Instruction.JctIndices, Instruction.PipeStationsByIndex.Keys)
            If Not PipeGraph Then
                TransPipeNo = JctObj(TransIndex).Number
            Else
                TransPipeNo = PipeObj(TransIndex).Number
            End If
            ' Maps the object's number to its index inside the transient output file for the
            ' chosen object type.
            TransObjIndex = TransOutFile.GetObjIndexFromTag(ObjTypeIndex, TransPipeNo, 0)
            ' Actual TransOutputFile call
            Dim PlotTimeSeconds(NumDisplayValues) As Single
            Dim PlotValues(NumDisplayValues) As Single
            Dim ScenarioRecordCount As Integer

            ' Gauge pressure asks GetRangeValues to convert into the user's units. Every other
            ' parameter is read with "None" and converted here with the factors above.
            If TransParam.UnitType = UnitsFamilyEnum.PRESSURE AndAlso Not IsPressAbsolute(ParamInfo.YUnits) Then
                Call TransOutFile.GetRangeValues(ObjTypeIndex, TransObjIndex, ParamInfo.ParameterID, ScenarioRecordCount,
                                             PlotValues, StartTimeSeconds, StopTimeSeconds, -1, -1,
                                             ParamInfo.YUnits, False, True, PlotTimeSeconds)
            Else
                Call TransOutFile.GetRangeValues(ObjTypeIndex, TransObjIndex, ParamInfo.ParameterID, ScenarioRecordCount, PlotValues, StartTimeSeconds, StopTimeSeconds, -1, -1, "None", True, True, PlotTimeSeconds)
            End If

            ' A record count above the estimate is asserted in debug builds and logged, but
            ' processing continues.
            If ScenarioRecordCount > NumDisplayValues Then
                'this should not be possible, record count should be less than the estimated display num
                Debug.Assert(False)
                WriteLog()
            End If

            Dim LocalX As New List(Of Single)
            Dim LocalY As New List(Of Single)

            For TimeIndex As Integer = 1 To NumDisplayValues
                Dim YValue As Single
                ' Values at or below the special output flag threshold are stored as NaN instead
                ' of being converted.
                If PlotValues(TimeIndex) > GetSpecialOutputFlags(0, True) Then
                    If IsMassFlow Then
                        Dim PipeIndex As Integer
                        ' The flow rate used for conversion comes from a pipe. A junction uses the
                        ' pipe in the first slot of its PipeNumber list, with the sign of that
                        ' number dropped.
                        If PipeGraph Then
                            PipeIndex = TransObjIndex
                        Else
                            Dim PipeNumber As Integer = Math.Abs(JctObj(TransIndex).PipeNumber(1)) 'first element
                            PipeIndex = TransOutFile.GetObjIndexFromTag(TransObjTypeEnum.TransObjTypePipe, PipeNumber, 0)
                        End If
                        If IsStdMassFlowType(ParamInfo.YUnits) Then
                            ' The pipe value for parameter 177 (standard mass flow units) or 178
                            ' (other units) is read and passed as both rate arguments.
                            ' SourceToUserFactor is overwritten for each value, and no base offset
                            ' is added.
                            Dim MassFlowRate As Single = TransOutFile.GetSingleValue(TransObjTypeEnum.TransObjTypePipe, PipeIndex, 177, 0, -1, "None", True, 0)
                            SourceToUserFactor = Convert_from_lbm_s(YUnits, -1, MassFlowRate, MassFlowRate)
                        Else
                            Dim VolumeFlowRate As Single = TransOutFile.GetSingleValue(TransObjTypeEnum.TransObjTypePipe, PipeIndex, 178, 0, -1, "None", True, 0)
                            SourceToUserFactor = Convert_from_lbm_s(YUnits, -1, VolumeFlowRate, VolumeFlowRate)
                        End If
                        ''if mass flow we need to convert from mass flow using density
                        YValue = SourceToUserFactor * PlotValues(TimeIndex)
                    Else
                        YValue = BaseToUserFactor + SourceToUserFactor * PlotValues(TimeIndex)
                    End If
                Else
                    YValue = Single.NaN
                End If

                ' X and Y lists grow in step, so they always have the same length, one entry per
                ' display value.
                LocalX.Add(PlotTimeSeconds(TimeIndex) * Conversion)
                LocalY.Add(YValue)
            Next
            Dim SeriesName As String = ""
            ' The scenario name prefix is added only when the caller asks for it.
            If AddScenarioText Then SeriesName &= ComponentData.ScenarioMgr.Scenario(ScenarioIndex).Name & " - "

            ' Gives names such as "Scenario - Parameter - Pipe 5 (Name)". A junction's name is
            ' added in parentheses only when GetJctTypeFromName returns 0, and a pipe's name only
            ' when it differs from "Pipe".
            SeriesName = SeriesName & ParamInfo.ParameterName & If(Not PipeGraph,
                " - " & LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Junction", "", "", "", "", "", "") & " " & TransPipeNo & If(GetJctTypeFromName(JctObj(TransIndex).Name) = 0, " " & AddParen(JctObj(TransIndex).Name, False), ""),
                " - " & LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Pipe", "", "", "", "", "", "") & " " & TransPipeNo & If(PipeObj(TransIndex).Name <> "Pipe", " " & AddParen(PipeObj(TransIndex).Name, False), ""))

            Dim NewSeries As New AFTSeries(SeriesName, LocalX, LocalY, ParamInfo, Instruction.GraphType, YAxisNum)
            NewSeriesList.Add(NewSeries)
        Next

        Return NewSeriesList

    End Function

    ''' <summary>
    ''' When OpenFile is True, all MS output files are closed, the scenario's file is reopened, and
    ''' it is closed again at the end. When OpenFile is False but the file was closed, the file is
    ''' opened and left open.
    ''' </summary>
    Friend Function BuildProfileSeriesForScenarioAtTimeStep(ByVal RENVEVIAGraph As RENVEVIAAnimatedGraphData, ByVal ScenarioIndex As Integer, ByVal TimeStep As Integer, ByVal OpenFile As Boolean) As List(Of AFTSeries)
        If OpenFile OrElse Not TransOutFile.FileIsOpen Then
            Call CloseMSOutputFiles()
            TransOutFile.OpenFile(False, ScenarioIndex, False, False)
        End If

        Dim Instruction As AFTGraphInstruction_Standard = CType(RENVEVIAGraph.GraphInstruction, AFTGraphInstruction_Standard)
        Dim ParamInfo As AFTGraphParameterInfo = RENVEVIAGraph.ParameterInfo
        ' Makes sure the animated graph has an entry for this time step; that entry is not filled
        ' in this method.
        If Not RENVEVIAGraph.SeriesByTimestep.ContainsKey(TimeStep) Then
            RENVEVIAGraph.SeriesByTimestep.Add(TimeStep, New List(Of AFTSeries))
        End If

        UpdateParameterSpecificFieldsAtTimeStep(ParamInfo, TimeStep)

        Dim NewSeriesList As New List(Of AFTSeries)
        For Each FlowPathGroupName As String In Instruction.ProfilePlotFlowPathByGroupName.Keys
            ' The main parameter goes on Y axis 1. Scenario text is added to series names when the
            ' instruction covers more than one scenario.
            NewSeriesList.AddRange(BuildAllProfileSeriesForScenario(Instruction, ParamInfo, ScenarioIndex, 1, (Instruction.TimeStepRangeByScenario.Keys.Count > 1), FlowPathGroupName, TimeStep))
        Next
        For Each Linkedparam As AFTGraphParameterInfo In ParamInfo.LinkedParameters
            For Each FlowPathGroupName As String In Instruction.ProfilePlotFlowPathByGroupName.Keys
                ' A linked parameter shares axis 1 when CombineAxes reports that its axis can be
                ' merged with the main parameter's, and otherwise goes on axis 2.
                Dim YAxisNum As Integer = If(CombineAxes(Instruction, ParamInfo.ParameterID, Linkedparam.ParameterID), 1, 2)
                NewSeriesList.AddRange(BuildAllProfileSeriesForScenario(Instruction, Linkedparam, ScenarioIndex, YAxisNum, (Instruction.TimeStepRangeByScenario.Keys.Count > 1), FlowPathGroupName, TimeStep))
            Next
        Next
        ' Every series in the result is tagged with the scenario it was built for.
        For Each NewSeries As AFTSeries In NewSeriesList
            NewSeries.ScenarioIndex = ScenarioIndex
        Next

        If OpenFile Then
            TransOutFile.CloseFile(False)
        End If
        Return NewSeriesList
    End Function

    Private Sub UpdateParameterSpecificFieldsAtTimeStep(ByVal ProfileParameterInfo As AFTGraphParameterInfo, ByVal TimeStep As Integer)

        Select Case ProfileParameterInfo.ParameterID
            Case 54 To 57
        End Select

    End Sub
End Module
