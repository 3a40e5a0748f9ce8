' Holds the settings and state for exporting data to an Excel workbook through Office interop. It
' keeps the list of export items and the bookkeeping for a run: errors, completed tasks, scenario
' headers, and a table of contents for batch runs. A batch run must go in order: SetupBatchRun
' prepares the lists and saves the settings it changes. ExportBatchRun is then called once per
' active scenario, retargeting every item to a new sheet (mode 1) or a new workbook file (mode 2)
' before exporting. FinalizeBatchRun shows the single combined report, restores the saved settings
' and drops the batch lists.
Imports System.Text
Imports Microsoft.Office.Interop.Excel

Partial Friend Class ExcelExportManager
#Region "Module Level Variables"
  ''' <summary>
  ''' Replaced by 1 for the length of a batch run, with the user's value kept in BatchFileLocation
  ''' and put back by FinalizeBatchRun.
  ''' </summary>
  Friend Property FileLocationType As Int32
  ''' <summary>
  ''' Starts as "None" from the parameterless constructor. Batch mode 2 overwrites it with one
  ''' generated file path per scenario and restores it from BatchWorkbookName at the end.
  ''' </summary>
  Friend Property WorkBookPathName As String
  Friend Property ExcelExportFileExists As Boolean = False
  Friend Property ExcelExportDirectoryExists As Boolean = False
  ''' <summary>
  ''' Shared by all managers and keyed by ExportTypeEnum. It is filled lazily by
  ''' GetExportTypeFromKey, or rebuilt every time by BuildComboListExportType.
  ''' </summary>
  Friend Shared Property ExportTypeDisplaySortedList As New SortedList(Of ExportTypeEnum, String)

  Friend Property ClearSheetData As Boolean = False
  Friend Property OpenWhenAdding As Boolean = True
  Friend Property ForExistingItems As ExcelExportExistingItemEnum = ExcelExportExistingItemEnum.AddNewItem
  Friend Property AutoExportAfterRun As Boolean = False
  ''' <summary>
  ''' 0 turns the batch methods into no-ops. 1 exports each scenario to its own sheet of one
  ''' workbook, and 2 exports each scenario to its own workbook file.
  ''' </summary>
  Friend Property BatchExportMode As Integer = 0
  Friend Property ExportGuide As Boolean = True
  Friend Property ShowSheetCellOverwrites As Boolean = False
#End Region
#Region "Excel Export Item Stuff"
    ''' <summary>
    ''' Deep-copied item by item in CopyMeFrom, so two managers never share item objects.
    ''' </summary>
    Private ExcelExportItemList As New List(Of ExcelExportItem)
#End Region
#Region "House Keeping Variables"
  ''' <summary>
  ''' Starts at 1 in the parameterless constructor and is handed out by GetNextExportItemIDToUse.
  ''' </summary>
  Private mvarNextExportItemID As Integer
  Private mvarVersion As Integer = 1
  ''' <summary>
  ''' Built from the current thousands separator and decimal symbol. With "," and "." it becomes
  ''' "#,##0.####", which groups thousands and shows at most four decimals without trailing zeros.
  ''' </summary>
  Private EXCELNUMBERFORMAT As String = "#" & CommonNumbers.GetThousandSepSymbol() & "##0" & CommonNumbers.GetDecimalSymbol() & "####"

  ''' <summary>
  ''' These shared fields are initialised once per process from the language object, so they keep
  ''' the text of the language active at that moment.
  ''' </summary>
  Friend Shared NONE_STRING As String = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "None", "", "", "", "", "", "")
  Friend Shared NA_STRING As String = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "N/A", "", "", "", "", "", "")
  Friend Shared ALL_STRING As String = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupMENUS, "All", "", "", "", "", "", "").ToUpper()

  Friend Const NONE_VALUE As Integer = -1
  Friend Const NA_VALUE As Integer = -999
  Friend Const OTHER_VALUE As Integer = -9999
  Friend Const DOES_NOT_EXIST_VALUE As Integer = -99999
