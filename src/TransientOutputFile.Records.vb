Partial Friend Class TransientOutputFile

    ''' <summary>
    ''' Record of one value in the file. Static pipe and junction parameters live in the static
    ''' area and cost report parameters after the time steps; everything else is in the block of
    ''' the time step, whose sections follow the order of NumPointsPerCalculationStep (and of
    ''' WriteCurrentOutput). Each section is written parameter by parameter, with every object of
    ''' the section for each parameter. A ParamType of 0 or less gives the first parameter of the
    ''' section, so (type, 1, -1, step) is the start of that section in the step.
    ''' </summary>
    Private Function GetRecord(ByVal ObjectType As TransObjTypeEnum, ByVal ObjectIndexInFile As Integer, ByVal ParamType As Integer,
                               ByVal TimeStep As Long, ByVal ObjectFluidID As Long) As Long
        Dim ObjOffset As Long = ObjectIndexInFile - 1

        ' Areas outside the time step blocks
        Select Case ObjectType
            Case TransObjTypeEnum.TransObjTypePipe
                If ParamType > 0 AndAlso PipeParamRecOrder(ParamType) <= 0 AndAlso PipeParamRecOrderStatic(ParamType) > 0 Then
                    Return StartingStaticRecord + (PipeParamRecOrderStatic(ParamType) - 1) * NumPipesInFile + ObjOffset
                End If
            Case TransObjTypeEnum.TransObjTypeJct
                If ParamType > 0 AndAlso JctParamRecOrder(ParamType) <= 0 AndAlso JctParamRecOrderStatic(ParamType) > 0 Then
                    Return StartingStaticRecord + NumPipesInFile * NumParamsPerPipeStatic + (JctParamRecOrderStatic(ParamType) - 1) * NumJctsInFile + ObjOffset
                End If
            Case TransObjTypeEnum.TransObjTypePipeCostReport
                Return StartingCostReportRecord + (PipeParamRecOrderCostReport(ParamType) - 1) * NumPipesInFile + ObjOffset
            Case TransObjTypeEnum.TransObjTypeJctCostReport
                Return StartingCostReportRecord + NumPipesInFile * NumParamsPerPipeCostReport +
                       (JctParamRecOrderCostReport(ParamType) - 1) * NumJctsInFile + ObjOffset
            Case TransObjTypeEnum.TransObjTypeAddLossCostReport
                Return StartingCostReportRecord + NumPipesInFile * NumParamsPerPipeCostReport + NumJctsInFile * NumParamsPerJctCostReport +
                       (PipeParamRecOrderCostReport(ParamType) - 1) * NumPipesInFile + ObjOffset
        End Select

        ' Start of the block of this time step. Files with water hammer steps keep only the block
        ' of time 0; the others keep one block per stored step, each followed by its axial points.
        Dim DataSet As Long = 0
        If Not ((OrigFileAppNum = appNumbers.appNumberImpulse Or OrigFileAppNum = appNumbers.appNumberXStream) And XTSFlag = 3) Then
            If Frequency > 0 Then DataSet = Int(TimeStep / Frequency)
        End If
        Dim BlockStart As Long = StartingTransRecord + DataSet * NumPointsPerCalculationStep
        If AxPointsTotalRecOffsetForStep IsNot Nothing AndAlso DataSet < AxPointsTotalRecOffsetForStep.Count Then
            BlockStart += AxPointsTotalRecOffsetForStep(DataSet)
        End If

        ' Sections in file order with their sizes
        Dim SectionTypes() As TransObjTypeEnum = {TransObjTypeEnum.TransObjTypePipe, TransObjTypeEnum.TransObjTypeJct, TransObjTypeEnum.TransObjTypePump,
            TransObjTypeEnum.TransObjTypeValve, TransObjTypeEnum.TransObjTypeHex, TransObjTypeEnum.TransObjTypeTank, TransObjTypeEnum.TransObjTypePipeHT,
            TransObjTypeEnum.TransObjTypeVariable, TransObjTypeEnum.TransObjTypeGoal, TransObjTypeEnum.TransObjTypeOptPipe, TransObjTypeEnum.TransObjTypeOptPump,
            TransObjTypeEnum.TransObjTypeOptCV, TransObjTypeEnum.TransObjTypeOptGenJct, TransObjTypeEnum.TransObjTypeSlurry,
            TransObjTypeEnum.TransObjTypeFluidPipeInfo, TransObjTypeEnum.TransObjTypeFluidJctInfo}
        Dim SectionSizes() As Long = {CLng(NumPipesInFile) * NumParamsPerPipe, CLng(NumJctsInFile) * NumParamsPerJct, CLng(NumPumpsInFile) * NumParamsPerPump,
            CLng(NumValvesInFile) * NumParamsPerValve, CLng(NumHexsInFile) * NumParamsPerHex, CLng(NumTanksInFile) * NumParamsPerTank, CLng(NumPipesInFile) * NumParamsPerPipeHT,
            NumGSCVariables, NumGSCGoals, CLng(NumOptPipesInFile) * NumParamsPerOptPipe, CLng(NumOptPumpsInFile) * NumParamsPerOptPump,
            CLng(NumOptCVsInFile) * NumParamsPerOptCV, CLng(NumOptGenJctsInFile) * NumParamsPerOptGenJct, CLng(NumPipesInFile) * NumParamsPerSlurry,
            CLng(NumPipesInFile) * NumPureFluidsInFile * NumFluidPramsPerPipe, CLng(NumJctsInFile) * NumPureFluidsInFile * NumFluidPramsPerJct}
        Dim SectionStart As Long = BlockStart
        For Section As Integer = 0 To SectionTypes.Length - 1
            If SectionTypes(Section) = ObjectType Then Exit For
            SectionStart += SectionSizes(Section)
        Next Section

        ' Position of the parameter in its section (1-based) and the object count per parameter
        Dim ParamPos As Integer = 0
        Dim NumObjs As Long = 0
        Select Case ObjectType
            Case TransObjTypeEnum.TransObjTypeVariable
                Return SectionStart + GSCVariableParamRecOrder(ObjectIndexInFile) - 1
            Case TransObjTypeEnum.TransObjTypeGoal
                Return SectionStart + GSCGoalParamRecOrder(ObjectIndexInFile) - 1
            Case TransObjTypeEnum.TransObjTypeFluidPipeInfo, TransObjTypeEnum.TransObjTypeFluidJctInfo
                ' Values nest by parameter, then fluid, then object.
                Dim FluidParamIDs() As Integer = FluidPipeParamID
                Dim NumFluidParams As Integer = NumFluidPramsPerPipe
                NumObjs = NumPipesInFile
                If ObjectType = TransObjTypeEnum.TransObjTypeFluidJctInfo Then
                    FluidParamIDs = FluidJctParamID
                    NumFluidParams = NumFluidPramsPerJct
                    NumObjs = NumJctsInFile
                End If
                Dim FluidPos As Integer = 1
                For i As Integer = 1 To NumFluidParams
                    If FluidParamIDs(i) = ParamType Then ParamPos = i : Exit For
                Next i
                For k As Integer = 1 To NumPureFluidsInFile
                    If PureFluidID(k) = ObjectFluidID Then FluidPos = k : Exit For
                Next k
                If ParamPos < 1 Then ParamPos = 1
                Return SectionStart + ((ParamPos - 1) * CLng(NumPureFluidsInFile) + (FluidPos - 1)) * NumObjs + ObjOffset
            Case TransObjTypeEnum.TransObjTypePipe
                NumObjs = NumPipesInFile : If ParamType > 0 Then ParamPos = PipeParamRecOrder(ParamType)
            Case TransObjTypeEnum.TransObjTypeJct
                NumObjs = NumJctsInFile : If ParamType > 0 Then ParamPos = JctParamRecOrder(ParamType)
            Case TransObjTypeEnum.TransObjTypePump
                NumObjs = NumPumpsInFile : If ParamType > 0 Then ParamPos = PumpParamRecOrder(ParamType)
            Case TransObjTypeEnum.TransObjTypeValve
                NumObjs = NumValvesInFile : If ParamType > 0 Then ParamPos = ValveParamRecOrder(ParamType)
            Case TransObjTypeEnum.TransObjTypeHex
                NumObjs = NumHexsInFile : If ParamType > 0 Then ParamPos = HexParamRecOrder(ParamType)
            Case TransObjTypeEnum.TransObjTypeTank
                NumObjs = NumTanksInFile : If ParamType > 0 Then ParamPos = TankParamRecOrder(ParamType)
            Case TransObjTypeEnum.TransObjTypePipeHT
                NumObjs = NumPipesInFile : If ParamType > 0 Then ParamPos = PipeHTParamRecOrder(ParamType)
            Case TransObjTypeEnum.TransObjTypeOptPipe
                NumObjs = NumOptPipesInFile : If ParamType > 0 Then ParamPos = OptPipeParamRecOrder(ParamType)
            Case TransObjTypeEnum.TransObjTypeOptPump
                NumObjs = NumOptPumpsInFile : If ParamType > 0 Then ParamPos = OptPumpParamRecOrder(ParamType)
            Case TransObjTypeEnum.TransObjTypeOptCV
                NumObjs = NumOptCVsInFile : If ParamType > 0 Then ParamPos = OptCVParamRecOrder(ParamType)
            Case TransObjTypeEnum.TransObjTypeOptGenJct
                NumObjs = NumOptGenJctsInFile : If ParamType > 0 Then ParamPos = OptGenJctParamRecOrder(ParamType)
            Case TransObjTypeEnum.TransObjTypeSlurry
                NumObjs = NumPipesInFile : If ParamType > 0 Then ParamPos = SlurryParamRecOrder(ParamType)
        End Select
        If ParamPos < 1 Then ParamPos = 1

        Return SectionStart + (ParamPos - 1) * NumObjs + ObjOffset
    End Function

    ''' <summary>
    ''' Record of one axial point value. Each pipe's axial values of a stored step are written
    ''' parameter by parameter (PipeInternalParameters from 1), with all of the pipe's points
    ''' (from 0) for each parameter; BuildAxPointsStartingTable holds where each pipe starts.
    ''' </summary>
    Private Function GetAxPointRecord(ByVal FilePipeIndex As Integer, ByVal AxPoint As Long, ByVal Param As PipeInternalParameters, ByVal TimeStep As Long) As Long
        Dim DataSet As Integer = 0
        If Frequency > 0 Then DataSet = CInt(Int(TimeStep / Frequency))
        Dim PipeStart As Long = AxPointStartRecListByStep(DataSet)(FilePipeIndex - 1)
        Dim NumPoints As Long = NumPipeAxPointsByStep(DataSet)(FilePipeIndex - 1)
        Return PipeStart + (CLng(Param) - 1) * NumPoints + AxPoint
    End Function

    ''' <summary>
    ''' Record of a water hammer value: ParamIndex (from 0) of output section SectionNum (from 1)
    ''' of a pipe, or of a junction when IsJunction is set (SectionNum is then not used). Each
    ''' stored step holds NumPointsPerTransWHStep records followed by its gas bubble block; a
    ''' section's values are consecutive. A TimeStep below 0 takes the step nearest to Time.
    ''' </summary>
    Private Function GetTransWHRecord(ByVal ObjectIndexInFile As Integer, ByVal SectionNum As Long, ByVal ParamIndex As Integer, ByVal TimeStep As Long,
                                      ByVal Time As Single, ByVal IsJunction As Boolean) As Long
        If TimeStep < 0 Then TimeStep = GetNearestTimeStepInFile(Time)
        Dim DataSet As Integer = 0
        If Frequency > 0 Then DataSet = CInt(Int(TimeStep / Frequency))
        Dim StepStart As Long = StartingTransWHRecord + CLng(DataSet) * NumPointsPerTransWHStep
        If GasBubTotalRecOffsetForStep IsNot Nothing AndAlso DataSet < GasBubTotalRecOffsetForStep.Count Then
            StepStart += GasBubTotalRecOffsetForStep(DataSet)
        End If

        If IsJunction Then
            Return StepStart + JctStartRec(ObjectIndexInFile) + ParamIndex
        End If

        ' The pipe's records end where the next pipe, the first junction or the force data start.
        Dim PipeEnd As Long
        If ObjectIndexInFile < NumPipesInFile Then
            PipeEnd = PipeStartRec(ObjectIndexInFile + 1)
        ElseIf NumJctsInFile > 0 Then
            PipeEnd = JctStartRec(1)
        Else
            PipeEnd = ForcePartOffset
        End If
        Dim PipeRecs As Long = PipeEnd - PipeStartRec(ObjectIndexInFile)
        If PipeOutputSupportsPartiallyFull <> 0 Then PipeRecs -= 1
        Dim RecsPerSection As Long = 0
        If PipeNumOutputSections(ObjectIndexInFile) > 0 Then RecsPerSection = PipeRecs \ PipeNumOutputSections(ObjectIndexInFile)

        Return StepStart + PipeStartRec(ObjectIndexInFile) + (SectionNum - 1) * RecsPerSection + ParamIndex
    End Function

    ''' <summary>
    ''' Writes the tag sections that ReadObjectTagsAndIDs reads back, in the same order: pipes,
    ''' junctions, pumps, valves, heat exchangers, tanks, applied GSC variables and goals, then
    ''' sized pipes. It fills the tag tables and the object index lists used when each step is
    ''' written, and sets StartingPipeInputRecord past the tags.
    ''' </summary>
    Private Sub SetupAndWriteObjectTagsAndIDs()
        Dim i As Integer
        Dim Count As Integer

        PipeTagTable = New Dictionary(Of Integer, Integer)
        PipeIndexTable = New Dictionary(Of Integer, Integer)
        For i = 1 To NumPipesInFile
            WriteRecord(CSng(PipeObj(i).Number))
            PipeTagTable(PipeObj(i).Number) = i
            PipeIndexTable(i) = PipeObj(i).Number
        Next i

        JctTagTable = New Dictionary(Of Integer, Integer)
        JctIndexTable = New Dictionary(Of Integer, Integer)
        For i = 1 To NumJctsInFile
            WriteRecord(CSng(JctObj(i).Number))
            JctTagTable(JctObj(i).Number) = i
            JctIndexTable(i) = JctObj(i).Number
        Next i

        ' Pumps, valves, heat exchangers and tanks are listed in junction order.
        PumpTagTable = New Dictionary(Of Integer, Integer)
        ReDim PumpObjIndex(NumPumpsInFile)
        Count = 0
        For i = 1 To MaxJctIndex
            If Count < NumPumpsInFile AndAlso JctObj(i).JctType = JunctionTypeEnum.PUMP Then
                Count += 1
                PumpObjIndex(Count) = i
                WriteRecord(CSng(JctObj(i).Number))
                PumpTagTable(JctObj(i).Number) = Count
            End If
        Next i

        ' A rupture item fills two valve places with the same tag; the second is keyed by the
        ' negated tag, as on reading.
        ValveTagTable = New Dictionary(Of Integer, Integer)
        ReDim ValveObjIndex(NumValvesInFile)
        Count = 0
        For i = 1 To MaxJctIndex
            Dim Places As Integer = 0
            Select Case JctObj(i).JctType
                Case JunctionTypeEnum.VALVE, JunctionTypeEnum.CONTROL_VALVE, JunctionTypeEnum.CHECK_VALVE, JunctionTypeEnum.SCREEN_LOSS
                    Places = 1
                Case JunctionTypeEnum.RuptureDisk
                    Places = 2
            End Select
            For Place As Integer = 1 To Places
                If Count < NumValvesInFile Then
                    Count += 1
                    ValveObjIndex(Count) = i
                    WriteRecord(CSng(JctObj(i).Number))
                    If ValveTagTable.ContainsKey(JctObj(i).Number) Then
                        ValveTagTable(0 - JctObj(i).Number) = Count
                    Else
                        ValveTagTable(JctObj(i).Number) = Count
                    End If
                End If
            Next Place
        Next i

        HexTagTable = New Dictionary(Of Integer, Integer)
        ReDim HexObjIndex(NumHexsInFile)
        Count = 0
        For i = 1 To MaxJctIndex
            If Count < NumHexsInFile AndAlso JctObj(i).JctType = JunctionTypeEnum.HEAT_EXCH Then
                Count += 1
                HexObjIndex(Count) = i
                WriteRecord(CSng(JctObj(i).Number))
                HexTagTable(JctObj(i).Number) = Count
            End If
        Next i

        TankTagTable = New Dictionary(Of Integer, Integer)
        ReDim TankObjIndex(NumTanksInFile)
        Count = 0
        For i = 1 To MaxJctIndex
            If Count < NumTanksInFile AndAlso JctObj(i).JctType = JunctionTypeEnum.TANK Then
                Count += 1
                TankObjIndex(Count) = i
                WriteRecord(CSng(JctObj(i).Number))
                TankTagTable(JctObj(i).Number) = Count
            End If
        Next i

        ' Only applied variables and goals are counted in NumGSCVariables and NumGSCGoals.
        ReDim GSCVariableTags(NumGSCVariables)
        ReDim GSCVariableParamRecOrder(GSCManager.NumVariables)
        Count = 0
        If NumGSCVariables > 0 Then
            For i = 1 To GSCManager.NumVariables
                If GSCManager.VariableObj(i).Apply Then
                    Count += 1
                    GSCVariableTags(Count) = GSCManager.VariableObj(i).VariableID
                    GSCVariableParamRecOrder(i) = Count
                    WriteRecord(CSng(GSCVariableTags(Count)))
                End If
            Next i
        End If
        ReDim GSCGoalTags(NumGSCGoals)
        ReDim GSCGoalParamRecOrder(GSCManager.NumGoals)
        Count = 0
        If NumGSCGoals > 0 Then
            For i = 1 To GSCManager.NumGoals
                If GSCManager.GoalObj(i).Apply Then
                    Count += 1
                    GSCGoalTags(Count) = GSCManager.GoalObj(i).GoalID
                    GSCGoalParamRecOrder(i) = Count
                    WriteRecord(CSng(GSCGoalTags(Count)))
                End If
            Next i
        End If

        ' Sized pipes are the discrete or dependent ones, as counted in SetupOutputOrder.
        OptPipeTagTable = New Hashtable
        ReDim OptPipeObjIndex(NumOptPipesInFile)
        Count = 0
        For i = 1 To MaxPipeIndex
            If Count < NumOptPipesInFile AndAlso PipeObj(i).IsPipeDiscreteOrDependent Then
                Count += 1
                OptPipeObjIndex(Count) = i
                WriteRecord(CSng(PipeObj(i).Number))
                OptPipeTagTable(PipeObj(i).Number) = Count
            End If
        Next i

        StartingPipeInputRecord = StartingSumTagRecord + NumPipesInFile + NumJctsInFile + NumPumpsInFile +
                                  NumValvesInFile + NumHexsInFile + NumTanksInFile + NumGSCVariables +
                                  NumGSCGoals + NumOptPipesInFile + NumOptPumpsInFile + NumOptCVsInFile +
                                  NumOptGenJctsInFile
    End Sub

End Class
