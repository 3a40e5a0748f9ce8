' Imports parameter changes for pipes and junctions from the 'AFT Transfer' sheet of an Excel
' workbook and applies them to the model, possibly across several scenarios. ReadExcelObjChanges
' first reads and validates every row into a list of change records. It then groups them by
' scenario in ascending generation order, switching, saving and loading scenarios as each group is
' applied through ChangeObjectParams. Changed pipes are queued and handed to UpdateQueuedPipes,
' which must run while their scenario is still loaded. Both routines share the error log array and
' its count by reference, and the run ends by reloading the starting scenario and showing a log of
' changes made and rows rejected.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.FileIO
Imports C1.Win.C1FlexGrid
Imports System.Math
Imports System.Text.Json
Imports System.Text
Imports System.IO
Imports C1.Framework
Imports Excel = Microsoft.Office.Interop.Excel
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Native

Partial Module ComponentData

#Region "Excel Data Import Routines"
    ''' <summary>
    ''' Reads confirmed rows from the AFT Transfer sheet and applies them grouped by scenario. It
    ''' rechecks the changed pipes in their scenario, returns to the starting scenario and shows a log. Columns:
    ''' 2 confirm, 3 object type, 4 object ID, 5 parameter, 6 change code, 7 value, 8 scenario.
    ''' </summary>
    Friend Sub ReadExcelObjChanges()

        ' With Option Strict Off, the assignments of cell text to ObjType, ObjID, PrmID, ChngCode
        ' and NewIntPrm below are implicit conversions. A failing one raises a run-time error,
        ' which Resume Next lets pass with Err set.
        Dim xlBook As Excel.Workbook
        Dim xlSheet As Excel.Worksheet
        Dim XLApp As Excel.Application
        Dim ExcelFullName As String
        Dim ObjType As objtypesEnum
        Dim ObjID As Integer
        Dim PrmID As ChangeParamsEnum
        Dim ChngCode As ChangeCodeEnum
        Dim NewSinglePrm As Single
        Dim NewIntPrm As Integer
        Dim NewStringPrm As String
        Dim FirstScenarioName As String
        Dim DoneFlag As Boolean
        Dim ErrorFlag As ChangeObjErrorEnum
        Dim ErrorString As String
        Dim LastRowUsed As Integer
        Dim CellStr As String
        Dim ScenarioName As String
        Dim ChangeValueAsString As String
        Dim Confirm As Boolean
        Dim AcceptChange As Boolean
        Dim ChngRqrsAFTModel As Boolean
        Dim AnswerLogicalFlag As Boolean
        Dim AnswerNumber As Integer
        Dim AnswerString As String
        Dim SaveStartMessageEnd As DateTime
        Dim SaveStartMessageStart As DateTime
        Dim TotalMessageTime As Integer
        Dim TotalMemoryNeeded As Integer
        Dim ObjIndex As Integer
        Dim BaseScenarioIndex As Integer
        Dim CurrentScenarioIndex As Integer
        Dim ChangeScenarioIndex As Integer
        Dim ScenarioGeneration As Integer
        ' Receives the records from ExcelChangeLineList re-ordered by scenario bucket; this order,
        ' not the sheet order, is the order in which changes are applied and logged.
        Dim ScenarioChangeList As New List(Of ExcelChangeLine)
        Dim PipeCount As Integer
        Dim PipeMatReady As Integer
        Dim PipeSizeReady As Integer
        Dim PipeNoOfSegments As Integer
        Dim PipeMatName As String
        Dim PipeSizeName As String
        ' Queue of pipe array indices waiting for the material, size and type check. It is Nothing
        ' until the first pipe is queued, and again after each UpdateQueuedPipes call.
        Dim PipeScratch As DynamicArray
        ' Counts inconsistent pipes over the whole import. It is never reset here, so
        ' UpdateQueuedPipes writes its heading line only once even when it is called for several
        ' scenarios.
        Dim ObjListCount As Integer
        Dim CompCount As Integer
        ' The change and error log arrays are used from index 1. Each ReDim Preserve grows them by
        ' one, so index N holds the Nth line and index 0 stays empty.
        Dim ComponentChangeLine() As String
        Dim ErrorCount As Integer
        Dim ErrorChangeLine() As String
        Dim ComponentChangeText As String
        Dim ExcelChangeLineList As New List(Of ExcelChangeLine)
        Dim ColumnLastDataCell As Integer
        Dim ExcelChangeLine As ExcelChangeLine
        ' ScenarioNameList and ScenarioGenerationList are kept parallel: index i of the second
        ' holds the generation of the name at index i of the first, and both are ordered by
        ' ascending generation.
        Dim ScenarioNameList As New List(Of String)
        Dim ScenarioChangeCount As Integer
        Dim ScenarioGenerationList As New List(Of Integer)
        Dim FoundLessGenerationIndex As Integer
        Dim GenerationIndex As Integer
        Dim JctType As JunctionTypeEnum
        Dim JctTypeNumber As Integer
        Dim IsJctParam As Boolean = False
        Dim WeirAngleStr As String
        Dim Row As Integer
        Dim ValueStart As Integer
        Dim CompCountTemp As Integer
        Dim ChangeReportList As New List(Of ReportingVariables.ModelChangeReportLine)

        ' Clears any earlier error so that the check after the dialog sees only an error raised
        ' while the dialog was shown.
        Err.Clear()

        'Open File Dialog
        Dim Result As DialogResult = DisplayOpenFileDialog("Excel Object Changes", "MS Excel (*.xlsx)|*.xlsx|MS Excel (*.xls)|*.xls|All (*.*)|*.*", ".xlsx", "*.xlsx", Nothing, Nothing)
        If Result = DialogResult.Cancel Then Exit Sub

        If Err.Number <> 0 Then
            Dim SBuilder As New StringBuilder
            SBuilder.AppendLine("The following error occurred while opening the file:")
            SBuilder.AppendLine()
            SBuilder.Append(" ", 6).AppendLine(CMDialogErrorCheck(Err.Number))
            ShowMessage(SBuilder, MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing)
            Exit Sub
        End If

        ' The chosen path is read back from the main form's open dialog after the call returns.
        ExcelFullName = FORMMDI.CMDialogOpen.FileName

        ' Resume Next takes effect only outside EXE_Mode. From then on a failing statement sets
        ' Err and execution continues, which the Err.Number checks below rely on. In EXE_Mode such
        ' errors leave this routine instead.
        If EXE_Mode = True Then
        Else
            On Error Resume Next
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        FORMMDI.displayStatus("Opening the Excel File.")

        XLApp = New Excel.Application
        FORMMDI.displayStatus("Opening the Excel File...")
        ' The third argument opens the workbook read-only; it is closed later without saving.
        xlBook = XLApp.Workbooks.Open(ExcelFullName, , True)

        FORMMDI.displayStatus("Opening the Excel File (finding AFT Transfer sheet).")
        ' When no sheet has this name the lookup raises an error. Under Resume Next the assignment
        ' is skipped and xlSheet stays Nothing, which the next check catches.
        xlSheet = xlBook.Worksheets("AFT Transfer")

        If xlSheet Is Nothing Then
            FORMMDI.displayStatus(GetTrimmedScenarioName(ScenarioMgr.CurrentPathName, "Scenario: "))
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            ShowMessage("The file you selected does not contain a sheet named 'AFT Transfer'. Please select another file.", MessageBoxButtons.OK, MessageBoxIcon.Warning, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            ' Closes the workbook unsaved and quits the Excel instance started above before
            ' leaving.
            xlBook.Close(False)
            XLApp.Quit()
            xlSheet = Nothing
            xlBook = Nothing
            XLApp = Nothing
            Exit Sub
        End If

        ' Row 1 is treated as the header: the counter is increased before each read, so the first
        ' data row read is row 2.
        LastRowUsed = 1
        CompCount = 0
        ErrorCount = 0
        PipeCount = 0
        DoneFlag = False
        ' The starting scenario is recorded here so that it can be reloaded after changes in other
        ' scenarios have been applied.
        BaseScenarioIndex = ScenarioMgr.CurrentNumber ' Store original scenario
        CurrentScenarioIndex = BaseScenarioIndex
        ' Maps the name of each junction type valid for this application, as given by
        ' JunctionTypeText for type numbers 1 to 29, to its number, so column 3 may hold a name
        ' instead of a numeric type. Unlike the = comparisons under Option Compare Text, this
        ' dictionary lookup is case-sensitive.
        Dim JctNameDict As New Dictionary(Of String, Integer)
        JctNameDict.Add("Pipe", 0) ' Add code to handle pipe name changes
        For JctTypeNumber = 1 To 29
            If IsJctTypeValidForApp(JctTypeNumber) Then
                JctNameDict.Add(JunctionTypeText(JctTypeNumber), JctTypeNumber)
            End If
        Next
        ' Reading stops after a row whose type column is empty, either with the confirm column
        ' also blank or on a confirmed row. A confirmed row with no type still goes through the
        ' checks below and is logged as an invalid object type.
        Do
            LastRowUsed = LastRowUsed + 1

            ' Resets the ID, values and scenario fields so they do not carry over from the
            ' previous row.
            AcceptChange = True
            NewIntPrm = 0
            NewSinglePrm = 0
            NewStringPrm = ""
            ScenarioName = ""
            ObjID = 0
            ChangeScenarioIndex = 0
            ' Column 2 is the confirm column.
            CellStr = GetCellTextFromWorksheet(xlSheet, LastRowUsed, 2)

            'Check to see if there is an entry in the confirm column
            If String.IsNullOrWhiteSpace(CellStr) Then
                ' A blank confirm cell skips the row without logging it, unless column 3 is also
                ' blank, which ends the import.
                Confirm = False
                CellStr = GetCellTextFromWorksheet(xlSheet, LastRowUsed, 3)
                If CellStr.Trim.Length = 0 Then
                    DoneFlag = True
                    ObjType = objtypesEnum.objtypeBoth
                End If
            Else
                ' Only N or NO declines a row; any other non-blank text, such as Y or X, confirms
                ' it. Declined rows are neither applied nor logged.
                If ToUpperAFT(CellStr) = "N" Or ToUpperAFT(CellStr) = "NO" Then
                    Confirm = False
                Else
                    Confirm = True
                End If
            End If

            FORMMDI.displayStatus("Reading Row #" & ToSTR(LastRowUsed))

            If Confirm = True Then

                ' Each confirmed row starts without an error. The first check that fails sets
                ' ErrorFlag and ErrorString, and the later column checks are skipped once the flag
                ' is set.
                ErrorFlag = ChangeObjErrorEnum.chngerrNone
                CellStr = GetCellTextFromWorksheet(xlSheet, LastRowUsed, 3)
                CellStr = CellStr.Trim()
                ' Under Resume Next, a failure inside GetCellTextFromWorksheet shows up here as a
                ' nonzero Err.Number. Err is cleared so the next check is not tripped by it.
                If Err.Number > 0 Then
                    ErrorFlag = ChangeObjErrorEnum.chngerrExcelDataInvalid
                    ErrorString = "Object Type in row = " & LastRowUsed.ToString & ", col = " &
                        3.ToString & " is invalid"
                    Err.Clear()
                    ObjType = objtypesEnum.objtypeBoth
                Else
                    If CellStr.Trim.Length = 0 Then
                        DoneFlag = True
                        ObjType = objtypesEnum.objtypeBoth
                    ElseIf IsNumeric(CellStr) Then
                        'New code starting V11.00.1051 to support previous V11 file entries for Object Type
                        ObjType = CellStr
                        ' A numeric type is taken as the enum value itself. IsJctParam False makes
                        ' columns 5 and 6 numeric as well, so they are converted straight into
                        ' PrmID and ChngCode.
                        IsJctParam = False
                    Else
                        ' Any text type, Pipe included, sets IsJctParam, so columns 5 and 6 are
                        ' resolved from text by the lookup functions.
                        IsJctParam = True
                        'Handle the object type as a string
                        If CellStr = "Pipe" Then
                            ' Under Option Compare Text, Pipe matches in any letter case.
                            ObjType = objtypesEnum.objtypePipe
                            JctType = 0
                        ElseIf JctNameDict.ContainsKey(CellStr) Then
                            ObjType = objtypesEnum.objtypeJct
                            JctType = JctNameDict(CellStr)
                        Else
                            ' An unknown name leaves ObjType as objtypeBoth, so the Case Else
                            ' branch below runs but keeps this more specific error.
                            ErrorFlag = ChangeObjErrorEnum.chngerrJctTypeInvalid
                            ErrorString = "Object Type in row = " & LastRowUsed.ToString & ", col = " &
                                3.ToString & " is invalid: " & CellStr
                            ObjType = objtypesEnum.objtypeBoth
                        End If
                    End If
                End If

                ' The junction and pipe branches read columns 4 to 8 in the same order. They
                ' differ in the ID prefix letter stripped, the parameter lookup used, and which
                ' parameters take integer or text values.
                Select Case ObjType
                    Case objtypesEnum.objtypeJct
                        'Test Object ID
                        CellStr = GetCellTextFromWorksheet(xlSheet, LastRowUsed, 4)
                        ' Every J or j in the ID cell is removed, so J12 and j12 both give 12.
                        ' Anything still not numeric is blanked and reported as an invalid ID.
                        If CellStr.Contains("J") Then
                            CellStr = CellStr.Replace("J", "")
                        End If
                        If CellStr.Contains("j") Then
                            CellStr = CellStr.Replace("j", "")
                        End If
                        If Not IsNumeric(CellStr) Then
                            CellStr = ""
                        End If
                        If Err.Number > 0 Or CellStr.Length = 0 Then
                            ErrorFlag = ChangeObjErrorEnum.chngerrExcelDataInvalid
                            ErrorString = "Object ID in row = " & LastRowUsed.ToString & ", col = " &
                                4.ToString & " is invalid"
                            Err.Clear()
                        Else
                            ' This is an implicit conversion, so a decimal ID is rounded to an
                            ' integer.
                            ObjID = CellStr
                        End If

                        'Test Param ID
                        If ErrorFlag = ChangeObjErrorEnum.chngerrNone Then
                            CellStr = GetCellTextFromWorksheet(xlSheet, LastRowUsed, 5)
                            If Err.Number > 0 Or CellStr.Length = 0 Then 'Invalid data
                                ErrorFlag = ChangeObjErrorEnum.chngerrExcelDataInvalid
                                ErrorString = "Parameter ID in row = " & LastRowUsed.ToString & ", col = " &
                                    5.ToString & " is invalid"
                                Err.Clear()
                            Else
                                If IsJctParam Then
                                    'Check for a jct text string
                                    PrmID = GetExcelParamForJctType(JctType, CellStr, ErrorFlag)
                                    ' A zero result is treated as a failed lookup. The raw text is
                                    ' kept in ErrorString so the invalid-parameter log line can
                                    ' show what was typed.
                                    If PrmID = 0 Then
                                        ErrorString = CellStr
                                    End If
                                Else
                                    PrmID = CellStr
                                End If
                            End If
                        End If

                        ' ValueStart picks how column 7 is read and is also passed to the
                        ' change-code lookup. A value of 2 reads an integer code, 3 reads text
                        ' (here only the pipe name), and 1, the default, reads a Single.
                        Select Case PrmID
                            Case ChangeParamsEnum.prmPipeSpecialCond, ChangeParamsEnum.prmPipeOptLevel,
                                ChangeParamsEnum.prmJctTankLiqSurfType, ChangeParamsEnum.prmJctWeirType,
                                ChangeParamsEnum.prmJctPumpPDNumHeads, ChangeParamsEnum.prmJctSprayNumHoles
                                ValueStart = 2
                            Case ChangeParamsEnum.prmPipeName
                                ValueStart = 3
                            Case Else
                                ValueStart = 1
                        End Select

                        'Test Change Code
                        If ErrorFlag = ChangeObjErrorEnum.chngerrNone Then
                            CellStr = GetCellTextFromWorksheet(xlSheet, LastRowUsed, 6)
                            If Err.Number > 0 Or CellStr.Length = 0 Then 'Invalid data
                                ErrorFlag = ChangeObjErrorEnum.chngerrExcelDataInvalid
                                ErrorString = "Change Code in row = " & LastRowUsed.ToString & ", col = " &
                                    6.ToString & " is invalid"
                                Err.Clear()
                            Else
                                If IsJctParam Then
                                    ' The change-code text is resolved according to the value kind
                                    ' held in ValueStart.
                                    ChngCode = GetExcelChangeCodeFromText(ValueStart, CellStr, ErrorFlag)
                                    If PrmID = 0 Then
                                        ErrorString = CellStr
                                    End If
                                Else
                                    ChngCode = CellStr
                                End If
                            End If
                        End If

                        If ErrorFlag = ChangeObjErrorEnum.chngerrNone Then
                            Select Case ValueStart
                                Case 2
                                    'Test New Value
                                    CellStr = GetCellTextFromWorksheet(xlSheet, LastRowUsed, 7)
                                    If Err.Number > 0 Or CellStr.Length = 0 Then 'Invalid data
                                        ErrorFlag = ChangeObjErrorEnum.chngerrExcelDataInvalid
                                        ErrorString = "Change Value in row = " & LastRowUsed.ToString & ", col = " &
                                            7.ToString & " is invalid"
                                        Err.Clear()
                                    Else
                                        ' Implicit conversion of the cell text to Integer.
                                        NewIntPrm = CellStr
                                    End If
                                    ' ChangeValueAsString keeps the raw cell text for each value
                                    ' kind; the change log passes it to GetChangeCodeText to show
                                    ' the requested value.
                                    ChangeValueAsString = CellStr
                                Case 3
                                    'Test New String Value
                                    CellStr = GetCellTextFromWorksheet(xlSheet, LastRowUsed, 7)
                                    If Err.Number > 0 Or CellStr.Length = 0 Then 'Invalid data
                                        ErrorFlag = ChangeObjErrorEnum.chngerrExcelDataInvalid
                                        ErrorString = "Change Value in row = " & LastRowUsed.ToString & ", col = " &
                                            7.ToString & " is invalid"
                                        Err.Clear()
                                    Else
                                        NewStringPrm = CellStr
                                    End If
                                    ChangeValueAsString = CellStr
                                Case Else
                                    'Test New Single Value
                                    CellStr = GetCellTextFromWorksheet(xlSheet, LastRowUsed, 7)
                                    If Err.Number > 0 Or CellStr.Length = 0 Then 'Invalid data
                                        ErrorFlag = ChangeObjErrorEnum.chngerrExcelDataInvalid
                                        ErrorString = "Change Value in row = " & LastRowUsed.ToString & ", col = " &
                                            7.ToString & " is invalid"
                                        Err.Clear()
                                    Else
                                        ' Uses the application's own three-argument CSingle, not
                                        ' the built-in CSng.
                                        NewSinglePrm = CSingle(CellStr, False, False)
                                    End If
                                    ChangeValueAsString = CellStr
                            End Select

                            If ErrorFlag = ChangeObjErrorEnum.chngerrNone Then
                                'Test for ScenarioName
                                CellStr = GetCellTextFromWorksheet(xlSheet, LastRowUsed, 8)
                                ' An empty scenario cell is allowed; only an error while reading
                                ' it rejects the row.
                                If Err.Number > 0 Then 'Null data is ok
                                    ErrorFlag = ChangeObjErrorEnum.chngerrExcelDataInvalid
                                    ErrorString = "Scenario path in row = " & LastRowUsed.ToString & ", col = " &
                                    3.ToString & " is invalid"
                                    Err.Clear()
                                Else
                                    If CellStr.Trim.Length = 0 Then
                                        ' Blank means the scenario loaded when the import started,
                                        ' because no scenario is switched until all rows have been
                                        ' read.
                                        ScenarioName = ScenarioMgr.CurrentPathName
                                    Else
                                        ScenarioName = CellStr.Trim
                                    End If
                                End If
                            End If
                        End If

                    ' Pipe rows mirror the junction branch but strip P or p from the ID.
                    Case objtypesEnum.objtypePipe
                        'Test Object ID
                        CellStr = GetCellTextFromWorksheet(xlSheet, LastRowUsed, 4)
                        If CellStr.Contains("P") Then
                            CellStr = CellStr.Replace("P", "")
                        End If
                        If CellStr.Contains("p") Then
                            CellStr = CellStr.Replace("p", "")
                        End If
                        If Not IsNumeric(CellStr) Then
                            CellStr = ""
                        End If
                        If Err.Number > 0 Or CellStr.Length = 0 Then
                            ErrorFlag = ChangeObjErrorEnum.chngerrExcelDataInvalid
                            ErrorString = "Object ID in row = " & LastRowUsed.ToString & ", col = " &
                                                        4.ToString & " is invalid"
                            Err.Clear()
                        Else
                            ObjID = CellStr
                        End If

                        'Test Param ID
                        If ErrorFlag = ChangeObjErrorEnum.chngerrNone Then
                            CellStr = GetCellTextFromWorksheet(xlSheet, LastRowUsed, 5)
                            If Err.Number > 0 Or CellStr.Length = 0 Then 'Invalid data
                                ErrorFlag = ChangeObjErrorEnum.chngerrExcelDataInvalid
                                ErrorString = "Parameter ID in row = " & LastRowUsed.ToString & ", col = " &
                                    5.ToString & " is invalid"
                                Err.Clear()
                            Else
                                If IsJctParam Then
                                    ' Only a text type reaches this lookup; with a numeric type,
                                    ' the cell is used directly as the parameter number.
                                    PrmID = GetExcelParamForPipe(CellStr, ErrorFlag)
                                    If PrmID = 0 Then
                                        ErrorString = CellStr
                                    End If
                                Else
                                    PrmID = CellStr
                                End If
                            End If
                        End If

                        ' Pipe nominal size increments take an integer. Nominal type and size set,
                        ' like the name, take text.
                        Select Case PrmID
                            Case ChangeParamsEnum.prmPipeSpecialCond, ChangeParamsEnum.prmPipeOptLevel, ChangeParamsEnum.prmPipeNominalSizeInc
                                ValueStart = 2
                            Case ChangeParamsEnum.prmPipeName, ChangeParamsEnum.prmPipeNominalTypeSet, ChangeParamsEnum.prmPipeNominalSizeSet
                                ValueStart = 3
                            Case Else
                                ValueStart = 1
                        End Select

                        'Test Change Code
                        If ErrorFlag = ChangeObjErrorEnum.chngerrNone Then
                            CellStr = GetCellTextFromWorksheet(xlSheet, LastRowUsed, 6)
                            If Err.Number > 0 Or CellStr.Length = 0 Then 'Invalid data
                                ErrorFlag = ChangeObjErrorEnum.chngerrExcelDataInvalid
                                ErrorString = "Change Code in row = " & LastRowUsed.ToString & ", col = " &
                                    6.ToString & " is invalid"
                                Err.Clear()
                            Else
                                If IsJctParam Then
                                    ChngCode = GetExcelChangeCodeFromText(ValueStart, CellStr, ErrorFlag)
                                    If PrmID = 0 Then
                                        ErrorString = CellStr
                                    End If
                                Else
                                    ChngCode = CellStr
                                End If
                            End If
                        End If

                        If ErrorFlag = ChangeObjErrorEnum.chngerrNone Then
                        Select Case ValueStart
                            Case 2
                                'Test New Value
                                CellStr = GetCellTextFromWorksheet(xlSheet, LastRowUsed, 7)
                                If Err.Number > 0 Or CellStr.Length = 0 Then 'Invalid data
                                    ErrorFlag = ChangeObjErrorEnum.chngerrExcelDataInvalid
                                    ErrorString = "Change Value in row = " & LastRowUsed.ToString & ", col = " &
                                        7.ToString & " is invalid"
                                    Err.Clear()
                                Else
                                    NewIntPrm = CellStr
                                End If
                                ChangeValueAsString = CellStr
                            Case 3
                                'Test New String Value
                                CellStr = GetCellTextFromWorksheet(xlSheet, LastRowUsed, 7)
                                If Err.Number > 0 Or CellStr.Length = 0 Then 'Invalid data
                                    ErrorFlag = ChangeObjErrorEnum.chngerrExcelDataInvalid
                                    ErrorString = "Change Value in row = " & LastRowUsed.ToString & ", col = " &
                                        7.ToString & " is invalid"
                                    Err.Clear()
                                Else
                                    NewStringPrm = CellStr
                                End If
                                ChangeValueAsString = CellStr
                            Case Else
                                'Test New Single Value
                                CellStr = GetCellTextFromWorksheet(xlSheet, LastRowUsed, 7)
                                If Err.Number > 0 Or CellStr.Length = 0 Then 'Invalid data
                                    ErrorFlag = ChangeObjErrorEnum.chngerrExcelDataInvalid
                                    ErrorString = "Change Value in row = " & LastRowUsed.ToString & ", col = " &
                                        7.ToString & " is invalid"
                                    Err.Clear()
                                Else
                                    NewSinglePrm = CSingle(CellStr, False, False)
                                End If
                                ChangeValueAsString = CellStr
                        End Select
                        End If

                        'Test for ScenarioName
                        If ErrorFlag = ChangeObjErrorEnum.chngerrNone Then
                            CellStr = GetCellTextFromWorksheet(xlSheet, LastRowUsed, 8)
                            If Err.Number > 0 Then 'Null data is ok
                                ErrorFlag = ChangeObjErrorEnum.chngerrExcelDataInvalid
                                ErrorString = "Scenario path in row = " & LastRowUsed.ToString & ", col = " &
                                3.ToString & " is invalid"
                                Err.Clear()
                            Else
                                If CellStr.Trim.Length = 0 Then
                                    ScenarioName = ScenarioMgr.CurrentPathName
                                Else
                                    ScenarioName = CellStr.Trim
                                End If
                            End If
                        End If
                    ' Reached for objtypeBoth, which is set by a blank, unreadable or unknown
                    ' type, and for any numeric type that is neither pipe nor junction. An error
                    ' set earlier is kept.
                    Case Else
                        If ErrorFlag = ChangeObjErrorEnum.chngerrNone Then
                            ErrorFlag = ChangeObjErrorEnum.chngerrObjTypeInvalid
                            ErrorString = "Object type is invalid, ObjType = " & ToSTR(ObjType)
                            AcceptChange = False 'Make sure that we don't try to accept an invalid change
                        End If
                End Select

                ' ScenarioName is non-empty only for rows that passed every check. It is matched
                ' first as a full path, then as a simple scenario name. A result of 0 means no
                ' match, and -1 is reported as not unique, for instance when two scenarios share
                ' that simple name.
                If ScenarioName.Length > 0 Then
                    'Check to see if this is a valid path/file name for the current data set
                    ChangeScenarioIndex = ScenarioMgr.GetScenarioIndex(ScenarioName)
                    If ChangeScenarioIndex = 0 Then 'Didn't find the path, see if it is the simple scenario name
                        ChangeScenarioIndex = ScenarioMgr.GetScenarioIndexFromSimpleName(ScenarioName)
                        If ChangeScenarioIndex = 0 Then
                            ErrorFlag = ChangeObjErrorEnum.chngerrScenarioNotFound
                            ErrorString = ScenarioName
                        ElseIf ChangeScenarioIndex = -1 Then
                            ErrorFlag = ChangeObjErrorEnum.chngerrScenarioNotUnique
                            ErrorString = ScenarioName
                        Else
                            'We now have the correct index, update the ScenarioName to the full path
                            ScenarioName = ScenarioMgr.Scenario(ChangeScenarioIndex).FullPath
                        End If
                    End If
                End If
                ' A row in error is grouped under the blank name (index 0), so it is logged once.
                If ErrorFlag <> ChangeObjErrorEnum.chngerrNone Then
                    ScenarioName = ""
                    ChangeScenarioIndex = 0
                End If

                'ExcelChangeLine Dimmed previously for efficiency
                ExcelChangeLine.ErrorFlag = ErrorFlag
                ' Row, type, ID, error and scenario index are stored for every confirmed row. The
                ' parameter, change code, values and path are stored only for a row without an
                ' error.
                ExcelChangeLine.ExcelErrorString = ErrorString
                ExcelChangeLine.RowNum = LastRowUsed
                ExcelChangeLine.ObjType = ObjType
                ExcelChangeLine.ObjID = ObjID
                ExcelChangeLine.ScenarioIndex = ChangeScenarioIndex

                'Call the code to do the change
                'Even if we can't change it, we want to display it with an error message on the change log (done later)
                If AcceptChange = True And ErrorFlag = ChangeObjErrorEnum.chngerrNone Then
                    ExcelChangeLine.PrameterID = PrmID
                    ExcelChangeLine.ChangeCode = ChngCode
                    ExcelChangeLine.NewSingleParam = NewSinglePrm
                    ExcelChangeLine.NewIntParam = NewIntPrm
                    ExcelChangeLine.NewStringParam = NewStringPrm
                    ExcelChangeLine.ScenarioPath = ScenarioName
                    ExcelChangeLine.ChangeValueAsString = ChangeValueAsString
                End If
                ' Rows in error are added too, so they reach the log in the apply loop.
                ExcelChangeLineList.Add(ExcelChangeLine)
                'Create a list for each scenario name changed
                If ScenarioNameList.Count = 0 Then 'Add the first scenario name to change
                    ScenarioNameList.Add(ScenarioName)
                    'Make a parallel list with the generation number
                    ScenarioGeneration = ScenarioMgr.GetScnearioGeneration(ScenarioName)
                    ScenarioGenerationList.Add(ScenarioGeneration)
                Else
                    'Make a dynamic list sorted by scenario generation
                    'If this scenario is in the name list then we are done,
                    'we add this change obj line to the existing List(Of ExcelChangeLine) named ExcelChangeLineList
                    'It will be extracted by the scenario name later

                    If Not ScenarioNameList.Contains(ScenarioName) Then
                        ScenarioGeneration = ScenarioMgr.GetScnearioGeneration(ScenarioName)
                        FoundLessGenerationIndex = -1
                        For GenerationIndex = 0 To ScenarioNameList.Count - 1
                            If ScenarioGeneration < ScenarioGenerationList(GenerationIndex) Then
                                FoundLessGenerationIndex = GenerationIndex
                                Exit For
                            End If
                        Next
                        If FoundLessGenerationIndex < 0 Then
                            ScenarioNameList.Add(ScenarioName)
                            ScenarioGenerationList.Add(ScenarioGeneration)
                        Else 'FoundLessGenerationIndex >= 0 then
                            ScenarioNameList.Insert(FoundLessGenerationIndex, ScenarioName)
                            ScenarioGenerationList.Insert(FoundLessGenerationIndex, ScenarioGeneration)
                        End If
                    End If
                End If
            End If
        Loop Until DoneFlag = True

        ' Flattens the records into apply order: bucket by bucket, and within a bucket in sheet
        ' row order. Matching uses the scenario index each record stored when it was read.
        For Each ScenarioPathName As String In ScenarioNameList
            ChangeScenarioIndex = ScenarioMgr.GetScenarioIndex(ScenarioPathName)
            For Each ExcelChangeLine In ExcelChangeLineList
                If ExcelChangeLine.ScenarioIndex = ChangeScenarioIndex Then
                    ScenarioChangeList.Add(ExcelChangeLine)
                End If
            Next
        Next

        For Each ExcelChangeLine In ScenarioChangeList
            ' Each record's stored fields are copied back into the locals used by
            ' ChangeObjectParams and by the log text.
            ErrorFlag = ExcelChangeLine.ErrorFlag
            ErrorString = ExcelChangeLine.ExcelErrorString
            ObjType = ExcelChangeLine.ObjType
            ObjID = ExcelChangeLine.ObjID
            PrmID = ExcelChangeLine.PrameterID
            ChngCode = ExcelChangeLine.ChangeCode
            NewSinglePrm = ExcelChangeLine.NewSingleParam
            NewIntPrm = ExcelChangeLine.NewIntParam
            NewStringPrm = ExcelChangeLine.NewStringParam
            ScenarioName = ExcelChangeLine.ScenarioPath
            ChangeScenarioIndex = ExcelChangeLine.ScenarioIndex
            ChangeValueAsString = ExcelChangeLine.ChangeValueAsString

            If ErrorFlag = ChangeObjErrorEnum.chngerrNone Then
                ' Leaving a scenario needs this order. First the queued pipes are checked while
                ' their scenario is still loaded, because the queue holds indices into its pipe
                ' array. Then the scenario is saved, and only then is the next one loaded.
                If CurrentScenarioIndex <> ChangeScenarioIndex Then
                    If PipeCount > 0 Then UpdateQueuedPipes(PipeScratch, PipeCount, ObjListCount, ErrorCount, ErrorChangeLine)
                    ScenarioMgr.UpdateCurrentScenario(True, True, False) 'Save changes in the current scenario before switching
                    CurrentScenarioIndex = ChangeScenarioIndex
                    FORMWorkspace.ClearLastView()
                    ScenarioName = ScenarioMgr.Scenario(CurrentScenarioIndex).FullPath
                    ScenarioMgr.CurrentPathName = ScenarioName
                    ScenarioMgr.LoadNewScenario(ScenarioName, False, False, False)
                End If
            End If

            ' ChangeObjectParams applies the change to the loaded scenario and returns its own
            ' error flag, which decides below whether the row is logged as a change or an error.
            ' The save flag is set whether or not the change succeeds.
            If ErrorFlag = ChangeObjErrorEnum.chngerrNone Then
                'Call the code to do the change
                ErrorFlag = ChangeObjectParams(ObjType, ObjID, PrmID, ChngCode, NewSinglePrm, NewIntPrm, NewStringPrm)
                'Indicate that the model needs to be saved
                'Keep output intact
                ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput
            End If

            If ErrorFlag = ChangeObjErrorEnum.chngerrNone Then
                'Successful update
                CompCount = CompCount + 1
                ReDim Preserve ComponentChangeLine(CompCount)
                ' Junction and pipe IDs are mapped to array indices in the loaded scenario to get
                ' the display name. The pipe index is also what gets queued below.
                If ObjType = objtypesEnum.objtypeJct Then
                    ObjIndex = JctIndexFromTag(ObjID)
                    ComponentChangeText = "Junction " & JctObj(ObjIndex).NumberAndName(True, 1, False) & " " & GetChangeParamText(ObjType, PrmID) & " " &
                        GetChangeCodeText(ChngCode, ChangeValueAsString)
                ElseIf ObjType = objtypesEnum.objtypePipe Then
                    ObjIndex = PipeIndexFromTag(ObjID)
                    ComponentChangeText = "Pipe " & PipeObj(ObjIndex).NumberAndName(True, 1, False) & " " & GetChangeParamText(ObjType, PrmID) & " " &
                        GetChangeCodeText(ChngCode, ChangeValueAsString)
                Else
                    ComponentChangeText = "Object ID = " & ToSTR(ObjID)
                End If
                ComponentChangeText = "Row = " & ToSTR(ExcelChangeLine.RowNum) & ":  " & ComponentChangeText
                ' The scenario path is appended whenever there is more than one bucket, the error
                ' bucket included, or when the change was made outside the starting scenario.
                If ScenarioNameList.Count > 1 Or ExcelChangeLine.ScenarioIndex <> BaseScenarioIndex Then
                    ComponentChangeText = ComponentChangeText & " in " & ExcelChangeLine.ScenarioPath
                End If
                ComponentChangeLine(CompCount) = ComponentChangeText
                If ObjType = objtypesEnum.objtypePipe Then
                    ' Name, nominal type and nominal size set changes are not queued for the
                    ' check.
                    Select Case PrmID
                        Case ChangeParamsEnum.prmPipeNominalTypeSet, ChangeParamsEnum.prmPipeNominalSizeSet,
                            ChangeParamsEnum.prmPipeName
                            'No ID change needed.
                        Case Else
                            ' Every other successful pipe change queues the pipe index for the
                            ' material, size and type check that runs before its scenario is
                            ' saved and left, or at the end. PipeScratch is created only when the
                            ' first pipe is queued.
                            PipeCount = PipeCount + 1
                            If PipeCount = 1 Then
                                PipeScratch = New DynamicArray
                            End If
                            PipeScratch.AddElement(ObjIndex, -1)
                    End Select
                End If
            Else
                'Add an error notification to the Component Change List
                ErrorCount = ErrorCount + 1
                ' Error lines are numbered from 1 like the change lines; the detail appended
                ' depends on the kind of error.
                ReDim Preserve ErrorChangeLine(ErrorCount)
                ComponentChangeText = "Row = " & ToSTR(ExcelChangeLine.RowNum) & ":  " & GetChangeCodeErrorText(ErrorFlag)
                Select Case ErrorFlag
                    Case ChangeObjErrorEnum.chngerrObjNotFound
                        ComponentChangeText = ComponentChangeText & ", ObjectID = " & ToSTR(ObjID)
                    Case ChangeObjErrorEnum.chngerrInvalidParamID
                        ' For text-typed rows the log shows the parameter text kept when the
                        ' lookup failed; otherwise it shows the numeric ID.
                        If IsJctParam Then
                            ComponentChangeText = ComponentChangeText & ", ObjectID=" & ToSTR(ObjID) & ", Param=" & ExcelChangeLine.ExcelErrorString
                        Else
                            ComponentChangeText = ComponentChangeText & ", ObjectID=" & ToSTR(ObjID) & ", ParamID=" & ToSTR(PrmID)
                        End If
                    Case ChangeObjErrorEnum.chngerrParamConflict
                        ComponentChangeText = ComponentChangeText & ", ObjectID=" & ToSTR(ObjID) & ", Param= " & GetChangeParamText(ObjType, PrmID) &
                            " (ID=" & ToSTR(PrmID) & ") is not appropriate with current settings."
                    Case ChangeObjErrorEnum.chngerrParamValueInvalid
                        ComponentChangeText = ComponentChangeText & ", ObjectID=" & ToSTR(ObjID) & ", Param= " & GetChangeParamText(ObjType, PrmID) &
                            " (ID=" & ToSTR(PrmID) & ") value is out of range or not valid."
                    Case ChangeObjErrorEnum.chngerrChangeTypeInvalid
                        ComponentChangeText = ComponentChangeText & ", ObjectID=" & ToSTR(ObjID) & ", ChangeCode=" & ToSTR(ChngCode) &
                            ", type not appropriate or supported."
                    ' Sheet read errors already carry their full row and column message in
                    ' ErrorString.
                    Case ChangeObjErrorEnum.chngerrExcelDataInvalid
                        ComponentChangeText = ComponentChangeText & ", " & ErrorString
                    Case ChangeObjErrorEnum.chngerrParamNoUnits
                        ComponentChangeText = ComponentChangeText & ", ObjectID=" & ToSTR(ObjID) & ", Param= " & GetChangeParamText(ObjType, PrmID) &
                            " (ID=" & ToSTR(PrmID) & ")"
                    Case ChangeObjErrorEnum.chngerrObjTypeInvalid
                        ComponentChangeText = ComponentChangeText & " " & ErrorString
                    Case ChangeObjErrorEnum.chngerrScenarioNotFound, ChangeObjErrorEnum.chngerrScenarioNotUnique
                        ComponentChangeText = ComponentChangeText & ": " & ErrorString
                    Case Else 'chngerrParamConflict,chngerrParamUnitsInvalid,chngerrPrgmErr
                        ComponentChangeText = ComponentChangeText & ", ObjectID=" & ToSTR(ObjID) & ", Param= " & GetChangeParamText(ObjType, PrmID) &
                        " (ID=" & ToSTR(PrmID) & ")"
                End Select
                ErrorChangeLine(ErrorCount) = ComponentChangeText

            End If
        Next

        'Close the file
        xlBook.Close(False)
        ' The workbook was opened read-only and is closed without saving. Excel stays open until
        ' all changes have been applied.
        XLApp.Quit()
        xlSheet = Nothing
        xlBook = Nothing
        XLApp = Nothing
        ' The queued pipes are checked in the scenario they were changed in, before it is saved.
        If PipeCount > 0 Then UpdateQueuedPipes(PipeScratch, PipeCount, ObjListCount, ErrorCount, ErrorChangeLine)
        'reset the scenario in case the scenario was changed in this subroutine
        If CurrentScenarioIndex <> BaseScenarioIndex Then
            ' Saves the last scenario changed, then reloads the starting scenario recorded before
            ' reading.
            ScenarioMgr.UpdateCurrentScenario(True, True, False) 'Save changes in the current scenario before switching
            CurrentScenarioIndex = BaseScenarioIndex 'restore the original scenario
            ScenarioName = ScenarioMgr.Scenario(CurrentScenarioIndex).FullPath
            ScenarioMgr.CurrentPathName = ScenarioName
            ScenarioMgr.LoadNewScenario(ScenarioName, False, False, False)
        End If

        FORMMDI.displayStatus("Done with Excel Changes.")
        ' The log lists errors first, then a separator, then the changes in apply order.
        Dim InfoForm As New General_Info_Form
        With InfoForm
            .Text = "Object Change Log"
            .LBL_Header.Text = ""
            If .HelpTopic = HelpSource.HelpEnum.None Then .HelpTopic = HelpSource.HelpEnum.Importing_Excel_Data
            ' The error lines include those added by UpdateQueuedPipes for pipes with inconsistent
            ' settings.
            If ErrorCount > 0 Then
                If .LST_Info.Items.Count > 0 Then 'Add a blank line if there are already lines in the listing
                    .LST_Info.RENVEVIAListAdd(" ")
                End If
                If ErrorCount = 1 Then
                    .LST_Info.RENVEVIAListAdd("The following error occurred processing the changes.")
                Else
                    .LST_Info.RENVEVIAListAdd("The following " & ToSTR(ErrorCount) & " ERROR(S) occurred processing the changes.")
                End If
                .LST_Info.RENVEVIAListAdd(" ")
                For Row = 1 To ErrorCount
                    .LST_Info.RENVEVIAListAdd(ErrorChangeLine(Row))
                Next
            End If
            If .LST_Info.Items.Count > 0 Then 'Add a blank line if there are already lines in the listing
                .LST_Info.RENVEVIAListAdd(" ")
                .LST_Info.RENVEVIAListAdd(New String("="c, 50))
                .LST_Info.RENVEVIAListAdd(" ")
            End If
            ' With zero or one change the singular heading is used; zero also adds the NONE marker
            ' below.
            If Not CompCount > 1 Then
                .LST_Info.RENVEVIAListAdd("The following change was made.")
            ElseIf CompCount > 1 Then
                .LST_Info.RENVEVIAListAdd("The following " & ToSTR(CompCount) & " changes were made.")
            End If
            .LST_Info.RENVEVIAListAdd(" ")
            If CompCount = 0 Then
                .LST_Info.RENVEVIAListAdd("***** NONE *****")
            End If
            For Row = 1 To CompCount
                .LST_Info.RENVEVIAListAdd(ComponentChangeLine(Row))
            Next Row
            .ShowData(0, 0, True)
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End With
        ' ShowDialog blocks, so the status updates below run only after the log is closed.
        InfoForm.ShowDialog(FORMMDI)
        Call ModelChangeEffect(0, False, False)
        Call SetModelStatus(False, False, True)
        RefreshObjectStatus()
        System.Windows.Forms.Cursor.Current = Cursors.Default
        FORMMDI.displayStatus(GetTrimmedScenarioName(ScenarioMgr.CurrentPathName, "Scenario: "))
    End Sub

    ''' <summary>
    ''' Checks and updates the queued pipes in the scenario now loaded, logs those whose material,
    ''' size and type disagree, and empties the queue.
    ''' </summary>
    Private Sub UpdateQueuedPipes(ByRef PipeScratch As DynamicArray, ByRef PipeCount As Integer, ByRef ObjListCount As Integer,
                                  ByRef ErrorCount As Integer, ByRef ErrorChangeLine() As String)
        ' ErrorChangeLine is passed ByRef because ReDim Preserve creates a new array; without
        ' ByRef the caller would not see the added lines. The counts are ByRef for the same
        ' reason.
        Dim ObjIndex As Integer
        Dim IsErrMSTNoMat As Integer
        Dim InconsistMSTName As String = ""
        FORMMDI.displayStatus("Updating the Pipes That Have Changes.")
        ' Walks queue positions 1 to PipeCount; entries of 0 or below are skipped.
        For Row As Integer = 1 To PipeCount
            ObjIndex = PipeScratch(Row)
            If ObjIndex > 0 Then
                ' The check fills IsErrMSTNoMat and the inconsistent name. A value of 0 means
                ' material, size and type agree, and the pipe is then updated for the new
                ' settings.
                PipeObj(ObjIndex).ChkPipeMSTConsistency(0, 0, IsErrMSTNoMat, InconsistMSTName)
                If IsErrMSTNoMat = 0 Then
                    PipeObj(ObjIndex).UpdatePipeOnMSTAndIDChange(False)
                Else
                    ObjListCount = ObjListCount + 1
                    If ObjListCount = 1 Then
                        If ErrorCount > 0 Then
                            ErrorCount = ErrorCount + 1
                            ReDim Preserve ErrorChangeLine(ErrorCount)
                            ErrorChangeLine(ErrorCount) = ""
                        End If
                        ErrorCount = ErrorCount + 1
                        ReDim Preserve ErrorChangeLine(ErrorCount)
                        ErrorChangeLine(ErrorCount) = "The following pipes had errors setting the Material, Size and Type"
                    End If
                    ErrorCount = ErrorCount + 1
                    ReDim Preserve ErrorChangeLine(ErrorCount)
                    ErrorChangeLine(ErrorCount) = InconsistMSTName & "'. Open the Pipe Properties Window and correct the settings."
                End If
            End If
        Next
        ' Emptying the queue lets the caller start a fresh DynamicArray for the next queued pipe,
        ' because it creates one when PipeCount becomes 1.
        PipeCount = 0
        PipeScratch = Nothing
    End Sub

#End Region

End Module
