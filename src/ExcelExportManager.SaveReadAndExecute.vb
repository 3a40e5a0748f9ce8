' Saves the Excel export settings and export item list as a keyed text section, loads them back,
' and runs an export using those settings. SaveAllExcelExportData writes "Key=Value" lines after a
' "[EXCEL EXPORT DATA]" header. ReadAllExcelExportData clears the list, then asks GetInputLine for
' the same keys in the same order, so any key renamed on one side must be renamed on the other.
' ExecuteExcelExport uses the loaded flags to choose between a per-run guide and a batch
' single-workbook save. It resets the cancel, exception and new-instance flags at the end of each
' export it performs. The helpers look up items by ID, check cell references and sheet names with
' regular expressions, and map object types to localized sheet names.
Imports Microsoft.Office.Interop
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Partial Friend Class ExcelExportManager

#Region "private VARS - DO NOT MOVE!!!"

#End Region

#Region " SAVE DATA "

    ''' <summary>
    ''' Writes one key per line in a fixed order; ReadAllExcelExportData depends on these exact key
    ''' spellings to find each value again.
    ''' </summary>
    Friend Sub SaveAllExcelExportData(ByRef StreamWriter As StreamWriter)

        Dim SepChar As String
        Dim CurLine As String
        Dim CurExportItemNum As Integer

        'Set the data separator
        SepChar = GetSepTypeCharacter(GlobalDeclarations.sepTypeEnum.SepTypeComma)

        'Write the data div header
        StreamWriter.WriteLine()
        ' A blank line comes before the section header, and every line after it belongs to this
        ' section.
        StreamWriter.WriteLine("[EXCEL EXPORT DATA]")

        'Write the version number
        StreamWriter.WriteLine("Version" & "=" & (mvarVersion).ToString)

        'Write the export to file option data
        StreamWriter.WriteLine("FileLocationType" & "=" & (FileLocationType).ToString)
        StreamWriter.WriteLine("WorkBookPathName" & "=" & WorkBookPathName)

        'Write the NextExportItemID
        StreamWriter.WriteLine("NextExportItemID" & "=" & mvarNextExportItemID.ToString())

        'Write the number of export items
        StreamWriter.WriteLine("NumExportItems" & "=" & ExcelExportItemList.Count.ToString())

        'Loop through each of the export items
        For CurExportItemNum = 1 To ExcelExportItemList.Count

            'Get the each of the export items in the collection and store in the file
            CurLine = "Item " & CurExportItemNum.ToString() & "= " + ExcelExportItemList.Item(CurExportItemNum - 1).BuildData()
            ' Items are numbered from 1 while the list is 0-based, so index 0 is written as "Item
            ' 1= ...". Note the space after the equals sign, which the other keys lack. With three
            ' items the file holds "Item 1", "Item 2" and "Item 3", the exact keys the reader
            ' builds in its loop.
            StreamWriter.WriteLine(CurLine)

        Next CurExportItemNum

        ' Booleans go through CommonNumbers.CBooleanWrite and are read back with CBool, so both
        ' must agree on the text form. ForExistingItems and BatchExportMode are concatenated
        ' directly and read back with CInt.
        StreamWriter.WriteLine("OpenWhenAdding" & "=" & CommonNumbers.CBooleanWrite((OpenWhenAdding)))
        StreamWriter.WriteLine("ForExistingItems" & "=" & ForExistingItems)
        StreamWriter.WriteLine("AutoExportAfterRun" & "=" & CommonNumbers.CBooleanWrite((AutoExportAfterRun)))
        StreamWriter.WriteLine("ExportGuide" & "=" & CommonNumbers.CBooleanWrite(ExportGuide))
        StreamWriter.WriteLine("BatchExportMode" & "=" & BatchExportMode)
        StreamWriter.WriteLine("ShowSheetCellOverwrites" & "=" & CommonNumbers.CBooleanWrite(ShowSheetCellOverwrites))

    End Sub