#End Region
#Region "Export Type Display Stuff"
  ''' <summary>
  ''' Clear comes first because SortedList.Add throws on a duplicate key, so a second build would
  ''' otherwise fail. The integer literals 0 to 5 are converted to ExportTypeEnum keys.
  ''' </summary>
  Friend Shared Sub BuildExportTypeDisplaySortedList()
    ExportTypeDisplaySortedList.Clear()
    ExportTypeDisplaySortedList.Add(0, GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupEXCEL_INFO, "Single Value", "", "", "", "", "", ""))
    ExportTypeDisplaySortedList.Add(1, GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupEXCEL_INFO, "Column", "", "", "", "", "", ""))
    ExportTypeDisplaySortedList.Add(2, GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupEXCEL_INFO, "Row", "", "", "", "", "", ""))
    ExportTypeDisplaySortedList.Add(3, GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupEXCEL_INFO, "Table", "", "", "", "", "", ""))
    ExportTypeDisplaySortedList.Add(4, GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupEXCEL_INFO, "Graph", "", "", "", "", "", ""))
    ExportTypeDisplaySortedList.Add(5, GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupEXCEL_INFO, "Other", "", "", "", "", "", ""))
  End Sub

  ''' <summary>
  ''' Builds the list on first use only. A key that is not among 0 to 5 makes the SortedList indexer
  ''' throw KeyNotFoundException.
  ''' </summary>
  Friend Shared Function GetExportTypeFromKey(Key As Integer) As String
    If ExportTypeDisplaySortedList.Count = 0 Then BuildExportTypeDisplaySortedList()
    Return ExportTypeDisplaySortedList(CType(Key, ExportTypeEnum))
  End Function

  ''' <summary>
  ''' Always rebuilds so the text follows the current language, then joins the values in key order
  ''' with "|". In English that gives "Single Value|Column|Row|Table|Graph|Other".
  ''' </summary>
  Friend Shared Function BuildComboListExportType() As String
    BuildExportTypeDisplaySortedList()
    Dim ComboList As New StringBuilder()
    Dim IsFirst As Boolean = True
    For Each ExportTypeName As String In ExportTypeDisplaySortedList.Values
      If Not IsFirst Then
        ComboList.Append("|")
      Else
        ' The flag keeps a separator from being written before the first name.
        IsFirst = False
      End If
      ComboList.Append(ExportTypeName)
    Next
    Return ComboList.ToString()
  End Function
#End Region

