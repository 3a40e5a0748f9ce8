' Works out where each block of a record-based transient output file starts, and reads from it the
' stored junction and pipe input values, the per-segment pipe lengths and elevations, the
' run-complete status and the axial-point results. SetupStartingRecPointers derives every block
' offset from the pipe, junction and step counts. It calls BuildAxPointsStartingTable, which reads
' the file's per-step axial-point counts into lists and adds up the records they take. The
' axial-point readers rely on those lists: they turn a time step into a list index by dividing by
' Frequency. The per-section pipe elevation profile is built once and cached in PipeZSecDict.
' WriteRunCompleteStatus and ReadRunCompleteStatus must use the same record order.
Option Strict Off
Option Explicit On

Partial Friend Class TransientOutputFile

    '   the whether status, h, Q, Qn of all joints and pipes and Htop and HtoP of all pipes

    '((appNumberArrow or appNumberStart))

    'File input record - static Pipe data

    'File input record - static Junction data

    'This section is used for dynamic (time-dependent data)



    Private Sub SetupStartingRecPointers()
        'Calculate the starting record for various parts of the file
        StartingTransRecord = StartingStaticRecord + NumPipesInFile * NumParamsPerPipeStatic + NumJctsInFile * NumParamsPerJctStatic

        ' The axial-point records lie inside the transient region, so this table must be built
        ' after StartingTransRecord is set. Building it also sets OverallTotalAxPointRecs, which
        ' every later pointer below depends on.
        If NumAxPointParams > 0 Then BuildAxPointsStartingTable()


        ' Only files from these two applications with XTSFlag 3 get the separate blocks laid out
        ' here. All other files fall to the shorter layout in the Else branch.
        If (OrigFileAppNum = appNumbers.appNumberImpulse Or OrigFileAppNum = appNumbers.appNumberXStream) And XTSFlag = 3 Then
            If NumGasBubParams > 0 Then BuildGasBubbleStartingTable()

            ' Unlike the Else branch, only one calculation step comes before the axial-point
            ' records here. The saved steps are then counted with NumPointsPerTransWHStep instead
            ' of NumPointsPerCalculationStep.
            StartingTransWHRecord = StartingTransRecord + NumPointsPerCalculationStep 'This is for time 0 results (only static data if XFS file)
            StartingTransWHRecord += OverallTotalAxPointRecs
            If NumTimeSteps = 0 Then
                StartingWHSummaryRecord = StartingTransWHRecord
            Else
                ' One block is saved every Frequency steps, counting step 0. For example,
                ' NumTimeSteps 100 and Frequency 10 give Int(10) + 1 = 11 saved steps (0, 10, …,
                ' 100), so the summary starts 11 * NumPointsPerTransWHStep records later.
                StartingWHSummaryRecord = StartingTransWHRecord + (Int(NumTimeSteps / Frequency) + 1) * NumPointsPerTransWHStep
            End If
            ' The gas bubble records come after the saved steps, so their total pushes the summary
            ' start further along.
            StartingWHSummaryRecord += OverallTotalGasBubbleRecs
            StartingDesignAlertRecord = StartingWHSummaryRecord + TotalPipeWHSumRecords
            StartingForceSetMaxMinRecord = StartingDesignAlertRecord + TotalNumDARecords

            StartingCostReportRecord = StartingForceSetMaxMinRecord + NumForceSets * NumParmsPerForceSet
            ' No cost report records are reserved in this layout, so the run-complete records
            ' start at the same record.
            StartingRunCompleteRecord = StartingCostReportRecord
        Else 'Older files (pre transient horizons) or start files
            If NumTimeSteps > 0 Then
                ' In older files every saved step is a full calculation step. The same
                ' 11-saved-steps count as in the example above applies.
                StartingTransWHRecord = StartingTransRecord + (Int(NumTimeSteps / Frequency) + 1) * NumPointsPerCalculationStep
                StartingTransWHRecord += OverallTotalAxPointRecs
            Else
                StartingTransWHRecord = StartingTransRecord + NumPointsPerCalculationStep
                StartingTransWHRecord += OverallTotalAxPointRecs
            End If

            ' These blocks do not exist in older files, so all of their pointers fall on one
            ' record. A reader must not assume that a block holds data just because it has a start
            ' record.
            StartingWHSummaryRecord = StartingTransWHRecord
            StartingDesignAlertRecord = StartingWHSummaryRecord
            StartingForceSetMaxMinRecord = StartingDesignAlertRecord
            StartingCostReportRecord = StartingForceSetMaxMinRecord
            ' The run-complete records come after the cost report block, whose size is worked out
            ' from the per-pipe and per-junction parameter counts.
            StartingRunCompleteRecord = StartingCostReportRecord + NumPipesInFile * NumParamsPerPipeCostReport +
                                         NumJctsInFile * NumParamsPerJctCostReport + NumPipesInFile * NumParamsPerPipeCostReport
        End If

    End Sub
    ''' <summary>
    ''' Returns one stored input field of a junction as a Single. A bad index raises an exception
    ''' that is caught, and an unmatched parameter ends the function without a Return. In both cases
    ''' VB returns 0, which cannot be told apart from a real zero.
    ''' </summary>
    Friend Function GetJctInputValue(FileJctIndex As Integer, JctParam As JctInputDataEnum) As Single
        Try
            Select Case JctParam
                Case JctInputDataEnum.jctinputTag
                    Return CSng(JctInputData(FileJctIndex).JctTag)
                Case JctInputDataEnum.jctinputJctType
                    Return CSng(JctInputData(FileJctIndex).JctType)
                Case JctInputDataEnum.jctinputUpElev
                    Return CSng(JctInputData(FileJctIndex).UpElev)
                Case JctInputDataEnum.jctinputDownElev
                    Return CSng(JctInputData(FileJctIndex).DownElev)
                Case JctInputDataEnum.jctinputRho
                    Return CSng(JctInputData(FileJctIndex).Rho)
                Case JctInputDataEnum.jctinputSpecCond
                    Return CSng(JctInputData(FileJctIndex).SpecCond)
                Case JctInputDataEnum.jctinputIsExitType
                    Return CSng(JctInputData(FileJctIndex).IsExitType)
            End Select
        Catch ex As Exception

        End Try

    End Function
    ''' <summary>
    ''' Returns one stored input field of a pipe, with the same fallback to 0 as the junction
    ''' version. SegNum matters only for the segment length and segment elevation parameters.
    ''' </summary>
    Friend Function GetPipeInputValue(FilePipeIndex As Integer, PipeParam As PipeInputDataEnum, Optional SegNum As Long = 0) As Single
        Try
            Select Case PipeParam
                Case PipeInputDataEnum.pipeinputTag
                    Return PipeInputData(FilePipeIndex).PipeTag
                Case PipeInputDataEnum.pipeinputRho
                    Return PipeInputData(FilePipeIndex).Rho
                Case PipeInputDataEnum.pipeinputArea
                    Return PipeInputData(FilePipeIndex).Area
                Case PipeInputDataEnum.pipeinputHtoP
                    Return PipeInputData(FilePipeIndex).HtoP
                Case PipeInputDataEnum.pipeinputUpJctTag
                    Return PipeInputData(FilePipeIndex).UpJctTag
                Case PipeInputDataEnum.pipeinputDownJctTag
                    Return PipeInputData(FilePipeIndex).DownJctTag
                Case PipeInputDataEnum.pipeinputLenTotFeet
                    Return PipeInputData(FilePipeIndex).LenTotFeet
                Case PipeInputDataEnum.pipeinputNumLenSegs
                    Return PipeInputData(FilePipeIndex).NumLenSegs
                Case PipeInputDataEnum.pipeinputBeginElevFeet
                    Return PipeInputData(FilePipeIndex).BeginElevFeet
                Case PipeInputDataEnum.pipeinputAP
                    Return PipeInputData(FilePipeIndex).AP
                Case PipeInputDataEnum.pipeinputVapPres
                    Return CSng(PipeInputData(FilePipeIndex).VP)
                Case PipeInputDataEnum.pipeinputEndElevFeet
                    Return PipeInputData(FilePipeIndex).EndElevFeet
                Case PipeInputDataEnum.pipeinputSegLens
                    ' Segment data are looked up by the key "tag:segment". For example, pipe tag
                    ' 12, segment 3 gives "12:3", and Item1 of that entry holds the segment
                    ' length. A missing key gives 0, and SegNum 0 or less gives the whole pipe
                    ' length.
                    If SegNum > 0 Then
                        Dim TagStr = PipeInputData(FilePipeIndex).PipeTag & ":" & SegNum
                        If PipeLenElev.ContainsKey(TagStr) Then
                            Return PipeLenElev(TagStr).Item1
                        Else
                            Return 0
                        End If
                    Else
                        Return PipeInputData(FilePipeIndex).LenTotFeet
                    End If
                Case PipeInputDataEnum.pipeinputSegElevs
                    ' Item2 holds the segment elevation. SetUpPipeZSec treats it as the elevation
                    ' at the far end of that segment.
                    If SegNum > 0 Then
                        Dim TagStr = PipeInputData(FilePipeIndex).PipeTag & ":" & SegNum
                        If PipeLenElev.ContainsKey(TagStr) Then
                            Return PipeLenElev(TagStr).Item2
                        Else
                            Return 0
                        End If
                    Else
                        ' SegNum 0 gives the pipe's begin elevation. A negative SegNum is read as
                        ' the last segment, found through the key built from NumLenSegs.
                        If SegNum = 0 Then
                            Return PipeInputData(FilePipeIndex).BeginElevFeet
                        Else

                            Dim TagStr = PipeInputData(FilePipeIndex).PipeTag & ":" & PipeInputData(FilePipeIndex).NumLenSegs
                            If PipeLenElev.ContainsKey(TagStr) Then
                                Return PipeLenElev(TagStr).Item2
                            Else
                                Return 0
                            End If
                        End If
                    End If

            End Select

        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Adds up the segment lengths from segment 1 through SegNum, so the result is the distance to
    ''' the far end of that segment. Segments with no entry add nothing. SegNum 0 or less returns
    ''' the total length.
    ''' </summary>
    Friend Function GetPipeCumLengthToSeg(FilePipeIndex As Integer, SegNum As Long) As Single
        Dim PipeLen As Single = 0
        If SegNum > 0 Then
            For ix As Long = 1 To SegNum
                Dim TagStr = PipeInputData(FilePipeIndex).PipeTag & ":" & ix
                If PipeLenElev.ContainsKey(TagStr) Then
                    PipeLen += PipeLenElev(TagStr).Item1
                End If
            Next
            Return PipeLen
        Else
            Return PipeInputData(FilePipeIndex).LenTotFeet
        End If

    End Function

    ''' <summary>
    ''' Builds, for each pipe, a list of elevations at compute sections 0 through PipeNumComputeSec,
    ''' which makes N + 1 entries. Sections are spaced evenly along the total pipe length and placed
    ''' onto the input segments to read their elevation.
    ''' </summary>
    Private Sub SetUpPipeZSec()
        ' The profile is built once per object. Pipe data changed after the first call are not
        ' reflected unless PipeZSecCalculaded is cleared.
        If PipeZSecCalculaded Then Exit Sub
        PipeZSecDict = New Dictionary(Of Integer, List(Of Single))

        For PipeIndex = 1 To NumPipesInFile   'For each pipes
            Dim ZSecList As New List(Of Single)
            Dim BeginElev As Single
            Dim EndElev As Single
            BeginElev = GetPipeInputValue(PipeIndex, PipeInputDataEnum.pipeinputBeginElevFeet)
            EndElev = GetPipeInputValue(PipeIndex, PipeInputDataEnum.pipeinputEndElevFeet)
            Dim NextElev = BeginElev
            Dim PrevElev = BeginElev
            Dim NextX As Single = 0
            Dim PrevX As Single = 0
            Dim SegIndex As Integer = 0
            Dim WantedPipeX As Single = 0
            ' The two end sections are pinned to the stored begin and end elevations, not to
            ' segment data, so the profile always ends exactly on the pipe's end points.
            For SecIndex As Integer = 0 To PipeNumComputeSec(PipeIndex)
                If SecIndex = 0 Then   'Begin elevation
                    ZSecList.Add(BeginElev)
                ElseIf SecIndex = PipeNumComputeSec(PipeIndex) Then
                    ZSecList.Add(EndElev)
                Else    'Any other section
                    ' A pipe with a single segment has no interior points, so its interior
                    ' sections lie on the straight line between the two end elevations.
                    If GetPipeInputValue(PipeIndex, PipeInputDataEnum.pipeinputNumLenSegs) = 1 Then
                        If BeginElev = EndElev Then 'Special case
                            ZSecList.Add(BeginElev)
                        Else
                            ZSecList.Add(CommonNumbers.Interpolate_Y(SecIndex, 0, PipeNumComputeSec(PipeIndex), BeginElev, EndElev))
                        End If

                    Else
                        ' Target distance for this section. For example, a total length of 100
                        ' with 4 sections puts section 1 at 25 and section 2 at 50.
                        WantedPipeX = GetPipeInputValue(PipeIndex, PipeInputDataEnum.pipeinputLenTotFeet) * SecIndex / PipeNumComputeSec(PipeIndex)
                        ' SegIndex, NextX and the two elevations carry over from one section to
                        ' the next. Because the target only grows, the segments are walked forward
                        ' once per pipe. With segments of 30 and 70, target 25 stays in segment 1
                        ' (0 to 30), and target 50 moves on to segment 2 (30 to 100).
                        Do While WantedPipeX > NextX
                            SegIndex += 1
                            PrevX = NextX
                            NextX += GetPipeInputValue(PipeIndex, PipeInputDataEnum.pipeinputSegLens, SegIndex)
                            PrevElev = NextElev
                            NextElev = GetPipeInputValue(PipeIndex, PipeInputDataEnum.pipeinputSegElevs, SegIndex)
                        Loop
                        ZSecList.Add(CommonNumbers.Interpolate_Y(WantedPipeX, PrevX, NextX, PrevElev, NextElev))

                    End If

                End If

            Next
            ' The profile is keyed by the 1-based file pipe index, the same index GetPipeZSecElev
            ' takes.
            PipeZSecDict.Add(PipeIndex, ZSecList)
        Next
        PipeZSecCalculaded = True
    End Sub

    ''' <summary>
    ''' Returns the cached dictionary itself, so any change a caller makes to it also changes what
    ''' GetPipeZSecElev returns later.
    ''' </summary>
    Friend Function GetZSecForAllPipes() As Dictionary(Of Integer, List(Of Single))
        If Not PipeZSecCalculaded Then SetUpPipeZSec()
        Return PipeZSecDict
    End Function

    Friend Function GetPipeZSecElev(FilePipeIndex As Integer, SecNum As Integer) As Single
        If Not PipeZSecCalculaded Then SetUpPipeZSec()
        If PipeZSecDict.ContainsKey(FilePipeIndex) Then
            ' A section number outside 0 through N, or an unknown pipe, gives 0 rather than an
            ' error.
            If SecNum >= 0 And SecNum < PipeZSecDict(FilePipeIndex).Count Then
                Return PipeZSecDict(FilePipeIndex)(SecNum)
            Else
                Return 0
            End If

        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Estimates the liquid surface elevation in a pipe from how full it is by mass. The level is
    ''' placed along the pipe's elevation span.
    ''' </summary>
    Private Function GetLiquidElevation(FilePipeIndex As Integer, LiquidMass As Single, LiquidMassWhenFull As Single) As Single
        ' For example, a liquid mass of 40 with a full mass of 160 gives PercentFull 25.
        Dim PercentFull = 100 * LiquidMass / LiquidMassWhenFull
        Dim FTBegElev, FTEndElev, LiqLevelFT As Single

        FTBegElev = GetPipeInputValue(FilePipeIndex, PipeInputDataEnum.pipeinputBeginElevFeet)
        FTEndElev = GetPipeInputValue(FilePipeIndex, PipeInputDataEnum.pipeinputEndElevFeet)
        ' Above 99.9 percent the pipe counts as full, and the level is the higher of its two end
        ' elevations.
        If PercentFull > 99.9 Then 'Pipe has no air head
            If FTBegElev > FTEndElev Then
                Return FTBegElev
            Else
                Return FTEndElev
            End If
        Else
            ' The interpolation always runs from the lower end at 0 percent to the higher end at
            ' 100 percent, whichever end of the pipe is higher.
            If FTBegElev > FTEndElev Then
                LiqLevelFT = CommonNumbers.Interpolate_Y(PercentFull, 0, 100, FTEndElev, FTBegElev)
            Else
                LiqLevelFT = CommonNumbers.Interpolate_Y(PercentFull, 0, 100, FTBegElev, FTEndElev)
            End If
            Return LiqLevelFT
        End If

    End Function
    ''' <summary>
    ''' Finds the compute section nearest the liquid surface, counted from the pipe's begin end. The
    ''' percentage split is the same as in GetLiquidElevation.
    ''' </summary>
    Private Function GetNearestStationForLiquidLevel(FilePipeIndex As Integer, LiquidMass As Single, LiquidMassWhenFull As Single) As Single
        Dim PercentFull = 100 * LiquidMass / LiquidMassWhenFull
        Dim NearesttStation As Long
        Dim CalcLevel As Single
        Dim FTBegElev, FTEndElev As Single

        FTBegElev = GetPipeInputValue(FilePipeIndex, PipeInputDataEnum.pipeinputBeginElevFeet)
        FTEndElev = GetPipeInputValue(FilePipeIndex, PipeInputDataEnum.pipeinputEndElevFeet)
        ' A full pipe returns the station at its higher end. An empty pipe (below 0.1 percent)
        ' returns the station at its lower end.
        If PercentFull > 99.9 Then 'Pipe has no air head
            If FTBegElev > FTEndElev Then
                Return 0
            Else
                Return PipeNumComputeSec(FilePipeIndex)
            End If
        ElseIf PercentFull < 0.1 Then 'Pipe has no liquid head
            If FTBegElev > FTEndElev Then
                Return PipeNumComputeSec(FilePipeIndex)
            Else
                Return 0
            End If
        Else
            ' For example, 33 percent of 20 sections gives 6.6, which NearLong rounds to station
            ' 7.
            CalcLevel = PercentFull / 100 * PipeNumComputeSec(FilePipeIndex)
            NearesttStation = CommonNumbers.NearLong(CalcLevel)
            ' A nonzero level never reports station 0, which keeps the result off the bottom end.
            If NearesttStation = 0 Then NearesttStation = 1 'minimum of 1 (bottom of pipe)
            ' When the begin end is higher, the liquid fills from the end side, so the station is
            ' counted back from N. In the example above that gives 20 - 7 = 13.
            If FTBegElev > FTEndElev Then  'air pocket is at beginning
                Return PipeNumComputeSec(FilePipeIndex) - NearesttStation
            Else
                Return NearesttStation
            End If
        End If

    End Function

    ''' <summary>
    ''' PipeTagList holds pipe tags separated by colons. Location 1 returns the first tag and
    ''' Location 2 the second. For example, "4:7" gives 4 and 7. Any other Location, or a list too
    ''' short, gives 0. A part that is not a number makes CInt throw.
    ''' </summary>
    Friend Function GetJctUpOrDownPipeTag(FileJctIndex As Integer, Location As Integer) As Integer
        Dim ThePipeArray() As String
        ThePipeArray = JctInputData(FileJctIndex).PipeTagList.Split(":")
        If Location = 1 And ThePipeArray.GetUpperBound(0) >= 0 Then Return CInt(ThePipeArray(0))
        If Location = 2 And ThePipeArray.GetUpperBound(0) >= 1 Then Return CInt(ThePipeArray(1))
        Return 0
    End Function

    ''' <summary>
    ''' Gives the number of special input items stored for each junction type. File version 11 uses
    ''' its own, smaller table. Types not listed give 0.
    ''' </summary>
    Private Function GetNumJctSpecInputItems(JctType As JunctionTypeEnum) As Integer
        If FileVersion = 11 Then
            Select Case JctType
                Case JunctionTypeEnum.PUMP : Return 2
                Case JunctionTypeEnum.SURGE_TANK : Return 1
                Case JunctionTypeEnum.WEIR : Return 2
                Case JunctionTypeEnum.VALVE : Return 1
                Case JunctionTypeEnum.SPRAY : Return 1
                Case Else : Return 0
            End Select
        Else
            Select Case JctType
                Case JunctionTypeEnum.GAS_ACCUMULATOR : Return 4
                Case JunctionTypeEnum.ORIFICE : Return 1
                Case JunctionTypeEnum.PUMP : Return 9
                Case JunctionTypeEnum.RELIEF_VALVE : Return 2
                Case JunctionTypeEnum.SPRAY : Return 1
                Case JunctionTypeEnum.SURGE_TANK : Return 1
                Case JunctionTypeEnum.TANK : Return 1
                Case JunctionTypeEnum.VALVE : Return 1
                Case JunctionTypeEnum.WEIR : Return 2
            End Select
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Returns one item from a junction's colon-separated special data string. DataItemIndex is
    ''' 1-based. For example, "1.5:2.0" with index 2 gives 2.0.
    ''' </summary>
    Friend Function GetJctSpecInputData(FileJctIndex As Integer, DataItemIndex As jctspecinputdataEnum) As Single
        Dim NumCriticalItems As Integer
        ' Junction indices run from 1 to NumJctsInFile. Anything outside that range gives 0.
        If FileJctIndex <= 0 Or FileJctIndex > NumJctsInFile Then Return 0
        NumCriticalItems = GetNumJctSpecInputItems(JctInputData(FileJctIndex).JctType)
        ' The item count only decides whether the type has special data at all. The string's own
        ' length is what limits the index below.
        If NumCriticalItems = 0 Then Return 0
        Dim Datalist() As String
        Dim DataStr As String

        Datalist = JctInputData(FileJctIndex).JctSpecData.Split(":")

        ' An index of 0 or less, or one past the last part of the string, gives 0 instead of
        ' raising an error.
        If DataItemIndex <= 0 Or DataItemIndex - 1 > Datalist.GetUpperBound(0) Then
            Return 0
        Else
            Return CSng(Datalist(DataItemIndex - 1))
        End If
    End Function

    Private Function PipeReynoldsNum_Fathom(FilePipeIndex As Integer, LocalMdot As Single) As Single
        Dim LocalVisc, D, rho As Single
        LocalVisc = GetSingleValue(TransObjTypeEnum.TransObjTypePipe, FilePipeIndex, PipeInternalParameters.PIPE_INTERNAL_VISCOSITY_USED, 0, -1, "None", True, 0)
        D = GetSingleValue(TransObjTypeEnum.TransObjTypePipe, FilePipeIndex, PipeInternalParameters.PIPE_INTERNAL_DIAM, 0, -1, "None", True, 0)
        rho = GetSingleValue(TransObjTypeEnum.TransObjTypePipe, FilePipeIndex, PipeInternalParameters.PIPE_INTERNAL_RHO_INPUT, 0, -1, "None", True, 0)
        PipeReynoldsNum_Fathom = LocalMdot * LocalVisc / (D * rho)

    End Function
    Friend Function GetTimeStepSecondsForData() As Single
        Return DeltaTime
    End Function
    Friend Function GetNumberOfTimeSteps() As Integer
        Return NumTimeSteps

    End Function
    Friend Function GetFrequencyForData() As Integer
        Return Frequency
    End Function
    Friend Function GetStartTimeSecondsForData() As Single
        Return StartTime
    End Function
    Friend Function GetStopTimeSecondsForData() As Single
        Return StopTime
    End Function
    Private Function IsFileComplete() As Boolean

        'Check to see if the last record has been written
        'Primarily used when Arrow is executing and data is available
        Dim DummData As Single
        Dim TempRecNum As Long

        If StartingCostReportRecord = 0 Then

            'File is just being set up
            IsFileComplete = False
        Else

            ' The record just before the cost report block is the last record of the block before
            ' it. If that record can be read, everything before the cost report has been written.
            TempRecNum = StartingCostReportRecord - 1

            Try
                If Not ASCIIFile Then
                    FileGet(OutFileNum, DummData, TempRecNum)
                Else
                    ' ASCII files hold one record per line, so the lines before that record are
                    ' passed over from the start and its line is read.
                    SeekAsciiRecord(TempRecNum)
                    Dim Dumstr = LineInput(OutFileNum)
                End If

                ' Reaching this line means the read did not throw, and that is the only test of
                ' completeness. The value read is thrown away.
                IsFileComplete = True
            Catch ex As Exception
                IsFileComplete = False
            End Try
        End If

    End Function

    Friend Function GetNearestTimeStepInFile(ByRef TimeInSeconds As Single) As Long
        'Return the nearest time step in the file to TimeInSeconds.
        'for example, if the delta time between steps is 10, and the time is 128, then
        'this routine will return 13 (when the first time step is 0).  We want to round the answer
        'to the nearest integer.  For example, a Time of 126 would return 13 also.  No interpolation
        'is performed in this function.
        'If the input time is beyond the limits of the current file, then either
        'zero (less than first time step) or the highest time step in the file (greater that the last time
        'step in the file) is returned
        Dim TempLongVar, TempCalcVar As Long
        If DeltaTime = 0 Then  'Start file case
            Return 0
        End If
        ' With Frequency 1, every step is saved, so the rounded step only needs clamping to the
        ' last step.
        If Frequency = 1 Then
            TempCalcVar = NearLong(((TimeInSeconds - StartTime) / DeltaTime))
            If TempCalcVar > NumTimeSteps Then   ' requested time is beyond maximum in file (just return max time
                TempCalcVar = NumTimeSteps
            End If
        Else
            TempCalcVar = NearLong(((TimeInSeconds - StartTime) / DeltaTime))

            'We don't want just any old time step, we want one that is an even multiple of the frequency
            TempLongVar = NearLong(CDbl((TempCalcVar / Frequency)))
            ' The step is snapped to the nearest multiple of Frequency. For example, DeltaTime 10,
            ' StartTime 0, Frequency 5 and time 128 give step 13. Then 13 / 5 = 2.6 rounds to 3,
            ' which gives step 15.
            TempCalcVar = TempLongVar * Frequency
            ' Rounding up can pass the last saved step. In that case the result drops back one
            ' Frequency, so in the example above, with NumTimeSteps 12, step 15 becomes 10.
            If TempCalcVar > NumTimeSteps Then
                TempCalcVar = TempCalcVar - Frequency
            End If
        End If
        ' A time before StartTime rounds to a negative step, so it is clamped to step 0.
        If TempCalcVar < 0 Then
            TempCalcVar = 0
        End If

        Return TempCalcVar

    End Function

    Friend Sub WriteRunCompleteStatus(StatusVal As Integer, LastValidTimeStep As Integer, LastValidTime As Single)
        'Append this to the end of the RunComplete records to indicate if the run
        'completed normally or not.  This code is compatible for both ASCII and random access
        'binary files.
        'WriteStatus = 1 (RUNCOMPLETE_NORMAL)for normal ending
        '              50 (RUNCOMPLETE_TIMEOUT) for timeout
        '             nn  (RUNCOMPLETE_ERROR) for error termination, error num = nn
        '              52  (RUNCOMPLETE_USERESCAPE) for User Escape
        'LastValidTimeStep (integer) is the last successful time step number that data exists for
        'LastValidTime is (single) is time at which the end occurred at (equal or beyond this)

        NumRunCompleteRecords = 3
        ' NumRunCompleteRecords is set even when nothing is written, so the object still reports
        ' three status records afterwards.
        If Not FileIsOpen Then Exit Sub

        ' The count comes first, followed by the three values. ReadRunCompleteStatus reads them
        ' back in exactly this order.
        WriteRecord(NumRunCompleteRecords)
        WriteRecord(StatusVal)
        WriteRecord(LastValidTimeStep)
        WriteRecord(LastValidTime)

        ' LastRecord is moved to the file position after the appended records.
        LastRecord = Seek(OutFileNum)


    End Sub

    Friend Sub ReadRunCompleteStatus()
        'Read and set RunCompleteStatus if this portion of the file exists

        Dim TempSingle As Single
        Dim TempRec As Long

        TempRec = StartingRunCompleteRecord

        ' StartingRunCompleteRecord is 0 until SetupStartingRecPointers has run, so this also
        ' covers an unset layout.
        If TempRec = 0 Then Exit Sub   'Record does not exist in file

        ' If the count cannot be read, all status fields are reset. NumRunCompleteRecords is then
        ' 0, so the second block is skipped.
        Try
            ReadRecord(TempRec, TempSingle)
            NumRunCompleteRecords = CInt(TempSingle)
            TempRec += 1
        Catch ex As Exception
            NumRunCompleteRecords = 0
            RunCompleteStatus = 0
            RunCompleteFlag = 0
            RunTerminatedTimeStep = 0
            RunTerminatedTime = 0
        End Try

        ' The status, the last valid step and the last valid time are read from the three records
        ' after the count. A failure part way through resets only RunCompleteStatus.
        Try
            If NumRunCompleteRecords >= 1 Then
                ReadRecord(TempRec, TempSingle)
                RunCompleteStatus = CInt(TempSingle)
                RunCompleteFlag = RunCompleteStatus
                TempRec += 1

                ReadRecord(TempRec, TempSingle)
                RunTerminatedTimeStep = CInt(TempSingle)
                TempRec += 1

                ReadRecord(TempRec, TempSingle)
                RunTerminatedTime = TempSingle
            End If
        Catch ex As Exception
            RunCompleteStatus = 0
        End Try

    End Sub

    ''' <summary>
    ''' For each data set, the layout is: NumPointsPerCalculationStep regular records, then one
    ''' total record, then one point count per pipe, then each pipe's points times NumAxPointParams
    ''' values.
    ''' </summary>
    Private Sub BuildAxPointsStartingTable()
        'This builds a sequential list of the starting records for each pipe run for each time step. 
        'In addition, it determines how many axial calculation points each run has at each T.S.
        'This allows us to find the data for a particular pipe run for a given time step  
        Dim NumAxRecList() As Integer = New Integer(NumPipesInFile + 1) {}
        Dim LocalTotalRecs, TempRec, NumberOfDataSetsToUse As Integer
        Dim CurLocalRec As Long = 0
        ' The table is built only once. Later calls keep the first result even if the layout
        ' changes.
        If AxPointTableDone Then Exit Sub
        With Me

            AxPointStartRecListByStep.Clear()
            NumPipeAxPointsByStep.Clear()
            AxPointsTotalRecOffsetForStep.Clear()
            OverallTotalAxPointRecs = 0

            CurLocalRec = StartingTransRecord 'Start thinking at the start of the file where transient data is

            ' For any other application number, NumberOfDataSetsToUse stays 0, so no tables are
            ' built and the axial-point total stays 0.
            Select Case OrigFileAppNum
                Case appNumbers.appNumberArrow
                    NumberOfDataSetsToUse = NumDataSets
                Case appNumbers.appNumberXStream
                    NumberOfDataSetsToUse = 1  'Only one dataset for XStream, Calculation dataset is for RunsInPressurization
            End Select

            For TimeStepIndex As Integer = 1 To NumberOfDataSetsToUse  'For each time step
                Dim TempCurRec As New List(Of Long)
                Dim TempNumPipes As New List(Of Integer)

                AxPointsTotalRecOffsetForStep.Add(OverallTotalAxPointRecs)

                ' The regular results of this data set come before its axial-point block, so they
                ' are skipped first.
                CurLocalRec += NumPointsPerCalculationStep

                ' This total record is used only for the check at the end of the loop.
                ReadRecord(CurLocalRec, LocalTotalRecs)
                CurLocalRec += 1

                TempRec = 0

                'Local totalrecs is for error checking only
                OverallTotalAxPointRecs += 1   'One for time step record
                ' NumAxRecList is used from index 1. The lists built below are 0-based, so pipe N
                ' is stored at position N - 1.
                For PipeIndex As Integer = 1 To NumPipesInFile  'For each pipe run
                    ReadRecord(CurLocalRec, NumAxRecList(PipeIndex))
                    CurLocalRec += 1
                    TempRec += NumAxRecList(PipeIndex)
                Next PipeIndex


                ' Each data set's count is one total record plus one count record per pipe, plus
                ' the point data added next. For example, 2 pipes with 5 and 3 points and 4
                ' parameters add 1 + 2 + 32 = 35 records.
                OverallTotalAxPointRecs += NumPipesInFile
                For PipeIndex As Integer = 1 To NumPipesInFile
                    'For each pipe run
                    TempCurRec.Add(CurLocalRec)
                    TempNumPipes.Add(NumAxRecList(PipeIndex))
                    ' Each pipe's start record is saved before moving past its points times
                    ' parameters records. This is what lets a reader jump straight to one pipe in
                    ' one data set.
                    OverallTotalAxPointRecs += NumAxRecList(PipeIndex) * NumAxPointParams
                    CurLocalRec += NumAxRecList(PipeIndex) * NumAxPointParams

                Next PipeIndex
                AxPointStartRecListByStep.Add(TempCurRec)
                NumPipeAxPointsByStep.Add(TempNumPipes)
                ' A mismatch with the stored total is only printed. The tables are still kept.
                If TempRec <> LocalTotalRecs Then
                    Debug.Print("AxPointError: " & TempRec.ToString & ", " & LocalTotalRecs.ToString & ", " & TimeStepIndex.ToString)
                End If
            Next TimeStepIndex
            AxPointTableDone = True
        End With

    End Sub

    ''' <summary>
    ''' Returns how many axial points a pipe has at a given step. A non-negative localTimeStep is
    ''' used directly. A negative one is replaced by the step nearest Time.
    ''' </summary>
    Friend Function GetNumAxPointsForPipe(PipeIndexInFile As Integer, Optional ByRef Time As Single = 0, Optional localTimeStep As Long = -1) As Integer
        Dim ArrayIndex As Integer
        Dim TimeStep As Long
        Dim LocalTime As Single
        TimeStep = localTimeStep
        If TimeStep > NumTimeSteps Then TimeStep = NumTimeSteps
        If TimeStep < 0 Then TimeStep = GetNearestTimeStepInFile(Time)
        If Frequency > 0 Then
            ' Each list entry is one saved data set, so the step is divided by Frequency. For
            ' example, step 30 with Frequency 10 gives list entry 3.
            ArrayIndex = Int(TimeStep / Frequency)

        Else
            ArrayIndex = 0
        End If
        ' The pipe index is 1-based but the list is 0-based, hence the - 1.
        Return NumPipeAxPointsByStep(ArrayIndex)(PipeIndexInFile - 1)

    End Function

    ''' <summary>
    ''' Reads one axial-point value and converts it to Units unless base units are asked for. A
    ''' closed file, or any error while finding or reading the record, leads to a return of 0.
    ''' </summary>
    Friend Function GetAxPointSingleValue(ByRef Param As PipeInternalParameters,
                                          ByRef FilePipeIndex As Integer,
                                          ByRef AxPoint As Long,
                                          Optional ByRef Time As Single = 0,
                                          Optional ByRef localTimeStep As Long = -1,
                                          Optional ByRef Units As String = "None",
                                          Optional ByRef ReturnInBaseUnits As Boolean = False) As Single
        Dim SingleVar As Single
        Dim Rec As Long
        Dim TimeStep As Long
        If Not FileIsOpen Then

        Else
            Try
                TimeStep = localTimeStep
                If TimeStep > NumTimeSteps Then TimeStep = NumTimeSteps
                ' A negative step is resolved from Time, the same way GetNumAxPointsForPipe does
                ' it, so both functions pick the same data set.
                If TimeStep < 0 Then TimeStep = GetNearestTimeStepInFile(Time)
                Rec = GetAxPointRecord(FilePipeIndex, AxPoint, Param, TimeStep)

                If Not ASCIIFile Then
                    FileGet(OutFileNum, SingleVar, Rec)
                Else
                    ' The ASCII path skips the lines before the record and then parses that line
                    ' as a number. A blank line reads as 0.
                    SeekAsciiRecord(Rec) 'Pass over the lines before the record, then input it and parse it
                    Dim RecLine = LineInput(OutFileNum)
                    If Not String.IsNullOrWhiteSpace(RecLine) Then
                        SingleVar = CSng(RecLine)
                    Else
                        SingleVar = 0.0F
                    End If
                End If
                If ReturnInBaseUnits Then
                    Return SingleVar
                Else
                    Return ConvertValue(CType(-1, TransObjTypeEnum), SingleVar, Units, "None", -1)
                End If

            Catch ex As Exception

            End Try
        End If

    End Function

    ''' <summary>
    ''' Fills TempArray(1 to NumAxPointsInPipe) with one parameter for every axial point of a pipe
    ''' found by its tag. TempArray is filled from index 1, so the caller must size it to hold at
    ''' least NumAxPointsInPipe + 1 entries.
    ''' </summary>
    Friend Sub GetAxPointValuesForPipe(ByRef TempArray() As Single,
                                       Param As PipeInternalParameters,
                                       PipeTag As Integer,
                                       NumAxPointsInPipe As Long,
                                       ByRef localTimeStep As Long,
                                       Units As String,
                                       ConvertUnits As Boolean,
                                       STPDensityToUse As Double, NormalDensityToUse As Double)
        Dim FilePipeIndex As Integer
        Dim Rec As Long
        Dim TimeStep As Long
        TimeStep = localTimeStep
        If TimeStep > NumTimeSteps Then TimeStep = NumTimeSteps
        Dim SingleVar As Single

        FilePipeIndex = GetObjIndexFromTag(TransObjTypeEnum.TransObjTypePipe, PipeTag, 0)
        ' Point 0's record is taken as the base, and point i is read at base - 1 + i. This relies
        ' on the points of one parameter being stored in consecutive records.
        Rec = GetAxPointRecord(FilePipeIndex, 0, Param, TimeStep) - 1

        Dim i As Long
        For i = 1 To NumAxPointsInPipe
            ReadRecord(Rec + i, SingleVar)
            If ConvertUnits Then
                ' Mass flow shown in standard or normal flow units needs the given densities for
                ' conversion. Every other value is converted by its parameter's unit type.
                If Param = PipeInternalParameters.PIPE_INTERNAL_MDOT AndAlso IsStdNormFlow(Units) Then
                    TempArray(i) = SingleVar * Convert_from_lbm_s(Units, -1, CSng(STPDensityToUse), CSng(NormalDensityToUse))
                Else
                    TempArray(i) = ConvertValue(CType(-1, TransObjTypeEnum), SingleVar, Units, "None", ComponentData.PipeInternalParams(Param).UnitType)

                End If
            Else
                TempArray(i) = SingleVar
            End If
        Next i

    End Sub
    ''' <summary>
    ''' Copies each pipe's axial-point count for the data set that contains localTimeStep into
    ''' positions 1 through NumPipesInFile.
    ''' </summary>
    Friend Sub GetNumAxPointsForAllPipes(ByRef LocalAxPointsArray() As Integer, ByRef localTimeStep As Long)
        'Returns the array of points for each pipe in the range from Pipe #1 to max num pipes in file at this time step.
        'LocalAxPointArray is redimensioned (+ 1) in calling routine

        Dim ArrayIndex As Integer
        Dim TimeStep As Long = localTimeStep
        ' The step is mapped to a data set by dividing by Frequency, the same way
        ' GetNumAxPointsForPipe does it. Here the step is used as given, without clamping or
        ' resolving a negative step.
        ArrayIndex = Int(TimeStep / Frequency)

        For i As Integer = 1 To NumPipesInFile
            LocalAxPointsArray(i) = NumPipeAxPointsByStep(ArrayIndex)(i - 1)
        Next

    End Sub

End Class
