' Runs a project list or a set of scenarios in batch mode, driven by shared module state such as
' BatchFiles, NumberOfBatchFiles and BatchRunTypeSelected, and writes status lines for each entry
' into BatchErrorArray through AddStringToBatchErrorArray. RunBatch sets up the flags and marks
' selected scenarios, then walks the list. Each entry is either a keyword that switches a batch
' flag or is passed to RunBatch_EachFile, which loads, solves, exports and saves it.
' RunBatch_EachFile reports back through its ByRef BatchError, SkipBatch and Cancelled arguments,
' and a cancel ends the walk. BatchRunWrapup always runs last, from RunBatch's Finally, to
' summarise, export, show the log and clear the flags; GetObjCostValue reads costs from an output
' transfer file or the live model.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Numerics
Imports MatLibArrow11
Imports CodeBase.GlobalDeclarations
Imports Arrow

Partial Module SolveMod

#Region "Module Level declares"

#End Region

#Region "Batch Mode Variables"
    'Configuration of the batch run


#End Region

#Region "Batch Run Mode Methods"

    ''' <summary>
    ''' Entry point for a batch run; it relies on BatchFiles being filled from index 1 to
    ''' NumberOfBatchFiles before it is called.
    ''' </summary>
    Friend Sub RunBatch()
        'subroutine contains the logic for running a project in the batch mode

        Dim ProgressBar As General_ProgressBar_Form
        ' The form is created even when it is not shown, because BatchRunWrapup always receives it
        ' and closes it only in silent mode.
        ProgressBar = New General_ProgressBar_Form

#Region "Variables"
        Dim BatchError As Boolean
        Dim SkipBatch As Boolean = False
        Dim BatchCancelled As Boolean = False

        Dim ScenIndex As Integer
        Dim NBatchFiles As Integer
#End Region

        ' Any exception that escapes the per-entry loop adds a generic line to the log, and the
        ' Finally still runs BatchRunWrapup, so flags are reset even after a failure.
        Try
#Region "Set Up Processing"

            SkipBatch = False

            ' BatchMode stays True for the whole run and is cleared only in BatchRunWrapup.
            BatchMode = True
            ' The log is reset, so its contents describe only this run.
            ReDim BatchErrorArray(1)
            NumBatchErrorArray = 0

            'not used in this module
            BatchFlagPrintOutput = False
            ' Only the output-file and PDF choices come from the batch manager form; the rest
            ' start off here.
            BatchFlagSaveOutputFile = CommonControls.IsCheckBoxChecked(FormBatchManager.CHK_File)
            BatchFlagSavePDFFile = CommonControls.IsCheckBoxChecked(FormBatchManager.CHK_PDFFile)

            ' These flags are turned on only by keyword entries in the list and stay on for every
            ' later entry until BatchRunWrapup clears them.
            BatchFlagExportOutput = False
            BatchFlagConvertFiles = False
            BatchFlagDebugCreateCheckpointFiles = False
            BatchFlagDebugRunFromCheckpointFiles = False


