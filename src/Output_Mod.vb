' Support routines for the output side. They turn a warning level into its label, clear the
' Selected flags of the per-type output parameter arrays, and look up where a grid column or
' parameter ID sits in a display list and which units it shows. They also snap a requested time
' onto a saved transient time step and build output file names that do not clash with names the
' scenarios already hold. GetOutputUnitsForType relies on GetOutputParameterOrder, and
' CreateDefaultOutfileName and GetAvailableSizingDebugFileName build on
' GetAvailableOutputFilename, which uses OutputFileNameDifferentFromInput and
' OutputFileNameWithoutExtension. The routines share global state in OutputData, TransientControl,
' ScenarioMgr and the parameter arrays. Option Compare Text makes every = and <> on strings in
' this file ignore case.
Option Compare Text

Partial Module Output_Mod

    '   --------------------------------------------------------------------------------
    '                           Support Routines and Functions
    '   --------------------------------------------------------------------------------

    Friend Function GetWarningLevelText(ByVal WarningLevel As warninglevelEnum) As String
        ' Maps each listed warninglevelEnum member to its display label; any other value, such as
        ' a number cast into the enum, gives "Unknown Warning Level" instead of raising an error.
        Select Case WarningLevel

            Case warninglevelEnum.warninglevelNone
                GetWarningLevelText = "None"
            Case warninglevelEnum.warninglevelInfo
                GetWarningLevelText = "Information"
            Case warninglevelEnum.warninglevelCaution
                GetWarningLevelText = "Caution"
            Case warninglevelEnum.warninglevelRecommendation
                GetWarningLevelText = "Recommendation"
            Case warninglevelEnum.warninglevelWarning
                GetWarningLevelText = "Warning"
            Case warninglevelEnum.warninglevelCritical
                GetWarningLevelText = "Critical"
            Case warninglevelEnum.warninglevelError
                GetWarningLevelText = "Error"
            Case warninglevelEnum.warninglevelDesignAlert
                GetWarningLevelText = "Design Alert"
            Case Else
                GetWarningLevelText = "Unknown Warning Level"
        End Select
    End Function
    ''' <summary>
    ''' Clears the Selected flag in the parameter array for ObjType, from index 1 up to a fixed
    ''' bound per type. Each summary array shares its bound with its transient partner: 198 pipe, 70
    ''' junction, 55 pump, 31 valve, 25 heat exchanger, 16 tank and 90 slurry, with 30 for pipe HT,
    ''' 19 for pipe opt and 16 for force sets. Every array must hold at least that many entries.
    ''' ObjType is only read, even though it is passed ByRef.
    ''' </summary>
    Friend Sub ClearOutParamSelected(ByRef ObjType As objtypesEnum)
        Dim i As Integer   'general counter
        Select Case ObjType
            Case objtypesEnum.objtypePipe
                For i = 1 To 198
                    PipeOutputParams(i).Selected = False
                Next i
            Case objtypesEnum.objtypePipeTransient
                For i = 1 To 198
                    PipeTransOutputParams(i).Selected = False
                Next i
            Case objtypesEnum.objtypePipeHTOutput
                For i = 1 To 30
                    PipeHTOutputParams(i).Selected = False
                Next i
            Case objtypesEnum.objtypePipeOptOutput
                For i = 1 To 19
                    PipeOptOutputParams(i).Selected = False
                Next i
            Case objtypesEnum.objtypeJct
                For i = 1 To 70
                    JctOutputParams(i).Selected = False
                Next i
            Case objtypesEnum.objtypeJctTransient
                For i = 1 To 70
                    JctTransOutputParams(i).Selected = False
                Next i
            Case objtypesEnum.objtypePumpSummary
                For i = 1 To 55
                    PumpSumOutputParams(i).Selected = False
                Next i
            Case objtypesEnum.objtypePumpTransient
                For i = 1 To 55
                    PumpTransSumOutputParams(i).Selected = False
                Next i
            Case objtypesEnum.objtypeValveSummary
                For i = 1 To 31
                    ValveSumOutputParams(i).Selected = False
                Next i
            Case objtypesEnum.objtypeValveTransient
                For i = 1 To 31
                    ValveTransSumOutputParams(i).Selected = False
                Next i

            Case objtypesEnum.objtypeHexSummary
                For i = 1 To 25
                    HexSumOutputParams(i).Selected = False
                Next i
            Case objtypesEnum.objtypeHexTransient
                For i = 1 To 25
                    HexTransSumOutputParams(i).Selected = False
                Next i
            Case objtypesEnum.objtypeTankSummary
                For i = 1 To 16
                    TankSumOutputParams(i).Selected = False
                Next i
            Case objtypesEnum.objtypeTankTransient
                For i = 1 To 16
                    TankTransSumOutputParams(i).Selected = False
                Next i
            Case objtypesEnum.objtypeSlurryOutput
                For i = 1 To 90
                    SlurryOutputParams(i).Selected = False
                Next i
            Case objtypesEnum.objtypeSlurryTransient
                For i = 1 To 90
                    SlurryTransOutputParams(i).Selected = False
                Next i
            Case objtypesEnum.objtypeForceSet
                For i = 1 To 16
                    ForceSumOutputParams(i).Selected = False
                Next i
            ' Types with no array here, including objtypeCostReport and objtypePipeInternal, clear
            ' nothing and only call WriteLog.
            Case Else
                WriteLog()
        End Select
    End Sub
    ''' <summary>
    ''' Returns the 1-based position in LocalDisplay whose GridColumn equals CheckColumn. It scans
    ''' entries 1 to NumParamsUsed and stops at the first match, so duplicates resolve to the lowest
    ''' index. 0 means no match, which is also the result when NumParamsUsed is 0 or less. Example:
    ''' GridColumns 3, 5, 5 with CheckColumn 5 gives 2.
    ''' </summary>
    Friend Function GetDisplayIndexFromColumn(ByRef NumParamsUsed As Integer, ByRef LocalDisplay() As OutputDisplayStruct, ByRef CheckColumn As Integer) As Integer
        ' In EXE_Mode a run-time error, such as an index past the array bound, is skipped and the
        ' next statement runs, so the function returns whatever value it held, 0 or a found index;
        ' outside EXE_Mode the error reaches the caller.
        If EXE_Mode Then
            On Error Resume Next
        End If
        Dim i As Integer  'intervals counter
        GetDisplayIndexFromColumn = 0
        For i = 1 To NumParamsUsed
            If LocalDisplay(i).GridColumn = CheckColumn Then
                GetDisplayIndexFromColumn = i
                Exit For
            End If
        Next i
    End Function

    ''' <summary>
    ''' Converts an absolute Time in seconds into a time-step index counted from StartTimeSeconds
    ''' and kept within 0..TotalTimeSteps. When output is written every Frequency steps, the index
    ''' is snapped to a multiple of Frequency, unless GetActualSimulationTime asks for the raw
    ''' simulation step.
    ''' </summary>
    Friend Function GetNearestTimeStep(ByRef Time As Single, Optional ByRef GetActualSimulationTime As Boolean = False) As Integer
        '   --------------------------------------------------------------------------------
        '   This routine finds the nearest timestep before the requested time
        '   --------------------------------------------------------------------------------
        Dim iNumerator As Integer = 0
        Dim iDenominator As Integer = 0
        With TransientControl
            ' With a zero step length the divisions below cannot give a step count, so 0 is
            ' returned at once.
            If .TimeStepSeconds = 0.0F Then Return 0
            ' With Frequency 1, or when the raw step is requested, only an overshoot past the last
            ' step is clamped. Example: start 0, step 0.5 s, Time 3 gives 6 steps; with
            ' TotalTimeSteps 4 the result becomes 4.
            If (.Frequency = 1) Or (GetActualSimulationTime = True) Then
                '   no adjustment for output frequency
                GetNearestTimeStep = NearLong((Time - .StartTimeSeconds) / .TimeStepSeconds, True)
                If GetNearestTimeStep > .TotalTimeSteps Then GetNearestTimeStep = .TotalTimeSteps
            Else
                ' The raw step count is turned into a count of Frequency-sized blocks and scaled
                ' back. Example: start 0, step 0.5 s, Time 51, Frequency 3: 102 steps, 102 / 3 =
                ' 34 blocks, and 34 * 3 = 102.
                iNumerator = NearLong((Time - .StartTimeSeconds) / .TimeStepSeconds, True)
                iDenominator = NearLong(CDbl(iNumerator) / CDbl(.Frequency), True)
                GetNearestTimeStep = iDenominator * .Frequency
                ' Stepping back one whole block keeps the result a multiple of Frequency, which
                ' clamping to TotalTimeSteps might not. In the example, with TotalTimeSteps 100
                ' the value 102 is too large, so the result is 99.
                If GetNearestTimeStep > .TotalTimeSteps Then GetNearestTimeStep = GetNearestTimeStep - .Frequency
            End If
        End With
        ' A Time before StartTimeSeconds gives a negative count in either branch; it is raised to
        ' 0 here.
        If GetNearestTimeStep < 0 Then GetNearestTimeStep = 0
    End Function
    ''' <summary>
    ''' Builds a transient output file name of the form stub_A&lt;n&gt;.out, using the lowest n from
    ''' 1 to 10000 that no scenario already holds as its TransientOutputFileName. Only the scenario
    ''' list is compared.
    ''' </summary>
    Friend Function GetAvailableTransientOutputFilename() As String
        Dim sFN As String  'first stub of output filename
        Dim sFN1 As String  'potential file name
        Dim FilenameList As New List(Of String) 'list of all filenames of existing scenarios for this project
        Dim ScenarioIdx As Integer  'index into scenario array
        Dim i As Integer 'general counter

        ' The stub is what FileNameWithoutExtension returns for an empty argument;
        ' GetAvailableOutputFilename seeds its numbered names from the same call.
        sFN = FileNameWithoutExtension("")
        'First load the list of all scenarios output filename
        For ScenarioIdx = 1 To ScenarioMgr.NumScenarios
            ' List.Contains uses ordinal equality, which Option Compare Text does not change, so
            ' both the stored names and each candidate are uppercased with ToUpperAFT. Example:
            ' scenarios holding Run_A1.out and run_a2.OUT make the result Run_A3.out.
            FilenameList.Add(ToUpperAFT(ScenarioMgr.Scenario(ScenarioIdx).TransientOutputFileName))
        Next ScenarioIdx
        'Now check to see if there is already an output file name with the current filename_Ax.out, increment x until not already in use
        For i = 1 To 10000
            sFN1 = sFN & "_A" & ToSTR(i) & ".out"
            If Not FilenameList.Contains(ToUpperAFT(sFN1)) Then
                GetAvailableTransientOutputFilename = sFN1
                Exit Function
            End If
        Next
        ' This is reached only when all 10000 candidates are taken. After logging, the function
        ' ends without assigning a name, so the caller gets Nothing.
        WriteLog()
    End Function
    ''' <summary>
    ''' Returns a base name plus "." and Extension that no scenario uses as its
    ''' ScenarioOutputFileName. Extension is passed without the dot. The active scenario's own
    ''' transient file name is tried first; otherwise a numbered stub_&lt;n&gt; name is searched.
    ''' </summary>
    Friend Function GetAvailableOutputFilename(ByRef Extension As String) As String
        '   --------------------------------------------------------------------------------
        '   This sub creates an available output file name to
        '   insure that files do not get overwritten
        '   --------------------------------------------------------------------------------
        Dim BaseFileName As String 'main stub of output filename
        Dim SearchFileNameStub As String 'stub of output filename for searching for existing file names
        Dim i As Integer 'general counter
        'File name is scenario based
        If Not EmptyString(ScenarioMgr.ActiveScenario.TransientOutputFileName) Then
            If OutputFileNameDifferentFromInput(ScenarioMgr.ActiveScenario.TransientOutputFileName) = False Then
                Dim FileExists As Boolean = False
                BaseFileName = FileNameWithoutExtension(ScenarioMgr.ActiveScenario.TransientOutputFileName)
                FileExists = False
                For i = 1 To ScenarioMgr.NumScenarios
                    ' Under Option Compare Text this match ignores case. ScenarioOutputFileName is
                    ' compared as stored, while BaseFileName carries no extension.
                    If BaseFileName = ScenarioMgr.Scenario(i).ScenarioOutputFileName Then
                        FileExists = True
                        Exit For
                    End If
                Next i
                If FileExists = False Then
                    GetAvailableOutputFilename = BaseFileName & "." & Extension
                    Return GetAvailableOutputFilename
                End If
            End If
        End If
        'Else the File name is origninal method of just incrementing file name until available
        SearchFileNameStub = FileNameWithoutExtension("")
        Dim FileCounter As Integer = 0
        Do

            FileCounter += 1
            BaseFileName = SearchFileNameStub & "_" & ToSTR(FileCounter)
            'If there is an open scenario for this output file, get the scenario index
            Dim FileExists As Boolean = False
            For i = 1 To ScenarioMgr.NumScenarios
                If BaseFileName = ScenarioMgr.Scenario(i).ScenarioOutputFileName Then
                    FileExists = True
                    Exit For
                End If
            Next i
            If FileExists = False Then
                GetAvailableOutputFilename = BaseFileName & "." & Extension
                Exit Do
            End If
        Loop Until FileCounter > 10000

        ' A counter past 10000 means every candidate was taken. The function logs and returns
        ' Nothing, since no value was assigned.
        If FileCounter > 10000 Then WriteLog()
    End Function
    ''' <summary>
    ''' When any automated sizing is in use, prefixes "siz_aft_" to the available .txt output name,
    ''' for example siz_aft_Model_3.txt. If GetAvailableOutputFilename gives Nothing or an empty
    ''' string, the fixed name siz_aft.txt is used. Without automated sizing nothing is assigned and
    ''' the result is Nothing.
    ''' </summary>
    Friend Function GetAvailableSizingDebugFileName() As String

        If IsAutomatedSizingUsedAny() Then
            Dim ext As String = "txt"

            ' The name is built with "txt", so the debug file name always ends in .txt whichever
            ' branch the lookup took.
            Dim CurrentFN As String = GetAvailableOutputFilename(ext)
            Dim NewFN As String = ""
            If CurrentFN Is Nothing Then
                GetAvailableSizingDebugFileName = "siz_aft.txt"
            ElseIf CurrentFN.Length > 0 Then
                NewFN = NewFN & "siz_aft_" & CurrentFN
                GetAvailableSizingDebugFileName = NewFN
            Else
                GetAvailableSizingDebugFileName = "siz_aft.txt"
            End If
        Else

        End If
    End Function
    ''' <summary>
    ''' Returns the display units string for parameter CheckParamID of the given output type. It
    ''' finds the parameter's position with GetOutputParameterOrder, then reads OutputDisplayUnits
    ''' at that position in the matching OutputData.DisplayOrder array. Both routines must use the
    ''' same array per type, or the units would come from the wrong row.
    ''' </summary>
    Friend Function GetOutputUnitsForType(ByRef ObjType As objtypesEnum, ByRef CheckParamID As Integer) As String
        Dim outputParamOrder As Integer 'order this output param appears in pipe display array
        ' "None" stays the result when the parameter is not in the display list, because the order
        ' is then 0 and each branch skips its array read.
        GetOutputUnitsForType = "None"
        Select Case ObjType
            Case objtypesEnum.objtypePipe
                outputParamOrder = GetOutputParameterOrder(objtypesEnum.objtypePipe, CheckParamID)
                If outputParamOrder > 0 Then
                    GetOutputUnitsForType = OutputData.DisplayOrderPipe(outputParamOrder).OutputDisplayUnits
                End If
            Case objtypesEnum.objtypePipeTransient
                outputParamOrder = GetOutputParameterOrder(objtypesEnum.objtypePipeTransient, CheckParamID)
                If outputParamOrder > 0 Then
                    GetOutputUnitsForType = OutputData.DisplayOrderPipeTrans(outputParamOrder).OutputDisplayUnits
                End If
            Case objtypesEnum.objtypeJct
                outputParamOrder = GetOutputParameterOrder(objtypesEnum.objtypeJct, CheckParamID)
                If outputParamOrder > 0 Then
                    GetOutputUnitsForType = OutputData.DisplayOrderJct(outputParamOrder).OutputDisplayUnits
                End If
            Case objtypesEnum.objtypeJctTransient
                outputParamOrder = GetOutputParameterOrder(objtypesEnum.objtypeJctTransient, CheckParamID)
                If outputParamOrder > 0 Then
                    GetOutputUnitsForType = OutputData.DisplayOrderJctTrans(outputParamOrder).OutputDisplayUnits
                End If
            Case objtypesEnum.objtypePumpSummary
                outputParamOrder = GetOutputParameterOrder(objtypesEnum.objtypePumpSummary, CheckParamID)
                If outputParamOrder > 0 Then
                    GetOutputUnitsForType = OutputData.DisplayOrderPumpSum(outputParamOrder).OutputDisplayUnits
                End If
            Case objtypesEnum.objtypePumpTransient
                outputParamOrder = GetOutputParameterOrder(objtypesEnum.objtypePumpTransient, CheckParamID)
                If outputParamOrder > 0 Then
                    GetOutputUnitsForType = OutputData.DisplayOrderPumpTrans(outputParamOrder).OutputDisplayUnits
                End If
            Case objtypesEnum.objtypeValveSummary
                outputParamOrder = GetOutputParameterOrder(objtypesEnum.objtypeValveSummary, CheckParamID)
                If outputParamOrder > 0 Then
                    GetOutputUnitsForType = OutputData.DisplayOrderValveSum(outputParamOrder).OutputDisplayUnits
                End If
            Case objtypesEnum.objtypeValveTransient
                outputParamOrder = GetOutputParameterOrder(objtypesEnum.objtypeValveTransient, CheckParamID)
                If outputParamOrder > 0 Then
                    GetOutputUnitsForType = OutputData.DisplayOrderValveTrans(outputParamOrder).OutputDisplayUnits
                End If

            Case objtypesEnum.objtypeHexSummary
                outputParamOrder = GetOutputParameterOrder(objtypesEnum.objtypeHexSummary, CheckParamID)
                If outputParamOrder > 0 Then
                    GetOutputUnitsForType = OutputData.DisplayOrderHexSum(outputParamOrder).OutputDisplayUnits
                End If
            Case objtypesEnum.objtypeHexTransient
                outputParamOrder = GetOutputParameterOrder(objtypesEnum.objtypeHexTransient, CheckParamID)
                If outputParamOrder > 0 Then
                    GetOutputUnitsForType = OutputData.DisplayOrderHexTrans(outputParamOrder).OutputDisplayUnits
                End If
            Case objtypesEnum.objtypeTankSummary
                outputParamOrder = GetOutputParameterOrder(objtypesEnum.objtypeTankSummary, CheckParamID)
                If outputParamOrder > 0 Then
                    GetOutputUnitsForType = OutputData.DisplayOrderTankSum(outputParamOrder).OutputDisplayUnits
                End If
            Case objtypesEnum.objtypeTankTransient
                outputParamOrder = GetOutputParameterOrder(objtypesEnum.objtypeTankTransient, CheckParamID)
                If outputParamOrder > 0 Then
                    GetOutputUnitsForType = OutputData.DisplayOrderTankTrans(outputParamOrder).OutputDisplayUnits
                End If
            Case objtypesEnum.objtypePipeOptOutput
                outputParamOrder = GetOutputParameterOrder(objtypesEnum.objtypePipeOptOutput, CheckParamID)
                If outputParamOrder > 0 Then
                    GetOutputUnitsForType = OutputData.DisplayOrderPipeOpt(outputParamOrder).OutputDisplayUnits
                End If
            Case objtypesEnum.objtypePipeHTOutput
                outputParamOrder = GetOutputParameterOrder(objtypesEnum.objtypePipeHTOutput, CheckParamID)
                If outputParamOrder > 0 Then
                    GetOutputUnitsForType = OutputData.DisplayOrderPipeHT(outputParamOrder).OutputDisplayUnits
                End If
            Case objtypesEnum.objtypeCostReport
                outputParamOrder = GetOutputParameterOrder(objtypesEnum.objtypeCostReport, CheckParamID)
                If outputParamOrder > 0 Then
                    GetOutputUnitsForType = OutputData.DisplayOrderCostReport(outputParamOrder).OutputDisplayUnits
                End If

            Case objtypesEnum.objtypePipeInternal
                outputParamOrder = GetOutputParameterOrder(objtypesEnum.objtypePipeInternal, CheckParamID)
                If outputParamOrder > 0 Then
                    GetOutputUnitsForType = OutputData.DisplayOrderPipeInternal(outputParamOrder).OutputDisplayUnits
                End If
            Case objtypesEnum.objtypeForceSet
                outputParamOrder = GetOutputParameterOrder(objtypesEnum.objtypeForceSet, CheckParamID)
                If outputParamOrder > 0 Then
                    GetOutputUnitsForType = OutputData.DisplayOrderForceSum(outputParamOrder).OutputDisplayUnits
                End If
            ' Types without a case here, including both slurry types, call WriteLog and keep
            ' "None".
            Case Else
                WriteLog()
        End Select
    End Function
    ''' <summary>
    ''' Returns the 1-based position of CheckParamID in the DisplayOrder array for ObjType. It
    ''' searches only the first NumXxxParamsUsed entries and stops at the first match; 0 means the
    ''' parameter is not displayed. Entries beyond the used count are never examined, even if they
    ''' hold a matching ID.
    ''' </summary>
    Friend Function GetOutputParameterOrder(ByRef ObjType As objtypesEnum, ByRef CheckParamID As Integer) As Integer
        ' As in GetDisplayIndexFromColumn, EXE_Mode makes run-time errors continue silently,
        ' leaving the last value assigned as the result.
        If EXE_Mode Then
            On Error Resume Next
        End If
        Dim i As Integer   'general counter
        'the order this parameter occurs in a particular object type output
        GetOutputParameterOrder = 0
        With OutputData
            Select Case ObjType
                Case objtypesEnum.objtypePipe
                    For i = 1 To .NumPipeParamsUsed
                        If .DisplayOrderPipe(i).ParamID = CheckParamID Then
                            GetOutputParameterOrder = i
                            Exit For
                        End If
                    Next i
                Case objtypesEnum.objtypePipeTransient
                    For i = 1 To .NumPipeTransParamsUsed
                        If .DisplayOrderPipeTrans(i).ParamID = CheckParamID Then
                            GetOutputParameterOrder = i
                            Exit For
                        End If
                    Next i
                Case objtypesEnum.objtypeJct
                    For i = 1 To .NumJctParamsUsed
                        If .DisplayOrderJct(i).ParamID = CheckParamID Then
                            GetOutputParameterOrder = i
                            Exit For
                        End If
                    Next i
                Case objtypesEnum.objtypeJctTransient
                    For i = 1 To .NumJctTransParamsUsed
                        If .DisplayOrderJctTrans(i).ParamID = CheckParamID Then
                            GetOutputParameterOrder = i
                            Exit For
                        End If
                    Next i
                Case objtypesEnum.objtypePumpSummary
                    For i = 1 To .NumPumpSumParamsUsed
                        If .DisplayOrderPumpSum(i).ParamID = CheckParamID Then
                            GetOutputParameterOrder = i
                            Exit For
                        End If
                    Next i
                Case objtypesEnum.objtypePumpTransient
                    For i = 1 To .NumPumpTransSumParamsUsed
                        If .DisplayOrderPumpTrans(i).ParamID = CheckParamID Then
                            GetOutputParameterOrder = i
                            Exit For
                        End If
                    Next i
                Case objtypesEnum.objtypeValveSummary
                    For i = 1 To .NumValveSumParamsUsed
                        If .DisplayOrderValveSum(i).ParamID = CheckParamID Then
                            GetOutputParameterOrder = i
                            Exit For
                        End If
                    Next i
                Case objtypesEnum.objtypeValveTransient
                    For i = 1 To .NumValveTransSumParamsUsed
                        If .DisplayOrderValveTrans(i).ParamID = CheckParamID Then
                            GetOutputParameterOrder = i
                            Exit For
                        End If
                    Next i

                Case objtypesEnum.objtypeHexSummary
                    For i = 1 To .NumHexSumParamsUsed
                        If .DisplayOrderHexSum(i).ParamID = CheckParamID Then
                            GetOutputParameterOrder = i
                            Exit For
                        End If
                    Next i
                Case objtypesEnum.objtypeHexTransient
                    For i = 1 To .NumHexTransSumParamsUsed
                        If .DisplayOrderHexTrans(i).ParamID = CheckParamID Then
                            GetOutputParameterOrder = i
                            Exit For
                        End If
                    Next i
                Case objtypesEnum.objtypeTankSummary
                    For i = 1 To .NumTankSumParamsUsed
                        If .DisplayOrderTankSum(i).ParamID = CheckParamID Then
                            GetOutputParameterOrder = i
                            Exit For
                        End If
                    Next i
                Case objtypesEnum.objtypeTankTransient
                    For i = 1 To .NumTankTransSumParamsUsed
                        If .DisplayOrderTankTrans(i).ParamID = CheckParamID Then
                            GetOutputParameterOrder = i
                            Exit For
                        End If
                    Next i
                Case objtypesEnum.objtypePipeOptOutput
                    For i = 1 To .NumPipeOptParamsUsed
                        If .DisplayOrderPipeOpt(i).ParamID = CheckParamID Then
                            GetOutputParameterOrder = i
                            Exit For
                        End If
                    Next i
                Case objtypesEnum.objtypePipeHTOutput
                    For i = 1 To .NumPipeHTParamsUsed
                        If .DisplayOrderPipeHT(i).ParamID = CheckParamID Then
                            GetOutputParameterOrder = i
                            Exit For
                        End If
                    Next i
                Case objtypesEnum.objtypeCostReport
                    For i = 1 To .NumCostReportParamsUsed
                        If .DisplayOrderCostReport(i).ParamID = CheckParamID Then
                            GetOutputParameterOrder = i
                            Exit For
                        End If
                    Next i
                Case objtypesEnum.objtypeSlurryOutput
                    For i = 1 To .NumSlurryParamsUsed
                        If .DisplayOrderSlurry(i).ParamID = CheckParamID Then
                            GetOutputParameterOrder = i
                            Exit For
                        End If
                    Next i
                Case objtypesEnum.objtypeSlurryTransient
                    For i = 1 To .NumSlurryTransParamsUsed
                        If .DisplayOrderSlurryTrans(i).ParamID = CheckParamID Then
                            GetOutputParameterOrder = i
                            Exit For
                        End If
                    Next i
                Case objtypesEnum.objtypeForceSet

                    For i = 1 To .NumForceSumParamsUsed
                        If .DisplayOrderForceSum(i).ParamID = CheckParamID Then
                            GetOutputParameterOrder = i
                            Exit For
                        End If
                    Next i
                ' These types have no output parameter list, and naming them keeps the result 0
                ' without further action. A type named in no case also returns 0, since there is
                ' no Case Else.
                Case objtypesEnum.objtypePipeJctAnnotation, objtypesEnum.objtypeDisplayClass, objtypesEnum.objtypeFixDesignPt, objtypesEnum.objtypeSegment, objtypesEnum.objtypeControlVolume, objtypesEnum.objtypeGraphAnnotation, objtypesEnum.objtypeLimitPoint, objtypesEnum.objtypeSummaryTables, objtypesEnum.objtypeTransientGraph, objtypesEnum.objtypeValveVolume, objtypesEnum.objtypeComponentSlurry, objtypesEnum.NewODEComponent, objtypesEnum.objtypeAscii, objtypesEnum.objtypePipeRangeSet
            End Select
        End With
    End Function

    ''' <summary>
    ''' Returns False when the output name, with its extension and its last "_" suffix removed,
    ''' equals the input file stub; the comparison ignores case under Option Compare Text. Example:
    ''' with an input stub of Pump, Pump_A3.out reduces to Pump and gives False, while Other.out
    ''' gives True.
    ''' </summary>
    Friend Function OutputFileNameDifferentFromInput(ByRef LocalOutFileName As String) As Boolean
        '   --------------------------------------------------------------------------------
        '   Checks whether the output file name differs from the input file name
        '   --------------------------------------------------------------------------------

        Dim InputFileNameOnly As String
        Dim OutputFileNameOnly As String

        InputFileNameOnly = FileNameWithoutExtension("")
        ' True asks OutputFileNameWithoutExtension to drop the "_A<n>" or "_<n>" suffix as well,
        ' so numbered outputs match their input stub.
        OutputFileNameOnly = OutputFileNameWithoutExtension(LocalOutFileName, True)
        If InputFileNameOnly <> OutputFileNameOnly Then
            Return True
        End If
        Return False

    End Function
    ''' <summary>
    ''' Removes everything from the last "." onward, and with WithoutStub also everything from the
    ''' last "_" onward. Example: run_2.out gives run_2, or run with WithoutStub. A name with
    ''' neither character comes back unchanged, and an empty name returns empty because the loops do
    ''' not run.
    ''' </summary>
    Friend Function OutputFileNameWithoutExtension(ByRef FileName As String, Optional ByRef WithoutStub As Boolean = False) As String
        '   --------------------------------------------------------------------------------
        '   Strips out the extension of the output filename
        '   --------------------------------------------------------------------------------
        Dim i As Integer   'general counters
        Dim iPos As Integer  'general counters
        OutputFileNameWithoutExtension = FileName
        i = OutputFileNameWithoutExtension.Length - 1
        iPos = -1
        ' Scanning backward finds the last dot, so earlier dots stay in the result; for example
        ' a.b.out gives a.b.
        For i = OutputFileNameWithoutExtension.Length - 1 To 0 Step -1
            If OutputFileNameWithoutExtension.Substring(i, 1) = "." Then
                iPos = i
                Exit For
            End If
        Next i
        ' iPos stays -1 when no dot was found, and the name is then kept whole.
        If iPos >= 0 Then OutputFileNameWithoutExtension = OutputFileNameWithoutExtension.Substring(0, iPos)
        If WithoutStub Then
            i = OutputFileNameWithoutExtension.Length - 1
            iPos = -1
            For i = OutputFileNameWithoutExtension.Length - 1 To 0 Step -1
                If OutputFileNameWithoutExtension.Substring(i, 1) = "_" Then
                    iPos = i
                    Exit For
                End If
            Next i
            If iPos >= 0 Then OutputFileNameWithoutExtension = OutputFileNameWithoutExtension.Substring(0, iPos)
        End If
    End Function

    ''' <summary>
    ''' Builds a default output file name only when OutputFilePathName is empty or Nothing, or when
    ''' Err holds a positive number from an earlier run-time error. Otherwise nothing is assigned
    ''' and the result is Nothing.
    ''' </summary>
    Friend Function CreateDefaultOutfileName(Optional ByRef EXT As String = "dat") As String

        Dim i As Integer

        If String.IsNullOrEmpty(OutputFilePathName) Or Err.Number > 0 Then
            ' Outside batch mode, the project path's extension is replaced by EXT. i walks back
            ' from the end until the character just before position i is a dot, and the text
            ' before that dot is kept. Example: C:\Proj\Model.aft with EXT "dat" gives
            ' C:\Proj\Model.dat.
            If Not BatchMode Then
                i = ProjectPathName.Length
                Do Until ProjectPathName.Substring(i - 1, 1) = "." Or i = 1
                    i = i - 1
                Loop
                CreateDefaultOutfileName = ProjectPathName.Substring(0, i - 1) & "." & EXT
            Else
                ' In batch mode the name comes from GetAvailableOutputFilename, so it avoids every
                ' scenario output name and ends in EXT.
                CreateDefaultOutfileName = GetAvailableOutputFilename(EXT)
            End If
        End If

    End Function

End Module