#Region "Error, Task and Scenario Stuff, Including Batch Export"
  Private ErrorList As New List(Of String)
  Private CompletedTaskList As New List(Of String)
  Private ScenarioExportList As New List(Of String)
  Private CombinedErrorAndTaskList As New List(Of String)

  ''' <summary>
  ''' Adds one header per exported scenario, using the active scenario's full path.
  ''' BuildCombinedList pairs header number n with the nth "DONE"-terminated block of errors and
  ''' tasks.
  ''' </summary>
  Friend Sub AddScenarioHeaders()
    Dim HeaderString As String = "Information for Scenario Name: " & ComponentData.ScenarioMgr.ActiveScenario.FullPath
    ScenarioExportList.Add(HeaderString)
  End Sub

  Friend Sub ClearAllScenarioHeaders()
    ScenarioExportList.Clear()
  End Sub

  ''' <summary>
  ''' TableOfContentsList is only created by SetupBatchRun and is set to Nothing again by
  ''' FinalizeBatchRun, hence the null check.
  ''' </summary>
  Friend Sub ClearAllErrorsAndCompletedTasks()
    ErrorList.Clear()
    CompletedTaskList.Clear()
    ScenarioExportList.Clear()
    CombinedErrorAndTaskList.Clear()
    If TableOfContentsList IsNot Nothing Then TableOfContentsList.Clear()
    CollisionOverwriteList.Clear()
  End Sub

  ''' <summary>
  ''' Records the active scenario with the target name and returns the name to use. Mode 1 yields a
  ''' sheet name, mode 2 a full .xlsx path, and mode 0 returns FixedName unchanged. Modes 1 and 2
  ''' need SetupBatchRun first, because the lists they add to are Nothing until then.
  ''' </summary>
  Friend Function AddScenarioToTableOfContents(FixedName As String) As String
    Select Case BatchExportMode
      Case 0
      Case 1
        ' BaseName is FixedName, or for a name longer than 28 characters its first Length - 3
        ' characters. This counts existing sheet names that contain BaseName anywhere, not only
        ' exact matches, so the suffix number is that count plus one.
        Dim BaseName As String = If(FixedName.Length > 28, FixedName.Substring(0, FixedName.Length - 3), FixedName)
        Dim MatchCount As Integer = 0
        For Each ContentsItem As Tuple(Of String, String) In TableOfContentsList
          If ContentsItem.Item2.ToString().Contains(BaseName) Then MatchCount += 1
        Next
        Dim NewContentsItem As Tuple(Of String, String)
        If MatchCount = 0 Then
          NewContentsItem = New Tuple(Of String, String)(ComponentData.ScenarioMgr.ActiveScenario.FullPath, FixedName)
        Else
          ' For example, if "Base" is already present once, MatchCount is 1 and the name becomes
          ' "Base(2)". Next time both "Base" and "Base(2)" contain "Base", giving "Base(3)".
          FixedName = BaseName & "(" & CStr(MatchCount + 1) & ")"
          NewContentsItem = New Tuple(Of String, String)(ComponentData.ScenarioMgr.ActiveScenario.FullPath, FixedName)
        End If
        TableOfContentsList.Add(NewContentsItem)
      Case 2
        Dim NewContentsItem As Tuple(Of String, String)
        Dim CurrentDirectory As String = Environment.CurrentDirectory
        Dim FileCount As Integer = BatchExportFileList.Count
        ' The number is the count of files generated so far, plus one. A project "Plant" with two
        ' files already made gives "Plant_3.xlsx" in the process's working directory.
        FixedName = System.IO.Path.Combine(CurrentDirectory, FixedName & "_" & CStr(FileCount + 1) & ".xlsx")
        NewContentsItem = New Tuple(Of String, String)(ComponentData.ScenarioMgr.ActiveScenario.FullPath, FixedName)
        TableOfContentsList.Add(NewContentsItem)
        BatchExportFileList.Add(FixedName)
    End Select
    Return FixedName
  End Function

  Friend Sub ClearAllTableOfContents()
    TableOfContentsList.Clear()
  End Sub
#End Region
#Region "Collision(overwrite) Check Stuff"
  ''' <summary>
  ''' Emptied by ClearAllErrorsAndCompletedTasks and, in batch mode 2, before each new file is
  ''' exported.
  ''' </summary>
  Private CollisionOverwriteList As New SortedList(Of String, List(Of String))
