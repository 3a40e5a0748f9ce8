Partial Class TransientOutputFile

#Region "Variable Declarations"
#Region "File verions"
    'File version 11 contains the static area and extra copy of the input file info.
    'File version 12 changes a few Exterior Conditions Condition codes, causing the file to be different.
    'File version 13 includes a check to make sure the file is complete
    'File version 14 fixes the problem that if gravity wasn't specified in the input file when Arrow was installed, the file becomes corrupt
    'File version 15 fixes the problem that the static area of the file can error when creating a report when you then select Ctrl-X to Use The Selected Current Custom Variables
    'File version 16 switches the order of input data and initial conditions data in the file so a difference in the order until 4/23/14 is checked for and if there, the file is updated to the new order.
    'File version 17 as of 6/20/2014 The file is wrong in two ways.  One the number of fluid pipe records is wrong if one is split and the other is that the number of nonnull records  may not be reported correctly.  The number of fluid pipe records now properly calculated.
    'File version 18 as of 11/25/2015 adds output of circuit volumes to the output file.  For unit tank type in a pipe the circuit is -1 or -2 but will now output what case is is at that time.



    '08/09/12 End of version 9
    '08/09/12 End of version 10
    'Starting with Version 11, writing input file data in a static area
    'Starting with version 12, some Ext Cond code values changed.
    'End of version 12 (4/23/14), check if pre-14 and update if old idea
#End Region

#End Region

