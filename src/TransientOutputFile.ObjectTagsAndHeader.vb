' Writes the header of a results output file and reads back its section of object tag numbers. The
' file is either binary, holding one Single per record, or ASCII, holding one value per line.
' SetupAndWriteHeaderInfo fills a 1-based buffer of Singles with counts, flags, time settings and
' an optional ambient pressure table, then writes it in order. UpdateHeaderForNewTruncatedTime
' later rewrites the data-set count, time-step count and stop time in place for a new end time
' step. ReadObjectTagsAndIDs starts at StartingSumTagRecord and builds lookup tables from tag
' numbers to file positions, then sets StartingPipeInputRecord. All three share OutFileNum,
' ASCIIFile and the per-type NumXInFile counts.
Option Strict Off
Option Explicit On

Imports System.Collections.Generic


Partial Friend Class TransientOutputFile
	
    Private Sub ReadObjectTagsAndIDs()

        ' When EXE_Mode is set, a failing statement, such as Add with a key already present, is
        ' skipped and reading goes on with the next statement; otherwise the error propagates to
        ' the caller.
        If EXE_Mode Then On Error Resume Next

        Dim ReadRec As Long
        Dim RTempSingle As Single

        ReadRec = StartingSumTagRecord - 1

        'Read Pipe Tag Numbers
        PipeTagTable = New Dictionary(Of Integer, Integer)
        PipeIndexTable = New Dictionary(Of Integer, Integer)
        Dim InputString As String
        Dim I As Integer
        For I = 1 To NumPipesInFile
            If Not ASCIIFile Then
                FileGet(OutFileNum, RTempSingle, ReadRec + I)
                ' The binary tag is read as a Single and parsed through its string form, so a
                ' stored 12.0 becomes the integer 12.
                PipeTagTable.Add(CInteger(CStr(RTempSingle), False), I)
                PipeIndexTable.Add(I, CInteger(CStr(RTempSingle), False))
            Else
                InputString = LineInput(OutFileNum)
                PipeTagTable.Add(CInteger(InputString, False), I)
                PipeIndexTable.Add(I, CInteger(InputString, False))
            End If
        Next I
        ' Moving ReadRec past the pipe block makes the junction tags start on the next record; in
        ' ASCII mode ReadRec is not used because LineInput reads lines in sequence.
        ReadRec = ReadRec + NumPipesInFile


        'Read Junction Tag Numbers
        JctTagTable = New Dictionary(Of Integer, Integer)
        JctIndexTable = New Dictionary(Of Integer, Integer)
        For I = 1 To NumJctsInFile
            If Not ASCIIFile Then
                FileGet(OutFileNum, RTempSingle, ReadRec + I)
                JctTagTable.Add(CInteger(CStr(RTempSingle), False), I)
                JctIndexTable.Add(I, CInteger(CStr(RTempSingle), False))
            Else
                InputString = LineInput(OutFileNum)
                JctTagTable.Add(CInteger(InputString, False), I)
                JctIndexTable.Add(I, CInteger(InputString, False))
            End If
        Next I
        ReadRec = ReadRec + NumJctsInFile


        'Read Pump Tag Numbers
        PumpTagTable = New Dictionary(Of Integer, Integer)
        ' Pumps, heat exchangers and tanks only need the tag-to-position direction, so no reverse
        ' table is built for them.
        For I = 1 To NumPumpsInFile
            If Not ASCIIFile Then
                FileGet(OutFileNum, RTempSingle, ReadRec + I)
                PumpTagTable.Add(CInteger(CStr(RTempSingle), False), I)
            Else
                InputString = LineInput(OutFileNum)
                PumpTagTable.Add(CInteger(InputString, False), I)
            End If
        Next I
        ReadRec = ReadRec + NumPumpsInFile

        'Read Valve Tag Numbers
        ValveTagTable = New Dictionary(Of Integer, Integer)
        For I = 1 To NumValvesInFile
            If Not ASCIIFile Then
                FileGet(OutFileNum, RTempSingle, ReadRec + I)
                ' Valve tags may repeat. A second valve with the same tag is stored under the
                ' negated tag, so two valves tagged 5 at positions 3 and 8 give keys 5 → 3 and -5
                ' → 8.
                If ValveTagTable.ContainsKey(CInteger(CStr(RTempSingle), False)) Then
                    ValveTagTable.Add(0 - CInteger(CStr(RTempSingle), False), I)
                Else
                    ValveTagTable.Add(CInteger(CStr(RTempSingle), False), I)
                End If
            Else
                InputString = LineInput(OutFileNum)
                If ValveTagTable.ContainsKey(CInteger(InputString, False)) Then
                    ValveTagTable.Add(0 - CInteger(InputString, False), I)
                Else
                    ValveTagTable.Add(CInteger(InputString, False), I)
                End If
            End If
        Next I
        ReadRec = ReadRec + NumValvesInFile

        'Read Heat Exchanger Tag Numbers
        HexTagTable = New Dictionary(Of Integer, Integer)
        For I = 1 To NumHexsInFile
            If Not ASCIIFile Then
                FileGet(OutFileNum, RTempSingle, ReadRec + I)
                HexTagTable.Add(CInteger(CStr(RTempSingle), False), I)
            Else
                InputString = LineInput(OutFileNum)
                HexTagTable.Add(CInteger(InputString, False), I)
            End If
        Next I
        ReadRec = ReadRec + NumHexsInFile

        'Read Tank Tag Numbers
        TankTagTable = New Dictionary(Of Integer, Integer)
        For I = 1 To NumTanksInFile
            If Not ASCIIFile Then
                FileGet(OutFileNum, RTempSingle, ReadRec + I)
                TankTagTable.Add(CInteger(CStr(RTempSingle), False), I)
            Else
                InputString = LineInput(OutFileNum)
                TankTagTable.Add(CInteger(InputString, False), I)
            End If
        Next I
        ReadRec = ReadRec + NumTanksInFile


        'Read GSC Variable Tag Numbers
        ReDim GSCVariableTags(NumGSCVariables)
        ReDim GSCVariableParamRecOrder(GSCManager.NumVariables)

        For I = 1 To NumGSCVariables
            If Not ASCIIFile Then
                FileGet(OutFileNum, RTempSingle, ReadRec + I)
                GSCVariableTags(I) = CInteger(CStr(RTempSingle), False)
            Else
                InputString = LineInput(OutFileNum)
                GSCVariableTags(I) = CInteger(InputString, False)
            End If

            ' This linear search records the first manager variable whose ID matches. For example,
            ' if file position 2 holds tag 7 and VariableObj(4).VariableID is 7, then
            ' GSCVariableParamRecOrder(4) becomes 2.
            For J As Integer = 1 To GSCManager.NumVariables
                If GSCManager.VariableObj(J).VariableID = GSCVariableTags(I) Then
                    GSCVariableParamRecOrder(J) = I
                    Exit For
                End If
            Next
        Next I
        ReadRec = ReadRec + NumGSCVariables

        'Read GSC Goal Tag Numbers
        ReDim GSCGoalTags(NumGSCGoals)
        ReDim GSCGoalParamRecOrder(GSCManager.NumGoals)

        For I = 1 To NumGSCGoals
            If Not ASCIIFile Then
                FileGet(OutFileNum, RTempSingle, ReadRec + I)
                GSCGoalTags(I) = CInteger(CStr(RTempSingle), False)
            Else
                InputString = LineInput(OutFileNum)
                GSCGoalTags(I) = CInteger(InputString, False)
            End If

            ' Goals are matched the same way, so GSCGoalParamRecOrder(J) gives the file position
            ' of the manager's goal J.
            For J As Integer = 1 To GSCManager.NumGoals
                If GSCManager.GoalObj(J).GoalID = GSCGoalTags(I) Then
                    GSCGoalParamRecOrder(J) = I
                    Exit For
                End If
            Next
        Next I
        ReadRec = ReadRec + NumGSCGoals

        'Read OptPipe Tag Numbers
        OptPipeTagTable = New Hashtable
        For I = 1 To NumOptPipesInFile
            If Not ASCIIFile Then
                FileGet(OutFileNum, RTempSingle, ReadRec + I)
                OptPipeTagTable.Add(CInteger(CStr(RTempSingle), False), I)
            Else
                InputString = LineInput(OutFileNum)
                OptPipeTagTable.Add(CInteger(InputString, False), I)
            End If
        Next I
        ReadRec = ReadRec + NumOptPipesInFile

        ' This sum also skips the optimization pump, check valve and general junction tag blocks,
        ' which this method does not read. With StartingSumTagRecord = 100, 10 pipes, 5 junctions
        ' and all other counts 0, pipe input begins at record 115.
        StartingPipeInputRecord = StartingSumTagRecord + NumPipesInFile + NumJctsInFile + NumPumpsInFile + _
                                NumValvesInFile + NumHexsInFile + NumTanksInFile + NumGSCVariables + _
                                NumGSCGoals + NumOptPipesInFile + NumOptPumpsInFile + NumOptCVsInFile + _
                                NumOptGenJctsInFile

    End Sub

	
    Friend Sub UpdateHeaderForNewTruncatedTime(ByVal NewEndTimeStep As Long)

        ' The values are computed exactly as in SetupAndWriteHeaderInfo, except that
        ' NewEndTimeStep replaces TotalTimeSteps. For example, an end step of 95 with Frequency 10
        ' gives Floor(9.5) + 1 = 10 data sets.
        If Not FileIsOpen Then Exit Sub

        If XTSEnabled And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
            NumDataSets = CInt(Math.Floor(NewEndTimeStep / ComponentData.TransientControl.Frequency) + 1)
            XTSFlag = 2
        ElseIf FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
            NumDataSets = CInt(Math.Floor(NewEndTimeStep / ComponentData.TransientControl.Frequency) + 1)
            XTSFlag = 3
        ElseIf FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteadyMOC Then
            NumDataSets = 1
            XTSFlag = 4
        Else
            NumDataSets = 1
            XTSFlag = 1
        End If


        ' Records 21, 27 and 31 match the Buf indices that SetupAndWriteHeaderInfo uses for
        ' NumDataSets, NumTimeSteps and StopTime. XTSFlag is recomputed but not written back to
        ' the file.
        FilePut(OutFileNum, CSng(NumDataSets), 21)

        'Total Time Steps
        If XTSEnabled And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
            With ComponentData.TransientControl
                NumTimeSteps = CInt(NewEndTimeStep)
                ' The stop time is the start time plus the elapsed steps: with a 0.01 s step, a 0
                ' s start and end step 95, StopTime is 0.95.
                StopTime = NewEndTimeStep * .TimeStepSeconds + .StartTimeSeconds
            End With
        ElseIf FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
            With ComponentData.TransientControl
                NumTimeSteps = CInt(NewEndTimeStep)
                StopTime = NewEndTimeStep * .TimeStepSeconds + .StartTimeSeconds
            End With
        Else
            NumTimeSteps = 0
            StopTime = 0
        End If

        FilePut(OutFileNum, CSng(NumTimeSteps), 27)
        FilePut(OutFileNum, CSng(StopTime), 31)

    End Sub
	
    Private Sub SetupAndWriteHeaderInfo()

        If EXE_Mode Then On Error Resume Next

        Dim I As Integer
        Dim Buf(59) As Single

        ' Files of version 8 or older carry 53 fixed header values and newer ones carry 59. Buf(0)
        ' is never written.
        If FileVersion <= 8 Then
            NumGeneralHeaderLines = 53
        Else
            NumGeneralHeaderLines = 59
        End If

        ' The application number and version are both kept in fields and written into Buf(2) and
        ' Buf(3).
        OrigFileAppNum = CType(GetAppNumber(""), GlobalDeclarations.appNumbers)
        OrigFileAppVer = CInt(GetAppVersion(""))

        Buf(1) = FileVersion
        Buf(2) = GetAppNumber("")
        Buf(3) = GetAppVersion("")
        ' The creation time is stored as an OLE Automation date number.
        Buf(4) = Now.ToOADate
        Buf(5) = NumPipesInFile
        Buf(6) = NumParamsPerPipeStatic
        Buf(7) = NumParamsPerPipe
        Buf(8) = NumJctsInFile
        Buf(9) = NumParamsPerJctStatic
        Buf(10) = NumParamsPerJct
        Buf(11) = NumPumpsInFile
        Buf(12) = NumParamsPerPump
        Buf(13) = NumValvesInFile
        Buf(14) = NumParamsPerValve
        Buf(15) = NumHexsInFile
        Buf(16) = NumParamsPerHex
        Buf(17) = NumTanksInFile
        Buf(18) = NumParamsPerTank
        ' Buf(58) is filled out of index order, and only for version 16 or later; the other
        ' later-version slots are filled further down.
        If FileVersion >= 16 Then Buf(58) = NumParamsPerPipeHT
        Buf(19) = NumGSCVariables
        Buf(20) = NumGSCGoals

        ' Variable fluid properties are always written as constant.
        VarPropsSetting = fluidVariablePropertiesEnum.fluidVariablePropertiesConstant
        Buf(22) = CInt(VarPropsSetting)
        PAmbient = CSng(ComponentData.SystemData.PAmbientPSIA)
        Buf(23) = PAmbient

        If XTSEnabled And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
            ' Transient data sets count time step 0 plus every Frequency-th step: 100 total steps
            ' at Frequency 10 give 11 sets.
            NumDataSets = CInt(Math.Floor(ComponentData.TransientControl.TotalTimeSteps / ComponentData.TransientControl.Frequency) + 1)
            XTSFlag = 2
        ElseIf FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
            NumDataSets = CInt(Math.Floor(ComponentData.TransientControl.TotalTimeSteps / ComponentData.TransientControl.Frequency) + 1)
            XTSFlag = 3
        ElseIf FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteadyMOC Then
            NumDataSets = 1
            XTSFlag = 4
        Else
            NumDataSets = 1
            XTSFlag = 1
        End If

        Buf(21) = NumDataSets
        Buf(24) = XTSFlag

        If GSCEnabled And FORMMDI.gscAccess = gscAccessEnum.gscAccessUse Then
            GSCFlag = 1
        Else
            GSCFlag = 0
        End If

        Buf(25) = GSCFlag
        ' When automated sizing is used, the sizing flag is the optimization level if that level
        ' is at least 2, and 0 otherwise; when sizing is not used, the cost calculation mode is
        ' stored instead.
        If IsAutomatedSizingUsedAny() Then
            If OptimizationData.OptimizeLevel >= 2 Then
                SizingFlag = OptimizationData.OptimizeLevel
            Else
                SizingFlag = 0
            End If
        Else
            SizingFlag = FORMMDI.costcalcMode
        End If
        Buf(26) = SizingFlag

        If XTSEnabled And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
            With ComponentData.TransientControl
                NumTimeSteps = .TotalTimeSteps
                Frequency = .Frequency
                DeltaTime = .TimeStepSeconds
                StartTime = .StartTimeSeconds
                StopTime = .StopTimeSeconds
            End With
        ElseIf FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
            With ComponentData.TransientControl
                NumTimeSteps = .TotalTimeSteps
                Frequency = .Frequency
                DeltaTime = .TimeStepSeconds
                StartTime = .StartTimeSeconds
                StopTime = .StopTimeSeconds
            End With
        Else
            NumTimeSteps = 0
            Frequency = 1
            DeltaTime = 1
            StartTime = 0
            StopTime = 0
        End If
        Buf(27) = NumTimeSteps
        Buf(28) = Frequency
        Buf(29) = DeltaTime
        Buf(30) = StartTime
        Buf(31) = StopTime

        Buf(32) = NumOptPipesInFile
        Buf(33) = NumParamsPerOptPipe
        Buf(34) = NumOptPumpsInFile
        Buf(35) = NumParamsPerOptPump
        Buf(36) = NumOptCVsInFile
        Buf(37) = NumParamsPerOptCV
        Buf(38) = NumOptGenJctsInFile
        Buf(39) = NumParamsPerOptGenJct

        SSLFlag = SlurryMode()
        Buf(40) = SSLFlag
        Buf(41) = NumParamsPerSlurry

        Buf(42) = FileFluidSource
        Buf(43) = NumPureFluidsInFile
        Buf(44) = NumFluidPramsPerPipe
        Buf(45) = NumFluidPramsPerJct

        Buf(46) = NumParamsPerPipeCostReport
        Buf(47) = NumParamsPerJctCostReport

        ' Slot 48 codes the ambient pressure mode as 0 for constant, 1 for sub-zero density and 2
        ' for a table. If the setting matches none of these cases, the fields keep their previous
        ' values and slots 48–50 stay 0.
        Select Case ComponentData.SystemData.AmbientPressureVariation
            Case AmbientPressureVariationEnum.ConstantPressure
                PAmbientVariation = 0
                SubZeroDensity = 0
                NumPAmbientTablePairs = 0
                Buf(48) = PAmbientVariation
                Buf(49) = SubZeroDensity
                Buf(50) = NumPAmbientTablePairs
            Case AmbientPressureVariationEnum.SubZeroDensity
                PAmbientVariation = 1
                SubZeroDensity = CSng(ComponentData.SystemData.AmbientPressSubZeroDenity_Lbm_p_ft3)
                NumPAmbientTablePairs = 0
                Buf(48) = PAmbientVariation
                Buf(49) = SubZeroDensity
                Buf(50) = NumPAmbientTablePairs
            Case AmbientPressureVariationEnum.UseTable
                PAmbientVariation = 2
                SubZeroDensity = 0
                NumPAmbientTablePairs = ComponentData.SystemData.AmbientPressureTable.NumDataPoints
                Buf(48) = PAmbientVariation
                Buf(49) = SubZeroDensity
                Buf(50) = NumPAmbientTablePairs
        End Select

        ' These outputs are always written as none or zero.
        CavitationModelUsed = cavitationModelEnum.cavitationModelNone
        PipeOutputSupportsPartiallyFull = 0
        TotalNumDARecords = 0
        NumForceSets = 0
        NumParmsPerForceSet = 0

        Buf(51) = CavitationModelUsed
        Buf(52) = PipeOutputSupportsPartiallyFull
        Buf(53) = TotalNumDARecords
        ' Slots 54–59 are written out only when the version exceeds 8, because
        ' NumGeneralHeaderLines is 53 otherwise. A slot gated by a higher version test stays 0 in
        ' the buffer.
        If FileVersion >= 9 Then
            Buf(54) = NumForceSets
            Buf(55) = NumParmsPerForceSet
        End If

        If FileVersion >= 13 Then Buf(56) = NumAxPointParams

        If FileVersion >= 14 Then
            Buf(57) = 0
            ' FilePipeRadialTempMode takes the value written to the header, which is 0.
            FilePipeRadialTempMode = Buf(57)
        End If

        If FileVersion >= 18 Then
            Buf(59) = 0
        End If

        ' Table pairs are appended after the fixed header as X then Y values. With 59 fixed lines
        ' and 3 pairs the count grows to 65; pair 1 goes to slots 60 and 61, and pair 3 goes to
        ' slots 64 and 65.
        If NumPAmbientTablePairs > 0 Then 'More header info for ambient pressure table
            NumGeneralHeaderLines = NumGeneralHeaderLines + NumPAmbientTablePairs * 2
            ReDim Preserve Buf(NumGeneralHeaderLines)
            For I = 1 To NumPAmbientTablePairs
                Buf(NumGeneralHeaderLines - NumPAmbientTablePairs * 2 + I * 2 - 1) = CSng(ComponentData.SystemData.AmbientPressureTable.XValueSolverUnits(I)) 'Time(or other independent variable)
                Buf(NumGeneralHeaderLines - NumPAmbientTablePairs * 2 + I * 2) = CSng(ComponentData.SystemData.AmbientPressureTable.YValueSolverUnits(I, 1)) 'Pressure
            Next I
        End If

        ' In binary mode, FilePut without a record number writes each Single at the file's current
        ' position. In ASCII mode, each value goes on its own line.
        For I = 1 To NumGeneralHeaderLines
            If Not ASCIIFile Then
                FilePut(OutFileNum, Buf(I))
            Else
                PrintLine(OutFileNum, Buf(I))
            End If
        Next I

    End Sub
End Class