#End Region
#Region "Error and Completed Task Stuff"
  Friend Sub ClearAllErrors()
    ErrorList.Clear()
  End Sub

  Friend Sub AddError(ErrorString As String)
    ErrorList.Add(ErrorString)
  End Sub

  ''' <summary>
  ''' List.Remove deletes only the first equal entry, so duplicates added earlier remain.
  ''' </summary>
  Friend Sub RemoveError(ErrorString As String)
    If ErrorList.Contains(ErrorString) Then ErrorList.Remove(ErrorString)
  End Sub

  Friend Function GetErrorList() As List(Of String)
    Return ErrorList
  End Function

  Friend Function GetCombinedList() As List(Of String)
    Return CombinedErrorAndTaskList
  End Function

  Friend Sub ClearCombinedList()
    CombinedErrorAndTaskList.Clear()
  End Sub

  ''' <summary>
  ''' ErrorList and CompletedTaskList are flat lists in which each scenario's entries end with a
  ''' "DONE" marker. The ByRef start indexes let a caller resume the next call just past the markers
  ''' this call consumed.
  ''' </summary>
  Friend Sub BuildCombinedList(Optional IsBatchMode As Boolean = False, Optional IsForGuide As Boolean = False, Optional ScenarioStartNumber As Integer = 0, Optional ByRef ErrorListStartIndex As Integer = 0, Optional ByRef CompletedTaskListStartIndex As Integer = 0)
    Dim Indent As String = "    "
    Dim DoubleIndent As String = "        "

    ' And binds tighter than Or here. The test therefore reads (batch and not guide) or (batch and
    ' guide and mode 1), and in those cases the table-of-contents lines come before every scenario
    ' block.
    If IsBatchMode And Not IsForGuide Or IsBatchMode And IsForGuide And BatchExportMode = 1 Then
      For Each ContentsItem As Tuple(Of String, String) In TableOfContentsList
        If BatchExportMode = 1 Then
          CombinedErrorAndTaskList.Add("Scenario """ & ContentsItem.Item1 & """ was exported to sheet """ & ContentsItem.Item2 & """")
        ElseIf BatchExportMode = 2 Then
          CombinedErrorAndTaskList.Add("Scenario """ & ContentsItem.Item1 & """ was exported to file """ & ContentsItem.Item2 & """")
        End If
      Next
    End If

    ' Each header opens a block, preceded by a blank line whenever something is already in the
    ' combined list.
    For ScenarioIndex As Integer = ScenarioStartNumber To ScenarioExportList.Count - 1
      Dim ScenarioHeader As String = ScenarioExportList(ScenarioIndex)
      If CombinedErrorAndTaskList.Count > 0 Then CombinedErrorAndTaskList.Add("")
      CombinedErrorAndTaskList.Add(ScenarioHeader)
      CombinedErrorAndTaskList.Add(Indent & "Excel Export Error Information:")
      Dim IsEmpty As Boolean = True
      For ErrorIndex As Integer = ErrorListStartIndex To ErrorList.Count - 1
        Dim ErrorString As String = ErrorList(ErrorIndex)
        ' "DONE" closes this scenario's entries and moves the start index past it. If no marker is
        ' found, the loop runs to the end of the list and the caller's index stays unchanged.
        If ErrorString = "DONE" Then
          If IsEmpty Then CombinedErrorAndTaskList.Add(DoubleIndent & "There were no errors to report.")
          ErrorListStartIndex = ErrorIndex + 1
          Exit For
        End If
        IsEmpty = False
        CombinedErrorAndTaskList.Add(DoubleIndent & ErrorString)
      Next

      CombinedErrorAndTaskList.Add("")
      CombinedErrorAndTaskList.Add(Indent & "Excel Export Completed Tasks:")
      IsEmpty = True
      For TaskIndex As Integer = CompletedTaskListStartIndex To CompletedTaskList.Count - 1
        Dim TaskString As String = CompletedTaskList(TaskIndex)
        If TaskString = "DONE" Then
          If IsEmpty Then CombinedErrorAndTaskList.Add(DoubleIndent & "Excel Export did not complete any tasks. Please check the errors and try again.")
          CompletedTaskListStartIndex = TaskIndex + 1
          Exit For
        End If
        IsEmpty = False
        CombinedErrorAndTaskList.Add(DoubleIndent & TaskString)
      Next
      ' For a guide in mode 2, only one scenario block is appended per call.
      If IsForGuide And IsBatchMode And BatchExportMode = 2 Then Return
    Next
  End Sub

  ''' <summary>
  ''' The list is built here only when empty, so a list built by an earlier call is shown as it
  ''' stands.
  ''' </summary>
  Friend Sub DisplayCombinedList(ByRef ParentForm As Form, Optional IsBatchMode As Boolean = False)
    If CombinedErrorAndTaskList.Count = 0 Then
      BuildCombinedList(IsBatchMode, False, 0, 0, 0)
    End If
    Dim InfoForm As New General_Info_Form
    InfoForm.HelpButton = False
    InfoForm.Text = "Excel Export Manager Report"
    InfoForm.LBL_Header.Text = "Excel Export Manager Reported the Following Information:"
    InfoForm.HelpTopic = HelpSource.HelpEnum.Excel_Export_Manager
    InfoForm.ShowDataWithList(0, 0, CombinedErrorAndTaskList, True, True)
    InfoForm.StartPosition = FormStartPosition.CenterParent
    InfoForm.ShowDialog(ParentForm)
  End Sub

  Friend Sub ClearAllCompletedTasks()
    CompletedTaskList.Clear()
  End Sub

  Friend Sub AddCompletedTask(CompletedTaskString As String)
    CompletedTaskList.Add(CompletedTaskString)
  End Sub

  Friend Sub RemoveCompletedTask(CompletedTaskString As String)
    If CompletedTaskList.Contains(CompletedTaskString) Then CompletedTaskList.Remove(CompletedTaskString)
  End Sub

  Friend Function GetCompletedTaskList() As List(Of String)
    Return CompletedTaskList
  End Function
#End Region
#Region "Batch Run Stuff"
  ''' <summary>
  ''' Item1 is the scenario's full path; Item2 is the sheet name in mode 1 or the file path in mode
  ''' 2.
  ''' </summary>
  Private TableOfContentsList As List(Of Tuple(Of String, String))
  Private BatchExportFileList As List(Of String)
  ''' <summary>
  ''' Maps each export item ID to its original sheet name, so FinalizeBatchRun can undo the renaming
  ''' done by ExportBatchRun.
  ''' </summary>
  Private BatchSheetList As SortedList(Of Integer, String)
  Private BatchWorkbookName As String
  Private BatchFileLocation As Integer
  Private StartingScenarioIndex As Integer = 0
  Private ErrorListStartingIndex As Integer = 0
  Private CompletedTaskListStartingIndex As Integer = 0

  ''' <summary>
  ''' Returns False for mode 0, and in mode 1 when the items target more than one sheet; otherwise
  ''' it returns True after saving the settings the run will change.
  ''' </summary>
  Friend Function SetupBatchRun() As Boolean
    Dim SetupOK As Boolean
    Select Case BatchExportMode
      Case 0
        SetupOK = False
      Case 1
        TableOfContentsList = New List(Of Tuple(Of String, String))
        BatchSheetList = New SortedList(Of Integer, String)
        Dim AllOnSameSheet As Boolean = True
        For Each ExportItem As ExcelExportItem In ExcelExportItemList
          ' The first item seeds the map. A later item whose sheet was not yet seen proves the
          ' items use different sheets, so the map is dropped and the check stops. A duplicate
          ' ExportItemID would make SortedList.Add throw.
          If BatchSheetList.Count = 0 Then
            BatchSheetList.Add(ExportItem.ExportItemID, ExportItem.SheetName)
          Else
            If Not BatchSheetList.ContainsValue(ExportItem.SheetName) Then
              AllOnSameSheet = False
              BatchSheetList.Clear()
              BatchSheetList = Nothing
              Exit For
            End If
            BatchSheetList.Add(ExportItem.ExportItemID, ExportItem.SheetName)
          End If
        Next
        ' Saved before the sheet check, so the user's value is kept whichever branch follows.
        BatchFileLocation = FileLocationType
        If Not AllOnSameSheet Then
          Common_Mod.ShowMessage("For this option, you need to change your Excel Export Manager to export all items to the same sheet.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
          SetupOK = False
        Else
          FileLocationType = 1
          SetupOK = True
        End If
      Case 2
        TableOfContentsList = New List(Of Tuple(Of String, String))
        BatchExportFileList = New List(Of String)
        StartingScenarioIndex = 0
        ErrorListStartingIndex = 0
        CompletedTaskListStartingIndex = 0
        BatchFileLocation = FileLocationType
        FileLocationType = 1
        BatchWorkbookName = WorkBookPathName
        SetupOK = True
    End Select
    Return SetupOK
  End Function

  ''' <summary>
  ''' DisplayCombinedList must run before ClearAllErrorsAndCompletedTasks, because the clear empties
  ''' the lists the report reads. In mode 1 the sheet names are restored while BatchSheetList still
  ''' exists.
  ''' </summary>
  Friend Sub FinalizeBatchRun()
    Select Case BatchExportMode
      Case 0
      Case 1
        BuildExportGuide(True)
        For Each ExportItem As ExcelExportItem In ExcelExportItemList
          ' Relies on the item list being unchanged since SetupBatchRun; an item whose ID is not
          ' in the map makes the indexer throw.
          ExportItem.SheetName = BatchSheetList(ExportItem.ExportItemID)
        Next
        FileLocationType = BatchFileLocation
        SetExcelBackToUserMode()
        DisplayCombinedList(GlobalDeclarations.FORMMDI, True)
        ClearAllErrorsAndCompletedTasks()
        TableOfContentsList = Nothing
        BatchSheetList.Clear()
        BatchSheetList = Nothing
        ReleaseExcelObjects()
      Case 2
        ' In mode 2, Excel is handled before the report is shown, and the user's workbook path and
        ' location are then restored.
        ExitExcelIfNeeded()
        DisplayCombinedList(GlobalDeclarations.FORMMDI, True)
        WorkBookPathName = BatchWorkbookName
        FileLocationType = BatchFileLocation
        ClearAllErrorsAndCompletedTasks()
        TableOfContentsList = Nothing
        BatchExportFileList.Clear()
        BatchExportFileList = Nothing
        ReleaseExcelObjects()
    End Select
  End Sub

  ''' <summary>
  ''' Called once per scenario while it is the active one. The report is suppressed on each export
  ''' so that FinalizeBatchRun can show one combined report.
  ''' </summary>
  Friend Sub ExportBatchRun()
    Dim ShowReport As Boolean
    Select Case BatchExportMode
      Case 0
        Return
      Case 1
        Dim SheetName As String = ComponentData.ScenarioMgr.ActiveScenario.Name
        If Not SheetNameIsValid(SheetName) Then
          ' Excel limits sheet names to 31 characters, and 5 + 3 + 23 is exactly 31. A
          ' 40-character name keeps its first 5 and last 23 characters around "...".
          If SheetName.Length > 31 Then SheetName = SheetName.Substring(0, 5) & "..." & SheetName.Substring(SheetName.Length - 23)
          If Not SheetNameIsValid(SheetName) Then
            ' Characters Excel does not allow in sheet names are replaced with underscores.
            SheetName = SheetName.Replace("/", "_")
            SheetName = SheetName.Replace("\", "_")
            SheetName = SheetName.Replace("[", "_")
            SheetName = SheetName.Replace("]", "_")
            SheetName = SheetName.Replace("*", "_")
            SheetName = SheetName.Replace(":", "_")
            SheetName = SheetName.Replace("?", "_")
          End If
        End If
        ' The name may come back with a "(n)" suffix, and every item is then pointed at that
        ' sheet.
        SheetName = AddScenarioToTableOfContents(SheetName)
        For Each ExportItem As ExcelExportItem In ExcelExportItemList
          ExportItem.SheetName = SheetName
        Next
        ShowReport = False
      Case 2
        Dim FileName As String = GlobalDeclarations.ProjectName
        ' On Windows, "A:B" becomes "A_B".
        For Each InvalidChar As Char In System.IO.Path.GetInvalidFileNameChars()
          If FileName.Contains(InvalidChar) Then FileName = FileName.Replace(InvalidChar, "_")
        Next
        FileName = AddScenarioToTableOfContents(FileName)
        WorkBookPathName = FileName
        ' Each scenario goes to a fresh file, so collisions recorded for the previous file no
        ' longer apply.
        CollisionOverwriteList.Clear()
    End Select
    ShowReport = False
    ExecuteExcelExport(GlobalDeclarations.FORMMDI, ShowReport, True)
  End Sub
#End Region
#Region "Infrastructure Variables"
  ''' <summary>
  ''' Held across calls during a batch and released through ReleaseExcelObjects in FinalizeBatchRun.
  ''' </summary>
  Private ExcelWorkbook As Workbook
  Private ExcelWorksheet As Worksheet
  Private ExcelApp As Microsoft.Office.Interop.Excel.Application
  Private IsNewInstanceOfExcel As Boolean = False
  Private IsNewWorkbook As Boolean = False
  Private ExportCancelled As Boolean = False
  Private ExceptionThrown As Boolean = False
  Private StopProcessing As Boolean = False
#End Region
#Region "Excel Export Manager Class Init and copy functions"
  Friend Sub New()
    FileLocationType = 0
    ClearSheetData = False
    mvarNextExportItemID = 1
    WorkBookPathName = "None"
  End Sub

  Friend Sub New(CopyFrom As ExcelExportManager)
    CopyMeFrom(CopyFrom)
  End Sub

  ''' <summary>
  ''' Copies settings and deep-copies the items through the ExcelExportItem copy constructor. Run
  ''' state, Excel objects, ExportGuide and ShowSheetCellOverwrites keep this instance's own values.
  ''' </summary>
  Friend Sub CopyMeFrom(CopyFrom As ExcelExportManager)
    FileLocationType = CopyFrom.FileLocationType
    ExcelExportItemList.Clear()
    For Each SourceItem As ExcelExportItem In CopyFrom.ExcelExportItemList
      Dim NewItem As New ExcelExportItem(SourceItem)
      ExcelExportItemList.Add(NewItem)
    Next
    WorkBookPathName = CopyFrom.WorkBookPathName
    ExcelExportFileExists = CopyFrom.ExcelExportFileExists
    ExcelExportDirectoryExists = CopyFrom.ExcelExportDirectoryExists
    mvarNextExportItemID = CopyFrom.mvarNextExportItemID
    mvarVersion = CopyFrom.mvarVersion
    ClearSheetData = CopyFrom.ClearSheetData
    OpenWhenAdding = CopyFrom.OpenWhenAdding
    ForExistingItems = CopyFrom.ForExistingItems
    AutoExportAfterRun = CopyFrom.AutoExportAfterRun
    BatchExportMode = CopyFrom.BatchExportMode
  End Sub
#End Region
#Region "Infrastructure Functions"
  ''' <summary>
  ''' Errors from making Excel visible again are ignored, so finalisation carries on to the report
  ''' and cleanup.
  ''' </summary>
  Private Sub SetExcelBackToUserMode()
    If ExcelApp IsNot Nothing Then
      If Not ExcelApp.Interactive Then ExcelApp.Interactive = True
      Try
        ExcelApp.Application.Visible = True
        ExcelApp.ScreenUpdating = True
      Catch ex As Exception
      End Try
    End If
  End Sub

  ''' <summary>
  ''' Returns the current ID, then advances it; a fresh manager hands out 1, then 2. Once
  ''' Integer.MaxValue is reached, the counter stops and each later call returns Integer.MaxValue
  ''' instead of overflowing.
  ''' </summary>
  Friend Function GetNextExportItemIDToUse() As Integer
    Dim NextID As Integer = mvarNextExportItemID
    If mvarNextExportItemID < Integer.MaxValue Then
      mvarNextExportItemID += 1
    End If
    Return NextID
  End Function
#End Region
End Class