#End Region

            BatchFlagJSONExport = False
            ' A fresh export object per run, so a JSON snapshot never carries data from an earlier
            ' run.
            BatchJSONObject = New CodeBase.CompareTools.Compare_Export

            ' For selected scenarios, every scenario's batch flag is cleared first, then set only
            ' for the names in the list, so stale selections cannot leak in.
            If (BatchRunTypeSelected = BatchRunTypeEnum.SelectedScenarios) Then
                ComponentData.ScenarioMgr.ClearBatchFlag()
                For NBatchFiles = 1 To NumberOfBatchFiles
                    ScenIndex = ComponentData.ScenarioMgr.GetScenarioIndex(BatchFiles(NBatchFiles))
                    ComponentData.ScenarioMgr.Scenario(ScenIndex).IncludeInBatchFile = True
                Next
            End If

            BatchError = False

            If (SilentBatchRun) Then
                ' The bar's maximum is the entry count and it advances by the 1-based entry index
                ' after each entry, keyword entries included.
                ProgressBar.SetUpProgressBarForm("", "        Batch Run Progress", NumberOfBatchFiles, True)
                ProgressBar.Show()
            End If

            For NBatchFiles = 1 To NumberOfBatchFiles

                ' Per-entry resets, so an error or skip from the previous entry does not carry
                ' over.
                AutoVaryBatchError = False
                SkipBatch = False
                SolverError = SolverErrorEnum.NO_ERRORS

                Dim CurrentScenarioPath As String



                ' In project-list mode the entry is the project path kept in the shared
                ' ProjectName; in scenario modes the entry is a scenario path and ProjectName
                ' keeps its current value.
                If (BatchRunTypeSelected = BatchRunTypeEnum.ProjectFileList) Then
                    ProjectName = BatchFiles(NBatchFiles)
                    ProjectName = ProjectName.Trim()
                Else
                    CurrentScenarioPath = BatchFiles(NBatchFiles)
                End If

                ' The entry text is logged first, so the status lines that follow in the log
                ' belong to it.
                BatchErrorArrayString = BatchFiles(NBatchFiles)
                AddStringToBatchErrorArray(BatchErrorArrayString)

                ' Option Compare Text makes these comparisons case-insensitive. A keyword entry
                ' only sets its flag and is not run; the assignment of 1 becomes True under Option
                ' Strict Off.
                If ToUpperAFT(ProjectName).Trim() = "EXPORT" Then
                    BatchFlagExportOutput = 1
                ElseIf ToUpperAFT(ProjectName).Trim() = "CONVERT" Then
                    BatchFlagConvertFiles = 1
                ElseIf ToUpperAFT(ProjectName).Trim() = "CHECKPOINTCREATE" Then
                    BatchFlagDebugCreateCheckpointFiles = 1
                ElseIf ToUpperAFT(ProjectName).Trim() = "CHECKPOINTRUN" Then
                    BatchFlagDebugRunFromCheckpointFiles = 1
                ElseIf ToUpperAFT(ProjectName).Trim().Split(",").Contains("TEST_EXPORT_ACTIVE") Then
                    BatchFlagExportOutput = True
                    BatchFlagJSONExport = True
                    BatchJSONObject.Application = My.Application.Info.ProductName
                    BatchJSONObject.ApplicationVersion = My.Application.Info.Version
                    BatchJSONObject.DateTime = DateTime.Now

                    ' The options are split from the untrimmed-case text, so option values such as
                    ' ids and folders keep their original case.
                    Dim batchOptions = ProjectName.Trim().Split(",")
                    ' A compact UTC timestamp in invariant culture, so the folder name sorts by
                    ' time and has no path-unsafe characters.
                    Dim timestamp = DateTime.UtcNow.ToString("yyyyMMddTHHmmssZ", Globalization.CultureInfo.InvariantCulture)
                    Dim appName = My.Application.Info.ProductName
                    Dim appVersion = My.Application.Info.Version.ToString()

                    ' The option is found by a case-insensitive substring match and its value is
                    ' the text after the first '='; "TEST_EXPORT_OPTIONAL_ID=run7" yields "run7".
                    ' A token without '=' throws an index exception that the outer Catch logs.
                    Dim optionIndex As Integer = Array.FindIndex(batchOptions, Function(s) s.ToUpper().Contains("TEST_EXPORT_OPTIONAL_ID"))
                    Dim optionalId As String = ""
                    If (optionIndex > -1) Then
                        optionalId = batchOptions(optionIndex).Trim().Split("="c)(1)
                    End If
                    Dim testName = ""
                    ' The folder name is timestamp-product-version, with "-run7" appended when an
                    ' id was given.
                    Dim exportFolderName As String = String.Join("-", {timestamp, appName, appVersion})

                    If (testName <> "") Then
                        exportFolderName = String.Join(".", {exportFolderName, testName})
                    End If

                    If (Not String.IsNullOrWhiteSpace(optionalId)) Then
                        exportFolderName = $"{exportFolderName}-{optionalId}"
                    End If

                    BatchJSONObject.ExportFolderName = exportFolderName

                    ' Found the same way as the id; its value replaces the scenario folder as the
                    ' parent of the export folder.
                    optionIndex = Array.FindIndex(batchOptions, Function(s) s.ToUpper().Contains("TEST_EXPORT_OPTIONAL_DIRECTORY"))
                    Dim optionalDir As String = ""
                    If (optionIndex > -1) Then
                        optionalDir = batchOptions(optionIndex).Trim().Split("="c)(1)
                    End If
                    Dim scenarioParentDir As String

                    ' Without a test battery path, the parent is the folder of the file last
                    ' opened in the main open dialog, which is the list file this loop is reading.
                    If (GlobalDeclarations.CLTestBatteryMode) Then
                        scenarioParentDir = CLTestBatteryPath
                    Else
                        scenarioParentDir = System.IO.Path.GetDirectoryName(GlobalDeclarations.FORMMDI.CMDialogOpen.FileName)
                    End If

                    ' With optionalDir "D:\out", the result is "D:\out\<folder name>"; otherwise
                    ' the export folder sits beside the list file.
                    BatchJSONObject.OriginalResultDirectory =
                        IO.Path.Combine(If(optionalDir <> "", optionalDir, scenarioParentDir), exportFolderName)

                    ' Array.Contains uses ordinal equality, not Option Compare Text, so this token
                    ' must match exactly in upper case with no surrounding spaces.
                    If (batchOptions.Contains("TEST_EXPORT_INCLUDE_MODELS")) Then
                        Dim modelsDirectoryPath = IO.Path.Combine(BatchJSONObject.OriginalResultDirectory, "Models")

                        ' CreateDirectory also creates the export folder above Models if it is
                        ' missing.
                        IO.Directory.CreateDirectory(modelsDirectoryPath)

                        ' The list file is reread; the first line is skipped as a header and each
                        ' following line is resolved against scenarioParentDir. Missing files are
                        ' ignored, and a same-named model from another folder overwrites an
                        ' earlier copy.
                        Dim FileNum = FreeFile()
                        FileOpen(FileNum, GlobalDeclarations.FORMMDI.CMDialogOpen.FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
                        Try
                        Dim firstRow = True

                        While (Not EOF(FileNum))
                            Dim rowData As String = LineInput(FileNum)
                            If firstRow Then
                                firstRow = False
                                Continue While
                            End If

                            Dim fullPathToModel = IO.Path.GetFullPath(IO.Path.Combine(scenarioParentDir, rowData.Trim))
                            If (IO.File.Exists(fullPathToModel)) Then
                                Dim filenameOnly = IO.Path.Combine(modelsDirectoryPath, IO.Path.GetFileName(fullPathToModel))
                                IO.File.Copy(fullPathToModel, filenameOnly, True)
                            End If

                        End While

                        Finally
                        ' The Finally releases the file handle even if a copy throws.
                        FileClose(FileNum)
                        End Try
                    End If
                Else
                    ' Blank entries are skipped; the entry header was still logged above.
                    If ProjectName.Trim.Length <> 0 Then

                        RunBatch_EachFile(BatchError, SkipBatch, BatchCancelled, CurrentScenarioPath)

                        ' A cancel stops the whole batch, and the Finally still calls
                        ' BatchRunWrapup.
                        If BatchCancelled = True Then
                            Exit For
                        End If

                    End If

                End If

                ' Called after every entry in automatic-variation mode, including keyword entries.
                If BatchRunTypeSelected = BatchRunTypeEnum.AutomaticVariation Then
                    AutoVaryValveFinish()
                End If

                If SilentBatchRun Then
                    Call ProgressBar.UpdateProgressBar(NBatchFiles)
                End If

            Next

        Catch ex As Exception

            ' A blank line follows so the summary in BatchRunWrapup stands apart.
            BatchErrorArrayString = "  - Unhandled exception with overall batch run."
            AddStringToBatchErrorArray(BatchErrorArrayString)
            BatchErrorArrayString = " "
            AddStringToBatchErrorArray(BatchErrorArrayString)

            BatchError = True

        Finally
            BatchRunWrapup(ProgressBar, BatchError)
        End Try
    End Sub

    ''' <summary>
    ''' Finishes a batch run: resets the project, appends the summary, writes and zips the JSON
    ''' snapshot, shows the log, then clears the log and flags. Its Catch swallows every exception,
    ''' so it never throws back into RunBatch's Finally.
    ''' </summary>
    Private Sub BatchRunWrapup(ByRef ProgressBar As General_ProgressBar_Form, ByRef BatchError As Boolean)

        Try
            ' A project list replaces the open project, so afterwards the model objects and output
            ' windows are cleared and a new empty project is set up.
            If (BatchRunTypeSelected = BatchRunTypeEnum.ProjectFileList) Then

                'If a workspace file was run during the batch run, clear the model vars and reinitialize objects
                ClearModelObjects()
                ClearOutputWindows(False, False, False, False, False)
                InitializeProjectObjects()
                SetupNewProject()

            End If

            BatchErrorArrayString = " "
            AddStringToBatchErrorArray(BatchErrorArrayString)

            ' The summary reports errors when either the BatchError flag or the legacy Err object
            ' shows a failure.
            If Err.Number = 0 And (BatchError = False) Then
                BatchErrorArrayString = "All batch runs completed without errors!"
                AddStringToBatchErrorArray(BatchErrorArrayString)
            Else
                BatchErrorArrayString = "Errors encountered during batch runs..."
                AddStringToBatchErrorArray(BatchErrorArrayString)
            End If

            Cursor.Current = Windows.Forms.Cursors.Default

            If (GlobalDeclarations.SilentBatchRun) Then
                Call ProgressBar.Close()
            End If

            'Snapshot the output after every batch run
            If (BatchFlagExportOutput = True AndAlso BatchFlagJSONExport = True) Then
                Try
                    ' The log is copied after the summary line was added, so the JSON holds the
                    ' full log.
                    BatchJSONObject.BatchErrors = BatchErrorArray.ToList()
                    CodeBase.CompareTools.Tools.WriteBatchToJSON(BatchJSONObject)

                    ' Trailing separators are trimmed so the folder is split into parent and name:
                    ' "C:\x\R\" gives parent "C:\x", name "R" and archive "C:\x\R.zip".
                    Dim sourceDir = BatchJSONObject.OriginalResultDirectory.TrimEnd("\"c, "/"c)
                    Dim parentDirName = IO.Path.GetDirectoryName(sourceDir)
                    Dim folderName = IO.Path.GetFileName(sourceDir)
                    Dim zipFilePath = IO.Path.Combine(parentDirName, $"{folderName}.zip")

                    ' With includeBaseDirectory False the archive holds the folder's contents at
                    ' its root; the folder is then deleted, so only the zip remains.
                    ' CreateFromDirectory throws if the zip already exists, which lands in the
                    ' message box below.
                    IO.Compression.ZipFile.CreateFromDirectory(sourceDir, zipFilePath, IO.Compression.CompressionLevel.Optimal, False)

                    IO.Directory.Delete(sourceDir, True)

                Catch ex As Exception
                    Call Common_Mod.ShowMessage(ex, Nothing, "")
                End Try
            End If


            ' The status dialog is modal, so it is skipped in test battery mode, where nobody is
            ' there to close it.
            If (CLTestBatteryMode = False) Then

                'Customize the General Information form for batch-run mode
                Dim MyGeneralInfoForm As General_Info_Form = New General_Info_Form
                With MyGeneralInfoForm

                    If (.HelpTopic = HelpSource.HelpEnum.Home) Then
                        .HelpTopic = HelpSource.HelpEnum.Running_Models_in_Batch_Mode
                    End If

                    .Text = "Batch Run Status"
                    .LBL_Header.Text = "Batch Run Status Messages:"
                    ' The full log is shown, with the count given by NumBatchErrorArray.
                    .ShowDataWithArray(0, 0, BatchErrorArray, NumBatchErrorArray, True, True)

                    .ShowDialog(FORMMDI)
                End With

            End If

            ' The log and keyword flags are cleared for the next batch; BatchFlagJSONExport is
            ' reset instead at the start of RunBatch.
            ReDim BatchErrorArray(1)
            NumBatchErrorArray = 0

            BatchMode = False

            BatchFlagExportOutput = 0
            BatchFlagConvertFiles = 0
            BatchFlagDebugCreateCheckpointFiles = 0
            BatchFlagDebugRunFromCheckpointFiles = 0

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs one entry: loads it, solves or exports or converts it, and logs the outcome. It signals
    ''' failure through BatchError, a pre-solve failure through SkipBatch and a user cancel through
    ''' Cancelled, and RunBatch reads them after it returns.
    ''' </summary>
    Private Sub RunBatch_EachFile(ByRef BatchError As Boolean, ByRef SkipBatch As Boolean, ByRef Cancelled As Boolean, ByVal CurrentScenarioPath As String)
        'Runs the batch of filenames
        Dim CurrentRunError As Boolean = False
        ' CurrentRunError marks a failure in this entry only, while BatchError accumulates across
        ' the whole batch.
        Dim CurrentRunErrorMessage As String = ""

        Try
            BatchMode = True

            'LoadNew scenario which all of this was based off of

            If (BatchRunTypeSelected = BatchRunTypeEnum.ProjectFileList) Then
                ' Project lists load through OldProject; scenario runs clear the last workspace
                ' view, then load the scenario by path.
                Call OldProject()
            Else
                GlobalDeclarations.FORMWorkspace.ClearLastView()
                ComponentData.ScenarioMgr.CurrentPathName = CurrentScenarioPath
                ComponentData.ScenarioMgr.LoadNewScenario(CurrentScenarioPath, False, False, False)
            End If

            'For situations when the output should be only exported, not displayed
            If (BatchFlagExportOutput = True) Then
                ' In export mode, printer and file output are switched off so results are only
                ' exported.
                ComponentData.OutputData.OutputToPrinter = 0
                ComponentData.OutputData.OutputToFile = 0
            End If


            ' Each valve named in AutoVaryValveJctIndex from 1 to NumAutoVaryValves is set up
            ' before solving; any setup error marks the batch as failed and skips the solve for
            ' this entry.
            If BatchRunTypeSelected = BatchRunTypeEnum.AutomaticVariation Then
                AutoVaryBatchError = False

                For Jct = 1 To NumAutoVaryValves
                    AutoVaryValveSetup(AutoVaryValveJctIndex(Jct))
                Next Jct

                If AutoVaryBatchError Then
                    AutoVaryBatchError = False
                    BatchError = True
                    Err.Clear()
                    ' SkipBatch is passed ByRef and RunBatch resets it before each file, so only
                    ' this file's solve is skipped.
                    SkipBatch = True
                End If

                ' The search starts at the minimum cycle time.
                AutoVaryCurrentCycleTime_ms = AutoVaryValveSearchMinTime_ms
            End If


            If Not SkipBatch Then
                ' Runs once for other modes. In automatic variation it steps the cycle time: with
                ' min 100, step 50 and max 200 it solves at 100, 150 and 200, and only the 200
                ' pass sets AutoVaryComplete because 250 exceeds 200.
                Do

                    If BatchRunTypeSelected = BatchRunTypeEnum.AutomaticVariation Then
                        AutoVaryValveUpdate(AutoVaryCurrentCycleTime_ms)

                        If AutoVaryCurrentCycleTime_ms + AutoVaryValveSearchIncrTime_ms > AutoVaryValveSearchMaxTime_ms Then
                            AutoVaryComplete = True
                        End If
                    End If


                    '*****************************************************************
#Region "Flow Network Run"

                    ' Conversion does not solve; clearing the cancel flag keeps the result check
                    ' below from treating the entry as cancelled.
                    If BatchFlagConvertFiles Then
                        SolverCancelFlag = False
                    ElseIf (GlobalDeclarations.FORMMDI.ModelReady And (ProjectName <> "Untitled")) Then 'No error loading the Model files
                        ' Export-only mode exports results already on disk without solving; a
                        ' missing .out file is logged as an error.
                        If (BatchExportOnly) Then
                            If ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).DoesOutFileExist Then
                                ExcelExportMgr.ExportBatchRun()
                            Else
                                ExcelExportMgr.ExportBatchRun() 'This should throw an error if the .out file does not exist.

                                BatchErrorArrayString = "  - The .out file does not exist or could not be opened. Please rerun this scenario."
                                AddStringToBatchErrorArray(BatchErrorArrayString)
                                BatchError = True
                                CurrentRunError = True
                            End If
                        Else
                            ' The checkpoint-run mode makes no solver call here.
                            If BatchFlagDebugRunFromCheckpointFiles = True Then
                                ' the solver will be started automatically by the presence of a Checkpoint.txt file.  In this case, it is the rerun file.
                            ElseIf BatchFlagDebugCreateCheckpointFiles = True Then
                                ' For the create run, we will disable the retry logic.
                                StartSolver(False)

                                ' In checkpoint-create mode a cancel that keeps output counts as
                                ' success and clears the cancel flag, so the entry is saved and
                                ' exported.
                                If SolverError = SolverErrorEnum.CANCEL_SOLVER_KEEP_OUTPUT Then

                                    ' Treat CANCEL_SOLVER_KEEP_OUTPUT as if it were NO_ERRORS.
                                    SolverError = SolverErrorEnum.NO_ERRORS
                                    SolverCancelFlag = False
                                End If

                            Else
                                StartSolver(False)
                            End If


                            ' Only a clean solve is saved and exported; any solver error marks
                            ' this entry and the batch as failed.
                            If SolverError <> SolverErrorEnum.NO_ERRORS Then
                                BatchError = True
                                CurrentRunError = True
                            Else
                                SaveBuildFile(0, 0, True, False, True, Nothing)

                                ExcelExportMgr.ExportBatchRun()
                            End If
                        End If

                    Else
                        If ProjectName = "Untitled" Then
                            BatchErrorArrayString = "  - Model must be saved before running in Batch Mode - unable to run model."
                            AddStringToBatchErrorArray(BatchErrorArrayString)
                            BatchError = True
                            CurrentRunError = True
                        Else
                            BatchErrorArrayString = "  - Model could not be run because it is not defined."
                            AddStringToBatchErrorArray(BatchErrorArrayString)
                            BatchError = True
                            CurrentRunError = True
                        End If
                    End If


                    ' The legacy Err object is cleared so errors from this pass do not affect the
                    ' summary test in BatchRunWrapup.
                    Err.Clear()

