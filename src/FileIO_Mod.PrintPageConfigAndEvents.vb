' Loads and saves program settings and event data in a keyed text format, and manages the output
' files used for spreadsheet export. Print page settings are read key by key through GetInputLine
' into five shared PrintPageConfigs entries. They are written back by rewriting only the
' [PrintPageConfig] section of the INI file through a temporary copy. Transient events are written
' as a count line followed by numbered lines, and read back by asking for the same numbered keys,
' so the two event routines must keep matching key names. The export routines fill
' ExcelExportTransFile and NumExcelExportTransFiles, which the close routine later walks and
' resets.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Drawing.Drawing2D
Imports EGIS.ShapeFileLib
Imports CodeBase.ComponentData
Imports DevExpress.Spreadsheet
Imports DevExpress.XtraSpreadsheet.Commands
Imports CodeBase.VehicleObjNS
Imports CodeBase.InputTimeSeriesDataSetNS
Imports System.Text.Json
Imports CodeBase.FileIO_Mod
Imports CodeBase.CompFileAttachment
Imports DevExpress.Data.Diagram.Functions
Imports System.IO.Compression
Imports CodeBase.Units_Mod
Imports System.Data.SqlClient
Imports CodeBase.SSMS_DB_Read
Imports CodeBase.ExceedSpreadSheetService.XMLDef
Imports CodeBase.TimeseriesConfigurationNS
Imports CodeBase.VOCThermoApp.XMLDef
Imports System.CodeDom
Imports CodeBase.RoadwayDesign.XMLDef
Imports CodeBase.RoadwayDesign
Imports CodeBase.TunnelDesignWindow.XMLDef
Imports CodeBase.TunnelDesignWindow
Imports CodeBase.ScenarioWinServiceNS.XMLDef
Imports CodeBase.ScenarioWinServiceNS
Imports CodeBase.TraffSimNS
Imports CodeBase.TransientTrafficSim
Imports CodeBase.VehicleObjDatabaseXmlService

