' Reads, summarizes and patches the transient output file that TransientOutputFile reaches through
' OutFileNum, using record-number access when ASCIIFile is False and line-by-line text access when
' it is True. Extreme-value queries turn an all-run, step-range or time-range request into a
' sample count, gather samples through GetRangeValues or GetAxialPointParameter, and convert the
' result from base units only on request. ParameterOK uses the per-type record-order tables to
' decide whether a parameter is stored at all. The header readers, the tank and design-alert
' writers and the mass-flow integrators address records directly. CloseAndDeleteFile resets
' OutFileNum and FileIsOpen, and UpdateTankOutput checks FileIsOpen before writing.
Option Strict Off
Option Explicit On

Imports ArrowDll
Imports ArrowMatLib11
Imports MathMod
Imports Arrow.Utilities
Imports System.ServiceModel
Imports System.Text
Imports Arrow.Licensing
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports System.IO.Compression
Imports DevExpress.XtraEditors
Imports SolverFuncs
Imports System.Math
Imports System.Linq
Imports VB = Microsoft.VisualBasic
Imports Arrow.Optimization_Mod
Imports Arrow.TankThermalMod
Imports Arrow.FluidsProperties

Partial Friend Class TransientOutputFile

    '##################    Get Max/Min Values    ####################
    Friend Function GetMaxMinValue(ByRef ObjectType As TransObjTypeEnum, ByRef ObjectIndexInFile As Integer, ByRef ParamType As Integer, ByRef MaxMin As MaxMinEnum, Optional ByRef AllTime As Boolean = True, Optional ByRef timeStart As Single = 0.0, _
                                   Optional ByRef timeEnd As Single = -1.0, Optional ByRef timeStepStart As Integer = -1, Optional ByRef timeStepEnd As Integer = -1, Optional ByRef Units As String = "None", Optional ByRef ReturnInBaseUnits As Boolean = True) As Single
        ' The sample count depends on the form of the request. The whole run gives NumTimeSteps +
        ' 1, so 200 steps give 201 points. Explicit steps 10 to 30 give 21. Otherwise the nearest
        ' stored steps to timeEnd and timeStart set the span. The step form is used only when both
        ' steps are non-negative.
        Dim NumPoints As Long
        If AllTime Then
            NumPoints = NumTimeSteps + 1
        ElseIf timeStepStart >= 0 And timeStepEnd >= 0 Then
            NumPoints = timeStepEnd - timeStepStart + 1
        Else
            NumPoints = GetNearestTimeStepInFile(timeEnd) - GetNearestTimeStepInFile(timeStart) + 1
        End If
        ' An empty or reversed range leaves the function at its default return of 0 without
        ' reading any samples.
        If NumPoints <= 0 Then Exit Function
        ' A VB array bound is the upper index, so this holds NumPoints + 1 slots, indexes 0 to
        ' NumPoints.
        Dim TempArray(NumPoints) As Single
        Dim MaxMinBaseValue As Single

        ' The arguments are ByRef, so for an all-run request the caller's own step and time
        ' variables come back overwritten with 0, NumTimeSteps, 0.0 and -1.0.
        If AllTime Then
            timeStepStart = 0   'not zero based for getrangevalues function
            timeStepEnd = NumTimeSteps
            timeStart = 0.0
            timeEnd = -1.0
        End If
        ' Samples are always fetched in base units ("None", True), so the extreme is picked from
        ' consistently scaled values and conversion happens once, on the single result.
        GetRangeValues(ObjectType, ObjectIndexInFile, ParamType, NumPoints, TempArray, timeStart, timeEnd, timeStepStart, timeStepEnd, "None", True, False, Nothing)
        MaxMinBaseValue = MaxMinSet(TempArray, MaxMin)
        If ReturnInBaseUnits Then
            GetMaxMinValue = MaxMinBaseValue
        Else
            ' Only this branch uses Units; when ReturnInBaseUnits is True the Units argument has
            ' no effect.
            GetMaxMinValue = ConvertValue(ObjectType, MaxMinBaseValue, Units, "None", -1)
        End If
    End Function

    ''' <summary>
    ''' Same range rules as GetMaxMinValue, but each step is read one at a time through
    ''' GetAxialPointParameter. Step i goes to slot i - first step + 1, so for the whole run steps 0 to
    ''' NumTimeSteps fill slots 1 to NumTimeSteps + 1.
    ''' </summary>
    Friend Function GetMaxMinAxialPointValue(ByRef ObjectIndexInFile As Integer, ByRef OutputParameter As GraphProfileEnum, _
                                             ByVal AxPoint As Long, ByRef MaxMin As MaxMinEnum, Optional ByRef AllTime As Boolean = True, Optional ByRef timeStart As Single = 0.0, _
                                             Optional ByRef timeEnd As Single = -1.0, Optional ByRef timeStepStart As Integer = -1, Optional ByRef timeStepEnd As Integer = -1, _
                                             Optional ByRef Units As String = "None", Optional ByRef ReturnInBaseUnits As Boolean = True) As Single

        ' Sample counting, the early return of 0 for a zero or negative count, and the all-run
        ' reset of the caller's ByRef arguments all follow GetMaxMinValue exactly.
        Dim NumPoints As Long
        If AllTime Then
            NumPoints = NumTimeSteps + 1
        ElseIf timeStepStart >= 0 And timeStepEnd >= 0 Then
            NumPoints = timeStepEnd - timeStepStart + 1
        Else
            NumPoints = GetNearestTimeStepInFile(timeEnd) - GetNearestTimeStepInFile(timeStart) + 1
        End If
        If NumPoints <= 0 Then Exit Function
        Dim TempArray(NumPoints) As Single
        Dim MaxMinBaseValue As Single

        If AllTime Then
            timeStepStart = 0   'not zero based for getrangevalues function
            timeStepEnd = NumTimeSteps
            timeStart = 0.0
            timeEnd = -1.0
        End If
        Dim FirstStep As Long = timeStepStart
        Dim LastStep As Long = timeStepEnd
        ' If either step is negative, this falls back to time lookup, matching the rule used for
        ' the count. If timeStart and timeEnd map to steps 20 and 40, the loop makes 21 reads into
        ' slots 1 to 21.
        If Not AllTime And (timeStepStart < 0 Or timeStepEnd < 0) Then
            FirstStep = GetNearestTimeStepInFile(timeStart)
            LastStep = GetNearestTimeStepInFile(timeEnd)
        End If
        For i As Long = FirstStep To LastStep
            ' Each read asks for base units ("None", True) with 0 as the fourth argument. There is
            ' one GetAxialPointParameter call per step, so cost grows linearly with the span.
            TempArray(i - FirstStep + 1) = GetAxialPointParameter(OutputParameter, ObjectIndexInFile, AxPoint, 0, i, "None", True)
        Next
        MaxMinBaseValue = MaxMinSet(TempArray, MaxMin)
        If ReturnInBaseUnits Then
            GetMaxMinAxialPointValue = MaxMinBaseValue
        Else
            ' Conversion always uses the pipe object type, because this method receives no object
            ' type.
            GetMaxMinAxialPointValue = ConvertValue(TransObjTypeEnum.TransObjTypePipe, MaxMinBaseValue, Units, "None", -1)
        End If
    End Function

    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining Or System.Runtime.CompilerServices.MethodImplOptions.NoOptimization)> _
    Friend Sub CloseAndDeleteFile()
        ' In EXE mode every error is ignored, so each cleanup step still runs. Otherwise the first
        ' error propagates to the caller and skips the remaining steps.
        If EXE_Mode Then
            On Error Resume Next
        End If
        ' OutFileNum 0 marks that no handle is open. It is reset to 0 after closing, so a repeated
        ' call does not try to close again.
        If OutFileNum > 0 Then
            FileClose(OutFileNum)
        End If
        OutFileNum = 0
        FileIsOpen = False
        With ScenarioMgr.ActiveScenario
            ' The handle is closed before this delete, and the path comes from the active
            ' scenario, so that scenario's output file is removed from disk before its stored name
            ' is blanked.
            If FileExists((.TransientOutputFileNameFullPath)) Then
                Kill((.TransientOutputFileNameFullPath))
            End If
            .TransientOutputFileName = ""
        End With
        ' In-memory file information is cleared last, so outside EXE mode a failure in any earlier
        ' step leaves it intact.
        ClearFileInfoData()
    End Sub

    ''' <summary>
    ''' Returns when the extreme occurs, not its value. The time is StartTime + (first step + i) * DeltaTime, so
    ''' with StartTime 0, DeltaTime 0.005, first step 0 and i = 40 it is 0.2. Strict comparisons keep the first
    ''' occurrence when values tie. If nothing passes the ±1E+30 start value, the time stays 0.
    ''' </summary>
    Friend Function GetMaxMinValueTime(ByRef ObjectType As TransObjTypeEnum, ByRef ObjectIndexInFile As Integer, ByRef ParamType As Integer, ByRef MaxMin As MaxMinEnum, Optional ByRef AllTime As Boolean = True, Optional ByRef timeStart As Single = 0.0, _
                                       Optional ByRef timeEnd As Single = -1.0, Optional ByRef timeStepStart As Integer = -1, Optional ByRef timeStepEnd As Integer = -1, Optional ByRef Units As String = "None", Optional ByRef ReturnInBaseUnits As Boolean = True) As Single
        Dim NumPts As Long
        Dim i As Long
        Dim MaxMinValue As Single
        Dim MaxMinTime As Single
        Dim TempArray(NumPts) As Single
        If AllTime Then
            timeStepStart = 0   'not zero based for getrangevalues function
            timeStepEnd = NumTimeSteps
            timeStart = 0.0
            timeEnd = -1.0
        End If
        ' StepOffset is the step that slot 0 stands for; for explicit or all-run steps it is
        ' timeStepStart itself.
        Dim StepOffset As Long = timeStepStart
        ' For a time-based request the offset comes from timeStart. With StartTime 0, DeltaTime
        ' 0.005 and timeStart mapping to step 100, slot 0 reports time 0.5.
        If StepOffset < 0 Then StepOffset = GetNearestTimeStepInFile(timeStart)
        ' Unlike GetMaxMinValue, samples are requested in the caller's Units and
        ' ReturnInBaseUnits, so the comparisons run on values exactly as GetRangeValues returns
        ' them.
        GetRangeValues(ObjectType, ObjectIndexInFile, ParamType, NumPts, TempArray, timeStart, timeEnd, timeStepStart, timeStepEnd, Units, ReturnInBaseUnits, False, Nothing)
        MaxMinTime = 0.0
        If MaxMin = MaxMinEnum.MaxFlag Then
            MaxMinValue = -1.0E+30
        Else
            MaxMinValue = 1.0E+30
        End If
        ' The loop reads indexes 0 through NumPts inclusive, matching the 0-to-bound allocation of
        ' TempArray.
        For i = 0 To NumPts
            ' MaxMin is tested for each element. A value other than MaxFlag or MinFlag matches
            ' neither case, so the time stays 0.
            Select Case MaxMin
            Case MaxMinEnum.MaxFlag
                If TempArray(i) > MaxMinValue Then
                    MaxMinValue = TempArray(i)
                    MaxMinTime = StartTime + ((StepOffset + i) * DeltaTime)
                End If

            Case MaxMinEnum.MinFlag
                If TempArray(i) < MaxMinValue Then
                    MaxMinValue = TempArray(i)
                    MaxMinTime = StartTime + ((StepOffset + i) * DeltaTime)
                End If
            End Select
        Next
        If ReturnInBaseUnits Then
            GetMaxMinValueTime = MaxMinTime
        Else
            GetMaxMinValueTime = ConvertValue(ObjectType, MaxMinTime, Units, "None", -1)
        End If
    End Function

    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining Or System.Runtime.CompilerServices.MethodImplOptions.NoOptimization)> _
    Private Sub GetVersion()
        Dim TempString As String
        Dim TempVal As Single
        Dim TempBlnVal As Boolean

        ' Any read error jumps to the empty handler and returns quietly. FileVersion is zeroed
        ' first, so a failed first read leaves it at 0.
        On Error GoTo Err_Renamed
        FileVersion = 0
        If Not ASCIIFile Then
            ' In the binary header, record 1 is the version, stored as a Single and passed through
            ' its string form to CInteger.
            FileGet(OutFileNum, TempVal, 1)
            FileVersion = CInteger(CStr(TempVal), TempBlnVal)
            ' Only version 7 and later carry the writing application's number and version, in
            ' records 2 and 3. For older files OrigFileAppNum and OrigFileAppVer are left
            ' untouched.
            If FileVersion >= 7 Then
                FileGet(OutFileNum, TempVal, 2)
                OrigFileAppNum = CInteger(CStr(TempVal), TempBlnVal)
                FileGet(OutFileNum, TempVal, 3)
                OrigFileAppVer = CInteger(CStr(TempVal), TempBlnVal)
            End If
        Else    'ASCII
            ' The text header is read by rewinding to the first byte and taking the same three
            ' values as its first three lines.
            Seek((OutFileNum), 1)
            TempString = LineInput(OutFileNum)
            FileVersion = CInteger(TempString, TempBlnVal)
            If FileVersion >= 7 Then
                TempString = LineInput(OutFileNum)
                OrigFileAppNum = CInteger(TempString, TempBlnVal)
                TempString = LineInput(OutFileNum)
                OrigFileAppVer = CInteger(TempString, TempBlnVal)
            End If
        End If
        Exit Sub

