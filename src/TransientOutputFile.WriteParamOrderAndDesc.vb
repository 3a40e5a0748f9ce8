' Writes the header and description sections of a transient output file, and computes the starting
' record of each later section so that readers and later writers can find the data. Every value is
' written as a Single, either with FilePut in binary mode or with PrintLine one per line in ASCII
' mode. WriteOutputParamOrder writes which parameter occupies each output slot for every category,
' then the fluid IDs, and sets StartingSumTagRecord. SetupAndWriteTransWHDesc writes the section
' layout for each pipe and the counts for each junction, fills the per-pipe and per-junction
' offset arrays, and sets NumPointsPerTransWHStep, NumWHSummaryRecPerPipe and
' StartingStaticRecord. WriteStaticArea reads those values to write the static block and to chain
' the starting records of the transient, water hammer summary, design alert, force set and cost
' report sections.
Partial Friend Class TransientOutputFile

    ''' <summary>
    ''' Each order table maps a parameter number to its output slot, with 0 meaning the parameter is
    ''' not output. The method inverts each table so that slot s holds the parameter number, then
    ''' writes the slots in order. For example, PipeParamRecOrder(5)=1 and PipeParamRecOrder(12)=2
    ''' give ParamRecArray(1)=5 and ParamRecArray(2)=12, so 5 and then 12 are written.
    ''' </summary>
    Private Sub WriteOutputParamOrder()

        ' In EXE_Mode a runtime error skips the failing statement and execution continues, so a
        ' bad slot index leaves a gap instead of stopping the write.
        If EXE_Mode Then On Error Resume Next

        'PipeParamRecOrder
        Dim ParamRecArray(198) As Integer

        ' Slot 0 is never filled because the tables are only read when their value is above 0. A
        ' slot value larger than the array bound raises an error.
        Dim i As Integer
        For i = 1 To 198
            If PipeParamRecOrder(i) > 0 Then
                ' A slot that already holds a nonzero value means two parameters claim the same
                ' slot. WriteLog is called and the later parameter number replaces the earlier
                ' one.
                If ParamRecArray(PipeParamRecOrder(i)) <> 0 Then WriteLog()
                ParamRecArray(PipeParamRecOrder(i)) = i
            End If
        Next i

        ' Only slots 1 to NumParamsPerPipe are written. A slot in that range that no parameter
        ' claimed is written as 0.
        For i = 1 To NumParamsPerPipe
            ' The binary and ASCII branches write the same values in the same order. Only the
            ' encoding differs, and this holds for every write below.
            If Not (ASCIIFile) Then
                FilePut(OutFileNum, CSng(ParamRecArray(i)))
            Else
                PrintLine(OutFileNum, CSng(ParamRecArray(i)))
            End If
        Next i


        'PipeParamRecOrderStatic
        ReDim ParamRecArray(198)

        For i = 1 To 198
            If PipeParamRecOrderStatic(i) > 0 Then
                If ParamRecArray(PipeParamRecOrderStatic(i)) <> 0 Then WriteLog()
                ParamRecArray(PipeParamRecOrderStatic(i)) = i
            End If
        Next i

        For i = 1 To NumParamsPerPipeStatic
            If Not (ASCIIFile) Then
                FilePut(OutFileNum, CSng(ParamRecArray(i)))
            Else
                PrintLine(OutFileNum, CSng(ParamRecArray(i)))
            End If
        Next i


        'JctParamRecOrder
        ReDim ParamRecArray(70)

        For i = 1 To 70
            If JctParamRecOrder(i) > 0 Then
                If ParamRecArray(JctParamRecOrder(i)) <> 0 Then WriteLog()
                ParamRecArray(JctParamRecOrder(i)) = i
            End If
        Next i

        For i = 1 To NumParamsPerJct
            If Not (ASCIIFile) Then
                FilePut(OutFileNum, CSng(ParamRecArray(i)))
            Else
                PrintLine(OutFileNum, CSng(ParamRecArray(i)))
            End If
        Next i

        'JctParamRecOrderStatic
        ReDim ParamRecArray(70)


        For i = 1 To 70
            If JctParamRecOrderStatic(i) > 0 Then
                If ParamRecArray(JctParamRecOrderStatic(i)) <> 0 Then WriteLog()
                ParamRecArray(JctParamRecOrderStatic(i)) = i
            End If
        Next i

        For i = 1 To NumParamsPerJctStatic
            If Not (ASCIIFile) Then
                FilePut(OutFileNum, CSng(ParamRecArray(i)))
            Else
                PrintLine(OutFileNum, CSng(ParamRecArray(i)))
            End If
        Next i


        'PumpParamRecOrder
        ReDim ParamRecArray(55)

        For i = 1 To 55
            If PumpParamRecOrder(i) > 0 Then
                If ParamRecArray(PumpParamRecOrder(i)) <> 0 Then WriteLog()
                ParamRecArray(PumpParamRecOrder(i)) = i
            End If
        Next i

        For i = 1 To NumParamsPerPump
            If Not (ASCIIFile) Then
                FilePut(OutFileNum, CSng(ParamRecArray(i)))
            Else
                PrintLine(OutFileNum, CSng(ParamRecArray(i)))
            End If
        Next i

        'ValveParamRecOrder
        ReDim ParamRecArray(31)

        For i = 1 To 31
            If ValveParamRecOrder(i) > 0 Then
                If ParamRecArray(ValveParamRecOrder(i)) <> 0 Then WriteLog()
                ParamRecArray(ValveParamRecOrder(i)) = i
            End If
        Next i

        For i = 1 To NumParamsPerValve
            If Not (ASCIIFile) Then
                FilePut(OutFileNum, CSng(ParamRecArray(i)))
            Else
                PrintLine(OutFileNum, CSng(ParamRecArray(i)))
            End If
        Next i

        'HexParamRecOrder
        ReDim ParamRecArray(25)

        For i = 1 To 25
            If HexParamRecOrder(i) > 0 Then
                If ParamRecArray(HexParamRecOrder(i)) <> 0 Then WriteLog()
                ParamRecArray(HexParamRecOrder(i)) = i
            End If
        Next i

        For i = 1 To NumParamsPerHex
            If Not (ASCIIFile) Then
                FilePut(OutFileNum, CSng(ParamRecArray(i)))
            Else
                PrintLine(OutFileNum, CSng(ParamRecArray(i)))
            End If
        Next i

        'TankParamRecOrder
        ReDim ParamRecArray(16)

        For i = 1 To 16
            If TankParamRecOrder(i) > 0 Then
                If ParamRecArray(TankParamRecOrder(i)) <> 0 Then WriteLog()
                ParamRecArray(TankParamRecOrder(i)) = i
            End If
        Next i

        For i = 1 To NumParamsPerTank
            If Not (ASCIIFile) Then
                FilePut(OutFileNum, CSng(ParamRecArray(i)))
            Else
                PrintLine(OutFileNum, CSng(ParamRecArray(i)))
            End If
        Next i

        'PipeHTParamRecOrder
        ReDim ParamRecArray(30)

        For i = 1 To 30
            If PipeHTParamRecOrder(i) > 0 Then
                If ParamRecArray(PipeHTParamRecOrder(i)) <> 0 Then WriteLog()
                ParamRecArray(PipeHTParamRecOrder(i)) = i
            End If
        Next i

        For i = 1 To NumParamsPerPipeHT
            If Not (ASCIIFile) Then
                FilePut(OutFileNum, CSng(ParamRecArray(i)))
            Else
                PrintLine(OutFileNum, CSng(ParamRecArray(i)))
            End If
        Next i

        'OptPipeParamRecOrder
        If IsAutomatedSizingUsedAny() Then
            ReDim ParamRecArray(19)

            For i = 1 To 19
                If OptPipeParamRecOrder(i) > 0 Then
                    If ParamRecArray(OptPipeParamRecOrder(i)) <> 0 Then WriteLog()
                    ParamRecArray(OptPipeParamRecOrder(i)) = i
                End If
            Next i

            For i = 1 To NumParamsPerOptPipe
                If Not (ASCIIFile) Then
                    FilePut(OutFileNum, CSng(ParamRecArray(i)))
                Else
                    PrintLine(OutFileNum, CSng(ParamRecArray(i)))
                End If
            Next i
        End If

        'SlurryParamRecOrder
        If SlurryMode() = slurrymodeEnum.slurrymodeSettling Then
            ReDim ParamRecArray(90)

            For i = 1 To 90
                If SlurryParamRecOrder(i) > 0 Then
                    If ParamRecArray(SlurryParamRecOrder(i)) <> 0 Then WriteLog()
                    ParamRecArray(SlurryParamRecOrder(i)) = i
                End If
            Next i

            For i = 1 To NumParamsPerSlurry
                If Not (ASCIIFile) Then
                    FilePut(OutFileNum, CSng(ParamRecArray(i)))
                Else
                    PrintLine(OutFileNum, CSng(ParamRecArray(i)))
                End If
            Next i
        End If

        'Def Fluid Source
        'Fluid Ids
        Dim IDString As String
        Dim IDGas As String
        Dim IDSpecial As String

        ' With no pure fluids, this whole block is skipped, including the pipe and junction fluid
        ' parameter IDs.
        If NumPureFluidsInFile > 0 Then
            ' The library source writes one value per fluid. The refrigerant source splits each ID
            ' and writes three values per fluid. Any other source writes no IDs but still writes
            ' the fluid parameter IDs.
            If FileFluidSource = FluidDataSource.Library Then
                For i = 1 To NumPureFluidsInFile
                    If Not (ASCIIFile) Then
                        FilePut(OutFileNum, CSng(PureFluidID(i)))
                    Else
                        PrintLine(OutFileNum, CSng(PureFluidID(i)))
                    End If
                Next i
            ElseIf FileFluidSource = FluidDataSource.Refrigerants Then
                For i = 1 To NumPureFluidsInFile
                    SplitFluidIRToStrings(PureFluidID(i), IDString, IDGas, IDSpecial)
                    If Not (ASCIIFile) Then
                        FilePut(OutFileNum, CSng(IDString))
                        FilePut(OutFileNum, CSng(IDGas))
                        FilePut(OutFileNum, CSng(IDSpecial))
                    Else
                        PrintLine(OutFileNum, CSng(IDString))
                        PrintLine(OutFileNum, CSng(IDGas))
                        PrintLine(OutFileNum, CSng(IDSpecial))
                    End If
                Next i
            End If

            'FluidPipeParamID
            For i = 1 To NumFluidPramsPerPipe
                If Not (ASCIIFile) Then
                    FilePut(OutFileNum, CSng(FluidPipeParamID(i)))
                Else
                    PrintLine(OutFileNum, CSng(FluidPipeParamID(i)))
                End If
            Next i

            'FluidJctParamID
            For i = 1 To NumFluidPramsPerJct
                If Not (ASCIIFile) Then
                    FilePut(OutFileNum, CSng(FluidJctParamID(i)))
                Else
                    PrintLine(OutFileNum, CSng(FluidJctParamID(i)))
                End If
            Next i
        End If

        'Cost Report (Pipe)
        ReDim ParamRecArray(14)

        For i = 1 To 14
            If PipeParamRecOrderCostReport(i) > 0 Then
                If ParamRecArray(PipeParamRecOrderCostReport(i)) <> 0 Then WriteLog()
                ParamRecArray(PipeParamRecOrderCostReport(i)) = i
            End If
        Next i

        For i = 1 To NumParamsPerPipeCostReport
            If Not (ASCIIFile) Then
                FilePut(OutFileNum, CSng(ParamRecArray(i)))
            Else
                PrintLine(OutFileNum, CSng(ParamRecArray(i)))
            End If
        Next i

        'Cost Report (Jct)
        ReDim ParamRecArray(14)

        For i = 1 To 14
            If JctParamRecOrderCostReport(i) > 0 Then
                If ParamRecArray(JctParamRecOrderCostReport(i)) <> 0 Then WriteLog()
                ParamRecArray(JctParamRecOrderCostReport(i)) = i
            End If
        Next i

        For i = 1 To NumParamsPerJctCostReport
            If Not (ASCIIFile) Then
                FilePut(OutFileNum, CSng(ParamRecArray(i)))
            Else
                PrintLine(OutFileNum, CSng(ParamRecArray(i)))
            End If
        Next i
        '-------------------------------------------------------


        StartingSumTagRecord = NumGeneralHeaderLines + NumParamsPerPipe + NumParamsPerPipeStatic + NumParamsPerJct + NumParamsPerJctStatic +
                               NumParamsPerPump + NumParamsPerValve + NumParamsPerHex + NumParamsPerTank + NumParamsPerPipeHT +
                               NumParamsPerOptPipe + NumParamsPerOptPump + NumParamsPerOptCV + NumParamsPerOptGenJct + NumParamsPerSlurry +
                               NumPureFluidsInFile * PureFluidIDSplitCount + NumFluidPramsPerPipe + NumFluidPramsPerJct +
                               NumParamsPerPipeCostReport + NumParamsPerJctCostReport + 1

    End Sub

    ''' <summary>
    ''' For each pipe parameter that has a static slot, the values for all pipes are fetched at once
    ''' and written one per pipe, and junction parameters follow in the same way. Parameters are
    ''' written in ascending parameter number, not in slot order. The method then derives the
    ''' starting records of the sections that come after the static block.
    ''' </summary>
    Private Sub WriteStaticArea()
        If EXE_Mode Then On Error Resume Next

        Dim NumStaticRecs As Integer = 0
        Dim FoundCount As Integer

        Dim k As Integer
        Dim i As Integer
        Dim OutVal As Double()
        ' Indices 1 to NumPipesInFile hold one value per pipe. Index 0 is not written.
        ReDim OutVal(NumPipesInFile)
        Dim tempParam As OutputParameter
        FoundCount = 0
        For k = 1 To 198
            tempParam = PipeOutputParams(k)
            If PipeParamRecOrderStatic(k) > 0 Then
                FoundCount = FoundCount + 1
                NumStaticRecs = NumStaticRecs + NumPipesInFile
                GetPipeOutputVars(OutVal, k, "", 0, False, False, -1, False)
                For i = 1 To NumPipesInFile
                    If Not (ASCIIFile) Then
                        FilePut(OutFileNum, CSng(OutVal(i)))
                    Else
                        PrintLine(OutFileNum, CSng(OutVal(i)))
                    End If
                Next i
            End If
            tempParam = Nothing
        Next k
        ' The found count must match the count already written in the header, or the offsets
        ' computed below no longer match the data. A mismatch only calls WriteLog, and the method
        ' continues.
        If Not (FoundCount = NumParamsPerPipeStatic) Then WriteLog()

        ' ReDim both resizes the array to the junction count and clears the pipe values.
        ReDim OutVal(NumJctsInFile)
        FoundCount = 0
        For k = 1 To 70
            Dim tempJctOutputParam As OutputParameter
            tempJctOutputParam = JctOutputParams(k)
            If JctParamRecOrderStatic(k) > 0 Then
                FoundCount = FoundCount + 1
                NumStaticRecs = NumStaticRecs + NumJctsInFile
                GetJctOutputVars(OutVal, k, "", 0, False, -1, False, 3, True)
                For i = 1 To NumJctsInFile
                    If Not (ASCIIFile) Then
                        FilePut(OutFileNum, CSng(OutVal(i)))
                    Else
                        PrintLine(OutFileNum, CSng(OutVal(i)))
                    End If
                Next i
            End If
            tempJctOutputParam = Nothing
        Next k
        If Not (FoundCount = NumParamsPerJctStatic) Then WriteLog()


        ' Transient data starts right after the static block. For example, StartingStaticRecord
        ' 100, 10 pipes with 3 static parameters each and 5 junctions with 2 each give
        ' 100+30+10=140.
        StartingTransRecord = StartingStaticRecord + NumPipesInFile * NumParamsPerPipeStatic + NumJctsInFile * NumParamsPerJctStatic
        ' The water hammer layout is used only for the Impulse or XStream application with XTSFlag
        ' 3. Every other case uses the simpler chain in the Else branch.
        If (OrigFileAppNum = appNumbers.appNumberImpulse Or OrigFileAppNum = appNumbers.appNumberXStream) And XTSFlag = 3 Then
            ' One calculation step block comes before the first water hammer step.
            StartingTransWHRecord = StartingTransRecord + NumPointsPerCalculationStep

            Dim TotNumPipeSections As Integer
            ' Stored steps equal Int(NumTimeSteps/Frequency)+1, which counts the initial step. For
            ' example, 100 time steps at Frequency 10 store 11 steps, each NumPointsPerTransWHStep
            ' records long.
            StartingWHSummaryRecord = StartingTransWHRecord + (Int(NumTimeSteps / CDbl(Frequency)) + 1) * NumPointsPerTransWHStep
            StartingWHSummaryRecord += OverallTotalGasBubbleRecs

            TotNumPipeSections = 0
            For i = 1 To NumPipesInFile
                ' Each pipe has one more summary point than it has compute sections. For example,
                ' 4 sections at 16 records per point take 80 records.
                TotNumPipeSections += (PipeNumComputeSec(i) + 1) * NumWHSummaryRecPerPipe
            Next i
            ' Each section begins where the previous one ends: summary, then design alerts, then
            ' force set extremes, then cost report.
            StartingDesignAlertRecord = StartingWHSummaryRecord + TotNumPipeSections
            StartingForceSetMaxMinRecord = StartingDesignAlertRecord + TotalNumDARecords
            StartingCostReportRecord = StartingForceSetMaxMinRecord + NumForceSets * NumParmsPerForceSet
        Else
            ' With no time steps, a single calculation step is reserved before the cost report.
            If NumTimeSteps > 0 Then
                StartingCostReportRecord = StartingTransRecord + (Int(NumTimeSteps / CDbl(Frequency)) + 1) * NumPointsPerCalculationStep

            Else
                StartingCostReportRecord = StartingTransRecord + NumPointsPerCalculationStep
            End If
            ' Setting both starts equal to the cost report start gives the design alert and force
            ' set sections zero length in this layout.
            StartingDesignAlertRecord = StartingCostReportRecord
            StartingForceSetMaxMinRecord = StartingCostReportRecord
        End If
    End Sub

    ''' <summary>
    ''' Writes the description of each pipe and junction for the water hammer steps. While writing,
    ''' it accumulates per-step offsets, so PipeStartRec and JctStartRec give each element's first
    ''' record within one step and PipeWHSumStartRec gives each pipe's first summary record.
    ''' WriteStaticArea relies on the totals this method leaves.
    ''' </summary>
    Private Sub SetupAndWriteTransWHDesc()

        Dim Recs As Integer
        ' The running total accumulates across the pipe, junction and force loops below, so it
        ' must start at zero.
        NumPointsPerTransWHStep = 0

        Dim i As Integer
        Dim j As Integer
        Dim OutputLoc As Long


        OutputLoc = 0
        ReDim PipeStartRec(NumPipesInFile)
        ReDim JctStartRec(NumJctsInFile)
        ReDim PipeWHSumStartRec(NumPipesInFile)
        ReDim PipeNumComputeSec(NumPipesInFile)
        ReDim PipeTransWHOutType(NumPipesInFile)
        ReDim PipeNumOutputSections(NumPipesInFile)
        ReDim PipeSecNums(NumPipesInFile, 5)
        ReDim PipeNumRadialTemps(NumPipesInFile)
        ReDim JctNumTransWHParams(NumJctsInFile)

        Dim NumParamsPipeGeneral As Integer

        ' Three descriptors are written per pipe in the first loop. The same count is used when
        ' computing StartingStaticRecord.
        Dim NumPipeDescParams As Integer = 3

        ' Without cavitation, two general values are stored per output section. With cavitation,
        ' five are stored. The Write flags chosen here also size the summary records further down.
        If CavitationModelUsed = cavitationModelEnum.cavitationModelNone Then
            WritePressure = True
            WriteFlowUp = True
            WriteFlowDown = False
            WriteVaporVolume = False
            NumParamsPipeGeneral = 2
            WriteReynoldNumUp = True
            WriteReynoldNumDown = False
        Else
            WritePressure = True
            WriteFlowUp = True
            WriteFlowDown = True
            WriteVaporVolume = True
            NumParamsPipeGeneral = 5
            WriteReynoldNumUp = True
            WriteReynoldNumDown = True
        End If

        ' SSLFlag 2 adds three general values per output section and eight summary records per
        ' point.
        If SSLFlag = 2 Then
            NumParamsPipeGeneral = NumParamsPipeGeneral + 3
        End If

        For i = 1 To MaxPipeIndex
            PipeNumComputeSec(i) = PipeObj(i).NSections
            PipeTransWHOutType(i) = PipeObj(i).TransientOutputType
            ' Mode 1 stores two radial temperatures per section. Mode 0 stores none.
            Select Case FilePipeRadialTempMode
                Case 0 'no temperatures
                    PipeNumRadialTemps(i) = 0
                Case 1 ' wall and average
                    PipeNumRadialTemps(i) = 2
                Case 2 'wall, average and all sections
            End Select

            If Not (ASCIIFile) Then
                FilePut(OutFileNum, CSng(PipeNumComputeSec(i)))
                FilePut(OutFileNum, CSng(PipeTransWHOutType(i)))
                FilePut(OutFileNum, CSng(PipeNumRadialTemps(i)))
            Else
                PrintLine(OutFileNum, CSng(PipeNumComputeSec(i)))
                PrintLine(OutFileNum, CSng(PipeTransWHOutType(i)))
                PrintLine(OutFileNum, CSng(PipeNumRadialTemps(i)))
            End If
        Next

        For i = 1 To MaxPipeIndex
            PipeNumOutputSections(i) = PipeObj(i).NumTransientOutputSections
            If Not (ASCIIFile) Then
                FilePut(OutFileNum, CSng(PipeNumOutputSections(i)))
            Else
                PrintLine(OutFileNum, CSng(PipeNumOutputSections(i)))
            End If

            ' Records per pipe equal sections times the sum of general values and temperatures,
            ' plus one record when partially full output is supported. For example, 3 sections
            ' with 2 general values and 2 temperatures give 12, or 13 with the extra record, so
            ' the next pipe starts 13 records later.
            PipeStartRec(i) = OutputLoc
            Recs = PipeObj(i).NumTransientOutputSections * NumParamsPipeGeneral + PipeObj(i).NumTransientOutputSections * PipeNumRadialTemps(i)
            If PipeOutputSupportsPartiallyFull Then Recs = Recs + 1

            OutputLoc = OutputLoc + Recs
            NumPointsPerTransWHStep = NumPointsPerTransWHStep + Recs
        Next i
        For i = 1 To MaxPipeIndex
            ' Exactly five user section numbers are written per pipe, whatever the actual count of
            ' output sections.
            For j = 1 To 5
                PipeSecNums(i, j) = PipeObj(i).TransientOutputSectionsUser(j)
                If Not (ASCIIFile) Then
                    FilePut(OutFileNum, CSng(PipeSecNums(i, j)))
                Else
                    PrintLine(OutFileNum, CSng(PipeSecNums(i, j)))
                End If
            Next j
        Next i

        ' A junction with output enabled gets its type's count, with a minimum of 1. A junction
        ' with output disabled gets 0. The pipe variable is reused here, so after this loop it no
        ' longer holds the pipe count.
        For i = 1 To MaxJctIndex
            If JctObj(i).TransientOutput Then
                NumParamsPipeGeneral = JctObj(i).SpecificJunctionType.NumTransientOutput
                ' Updated since some junctions (one at least a user defined junction) does not capture
                ' conditions for Transient output and returns 0 for the Number of Transient output
                ' variables. In this case we still have to capture one variable in the Transient output
                If NumParamsPipeGeneral = 0 Then
                    NumParamsPipeGeneral = 1
                End If
            Else
                NumParamsPipeGeneral = 0
            End If

            JctNumTransWHParams(i) = NumParamsPipeGeneral
            If Not (ASCIIFile) Then
                FilePut(OutFileNum, CSng(NumParamsPipeGeneral))
            Else
                PrintLine(OutFileNum, CSng(NumParamsPipeGeneral))
            End If

            ' Junction offsets continue from the end of the last pipe within the same step.
            JctStartRec(i) = OutputLoc
            OutputLoc = OutputLoc + NumParamsPipeGeneral
            NumPointsPerTransWHStep = NumPointsPerTransWHStep + NumParamsPipeGeneral

        Next i

        ' Force data begins after all pipe and junction records, and each force set adds three
        ' points to every step.
        ForcePartOffset = NumPointsPerTransWHStep
        NumPointsPerTransWHStep = NumPointsPerTransWHStep + NumForceSets * 3

        ' Without cavitation each summary point has 8+4+4=16 records. With cavitation it has
        ' 8+4+4+2+4+4=26. SSLFlag 2 adds 8 more.
        NumWHSummaryRecPerPipe = 0

        If WritePressure Then NumWHSummaryRecPerPipe = NumWHSummaryRecPerPipe + 8
        If WriteFlowUp Then NumWHSummaryRecPerPipe = NumWHSummaryRecPerPipe + 4
        If WriteFlowDown Then NumWHSummaryRecPerPipe = NumWHSummaryRecPerPipe + 4
        If WriteVaporVolume Then NumWHSummaryRecPerPipe = NumWHSummaryRecPerPipe + 2
        If WriteReynoldNumUp Then NumWHSummaryRecPerPipe = NumWHSummaryRecPerPipe + 4
        If WriteReynoldNumDown Then NumWHSummaryRecPerPipe = NumWHSummaryRecPerPipe + 4
        If SSLFlag = 2 Then NumWHSummaryRecPerPipe = NumWHSummaryRecPerPipe + 8

        OutputLoc = 0
        For i = 1 To MaxPipeIndex
            ' Summary offsets restart at zero and are independent of the step offsets above.
            PipeWHSumStartRec(i) = OutputLoc
            OutputLoc = OutputLoc + (PipeNumComputeSec(i) + 1) * NumWHSummaryRecPerPipe
        Next

        ' Each pipe uses 3 descriptors, 1 output section count and 5 section numbers, and each
        ' junction uses 1 count. For example, 10 pipes and 4 junctions occupy 94 records after
        ' StartingTransWHDescRecord.
        StartingStaticRecord = StartingTransWHDescRecord + NumPipesInFile * (NumPipeDescParams + 1 + 5) + NumJctsInFile

    End Sub

    Private Sub SetupAndWriteXStreamDesc()

    End Sub
End Class
