Option Strict On

Imports EGIS.ShapeFileLib
Imports ArrowGlobal.DiagnosticAids
Imports ArrowGlobal.PipeSectionConstants
Imports ArrowGlobal.Fluid_alpha
Imports ArrowGlobal.GasComposition_alpha
Imports System.Text.Json
Imports System.Text.Json.Serialization

Partial Friend Class TransientOutputFile

    ''' <summary>
    ''' Holds the layout of one transient results file: the record number where each section starts,
    ''' per-object counts and parameter orders, and tag-to-index tables. Everything here comes from
    ''' the file header, so it is only meaningful while FileInfoExists is True.
    ''' </summary>
    Private FileVersion As Integer
    Friend FileIsOpen As Boolean
    Friend FileInfoExists As Boolean
    Private AxPointTableDone As Boolean
    Private GasBubbleTableDone As Boolean

    'Filemode variables

    Friend OutFileName As String
    ''' <summary>
    ''' dbgConvertFileToASCII reads records through this number, so the results file must already be
    ''' open on it before that dump is called.
    ''' </summary>
    Private OutFileNum As Integer      ' Need a unique file # for each time file is open
    Private RecordLength As Integer = 4     ' length of records in file: every record is one Single (WriteRecord, ReadRecord)
    Private ASCIIFile As Boolean

    Friend ScenarioIndexForFile As Integer  ' index used for MultiScenario runs to show which scenario

    Private NumGeneralHeaderLines As Integer      ' number of strings written before the number fields

    Private NumPAmbientTablePairs As Integer

    Private StartingSumTagRecord As Long       ' record where summary tags are written
    Private StartingPipeInputRecord As Long         ' record where pipe input for calculations ws written
    Private StartingJctInputRecord As Long          ' record where jct input for calucation was written
    Private StartingTransWHDescRecord As Long
    Private StartingStaticRecord As Long
    Private StartingTransRecord As Long
    Private StartingTransWHRecord As Long
    Private StartingWHSummaryRecord As Long
    Private TotalPipeWHSumRecords As Long       '# recs for pipe whs per step
    Private StartingDesignAlertRecord As Long
    Private StartingForceSetMaxMinRecord As Long
    Private StartingCostReportRecord As Long
    Private StartingRunCompleteRecord As Long

    Private NumPointsPerCalculationStep As Long           '# of recs per calcstep
    Private NumPointsPerTransWHStep As Long           '# of recs per TransWHstep
    Private NumWHSummaryRecPerPipe As Long       ' number of WHHS values (i.e. recs) per pipe, which is one for each pressure
    Private ForcePartOffset As Long     ' length of single step of allitems without 


    Private OrigFileAppNum As GlobalDeclarations.appNumbers
    Private OrigFileAppVer As Integer

    Private PipeInputRec() As Long      ' to keep track of pipeinput rec sin the file
    Private PipeInputData As List(Of PipeInputStruct)
    Private PipeLenElev As Dictionary(Of String, Tuple(Of Single, Single))
    Private PipeZSecCalculaded As Boolean
    Private PipeZSecDict As Dictionary(Of Integer, List(Of Single))

    Private JctInputRec() As Long       ' to keep track of jct input recs in the file
    Private JctInputData As List(Of JctInputStruct)

    Private NumPipesInFile As Integer

    ''' <summary>
    ''' GetObjIndexFromTag returns 0 for a tag that is not in this table, so a stored index of 0
    ''' could not be told apart from a missing tag.
    ''' </summary>
    Friend PipeTagTable As Dictionary(Of Integer, Integer)      ' keeps link between pipe tag and index # in table
    Friend PipeIndexTable As Dictionary(Of Integer, Integer)

    Private NumParamsPerPipe As Integer
    Private PipeParamRecOrder() As Integer    ' table for parameter order of pipe info recs
    Private NumParamsPerPipeStatic As Integer
    Private PipeParamRecOrderStatic() As Integer    ' table for parameter order of pipe info recs
    Private NumJctsInFile As Integer

    Friend JctTagTable As Dictionary(Of Integer, Integer)
    Friend JctIndexTable As Dictionary(Of Integer, Integer)

    Private NumParamsPerJct As Integer          ' table for parameter order of jct info recs
    Private JctParamRecOrder() As Integer    ' table for parameter order of jct info recs
    Private NumParamsPerJctStatic As Integer          ' table for parameter order of jct info recs
    Private JctParamRecOrderStatic() As Integer    ' table for parameter order of jct info recs

    Private NumPumpsInFile As Integer

    Private PumpTagTable As Dictionary(Of Integer, Integer)
    Private PumpObjIndex() As Integer

    Private NumParamsPerPump As Integer          ' table for parameter order of pump info recs
    Private PumpParamRecOrder() As Integer    ' table for parameter order of pump info recs

    Private NumValvesInFile As Integer

    Private ValveTagTable As Dictionary(Of Integer, Integer)
    Private ValveObjIndex() As Integer

    Private NumParamsPerValve As Integer          ' table for parameter order of valve info recs
    Private ValveParamRecOrder() As Integer    ' table for parameter order of valve info recs

    Private NumHexsInFile As Integer

    Private HexTagTable As Dictionary(Of Integer, Integer)
    Private HexObjIndex() As Integer

    Private NumParamsPerHex As Integer          ' table for parameter order of hex info recs
    Private HexParamRecOrder() As Integer    ' table for parameter order of hex info recs

    Private NumTanksInFile As Integer

    Private TankTagTable As Dictionary(Of Integer, Integer)
    Private TankObjIndex() As Integer

    Private NumParamsPerTank As Integer          ' table for parameter order of tank info recs
    Private TankParamRecOrder() As Integer    ' table for parameter order of tank info recs

    Private NumParamsPerPipeHT As Integer          ' table for parameter order of Heat Tr info recs (one heat transfer)
    Private PipeHTParamRecOrder() As Integer    ' table for parameter order of Heat Tr info recs  (one heat transfer)

    Private NumGSCVariables As Integer

    Private GSCVariableTags() As Integer
    Private GSCVariableParamRecOrder() As Integer

    Private NumGSCGoals As Integer

    Private GSCGoalTags() As Integer
    Private GSCGoalParamRecOrder() As Integer    ' table for parameter order of Goal info recs

    ' number of data sets for imbalance and power variations
    Private NumDataSets As Integer

    Private VarPropsSetting As GlobalDeclarations.fluidVariablePropertiesEnum
    Friend PAmbient As Single
    Friend PAmbientVariation As Integer
    Private SubZeroDensity As Single

    Private PAmbientTable As RawDataSet     ' variable Pamb

    Private CavitationModelUsed As GlobalDeclarations.cavitationModelEnum
    Private ReadOnly Property IsCavitationModeled_TransOutFile As Boolean
        Get
            ' True only for DGCM and DVCM. Any other cavitation model, including a member added to
            ' the enum later, counts as not modeled.
            Return (CavitationModelUsed = GlobalDeclarations.cavitationModelEnum.cavitationModelDGCM OrElse CavitationModelUsed = GlobalDeclarations.cavitationModelEnum.cavitationModelDVCM)
        End Get
    End Property

    Private PipeOutputSupportsPartiallyFull As Integer              ' 0 = version does not support, 1 = version does
    Friend XTSFlag As Integer     ' 1 if XTS, 0 if sim
    Private GSCFlag As Integer    ' 1 is GSC run  0 is not
    Private SizingFlag As Integer    ' 1 if Sizing Run
    Private SSLFlag As Integer                 ' 1 if steady state used  0 if dynamic is used
    Private NumTimeSteps As Integer
    Private Frequency As Integer
    Private DeltaTime As Single
    Private StartTime As Single
    Private StopTime As Single

    Private NumOptPipesInFile As Integer
    ''' <summary>
    ''' A Hashtable holds its values as Object, so lookups in these Opt tables need CInt, unlike the
    ''' typed Dictionary tables above.
    ''' </summary>
    Private OptPipeTagTable As Hashtable
    Private OptPipeObjIndex() As Integer
    Private NumParamsPerOptPipe As Integer
    Private OptPipeParamRecOrder() As Integer

    Private NumOptPumpsInFile As Integer
    Private OptPumpTagTable As Hashtable
    Private OptPumpObjIndex() As Integer
    Private NumParamsPerOptPump As Integer
    Private OptPumpParamRecOrder() As Integer

    Private NumOptCVsInFile As Integer
    Private OptCVTagTable As Hashtable
    Private OptCVObjIndex() As Integer
    Private NumParamsPerOptCV As Integer
    Private OptCVParamRecOrder() As Integer

    Private NumOptGenJctsInFile As Integer
    Private OptGenJctTagTable As Hashtable
    Private OptGenJctObjIndex() As Integer
    Private NumParamsPerOptGenJct As Integer
    Private OptGenJctParamRecOrder() As Integer


    Private NumParamsPerSlurry As Integer           ' # of slurry params per rec
    Private SlurryParamRecOrder() As Integer         ' table for parameter order of slurry info recs


    ' version 6C to add fluid source to file
    Private FileFluidSource As Integer    ' 0 = none (old file), 1 = chempak, 2 = stars
    Private NumPureFluidsInFile As Integer
    Private PureFluidID() As Long
    Private PureFluidIDSplitCount As Integer
    Private NumFluidPramsPerPipe As Integer
    Private FluidPipeParamID() As Integer      ' Assume that Chempak parameters are 9 or less and will fit into integer.
    Private NumFluidPramsPerJct As Integer
    Private FluidJctParamID() As Integer

    '
    ' Output file changes for version 8 -- to include Ax Points
    ' list of start rec for each time step
    Private NumAxPointParams As Integer     ' # of params for each Ax Pt.  keeping list so know how many to increment to get next Ax. Pt.
    Private AxPointStartRecListByStep As New List(Of List(Of Long))     ' start rec for each pipe with AxPoints by step and pipe.. ' list outside will be for each TransWH data step, inner list for each Pipe with Ax Points
    Private NumPipeAxPointsByStep As New List(Of List(Of Integer))   ' # of Ax Points for each pipe for each step
    Private OverallTotalAxPointRecs As Long        ' # of Ax Pt recs per step
    Private AxPointsTotalRecOffsetForStep As New List(Of Long)     ' total AxPoint recs for each pipe for each step to increment the start of each step from start rec of first pipe

    'version 9 for gas bubbles
    Private NumGasBubParams As Integer
    Private GasBubbleStartRecListByStep As New List(Of List(Of Long))
    Private NumGasBubblesByStep As New List(Of Integer)
    Private GasBubbleIDsByStep As New List(Of List(Of Integer))
    Private NumGasSegsByStep As New List(Of List(Of Integer))
    Private OverallTotalGasBubbleRecs As Long
    Private GasBubTotalRecOffsetForStep As New List(Of Long)

    Private PipeStartRec() As Long
    Private JctStartRec() As Long
    Friend PipeNumComputeSec() As Integer ' List of number of compute sections for each pipe


    Private PipeWHSumStartRec() As Long
    Friend PipeTransWHOutType() As Integer
    Friend PipeNumOutputSections() As Integer
    Friend PipeSecNums(,) As Integer

    Private JctNumTransWHParams() As Integer

    Private WritePressure As Boolean
    Private WriteFlowUp As Boolean
    Private WriteFlowDown As Boolean
    Private WriteVaporVolume As Boolean
    Private WriteReynoldNumUp As Boolean
    Private WriteReynoldNumDown As Boolean


    ' Pipe Radial Temp Mode Need to store since variable number of output temps.  Done before this declaration moved. 
    Private FilePipeRadialTempMode As Integer       ' 0-1
    Private PipeNumRadialTemps() As Integer       ' index 1 - 1500 with the number of radial temps for each pipe 

    ' Design Alerts and Forceset max min structs for each time step per pipe
    ' keeping track of what order design alert data was written so when read can set struct fields.  Different data from old files
    '   and newer ones (eliminates need to change version #s when add more types of alerts)

    Private TotalNumDARecords As Integer
    Private NumForceSets As Integer
    Private NumParmsPerForceSet As Integer              ' enough to store max of 5 parms (idealforce3 min, max, errorflag, idealforce2, errorflag
    Private ForceSetIDs() As Integer                    ' to track of ID used 


    '-------------------------------------------
    '
    ' Cost report -- any new params need to be updated in both tran out file and the DAForceSet struct (and SAVE file may also have to be updated.
    '
    '--------------------------------------------

    Private NumParamsPerPipeCostReport As Integer          ' Cost report output parameters (commented parameters not output)
    Private PipeParamRecOrderCostReport() As Integer

    Private NumParamsPerJctCostReport As Integer          ' Cost report output parameters
    Private JctParamRecOrderCostReport() As Integer


    Private NumRunCompleteRecords As Integer  'always 1

    Friend RunCompleteStatus As Integer
    Friend LastRecord As Long                   'last record of current open file

    ''' <summary>
    ''' Checks that this file's timing header matches the values of the first scenario file. Returns
    ''' multiscenerrorNone when all four agree. The ByRef arguments are read but never changed.
    ''' </summary>
    Friend Function CheckMultiScenFile(ByRef CheckSteps As Integer, ByRef CheckFrequency As Integer, ByRef CheckStartSeconds As Single, ByRef CheckDeltaTimeSeconds As Single) As GlobalDeclarations.MultiScenErrorEnum
        Dim ScenError As GlobalDeclarations.MultiScenErrorEnum = GlobalDeclarations.MultiScenErrorEnum.multiscenerrorNone
        ' The checks run in a fixed order, steps, frequency, start time, then delta time, and only
        ' the first mismatch is reported. A file that differs in both steps and frequency comes
        ' back as a steps error.
        If Not NumTimeSteps = CheckSteps Then
            ScenError = GlobalDeclarations.MultiScenErrorEnum.multiscenerrorXTSSteps
        ElseIf Not Frequency = CheckFrequency Then
            ScenError = GlobalDeclarations.MultiScenErrorEnum.multiscenerrorXTSFrequency
        ElseIf Not StartTime = CheckStartSeconds Then
            ScenError = GlobalDeclarations.MultiScenErrorEnum.multiscenerrorXTSStartTime
        ElseIf Not Convert.ToSingle(DeltaTime.ToString("R")) = CheckDeltaTimeSeconds Then
            ScenError = GlobalDeclarations.MultiScenErrorEnum.multiscenerrorXTSDeltaTime
        End If
        Return ScenError
    End Function

    ''' <summary>
    ''' Resets header counts, section start records and flags before a header is read again. Tag
    ''' tables, index arrays and lists are not cleared here and keep their old contents until they
    ''' are rebuilt.
    ''' </summary>
    Friend Sub ClearFileInfoData()
        NumGeneralHeaderLines = 0
        StartingSumTagRecord = 0
        StartingTransWHDescRecord = 0
        StartingStaticRecord = 0
        StartingTransRecord = 0
        StartingTransWHRecord = 0
        StartingWHSummaryRecord = 0
        StartingDesignAlertRecord = 0
        StartingCostReportRecord = 0
        NumPointsPerCalculationStep = 0
        NumPointsPerTransWHStep = 0
        NumWHSummaryRecPerPipe = 0
        NumPipesInFile = 0
        NumParamsPerPipe = 0
        NumParamsPerPipeStatic = 0
        NumJctsInFile = 0
        NumParamsPerJct = 0
        NumParamsPerJctStatic = 0
        NumPumpsInFile = 0
        NumParamsPerPump = 0
        NumValvesInFile = 0
        NumParamsPerValve = 0
        NumHexsInFile = 0
        NumParamsPerHex = 0
        NumTanksInFile = 0
        NumParamsPerTank = 0
        NumParamsPerPipeHT = 0
        NumGSCVariables = 0
        NumGSCGoals = 0
        NumDataSets = 0
        ' A cleared header defaults to an XTS run (1), not a sim run.
        XTSFlag = 1
        GSCFlag = 0
        SizingFlag = 0
        NumTimeSteps = 0
        Frequency = 0
        DeltaTime = 0
        StartTime = 0
        StopTime = 0
        NumOptPipesInFile = 0
        NumParamsPerOptPipe = 0
        NumOptPumpsInFile = 0
        NumParamsPerOptPump = 0
        NumOptCVsInFile = 0
        NumParamsPerOptCV = 0
        NumOptGenJctsInFile = 0
        NumParamsPerOptGenJct = 0
        SSLFlag = 0
        NumParamsPerSlurry = 0
        FileFluidSource = 0
        NumPureFluidsInFile = 0
        NumFluidPramsPerPipe = 0
        NumFluidPramsPerJct = 0
        ' Unlike the other counts, this resets to 1, not 0. Keep it that way when adding resets
        ' here.
        PureFluidIDSplitCount = 1
        NumParamsPerPipeCostReport = 0
        NumParamsPerJctCostReport = 0
        NumForceSets = 0
        NumParmsPerForceSet = 0
        NumRunCompleteRecords = 0
        RunCompleteStatus = 0
        LastRecord = 0
        ' With this False, callers know the layout above no longer describes a file and the header
        ' has to be read again.
        FileInfoExists = False
        AxPointTableDone = False
    End Sub

    ''' <summary>
    ''' Debug dump. Writes the header values, then every record of the open results file, as text.
    ''' </summary>
    Friend Sub dbgConvertFileToASCII()
        ' FreeFile picks an unused file number, so this does not clash with OutFileNum, which
        ' stays open.
        Dim AscFileNum As Integer = FreeFile()
        Dim RecNum As Long
        Dim RecValue As Single

        ' OpenMode.Output truncates the file, so each call replaces the previous dump.
        FileOpen(AscFileNum, CommonFiles.BuildFilePath("transout12.asc", 7, 0), OpenMode.Output)
        PrintLine(AscFileNum, "File Version = " & CommonStrings.ToSTR(FileVersion))
        PrintLine(AscFileNum, "# Pipes = " & CommonStrings.ToSTR(NumPipesInFile))
        PrintLine(AscFileNum, "# Pipe Params = " & CommonStrings.ToSTR(NumParamsPerPipe))
        PrintLine(AscFileNum, "# Pipe Static Params = " & CommonStrings.ToSTR(NumParamsPerPipeStatic))
        PrintLine(AscFileNum, "# Jcts = " & CommonStrings.ToSTR(NumJctsInFile))
        PrintLine(AscFileNum, "# Jct Params = " & CommonStrings.ToSTR(NumParamsPerJct))
        PrintLine(AscFileNum, "# Jct Static Params = " & CommonStrings.ToSTR(NumParamsPerJctStatic))
        PrintLine(AscFileNum, "# Compressors/Fans = " & CommonStrings.ToSTR(NumPumpsInFile))
        PrintLine(AscFileNum, "# Compressors/Fan Params = " & CommonStrings.ToSTR(NumParamsPerPump))
        PrintLine(AscFileNum, "# Valves = " & CommonStrings.ToSTR(NumValvesInFile))
        PrintLine(AscFileNum, "# Valve Params = " & CommonStrings.ToSTR(NumParamsPerValve))
        PrintLine(AscFileNum, "# Hex = " & CommonStrings.ToSTR(NumHexsInFile))
        PrintLine(AscFileNum, "# Hex Params = " & CommonStrings.ToSTR(NumParamsPerHex))
        PrintLine(AscFileNum, "# Tanks = " & CommonStrings.ToSTR(NumTanksInFile))
        PrintLine(AscFileNum, "# Tank Params = " & CommonStrings.ToSTR(NumParamsPerTank))
        PrintLine(AscFileNum, "# Pipe HT Params = " & CommonStrings.ToSTR(NumParamsPerPipeHT))
        PrintLine(AscFileNum, "# Variables = " & CommonStrings.ToSTR(NumGSCVariables))
        PrintLine(AscFileNum, "# Goals = " & CommonStrings.ToSTR(NumGSCGoals))
        PrintLine(AscFileNum, "# Opt Pipes = " & CommonStrings.ToSTR(NumOptPipesInFile))
        PrintLine(AscFileNum, "# Opt Pipes Params = " & CommonStrings.ToSTR(NumParamsPerOptPipe))
        PrintLine(AscFileNum, "# Opt Compresssors/Fans = " & CommonStrings.ToSTR(NumOptPumpsInFile))
        PrintLine(AscFileNum, "# Opt Compresssors/Fan Params = " & CommonStrings.ToSTR(NumParamsPerOptPump))
        PrintLine(AscFileNum, "# Opt CVs = " & CommonStrings.ToSTR(NumOptCVsInFile))
        PrintLine(AscFileNum, "# Opt CV Params = " & CommonStrings.ToSTR(NumParamsPerOptCV))
        PrintLine(AscFileNum, "# Opt Gen Jcts = " & CommonStrings.ToSTR(NumOptGenJctsInFile))
        PrintLine(AscFileNum, "# Opt Gen Jct Params = " & CommonStrings.ToSTR(NumParamsPerOptGenJct))
        PrintLine(AscFileNum, "# Slurry Params = " & CommonStrings.ToSTR(NumParamsPerSlurry))
        PrintLine(AscFileNum, "# Chempak Fluids = " & CommonStrings.ToSTR(NumPureFluidsInFile))
        PrintLine(AscFileNum, "# Pipe Fluid Params = " & CommonStrings.ToSTR(NumFluidPramsPerPipe))
        PrintLine(AscFileNum, "# Jct Fluid Params = " & CommonStrings.ToSTR(NumFluidPramsPerJct))
        PrintLine(AscFileNum, "# Pipe Cost Params = " & CommonStrings.ToSTR(NumParamsPerPipeCostReport))
        PrintLine(AscFileNum, "# Jct Cost Params = " & CommonStrings.ToSTR(NumParamsPerJctCostReport))
        PrintLine(AscFileNum, "NumDataSets = " & CommonStrings.ToSTR(NumDataSets))
        PrintLine(AscFileNum, "NumTimeSteps = " & CommonStrings.ToSTR(NumTimeSteps))
        PrintLine(AscFileNum, "Frequency = " & CommonStrings.ToSTR(Frequency))
        PrintLine(AscFileNum, "DeltaTime = " & CommonStrings.ToSTR(DeltaTime))
        PrintLine(AscFileNum, "StartTime = " & CommonStrings.ToSTR(StartTime))
        PrintLine(AscFileNum, "StopTime = " & CommonStrings.ToSTR(StopTime))
        PrintLine(AscFileNum, "NumGeneralHeaderLines = " & CommonStrings.ToSTR(NumGeneralHeaderLines))
        PrintLine(AscFileNum, "NumPAmbientTablePairs = " & CommonStrings.ToSTR(NumPAmbientTablePairs))
        PrintLine(AscFileNum, "StartingSumTagRecord = " & CommonStrings.ToSTR(StartingSumTagRecord))
        PrintLine(AscFileNum, "StartingPipeInputRecord = " & CommonStrings.ToSTR(StartingPipeInputRecord))
        PrintLine(AscFileNum, "StartingJctInputRecord = " & CommonStrings.ToSTR(StartingJctInputRecord))
        PrintLine(AscFileNum, "StartingStaticRecord = " & CommonStrings.ToSTR(StartingStaticRecord))
        PrintLine(AscFileNum, "StartingTransRecord = " & CommonStrings.ToSTR(StartingTransRecord))
        PrintLine(AscFileNum, "StartingTransWHRecord = " & CommonStrings.ToSTR(StartingTransWHRecord))
        PrintLine(AscFileNum, "StartingWHSummaryRecord = " & CommonStrings.ToSTR(StartingWHSummaryRecord))
        PrintLine(AscFileNum, "StartingDesignAlertRecord = " & CommonStrings.ToSTR(StartingDesignAlertRecord))
        PrintLine(AscFileNum, "StartingForceSetMaxMinRecord = " & CommonStrings.ToSTR(StartingForceSetMaxMinRecord))
        PrintLine(AscFileNum, "StartingCostReportRecord = " & CommonStrings.ToSTR(StartingCostReportRecord))
        PrintLine(AscFileNum, "StartingRunCompleteRecord = " & CommonStrings.ToSTR(StartingRunCompleteRecord))
        PrintLine(AscFileNum, "OverallTotalAxPointRecs = " & CommonStrings.ToSTR(OverallTotalAxPointRecs))
        PrintLine(AscFileNum, "NumPointsPerCalculationStep = " & CommonStrings.ToSTR(NumPointsPerCalculationStep))
        PrintLine(AscFileNum, "NumPointsPerTransWHStep = " & CommonStrings.ToSTR(NumPointsPerTransWHStep))
        PrintLine(AscFileNum, "NumWHSummaryRecPerPipe = " & CommonStrings.ToSTR(NumWHSummaryRecPerPipe))
        PrintLine(AscFileNum, "TotalPipeWHSumRecords  = " & CommonStrings.ToSTR(TotalPipeWHSumRecords))
        PrintLine(AscFileNum, "=========================================")

        ' Record numbers start at 1. Every record is read as a 4-byte Single, whatever type the
        ' section actually wrote, so integer and tag records show up as reinterpreted float
        ' values. The loop stops when EOF is reached on OutFileNum.
        RecNum = 0
        Do While Not EOF(OutFileNum)
            RecNum += 1
            FileGet(OutFileNum, RecValue, RecNum)
            PrintLine(AscFileNum, "Rec " & CommonStrings.ToSTR(RecNum) & ": " & RecValue)
        Loop
        FileClose(AscFileNum)
    End Sub

    ''' <summary>
    ''' Maps an object tag to its index in the file's tables. Returns 0 when the tag, or the table,
    ''' is missing and for unhandled types. TagSigned is passed ByRef but never changed.
    ''' </summary>
    Friend Function GetObjIndexFromTag(ByRef ObjectType As GlobalDeclarations.TransObjTypeEnum, ByRef TagSigned As Integer, Optional SuggestedIndex As Integer = 0) As Integer
        ' The sign of the tag is dropped, so tags -12 and 12 resolve to the same object.
        Dim Tag As Integer = Math.Abs(TagSigned)
        ' In EXE mode, runtime errors in the lookup are not raised to the caller. Execution
        ' continues, and the result stays at the 0 set just below.
        If GlobalDeclarations.EXE_Mode Then
            On Error Resume Next
        End If
        GetObjIndexFromTag = 0
        Select Case ObjectType
            ' Slurry and pipe heat-transfer data are stored per pipe, so they use the pipe tag
            ' table.
            Case GlobalDeclarations.TransObjTypeEnum.TransObjTypePipe, GlobalDeclarations.TransObjTypeEnum.TransObjTypeSlurry, GlobalDeclarations.TransObjTypeEnum.TransObjTypePipeHT
                If PipeTagTable IsNot Nothing AndAlso PipeTagTable.ContainsKey(Tag) Then
                    Return PipeTagTable(Tag)
                Else
                    Return 0
                End If
            Case GlobalDeclarations.TransObjTypeEnum.TransObjTypeJct
                If JctTagTable IsNot Nothing AndAlso JctTagTable.ContainsKey(Tag) Then
                    Return JctTagTable(Tag)
                Else
                    Return 0
                End If
            Case GlobalDeclarations.TransObjTypeEnum.TransObjTypePump
                If PumpTagTable IsNot Nothing AndAlso PumpTagTable.ContainsKey(Tag) Then
                    Return PumpTagTable(Tag)
                Else
                    Return 0
                End If
            Case GlobalDeclarations.TransObjTypeEnum.TransObjTypeValve
                If ValveTagTable IsNot Nothing AndAlso ValveTagTable.ContainsKey(Tag) Then
                    Return ValveTagTable(Tag)
                Else
                    Return 0
                End If
            Case GlobalDeclarations.TransObjTypeEnum.TransObjTypeHex
                If HexTagTable IsNot Nothing AndAlso HexTagTable.ContainsKey(Tag) Then
                    Return HexTagTable(Tag)
                Else
                    Return 0
                End If
            Case GlobalDeclarations.TransObjTypeEnum.TransObjTypeTank
                If TankTagTable IsNot Nothing AndAlso TankTagTable.ContainsKey(Tag) Then
                    Return TankTagTable(Tag)
                Else
                    Return 0
                End If
            Case GlobalDeclarations.TransObjTypeEnum.TransObjTypeOptPipe
                If OptPipeTagTable IsNot Nothing AndAlso OptPipeTagTable.ContainsKey(Tag) Then
                    Return CInt(OptPipeTagTable(Tag))
                Else
                    Return 0
                End If
            Case GlobalDeclarations.TransObjTypeEnum.TransObjTypeOptPump
                If OptPumpTagTable IsNot Nothing AndAlso OptPumpTagTable.ContainsKey(Tag) Then
                    Return CInt(OptPumpTagTable(Tag))
                Else
                    Return 0
                End If
            Case GlobalDeclarations.TransObjTypeEnum.TransObjTypeOptCV
                If OptCVTagTable IsNot Nothing AndAlso OptCVTagTable.ContainsKey(Tag) Then
                    Return CInt(OptCVTagTable(Tag))
                Else
                    Return 0
                End If
            Case GlobalDeclarations.TransObjTypeEnum.TransObjTypeOptGenJct
                If OptGenJctTagTable IsNot Nothing AndAlso OptGenJctTagTable.ContainsKey(Tag) Then
                    Return CInt(OptGenJctTagTable(Tag))
                Else
                    Return 0
                End If
            ' ChempakIR tags are not resolved here and always return 0. Outside EXE mode, reaching
            ' this case stops in the debugger.
            Case GlobalDeclarations.TransObjTypeEnum.TransObjTypeChempakIR
                If Not GlobalDeclarations.EXE_Mode Then
                    Debug.Assert(False)
                End If
        End Select
    End Function

    ''' <summary>
    ''' Finds the 1-based position of a pure fluid ID in PureFluidID. Returns 0 if the ID is not
    ''' among the first NumPureFluidsInFile entries.
    ''' </summary>
    Private Function GetFluidObjectFromIR(ByRef Tag As Long, Optional SuggestedIndex As Integer = 0) As Integer
        Dim FluidIndex As Integer = 0
        ' A caller that already knows the likely position can pass it to skip the scan. It must be
        ' a valid index into PureFluidID, or the access throws. If that entry does not hold Tag,
        ' the full scan still runs.
        If SuggestedIndex > 0 Then
            If PureFluidID(SuggestedIndex) = Tag Then Return SuggestedIndex
        End If
        Dim i As Integer
        ' Slot 0 is never checked, which is why 0 can mean "not found". If an ID appears twice,
        ' the lowest index wins.
        For i = 1 To NumPureFluidsInFile
            If PureFluidID(i) = Tag Then
                FluidIndex = i
                Exit For
            End If
        Next
        Return FluidIndex
    End Function
End Class
