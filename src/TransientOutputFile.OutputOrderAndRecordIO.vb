' Lays out the transient output file and moves its single-precision values in and out.
' SetupOutputOrder goes through each component type's output parameter table and decides by
' archive level which parameters are stored in every calculation step. It gives each chosen
' parameter a 1-based slot in a RecOrder array, counts the parameters per component, and sums
' everything into NumPointsPerCalculationStep. WriteCostReportData later reads the cost RecOrder
' arrays to pick which cost types to write for every pipe and junction, so SetupOutputOrder has to
' run first. ReadRecord and WriteRecord store one value either as binary or as a text line,
' depending on ASCIIFile.
Partial Friend Class TransientOutputFile

    Private Sub SetupOutputOrder()
        'don't get stuck so bad that we don't create a new output file!
        If EXE_Mode Then On Error Resume Next

        Dim Pcnt As Integer
        Dim IncludeData As Boolean
        Dim IncludeVariableProps As Boolean
        Dim IncludeHT As Boolean

        ' These two flags are fixed here rather than taken from settings. Parameters at the
        ' VarProps level therefore never get a slot, and those at the HeatTransfer level always
        ' do.
        IncludeVariableProps = False
        IncludeHT = True

        'PIPES
        NumPipesInFile = MaxPipeIndex

        ' A slot holds the parameter's position within one pipe's block of values, and 0 means the
        ' parameter is not written. Static-area parameters are numbered separately and are left
        ' out of the per-step count. Example: if parameter 1 is Always, 2 is StaticArea and 3 is
        ' Always, then PipeParamRecOrder(1)=1, PipeParamRecOrder(3)=2,
        ' PipeParamRecOrderStatic(2)=1 and NumParamsPerPipe=2.
        NumParamsPerPipe = 0
        ' ReDim without Preserve sets every entry back to 0, which clears slots left from an
        ' earlier setup. Index 0 is never used.
        ReDim PipeParamRecOrder(198)
        NumParamsPerPipeStatic = 0
        ReDim PipeParamRecOrderStatic(198)
        For Pcnt = 1 To 198
            IncludeData = False
            Select Case ComponentData.PipeOutputParams(Pcnt).ArchiveTransient
                Case archivelevelEnum.archivelevelStaticArea
                    NumParamsPerPipeStatic += 1
                    PipeParamRecOrderStatic(Pcnt) = NumParamsPerPipeStatic
                Case archivelevelEnum.archivelevelAlways
                    IncludeData = True
                Case archivelevelEnum.archivelevelVarProps
                    IncludeData = IncludeVariableProps
                Case archivelevelEnum.archivelevelHeatTransfer
                    IncludeData = IncludeHT
                Case archivelevelEnum.archivelevelXTS
                    ' For pipes the XTS parameters only need XTSEnabled, whereas junctions also
                    ' need the transient XTS analysis type.
                    If XTSEnabled Then IncludeData = True
            End Select
            If IncludeData Then
                NumParamsPerPipe += 1
                PipeParamRecOrder(Pcnt) = NumParamsPerPipe
            End If
        Next Pcnt

        'NODES
        NumJctsInFile = MaxJctIndex

        NumParamsPerJct = 0
        ReDim JctParamRecOrder(70)
        NumParamsPerJctStatic = 0
        ReDim JctParamRecOrderStatic(70)
        For Pcnt = 1 To 70
            IncludeData = False
            Select Case ComponentData.JctOutputParams(Pcnt).ArchiveTransient
                Case archivelevelEnum.archivelevelStaticArea
                    NumParamsPerJctStatic += 1
                    JctParamRecOrderStatic(Pcnt) = NumParamsPerJctStatic
                Case archivelevelEnum.archivelevelAlways
                    IncludeData = True
                Case archivelevelEnum.archivelevelVarProps
                    IncludeData = IncludeVariableProps
                Case archivelevelEnum.archivelevelHeatTransfer
                    IncludeData = IncludeHT
                Case archivelevelEnum.archivelevelXTS
                    ' Both conditions are needed here: XTS junction parameters are kept only when
                    ' XTS is enabled and the analysis type is transient XTS.
                    If XTSEnabled And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then IncludeData = True
            End Select
            If IncludeData Then
                NumParamsPerJct += 1
                JctParamRecOrder(Pcnt) = NumParamsPerJct
            End If
        Next Pcnt

        'PUMPS
        NumParamsPerPump = 0
        ReDim PumpParamRecOrder(55)
        ' If the model has no pumps, the loop is skipped, so NumParamsPerPump stays 0 and every
        ' slot stays 0. The summary component types have no static-area numbering, so that case
        ' does nothing.
        NumPumpsInFile = ComponentData.NumberOfComponentTypes(JunctionTypeEnum.PUMP)
        If NumPumpsInFile > 0 Then
            For Pcnt = 1 To 55
                IncludeData = False
                Select Case ComponentData.PumpSumOutputParams(Pcnt).ArchiveTransient
                    Case archivelevelEnum.archivelevelStaticArea

                    Case archivelevelEnum.archivelevelAlways
                        IncludeData = True
                    Case archivelevelEnum.archivelevelVarProps
                        IncludeData = IncludeVariableProps
                    Case archivelevelEnum.archivelevelHeatTransfer
                        IncludeData = IncludeHT
                    Case archivelevelEnum.archivelevelXTS
                        If XTSEnabled Then IncludeData = True
                End Select
                If IncludeData Then
                    NumParamsPerPump += 1
                    PumpParamRecOrder(Pcnt) = NumParamsPerPump
                End If
            Next Pcnt
        End If

        'Valves
        NumParamsPerValve = 0
        ReDim ValveParamRecOrder(31)
        ' The valve count combines several junction types, and each rupture disk is counted twice,
        ' so it takes two valve blocks per step. Example: 3 valves and 1 rupture disk give
        ' NumValvesInFile = 5.
        NumValvesInFile = ComponentData.NumberOfComponentTypes(JunctionTypeEnum.VALVE) + ComponentData.NumberOfComponentTypes(JunctionTypeEnum.CONTROL_VALVE) + ComponentData.NumberOfComponentTypes(JunctionTypeEnum.CHECK_VALVE) + ComponentData.NumberOfComponentTypes(JunctionTypeEnum.SCREEN_LOSS) + (2 * ComponentData.NumberOfComponentTypes(JunctionTypeEnum.RuptureDisk))
        If NumValvesInFile > 0 Then
            For Pcnt = 1 To 31
                IncludeData = False
                Select Case ComponentData.ValveSumOutputParams(Pcnt).ArchiveTransient
                    Case archivelevelEnum.archivelevelStaticArea

                    Case archivelevelEnum.archivelevelAlways
                        IncludeData = True
                    Case archivelevelEnum.archivelevelVarProps
                        IncludeData = IncludeVariableProps
                    Case archivelevelEnum.archivelevelHeatTransfer
                        IncludeData = IncludeHT
                    Case archivelevelEnum.archivelevelXTS
                        If XTSEnabled Then IncludeData = True
                End Select
                If IncludeData Then
                    NumParamsPerValve += 1
                    ValveParamRecOrder(Pcnt) = NumParamsPerValve
                End If
            Next Pcnt
        End If

        'Heat Exchanger
        NumParamsPerHex = 0
        ReDim HexParamRecOrder(25)
        NumHexsInFile = ComponentData.NumberOfComponentTypes(JunctionTypeEnum.HEAT_EXCH)
        If NumHexsInFile > 0 Then
            For Pcnt = 1 To 25
                IncludeData = False
                Select Case ComponentData.HexSumOutputParams(Pcnt).ArchiveTransient
                    Case archivelevelEnum.archivelevelStaticArea

                    Case archivelevelEnum.archivelevelAlways
                        IncludeData = True
                    Case archivelevelEnum.archivelevelVarProps
                        IncludeData = IncludeVariableProps
                    Case archivelevelEnum.archivelevelHeatTransfer
                        IncludeData = IncludeHT
                    Case archivelevelEnum.archivelevelXTS
                        If XTSEnabled Then IncludeData = True
                End Select
                If IncludeData Then
                    NumParamsPerHex += 1
                    HexParamRecOrder(Pcnt) = NumParamsPerHex
                End If
            Next Pcnt
        End If

        'Tanks
        NumParamsPerTank = 0
        ReDim TankParamRecOrder(16)
        NumTanksInFile = ComponentData.NumberOfComponentTypes(JunctionTypeEnum.TANK)
        If NumTanksInFile > 0 Then
            For Pcnt = 1 To 16
                IncludeData = False
                Select Case ComponentData.TankSumOutputParams(Pcnt).ArchiveTransient
                    Case archivelevelEnum.archivelevelStaticArea

                    Case archivelevelEnum.archivelevelAlways
                        IncludeData = True
                    Case archivelevelEnum.archivelevelVarProps
                        IncludeData = IncludeVariableProps
                    Case archivelevelEnum.archivelevelHeatTransfer
                        IncludeData = IncludeHT
                    Case archivelevelEnum.archivelevelXTS
                        If XTSEnabled Then IncludeData = True
                End Select
                If IncludeData Then
                    NumParamsPerTank += 1
                    TankParamRecOrder(Pcnt) = NumParamsPerTank
                End If
            Next Pcnt
        End If

        'HEAT TRANSFER
        NumParamsPerPipeHT = 0
        ReDim PipeHTParamRecOrder(30)
        ' Heat-transfer parameters are stored per pipe, and the total multiplies them by
        ' NumPipesInFile. The VarProps and XTS levels are never included for them, whatever the
        ' flags say.
        For Pcnt = 1 To 30
            IncludeData = False
            Select Case ComponentData.PipeHTOutputParams(Pcnt).ArchiveTransient
                Case archivelevelEnum.archivelevelStaticArea

                Case archivelevelEnum.archivelevelAlways
                    IncludeData = True
                Case archivelevelEnum.archivelevelVarProps

                Case archivelevelEnum.archivelevelHeatTransfer
                    IncludeData = IncludeHT
                Case archivelevelEnum.archivelevelXTS

            End Select
            If IncludeData Then
                NumParamsPerPipeHT += 1
                PipeHTParamRecOrder(Pcnt) = NumParamsPerPipeHT
            End If
        Next


        ' Only GSC variables and goals with Apply set are counted. Each one adds a single value
        ' per step rather than one per component.
        NumGSCVariables = 0
        NumGSCGoals = 0
        If GSCEnabled And FORMMDI.gscAccess = gscAccessEnum.gscAccessUse Then
            Dim GSCVariable As GSCVariable
            For Pcnt = 1 To GSCManager.NumVariables
                GSCVariable = GSCManager.VariableObj(Pcnt)
                If GSCVariable.Apply = True Then
                    NumGSCVariables += 1
                End If
                GSCVariable = Nothing
            Next Pcnt
            Dim GSCGoal As GSCGoal
            For Pcnt = 1 To GSCManager.NumGoals
                GSCGoal = GSCManager.GoalObj(Pcnt)
                If GSCGoal.Apply = True Then
                    NumGSCGoals += 1
                End If
                GSCGoal = Nothing
            Next Pcnt
        End If

        '*** OPTIMIZATION
        If IsAutomatedSizingUsedAny() Then

            NumParamsPerOptPipe = 0
            ReDim OptPipeParamRecOrder(19)
            NumOptPipesInFile = 0
            ' Only pipes that are discrete or dependent count as optimized pipes, so the
            ' optimized-pipe block can be shorter than the normal pipe block.
            For Pcnt = 1 To MaxPipeIndex
                If PipeObj(Pcnt).IsPipeDiscreteOrDependent Then
                    NumOptPipesInFile += 1
                End If
            Next
            If NumOptPipesInFile > 0 Then
                For Pcnt = 1 To 19
                    IncludeData = False
                    Select Case ComponentData.PipeOptOutputParams(Pcnt).ArchiveTransient
                        Case archivelevelEnum.archivelevelStaticArea

                        Case archivelevelEnum.archivelevelAlways
                            IncludeData = True
                        Case archivelevelEnum.archivelevelVarProps
                            IncludeData = IncludeVariableProps
                        Case archivelevelEnum.archivelevelHeatTransfer
                            IncludeData = IncludeHT
                        Case archivelevelEnum.archivelevelXTS
                            If XTSEnabled Then IncludeData = True
                    End Select
                    If IncludeData Then
                        NumParamsPerOptPipe += 1
                        OptPipeParamRecOrder(Pcnt) = NumParamsPerOptPipe
                    End If
                Next Pcnt
            End If
        Else
            ' Without automated sizing the counts are zeroed, but OptPipeParamRecOrder is not
            ' reallocated, so any earlier contents stay.
            NumParamsPerOptPipe = 0
            NumOptPipesInFile = 0
        End If

        ' The optimized pump, control valve and general junction counts are always zero, so their
        ' terms drop out of the total below.
        NumOptPumpsInFile = 0
        NumParamsPerOptPump = 0

        NumOptCVsInFile = 0
        NumParamsPerOptCV = 0

        NumOptGenJctsInFile = 0
        NumParamsPerOptGenJct = 0


        NumParamsPerSlurry = 0

        ' The fluid source is taken from the first project fluid only. REFPROP sets a split count
        ' of 1 and Chempak sets 3; any other source leaves PureFluidIDSplitCount unchanged.
        FileFluidSource = ComponentData.SystemData.ProjectFluid(1).FluidType
        NumPureFluidsInFile = GetNumberOfPureChempakRefpropFluids()
        If FileFluidSource = projectFluidEnum.projectFluidRP Then
            PureFluidIDSplitCount = 1
        ElseIf FileFluidSource = projectFluidEnum.projectFluidCP Then
            PureFluidIDSplitCount = 3
        End If
        If NumPureFluidsInFile > 0 Then
            ReDim PureFluidID(NumPureFluidsInFile)
            For Pcnt = 1 To NumPureFluidsInFile
                PureFluidID(Pcnt) = GetPureFluidIR(Pcnt)
            Next Pcnt
            ' When pure fluids exist, every pipe writes six values per fluid and every junction
            ' writes two. The IDs are positions in the pipe and junction parameter tables, as the
            ' trailing comments name.
            NumFluidPramsPerPipe = 6
            ReDim FluidPipeParamID(NumFluidPramsPerPipe)
            FluidPipeParamID(1) = 56 'PipeParamMassFlow
            FluidPipeParamID(2) = 57 'PipeParamVelocity
            FluidPipeParamID(3) = 123 'PipeParamReynoldsEnd1
            FluidPipeParamID(4) = 124 'PipeParamReynoldsEnd2
            FluidPipeParamID(5) = 125 'PipeParamEnthalpyFlowEnd1
            FluidPipeParamID(6) = 126 'PipeParamEnthalpyFlowEnd2
            NumFluidPramsPerJct = 2
            ReDim FluidJctParamID(NumFluidPramsPerJct)
            FluidJctParamID(1) = 31 'JctParamDensity
            FluidJctParamID(2) = 32 'JctParamConcentration
        Else
            NumFluidPramsPerPipe = 0
            NumFluidPramsPerJct = 0
        End If


        NumParamsPerPipeCostReport = 0
        NumParamsPerJctCostReport = 0
        If IsAutomatedSizingUsedAny() Then
            ' With automated sizing, the cost types come from OptimizationData; otherwise they
            ' come from CostSettings. Either way, a level of at least 2 is needed. Slots are
            ' indexed by the cost type value, not by list position. Pipes leave out the Operation
            ' type, but junctions keep it. Example: the list Material, Operation gives a pipe
            ' count of 1 and a junction count of 2.
            ReDim PipeParamRecOrderCostReport(optobjCostTypeEnum.optobjCostTypeLastValue)
            If OptimizationData.OptimizeLevel >= 2 Then
                For Pcnt = 1 To OptimizationData.NumObjectiveCostTypes
                    If OptimizationData.ObjectiveCostType(Pcnt) <= optobjCostTypeEnum.optobjCostTypeLastValue And OptimizationData.ObjectiveCostType(Pcnt) <> optobjCostTypeEnum.optobjCostTypeOperation Then
                        NumParamsPerPipeCostReport += 1
                        PipeParamRecOrderCostReport(OptimizationData.ObjectiveCostType(Pcnt)) = NumParamsPerPipeCostReport
                    End If
                Next
            End If
            ReDim JctParamRecOrderCostReport(optobjCostTypeEnum.optobjCostTypeLastValue)
            If OptimizationData.OptimizeLevel >= 2 Then
                For Pcnt = 1 To OptimizationData.NumObjectiveCostTypes
                    If OptimizationData.ObjectiveCostType(Pcnt) <= optobjCostTypeEnum.optobjCostTypeLastValue Then
                        NumParamsPerJctCostReport += 1
                        JctParamRecOrderCostReport(OptimizationData.ObjectiveCostType(Pcnt)) = NumParamsPerJctCostReport
                    End If
                Next
            End If
        Else
            ReDim PipeParamRecOrderCostReport(optobjCostTypeEnum.optobjCostTypeLastValue)
            If CostSettings.CostLevel >= 2 Then
                For Pcnt = 1 To CostSettings.NumCostTypes
                    If CostSettings.CostType(Pcnt) <= optobjCostTypeEnum.optobjCostTypeLastValue And CostSettings.CostType(Pcnt) <> optobjCostTypeEnum.optobjCostTypeOperation Then
                        NumParamsPerPipeCostReport += 1
                        PipeParamRecOrderCostReport(CostSettings.CostType(Pcnt)) = NumParamsPerPipeCostReport
                    End If
                Next
            End If
            ReDim JctParamRecOrderCostReport(optobjCostTypeEnum.optobjCostTypeLastValue)
            If CostSettings.CostLevel >= 2 Then
                For Pcnt = 1 To CostSettings.NumCostTypes
                    If CostSettings.CostType(Pcnt) <= optobjCostTypeEnum.optobjCostTypeLastValue Then
                        NumParamsPerJctCostReport += 1
                        JctParamRecOrderCostReport(CostSettings.CostType(Pcnt)) = NumParamsPerJctCostReport
                    End If
                Next
            End If
        End If

        ' This is the number of single values written per calculation step. Example: 10 pipes with
        ' 5 parameters plus 8 junctions with 4 parameters, with every other term 0, gives 82. The
        ' cost report values are not part of this total.
        NumPointsPerCalculationStep = NumPipesInFile * NumParamsPerPipe +
                                  NumJctsInFile * NumParamsPerJct +
                                  NumPumpsInFile * NumParamsPerPump +
                                  NumValvesInFile * NumParamsPerValve +
                                  NumHexsInFile * NumParamsPerHex +
                                  NumTanksInFile * NumParamsPerTank +
                                  NumPipesInFile * NumParamsPerPipeHT +
                                  NumGSCVariables + NumGSCGoals +
                                  NumOptPipesInFile * NumParamsPerOptPipe +
                                  NumOptPumpsInFile * NumParamsPerOptPump +
                                  NumOptCVsInFile * NumParamsPerOptCV +
                                  NumOptGenJctsInFile * NumParamsPerOptGenJct +
                                  NumPipesInFile * NumParamsPerSlurry +
                                  NumPipesInFile * NumPureFluidsInFile * NumFluidPramsPerPipe +
                                  NumJctsInFile * NumPureFluidsInFile * NumFluidPramsPerJct


    End Sub

    Friend Sub WriteCostReportData()
        Dim DollarDec As Single

        ' If no cost type was given a slot in SetupOutputOrder, nothing is written and LastRecord
        ' is left unchanged.
        If NumParamsPerPipeCostReport + NumParamsPerJctCostReport = 0 Then Exit Sub
        'NOTE: all cost data written as singles for space savings

        For Costphase As optobjCostTypeEnum = optobjCostTypeEnum.optobjCostTypeMaterial To optobjCostTypeEnum.optobjCostTypeLastValue
            ' Cost types are visited in enum order, not slot order, and each selected type writes
            ' one value for every pipe in index order. Three blocks follow: pipe costs, junction
            ' costs, then pipe add-loss costs. Example: 4 pipes, 3 junctions and one selected type
            ' for both give 4 + 3 + 4 = 11 values.
            If PipeParamRecOrderCostReport(Costphase) > 0 Then
                For CompCnt As Integer = 1 To MaxPipeIndex
                    DollarDec = PipeObj(CompCnt).GetCostForType(Costphase, objtypesEnum.objtypePipe)
                    'Record
                    If Not ASCIIFile Then
                        ' FilePut without a record number writes at the current file position,
                        ' right after the previous value.
                        FilePut(OutFileNum, DollarDec)
                    Else
                        PrintLine(OutFileNum, DollarDec)
                    End If
                Next
            End If
        Next
        For Costphase As optobjCostTypeEnum = optobjCostTypeEnum.optobjCostTypeMaterial To optobjCostTypeEnum.optobjCostTypeLastValue
            If JctParamRecOrderCostReport(Costphase) > 0 Then
                For CompCnt As Integer = 1 To MaxJctIndex
                    ' Junction costs use the junction selection, which can include the Operation
                    ' type that the pipe blocks leave out.
                    DollarDec = JctObj(CompCnt).GetCostForType(Costphase)
                    'Record
                    If Not ASCIIFile Then
                        FilePut(OutFileNum, DollarDec)
                    Else
                        PrintLine(OutFileNum, DollarDec)
                    End If
                Next
            End If
        Next
        For Costphase As optobjCostTypeEnum = optobjCostTypeEnum.optobjCostTypeMaterial To optobjCostTypeEnum.optobjCostTypeLastValue
            If PipeParamRecOrderCostReport(Costphase) > 0 Then
                For CompCnt As Integer = 1 To MaxPipeIndex
                    ' Add-loss costs reuse the pipe cost selection but ask for the add-loss object
                    ' type, so every pipe writes a second value for each selected type.
                    DollarDec = PipeObj(CompCnt).GetCostForType(Costphase, objtypesEnum.objtypeAddLoss)
                    'Record
                    If Not ASCIIFile Then
                        FilePut(OutFileNum, DollarDec)
                    Else
                        PrintLine(OutFileNum, DollarDec)
                    End If
                Next
            End If
        Next

        ' LastRecord keeps the file position after the cost data, where the next write starts.
        LastRecord = Seek(OutFileNum)

    End Sub
    Friend Sub WriteTransWHOutput()
        If Not FileIsOpen Then Exit Sub

    End Sub

    Friend Sub WriteXStreamOutput()
        If Not FileIsOpen Then Exit Sub

    End Sub

    Friend Sub WriteXStreamNULLOutput()
        If Not FileIsOpen Then Exit Sub

    End Sub

    ''' <summary>
    ''' Writes one value where the file position currently is: four binary bytes, or one text line
    ''' in ASCII mode. This is the layout ReadRecord expects.
    ''' </summary>
    Private Sub WriteRecord(Value As Single)

        If Not ASCIIFile Then
            FilePut(OutFileNum, Value)
        Else
            PrintLine(OutFileNum, Value)
        End If
    End Sub

    ''' <summary>
    ''' In a text file each record is one line: goes back to the start and passes over the lines
    ''' before the given record, so the next LineInput reads it.
    ''' </summary>
    Private Sub SeekAsciiRecord(ByVal RecordNum As Long)
        ' Text lines have no fixed length, so reaching a record means reading every line before
        ' it. The time grows with RecordNum, and RecordNum 1 reads no lines at all.
        Seek(OutFileNum, 1)
        For LineCnt As Long = 1 To RecordNum - 1
            LineInput(OutFileNum)
        Next
    End Sub

    Private Sub ReadRecord(ByVal RecordNum As Long, ByRef TempSingle As Single)
        ' A slot of 0 marks a parameter that is not in the file, so reading it gives 0 without
        ' touching the file.
        If RecordNum = 0 Then
            TempSingle = 0
            Exit Sub
        End If
        If Not ASCIIFile Then
            ' FileGet reads the single at the given record position, so no sequential seeking is
            ' needed in binary mode.
            FileGet(OutFileNum, TempSingle, RecordNum)
        Else 'NOTE: NOT tested; don't think Seek command worked with text files
            SeekAsciiRecord(RecordNum)
            Dim StringValue As String
            StringValue = LineInput(OutFileNum)
            ' The line read here is the text that PrintLine wrote, and it is converted back to a
            ' Single.
            TempSingle = CommonNumbers.CSingle(StringValue, False, False)
        End If
    End Sub

    Friend Sub WriteWHSummaryOutput()

    End Sub

    Friend Sub WriteXStreamSummaryOutput()

    End Sub


End Class