Err_Renamed:
    End Sub

    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining Or System.Runtime.CompilerServices.MethodImplOptions.NoOptimization)> _
    Private Sub GetAppNumAndVersionWritten(ByRef AppNumWritten As appNumbers, ByRef AppVerWritten As Single)

        ' These defaults are returned only if the reads below never assign. There is no error
        ' handler and no version check here, so a read failure propagates to the caller.
        AppNumWritten = appNumbers.appNumberCurrent
        AppVerWritten = 0
        Dim TempString As String
        Dim TempVal As Single
        If Not ASCIIFile Then
            FileGet(OutFileNum, TempVal, 2)
            AppNumWritten = CInteger(CStr(TempVal), False)
            FileGet(OutFileNum, TempVal, 3)
            ' The version is kept as the raw Single, unlike GetVersion, which passes it through
            ' CInteger, so a fractional version such as 2.5 survives.
            AppVerWritten = TempVal
        Else    'ASCII
            Seek((OutFileNum), 1)
            TempString = LineInput(OutFileNum)
            ' The first line holds the file version and is discarded; the application number and
            ' version follow on the next two lines.
            TempString = LineInput(OutFileNum)
            AppNumWritten = CInteger(TempString, False)
            TempString = LineInput(OutFileNum)
            AppVerWritten = CSng(TempString)
        End If
    End Sub

    Private Function ParameterOK(ByRef ObjectType As TransObjTypeEnum, ByRef ObjectIndex As Integer, ByRef ParamType As Integer, ByRef CheckFluidID As Long) As Boolean
        'True means ok to try for the parameter.
        Dim TempBool As Boolean
        ' The result starts False, so any object type not listed below, and any case whose checks
        ' fail, reports the parameter as unavailable.
        TempBool = False
        Select Case ObjectType
            Case TransObjTypeEnum.TransObjTypePipe
                ' For most types, ParamType must lie between 1 and that type's limit (198 for
                ' pipes) and its record-order entry must be positive. Pipes and junctions also
                ' accept an entry in their static table.
                If ParamType > 0 And ParamType <= 198 Then    'look up in raw file
                    If PipeParamRecOrder(ParamType) > 0 Then
                        TempBool = True
                    ElseIf PipeParamRecOrderStatic(ParamType) > 0 Then
                        TempBool = True
                    End If
                End If
            Case TransObjTypeEnum.TransObjTypeJct
                If ParamType > 0 And ParamType <= 70 Then    'look up in raw file
                    If JctParamRecOrder(ParamType) > 0 Then
                        TempBool = True
                    ElseIf JctParamRecOrderStatic(ParamType) > 0 Then
                        TempBool = True
                    End If
                End If
            Case TransObjTypeEnum.TransObjTypePump
                If ParamType > 0 And ParamType <= 55 Then    'look up in raw file
                    If PumpParamRecOrder(ParamType) > 0 Then
                        TempBool = True
                    End If
                End If
            Case TransObjTypeEnum.TransObjTypeValve
                If ParamType > 0 And ParamType <= 31 Then    'look up in raw file
                    If ValveParamRecOrder(ParamType) > 0 Then
                        TempBool = True
                    End If
                End If
            Case TransObjTypeEnum.TransObjTypeHex
                If ParamType > 0 And ParamType <= 25 Then    'look up in raw file
                    If HexParamRecOrder(ParamType) > 0 Then
                        TempBool = True
                    End If
                End If
            Case TransObjTypeEnum.TransObjTypeTank
                If ParamType > 0 And ParamType <= 16 Then    'look up in raw file
                    If TankParamRecOrder(ParamType) > 0 Then
                        TempBool = True
                    End If
                End If
            Case TransObjTypeEnum.TransObjTypePipeHT
                If ParamType > 0 And ParamType <= 30 Then    'look up in raw file
                    If PipeHTParamRecOrder(ParamType) > 0 Then
                        TempBool = True
                    End If
                End If
            Case TransObjTypeEnum.TransObjTypeVariable
                ' Variables and goals are indexed by ObjectIndex rather than ParamType. They count
                ' only when GSC access is in use and the index lies within the manager's variable
                ' or goal count.
                If FORMMDI.gscAccess = gscAccessEnum.gscAccessUse Then
                    If ObjectIndex > 0 And ObjectIndex <= GSCManager.NumVariables Then
                        If GSCVariableParamRecOrder(ObjectIndex) > 0 Then
                            TempBool = True
                        End If
                    End If
                End If

            Case TransObjTypeEnum.TransObjTypeGoal
                If FORMMDI.gscAccess = gscAccessEnum.gscAccessUse Then
                    If ObjectIndex > 0 And ObjectIndex <= GSCManager.NumGoals Then
                        If GSCGoalParamRecOrder(ObjectIndex) > 0 Then
                            TempBool = True
                        End If
                    End If
                End If
            Case TransObjTypeEnum.TransObjTypeOptPipe 'Optimization
                ' Optimization pipe data counts only when automated sizing is used somewhere. The
                ' OptPump, OptCV and OptGenJct types below always report False.
                If IsAutomatedSizingUsedAny() Then
                    If ParamType > 0 And ParamType <= 19 Then    'look up in raw file
                        If OptPipeParamRecOrder(ParamType) > 0 Then
                            TempBool = True
                        End If
                    End If
                Else
                    TempBool = False
                End If

            Case TransObjTypeEnum.TransObjTypeOptPump 'Optimization
                TempBool = False
            Case TransObjTypeEnum.TransObjTypeOptCV 'Optimization
                TempBool = False
            Case TransObjTypeEnum.TransObjTypeOptGenJct 'Optimization
                TempBool = False
            Case TransObjTypeEnum.TransObjTypeSlurry
                ' Slurry parameters require SSLFlag to equal 2 as well as a positive record-order
                ' entry.
                If SSLFlag = 2 Then
                    If ParamType > 0 And ParamType <= 90 Then    'look up in raw file
                        If SlurryParamRecOrder(ParamType) > 0 Then
                            TempBool = True
                        End If
                    End If
                End If

            Case TransObjTypeEnum.TransObjTypeFluidPipeInfo
                ' Fluid information needs at least one pure fluid in the file and is not
                ' range-checked. ParamType must appear in the list of per-pipe fluid parameter
                ' IDs, and CheckFluidID must then resolve through GetFluidObjectFromIR.
                If NumPureFluidsInFile > 0 Then
                    For i = 1 To NumFluidPramsPerPipe   'look up in raw file
                        If FluidPipeParamID(i) = ParamType Then
                            TempBool = True
                            Exit For
                        End If
                    Next i
                    If TempBool Then
                        If GetFluidObjectFromIR(CheckFluidID, 0) = 0 Then
                            'Not a valid fluid.
                            TempBool = False
                        End If
                    End If
                End If

            Case TransObjTypeEnum.TransObjTypeFluidJctInfo
                If NumPureFluidsInFile > 0 Then
                    For i = 1 To NumFluidPramsPerJct    'look up in raw file
                        If FluidJctParamID(i) = ParamType Then
                            TempBool = True
                            Exit For
                        End If
                    Next i
                    If TempBool Then
                        If GetFluidObjectFromIR(CheckFluidID, 0) = 0 Then
                            'Not a valid fluid.
                            TempBool = False
                        End If
                    End If
                End If

            Case TransObjTypeEnum.TransObjTypePipeCostReport, TransObjTypeEnum.TransObjTypeAddLossCostReport
                ' Cost reports need level 2 or higher, taken from the optimization settings when
                ' automated sizing is used and from the cost settings otherwise. They also need a
                ' positive ObjectIndex, a ParamType of at most 14 and a positive entry in the
                ' cost-report table. Pipe and AddLoss reports share the pipe table.
                If IsAutomatedSizingUsedAny() Then
                    If OptimizationData.OptimizeLevel >= 2 Then
                        If ObjectIndex > 0 And ParamType <= 14 Then
                            If PipeParamRecOrderCostReport(ParamType) > 0 Then
                                TempBool = True
                            End If
                        End If
                    End If
                Else
                    If CostSettings.CostLevel >= 2 Then
                        If ObjectIndex > 0 And ParamType <= 14 Then
                            If PipeParamRecOrderCostReport(ParamType) > 0 Then
                                TempBool = True
                            End If
                        End If
                    End If
                End If
            Case TransObjTypeEnum.TransObjTypeJctCostReport
                ' Junction cost reports follow the same rules, checked against the junction
                ' cost-report table.
                If IsAutomatedSizingUsedAny() Then
                    If OptimizationData.OptimizeLevel >= 2 Then
                        If ObjectIndex > 0 And ParamType <= 14 Then
                            If JctParamRecOrderCostReport(ParamType) > 0 Then
                                TempBool = True
                            End If
                        End If
                    End If
                Else
                    If CostSettings.CostLevel >= 2 Then
                        If ObjectIndex > 0 And ParamType <= 14 Then
                            If JctParamRecOrderCostReport(ParamType) > 0 Then
                                TempBool = True
                            End If
                        End If
                    End If
                End If
        End Select

        ParameterOK = TempBool
    End Function

    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining Or System.Runtime.CompilerServices.MethodImplOptions.NoOptimization)> _
    Friend Sub UpdateTankOutput(ByRef CurrentTimeStep As Integer)
        If EXE_Mode Then
            On Error Resume Next
        End If

        ' Tank output is written only when the file is open, the run is transient with XTS
        ' enabled, a difference method is set and the model has tanks.
        If Not FileIsOpen Then Exit Sub
        If Not XTSEnabled Or FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then Exit Sub
        If TransientControl.DifferenceMethod = 0 Then Exit Sub
        If NumberOfComponentTypes(CInt(ObjectTypeEnum.ObjTypeTank)) = 0 Then Exit Sub

        Dim startPos As Long
        Dim rec As Long

        ' The current file position is saved here and restored at the end, so patching the tank
        ' block leaves the caller's sequential position where it was.
        startPos = Seek((OutFileNum))

        If NumTanksInFile > 0 Then
            Dim Values(NumTanksInFile) As Double
            ' Positions the file at the first tank's record for this step; all values are then
            ' written one after another from there.
            rec = GetRecord(TransObjTypeEnum.TransObjTypeTank, 1, -1, CurrentTimeStep, 0)
            Seek((OutFileNum), rec)
            ' For each stored tank parameter, in order 1 to 16, one value is written per tank.
            ' With 3 tanks and only parameters 1 and 4 stored, six values are written: parameter 1
            ' for tanks 1 to 3, then parameter 4 for tanks 1 to 3.
            For i = 1 To 16
                With ComponentData.TankSumOutputParams(i)
                    If TankParamRecOrder(i) > 0 Then
                        GetTankSumOutputVars(NumTanksInFile, TankObjIndex, Values, i, "", 0, False, -1, False)
                        For j = 1 To NumTanksInFile
                            If Not ASCIIFile Then
                                ' Values are computed as Double and narrowed to Single before
                                ' writing.
                                FilePut(OutFileNum, CSng(Values(j)))
                            Else
                                PrintLine(OutFileNum, CSng(Values(j)))
                            End If

                        Next
                    End If
                End With
            Next i
        End If
        Seek((OutFileNum), startPos)

    End Sub

    Friend Function GetPAmbientTransValue(ByRef LocalElevation As Single) As Single
        ' PAmbientVariation selects the ambient pressure model; any value other than 0, 1 or 2
        ' returns 0.
        Select Case PAmbientVariation
            Case 0 'Constant
                Return PAmbient
            Case 1 'Variable by density
                ' Model 1 adds a fluid head only below zero elevation; at or above zero, ambient
                ' pressure is constant.
                If LocalElevation >= 0 Then
                    GetPAmbientTransValue = PAmbient
                Else
                    ' The added head is proportional to depth and SubZeroDensity. LocalElevation
                    ' -10 with SubZeroDensity 62.4 gives 10 × 62.4 × 32.17404 ×
                    ' 0.0002158399718807119, about 4.33, which is then added to PAmbient.
                    GetPAmbientTransValue = (-LocalElevation * SubZeroDensity * 32.17404 * 0.0002158399718807119)
                    GetPAmbientTransValue = GetPAmbientTransValue + PAmbient
                End If
            Case 2 'Table
                With PAmbientTable
                    ' Model 2 interpolates PAmbientTable by elevation, in solver units.
                    GetPAmbientTransValue = .GetInterpolatedValueSolverUnits(LocalElevation, 1, True, 0, False, False, True)
                End With

        End Select
    End Function

    ''' <summary>
    ''' Maps a section number to a slot within the pipe's output, according to the pipe's output
    ''' type, and returns the slot's record offset from the pipe's first section (-1 when the pipe
    ''' stores no output).
    ''' </summary>
    Private Function GetPipeSectionIndex(ByRef FilePipeIndex As Integer, ByRef nSec As Long) As Long
        Dim SectionRecordSize As Long
        Select Case PipeTransWHOutType(FilePipeIndex)
            Case 0 'Every section's endpoints -- direct value passed.
                ' Output type 0 stores every section, so the section number is already the slot.
                GetPipeSectionIndex = nSec
            Case 4 'No output stored
                Return -1
            Case 1 'First and last sections endpoints
                If nSec = 0 Then
                    GetPipeSectionIndex = 0
                Else
                    GetPipeSectionIndex = 1
                End If
            Case 2, 3 'no info on transient file at this level. (Full sections only.)
                GetPipeSectionIndex = 0
            Case 5 'User specified sections.
                ' At most five user-chosen sections are searched. A section not in the list leaves
                ' the slot at 0, the first stored section.
                For i = 1 To 5
                    If PipeSecNums(FilePipeIndex, i) = nSec Then
                        GetPipeSectionIndex = i - 1
                        Exit For
                    End If
                Next i
        End Select
        ' The record stride per section is the distance between the records of sections 2 and 1 at
        ' step 0, and the slot is scaled by it. For example, type 1 with a stride of 6 maps any
        ' section other than 0 to offset 6.
        SectionRecordSize = GetTransWHRecord(FilePipeIndex, 2, 0, 0, -1, False) - GetTransWHRecord(FilePipeIndex, 1, 0, 0, -1, False)
        GetPipeSectionIndex = GetPipeSectionIndex * SectionRecordSize
    End Function

    Private Function GetIntegratedXStreamVolFlow(ByRef FilePipeIndex As Integer, ByRef nSection As Long, Optional ByRef EndTime As Single = -1, Optional ByRef EndTimeStep As Long = -1) As Single
    End Function

    Private Function GetIntegratedXStreamMassFlow(ByRef FilePipeIndex As Integer, ByRef nSection As Long, Optional ByRef EndTime As Single = -1, Optional ByRef EndTimeStep As Long = -1) As Single
    End Function

    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining Or System.Runtime.CompilerServices.MethodImplOptions.NoOptimization)> _
        Private Function GetIntegratedMassFlowUp(ByRef FilePipeIndex As Integer, ByRef nSec As Long, Optional ByRef EndTime As Single = -1, Optional ByRef EndTimeStep As Long = -1) As Single
        'Units in base units of lbm.
        'Converted to output units outside of this function.

        Dim RecordPos As Long
        Dim TimeStep As Long
        Dim rMassFlow As Single
        Dim IntegratedValue As Single
        ' An explicit EndTimeStep takes precedence; otherwise EndTime is mapped to its nearest
        ' stored step. A step of 0 or less returns 0, because there is no interval to integrate.
        TimeStep = EndTimeStep
        If TimeStep < 0 Then TimeStep = GetNearestTimeStepInFile(EndTime)
        If TimeStep <= 0 Then Exit Function
        IntegratedValue = 0.0
        Dim i As Long
        ' Integrates with the trapezoidal rule over samples taken every Frequency steps, giving
        ' the first and last samples half weight. With Frequency 1, TimeStep 2, flows 10, 20 and
        ' 30, and DeltaTime 0.01, the sum is 5 + 20 + 15 = 40, which gives 0.4.
        For i = 0 To TimeStep Step Frequency
            RecordPos = GetTransWHRecord(FilePipeIndex, nSec, 0, i, -1, False)
            ' Reads the Single stored three records past the section's starting record.
            FileGet(OutFileNum, rMassFlow, RecordPos + 3) 'Get the rMassFlow parameter (#5 in output)
            If i = 0 Or i = TimeStep Then
                IntegratedValue += rMassFlow / 2
            Else
                IntegratedValue += rMassFlow
            End If
        Next i

        ' Each sample spans DeltaTime × Frequency of time, which turns the weighted sum of flows
        ' into mass.
        GetIntegratedMassFlowUp = (IntegratedValue * DeltaTime * Frequency)
    End Function

    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining Or System.Runtime.CompilerServices.MethodImplOptions.NoOptimization)> _
        Private Function GetIntegratedMassFlowDown(ByRef FilePipeIndex As Integer, ByRef nSec As Long, Optional ByRef EndTime As Single = -1, Optional ByRef EndTimeStep As Long = -1) As Single
        'Units in base units of lbm.
        'Converted to output units outside of this function.

        Dim RecordPos As Long
        Dim TimeStep As Long
        Dim rMassFlow As Single
        Dim IntegratedValue As Single
        ' With no cavitation model, the result is taken from the upstream integral by delegating
        ' to GetIntegratedMassFlowUp.
        If CavitationModelUsed = cavitationModelEnum.cavitationModelNone Then
            GetIntegratedMassFlowDown = GetIntegratedMassFlowUp(FilePipeIndex, nSec, EndTime, EndTimeStep)
        Else
            TimeStep = EndTimeStep
            If TimeStep < 0 Then TimeStep = GetNearestTimeStepInFile(EndTime)
            If TimeStep <= 0 Then Exit Function
            IntegratedValue = 0.0
            Dim i As Long
            For i = 0 To TimeStep Step Frequency
                RecordPos = GetTransWHRecord(FilePipeIndex, nSec, 0, i, -1, False)
                ' Uses the same trapezoid as the upstream version, but reads the value two records
                ' past the section start.
                FileGet(OutFileNum, rMassFlow, RecordPos + 2) 'Get the rMassFlowDown parameter (#4 in output)
                If i = 0 Or i = TimeStep Then
                    IntegratedValue += rMassFlow / 2
                Else
                    IntegratedValue += rMassFlow
                End If
            Next i

            GetIntegratedMassFlowDown = (IntegratedValue * DeltaTime * Frequency)
        End If
    End Function

    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining Or System.Runtime.CompilerServices.MethodImplOptions.NoOptimization)>
    Friend Sub WriteWHDesignAlertStatus()
        'Write the new Design Alert Status to the header block.
        Try
            ' Writes at the file's current position, so the caller must already have positioned
            ' the file at the design-alert header block.
            Dim RecsNeeded As Integer
            RecsNeeded = TotalNumDARecords
            Dim i As Integer
            Dim DAStatus(RecsNeeded) As Integer
            ' The design alert manager fills slots 1 to RecsNeeded; slot 0 is never written to the
            ' file.
            ComponentData.DesignAlertMgr.GetOutFileRecArray(RecsNeeded, DAStatus)
            For i = 1 To RecsNeeded
                ' Any exception is caught and discarded, so the caller gets no signal if the write
                ' stops partway.
                If Not ASCIIFile Then
                    FilePut(OutFileNum, CInt(DAStatus(i)))
                Else
                    PrintLine(OutFileNum, CInt(DAStatus(i)))
                End If

            Next
        Catch ex As Exception

        End Try
    End Sub

    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining Or System.Runtime.CompilerServices.MethodImplOptions.NoOptimization)> _
    Friend Sub ReadWHDesignAlertStatus()
        'Read the Design Alert Status from the header block.
        Try
            ' Unlike the writer, this opens the file itself when it is not already open.
            If Not FileIsOpen Then
                OpenFile(False, -1, False, False)
            End If
            If TotalNumDARecords = 0 Then Exit Sub
            Dim recPos As Long
            ' recPos starts one before the first design-alert record and is incremented before
            ' each read, so records StartingDesignAlertRecord onward are read. A start of 1 or
            ' less returns without touching the manager's data.
            recPos = StartingDesignAlertRecord - 1

            If recPos <= 0 Then Exit Sub
            Dim RecsNeeded As Integer = TotalNumDARecords
            Dim DAStatus(RecsNeeded) As Integer
            Dim LoopInt As Integer
            Dim CurrentString As String
            Dim TempInt As Integer
            For LoopInt = 1 To RecsNeeded
                recPos += 1
                If Not ASCIIFile Then
                    FileGet(OutFileNum, TempInt, recPos)
                Else
                    ' Text files are positioned with SeekAsciiRecord for each record, and blank
                    ' lines are read as 0.
                    SeekAsciiRecord(recPos)
                    CurrentString = LineInput(OutFileNum)
                    If Not (String.IsNullOrWhiteSpace(CurrentString)) Then
                        TempInt = CInt(CurrentString)
                    Else
                        TempInt = 0
                    End If
                End If
                DAStatus(LoopInt) = TempInt
            Next
            ' The array is handed back to the manager only after every record has been read, so an
            ' exception midway leaves the manager's state unchanged.
            ComponentData.DesignAlertMgr.SetOutFileRecArray(RecsNeeded, DAStatus)

        Catch ex As Exception

        End Try
    End Sub

    Private Function MakeFluidIRFromStrings(ByVal TempString As String, ByVal TempString2 As String, ByVal TempString3 As String) As Long
        ' Pads the three parts to 7, 6 and 6 digits and joins them into one 19-digit number. For
        ' example, "12", "3" and "45" become "0000012000003000045", which parses as
        ' 12000003000045. A part longer than its width is not cut, so it shifts the parts after
        ' it.
        TempString = TempString.Trim.PadLeft(7, "0"c)
        TempString2 = TempString2.Trim.PadLeft(6, "0"c)
        TempString3 = TempString3.Trim.PadLeft(6, "0"c)
        Dim totalString As String
        totalString = TempString & TempString2 & TempString3
        ' A joined value above Long's maximum, such as one whose first part exceeds 9223372, makes
        ' CLng throw; non-digit text also throws.
        MakeFluidIRFromStrings = CLng(totalString)
    End Function

    Private Sub SplitFluidIRToStrings(ByVal LocalFluidIR As Long, ByRef TempString As String, ByRef TempString2 As String, ByRef TempString3 As String)
        Dim IRString As String
        IRString = LocalFluidIR.ToString()
        ' Reverses MakeFluidIRFromStrings by padding to 19 digits and cutting 7, 6 and 6
        ' characters. 12000003000045 yields "0000012", "000003" and "000045", with the leading
        ' zeros kept.
        IRString = IRString.PadLeft(19, "0"c)
        TempString = IRString.Substring(0, 7)
        TempString2 = IRString.Substring(7, 6)
        TempString3 = IRString.Substring(13, 6)
    End Sub

    Friend Function GetFileVersion() As Integer
        ' Returns the value GetVersion stored, which is 0 after a failed header read.
        Return FileVersion
    End Function
End Class