#End Region

#Region " READ DATA "

    ''' <summary>
    ''' In EXE_Mode, On Error Resume Next makes a failing conversion skip just that statement, so a
    ''' bad value leaves the field unchanged instead of stopping the load.
    ''' </summary>
    Friend Sub ReadAllExcelExportData(ByRef FileNum As Integer, ByRef ErrLocation As String)
        If EXE_Mode Then On Error Resume Next
        Dim ReturnSize As Integer = 0
        Dim ReturnData, ItemNumStr As String
        Dim NumExportItems As Integer
        Dim CurExportItem As New ExcelExportItem()
        Dim CurExportItemIndex As Integer
        ErrLocation = ""

        ' Clearing first makes the loaded items replace the current list rather than append to it.
        ClearAllExportItems()

        '***Main data read loop***
        'Version number
        GetInputLine("Version", ReturnSize, ReturnData, ErrLocation)
        ' Each field is assigned only when GetInputLine reports a nonzero ReturnSize. A key
        ' missing from the file therefore keeps the value the field already had.
        If ReturnSize > 0 Then mvarVersion = CInteger(ReturnData, False)

        'Read the export to file option data
        GetInputLine("FileLocationType", ReturnSize, ReturnData, ErrLocation)
        If ReturnSize > 0 Then FileLocationType = CInteger(ReturnData, False)

        GetInputLine("WorkBookPathName", ReturnSize, ReturnData, ErrLocation)
        If ReturnSize > 0 Then WorkBookPathName = ReturnData

        'Get the NextExportItemID
        GetInputLine("NextExportItemID", ReturnSize, ReturnData, ErrLocation)
        If ReturnSize > 0 Then mvarNextExportItemID = CInteger(ReturnData, False)

        'Get the number of export items items
        GetInputLine("NumExportItems", ReturnSize, ReturnData, ErrLocation)
        ' If the key is absent, NumExportItems stays 0 and the item loop below does not run.
        If ReturnSize > 0 Then NumExportItems = CInteger(ReturnData, False)

        ' Builds the keys "Item 1" to "Item N". A missing item line is skipped without a
        ' placeholder, so later items move up. For example, with NumExportItems = 3 and no "Item
        ' 2", the list holds items 1 and 3 at indices 0 and 1.
        For CurExportItemIndex = 1 To NumExportItems
            'Get the each of the Excel export item data and add them to the export item list
            ItemNumStr = "Item " & CurExportItemIndex.ToString()
            GetInputLine(ItemNumStr, ReturnSize, ReturnData, ErrLocation)
            If ReturnSize > 0 Then
                'Parse the returned item data
                CurExportItem = New ExcelExportItem()
                CurExportItem.ParseData(ReturnData)
                ExcelExportItemList.Add(CurExportItem)
            End If
        Next

        'OpenWhenAdding
        GetInputLine("OpenWhenAdding", ReturnSize, ReturnData, ErrLocation)
        ' CBool must accept whatever text CBooleanWrite produced when saving, or the conversion
        ' fails.
        If ReturnSize > 0 Then OpenWhenAdding = CBool(ReturnData)

        'ForExistingItems
        GetInputLine("ForExistingItems", ReturnSize, ReturnData, ErrLocation)
        If ReturnSize > 0 Then ForExistingItems = CInt(ReturnData)

        'AutoExportAfterRun
        GetInputLine("AutoExportAfterRun", ReturnSize, ReturnData, ErrLocation)
        If ReturnSize > 0 Then AutoExportAfterRun = CBool(ReturnData)

        'ExportGuide
        GetInputLine("ExportGuide", ReturnSize, ReturnData, ErrLocation)
        If ReturnSize > 0 Then ExportGuide = CBool(ReturnData)

        'BatchExportMode
        GetInputLine("BatchExportMode", ReturnSize, ReturnData, ErrLocation)
        If ReturnSize > 0 Then BatchExportMode = CInt(ReturnData)

        'ShowSheetCellOverwrites
        GetInputLine("ShowSheetCellOverwrites", ReturnSize, ReturnData, ErrLocation)
        If ReturnSize > 0 Then ShowSheetCellOverwrites = CBool(ReturnData)

        ' Cleared after the last read, so a caller that reaches this point sees an empty location
        ' even if GetInputLine set it along the way.
        ErrLocation = ""

    End Sub