Partial Module FileIO_Mod

    ''' <summary>
    ''' Fills fields of PrintPageConfigs items 1 to 5 from keyed lines. For each key, GetInputLine
    ''' returns the value text in Result and a positive ArraySize when the key is found; a missing
    ''' key leaves that field unchanged in all five configs. The text is split on commas, field 0 is
    ''' not read, and fields 1 to 5 go to configs 1 to 5. Any conversion or index failure outside
    ''' the BoxMiddleText block stops reading and sets ErrLocation to "Print Page Configuration".
    ''' Fields already assigned before the failure keep their new values.
    ''' </summary>
    Public Sub PrintPageConfigRead(ByRef ErrLocation As String)
        Try
            Dim ArraySize As Integer
            Dim Result As String
            Dim RecordArray() As String
            ArraySize = 0
            Result = ""

            Call GetInputLine("BoxFont", ArraySize, Result, ErrLocation)
            If ArraySize > 0 Then
                RecordArray = Result.Split(CType(",", Char))
                ' Text fields are stored with commas and line breaks replaced by the characters
                ' with codes 20 and 21, so they survive the comma split. This reverses that
                ' replacement before FontFromString parses the font description.
                PrintPageConfigs.Item(1).BoxFont = FontFromString(RecordArray(1).Replace(CType(Convert.ToChar(20), String), ",").Replace(CType(Convert.ToChar(21), String), vbNewLine))
                PrintPageConfigs.Item(2).BoxFont = FontFromString(RecordArray(2).Replace(CType(Convert.ToChar(20), String), ",").Replace(CType(Convert.ToChar(21), String), vbNewLine))
                PrintPageConfigs.Item(3).BoxFont = FontFromString(RecordArray(3).Replace(CType(Convert.ToChar(20), String), ",").Replace(CType(Convert.ToChar(21), String), vbNewLine))
                PrintPageConfigs.Item(4).BoxFont = FontFromString(RecordArray(4).Replace(CType(Convert.ToChar(20), String), ",").Replace(CType(Convert.ToChar(21), String), vbNewLine))
                PrintPageConfigs.Item(5).BoxFont = FontFromString(RecordArray(5).Replace(CType(Convert.ToChar(20), String), ",").Replace(CType(Convert.ToChar(21), String), vbNewLine))
            End If

            Call GetInputLine("BoxHeight", ArraySize, Result, ErrLocation)
            If ArraySize > 0 Then
                RecordArray = Result.Split(CType(",", Char))
                ' Example: a Result of "x,10,20,30,40,50" gives BoxHeight 10, 20, 30, 40 and 50 to
                ' configs 1 to 5. With fewer than six fields, the missing index throws and the
                ' outer Catch ends the whole read.
                PrintPageConfigs.Item(1).BoxHeight = CType(RecordArray(1), Integer)
                PrintPageConfigs.Item(2).BoxHeight = CType(RecordArray(2), Integer)
                PrintPageConfigs.Item(3).BoxHeight = CType(RecordArray(3), Integer)
                PrintPageConfigs.Item(4).BoxHeight = CType(RecordArray(4), Integer)
                PrintPageConfigs.Item(5).BoxHeight = CType(RecordArray(5), Integer)
            End If

            Call GetInputLine("BoxMiddleText", ArraySize, Result, ErrLocation)
            If ArraySize > 0 Then
                ' This inner Try swallows any failure, so a short or bad BoxMiddleText line keeps
                ' the configs assigned before the failure. Reading then continues with BoxPosition
                ' instead of aborting.
                Try
                    RecordArray = Result.Split(CType(",", Char))
                    PrintPageConfigs.Item(1).BoxMiddleText = RecordArray(1).Replace(CType(Convert.ToChar(20), String), ",").Replace(CType(Convert.ToChar(21), String), vbNewLine)
                    PrintPageConfigs.Item(2).BoxMiddleText = RecordArray(2).Replace(CType(Convert.ToChar(20), String), ",").Replace(CType(Convert.ToChar(21), String), vbNewLine)
                    PrintPageConfigs.Item(3).BoxMiddleText = RecordArray(3).Replace(CType(Convert.ToChar(20), String), ",").Replace(CType(Convert.ToChar(21), String), vbNewLine)
                    PrintPageConfigs.Item(4).BoxMiddleText = RecordArray(4).Replace(CType(Convert.ToChar(20), String), ",").Replace(CType(Convert.ToChar(21), String), vbNewLine)
                    PrintPageConfigs.Item(5).BoxMiddleText = RecordArray(5).Replace(CType(Convert.ToChar(20), String), ",").Replace(CType(Convert.ToChar(21), String), vbNewLine)
                Catch ex As Exception

                End Try
            End If

            Call GetInputLine("BoxPosition", ArraySize, Result, ErrLocation)
            If ArraySize > 0 Then
                RecordArray = Result.Split(CType(",", Char))
                ' Under Option Strict Off, these enum casts convert the text at run time. Text
                ' that cannot convert throws and ends the read in the outer Catch.
                PrintPageConfigs.Item(1).BoxPosition = CType(RecordArray(1), Print_Form.BoxPositionEnum)
                PrintPageConfigs.Item(2).BoxPosition = CType(RecordArray(2), Print_Form.BoxPositionEnum)
                PrintPageConfigs.Item(3).BoxPosition = CType(RecordArray(3), Print_Form.BoxPositionEnum)
                PrintPageConfigs.Item(4).BoxPosition = CType(RecordArray(4), Print_Form.BoxPositionEnum)
                PrintPageConfigs.Item(5).BoxPosition = CType(RecordArray(5), Print_Form.BoxPositionEnum)
            End If

            Call GetInputLine("ImagePath", ArraySize, Result, ErrLocation)
            If ArraySize > 0 Then
                RecordArray = Result.Split(CType(",", Char))
                PrintPageConfigs.Item(1).ImagePath = RecordArray(1).Replace(CType(Convert.ToChar(20), String), ",").Replace(CType(Convert.ToChar(21), String), vbNewLine)
                PrintPageConfigs.Item(2).ImagePath = RecordArray(2).Replace(CType(Convert.ToChar(20), String), ",").Replace(CType(Convert.ToChar(21), String), vbNewLine)
                PrintPageConfigs.Item(3).ImagePath = RecordArray(3).Replace(CType(Convert.ToChar(20), String), ",").Replace(CType(Convert.ToChar(21), String), vbNewLine)
                PrintPageConfigs.Item(4).ImagePath = RecordArray(4).Replace(CType(Convert.ToChar(20), String), ",").Replace(CType(Convert.ToChar(21), String), vbNewLine)
                PrintPageConfigs.Item(5).ImagePath = RecordArray(5).Replace(CType(Convert.ToChar(20), String), ",").Replace(CType(Convert.ToChar(21), String), vbNewLine)

            End If

            Call GetInputLine("Landscape", ArraySize, Result, ErrLocation)
            If ArraySize > 0 Then
                RecordArray = Result.Split(CType(",", Char))
                PrintPageConfigs.Item(1).Landscape = CType(RecordArray(1), Boolean)
                PrintPageConfigs.Item(2).Landscape = CType(RecordArray(2), Boolean)
                PrintPageConfigs.Item(3).Landscape = CType(RecordArray(3), Boolean)
                PrintPageConfigs.Item(4).Landscape = CType(RecordArray(4), Boolean)
                PrintPageConfigs.Item(5).Landscape = CType(RecordArray(5), Boolean)
            End If

            Call GetInputLine("LineColor", ArraySize, Result, ErrLocation)
            If ArraySize > 0 Then
                RecordArray = Result.Split(CType(",", Char))
                ' Colours are kept as OLE colour integers, and FromOle turns each back into a
                ' Color.
                PrintPageConfigs.Item(1).LineColor = ColorTranslator.FromOle(CType(RecordArray(1), Integer))
                PrintPageConfigs.Item(2).LineColor = ColorTranslator.FromOle(CType(RecordArray(2), Integer))
                PrintPageConfigs.Item(3).LineColor = ColorTranslator.FromOle(CType(RecordArray(3), Integer))
                PrintPageConfigs.Item(4).LineColor = ColorTranslator.FromOle(CType(RecordArray(4), Integer))
                PrintPageConfigs.Item(5).LineColor = ColorTranslator.FromOle(CType(RecordArray(5), Integer))
            End If

            Call GetInputLine("LineStyle", ArraySize, Result, ErrLocation)
            If ArraySize > 0 Then
                RecordArray = Result.Split(CType(",", Char))
                PrintPageConfigs.Item(1).LineStyle = CType(RecordArray(1), DashStyle)
                PrintPageConfigs.Item(2).LineStyle = CType(RecordArray(2), DashStyle)
                PrintPageConfigs.Item(3).LineStyle = CType(RecordArray(3), DashStyle)
                PrintPageConfigs.Item(4).LineStyle = CType(RecordArray(4), DashStyle)
                PrintPageConfigs.Item(5).LineStyle = CType(RecordArray(5), DashStyle)
            End If

            Call GetInputLine("LineWidth", ArraySize, Result, ErrLocation)
            If ArraySize > 0 Then
                RecordArray = Result.Split(CType(",", Char))
                PrintPageConfigs.Item(1).LineWidth = CType(RecordArray(1), Integer)
                PrintPageConfigs.Item(2).LineWidth = CType(RecordArray(2), Integer)
                PrintPageConfigs.Item(3).LineWidth = CType(RecordArray(3), Integer)
                PrintPageConfigs.Item(4).LineWidth = CType(RecordArray(4), Integer)
                PrintPageConfigs.Item(5).LineWidth = CType(RecordArray(5), Integer)
            End If

            Call GetInputLine("marginBottom", ArraySize, Result, ErrLocation)
            If ArraySize > 0 Then
                RecordArray = Result.Split(CType(",", Char))
                ' Margins are parsed by CDecimalRead and then narrowed to Single.
                PrintPageConfigs.Item(1).marginBottom = CType(CDecimalRead(RecordArray(1)), Single)
                PrintPageConfigs.Item(2).marginBottom = CType(CDecimalRead(RecordArray(2)), Single)
                PrintPageConfigs.Item(3).marginBottom = CType(CDecimalRead(RecordArray(3)), Single)
                PrintPageConfigs.Item(4).marginBottom = CType(CDecimalRead(RecordArray(4)), Single)
                PrintPageConfigs.Item(5).marginBottom = CType(CDecimalRead(RecordArray(5)), Single)
            End If

            Call GetInputLine("marginLeft", ArraySize, Result, ErrLocation)
            If ArraySize > 0 Then
                RecordArray = Result.Split(CType(",", Char))
                PrintPageConfigs.Item(1).marginLeft = CType(CDecimalRead(RecordArray(1)), Single)
                PrintPageConfigs.Item(2).marginLeft = CType(CDecimalRead(RecordArray(2)), Single)
                PrintPageConfigs.Item(3).marginLeft = CType(CDecimalRead(RecordArray(3)), Single)
                PrintPageConfigs.Item(4).marginLeft = CType(CDecimalRead(RecordArray(4)), Single)
                PrintPageConfigs.Item(5).marginLeft = CType(CDecimalRead(RecordArray(5)), Single)
            End If

            Call GetInputLine("marginRight", ArraySize, Result, ErrLocation)
            If ArraySize > 0 Then
                RecordArray = Result.Split(CType(",", Char))
                PrintPageConfigs.Item(1).marginRight = CType(CDecimalRead(RecordArray(1)), Single)
                PrintPageConfigs.Item(2).marginRight = CType(CDecimalRead(RecordArray(2)), Single)
                PrintPageConfigs.Item(3).marginRight = CType(CDecimalRead(RecordArray(3)), Single)
                PrintPageConfigs.Item(4).marginRight = CType(CDecimalRead(RecordArray(4)), Single)
                PrintPageConfigs.Item(5).marginRight = CType(CDecimalRead(RecordArray(5)), Single)
            End If

            Call GetInputLine("marginTop", ArraySize, Result, ErrLocation)
            If ArraySize > 0 Then
                RecordArray = Result.Split(CType(",", Char))
                PrintPageConfigs.Item(1).marginTop = CType(CDecimalRead(RecordArray(1)), Single)
                PrintPageConfigs.Item(2).marginTop = CType(CDecimalRead(RecordArray(2)), Single)
                PrintPageConfigs.Item(3).marginTop = CType(CDecimalRead(RecordArray(3)), Single)
                PrintPageConfigs.Item(4).marginTop = CType(CDecimalRead(RecordArray(4)), Single)
                PrintPageConfigs.Item(5).marginTop = CType(CDecimalRead(RecordArray(5)), Single)
            End If

            Call GetInputLine("Scaling", ArraySize, Result, ErrLocation)
            If ArraySize > 0 Then
                RecordArray = Result.Split(CType(",", Char))
                PrintPageConfigs.Item(1).Scaling = CType(RecordArray(1), Integer)
                PrintPageConfigs.Item(2).Scaling = CType(RecordArray(2), Integer)
                PrintPageConfigs.Item(3).Scaling = CType(RecordArray(3), Integer)
                PrintPageConfigs.Item(4).Scaling = CType(RecordArray(4), Integer)
                PrintPageConfigs.Item(5).Scaling = CType(RecordArray(5), Integer)
            End If

            Call GetInputLine("StretchImage", ArraySize, Result, ErrLocation)
            If ArraySize > 0 Then
                RecordArray = Result.Split(CType(",", Char))
                PrintPageConfigs.Item(1).StretchImage = CType(RecordArray(1), Boolean)
                PrintPageConfigs.Item(2).StretchImage = CType(RecordArray(2), Boolean)
                PrintPageConfigs.Item(3).StretchImage = CType(RecordArray(3), Boolean)
                PrintPageConfigs.Item(4).StretchImage = CType(RecordArray(4), Boolean)
                PrintPageConfigs.Item(5).StretchImage = CType(RecordArray(5), Boolean)
            End If

            Call GetInputLine("PaperKind", ArraySize, Result, ErrLocation)
            If ArraySize > 0 Then
                RecordArray = Result.Split(CType(",", Char))
                PrintPageConfigs.Item(1).PaperKind = CType(RecordArray(1), System.Drawing.Printing.PaperKind)
                PrintPageConfigs.Item(2).PaperKind = CType(RecordArray(2), System.Drawing.Printing.PaperKind)
                PrintPageConfigs.Item(3).PaperKind = CType(RecordArray(3), System.Drawing.Printing.PaperKind)
                PrintPageConfigs.Item(4).PaperKind = CType(RecordArray(4), System.Drawing.Printing.PaperKind)
                PrintPageConfigs.Item(5).PaperKind = CType(RecordArray(5), System.Drawing.Printing.PaperKind)
            End If

            ' Reached only when every key above was read without an uncaught error, so the caller
            ' sees an empty ErrLocation as success whatever the GetInputLine calls wrote to it.
            ErrLocation = ""
        Catch ex As Exception
            ErrLocation = "Print Page Configuration"
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the [PrintPageConfig] section of the INI file while keeping the lines around it.
    ''' Lines are copied to a temp file up to and including the section header, and
    ''' SavePrintPageConfig writes the new section body. The old body is then skipped up to the next
    ''' header, and the rest is copied. The INI file is overwritten only after the temp file is
    ''' complete and closed, so a failure before that point leaves it as it was.
    ''' </summary>
    Public Sub Write_INI_PrintPageConfig()

        Dim TextString As String
        Dim TempFile As String
        Dim ValidFileNames As FilePathObj.pathtypeEnum
        Dim TempStreamWriter As StreamWriter
        Dim StreamReader As StreamReader
        Try

            'Open temp file
            ValidFileNames = FilePathObj.pathtypeEnum.pathtypeINIFile
            TempFile = GetTempFileName(ValidFileNames)
            TempStreamWriter = New StreamWriter(TempFile, False, System.Text.Encoding.Default)

            'Open id name file to read
            StreamReader = New StreamReader(INI_FileName, System.Text.Encoding.Default)

            TextString = ""

            'Read starting point of data to be replaced
            Do Until TextString = "[PrintPageConfig]" Or StreamReader.EndOfStream

                ' Lines copied here and in the tail loop are trimmed, so leading and trailing
                ' spaces in the INI file are lost in the rewrite. Trimming also lets an indented
                ' header match.
                TextString = StreamReader.ReadLine
                TextString = TextString.Trim()

                'Write line from Start File to Temp file
                TempStreamWriter.WriteLine(TextString)

            Loop

            'Write data to be replaced
            If StreamReader.EndOfStream AndAlso TextString <> "[PrintPageConfig]" Then
                ' Reached when the file had no [PrintPageConfig] header, so the section is
                ' appended at the end after a blank line. If the header is the file's last line,
                ' TextString already equals it and no second header is written.
                TempStreamWriter.WriteLine()
                TempStreamWriter.WriteLine("[PrintPageConfig]")
            End If

            ' Must run after the header is written and before the old body is skipped, so the new
            ' body lands directly under the header.
            SavePrintPageConfig(TempStreamWriter)

            'Read to end of section
            TextString = ""
            ' Discards the old section body. Lines here are not trimmed, so only a line whose
            ' first character is [ ends the skip. That line is the next section header and is kept
            ' below.
            Do Until (Not String.IsNullOrEmpty(TextString) AndAlso TextString.Substring(0, 1) = "[") Or StreamReader.EndOfStream
                TextString = StreamReader.ReadLine()
            Loop

            'if there is more to the input file, finish output
            If Not String.IsNullOrEmpty(TextString) AndAlso TextString.Substring(0, 1) = "[" Then
                ' The header that ended the skip has already been consumed from the stream, so it
                ' is written here before the remaining lines are copied.
                TempStreamWriter.WriteLine(TextString)
                TextString = ""
                Do Until StreamReader.EndOfStream
                    TextString = StreamReader.ReadLine()
                    TextString = TextString.Trim()
                    TempStreamWriter.WriteLine(TextString)
                Loop
            End If

            'Close files
            TempStreamWriter.Close()
            StreamReader.Close()
            ' Both streams are closed first, so the copy sees the finished temp file and the INI
            ' file is not held open.
            FileCopy(TempFile, INI_FileName)
            Kill(TempFile)

            'Backup INI file
            BackupFile(FilePathObj.pathtypeEnum.pathtypeINIFile)

        Catch ex As Exception
            Dim INIStreamWriter As StreamWriter
            ' A null reader means the INI file was never opened. In that case, if no INI file exists,
            ' an empty one is created; otherwise the reader is closed.
            If StreamReader IsNot Nothing Then
                StreamReader.Close()
            ElseIf Not FileExists(INI_FileName) Then
                INIStreamWriter = New StreamWriter(INI_FileName, False, System.Text.Encoding.Default)
                INIStreamWriter.Close()
            End If
            ' Err.Number and Err.Description still describe the caught exception here, so the
            ' message shows its error number and text.
            TextString = "Error updating initialization page configration. User updates not made. Error #" & ToSTR(Err.Number) & ": " & Err.Description
            ShowMessage(TextString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            If TempStreamWriter IsNot Nothing Then TempStreamWriter.Close()
            ' Removes the partial temp file so it is not left behind after a failed update.
            If FileExists(TempFile) Then Kill(TempFile)
            Exit Sub
        End Try

    End Sub

    Friend Sub AutoVaryControlsRead(ByVal AllRequired As Integer, ByVal ErrLocation As String)
    End Sub

    Friend Sub Read_INI_AutoVaryControls()

    End Sub


    ''' <summary>
    ''' Appends a CRLF when the file does not already end with one. Example: "abc" becomes "abc"
    ''' followed by CRLF, while a file ending in CRLF is left alone. The whole file is read into
    ''' memory just to check its last two characters.
    ''' </summary>
    Friend Sub InsureBlankLineAtEOF(ByRef FileName As String)
        Dim Text As String
        Text = My.Computer.FileSystem.ReadAllText(FileName)
        ' The length test comes first so that Substring is never asked for a negative start index.
        ' As a result, an empty or one-character file also gets a CRLF.
        If Text.Length < 2 OrElse Text.Substring(Text.Length - 2) <> vbCrLf Then My.Computer.FileSystem.WriteAllText(FileName, vbCrLf, True)
    End Sub

    Friend Sub SaveAllEvents(ByRef StreamWriter As StreamWriter)
        ' With EXE_Mode set, any failing statement is skipped and the next one runs, so one
        ' failing BuildData still lets the rest of the section be written. Otherwise, errors go to
        ' the caller.
        If EXE_Mode Then On Error Resume Next

        ' With no events of either kind, no [EVENT LISTS] section is written at all.
        If TransientEventSimpleList.Count + TransientEventMultiConditionList.Count = 0 Then Exit Sub

        StreamWriter.WriteLine()
        StreamWriter.WriteLine("[EVENT LISTS]")

        ' Each count line comes before its numbered lines, which ReadAllEvents looks up as "Simple
        ' Event 1" up to the count. Example: two simple events and no multi-condition events give
        ' NumberOfSimpleEvents =2, Simple Event 1 =..., Simple Event 2 =...,
        ' NumberOfMultiConditionEvents =0.
        Dim LineOut As String = "NumberOfSimpleEvents =" & TransientEventSimpleList.Count.ToString
        StreamWriter.WriteLine(LineOut)
        Dim EventNum As Integer = 0
        For Each SimpleEvent As TransientEventSimple In TransientEventSimpleList.Values
            ' Numbers are positions in the list's Values order, not EventID values.
            EventNum += 1
            LineOut = "Simple Event " & ToSTR(EventNum) & " =" & SimpleEvent.BuildData()
            StreamWriter.WriteLine(LineOut)
        Next

        LineOut = "NumberOfMultiConditionEvents =" & TransientEventMultiConditionList.Count.ToString
        StreamWriter.WriteLine(LineOut)
        EventNum = 0
        For Each MultiCondEvent As TransientEventMultiCondition In TransientEventMultiConditionList.Values
            EventNum += 1
            LineOut = "MultiCondition Event " & ToSTR(EventNum) & " =" & MultiCondEvent.BuildData()
            StreamWriter.WriteLine(LineOut)
        Next

    End Sub

    ''' <summary>
    ''' Rebuilds both event lists from keyed input in the layout SaveAllEvents writes. Both lists
    ''' are cleared first, so events already in memory are discarded even if no event keys are
    ''' found. Each count key sets how many numbered keys are requested. Each found line is turned
    ''' into an event by its constructor and stored under that event's EventID.
    ''' </summary>
    Friend Sub ReadAllEvents(ByRef FileNum As Integer, ByRef ErrLocation As String)
        Dim ArraySize As Integer = 0
        Dim TextLine As String
        Dim Item As String
        Dim NumEvents As Integer
        ErrLocation = ""

        TransientEventSimpleList.Clear()
        TransientEventMultiConditionList.Clear()

        Item = "NumberOfSimpleEvents"
        GetInputLine(Item, ArraySize, TextLine, ErrLocation)
        If ArraySize > 0 Then
            ' NumEvents starts at zero, so when the simple count key is missing the loop below
            ' runs no times.
            NumEvents = CInteger(TextLine)
        End If

        Dim LineNum As Integer
        For LineNum = 1 To NumEvents
            Item = "Simple Event " & ToSTR(LineNum)
            GetInputLine(Item, ArraySize, TextLine, ErrLocation)
            If ArraySize > 0 Then
                Dim SimpleEvent As New TransientEventSimple(TextLine)
                TransientEventSimpleList.Add(SimpleEvent.EventID, SimpleEvent)
            End If
        Next

        Item = "NumberOfMultiConditionEvents"
        GetInputLine(Item, ArraySize, TextLine, ErrLocation)
        If ArraySize > 0 Then
            NumEvents = CInteger(TextLine)
        End If

        For LineNum = 1 To NumEvents
            Item = "MultiCondition Event " & ToSTR(LineNum)
            GetInputLine(Item, ArraySize, TextLine, ErrLocation)
            If ArraySize > 0 Then
                Dim MultiCondEvent As New TransientEventMultiCondition(TextLine)
                TransientEventMultiConditionList.Add(MultiCondEvent.EventID, MultiCondEvent)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Prepares slot 1 of ExcelExportTransFile with an open transient output file for the current
    ''' scenario. The array is resized to NumScenarios and the count reset to zero first, so
    ''' NumExcelExportTransFiles + 1 is always 1 in this routine. The count becomes 1 only when the
    ''' file is open and passes the check. Otherwise, the file is closed or LocalError is set to
    ''' multiscenerrorNoOutputFile.
    ''' </summary>
    Friend Sub OpenAllExcelExportTransFiles(ByRef LocalError As MultiScenErrorEnum)


        Dim FileIsSteady As Boolean
        Dim FullTimeCurrentStep As Integer
        Dim TotalTimeSteps As Integer
        Dim Frequency As Integer
        Dim StartTimeSeconds As Single
        Dim TimeStepSeconds As Single

        ReDim ExcelExportTransFile(ScenarioMgr.NumScenarios)
        NumExcelExportTransFiles = 0
        ' Steady runs skip the timing check. Time-series and transient runs copy
        ' TransientControl's step count, frequency, start time and step size for
        ' CheckMultiScenFile. Any other analysis type falls through with FileIsSteady False and
        ' all four timing values at zero, and those zeros go to the check.
        Select Case FORMMDI.AnalysisType
            Case GlobalDeclarations.analysisTypeEnum.analysisTypeSteady
                FileIsSteady = True
                FullTimeCurrentStep = -1
            Case GlobalDeclarations.analysisTypeEnum.analysisTimeSeries, GlobalDeclarations.analysisTypeEnum.analysisTransient

                FileIsSteady = False
                If FullTimeCurrentStep = -1 Then FullTimeCurrentStep = FORMOutput.CurrentStep
                With TransientControl
                    TotalTimeSteps = .TotalTimeSteps
                    Frequency = .Frequency
                    StartTimeSeconds = .StartTimeSeconds
                    TimeStepSeconds = .TimeStepSeconds
                End With
        End Select

        ' When output is limited to the already open TransOutFile, that same object is placed in
        ' the slot instead of a second file being opened. Closing the slot later therefore closes
        ' TransOutFile as well.
        If UseOutputFileOnly AndAlso TransOutFile IsNot Nothing AndAlso TransOutFile.FileIsOpen Then
            ExcelExportTransFile(NumExcelExportTransFiles + 1) = TransOutFile
        Else
            ExcelExportTransFile(NumExcelExportTransFiles + 1) = New TransientOutputFile
            ExcelExportTransFile(NumExcelExportTransFiles + 1).OpenFile(FileIsSteady, ScenarioMgr.CurrentNumber)
        End If
        If ExcelExportTransFile(1).FileIsOpen Then
            If Not FileIsSteady Then
                LocalError = ExcelExportTransFile(NumExcelExportTransFiles + 1).CheckMultiScenFile(TotalTimeSteps, Frequency, StartTimeSeconds, TimeStepSeconds)
            End If
            ' For steady runs LocalError is not assigned above, so the value passed in decides
            ' this test. A caller must pass multiscenerrorNone for a steady file to be kept.
            If LocalError = MultiScenErrorEnum.multiscenerrorNone Then
                NumExcelExportTransFiles += 1
            Else
                ' A file that fails the check is closed here and not counted, so
                ' CloseAllExcelExportTransFiles does not close it again.
                ExcelExportTransFile(NumExcelExportTransFiles + 1).CloseFile(False)
            End If
        Else
            LocalError = MultiScenErrorEnum.multiscenerrorNoOutputFile
        End If

    End Sub

    ''' <summary>
    ''' Closes slots 1 to NumExcelExportTransFiles with CloseFile(False), then resets the count. The
    ''' array keeps its references, so later code must go by the count rather than by which slots
    ''' are filled.
    ''' </summary>
    Friend Sub CloseAllExcelExportTransFiles()
        For FileNum As Integer = 1 To NumExcelExportTransFiles
            ExcelExportTransFile(FileNum).CloseFile(False)
        Next
        NumExcelExportTransFiles = 0
    End Sub


End Module
