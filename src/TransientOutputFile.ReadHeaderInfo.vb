' Reads the general header of a transient output file, after GetVersion has set FileVersion, and
' fills the class's counts, flags and timing fields. The number of header values depends on
' FileVersion, and for version 4 also on the application that wrote the file. Values 2 through
' that count are read into HeaderLine, from fixed records in a binary file or line by line in an
' ASCII file, and then copied out by slot number. Newer versions add fields at higher slots. An
' ambient pressure table stored right after the header is then read, and NumGeneralHeaderLines is
' enlarged to cover it.
Option Strict Off
Option Explicit On

Partial Friend Class TransientOutputFile




    Private Function ReadHeaderInfo() As Boolean
        Const HeaderLineSize As Integer = 59
        Dim j As Integer
        Dim HeaderLine() As Single
        Dim b As appNumbers
        Dim ver As Single
        Dim dumrx As Single, dumry As Single
        Dim ln As String
        Dim intln As Integer

        ' With On Error Resume Next active in EXE mode, a failed read or conversion goes on to the
        ' next statement instead of stopping, so the function can still return True.
        If EXE_Mode Then On Error Resume Next
        GetVersion()
        ' The array is sized 0 to 59 so that each slot index equals its header record number; the
        ' loop below never fills slots 0 and 1.
        ReDim HeaderLine(HeaderLineSize)
        Select Case FileVersion
            Case 1 'versions through 3.0f do not include version
                NumGeneralHeaderLines = 0
            Case 2
                NumGeneralHeaderLines = 31
            Case 3
                NumGeneralHeaderLines = 39
            Case 4
                ' Version 4 layouts differ by writing application; if b matches neither case,
                ' NumGeneralHeaderLines keeps whatever value it already held.
                GetAppNumAndVersionWritten(b, ver)
                Select Case b
                    Case appNumbers.appNumberFathom
                        NumGeneralHeaderLines = 41
                    Case appNumbers.appNumberArrow
                        NumGeneralHeaderLines = 43
                End Select
            Case 5
                NumGeneralHeaderLines = 47
            Case 6
                NumGeneralHeaderLines = 50
            Case 7
                NumGeneralHeaderLines = 52
            Case 8
                NumGeneralHeaderLines = 53
            Case 9
                NumGeneralHeaderLines = 55
            Case 10, 11, 12
                NumGeneralHeaderLines = 55
            Case 13
                NumGeneralHeaderLines = 56
            Case 14, 15
                NumGeneralHeaderLines = 57
            Case 16, 17
                NumGeneralHeaderLines = 58
            Case 18
                NumGeneralHeaderLines = 59

            ' An unrecognised version returns False before anything else is read.
            Case Else
                Return False
        End Select

        ' For version 1 the count is 0, so this loop does not run and every slot keeps its initial
        ' zero.
        For j = 2 To NumGeneralHeaderLines
            If Not ASCIIFile Then
                ' In binary mode each header value is a Single read from record number j, so the
                ' reads do not depend on file position.
                FileGet(OutFileNum, HeaderLine(j), j)
            Else
                ln = LineInput(OutFileNum)
                ' Under Option Strict Off the text line is converted implicitly to Single.
                HeaderLine(j) = ln
            End If
        Next j

        ' Item counts are assigned straight from the Single slots, while parameter counts go
        ' through CInteger.
        NumPipesInFile = HeaderLine(5)
        NumParamsPerPipeStatic = CInteger(HeaderLine(6), False)
        NumParamsPerPipe = CInteger(HeaderLine(7), False)
        NumJctsInFile = HeaderLine(8)
        NumParamsPerJctStatic = CInteger(HeaderLine(9), False)
        NumParamsPerJct = CInteger(HeaderLine(10), False)
        NumPumpsInFile = HeaderLine(11)
        NumParamsPerPump = CInteger(HeaderLine(12), False)
        NumValvesInFile = HeaderLine(13)
        NumParamsPerValve = CInteger(HeaderLine(14), False)
        NumHexsInFile = HeaderLine(15)
        NumParamsPerHex = CInteger(HeaderLine(16), False)
        NumTanksInFile = HeaderLine(17)
        NumParamsPerTank = CInteger(HeaderLine(18), False)

        If FileVersion >= 16 Then
            ' Slot 58 exists only from version 16 on, whose header holds 58 values.
            NumParamsPerPipeHT = CInteger(HeaderLine(58), False)
        End If
        NumGSCVariables = HeaderLine(19)
        NumGSCGoals = HeaderLine(20)
        NumDataSets = HeaderLine(21)

        VarPropsSetting = CInteger(HeaderLine(22), False)
        PAmbient = HeaderLine(23)
        XTSFlag = CInteger(HeaderLine(24), False)
        GSCFlag = CInteger(HeaderLine(25), False)
        SizingFlag = CInteger(HeaderLine(26), False)
        NumTimeSteps = HeaderLine(27)
        Frequency = HeaderLine(28)
        DeltaTime = HeaderLine(29)
        StartTime = HeaderLine(30)
        StopTime = HeaderLine(31)
        '32 is full flow only consion NumGeneralHeaderLines = 31

        If FileVersion >= 5 Then
            ' Slots 40 and 41 mean different things by version: for version 4 they hold fluid
            ' counts (Arrow) or cost report counts (others), and from version 5 on they hold
            ' slurry data.
            SSLFlag = CInteger(HeaderLine(40), False)
            NumParamsPerSlurry = CInteger(HeaderLine(41), False)
        End If
        If FileVersion >= 3 Then
            NumOptPipesInFile = CInteger(HeaderLine(32), False)
            NumParamsPerOptPipe = CInteger(HeaderLine(33), False)
            NumOptPumpsInFile = CInteger(HeaderLine(34), False)
            NumParamsPerOptPump = CInteger(HeaderLine(35), False)
            NumOptCVsInFile = CInteger(HeaderLine(36), False)
            NumParamsPerOptCV = CInteger(HeaderLine(37), False)
            NumOptGenJctsInFile = CInteger(HeaderLine(38), False)
            NumParamsPerOptGenJct = CInteger(HeaderLine(39), False)
        End If

        ' For version 4 Arrow, the header has 43 values, so slots 40 to 43 carry the fluid fields;
        ' from version 5 the fluid fields move to slots 42 to 45.
        If FileVersion = 4 And b = appNumbers.appNumberArrow Then
            FileFluidSource = CInteger(HeaderLine(40), False)
            NumPureFluidsInFile = CInteger(HeaderLine(41), False)
            NumFluidPramsPerPipe = CInteger(HeaderLine(42), False)
            NumFluidPramsPerJct = CInteger(HeaderLine(43), False)
        ElseIf FileVersion >= 5 Then
            FileFluidSource = CInteger(HeaderLine(42), False)
            NumPureFluidsInFile = CInteger(HeaderLine(43), False)
            NumFluidPramsPerPipe = CInteger(HeaderLine(44), False)
            NumFluidPramsPerJct = CInteger(HeaderLine(45), False)
        End If

        If (FileVersion = 4) And b <> appNumbers.appNumberArrow Then
            NumParamsPerPipeCostReport = CInteger(HeaderLine(40), False)
            NumParamsPerJctCostReport = CInteger(HeaderLine(41), False)
        ElseIf FileVersion >= 5 Then
            NumParamsPerPipeCostReport = CInteger(HeaderLine(46), False)
            NumParamsPerJctCostReport = CInteger(HeaderLine(47), False)
        End If


        If FileVersion >= 6 Then
            PAmbientVariation = CInteger(HeaderLine(48), False)
            SubZeroDensity = HeaderLine(49)
            NumPAmbientTablePairs = CInteger(HeaderLine(50), False)
            ' A new empty table is created for every version 6 or later file, even when it has no
            ' pairs.
            PAmbientTable = New RawDataSet
        End If
        If FileVersion >= 7 Then
            CavitationModelUsed = CInteger(HeaderLine(51), False)
            PipeOutputSupportsPartiallyFull = HeaderLine(52)
        End If
        If FileVersion >= 8 Then
            TotalNumDARecords = CInteger(HeaderLine(53), False)
            intln = DesignAlertMgr.GetTotalDAOutputRecords()
        End If

        If (FileVersion >= 9) Then
            NumForceSets = CInteger(HeaderLine(54), False)
            NumParmsPerForceSet = CInteger(HeaderLine(55), False)
        End If

        ' These are reset before the version check so files older than version 13 leave them at
        ' zero.
        NumAxPointParams = 0
        OverallTotalAxPointRecs = 0
        AxPointTableDone = False
        If FileVersion >= 13 Then
            NumAxPointParams = CInteger(HeaderLine(56), False)
        End If

        FilePipeRadialTempMode = 0
        If FileVersion >= 14 Then
        End If


        NumGasBubParams = 0
        OverallTotalGasBubbleRecs = 0
        GasBubbleTableDone = False
        If FileVersion >= 18 Then
        End If

        If FileVersion >= 6 Then
            If NumPAmbientTablePairs > 0 Then

                ' Each pair is an x then a y value stored after the general header.
                For j = 1 To NumPAmbientTablePairs
                    If Not ASCIIFile Then
                        ' Pair j sits at records N+2j-1 and N+2j; with N = 50 for version 6, pair
                        ' 1 is at 51 and 52 and pair 2 at 53 and 54.
                        FileGet(OutFileNum, dumrx, NumGeneralHeaderLines + j * 2 - 1)
                        FileGet(OutFileNum, dumry, NumGeneralHeaderLines + j * 2)
                    Else
                        Dim dumln As String
                        dumln = LineInput(OutFileNum)
                        dumrx = dumln
                        dumln = LineInput(OutFileNum)
                        dumry = dumln
                    End If
                    PAmbientTable.AddXYData(dumrx, dumry, 1, 0, False)
                Next j
                ' Arrays are set up only once, after all pairs have been added.
                PAmbientTable.SetupArraysInSolverUnits(-1, -1, -1, False, -1)
                ' The header count grows past the table so later record offsets start after it;
                ' for example, 50 plus 3 pairs gives 56.
                NumGeneralHeaderLines = NumGeneralHeaderLines + NumPAmbientTablePairs * 2
            End If
        End If

        Return True
    End Function
End Class