#End Region

#Region " COLLECTION METHODS "

    Friend Sub ClearAllExportItems()
        ExcelExportItemList.Clear()
    End Sub

    Friend Sub AddExportItem(ByRef ExportItem As ExcelExportItem)
        ExcelExportItemList.Add(ExportItem)
    End Sub

    ''' <summary>
    ''' Returns the live list, not a copy, so callers that add or remove entries change this
    ''' manager's items directly.
    ''' </summary>
    Friend Function GetExcelExportItemList() As List(Of ExcelExportItem)
        Return ExcelExportItemList
    End Function

    ''' <summary>
    ''' Linear scan in list order. With duplicate IDs the first match wins, and an empty list or an
    ''' unknown ID gives -1. VarID is ByRef but is not modified.
    ''' </summary>
    Friend Function GetExportItemIndexFromID(ByRef VarID As Integer) As Integer
        Dim VarIndex As Integer
        For VarIndex = 0 To ExcelExportItemList.Count - 1
            If ExcelExportItemList.Item(VarIndex).ExportItemID = VarID Then Return VarIndex
        Next
        'Not found, so return a -1
        Return -1
    End Function

#End Region

#Region " GENERAL EXPORT METHODS "

    ''' <summary>
    ''' Anchored with ^ and $ and case-sensitive. "XFD1048576" passes. "XFE1" fails because after
    ''' "XF" only A–D are allowed. "A0" fails because rows cannot start with 0, and "a1" and "$A$1"
    ''' fail because only uppercase letters and digits are accepted.
    ''' </summary>
    Shared Function CellIsValid(ByVal StartCell As String) As Boolean
        Dim RegExStr As String
        'Excel cell references are from A1 to XFD1048576
        RegExStr = "^(?:[A-Z]|[A-Z][A-Z]|[A-W][A-Z][A-Z]|X[A-E][A-Z]|XF[A-D])(?:[1-9]|[1-9][0-9]|[1-9][0-9][0-9]|[1-9][0-9][0-9][0-9]|[1-9][0-9][0-9][0-9][0-9]|[1-9][0-9][0-9][0-9][0-9][0-9]|10[0-3][0-9][0-9][0-9][0-9]|104[0-7][0-9][0-9][0-9]|1048[0-4][0-9][0-9]|10485[0-6][0-9]|104857[0-6])$"
        Return IsStringAMatch(RegExStr, StartCell)
    End Function
    Shared Function SheetNameIsValid(ByVal SheetName As String) As Boolean
        ' Empty names and names longer than 31 characters are rejected before the character test
        ' runs.
        If SheetName.Length <= 31 And SheetName <> "" Then
            ' The character class matches any single forbidden character anywhere in the name, so
            ' one hit is enough to reject it. For example, "Q1/Q2" is rejected and "Summary 2" is
            ' accepted.
            Dim RegExStr As String
            'The sheet name can't include any of the following  :  \  /  ?  *  [  or   ]
            RegExStr = "[/\\[\]*\:\?]"
            'Must be false, otherwise the sheet name is invalid
            Return Not IsStringAMatch(RegExStr, SheetName)
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Regex.Match searches anywhere in the string unless the pattern is anchored. That is why
    ''' CellIsValid anchors its pattern while SheetNameIsValid relies on finding any occurrence.
    ''' </summary>
    Shared Function IsStringAMatch(ByVal RegExString As String, ByVal StringToTest As String) As Boolean
        Dim X As New System.Text.RegularExpressions.Regex(RegExString)
        Dim Match As Match = X.Match(StringToTest)

        If Match.Success Then
            Return True
        Else
            Return False
        End If
    End Function

#End Region

#Region " EXPORT EXECUTION METHODS "

    ''' <summary>
    ''' Runs only when ForceExport is set or the global ExcelExportMgr has AutoExportAfterRun set.
    ''' The DoEvents below checks this instance's own AutoExportAfterRun instead.
    ''' </summary>
    Friend Sub ExecuteExcelExport(ByRef SendingForm As Form, Optional ByVal ClearErrorsAndCompletedTasks As Boolean = False, Optional ByVal ForceExport As Boolean = False)

        'If necessary, export the data from the export item collection to the specified Excel spreadsheet
        If ForceExport Or ExcelExportMgr.AutoExportAfterRun Then
            ' Lets pending window messages be processed before the export work begins.
            If AutoExportAfterRun Then Application.DoEvents()
            'First clear all of the tasks and errors from the task and error collections if the general setting appropriate
            If ClearErrorsAndCompletedTasks Then GlobalDeclarations.ExcelExportMgr.ClearAllErrorsAndCompletedTasks()

            'Export to Excel!
            ExportToExcel(SendingForm)
            'Create the export guide sheet if checked
            If Not BatchMode And ExportGuide Then
                ' Outside batch mode, the guide sheet is built only when the export finished
                ' without cancellation or an exception.
                If Not ExportCancelled And Not ExceptionThrown Then BuildExportGuide(False)
                'If the model is running in just batch mode then create a spreadsheet for each scenario run
                'If the model is running in batch mode with a guide then only add the guide after the last scenario run to
                'the workbook and save it in the KeyScenario folder.
            ElseIf BatchMode And BatchExportMode = ExportMode.ExportSingleWorkbook Then
                ' In batch single-workbook mode, each call builds the guide in batch form and
                ' advances StartingScenarioIndex by one, so successive scenario runs move through
                ' the scenarios in turn.
                If Not ExportCancelled And Not ExceptionThrown Then BuildExportGuide(True)
                StartingScenarioIndex += 1

                ' Alerts are turned off around SaveAs so overwriting an existing file does not
                ' prompt, then turned back on.
                If Not ExcelApp Is Nothing Then
                    'Prevent prompt for overwriting
                    ExcelApp.DisplayAlerts = False
                    If Not ExcelWorkbook Is Nothing Then
                        'Make sure workbook is on a single file not connected to the open sheets directly
                        ExcelWorkbook.SaveAs(WorkBookPathName, AccessMode:=Excel.XlSaveAsAccessMode.xlNoChange)
                        ExcelWorkbook.Close()
                    End If
                    ExcelApp.DisplayAlerts = True
                End If

                ' Releasing the COM references and setting them to Nothing means the next batch
                ' run does not reuse the closed workbook. ExcelApp is not released here, so it
                ' stays open across batch runs.
                ReleaseObject(ExcelWorksheet)
                ExcelWorksheet = Nothing
                ReleaseObject(ExcelWorkbook)
                ExcelWorkbook = Nothing
            End If
            ' Only outside batch mode is Excel returned to the user, all Excel objects released
            ' and the combined list shown on SendingForm.
            If BatchMode = False Then
                SetExcelBackToUserMode()
                ReleaseExcelObjects()
                DisplayCombinedList(SendingForm, False)
            End If

            ' Reset after every export this method performs so the next run starts clean. They are
            ' left as they are when the outer condition skips the export.
            ExportCancelled = False
            ExceptionThrown = False
            IsNewInstanceOfExcel = False
            IsNewWorkbook = False

        End If


    End Sub

#End Region

#Region "CONVERSION METHODS"

    ''' <summary>
    ''' Looks up every localized label on each call, then picks one by object type. An object type
    ''' not listed in the Select leaves OutputSheetNameStr unassigned, so the function returns
    ''' Nothing.
    ''' </summary>
    Friend Function ConvertObjTypesEnumToString(ByVal ObjectType As ComponentData.objtypesEnum) As String
        Dim OutputSheetNameStr As String
        Dim PipeStr As String = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pipe", "", "", "", "", "", "")
        Dim SlurryStr As String = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Slurry", "", "", "", "", "", "")
        Dim JunctionStr As String = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Junction", "", "", "", "", "", "")
        Dim ValveSummaryStr As String = LanguageObj.GetLangString(LangGroupEnum.langgroupVALVE_INFO, "Valve Summary", "", "", "", "", "", "")
        Dim HexSummaryStr As String = LanguageObj.GetLangString(LangGroupEnum.langgroupHEX_INFO, "Heat Exchanger Summary", "", "", "", "", "", "")
        Dim ProfileGraphStr As String = LanguageObj.GetLangString(LangGroupEnum.langgroupEXCEL_INFO, "Profile", "", "", "", "", "", "")
        Dim PumpSystemGraphStr As String = LanguageObj.GetLangString(LangGroupEnum.langgroupEXCEL_INFO, "Pump System Curve", "", "", "", "", "", "")
        Dim GSCGoalStr As String = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "GSC Goals", "", "", "", "", "", "")
        Dim GSCVariableStr As String = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "GSC Variables", "", "", "", "", "", "")
        Dim PipeTransientStr As String = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pipe Transient", "", "", "", "", "", "")
        Dim SlurryTransientStr As String = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Slurry Transient", "", "", "", "", "", "")
        Dim JunctionTransientStr As String = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Junction Transient", "", "", "", "", "", "")
        Dim PumpTransientStr As String = LanguageObj.GetLangString(LangGroupEnum.langgroupPUMP_INFO, "Pump Transient", "", "", "", "", "", "")
        Dim ValveTransientStr As String = LanguageObj.GetLangString(LangGroupEnum.langgroupVALVE_INFO, "Valve Transient", "", "", "", "", "", "")
        Dim HexTransientStr As String = LanguageObj.GetLangString(LangGroupEnum.langgroupHEX_INFO, "Heat Exchanger Transient", "", "", "", "", "", "")


        Dim PumpSummaryString As String
        Dim AxialPointsStr As String = Nothing
        Dim TankSummaryString As String
        Dim TankTransientString As String
        ' The fan application gets compressor/fan and tank wording plus an "Axial Points" label.
        ' Otherwise AxialPointsStr stays Nothing, so objtypePipeInternal yields Nothing for other
        ' applications.
        If GetAppNumber("") = GlobalDeclarations.AppEnum.fan Then
            PumpSummaryString = LanguageObj.GetLangString(LangGroupEnum.langgroupPUMP_INFO, "Compressor/Fan Summary", "", "", "", "", "", "")
            AxialPointsStr = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Axial Points", "", "", "", "", "", "")
            TankSummaryString = LanguageObj.GetLangString(LangGroupEnum.langgroupTANK_INFO, "Tank Summary", "", "", "", "", "", "")
            TankTransientString = LanguageObj.GetLangString(LangGroupEnum.langgroupTANK_INFO, "Tank Transient", "", "", "", "", "", "")
        Else
            PumpSummaryString = LanguageObj.GetLangString(LangGroupEnum.langgroupPUMP_INFO, "Pump Summary", "", "", "", "", "", "")
            TankSummaryString = LanguageObj.GetLangString(LangGroupEnum.langgroupTANK_INFO, "Reservoir Summary", "", "", "", "", "", "")
            TankTransientString = LanguageObj.GetLangString(LangGroupEnum.langgroupTANK_INFO, "Reservoir Transient", "", "", "", "", "", "")

        End If

        Dim ForcesStr As String = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Forces", "", "", "", "", "", "")
        Dim TransientPipeMinMaxStr As String = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Transient Max/Min", "", "", "", "", "", "")
        Dim FrequencySweepStr As String = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Excitation Frequency Analysis", "", "", "", "", "", "")
        Dim TransientStr As String = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Transient", "", "", "", "", "", "")
        Dim PipeTransientGraphStr As String = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Transient Pipe", "", "", "", "", "", "")
        Dim JunctionTransientGraphStr As String = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Transient Junction", "", "", "", "", "", "")

        'Convert the object type to a string which will contain the Excel sheet name
        Select Case ObjectType
            Case ComponentData.objtypesEnum.objtypePipe
                OutputSheetNameStr = PipeStr
            Case ComponentData.objtypesEnum.objtypePipeInternal
                OutputSheetNameStr = AxialPointsStr
            Case ComponentData.objtypesEnum.objtypeSlurryOutput
                OutputSheetNameStr = SlurryStr
            Case ComponentData.objtypesEnum.objtypeJct
                OutputSheetNameStr = JunctionStr
            Case ComponentData.objtypesEnum.objtypePumpSummary
                OutputSheetNameStr = PumpSummaryString
            Case ComponentData.objtypesEnum.objtypeValveSummary
                OutputSheetNameStr = ValveSummaryStr
            Case ComponentData.objtypesEnum.objtypeHexSummary
                OutputSheetNameStr = HexSummaryStr
            Case ComponentData.objtypesEnum.objtypeTankSummary
                OutputSheetNameStr = TankSummaryString
            Case ComponentData.objtypesEnum.objtypeProfileGraph
                OutputSheetNameStr = ProfileGraphStr
            Case ComponentData.objtypesEnum.objTypePumpSystemCurveGraph
                OutputSheetNameStr = PumpSystemGraphStr
            ' Force sets and force graphs share one sheet name.
            Case ComponentData.objtypesEnum.objtypeForceSet, ComponentData.objtypesEnum.objtypeForceGraph
                OutputSheetNameStr = ForcesStr
            Case ComponentData.objtypesEnum.objtypePipeTransientMaxMin
                OutputSheetNameStr = TransientPipeMinMaxStr
            Case ComponentData.objtypesEnum.objtypePFAGraph
                OutputSheetNameStr = FrequencySweepStr
            Case ComponentData.objtypesEnum.objtypeXTSTransientGraph
                OutputSheetNameStr = TransientStr
            Case ComponentData.objtypesEnum.objtypeGSCGoal
                OutputSheetNameStr = GSCGoalStr
            Case ComponentData.objtypesEnum.objtypeGSCVariable
                OutputSheetNameStr = GSCVariableStr
            Case ComponentData.objtypesEnum.objtypePipeTransient
                OutputSheetNameStr = PipeTransientStr
            Case ComponentData.objtypesEnum.objtypeSlurryTransient
                OutputSheetNameStr = SlurryTransientStr
            Case ComponentData.objtypesEnum.objtypeJctTransient
                OutputSheetNameStr = JunctionTransientStr
            Case ComponentData.objtypesEnum.objtypePumpTransient
                OutputSheetNameStr = PumpTransientStr
            Case ComponentData.objtypesEnum.objtypeValveTransient
                OutputSheetNameStr = ValveTransientStr
            Case ComponentData.objtypesEnum.objtypeHexTransient
                OutputSheetNameStr = HexTransientStr
            Case ComponentData.objtypesEnum.objtypeTankTransient
                OutputSheetNameStr = TankTransientString
            Case ComponentData.objtypesEnum.objtypeTransientPipeGraph
                OutputSheetNameStr = PipeTransientGraphStr
            Case ComponentData.objtypesEnum.objtypeTransientJctGraph
                OutputSheetNameStr = JunctionTransientGraphStr
        End Select

        Return OutputSheetNameStr

    End Function

#End Region


End Class
