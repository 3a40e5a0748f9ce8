' Exports the active scenario's results to an Excel workbook. Each item in ExcelExportItemList is
' written to the worksheet and cells it names. The method opens the scenario's output files,
' checks that there is work to do, and then attaches to or starts Excel according to
' FileLocationType (new, existing or already-open workbook). A first pass over the list validates
' each applied item and writes every non-graph item through the matching ProcessExcelExportItem*
' routine, while graph items only record their list index. A second pass then activates the graph
' window and exports those graphs. Every outcome is reported through AddError and
' AddCompletedTask, each ending with a "DONE" entry, and the Finally block uses the shared flags
' ExportCancelled, ExceptionThrown, IsNewWorkbook and IsNewInstanceOfExcel to decide on cleanup.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop
Imports System.Text
Imports System.Runtime.InteropServices
Imports System.IO
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class ExcelExportManager

#Region " Private methods "

#Region " ExportToExcel, OpenOutputFiles "

    ''' <summary>
    ''' SendingForm is only used to find the monitor that the progress form appears on. The method
    ''' returns nothing: callers read the error list, the completed-task list and the
    ''' ExportCancelled/ExceptionThrown flags.
    ''' </summary>
    Private Sub ExportToExcel(ByRef SendingForm As Form)
        ' Is checked right after OpenAllExcelExportTransFiles runs. Any value other than
        ' multiscenerrorNoError stops the export before Excel is touched.
        Dim MultiScenarioError As GlobalDeclarations.MultiScenErrorEnum
        Dim myListItem As ExcelExportItem

        ' add in scenario headers if needed before proceding
        AddScenarioHeaders()

        ' The progress form's maximum is 1 for the file-opening stage. Its maximum and label are
        ' reset for each later stage (attaching, setting up, exporting items, showing Excel).
        Dim w As General_ProgressBar_Form = New General_ProgressBar_Form
        w.SetUpProgressBarForm("Exporting to Excel...", "Opening Files...", 1, False)
        'default to center of arrow screen 
        w.StartPosition = FormStartPosition.Manual
        ' The form is placed using the size of the monitor that holds the calling form, not the
        ' size of the primary screen.
        Dim monitor As Screen = Screen.FromControl(SendingForm)
        Dim multiMonitorX As Integer = monitor.Bounds.Width
        Dim multiMonitory As Integer = monitor.Bounds.Height
        ' Centres horizontally and puts the form's middle a quarter of the way down. For example,
        ' a 1920x1080 monitor and a 400x120 form give newX = 960 - 200 = 760 and newy = 270 - 60 =
        ' 210.
        Dim newX As Single = multiMonitorX / 2 - w.Width / 2
        Dim newy As Single = multiMonitory / 4 - w.Height / 2
        ' The Single coordinates are narrowed to Integer implicitly, which compiles only because
        ' Option Strict is Off.
        Dim newLocation As System.Drawing.Point = New System.Drawing.Point(newX, newy)
        w.Location = newLocation
        w.Show()

        ' Set when any item targets a sheet named "Sheet1", so the Finally block keeps that sheet
        ' instead of removing it from a new workbook or new Excel instance.
        Dim IsSheet1InWorkbook As Boolean = False
        ' Holds the zero-based ExcelExportItemList indexes of graph items (ExportType 4). These
        ' items are exported only after the non-graph pass has created their worksheets.
        Dim GraphItems As New List(Of Integer)
        ' Zero-based index into ExcelExportItemList. It advances for every item, applied or not,
        ' so myRow + 1 is the 1-based row number quoted in messages.
        Dim myRow As Integer = 0
        ' Keeps the unexpected exception so the Finally block can add its full text to the error
        ' report.
        Dim UnExpectedErrorMsg As Exception = Nothing
        Dim myWorkBookFullName As String
        ' Counts applied items that failed validation, at most once per item. If it equals
        ' TotalExportItems, the export is treated as failed.
        Dim TotalErrors As Integer = 0
        ' Names of sheets already cleared or created during this run. With ClearSheetData set, an
        ' existing sheet is cleared only the first time an item targets it, so later items on the
        ' same sheet don't erase earlier output.
        Dim Workbook_Sheets As New List(Of String)
        ' Only items with ApplyToExport set are counted, and this total drives the progress bar
        ' and the "all items failed" check.
        Dim TotalExportItems As Integer = 0
        Dim TotalGraphExportItems As Integer = 0
        Dim TotalNonGraphExportItems As Integer = 0

        Try

            ' Open files that are needed for the Excel Export
            OpenAllExcelExportTransFiles(MultiScenarioError)
            ' The nested checks only pick the message. Every non-success status, including ones
            ' not listed below, ends in StopProcessing_Exception.
            If MultiScenarioError <> GlobalDeclarations.MultiScenErrorEnum.multiscenerrorNoError Then
                If MultiScenarioError = GlobalDeclarations.MultiScenErrorEnum.multiscenerrorNoOutputFile Then
                    ' A missing .out file means the active scenario has no results, so the user is
                    ' asked to rerun it.
                    ErrorList.Add("The .out file for scenario '" & ScenarioMgr.ActiveScenario.FullPath & "' does not exist. Please rerun this scenario.")
                ElseIf MultiScenarioError = GlobalDeclarations.MultiScenErrorEnum.multiscenerrorFileCloseError OrElse
                    MultiScenarioError = GlobalDeclarations.MultiScenErrorEnum.multiscenerrorFileExistError OrElse
                    MultiScenarioError = GlobalDeclarations.MultiScenErrorEnum.multiscenerrorFileOpenError OrElse
                    MultiScenarioError = GlobalDeclarations.MultiScenErrorEnum.multiscenerrorOutputFileIncomplete Then
                    ErrorList.Add("The output file could not be opened. Please rerun the model and try the export again.")
                End If

                ' The outer handler turns this into StopProcessing and ExportCancelled. Because
                ' StopProcessing is set, the Finally block skips the generic "cancelled" message,
                ' since a specific one was already added.
                Throw New StopProcessing_Exception
            End If

            ' If there are no items to export then quit
            If ExcelExportItemList.Count = 0 Then
                ' An empty list is a stop condition, not a per-item error, so nothing in Excel is
                ' opened or created.
                AddError("There are no items to export. Please open the Excel Export Manager and add some items for export.")
                Throw New StopProcessing_Exception
            End If

            ' Counting pass: it touches no Excel objects and only sizes the work. ExportType 4
            ' marks a graph item, and everything else counts as non-graph.
            For Each myListItem In ExcelExportItemList
                If myListItem.ApplyToExport Then
                    TotalExportItems = TotalExportItems + 1

                    If myListItem.ExportType = 4 Then
                        TotalGraphExportItems = TotalGraphExportItems + 1
                    Else
                        TotalNonGraphExportItems = TotalNonGraphExportItems + 1
                    End If
                End If
            Next

            ' If there are no items to export for this scenario
            If TotalExportItems = 0 Then
                ' Items exist but none has ApplyToExport checked, which is treated the same as an
                ' empty list.
                AddError("There are no items to export for this scenario. Please open the Excel Export Manager and check ""Apply To Export"" for some items to export.")
                Throw New StopProcessing_Exception
            End If

            ' Completes the file-opening stage before the progress form is reused for attaching to
            ' Excel.
            w.UpdateProgressBar(1)

            ' Reset the progress bar.
            w.ResetProgressBar()
            w.ChangeProgressBarMaxValue(1)
            w.UpdateInfoLabelText("Attaching to Excel...")

            'Attach to Excel
            Select Case FileLocationType
                ' New workbook: reuse a running Excel if GetActiveObject finds one. If it throws,
                ' a new Excel instance is created and flagged so the Finally block can remove
                ' Sheet1 and exit Excel when needed.
                Case 0 'New workbook
                    Try
                        ExcelApp = Marshal.GetActiveObject("Excel.Application")
                    Catch
                        ExcelApp = New Excel.Application
                        ' Read in the Finally block: only a workbook or Excel instance created by
                        ' this run has its unused Sheet1 removed or is closed on failure.
                        IsNewInstanceOfExcel = True
                    End Try

                    ' Update the progress bar.
                    w.UpdateProgressBar(1)

                    ' Update the progress bar.
                    w.ChangeProgressBarMaxValue(1)
                    ' The same three progress calls follow in each FileLocationType case, so the
                    ' stage text is identical whichever way Excel was reached.
                    w.UpdateInfoLabelText("Setting Up Excel...")

                    ' Update the progress bar
                    w.UpdateProgressBar(0)

                    ' Open the Excel Workbook
                    ExcelWorkbook = ExcelApp.Workbooks.Add()
                    ' Marks the workbook as created by this export, which allows
                    ' RemoveSheet1FromExcel in the Finally block.
                    IsNewWorkbook = True

                    ' Get the full workbook path.
                    myWorkBookFullName = ExcelWorkbook.FullName

                    ' Update the progress bar
                    w.UpdateProgressBar(1)

                ' Existing workbook: ExcelApp is only looked up when it is still Nothing, so an
                ' Excel reference left from an earlier batch run is reused.
                Case 1 'Existing workbook
                    Try
                        If ExcelApp Is Nothing Then
                            ExcelApp = Marshal.GetActiveObject("Excel.Application")
                        End If
                    Catch
                        ExcelApp = New Excel.Application
                        IsNewInstanceOfExcel = True
                    End Try

                    ' Update the progress bar.
                    w.UpdateProgressBar(1)

                    ' Update the progress bar.
                    w.ChangeProgressBarMaxValue(1)
                    w.UpdateInfoLabelText("Setting Up Excel...")

                    ' Update the progress bar
                    w.UpdateProgressBar(0)

                    Dim oldFileName As String
                    ' If the stored path is missing on disk, look for the same file name in the
                    ' current working directory. For example, "C:\a\b\Book.xlsx" that no longer
                    ' exists becomes CurrentDirectory & "\Book.xlsx".
                    If UnitsExist(ExcelExportMgr.WorkBookPathName) = True Then
                        If FileExists(ExcelExportMgr.WorkBookPathName) = False Then
                            'try to get it from the curent working directory
                            oldFileName = ExcelExportMgr.WorkBookPathName.Substring((ExcelExportMgr.WorkBookPathName.LastIndexOf("\") + 1))
                            oldFileName = My.Computer.FileSystem.CurrentDirectory & "\" & oldFileName
                            If FileExists(oldFileName) = True Then
                                ' WorkBookPathName is only replaced when the fallback file really
                                ' exists. Otherwise the original path is kept and the open attempt
                                ' below fails into the Catch.
                                ExcelExportMgr.WorkBookPathName = oldFileName
                            End If
                        End If
                    End If

                    ' Before opening anything, look for a workbook already open in this Excel
                    ' whose FullName matches the stored path exactly, so the same file is not
                    ' opened twice.
                    Dim myExcelWorkBook As Excel.Workbook
                    ' open the workbook
                    For Each myExcelWorkBook In ExcelApp.Workbooks
                        If CStr(myExcelWorkBook.FullName) = ExcelExportMgr.WorkBookPathName Then
                            ExcelWorkbook = myExcelWorkBook
                            Exit For
                        End If
                    Next

                    Try
                        If ExcelWorkbook Is Nothing Then
                            ' In batch mode with BatchExportMode 2, a fresh workbook is created
                            ' instead of opening the stored file, as the comment below describes.
                            If BatchExportMode = 2 And BatchMode Then
                                'Batch mode is active, Export Mode = Add Worksheet, Source Mode = Single Scenario (since BatchMode is active)
                                'so we should create a new Workbook
                                ExcelWorkbook = ExcelApp.Workbooks.Add

                                IsNewWorkbook = True
                            Else
                                ' A failure to open the file (for example, a missing path) throws
                                ' into the Catch, which tries the current directory next.
                                ExcelWorkbook = ExcelApp.Workbooks.Open(WorkBookPathName)


                            End If
                        End If

                    Catch 'file location was probably changed by Batch mode in a subsequent loop
                        ' Fallback: rebuild the path from the file name plus
                        ' Environment.CurrentDirectory, the same rule used by the UnitsExist check
                        ' above.
                        Dim mystrFileName As String
                        Dim mystrDir As String
                        Dim mystrFullPath As String

                        mystrFileName = Path.GetFileName(WorkBookPathName)
                        mystrDir = System.Environment.CurrentDirectory
                        mystrFullPath = Path.Combine(mystrDir, mystrFileName)
                        If File.Exists(mystrFullPath) Then
                            'open workbook directly from the CWD
                            ExcelWorkbook = ExcelApp.Workbooks.Open(mystrFullPath)
                            ' The found path becomes WorkBookPathName, so later references in this
                            ' run use the working-directory copy.
                            WorkBookPathName = mystrFullPath
                        Else
                            Dim mystrMsg As String
                            Dim myrtn As DialogResult
                            ' Interactively, the user chooses between a new workbook and
                            ' cancelling. In batch mode no prompt is shown and a workbook is
                            ' created and saved instead.
                            If Not BatchMode Then
                                mystrMsg = "The Workbook you selected cannot be found. Do you want to create a new Workbook instead?"
                                myrtn = ShowMessage(mystrMsg, MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                            Else
                                'user is using batchmode and is creating a new file
                                'see if we can be a nice user!
                                Try
                                    ' First try saving the new workbook at the requested
                                    ' WorkBookPathName. If SaveAs throws, the Catch adds another
                                    ' workbook and saves it at mystrFullPath in the current
                                    ' directory.
                                    ExcelWorkbook = ExcelApp.Workbooks.Add
                                    CType(ExcelWorkbook, Excel._Workbook).SaveAs(WorkBookPathName)
                                    IsNewWorkbook = True
                                Catch ex As Exception
                                    'see if we don't have write access to the directory
                                    ExcelWorkbook = ExcelApp.Workbooks.Add
                                    CType(ExcelWorkbook, Excel._Workbook).SaveAs(mystrFullPath)
                                    IsNewWorkbook = True
                                End Try
                                ' After a successful batch save, Exit Try leaves the outer
                                ' Try/Catch, skipping the prompt result handling. Only a
                                ' still-missing workbook falls through, with myrtn forced to Yes.
                                If ExcelWorkbook Is Nothing Then
                                    myrtn = DialogResult.Yes
                                Else
                                    Exit Try
                                End If
                            End If
                            ' Yes gives an unsaved blank workbook. No raises
                            ' WorkbookNotFoundException, which the outermost handler turns into
                            ' ExportCancelled.
                            If myrtn = DialogResult.Yes Then
                                'User wants to create a new workbook at same location
                                ExcelWorkbook = ExcelApp.Workbooks.Add
                                IsNewWorkbook = True
                            Else
                                Throw New WorkbookNotFoundException
                            End If
                        End If
                    End Try

                    ' Update the progress bar
                    w.UpdateProgressBar(1)
                ' Active workbook: this mode requires Excel to be running already. When
                ' GetActiveObject finds no instance it raises a COMException, handled below by
                ' offering to start Excel.
                Case 2 'Active workbook
                    Try
                        ' Attempt to attach to Excel
                        ExcelApp = Marshal.GetActiveObject("Excel.Application")

                        ' Update the progress bar.
                        w.UpdateProgressBar(1)

                        ' Update the progress bar.
                        w.ChangeProgressBarMaxValue(1)
                        w.UpdateInfoLabelText("Setting Up Excel...")

                        ' Update the progress bar
                        w.UpdateProgressBar(0)

                        Dim myExcelWorkBook As Excel.Workbook
                        For Each myExcelWorkBook In ExcelApp.Workbooks
                            ' The match here is on the workbook's Name, not its FullName, so in
                            ' this mode WorkBookPathName is compared against the name Excel shows
                            ' for the open workbook.
                            If myExcelWorkBook.Name = ExcelExportMgr.WorkBookPathName Then
                                ExcelWorkbook = myExcelWorkBook
                                Exit For
                            End If
                        Next

                        ' If the workbook could not be found, then throw an error
                        If ExcelWorkbook Is Nothing Then
                            ' Thrown inside this Try so the local WorkbookNotFoundException
                            ' handler can offer to create a new workbook.
                            Throw New WorkbookNotFoundException
                        End If

                        ' Setting Interactive to False stops the user from typing into Excel
                        ' during the export. Excel refuses the change while a cell is being
                        ' edited, so the loop retries until it succeeds or the user cancels.
                        Dim btry As Boolean = True
                        Dim myResult As DialogResult
                        Dim myMsg As String
                        Do While btry
                            Try
                                ExcelApp.Interactive = False
                                btry = False
                            Catch ex As Exception
                                'typically triggered when user has an editing cell
                                If Not BatchMode Then
                                    myMsg = "You are currently editing a cell in " & ExcelWorkbook.Name & ". Please exit the cell-edit mode and try again."
                                    ' Retry repeats the loop, and Cancel raises
                                    ' ExcelUserEditModeException.
                                    myResult = ShowMessage(myMsg, MessageBoxButtons.RetryCancel, MessageBoxIcon.Warning)
                                Else
                                    'we're done - quit Batch mode altogether
                                    myResult = DialogResult.Cancel
                                    ' In batch mode there is nobody to retry, so the error is
                                    ' recorded and the loop ends through the Cancel path.
                                    AddError("You are currently editing a cell in " & ExcelWorkbook.Name & ". Please exit the cell-edit mode and try again.")
                                End If

                                If myResult = DialogResult.Cancel Then
                                    ' Thrown from inside the Catch, so it escapes this inner Try
                                    ' and reaches the handler below, which rethrows it to the
                                    ' method's outer handler.
                                    Throw New ExcelUserEditModeException
                                End If

                            End Try
                        Loop


                    Catch ex As WorkbookNotFoundException

                        ' Answering Yes falls through with ExcelWorkbook still Nothing, so the
                        ' check after this Try adds a new workbook to the attached Excel.
                        Dim myStr As String
                        Dim myRtn As DialogResult
                        If Not BatchMode Then
                            myStr = "The instance of Excel that " & AFTAppName & " attached to does not " _
                            & "contain the Workbook named " & WorkBookPathName & ". Do you want to create a new Workbook instead?"
                            myRtn = ShowMessage(myStr, MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                        Else
                            ' Batch mode never creates a workbook here: No is forced and the
                            ' exception is rethrown after logging the error.
                            myRtn = DialogResult.No
                            AddError("The instance of Excel that " & AFTAppName & " attached to does not " _
                                    & "contain the Workbook named " & WorkBookPathName & ".")
                        End If
                        ' Throw with no argument rethrows the same WorkbookNotFoundException to
                        ' the outer handler, which sets ExportCancelled.
                        If myRtn = DialogResult.No Then
                            'send the exception back out to get handled.
                            Throw
                        End If

                    Catch ex As ExcelUserEditModeException
                        'send the exception back out to get handled.
                        Throw
                    Catch ex As COMException

                        ' Reached when no running Excel could be found. Yes starts a new Excel
                        ' instance, and the workbook is then added after this Try.
                        Dim myStr As String
                        Dim myRtn As DialogResult
                        If Not BatchMode Then
                            myStr = "There is not an instance of Excel that " & AFTAppName & " can attach to. Do you want to start Excel and create a new Workbook instead?"
                            myRtn = ShowMessage(myStr, MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                        Else
                            myRtn = DialogResult.No
                            AddError("There is not an instance of Excel that " & AFTAppName & " can attach to.")
                        End If

                        If myRtn = DialogResult.Yes Then
                            ExcelApp = New Excel.Application
                            IsNewInstanceOfExcel = True
                        Else
                            ' A new exception thrown from this Catch is not caught by the sibling
                            ' handlers. It goes to the outer handler, which cancels the export.
                            Throw New WorkbookNotFoundException
                        End If

                    Catch ex As Exception
                        'send the exception back out to get handled.
                        Throw
                    End Try

                    ' Update the progress bar
                    w.UpdateProgressBar(1)
                    ' Update the progress bar.
                    w.ChangeProgressBarMaxValue(1)
                    ' After this, a workbook is added if none was found or accepted. In batch mode
                    ' the workbook is also saved under the file name of WorkBookPathName, with
                    ' DisplayAlerts off so no overwrite prompt appears, keeping the results of
                    ' repeated runs of the same item.
                    w.UpdateInfoLabelText("Setting Up Excel...")

                    ' Update the progress bar
                    w.UpdateProgressBar(0)

                    ' If there is no open workbook, then create one
                    If ExcelWorkbook Is Nothing Then
                        ExcelWorkbook = ExcelApp.Workbooks.Add
                        ' Lets the Finally block treat this workbook as created by the export.
                        IsNewWorkbook = True
                    End If

                    ' Save the Batch Workbook here to preserve changes from running the same export item multiple times.
                    If BatchMode Then

                        ' Turn off saveas prompt
                        ExcelApp.DisplayAlerts = False

                        ' Save here for changes from running the same same export item consecutive times.
                        CType(ExcelWorkbook, Excel._Workbook).SaveAs(System.IO.Path.GetFileName(WorkBookPathName))

                        ' Tunr the saveas prompt back on.
                        ExcelApp.DisplayAlerts = True
                    End If

                    ' Update the progress bar.
                    w.UpdateProgressBar(1)
            End Select


            ' Screen updating stays off while items are written, so Excel does not redraw after
            ' each cell change.
            ExcelApp.ScreenUpdating = False

            ' Reset the progress bar.
            w.ResetProgressBar()

            ' One progress step per applied item. Graph items share the same counter in the second
            ' pass, so the bar ends at TotalExportItems.
            w.ChangeProgressBarMaxValue(TotalExportItems)
            w.UpdateInfoLabelText("Exporting Item 1 of " & CStr(TotalExportItems) & "...")

            ' Despite its name, this counter also advances for graph items in the second pass,
            ' numbering all exported items.
            Dim myCurrentNonGraphExportItem As Integer = 0
            Dim myXLRow As Integer
            Dim myTreeNode As TreeNode
            Dim myType As ComponentData.objtypesEnum
            Dim mySort As CommonSort.sortsetEnum
            Dim Err_Number As Integer
            'Download the worksheets spreadhseet items, and copy the sheetname, startcell, endcell to the excel export list
            For Each myListItem In ExcelExportItemList

                ' Validation gathers every problem for the row into FoundError instead of stopping
                ' at the first one. The user sees all the reasons, and the item is skipped only
                ' after all checks.
                If myListItem.ApplyToExport = True Then
                    Dim FoundError As Boolean = False
                    Dim myPipeIndex As Integer
                    Dim IsGraph As Boolean = False
                    Dim IsCostEstim As Boolean = False
                    Dim IsGSAVariable As Boolean = False

                    ' If the user decided not to add a worksheet name, then notify the user by adding an error
                    ' to the error list, and continue with other items to export.
                    If myListItem.SheetName = "" Then
                        ' Excel worksheet names must be non-empty, at most 31 characters and free
                        ' of the listed characters. These checks catch bad names before Excel
                        ' rejects them.
                        AddError("You must enter a valid Worksheet name. Could not export row " & CStr((myRow + 1)) & ".")
                        FoundError = True
                    ElseIf myListItem.SheetName.Length > 31 Then
                        AddError("You cannot have a Worksheet name greater than 31 characters. Could not export row " & CStr((myRow + 1)) & ".")
                        FoundError = True
                    ElseIf SheetNameIsValid(myListItem.SheetName) = False Then
                        AddError("You cannot use / or \, [ or ], *, :, or ? characters in a Worksheet name. Could not export row " & CStr((myRow + 1)) & ".")
                        FoundError = True
                    End If

                    ' If the user decided not to add a start cell, then notify the user by adding an error
                    ' to the error list, and continue with other items to export.
                    If CellIsValid(myListItem.StartCell) = False Then
                        ' The end cell is only checked once the start cell is valid, because the
                        ' end cell is derived from where the data would extend.
                        AddError("You must enter a valid start cell. Could not export row " & CStr((myRow + 1)) & ".")
                        FoundError = True
                    ElseIf myListItem.StartCell <> "" AndAlso CellIsValid(myListItem.EndCell) = False Then
                        AddError("Your starting cell will potentially push data past a valid end cell. Could not export row " & CStr((myRow + 1)) & ".")
                        FoundError = True
                    End If

                    ' Case this Tag exists in the source
                    If myListItem.ObjectTag = DOES_NOT_EXIST_VALUE Then

                        ' DOES_NOT_EXIST_VALUE marks an item whose object type has no instances at
                        ' all, so the message names the type instead of an object.
                        Dim mystrObjectType As String
                        mystrObjectType = ConvertObjTypesEnumToString(myListItem.SourceObjectType)

                        AddError("You have selected a(n) " & mystrObjectType & " value to export, but no " _
                        & mystrObjectType & " values exist. Could not export row " & CStr((myRow + 1)) & ".")
                        FoundError = True
                    Else

                        ' Chooses how to resolve the item's source. Pipe-like types map the tag to
                        ' a pipe index, cost reports, GSA variables and graphs set flags and skip
                        ' the index check, and everything else maps to a junction index.
                        Select Case myListItem.SourceObjectType

                        ' Case this is a off-pipe point so, find the pipe index
                            Case ComponentData.objtypesEnum.objtypePipe, ComponentData.objtypesEnum.objtypePipeInternal, ComponentData.objtypesEnum.objtypeSlurryOutput, ComponentData.objtypesEnum.objtypePipeHTOutput, ComponentData.objtypesEnum.objtypePipeTransient, ComponentData.objtypesEnum.objtypeSlurryTransient, ComponentData.objtypesEnum.objtypeSizingPipeDesignReq, ComponentData.objtypesEnum.objtypeSizingSizingTable, ComponentData.objtypesEnum.objtypeCostReportPipes

                                ' Every pipe-based output type, including transient, slurry,
                                ' sizing and cost-report pipe rows, is looked up in the same pipe
                                ' tag space.
                                myPipeIndex = PipeIndexFromTag(myListItem.ObjectTag)

                            Case ComponentData.objtypesEnum.objtypeCostReport
                                IsCostEstim = True

                            Case ComponentData.objtypesEnum.objtypeGSCVariable, ComponentData.objtypesEnum.objtypeGSCGoal

                                IsGSAVariable = True

                            ' Graph types are only checked for existence here. The graph itself is
                            ' exported in the second pass once the graph window is active.
                            Case ComponentData.objtypesEnum.objtypeProfileGraph, ComponentData.objtypesEnum.objTypePumpSystemCurveGraph, ComponentData.objtypesEnum.objtypeSlurrySystemCurveGraph, ComponentData.objtypesEnum.objtypeForceGraph, ComponentData.objtypesEnum.objtypePFAGraph _
                             , ComponentData.objtypesEnum.objtypeTransientPipeGraph, ComponentData.objtypesEnum.objtypeTransientJctGraph

                                ' GraphProcessStart and GraphProcessEnd bracket the tree search of
                                ' the current graph list, with nothing else done between them.
                                FORMMDI.GraphList.GraphProcessStart(True)
                                myTreeNode = FindTreeNodeByText(FORMMDI.GraphList.lst_Current, myListItem.GraphListName)

                                ' A graph that is not in the list fails this item, but IsGraph is
                                ' still set so the missing-index check below is skipped for it.
                                If myTreeNode Is Nothing Then
                                    AddError("The graph " & myListItem.GraphListName & " could not be found.")
                                    FoundError = True
                                End If

                                IsGraph = True

                                FORMMDI.GraphList.GraphProcessEnd(True, False)

                            Case Else

                                ' The tag's sign is dropped for the index lookup. Below, for
                                ' three-way valves, the sign chooses which dependent pipe is named
                                ' in the error.
                                myPipeIndex = JctIndexFromTag(Math.Abs(myListItem.ObjectTag))

                        End Select

                        ' Case the index is not in the sourceobjects
                        If myPipeIndex = 0 And IsGraph = False And IsCostEstim = False And IsGSAVariable = False Then

                            ' An index of 0 means the object is not in this scenario. This block
                            ' only finds a readable name for the error by scanning the tag-sorted
                            ' registry for the matching tag.
                            Dim msorcearray() As Integer
                            Dim msourcei As Integer
                            Dim mysortedobjectname As String
                            Dim mytag As String
                            Dim ListCount As Integer
                            Dim Sort() As Integer
                            Dim ListCounter As Integer
                            Dim SortedJct() As Integer
                            Select Case myListItem.SourceObjectType

                                Case ComponentData.objtypesEnum.objtypePipe, ComponentData.objtypesEnum.objtypePipeInternal, ComponentData.objtypesEnum.objtypeSlurryOutput, ComponentData.objtypesEnum.objtypePipeHTOutput, ComponentData.objtypesEnum.objtypePipeTransient, ComponentData.objtypesEnum.objtypeSlurryTransient, ComponentData.objtypesEnum.objtypeSizingPipeDesignReq, ComponentData.objtypesEnum.objtypeSizingSizingTable, ComponentData.objtypesEnum.objtypeCostReportPipes

                                    myType = ComponentData.objtypesEnum.objtypePipe
                                    mySort = CommonSort.sortsetEnum.sortsetTagRegistry
                                    Err_Number = 0 'No error value coming back
                                    ' SortedObjects fills ListCount and Sort for all pipes in
                                    ' tag-registry order. Err_Number starts at 0 and is not
                                    ' checked afterwards.
                                    CommonSort.SortedObjects(myType, mySort, ListCount, Sort, Err_Number)
                                    msorcearray = Sort


                                    For Each msourcei In msorcearray
                                        ' Zero entries in the sorted array are skipped, so only
                                        ' real pipe numbers are looked up.
                                        If msourcei <> 0 Then
                                            myType = ComponentData.objtypesEnum.objtypePipe
                                            mysortedobjectname = CommonSort.GetObjNameAndNumber(myType, msourcei, ListCount, Sort)
                                            myType = ComponentData.objtypesEnum.objtypePipe
                                            mytag = CommonSort.GetSortedObjTag(myType, msourcei)
                                            ' The tag comes back as a string and is compared
                                            ' numerically with the item's tag. If no entry
                                            ' matches, no error is added here and FoundError keeps
                                            ' its earlier value.
                                            If CDbl(mytag) = myListItem.ObjectTag Then
                                                AddError("The pipe """ & mysortedobjectname & """ could not be found in this scenario. Could not export row " & CStr((myRow + 1)) & ".")
                                                FoundError = True
                                                Exit For

                                            End If
                                        End If
                                    Next

                                Case Else


                                    myType = ComponentData.objtypesEnum.objtypeJct
                                    mySort = CommonSort.sortsetEnum.sortsetTagRegistry
                                    Err_Number = 0 'No error value coming back
                                    ' The same lookup for junctions, using the junction sort with
                                    ' its own count and array.
                                    CommonSort.SortedObjects(myType, mySort, ListCounter, SortedJct, Err_Number)

                                    Dim msourcej As Integer
                                    For Each msourcej In SortedJct
                                        If msourcej <> 0 Then
                                            myType = ComponentData.objtypesEnum.objtypeJct
                                            mysortedobjectname = CommonSort.GetObjNameAndNumber(myType, msourcej, ListCounter, SortedJct)
                                            myType = ComponentData.objtypesEnum.objtypeJct
                                            Dim mySortedObjectTag As String = CStr(CommonSort.GetSortedObjTag(myType, msourcej))
                                            Dim myJunctionType As GlobalDeclarations.JunctionTypeEnum = CType(CommonSort.GetSortedJctType(msourcej), GlobalDeclarations.JunctionTypeEnum)
                                            Dim myDependentJunctionText As String = ""

                                            If CDbl(mySortedObjectTag) = myListItem.ObjectTag Then
                                                ' A three-way valve has one tag per dependent pipe.
                                                ' A positive tag names the pipe in PipeNumber(2) and
                                                ' a negative tag the one in PipeNumber(3), so the
                                                ' message can tell them apart; for example,
                                                ' PipeNumber(3) = -7 gives "P7" before AddBrackets
                                                ' is applied.
                                                If myJunctionType = GlobalDeclarations.JunctionTypeEnum.THREE_WAY_VALVE Then
                                                    If myListItem.ObjectTag > 0 Then
                                                        myDependentJunctionText = " " & AddBrackets("P" & ToSTR(Math.Abs(JctObj(msourcej).PipeNumber(2))), False) 'Using Math.Abs() to remove the negative designator
                                                    Else
                                                        myDependentJunctionText = " " & AddBrackets("P" & ToSTR(Math.Abs(JctObj(msourcej).PipeNumber(3))), False) 'Using Math.Abs() to remove the negative designator
                                                    End If
                                                End If
                                                AddError("The junction """ & mysortedobjectname & myDependentJunctionText & """ could not be found in this scenario. Could not export row " & CStr((myRow + 1)) & ".")
                                                FoundError = True
                                                Exit For
                                            End If
                                        End If
                                    Next

                            End Select

                        End If

                    End If

                    ' Counted once per item, however many checks failed, so TotalErrors can be
                    ' compared directly with TotalExportItems.
                    If FoundError Then
                        TotalErrors = TotalErrors + 1
                    End If

                    ' If there were no errors in the spreadsheet item, then process the current item for Excel export.
                    If Not FoundError Then

                        ' Reset the Worksheet
                        ExcelWorksheet = Nothing

                        ' Open the Worksheet, if it exists
                        For myXLRow = 1 To ExcelWorkbook.Sheets.Count
                            ' Find the target sheet by name. The first matching sheet is used, and
                            ' the Exit For stops the search.
                            If ExcelWorkbook.Sheets.Item(myXLRow).Name = myListItem.SheetName Then
                                ExcelWorksheet = CType(ExcelWorkbook.Sheets.Item(myXLRow), Excel.Worksheet)
                                ' Clearing happens only the first time this run meets the sheet.
                                ' Adding its name to Workbook_Sheets stops later items on the same
                                ' sheet from wiping earlier output.
                                If ClearSheetData = True AndAlso Workbook_Sheets.Contains(ExcelWorksheet.Name) = False Then
                                    ExcelWorksheet.Cells.Clear()
                                    Workbook_Sheets.Add(ExcelWorksheet.Name)
                                End If

                                Exit For
                            End If
                        Next

                        ' Worksheet does not exist, so create it
                        If ExcelWorksheet Is Nothing Then

                            ' The outer Catch covers Worksheets.Add failing, which the message
                            ' below reports as too many sheets. The inner Catch covers only the
                            ' rename.
                            Try
                                ' Add the worksheet to the end of the workbook.

                                ExcelWorksheet = CType(ExcelWorkbook.Worksheets.Add, Excel.Worksheet)
                                ' Worksheets.Add inserts the sheet before the active sheet, so it
                                ' is moved after the last worksheet to sit at the end of the
                                ' workbook.
                                ExcelWorksheet.Move(After:=ExcelWorkbook.Worksheets.Item(ExcelWorkbook.Worksheets.Count))

                                ' Set the name of the new worksheet.

                                Try

                                    ExcelWorksheet.Name = myListItem.SheetName
                                    ' A newly created sheet is recorded too, so the ClearSheetData
                                    ' branch above never clears a sheet this run has just made.
                                    Workbook_Sheets.Add(ExcelWorksheet.Name)
                                Catch ex As Exception
                                    'the worksheet name probably exists
                                    ExcelWorksheet.Delete()
                                    ' If the rename fails, the new sheet is deleted so no unnamed
                                    ' stray sheet is left behind, and the item is skipped with
                                    ' ExcelWorksheet set back to Nothing.
                                    AddError("The Worksheet name """ & myListItem.SheetName & """ could not be " & _
                                        "added to Excel because it is an invalid name. Could not export row " & _
                                        CStr((myRow + 1)) & ".")
                                    ExcelWorksheet = Nothing
                                End Try


                            Catch ie As Exception
                                AddError("The Worksheet name """ & myListItem.SheetName & """ could not be " & _
                                    "added to Excel because there are too many sheets in the Workbook """ & ExcelWorkbook.Name & """. Could not export row " & _
                                    CStr((myRow + 1)) & ".")

                                ExcelWorksheet = Nothing
                            End Try
                        End If

                        ' TEMPORARY FIX
                        If ExcelWorksheet IsNot Nothing Then

                            ' The exact name "Sheet1" is checked, since the Finally block
                            ' otherwise removes the default Sheet1 from a workbook this run
                            ' created.
                            If myListItem.SheetName = "Sheet1" Then
                                IsSheet1InWorkbook = True 'let us know that sheet1 already exists so we should not remove it
                            End If

                            ' Process the excel export item based on which type it is.
                            Select Case myListItem.ExportType

                                ' Graph items get their worksheet created or cleared now, but only
                                ' their list index is saved. They are written after every
                                ' non-graph item.
                                Case 4

                                    ' Save the current graph export item's index value for looping back through the graph items.
                                    If Not ExcelWorksheet Is Nothing Then
                                        GraphItems.Add(myRow)
                                    End If

                                ' ExportType 5 is handled by ProcessExcelExportItemOther and
                                ' logged as General Items.
                                Case 5

                                    myCurrentNonGraphExportItem = myCurrentNonGraphExportItem + 1
                                    w.UpdateInfoLabelText("Exporting Item " & CStr(myCurrentNonGraphExportItem) & " of " & CStr(TotalExportItems) & "...")

                                    If Not ExcelWorksheet Is Nothing Then
                                        ProcessExcelExportItemOther(ExcelWorksheet, myListItem, (myRow + 1))
                                        AddCompletedTask("Exported row " & CStr((myRow + 1)) & ", General Items to Workbook """ & ExcelWorkbook.Name & """, Worksheet """ & ExcelWorksheet.Name & """, cells """ & myListItem.StartCell & """ to """ & myListItem.EndCell & """.")
                                        w.UpdateProgressBar(myCurrentNonGraphExportItem)
                                    End If

                                ' Every other export type is sent to a writer chosen by the source
                                ' object type. Each branch advances the counter, writes the item,
                                ' logs the row and cells, and moves the progress bar.
                                Case Else

                                    Select Case myListItem.SourceObjectType

                                        ' All transient result types share the
                                        ' ProcessExcelExportItemXTS writer.
                                        Case ComponentData.objtypesEnum.objtypePipeTransient, ComponentData.objtypesEnum.objtypeJctTransient, ComponentData.objtypesEnum.objtypePumpTransient, ComponentData.objtypesEnum.objtypeHexTransient, ComponentData.objtypesEnum.objtypeValveTransient, ComponentData.objtypesEnum.objtypeTankTransient, ComponentData.objtypesEnum.objtypeSlurryTransient
                                            myCurrentNonGraphExportItem = myCurrentNonGraphExportItem + 1
                                            w.UpdateInfoLabelText("Exporting Item " & CStr(myCurrentNonGraphExportItem) & " of " & CStr(TotalExportItems) & "...")

                                            If Not ExcelWorksheet Is Nothing Then
                                                ProcessExcelExportItemXTS(ExcelWorksheet, myListItem, (myRow + 1))
                                                AddCompletedTask("Exported row " & CStr((myRow + 1)) & ",""" & GetExportTypeFromKey(myListItem.ExportType) & """ to Workbook """ & ExcelWorkbook.Name & """, Worksheet """ & ExcelWorksheet.Name & """, cells """ & myListItem.StartCell & """ to """ & myListItem.EndCell & """.")
                                                w.UpdateProgressBar(myCurrentNonGraphExportItem)
                                            End If

                                        Case ComponentData.objtypesEnum.objtypePipeInternal

                                            myCurrentNonGraphExportItem = myCurrentNonGraphExportItem + 1
                                            w.UpdateInfoLabelText("Exporting Item " & CStr(myCurrentNonGraphExportItem) & " of " & CStr(TotalExportItems) & "...")

                                            If Not ExcelWorksheet Is Nothing Then
                                                ' Pipe internal (axial point) results have their own
                                                ' writer.
                                                ProcessExcelExportItemAxialPoints(ExcelWorksheet, myListItem, myRow + 1)
                                                AddCompletedTask("Exported row " & CStr((myRow + 1)) & ",""" & GetExportTypeFromKey(myListItem.ExportType) & """ to Workbook """ & ExcelWorkbook.Name & """, Worksheet """ & ExcelWorksheet.Name & """, cells """ & myListItem.StartCell & """ to """ & myListItem.EndCell & """.")
                                                w.UpdateProgressBar(myCurrentNonGraphExportItem)
                                            End If

                                        Case ComponentData.objtypesEnum.objtypePipeTransientMaxMin
                                            myCurrentNonGraphExportItem = myCurrentNonGraphExportItem + 1
                                            w.UpdateInfoLabelText("Exporting Item " & CStr(myCurrentNonGraphExportItem) & " of " & CStr(TotalExportItems) & "...")

                                            If Not ExcelWorksheet Is Nothing Then

                                                ' The Max Min Detailed version
                                                If ComponentData.OutputData.MaxMinTransientType = 0 Then
                                                    ' MaxMinTransientType 0 chooses the detailed layout
                                                    ' and 1 the summary layout. With any other value
                                                    ' nothing is written, but the completion line below
                                                    ' is still added.
                                                    ProcessExcelExportItemMaxMinDetailed(ExcelWorksheet, myListItem, (myRow + 1))
                                                ElseIf ComponentData.OutputData.MaxMinTransientType = 1 Then  ' Max Min Summary version.

                                                    ProcessExcelExportItemMaxMinSummary(ExcelWorksheet, myListItem, (myRow + 1))

                                                End If


                                                AddCompletedTask("Exported row " & CStr((myRow + 1)) & ",""" & GetExportTypeFromKey(myListItem.ExportType) & """ to Workbook """ & ExcelWorkbook.Name & """, Worksheet """ & ExcelWorksheet.Name & """, cells """ & myListItem.StartCell & """ to """ & myListItem.EndCell & """.")
                                                w.UpdateProgressBar(myCurrentNonGraphExportItem)
                                            End If

                                        ' Design-requirement outputs for pipes, junctions, pumps
                                        ' and control valves all use one writer.
                                        Case ComponentData.objtypesEnum.objtypeSizingPipeDesignReq, ComponentData.objtypesEnum.objtypeSizingJctDesignReq, ComponentData.objtypesEnum.objtypeSizingPumpDesignReq, ComponentData.objtypesEnum.objtypeSizingControlValveDesignReq

                                            myCurrentNonGraphExportItem = myCurrentNonGraphExportItem + 1
                                            w.UpdateInfoLabelText("Exporting Item " & CStr(myCurrentNonGraphExportItem) & " of " & CStr(TotalExportItems) & "...")

                                            If Not ExcelWorksheet Is Nothing Then
                                                ProcessExcelExportItemDesignReq(ExcelWorksheet, myListItem, (myRow + 1))
                                                AddCompletedTask("Exported row " & CStr((myRow + 1)) & ",""" & GetExportTypeFromKey(myListItem.ExportType) & """ to Workbook """ & ExcelWorkbook.Name & """, Worksheet """ & ExcelWorksheet.Name & """, cells """ & myListItem.StartCell & """ to """ & myListItem.EndCell & """.")
                                                w.UpdateProgressBar(myCurrentNonGraphExportItem)
                                            End If

                                        Case ComponentData.objtypesEnum.objtypeCostReport

                                            myCurrentNonGraphExportItem = myCurrentNonGraphExportItem + 1
                                            w.UpdateInfoLabelText("Exporting Item " & CStr(myCurrentNonGraphExportItem) & " of " & CStr(TotalExportItems) & "...")

                                            If Not ExcelWorksheet Is Nothing Then
                                                ' Cost-report items are written by the combined cost
                                                ' report writer. This is the same type flagged
                                                ' IsCostEstim during validation.
                                                ProcessExcelExportItemCostReportCombined(ExcelWorksheet, myListItem, (myRow + 1))
                                                AddCompletedTask("Exported row " & CStr((myRow + 1)) & ",""" & GetExportTypeFromKey(myListItem.ExportType) & """ to Workbook """ & ExcelWorkbook.Name & """, Worksheet """ & ExcelWorksheet.Name & """, cells """ & myListItem.StartCell & """ to """ & myListItem.EndCell & """.")
                                                w.UpdateProgressBar(myCurrentNonGraphExportItem)
                                            End If

                                        Case Else

                                            myCurrentNonGraphExportItem = myCurrentNonGraphExportItem + 1
                                            w.UpdateInfoLabelText("Exporting Item " & CStr(myCurrentNonGraphExportItem) & " of " & CStr(TotalExportItems) & "...")

                                            If Not ExcelWorksheet Is Nothing Then
                                                ' All remaining types use the general
                                                ' ProcessExcelExportItem writer.
                                                ProcessExcelExportItem(ExcelWorksheet, myListItem, (myRow + 1))
                                                AddCompletedTask("Exported row " & CStr((myRow + 1)) & ",""" & GetExportTypeFromKey(myListItem.ExportType) & """ to Workbook """ & ExcelWorkbook.Name & """, Worksheet """ & ExcelWorksheet.Name & """, cells """ & myListItem.StartCell & """ to """ & myListItem.EndCell & """.")
                                                w.UpdateProgressBar(myCurrentNonGraphExportItem)
                                            End If

                                    End Select

                            End Select
                        End If

                    End If

                End If

                ' Advanced for every list entry, applied or not, so the indexes saved in
                ' GraphItems stay aligned with ExcelExportItemList. After this loop the input
                ' files are closed, then graphs are exported with the graph window made active and
                ' the auto graph guide switched off for the duration.
                myRow = myRow + 1

            Next


            ' Close input files
            CloseAllExcelExportTransFiles()

            ' Download the chart items from each spreadsheet item, and copy the sheetname, startcell, endcell to the excel export list.
            If TotalGraphExportItems > 0 Then

                ' Store which primary window is active.
                Dim myActiveWindow As GlobalDeclarations.PrimaryWindowEnum = GlobalDeclarations.FormMDI.PrimaryWindowActive

                ' Set graph guide to false so it doesn't appear
                Dim mytempGuideSetting As Boolean

                'store the current guide preference
                mytempGuideSetting = GuideSettings.AutoShowGraphGuide

                'Temporarily turn off display of the guides
                GuideSettings.AutoShowGraphGuide = False

                ' Set the active window to be the graph form
                FormMDI.SetActiveForm(FormGraphTabber)

                ' Process all windows messages
                Application.DoEvents()

                ' If the active window was not previously the graphform, then reset the active window
                If GlobalDeclarations.FormMDI.PrimaryWindowActive <> myActiveWindow Then
                    ' If activating the graph form (after DoEvents lets it process) changed the
                    ' primary window, the previous window is activated again and
                    ' PrimaryWindowActive is restored, so the user ends up where they started.
                    Select Case myActiveWindow
                        Case PrimaryWindowEnum.GRAPH_RESULTS_WINDOW
                            FormMDI.SetActiveForm(FormGraphTabber)
                        Case PrimaryWindowEnum.MODEL_DATA_WINDOW
                            FormMDI.SetActiveForm(FORMInput)
                        Case PrimaryWindowEnum.OUTPUT_WINDOW
                            FormMDI.SetActiveForm(FORMOutput)
                        Case PrimaryWindowEnum.VISUAL_REPORT_WINDOW
                            FormMDI.SetActiveForm(FORMVisual)
                        Case PrimaryWindowEnum.WORKSPACE_WINDOW
                            FormMDI.SetActiveForm(FORMWorkspace)
                    End Select
                    ' The stored enum is written back explicitly as well as activating the form.
                    GlobalDeclarations.FormMDI.PrimaryWindowActive = myActiveWindow
                End If

                ' Turn guide setting back on
                GuideSettings.AutoShowGraphGuide = mytempGuideSetting

                ' Second pass: each saved index is exported to its sheet, looked up again by name
                ' because it was created or found during the first pass.
                For Each myXLGraphRow As Integer In GraphItems
                    myCurrentNonGraphExportItem = myCurrentNonGraphExportItem + 1

                    w.UpdateInfoLabelText("Exporting Item " & CStr(myCurrentNonGraphExportItem) & " of " & CStr(TotalExportItems) & "...")

                    'Return the associated sheetname based on what was selected in the sheetname combo box
                    ExcelWorksheet = Nothing

                    ' Open the Worksheet, if it exists
                    For myXLrows As Integer = 1 To ExcelWorkbook.Sheets.Count
                        ' Matches the sheet name stored on the list item. The first match wins, as
                        ' in the first pass.
                        If ExcelWorkbook.Sheets.Item(myXLrows).Name = ExcelExportItemList.Item(myXLGraphRow).SheetName Then

                            ExcelWorksheet = CType(ExcelWorkbook.Sheets.Item(myXLrows), Excel.Worksheet)
                            Exit For
                        End If
                    Next

                    ' A sheet missing at this point is reported against this graph's row. The
                    ' message points the user to the earlier errors about sheets that could not be
                    ' added.
                    If ExcelWorksheet Is Nothing Then
                        AddError("The Worksheet """ & ExcelExportItemList(myXLGraphRow).SheetName & """ could not be found for exporting """ & ExcelExportItemList(myXLGraphRow).GraphListName & """. Please check previous error messages to see if the Workbook """ & ExcelWorkbook.Name & """ has too many Worksheets.  Could not export row " & CStr((myXLGraphRow + 1)) & ".")
                    Else
                        ' myXLGraphRow + 1 gives the same 1-based row number used in the first
                        ' pass's messages.
                        ProcessExcelExportItemGraph(ExcelWorksheet, ExcelExportItemList(myXLGraphRow), myXLGraphRow + 1)
                        AddCompletedTask("Exported row " & CStr(myXLGraphRow + 1) & ", """ & ExcelExportItemList.Item(myXLGraphRow).GraphListName & """ to Workbook """ & ExcelWorkbook.Name & """, Worksheet """ & ExcelWorksheet.Name & """, cells """ & ExcelExportItemList.Item(myXLGraphRow).StartCell & """ to """ & ExcelExportItemList.Item(myXLGraphRow).EndCell & """.")
                        w.UpdateProgressBar(myCurrentNonGraphExportItem)
                    End If

                Next
                myRow = myRow + 1
            End If
            ' Last stage of the progress form before the Finally block shows Excel.
            w.ResetProgressBar()
            w.ChangeProgressBarMaxValue(1)
            w.UpdateInfoLabelText("Showing Excel File...")

        Catch ex As WorkbookNotFoundException
            ' Cancellations set only ExportCancelled, so the Finally block adds the generic "The
            ' export was cancelled." message.
            ExportCancelled = True
        Catch ex As ExcelUserEditModeException
            ExportCancelled = True
        Catch ex As StopProcessing_Exception
            ' StopProcessing marks that a specific reason has already been recorded, which
            ' suppresses the generic cancellation message.
            StopProcessing = True
            ExportCancelled = True
        Catch ex As Exception
            ' Any other exception is logged and kept. ExceptionThrown chooses the detailed error
            ' report and the cleanup in Finally.
            ExceptionThrown = True
            UnExpectedErrorMsg = ex
            WriteLog(ex)
        Finally
            ' Runs on success and on every failure path: closes the progress form, picks one
            ' outcome report, then cleans up Excel and the input files.
            w.UpdateProgressBar(1)
            w.Close()

            'Cancel the processing and close the forms.
            Select Case True
                ' Select Case True takes the first true case in order: cancelled, exception, all
                ' items failed, success. Each branch ends both lists with "DONE".
                Case ExportCancelled
                    If StopProcessing = False Then AddError("The export was cancelled.")
                    AddError("DONE")
                    AddCompletedTask("DONE")
                Case ExceptionThrown
                    ' The report adds the workbook and worksheet names only if they were reached,
                    ' then the full exception text.
                    Dim mysb As New System.Text.StringBuilder()
                    mysb.AppendLine("There was a problem with the export. Please try again. Here is the detailed error info:")
                    If ExcelWorkbook IsNot Nothing Then
                        mysb.AppendLine()
                        mysb.AppendLine()
                        mysb.AppendLine(String.Concat(" Workbook: ", ExcelWorkbook.Name))
                    End If
                    If ExcelWorksheet IsNot Nothing Then
                        mysb.AppendLine()
                        mysb.AppendLine()
                        mysb.AppendLine(String.Concat(" Worksheet: ", ExcelWorksheet.Name))
                    End If
                    mysb.AppendLine()
                    mysb.AppendLine()
                    mysb.AppendLine(String.Concat(" Error Info: ", UnExpectedErrorMsg.ToString))
                    AddError(String.Concat(mysb.ToString, vbCrLf))
                    AddError("DONE")
                    AddCompletedTask("DONE")
                ' For example, 3 applied items that all failed validation give TotalErrors = 3 =
                ' TotalExportItems. This counts as a failure and sets ExportCancelled, so the
                ' cleanup below treats it like a cancellation.
                Case TotalErrors = TotalExportItems
                    AddError("There were errors on all items to export.")
                    AddError("DONE")
                    AddCompletedTask("DONE")
                    ExportCancelled = True
                Case Else
                    ' Minimizing and then restoring Excel's active window brings it forward. It is
                    ' skipped in batch mode, where nobody is watching.
                    If BatchMode = False Then
                        'Minimize/restore to unhide
                        ExcelApp.Application.ActiveWindow.WindowState = Microsoft.Office.Interop.Excel.XlWindowState.xlMinimized
                        ExcelApp.Application.ActiveWindow.WindowState = Microsoft.Office.Interop.Excel.XlWindowState.xlNormal
                    End If

                    ' Success is reported against the active scenario's full path.
                    AddCompletedTask("The export is finished for Scenario " & Chr(34) & ScenarioMgr.ActiveScenario.FullPath & Chr(34) & ".")
                    AddError("DONE")
                    AddCompletedTask("DONE")
            End Select

            'Remove from the Table of Contents if an export failed for current batchmode selection
            If BatchMode Then
                ' In batch mode, a failed or cancelled export removes the last table-of-contents
                ' entry, so only successful exports stay listed.
                If ExportCancelled OrElse ExceptionThrown Then _
                    TableOfContentsList.RemoveAt(TableOfContentsList.Count - 1)
            End If

            ' Close "Sheet1" if it is not being used.
            If Not IsSheet1InWorkbook Then
                ' Sheet1 is removed only when this run created the workbook or the Excel instance
                ' and no item targeted a sheet named "Sheet1".
                If IsNewInstanceOfExcel OrElse IsNewWorkbook Then _
                    RemoveSheet1FromExcel()
            End If

            ' On failure, ExitExcelIfNeeded runs after an interactive export, or in batch mode
            ' only once the table of contents holds no entries. The input files are then closed
            ' again to cover exits before the normal close.
            If ExportCancelled OrElse ExceptionThrown Then
                If (BatchMode AndAlso TableOfContentsList.Count = 0) OrElse Not BatchMode Then
                    ExitExcelIfNeeded()
                End If
            End If

            ' Make sure output files are closed.
            CloseAllExcelExportTransFiles()

        End Try


    End Sub

#End Region

#End Region

End Class