#End Region 'Flow Network Run
                    '*****************************************************************

                    If SolverError <> SolverErrorEnum.NO_ERRORS And SolverError <> SolverErrorEnum.CANCEL_SOLVER Then
                        ' A solver error other than a plain cancel is logged with its message and
                        ' the batch goes on; a plain cancel falls through to the cancel branch.
                        BatchErrorArrayString = "  - Error occurred while running Solver. " & GetErrorMessage(SolverError)
                        AddStringToBatchErrorArray(BatchErrorArrayString)
                    ElseIf SolverCancelFlag = True Then
                        BatchErrorArrayString = "  - Cancelled"
                        AddStringToBatchErrorArray(BatchErrorArrayString)
                        BatchError = True
                        Cancelled = True
                        ' Leaving here skips the blank separator and the auto-variation output,
                        ' and RunBatch stops the batch when it sees Cancelled.
                        Exit Sub
                    Else
                        If (CurrentRunError = False) Then
                            If (BatchFlagConvertFiles = False) Then
                                ' In automatic variation, success is logged only on the final
                                ' step, so the log shows one result per entry, not one per cycle
                                ' time.
                                If (BatchRunTypeSelected = BatchRunTypeEnum.AutomaticVariation And AutoVaryComplete) Or
                                        (BatchRunTypeSelected <> BatchRunTypeEnum.AutomaticVariation) Then

                                    BatchErrorArrayString = "  - Run Completed Successfully"
                                    AddStringToBatchErrorArray(BatchErrorArrayString)
                                    BatchErrorArrayString = "  - Scenario had " & CStr(MessageManager.NumMessages) & " Warnings and " & CStr(MessageManager.NumDesignAlerts) & " Design Alerts"
                                    AddStringToBatchErrorArray(BatchErrorArrayString)

                                    ' Project lists save the model file; scenario runs store the
                                    ' settings back into the active scenario.
                                    If (BatchRunTypeSelected = BatchRunTypeEnum.ProjectFileList) Then
                                        SaveBuildFile(0, 0, True, False, True, Nothing)
                                    Else
                                        ComponentData.ScenarioMgr.ActiveScenario.UpdateCurrentScenarioSettings(True)
                                    End If

                                End If
                            End If
                        End If

                    End If

                    ' Conversion saves the loaded model in the current file format, and a fluid
                    ' update during loading is noted in the log.
                    If BatchFlagConvertFiles Then
                        'Save as current version
                        SaveBuildFile(0, 0, True, False, True, Nothing)

                        BatchErrorArrayString = "  - Model Converted And Saved Successfully"
                        AddStringToBatchErrorArray(BatchErrorArrayString)

                        If ModelLoadError = ModelLoadErrorEnum.FluidsHaveBeenUpdated Then
                            BatchErrorArrayString = "  - ** Fluids have been updated **"
                            AddStringToBatchErrorArray(BatchErrorArrayString)
                        End If
                    End If

                    BatchErrorArrayString = " "
                    ' The separator is written once per entry, on the final automatic-variation
                    ' step, or after any failure.
                    If (BatchRunTypeSelected = BatchRunTypeEnum.AutomaticVariation And AutoVaryComplete) Or
                            (BatchRunTypeSelected <> BatchRunTypeEnum.AutomaticVariation) Or (CurrentRunError = True) Then
                        AddStringToBatchErrorArray(BatchErrorArrayString)
                    End If

                    If BatchRunTypeSelected = BatchRunTypeEnum.AutomaticVariation Then
                        ' A wait message is shown and DoEvents lets it draw before the slow report
                        ' writes.
                        FormGlobalMesssage = New Cancel_Form
                        FormGlobalMesssage.ShowGenericMessage(GlobalDeclarations.AFTAppName, "Writing output report file. Please wait.", False)
                        FormGlobalMesssage.Show()
                        System.Windows.Forms.Application.DoEvents()

                        For Jct = 1 To GlobalDeclarations.NumAutoVaryValves
                            AutoVaryWriteOutput(GlobalDeclarations.AutoVaryValveJctIndex(Jct), True)
                        Next Jct

                        ' Advances to the next cycle time; the loop ends once this passes the
                        ' maximum.
                        AutoVaryCurrentCycleTime_ms = AutoVaryCurrentCycleTime_ms + AutoVaryValveSearchIncrTime_ms

                        FormGlobalMesssage.Close()
                    End If
                Loop Until (BatchRunTypeSelected <> BatchRunTypeEnum.AutomaticVariation) Or
                       (AutoVaryCurrentCycleTime_ms > AutoVaryValveSearchMaxTime_ms)


            End If

        Catch ex As Exception
            ' A failure here marks only this entry and the batch; RunBatch goes on to the next
            ' entry.
            BatchErrorArrayString = "  - Unhandled exception with batch run model file."
            AddStringToBatchErrorArray(BatchErrorArrayString)
            BatchErrorArrayString = " "
            AddStringToBatchErrorArray(BatchErrorArrayString)

            BatchError = True

        End Try
    End Sub

    ''' <summary>
    ''' Returns a cost for one pipe or junction. With a positive TransFileIndex it reads the cost
    ''' report from that output transfer file, choosing the pipe or additional-loss report by
    ''' PipeCostType; otherwise it asks the live object. CostType is passed as its integer value,
    ''' and any other object type returns 0, the Single default.
    ''' </summary>
    Friend Function GetObjCostValue(ByRef TransFileIndex As Integer, ByRef ObjType As ComponentData.objtypesEnum, ByRef ObjIndex As Integer, ByRef CostType As GlobalDeclarations.optobjCostTypeEnum, Optional ByRef PipeCostType As ComponentData.objtypesEnum = ComponentData.objtypesEnum.objtypePipe) As Single

        If TransFileIndex > 0 Then
            Select Case ObjType
                Case ComponentData.objtypesEnum.objtypePipe
                    If PipeCostType = ComponentData.objtypesEnum.objtypePipe Then
                        GetObjCostValue = MSOutputTransFile(TransFileIndex).GetSingleValue(TransObjTypeEnum.TransObjTypePipeCostReport, ObjIndex, CommonNumbers.CInteger(CStr(CostType), False), 0, -1, "None", True, 0)
                    Else
                        GetObjCostValue = MSOutputTransFile(TransFileIndex).GetSingleValue(TransObjTypeEnum.TransObjTypeAddLossCostReport, ObjIndex, CommonNumbers.CInteger(CStr(CostType), False), 0, -1, "None", True, 0)
                    End If

                Case ComponentData.objtypesEnum.objtypeJct
                    GetObjCostValue = MSOutputTransFile(TransFileIndex).GetSingleValue(TransObjTypeEnum.TransObjTypeJctCostReport, ObjIndex, CommonNumbers.CInteger(CStr(CostType), False), 0, -1, "None", True, 0)
            End Select

        Else
            Select Case ObjType
                Case ComponentData.objtypesEnum.objtypePipe
                    GetObjCostValue = PipeObj(ObjIndex).GetCostForType(CostType, PipeCostType)

                Case ComponentData.objtypesEnum.objtypeJct
                    GetObjCostValue = JctObj(ObjIndex).GetCostForType(CostType)
            End Select

        End If

    End Function


#End Region

End Module