#Region "Procedures and Functions"
    ''' <summary>
    ''' Appends one time step of results in a fixed order: pipes, junctions, pumps, valves, heat
    ''' exchangers, tanks, pipe heat transfer, GSC values, sizing, fluids, then axial points. No
    ''' block carries a tag, so the reader must skip exactly the blocks skipped here.
    ''' </summary>
    Friend Sub WriteCurrentOutput()
        'Important note: This subroutine writes the results to a file in a certain order.
        'The order MUST match the order that the results are read in the code at the end
        'of this module

        If FileIsOpen = False Then
            Exit Sub
        End If

        'Start of version 8.  Pipe Weidmann property boundary conditions were adjusted for axial points to have the never
        'iterating property means the cached Weidmann properties don't update for axial points.  Thus the temperature
        'solved from Weidmann properties won't match the cached pressures.  The Matlab code forces on iteration of the
        'cached propeties when the cached pressures change and checks temperature convergence.  The cached properties
        'could have been adjusted to conver with modifying the pressure boundary condidtions, but then the pressure in
        'SSPM changed and added to confusion.  As this function only runs after a successful run as a cache command,
        'it wasn't noticed until cache was active.  Also, when the solution is reset, cached properties are updated.
        'Thus, when results are saved for charting, a solution reset happens, if we don't solve for temperature in SSPM,
        'when a pressure in cached properties is saved for charting, the value won't match the Weidmann properties solved.
        'We can't immediately reset the solution after each run because that would reset variations and goals.  To go through
        'all the pipes (and joints) and get cached properties for axial points solving for temperature seems to be what is
        'needed; so that saved pressures match saved Weidmann properties.  The following routine iterates through the axial
        'points to update Weidmann cached properties as needed.
        UpdateTSatForAxialPoints()

        'Pipe Variables
        'Added additional pipe parameters to allow for pipe cross-sectional area and flow rate to be part
        'of the type of data to be controlled.  This is necessary since the subroutine GetPipeOutputVars is 
        'also used in the importing of historical data module.
        Dim PipeOutput(0 To NumPipesInFile) As Double
        ' Slots 1 to 198 are tested, and only those with a positive PipeParamRecOrder entry are
        ' written. The reader must test the same slots.
        For i As Integer = 1 To 198
            If PipeParamRecOrder(i) <= 0 Then
                Continue For
            End If

            With PipeOutputParams(i)
                GetPipeOutputVars(PipeOutput, i, "", 0, ConvertUnits:=False)
                For j As Integer = 1 To NumPipesInFile
                    If ASCIIFile Then
                        ' CSng narrows each Double to Single, so stored values keep only Single
                        ' precision.
                        PrintLine(OutFileNum, CSng(PipeOutput(j)))
                    Else
                        FilePut(OutFileNum, CSng(PipeOutput(j)))
                    End If
                Next
            End With
        Next i


        'Junction Variables
        Dim JctOutput(0 To NumJctsInFile) As Double
        For i As Integer = 1 To 70
            If JctParamRecOrder(i) <= 0 Then
                Continue For
            End If

            With JctOutputParams(i)
                GetJctOutputVars(JctOutput, i, "", 0, ConvertUnits:=False)
                For j As Integer = 1 To NumJctsInFile
                    If ASCIIFile Then
                        PrintLine(OutFileNum, CSng(JctOutput(j)))
                    Else
                        FilePut(OutFileNum, CSng(JctOutput(j)))
                    End If
                Next
            End With
        Next i


        'Pump Summary Variables
        If NumPumpsInFile > 0 Then
            Dim PumpSumOutput(0 To NumPumpsInFile) As Double
            Dim CorrectionsExist As Boolean = ViscousPumpCorrectionsExist()
            For i As Integer = 1 To 55
                If PumpParamRecOrder(i) <= 0 Then
                    Continue For
                End If

                With PumpSumOutputParams(i)
                    GetPumpSumOutputVars(NumPumpsInFile, PumpObjIndex, PumpSumOutput, i, "", 0, CorrectionsExist, ConvertUnits:=False)
                    For j As Integer = 1 To NumPumpsInFile
                        If ASCIIFile Then
                            PrintLine(OutFileNum, CSng(PumpSumOutput(j)))
                        Else
                            FilePut(OutFileNum, CSng(PumpSumOutput(j)))
                        End If
                    Next
                End With
            Next i
        End If

        'Valve Summary Variables
        If NumValvesInFile > 0 Then
            Dim ValveSumOutput(0 To NumValvesInFile) As Double
            For i As Integer = 1 To 31
                If ValveParamRecOrder(i) <= 0 Then
                    Continue For
                End If

                With ValveSumOutputParams(i)
                    GetValveSumOutputVars(NumValvesInFile, ValveObjIndex, ValveSumOutput, i, "", 0, ConvertUnits:=False)
                    For j As Integer = 1 To NumValvesInFile
                        If ASCIIFile Then
                            PrintLine(OutFileNum, CSng(ValveSumOutput(j)))
                        Else
                            FilePut(OutFileNum, CSng(ValveSumOutput(j)))
                        End If
                    Next
                End With
            Next i
        End If

        'Heat Exchanger Summary Variables
        If NumHexsInFile > 0 Then
            Dim HexSumOutput(0 To NumHexsInFile) As Double
            For i As Integer = 1 To 25
                If HexParamRecOrder(i) <= 0 Then
                    Continue For
                End If

                With HexSumOutputParams(i)
                    GetHexSumOutputVars(NumHexsInFile, HexObjIndex, HexSumOutput, i, "", 0, ConvertUnits:=False)
                    For j As Integer = 1 To NumHexsInFile
                        If ASCIIFile Then
                            PrintLine(OutFileNum, CSng(HexSumOutput(j)))
                        Else
                            FilePut(OutFileNum, CSng(HexSumOutput(j)))
                        End If
                    Next
                End With
            Next i
        End If

        'Tank Summary Variables
        If NumTanksInFile > 0 Then
            Dim TankSumOutput(0 To NumTanksInFile) As Double
            For i As Integer = 1 To 16
                If TankParamRecOrder(i) <= 0 Then
                    Continue For
                End If

                With TankSumOutputParams(i)
                    GetTankSumOutputVars(NumTanksInFile, TankObjIndex, TankSumOutput, i, "", 0, ConvertUnits:=False)
                    For j As Integer = 1 To NumTanksInFile
                        If ASCIIFile Then
                            PrintLine(OutFileNum, CSng(TankSumOutput(j)))
                        Else
                            FilePut(OutFileNum, CSng(TankSumOutput(j)))
                        End If
                    Next
                End With
            Next i
        End If

        'Pipe HT variables
        Dim PipeHTOutput(0 To NumPipesInFile) As Double
        For i As Integer = 1 To 30
            If PipeHTParamRecOrder(i) <= 0 Then
                Continue For
            End If

            With PipeHTOutputParams(i)
                GetPipeHTOutputVars(PipeHTOutput, i, "", 0, ConvertUnits:=False)
                For j As Integer = 1 To NumPipesInFile
                    If ASCIIFile Then
                        PrintLine(OutFileNum, CSng(PipeHTOutput(j)))
                    Else
                        FilePut(OutFileNum, CSng(PipeHTOutput(j)))
                    End If
                Next
            End With
        Next

        'Gas Standard Condition Output (GSC Output)
        If FORMMDI.gscAccess = gscAccessEnum.gscAccessUse Then
            ' Only variables and goals with .Apply set are written, so the number of values per
            ' time step follows those flags when the step is written.
            For i As Integer = 1 To GSCManager.NumVariables
                With GSCManager.VariableObj(i)
                    If .Apply Then
                        If ASCIIFile Then
                            PrintLine(OutFileNum, CSng(.VariableValueSolver))
                        Else
                            FilePut(OutFileNum, CSng(.VariableValueSolver))
                        End If
                    End If
                End With
            Next

            For i As Integer = 1 To GSCManager.NumGoals
                With GSCManager.GoalObj(i)
                    If .Apply Then
                        If ASCIIFile Then
                            PrintLine(OutFileNum, CSng(.GoalActualSolver))
                        Else
                            FilePut(OutFileNum, CSng(.GoalActualSolver))
                        End If
                    End If
                End With
            Next
        End If

        If IsAutomatedSizingUsedAny() Then
            'Optimization Summary Variables
            If NumOptPipesInFile > 0 Then
                Dim OptOutput(0 To NumOptPipesInFile) As Double
                For i As Integer = 1 To 19
                    If OptPipeParamRecOrder(i) <= 0 Then
                        Continue For
                    End If

                    With PipeOptOutputParams(i)
                        GetPipeOptOutputVars(NumOptPipesInFile, OptPipeObjIndex, OptOutput, i, "", 0, ConvertUnits:=False)
                        For j As Integer = 1 To NumOptPipesInFile
                            If ASCIIFile Then
                                PrintLine(OutFileNum, CSng(OptOutput(j)))
                            Else
                                FilePut(OutFileNum, CSng(OptOutput(j)))
                            End If
                        Next
                    End With
                Next i
            End If
        End If

        If NumPureFluidsInFile > 0 Then
            Dim FluidPipeOutput(0 To NumPipesInFile) As Double
            For i As Integer = 1 To NumFluidPramsPerPipe
                For k As Integer = 1 To NumPureFluidsInFile
                    ' Values nest by parameter, then fluid, then pipe. For example, 2 parameters,
                    ' 3 fluids and 10 pipes write 60 values in that order.
                    GetFluidPipeJctOutputVars(TransObjTypeEnum.TransObjTypeFluidPipeInfo, FluidPipeParamID(i), k, 0, FluidPipeOutput)

                    For j As Integer = 1 To NumPipesInFile
                        If ASCIIFile Then
                            PrintLine(OutFileNum, CSng(FluidPipeOutput(j)))
                        Else
                            FilePut(OutFileNum, CSng(FluidPipeOutput(j)))
                        End If
                    Next
                Next k
            Next i

            Dim FluidJctOutput(0 To NumJctsInFile) As Double
            For i As Integer = 1 To NumFluidPramsPerJct
                For k As Integer = 1 To NumPureFluidsInFile
                    GetFluidPipeJctOutputVars(TransObjTypeEnum.TransObjTypeFluidJctInfo, FluidJctParamID(i), k, 0, FluidJctOutput)

                    For j As Integer = 1 To NumJctsInFile
                        If ASCIIFile Then
                            PrintLine(OutFileNum, CSng(FluidJctOutput(j)))
                        Else
                            FilePut(OutFileNum, CSng(FluidJctOutput(j)))
                        End If
                    Next
                Next k
            Next i
        End If


        'Axial Point, Node Data
        Dim VarIndex, TotalAxPoints As Long
        ' The axial section holds the total point count, then each pipe's point count, then each
        ' pipe's values. A pipe with 4 computational sections has 5 points, so it writes 5 values
        ' for every PipeInternalParameters value.
        TotalAxPoints = 0
        For j As Integer = 1 To MaxPipeIndex
            TotalAxPoints += (PipeObj(j).NumCompSections + 1)
        Next j

        If ASCIIFile Then
            PrintLine(OutFileNum, CSng(TotalAxPoints))
        Else
            FilePut(OutFileNum, CSng(TotalAxPoints))
        End If

        For j As Integer = 1 To MaxPipeIndex
            If ASCIIFile Then
                PrintLine(OutFileNum, CSng(PipeObj(j).NumCompSections + 1))
            Else
                FilePut(OutFileNum, CSng(PipeObj(j).NumCompSections + 1))
            End If
        Next j

        For VarIndex = 1 To MaxPipeIndex
            Dim maximum As Long = PipeObj(VarIndex).NumCompSections
            Dim Output1(0 To maximum + 1) As Single
            ' Every enum value is written, so NumAxPointParams must come from the same enum length
            ' for the reader to stay aligned.
            For Each param As PipeInternalParameters In [Enum].GetValues(GetType(PipeInternalParameters))
                GetPipeInternalVars(Output1, param, "", VarIndex, maximum, False)
                For i As Integer = 1 To maximum + 1
                    If ASCIIFile Then
                        PrintLine(OutFileNum, CSng(Output1(i)))
                    Else
                        FilePut(OutFileNum, CSng(Output1(i)))
                    End If
                Next
            Next
        Next

        ' For a Random file, Seek returns the number of the next record, so LastRecord points just
        ' past this time step.
        LastRecord = Seek(OutFileNum)
    End Sub

    Friend Function GetSingleValue(ByRef ObjectType As TransObjTypeEnum, ByRef ObjectIndexInFile As Integer, ByRef ParamType As Integer, Optional ByRef Time As Single = 0.0#, Optional ByRef localTimeStep As Integer = -1, Optional ByRef Units As String = "None", Optional ByRef ReturnInBaseUnits As Boolean = True, Optional ByRef ObjectFluidID As Long = 0) As Single
        Dim TimeStep As Integer
        Dim record As Long
        Dim SingleOutput As Single
        ' A closed file returns 0, the default for Single.
        If FileIsOpen = False Then
            Exit Function
        End If

        ' A rejected parameter returns the flag value from GetSpecialOutputFlags(3, False) instead
        ' of a result.
        If Not ParameterOK(ObjectType, ObjectIndexInFile, ParamType, ObjectFluidID) Then
            'if the parameter information is wrong, the return is an "error" value
            GetSingleValue = GetSpecialOutputFlags(3, False)
            Exit Function
        End If

        '1st: get the record for the given Object information
        '2nd: read the data from the given object stored in the record in the appropriate format
        '3rd: convert to units if necessary

        TimeStep = localTimeStep    'all the param checking assumes localTimestep is an Integer not a Long
        ' A step past the last stored step is clamped to the last one. A negative step, the
        ' default -1, means the step nearest to Time is used.
        If TimeStep > NumTimeSteps Then TimeStep = NumTimeSteps
        If TimeStep < 0 Then
            TimeStep = GetNearestTimeStepInFile(Time)
        End If
        record = GetRecord(ObjectType, ObjectIndexInFile, ParamType, TimeStep, ObjectFluidID)

        If ASCIIFile Then
            ' In text mode each record is one line, so the lines before the record from GetRecord
            ' are passed over from the start before its line is read.
            SeekAsciiRecord(record)
            Dim OneLine As String = LineInput(OutFileNum)
            ' A blank line reads as 0.
            If String.IsNullOrWhiteSpace(OneLine) Then
                SingleOutput = 0
            Else
                SingleOutput = CSng(OneLine)
            End If
        Else
            FileGet(OutFileNum, SingleOutput, record)
        End If

        If ReturnInBaseUnits Then
            GetSingleValue = SingleOutput
        Else
            ' Converts from base units into Units.
            GetSingleValue = ConvertValue(ObjectType, SingleOutput, Units, "None", -1)
        End If
    End Function

    Friend Function GetSinglePipeTransWHValue(ByRef Param As transFilePipeEnum, ByRef PipeTag As Integer, ByRef nSec As Long, Optional ByRef Time As Single = 0.0#, Optional ByRef localTimeStep As Long = -1, Optional ByRef Units As String = "None", Optional ByRef ReturnInBaseUnits As Boolean = False) As Single
    End Function

    'Returns an array of output values from all timesteps in the file as base units or
    'converted to desired units and does it from StartTime to EndTime.  Starting and
    'ending states are inclusive.  It leaves the original values in the global variables in PipeData().
    'Arrangement of output array is in order over time.
    Friend Sub GetRangeValues(ByRef ObjectType As TransObjTypeEnum, ByRef ObjectIndexInFile As Integer, ByRef ParamType As Integer, ByRef NumPoints As Integer, ByRef RangeValues() As Single, Optional ByRef timeStart As Single = 0.0#, Optional ByRef timeEnd As Single = -1, Optional ByRef timeStepStart As Integer = -1, Optional ByRef timeStepEnd As Integer = -1, Optional ByRef Units As String = "None", Optional ByRef ReturnInBaseUnits As Boolean = True, Optional ByRef ReturnXValues As Boolean = False, Optional ByRef RangeX() As Single = Nothing)
        If FileIsOpen = False Then
            Exit Sub
        End If

        If Not ParameterOK(ObjectType, ObjectIndexInFile, ParamType, 0) Then
            Exit Sub
        End If

        Dim StartTimeStep As Integer = timeStepStart
        If StartTimeStep < 0 Then
            StartTimeStep = GetNearestTimeStepInFile(timeStart)
        End If
        Dim EndTimeStep As Integer = timeStepEnd
        ' Only the end step is clamped to NumTimeSteps.
        If EndTimeStep > NumTimeSteps Then EndTimeStep = NumTimeSteps
        If EndTimeStep < 0 Then
            EndTimeStep = GetNearestTimeStepInFile(timeEnd)
        End If
        ' This exit and the earlier ones leave NumPoints and RangeValues as passed in.
        If StartTimeStep > EndTimeStep Then Exit Sub

        ' Stored steps are Frequency apart, so Frequency must be nonzero. For example, steps 0 to
        ' 100 with Frequency 10 give 100 / 10 + 1 = 11 points.
        NumPoints = NearLong((EndTimeStep - StartTimeStep) / Frequency + 1, False)
        ' Values go in 1 To NumPoints, and index 0 is unused.
        ReDim RangeValues(0 To NumPoints)
        If ReturnXValues Then ReDim RangeX(0 To NumPoints)

        Dim i, TimeStep As Integer
        Dim SinglePointValue As Single
        For i = 1 To NumPoints
            TimeStep = ((i - 1) * Frequency) + StartTimeStep
            If ReturnXValues Then
                ' For example, step 50 with DeltaTime 0.01 and StartTime 0 gives x = 0.5.
                RangeX(i) = (TimeStep * DeltaTime) + StartTime
            End If
            ' Each point is read in base units with fluid ID 0 and converted once below, so no
            ' value is converted twice.
            SinglePointValue = GetSingleValue(ObjectType, ObjectIndexInFile, ParamType, 0, TimeStep, "None", True, 0)

            If ReturnInBaseUnits Then
                RangeValues(i) = SinglePointValue
            Else
                RangeValues(i) = ConvertValue(ObjectType, SinglePointValue, Units, "None", -1)
            End If
        Next i
    End Sub

    Friend Sub CreateAndOpenFile()
        ' Errors are trapped only in EXE_Mode. Otherwise they propagate to the caller.
        If EXE_Mode Then
            On Error GoTo errHand
        End If

        'If a file with the same name already exists, remove that file.
        If FileExists(ScenarioMgr.ActiveScenario.TransientOutputFileNameFullPath) OrElse OutFileNum > 0 Then
            ' Closes the current handle so the existing file is not held open when it is replaced.
            CloseFile(False)
        End If

        Dim ScenarioInstance As Scenario
        OutFileNum = FreeFile()
        ScenarioInstance = ScenarioMgr.ActiveScenario
        If String.IsNullOrEmpty(ScenarioInstance.TransientOutputFileName) Then
            'get a proper OutputFilename
            ScenarioInstance.TransientOutputFileName = GetAvailableTransientOutputFilename()
        Else
            ' The previous file is deleted unless a checkpoint is active. Either way a new name is
            ' obtained, so every run writes a fresh file name.
            If Not CheckpointIsActive Then
                If FileExists(ScenarioInstance.TransientOutputFileNameFullPath) Then Kill(ScenarioInstance.TransientOutputFileNameFullPath)
            End If
            ScenarioInstance.TransientOutputFileName = ""
            ScenarioInstance.TransientOutputFileName = GetAvailableTransientOutputFilename()
        End If

        If Not CheckpointIsActive Then
            If FileExists(ScenarioInstance.TransientOutputFileNameFullPath) Then Kill(ScenarioInstance.TransientOutputFileNameFullPath)
        End If


        If Not ASCIIFile Then
            Err.Clear()
            FileOpen(OutFileNum, ScenarioInstance.TransientOutputFileNameFullPath, OpenMode.Random, , , RecordLength)
            ' Error 75 is the runtime's path/file access error. The open is retried once after
            ' Delay(1), and a second failure sets the permissions solver error with the file left
            ' unopened.
            If Err.Number = 75 Then
                Delay(1)
                Err.Clear()
                FileOpen(OutFileNum, ScenarioInstance.TransientOutputFileNameFullPath, OpenMode.Random, , , RecordLength)
                If Err.Number = 75 Then
                    SolverError = SolverErrorEnum.OUT_FILE_PERMISSIONS_ERROR
                    Exit Sub
                End If
            End If
            If EXE_Mode Then
                ' Once the file is open, later errors go to ErrHndInit.
                On Error GoTo ErrHndInit
            End If
        Else
            ' Text mode opens for Output with no record length, and each value becomes one line.
            FileOpen(OutFileNum, ScenarioInstance.TransientOutputFileNameFullPath, OpenMode.Output)
        End If
        ScenarioInstance = Nothing


        ' New files are always version 18. FileVersion lets OpenFile pick the layout of older
        ' files.
        FileVersion = 18 'Version 18 adds Pipe Circuit Volume to the Pipe Output records

        ScenarioIndexForFile = ScenarioMgr.CurrentNumber
        NumAxPointParams = [Enum].GetValues(GetType(PipeInternalParameters)).Length
        OverallTotalAxPointRecs = 0
        NumGasBubParams = 0
        OverallTotalGasBubbleRecs = 0

        ' Order matters because each step places its section after the one before. When no Impulse
        ' or XStream description is written, the static area starts where the description would
        ' have.
        SetupOutputOrder()
        SetupAndWriteHeaderInfo()
        WriteOutputParamOrder()
        SetupAndWriteObjectTagsAndIDs()
        If FileVersion >= 11 Then
            SetupAndWriteInputData()
        Else
            StartingTransWHDescRecord = StartingPipeInputRecord
        End If

        If OrigFileAppNum = appNumbers.appNumberImpulse Then
            SetupAndWriteTransWHDesc()
        ElseIf OrigFileAppNum = appNumbers.appNumberXStream Then
            SetupAndWriteXStreamDesc()
        Else
            StartingStaticRecord = StartingTransWHDescRecord
        End If
        WriteStaticArea()
        ' FileIsOpen is set last, so any failure above leaves WriteCurrentOutput as a no-op.
        FileInfoExists = True
        FileIsOpen = True

        Exit Sub
ErrHndInit:
        ' Error 75 warns the user and error 76 (path not found) exits quietly. Both leave
        ' FileIsOpen False.
        If Err.Number = 75 Then
            WarningBox("Could not initialize output file.")
            Exit Sub
        ElseIf Err.Number = 76 Then
            Exit Sub
        End If
        Exit Sub
errHand:
        If Err.Number = 75 Then
            SolverError = SolverErrorEnum.OUT_FILE_PERMISSIONS_ERROR
            Exit Sub
        End If
    End Sub

    'Set ClearAndRereadFileInfo = True to delete the info about if a file is created
    'This file if tested and the data is invalid is also deleted
    Friend Sub OpenFile(Optional ByRef SteadyRun As Boolean = False, Optional ByRef ScenarioIndex As Integer = -1, Optional ByRef ClearAndRereadFileInfo As Boolean = False, Optional ByVal IgnoreFileCompleteCheck As Boolean = False)
        Dim tempScenarioIndex As Integer
        Dim OKToReadHeader As Boolean = True
        Dim PrevHeaderInfoOK As Boolean
        ' An already open file is kept even when another scenario is requested. Call CloseFile
        ' first to switch.
        If FileIsOpen = True Then
            Exit Sub
        End If

        CloseFile(ClearAndRereadFileInfo)

        ' An index below 1 selects the current scenario.
        If ScenarioIndex < 1 Then
            tempScenarioIndex = ScenarioMgr.CurrentNumber
        Else
            tempScenarioIndex = ScenarioIndex
        End If

        OutFileNum = FreeFile()

        Dim ScenarioInstance As Scenario = ScenarioMgr.Scenario(tempScenarioIndex)
        Dim PrevFileRead As String = ScenarioInstance.TransientOutputFileNameFullPath
        If FileExists(ScenarioInstance.TransientOutputFileNameFullPath) = False Then
            FileIsOpen = False
            Exit Sub
        End If

        If Not ASCIIFile Then
            ' Shared access lets other handles read the file while this one holds it.
            FileOpen(OutFileNum, ScenarioInstance.TransientOutputFileNameFullPath, OpenMode.Random, , OpenShare.Shared, RecordLength)
        Else
            FileOpen(OutFileNum, ScenarioInstance.TransientOutputFileNameFullPath, OpenMode.Input, , OpenShare.Shared)
        End If
        ScenarioInstance = Nothing
        ScenarioIndexForFile = tempScenarioIndex
        'If the file info hasn't been cleared and reread and the
        'name of the file name hasn't changed
        If ClearAndRereadFileInfo = False Then
            If PrevFileRead = OutputFileName Then
                If StartingTransWHRecord > 0 AndAlso StartingRunCompleteRecord > 0 Then
                    OKToReadHeader = False
                    FileInfoExists = True
                    FileIsOpen = True
                End If
            End If
        End If

        'If the file header info hasn't been previously read or the file name changed
        'by having a new run, read the header info
        OutputFileName = PrevFileRead
        ' OutputFileName was updated just above, after the comparison, so the next call compares
        ' against this file.
        If OKToReadHeader Then
            PrevHeaderInfoOK = ReadHeaderInfo()
            If PrevHeaderInfoOK Then
                ReadOutputParamOrder()
                ReadObjectTagsAndIDs()
                If FileVersion >= 11 Then
                    ReadInputData()
                Else
                    ' Files before version 11 have no stored copy of the input data, so it is
                    ' taken from the current scenario.
                    GetInputDataFromScenario()
                    StartingTransWHDescRecord = StartingPipeInputRecord
                End If

                If OrigFileAppNum = appNumbers.appNumberImpulse Then
                    ReadTransWHDesc()
                ElseIf OrigFileAppNum = appNumbers.appNumberXStream Then
                    ReadXStreamDesc()
                Else
                    StartingStaticRecord = StartingTransWHDescRecord
                End If
                SetupStartingRecPointers()

                ' An incomplete file is deleted unless IgnoreFileCompleteCheck is set.
                If IgnoreFileCompleteCheck = False AndAlso IsFileComplete() = False Then
                    CloseAndDeleteFile()
                    FileInfoExists = False
                    FileIsOpen = False
                Else
                    FileInfoExists = True
                    FileIsOpen = True
                End If
            Else
                ' A header that fails to read closes the file and marks no file info.
                If OKToReadHeader = True Then
                    CloseFile(ClearAndRereadFileInfo)
                    FileInfoExists = False
                    FileIsOpen = False
                End If
                Exit Sub
            End If

        End If
    End Sub

    Friend Sub CloseFile(Optional ByRef ClearFileInfo As Boolean = False)
        ' OutFileNum 0 means no handle, so CloseFile can be called repeatedly.
        If OutFileNum > 0 Then
            FileClose(OutFileNum)
        End If
        OutFileNum = 0
        FileIsOpen = False
        ' Clearing file info forces the next OpenFile to reread the header.
        If ClearFileInfo Then ClearFileInfoData()
    End Sub

#End Region
End Class
