' Runs the batch dialog. The user builds an ordered list of scenarios or model files, and the
' dialog then starts a batch run over that list. The run type lives in the shared
' GlobalDeclarations.BatchRunTypeSelected and is switched by three option-button handlers, each of
' which resets the list and relabels the controls. Several handlers share one rule: print options,
' Start, Clear and Save are enabled only when the list has entries. BTN_Start_Click copies the
' list into the global BatchFiles array and gathers automatic-variation valve settings into
' globals and the INI file. It then calls RunBatch and reloads the scenario that was open
' beforehand.
Option Strict Off
Option Explicit On

Imports System.IO
Imports DevExpress.Utils.Design


''' <summary>
''' Valve controls for automatic variation are kept in 1-based lists, so valve number N maps
''' directly to element N. The controls shown for valves beyond the chosen count are disabled rather
''' than hidden.
''' </summary>
Friend Class BatchManager_Form
    Inherits System.Windows.Forms.Form

    Private NumberOfScenariosInFile() As Integer
    Private NumberOfModelFiles As Integer
    Private NumberOfScenarios As Integer
    Private ModelFileNames() As String
    Private ScenarioNames() As String

    '----- valve transient variables -----------------------------------------
    Friend CMB_ValveJctToVary As New List(Of RENVEVIAComboBox)
    ''' <summary>
    ''' Phase combos exist only for valves 2 to 6, because each phase is relative to valve 1. Load
    ''' pads elements 0 and 1 so that the combo for valve N still sits at index N.
    ''' </summary>
    Friend CMB_PhaseFromValve1 As New List(Of RENVEVIAComboBox)
    ''' <summary>
    ''' Labels are indexed the same way as CMB_ValveJctToVary: element 0 is padding and elements 1
    ''' to 6 are valves 1 to 6.
    ''' </summary>
    Friend LBL_ValveNumber As New List(Of Label)

    '------------------------------------------------------------------------------------------------------------
    Private Sub BTN_Add_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Add.Click
        '------------------------------------------------------------------------------------------------------------
        Dim DefPath As String
        Dim NumScenarios As Integer
        Dim NumFiles As Integer
        Dim i, j As Integer
        Dim Response As System.Windows.Forms.DialogResult
        Dim IniPath As String
        Dim IniFile As Integer
        Dim FormSelectBatchScenario As SelectScenario_Form
        Dim ScenarioCount, ScenIndex As Integer
        Dim Result As DialogResult

        ' The error state is cleared here so that the later Err.Number test reports only errors
        ' raised by the file dialog call.
        Err.Clear()
        ' Scenario-based types go through the scenario selection dialog, which can add several
        ' scenarios in one step. A model-file list adds one file per click.
        Select Case GlobalDeclarations.BatchRunTypeSelected

            Case GlobalDeclarations.BatchRunTypeEnum.SelectedScenarios, GlobalDeclarations.BatchRunTypeEnum.AutomaticVariation

                'making sure the cancel button is not checked when the program conducts the clear scenario select below
                LoadBatchFilesIntoArray()

                ' The scenario manager's selection is reset and then rebuilt from the current
                ' list. This way the selection dialog opens with the scenarios already in the
                ' batch preselected. LoadBatchFilesIntoArray must run first so that BatchFiles and
                ' NumberOfBatchFiles reflect the list.
                ComponentData.ScenarioMgr.ClearSelectedScenarios()
                ScenarioCount = GlobalDeclarations.NumberOfBatchFiles
                For i = 1 To ScenarioCount
                    ' Each list entry holds a scenario path, which is turned back into a scenario
                    ' index. BatchFiles is 1-based, which matches this loop starting at 1.
                    ScenIndex = ComponentData.ScenarioMgr.GetScenarioIndex(GlobalDeclarations.BatchFiles(i))
                    ComponentData.ScenarioMgr.AddToSelectedScenarios(ScenIndex)
                Next i
                '       the scenarios are loaded, but have not yet been determined if they need data for the batch run
                FormSelectBatchScenario = New SelectScenario_Form
                ' If the dialog is cancelled, the handler leaves before touching the list. The
                ' scenario manager's selection has already been rebuilt at this point and stays
                ' that way.
                Result = FormSelectBatchScenario.ShowDialog(Me)
                If Result <> DialogResult.OK Then
                    Exit Sub
                End If
                'when user's choices are loaded into array, we can now load up the selected scenarios
                LST_Files.BindStart()
                With ComponentData.ScenarioMgr
                    ScenarioCount = .NumberOfSelectedScenarios
                    For i = 1 To ScenarioCount
                        ' SelectedScenarios holds 1-based indexes into Scenario, so the list is
                        ' filled in the order the dialog left the selection, using each scenario's
                        ' full path.
                        LST_Files.RENVEVIAListAdd(.Scenario(.SelectedScenarios(i)).FullPath)
                    Next
                End With
                LST_Files.BindEnd()


            ' For model files, the dialog filter offers project files by default and also allows
            ' any file.
            Case GlobalDeclarations.BatchRunTypeEnum.ProjectFileList
                Dim DialogTitle As String = "Select Batch Model File"
                Dim FileNameFilter As String = "Arrow (*.aro)|*.aro|All Files (*.*)|*.*"
                Dim DefaultExtension As String = ".aro"
                Dim FileSearchFilter As String = "*.aro"

                Response = Common_Mod.DisplayOpenFileDialog(DialogTitle, FileNameFilter, DefaultExtension, FileSearchFilter, Me)
                If Response <> System.Windows.Forms.DialogResult.OK Then Exit Sub

                ' Err.Number is non-zero only if the dialog call raised an error. Any non-zero
                ' value is treated as true and aborts with a message built from the error code.
                If Err.Number Then
                    Common_Mod.ShowMessage($"The following error occurred while opening the file:{vbCrLf & vbCrLf}{"".PadLeft(6)}{CMDialogErrorCheck(Err.Number)}", ,, Me)
                    Exit Sub
                End If
                ' The chosen path is read back from the main window's open-dialog control and
                ' appended to the end of the list.
                LST_Files.RENVEVIAListAdd(GlobalDeclarations.FORMMDI.CMDialogOpen.FileName)

        End Select

        ' Control enabling depends only on whether the list is empty. Saving a list file is
        ' offered only for model-file runs, because the saved file is a plain list of names that
        ' LoadFileList reads back as model files.
        If LST_Files.RENVEVIAList.Count > 0 Then
            CommonControls.EnableControlsInContainer(Me, FRM_PrintOptions, True, False, True)
            Me.BTN_Start.Enabled = True
            Me.CHK_File.CheckState = System.Windows.Forms.CheckState.Unchecked
            Me.BTN_ClearList.Enabled = True      '09/25/06
            If OPT_BatchRunType_Models.Checked Then
                Me.BTN_SaveListFile.Enabled = True
            Else
                Me.BTN_SaveListFile.Enabled = False
            End If
        Else
            CommonControls.EnableControlsInContainer(Me, FRM_PrintOptions, False, False, True)
            BTN_Start.Enabled = False
            BTN_ClearList.Enabled = False
            BTN_SaveListFile.Enabled = False
        End If

        ' Clearing the selection raises SelectedIndexChanged, which disables Remove and both move
        ' buttons until the user picks an entry.
        LST_Files.SelectedIndex = -1
    End Sub

    '----------------------------------------------------------------------------------------------------
    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
        '----------------------------------------------------------------------------------------------------
        Me.Close()
    End Sub

    '-----------------------------------------------------------------------------------------
    Private Sub BTN_ClearList_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ClearList.Click
        '-----------------------------------------------------------------------------------------
        Me.LST_Files.BindStart()
        ' An empty BindStart/BindEnd pair is used here to empty the list. The following lines then
        ' put the buttons into their empty-list state.
        LST_Files.BindEnd()
        Me.BTN_Start.Enabled = False
        Me.BTN_ClearList.Enabled = False
        Me.BTN_SaveListFile.Enabled = False
        Me.BTN_Remove.Enabled = False

        ' Print options are disabled to match the now-empty list.
        CommonControls.EnableControlsInContainer(Me, Me.FRM_PrintOptions, False, False, True)

    End Sub

    '----------------------------------------------------------------------------------------------------
    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
        '----------------------------------------------------------------------------------------------------
        HelpSource.HelpLinks(HelpSource.HelpEnum.Running_Models_in_Batch_Mode).OpenHelpFile()    '02/16/2010
    End Sub

    '--------------------------------------------------------------------------------------------------------------
    Private Sub BTN_LoadListFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_LoadListFile.Click
        '--------------------------------------------------------------------------------------------------------------

        Dim Response As System.Windows.Forms.DialogResult
        ' The error state is cleared so that the Err.Number check below reflects only the
        ' open-file dialog.
        Err.Clear()
        Dim DialogTitle As String = "Select Batch List File"
        Dim FileNameFilter As String = "List (*.lst)|*.lst|Text (*.txt)|*.txt|Data (*.dat)|*.dat|All Files (*.*)|*.*"
        Dim DefaultExtension As String = ".lst"
        Dim FileSearchFilter As String = "*.lst"

        ' List files can have several extensions. The content is read line by line regardless of
        ' extension.
        Response = Common_Mod.DisplayOpenFileDialog(DialogTitle, FileNameFilter, DefaultExtension, FileSearchFilter, Me)
        If Response <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        If Err.Number Then
            ShowMessage($"The following error occurred while opening the file:{vbCrLf & vbCrLf}{"".PadLeft(6) & CMDialogErrorCheck(Err.Number)}", ,, Me)
            Exit Sub
        End If

        ' The label shows the chosen list file path. The same path is reopened by LoadFileList
        ' through the main window's open dialog.
        Me.LBL_ListFile.Text = "Batch List File: " & GlobalDeclarations.FORMMDI.CMDialogOpen.FileName

        ' LoadFileList may ask whether to clear the current list first. If the user cancels there,
        ' the list is unchanged and the enable logic below still runs on the current count.
        LoadFileList()

        ' This is the same enable rule used after adding and removing entries: controls are on
        ' only when the list is non-empty.
        If LST_Files.RENVEVIAList.Count > 0 Then
            CommonControls.EnableControlsInContainer(Me, FRM_PrintOptions, True, False, True)
            Me.BTN_Start.Enabled = True
            Me.CHK_File.CheckState = System.Windows.Forms.CheckState.Unchecked
            Me.BTN_ClearList.Enabled = True
            If OPT_BatchRunType_Models.Checked Then
                Me.BTN_SaveListFile.Enabled = True
            Else
                Me.BTN_SaveListFile.Enabled = False
            End If
        Else
            CommonControls.EnableControlsInContainer(Me, FRM_PrintOptions, False, False, True)
            Me.BTN_Start.Enabled = False
            Me.BTN_ClearList.Enabled = False
            Me.BTN_SaveListFile.Enabled = False
        End If

        LST_Files.SelectedIndex = -1

    End Sub

    '----------------------------------------------------------------------------------------------------
    Private Sub BTN_PrintFormat_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        '----------------------------------------------------------------------------------------------------
        Dim FormPrintFormat As PrintFormat_Form
        ' The output window is brought forward if it is showing, so it remains the active window
        ' behind the modal print-format dialog.
        Dim FormOutput As Output_Form

        FormOutput = GlobalDeclarations.FORMOutput
        If FormOutput.Enabled And FormOutput.Visible Then FormOutput.Activate()

        ' BatchMode is set only while the modal format dialog is open and is reset as soon as
        ' ShowDialog returns.
        GlobalDeclarations.BatchMode = True

        FormPrintFormat = New PrintFormat_Form()
        FormPrintFormat.SetUpFormBeforeLoad()
        FormPrintFormat.ShowDialog(Me)
        GlobalDeclarations.BatchMode = False
        ' Focus returns to this dialog only when it is enabled and visible.
        If Me.Enabled And Me.Visible Then Me.Activate()
    End Sub

    '---------------------------------------------------------------------------------------------------------------
    Private Sub BTN_Remove_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Remove.Click
        '---------------------------------------------------------------------------------------------------------------
        Dim i As Integer
        ' The array is sized to the selection count. With nothing selected, the upper bound is -1,
        ' the array is empty and the loop below does nothing.
        Dim selectedIndices(LST_Files.SelectedIndices.Count - 1) As Integer

        With LST_Files
            'Copy the array so that we don't have issues with the indices
            'changing as we remove the elements
            .SelectedIndices.CopyTo(selectedIndices, 0)

            ' Removal runs from the highest selected index to the lowest, so earlier indexes stay
            ' valid. For example, with indexes {1, 3}, index 3 is removed first, and index 1 still
            ' points at the intended entry.
            For i = selectedIndices.Length - 1 To 0 Step -1
                .RENVEVIAList.RemoveAt(selectedIndices(i))
            Next
            ' After removal, the same empty/non-empty enable rule as elsewhere is applied.
            If .RENVEVIAList.Count > 0 Then
                CommonControls.EnableControlsInContainer(Me, FRM_PrintOptions, True, False, True)
                Me.BTN_Start.Enabled = True
                Me.CHK_File.CheckState = System.Windows.Forms.CheckState.Unchecked
                Me.BTN_ClearList.Enabled = True      '09/25/06
                If OPT_BatchRunType_Models.Checked Then
                    Me.BTN_SaveListFile.Enabled = True
                Else
                    Me.BTN_SaveListFile.Enabled = False
                End If
            Else
                CommonControls.EnableControlsInContainer(Me, FRM_PrintOptions, False, False, True)
                Me.BTN_Start.Enabled = False
                Me.BTN_ClearList.Enabled = False
                Me.BTN_SaveListFile.Enabled = False
            End If
            ' The selection is cleared and Remove disabled, because the removed entries no longer
            ' exist.
            .SelectedIndex = -1
            Me.BTN_Remove.Enabled = False
        End With
    End Sub

    '----------------------------------------------------------------------------------------------------
    Private Sub BTN_SaveListFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SaveListFile.Click
        '----------------------------------------------------------------------------------------------------
        Dim i As Integer
        Dim Response As System.Windows.Forms.DialogResult
        Dim DialogTitle As String
        Dim FileNameFilter As String
        Dim DefaultExtension As String
        Dim FileSearchFilter As String
        Dim ErrMessage As String
        Dim OutFile As Integer

        Err.Clear()
        DialogTitle = "Save Batch List File As"
        FileNameFilter = "List File (*.lst)|*.lst"
        DefaultExtension = ".lst"
        FileSearchFilter = "*.lst"

        ' If the user cancels the save dialog, nothing is written. The path is read below from the
        ' main window's save-dialog control.
        Response = Common_Mod.DisplaySaveFileDialog(DialogTitle, FileNameFilter, DefaultExtension, FileSearchFilter, Me)
        If Response <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        If Err.Number Then
            ErrMessage = "The following error occurred while saving to file:" & vbCrLf & vbCrLf & "".PadLeft(6) & CMDialogErrorCheck(Err.Number)
            Common_Mod.ShowMessage(ErrMessage, ,, Me)
            Exit Sub
        End If

        ' FreeFile returns an unused VB file number. Output mode truncates any existing file.
        OutFile = FreeFile()
        FileOpen(OutFile, GlobalDeclarations.FORMMDI.CMDialogSave.FileName, OpenMode.Output)
        With LST_Files
            For i = 0 To .RENVEVIAList.Count - 1
                ' Each entry's Name is written on its own line, which is the one-entry-per-line
                ' format LoadFileList reads.
                PrintLine(OutFile, .RENVEVIAList(i).Name)
            Next
        End With
        FileClose(OutFile)
    End Sub

    '------------------------------------------------------------------------------------------------------------
    Private Sub BatchManagerForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        '------------------------------------------------------------------------------------------------------------

        Dim KeyCode As Integer = eventArgs.KeyCode
        ' Shift is the modifier part of KeyData, since modifier flags sit above the low 16 bits.
        ' It is not used afterwards.
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        ' Ctrl+K is matched but does nothing.
        If eventArgs.Modifiers = Keys.Control And eventArgs.KeyCode = Keys.K Then
            ' unused
        ElseIf KeyCode = 112 Then
            ' This key code opens help by calling the Help button's handler directly.
            BTN_Help_Click(BTN_Help, New System.EventArgs())
            KeyCode = 0
        End If

    End Sub

    '-------------------------------------------------------------------------------------------
    Friend Sub BTN_Start_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Start.Click
        '-------------------------------------------------------------------------------------------
        Dim ErrMessage As String
        ' SaveScenarioChoice acts as the go flag for the run. Every check below can clear it, but
        ' later setup steps still execute. Only the final block that actually runs the batch
        ' depends on it.
        Dim Response As System.Windows.Forms.DialogResult
        Dim SaveCancel As Boolean
        Dim ValveLoop, ValveLoop2 As Integer
        Dim AVScenarioName As String

        'set cancel button to close when conducting batch run
        BTN_Cancel.Text = "&Close"

        Dim SaveScenarioChoice As Boolean = True

        If GlobalDeclarations.BatchRunTypeSelected = BatchRunTypeEnum.SelectedScenarios Or GlobalDeclarations.BatchRunTypeSelected = GlobalDeclarations.BatchRunTypeEnum.AutomaticVariation Then
            ' Scenario-based runs need a saved project, which is detected by the project name
            ' still being the unsaved default. If the user declines or cancels Save As, the run is
            ' vetoed.
            If ProjectName = "Untitled" Then
                ErrMessage = "The model must be saved before running in Batch Mode. Do you want to save the model now?"
                Response = ShowMessage(ErrMessage, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me)
                If Response = System.Windows.Forms.DialogResult.No Then
                    SaveScenarioChoice = False
                Else
                    ' SaveCancel is set by reference when the user cancels the Save As dialog.
                    Dialog_Mod.SaveProjectAsDialog(SaveCancel, True)
                    If SaveCancel Then
                        SaveScenarioChoice = False
                    End If
                End If
            End If
        End If

        With LST_Files
            ' The global BatchFiles array is refreshed from the list before it is checked for
            ' emptiness and before RunBatch consumes it.
            LoadBatchFilesIntoArray()
            If GlobalDeclarations.NumberOfBatchFiles = 0 Then
                ' The message wording depends on the run type. The run is vetoed whenever the list
                ' is empty.
                Select Case GlobalDeclarations.BatchRunTypeSelected
                    Case BatchRunTypeEnum.SelectedScenarios
                        ErrMessage = "No Scenarios have been added to the batch list. Please specify the Scenarios you wish to run."
                    Case BatchRunTypeEnum.ProjectFileList
                        ErrMessage = "No Model Files have been added to the batch list. Please specify the Project Files you wish to run."
                    Case BatchRunTypeEnum.AutomaticVariation
                        ErrMessage = "No Scenario has been added to the batch list. Please specify the Scenario you wish to run with variations."
                End Select
                ShowMessage(ErrMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                SaveScenarioChoice = False
            End If
        End With
        '---- Get the variation variables if this is an automatic variation batch run
        If GlobalDeclarations.BatchRunTypeSelected = BatchRunTypeEnum.AutomaticVariation And
            SaveScenarioChoice Then

            ' The number of valves comes from the combo's selected value and bounds every valve
            ' loop below.
            GlobalDeclarations.NumAutoVaryValves = CMB_NumberOfValves.RENVEVIAListSelectedValue
            For ValveLoop = 1 To GlobalDeclarations.NumAutoVaryValves
                ' Valve N reads the combo at list index N, relying on the padding added in Load.
                ' The junction tag is also turned into a junction index for the run.
                GlobalDeclarations.AutoVaryValveJctTag(ValveLoop) = CMB_ValveJctToVary.Item(ValveLoop).RENVEVIAListSelectedValue
                GlobalDeclarations.AutoVaryValveJctIndex(ValveLoop) = JctIndexFromTag(GlobalDeclarations.AutoVaryValveJctTag(ValveLoop))
                ' Valve 1 has no phase, since the phases of the other valves are measured from it.
                If ValveLoop >= 2 Then
                    GlobalDeclarations.AutoVaryValvePhase(ValveLoop) = CMB_PhaseFromValve1(ValveLoop).RENVEVIAListSelectedValue
                End If
            Next ValveLoop

            '---- Check for duplicate valve selections
            For ValveLoop = 1 To GlobalDeclarations.NumAutoVaryValves
                ' Each pair is compared once, with the inner index always greater. With three
                ' valves on the same tag, three messages appear: 1&2, 1&3 and 2&3.
                For ValveLoop2 = ValveLoop + 1 To GlobalDeclarations.NumAutoVaryValves
                    If ValveLoop2 <> ValveLoop Then
                        If GlobalDeclarations.AutoVaryValveJctTag(ValveLoop) = GlobalDeclarations.AutoVaryValveJctTag(ValveLoop2) Then
                            ErrMessage = "Valve Junction " & CStr(GlobalDeclarations.AutoVaryValveJctTag(ValveLoop2)) &
                                    " is selected more than once - #" & CStr(ValveLoop) &
                                    " and #" & CStr(ValveLoop2)
                            ShowMessage(ErrMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                            SaveScenarioChoice = False
                        End If
                    End If
                Next ValveLoop2
            Next ValveLoop
            '---- zero out unused valves
            For ValveLoop = GlobalDeclarations.NumAutoVaryValves + 1 To 6
                ' Slots from the selected count up to valve 6 are reset to -1 tags/indexes and
                ' zero phase, so values from an earlier run with more valves do not persist.
                GlobalDeclarations.AutoVaryValveJctTag(ValveLoop) = -1
                GlobalDeclarations.AutoVaryValveJctIndex(ValveLoop) = -1
                If ValveLoop >= 2 Then
                    GlobalDeclarations.AutoVaryValvePhase(ValveLoop) = 0
                End If
            Next ValveLoop
            ' CSingle on non-numeric text raises a conversion exception. No error handler is set
            ' in this method.
            GlobalDeclarations.AutoVaryValveFullOpenCv = CSingle(TXT_ValveCvFullOpen.Text)
            GlobalDeclarations.AutoVaryValveOpeningTime_ms = CSingle(TXT_ValveOpeningTime.Text)
            GlobalDeclarations.AutoVaryValveClosingTime_ms = CSingle(TXT_ValveClosingTime.Text)
            GlobalDeclarations.AutoVaryValveDutyCycle_pct = CSingle(TXT_ValveDutyCycle.Text)
            GlobalDeclarations.AutoVaryValveSearchMinTime_ms = CSingle(TXT_ValveMinimumCycleTime.Text)
            GlobalDeclarations.AutoVaryValveSearchMaxTime_ms = CSingle(TXT_ValveMaximumCycleTime.Text)
            GlobalDeclarations.AutoVaryValveSearchIncrTime_ms = CSingle(TXT_ValveIncrementCycleTime.Text)

            GlobalDeclarations.AutoVaryValveSteadyVolFlow = CSingle(TXT_ValveSteadyStateFlow.Text)
            GlobalDeclarations.AutoVaryValveSteadyVolFlowUnits = CMB_ValveSteadyStateFlowUnits.Text
            ' Steady mass flow is volumetric flow converted to ft³/s, multiplied by density
            ' converted to lbm/ft³. For example, with both conversion factors 1, a flow of 10 and
            ' a density of 62.4 give 624.
            GlobalDeclarations.AutoVaryValveSteadyMassFlow_lbm_p_sec _
                = (GlobalDeclarations.AutoVaryValveSteadyVolFlow * Convert_To_CFS(GlobalDeclarations.AutoVaryValveSteadyVolFlowUnits)) _
                * ComponentData.SystemData.Density * Convert_To_lbm_ft3(ComponentData.SystemData.DensityUnits)

            GlobalDeclarations.AutoVaryValveCdA = CSingle(TXT_ValveFlowArea.Text)
            GlobalDeclarations.AutoVaryValveCdAUnits = CMB_ValveFlowAreaUnits.Text
            ' The area is stored both as entered, with its units for the INI file, and converted
            ' to square feet for use in calculations.
            GlobalDeclarations.AutoVaryValveCdA_ft2 = GlobalDeclarations.AutoVaryValveCdA * Convert_To_Feet_Squared(CMB_ValveFlowAreaUnits.Text)

            GlobalDeclarations.AutoVaryValvePerformanceStartTime_sec = CSingle(TXT_ValvePerformanceStartTime.Text)

            GlobalDeclarations.AutoVaryIncludeMomemtum = CHK_Momentum.Checked
            GlobalDeclarations.AutoVaryIncludeFriction = CHK_Friction.Checked
            ' The completion flag is cleared so the run starts from an unfinished state.
            GlobalDeclarations.AutoVaryComplete = False

            ' do some data validation
            If GlobalDeclarations.AutoVaryValveSearchMaxTime_ms <= GlobalDeclarations.AutoVaryValveSearchMinTime_ms Then
                ' The cycle-time search range must be valid. For example, min 100, max 500,
                ' increment 50, opening 20 and closing 30 passes all three checks: 500 > 100, 50 ≤
                ' 400, and 100 ≥ 50.
                SaveScenarioChoice = False
                ErrMessage = "Maximum cycle time must be greater than minimum cycle time."
                ShowMessage(ErrMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            ElseIf CDbl(TXT_ValveIncrementCycleTime.Text) > GlobalDeclarations.AutoVaryValveSearchMaxTime_ms - GlobalDeclarations.AutoVaryValveSearchMinTime_ms Then
                SaveScenarioChoice = False
                ErrMessage = "Cycle increment time must be less than the difference between max and min cyle time."
                ShowMessage(ErrMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            ElseIf GlobalDeclarations.AutoVaryValveSearchMinTime_ms _
                < GlobalDeclarations.AutoVaryValveOpeningTime_ms + GlobalDeclarations.AutoVaryValveClosingTime_ms Then
                SaveScenarioChoice = False
                ErrMessage = "Minimum cycle time must be greater than the sum of the valve opening and closing times."
                ShowMessage(ErrMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            End If
            If SaveScenarioChoice Then
                ' Parameters are saved to the INI file only after every check has passed.
                Write_INI_AutoVaryParameters()
            End If

        End If

        ' Excel export is configured only for scenario-list runs. All other types force the export
        ' mode to None and turn off export-only.
        If GlobalDeclarations.BatchRunTypeSelected = BatchRunTypeEnum.SelectedScenarios Then
            If FRM_ExcelExport.AFTChecked Then
                ' clear out the excel export tasks (errors and pending tasks might stay in the manager)
                GlobalDeclarations.ExcelExportMgr.ClearAllErrorsAndCompletedTasks()

                If OPT_ExcelExportSeparateSheets.Checked Then
                    ' The export mode is assigned as a raw number here. Load reads it back through
                    ' the named enumeration cases.
                    GlobalDeclarations.ExcelExportMgr.BatchExportMode = 1
                Else
                    GlobalDeclarations.ExcelExportMgr.BatchExportMode = 2
                End If
                ' If export setup fails, the run is vetoed. The remaining export settings are
                ' still applied.
                If Not GlobalDeclarations.ExcelExportMgr.SetupBatchRun() Then
                    SaveScenarioChoice = False
                End If
                If CHK_ExportOnly.Checked Then
                    GlobalDeclarations.BatchExportOnly = True
                Else
                    GlobalDeclarations.BatchExportOnly = False
                End If
            Else
                GlobalDeclarations.ExcelExportMgr.BatchExportMode = ExcelExportMgr.BatchExportEnum.None
                GlobalDeclarations.BatchExportOnly = False
            End If
        Else
            GlobalDeclarations.ExcelExportMgr.BatchExportMode = ExcelExportMgr.BatchExportEnum.None
            GlobalDeclarations.BatchExportOnly = False
        End If

        'Determine if we should do the multiscenario graphing feature
        If cmb_MultiScenario.Items.Count > 0 _
            And cmb_MultiScenario.Enabled _
            And cmb_MultiScenario.Visible Then

            ' Multi-scenario graphing is used only when the combo is populated, enabled and
            ' visible. Its selected graph name and a timestamped folder name are handed to the
            ' graph list.
            GlobalDeclarations.FORMMDI.GraphList.BatchMultiScenarioGraphName = cmb_MultiScenario.RENVEVIAListSelectedNameText
            ' The folder name embeds the current time, so each batch run gets a distinct folder.
            ' For example, "Batch 2024/01/05 14:30:00" for a run started at that moment.
            GlobalDeclarations.FORMMDI.GraphList.BatchMultiScenarioGraphFolder = "Batch " & Now().ToString("yyyy/MM/dd HH:mm:ss")
        Else
            ' Both values are cleared so that an earlier run's graph settings do not carry over.
            GlobalDeclarations.FORMMDI.GraphList.BatchMultiScenarioGraphName = ""
            GlobalDeclarations.FORMMDI.GraphList.BatchMultiScenarioGraphFolder = ""
        End If

        'make sure that the batch list is loaded and passes a conditions
        If SaveScenarioChoice = True Then

            'hide the window
            Me.Visible = False

            ' The current scenario's path is remembered because running scenarios loads each one
            ' in turn. This path is used to reload the original scenario afterwards.
            If GlobalDeclarations.BatchRunTypeSelected = BatchRunTypeEnum.SelectedScenarios Or
                GlobalDeclarations.BatchRunTypeSelected = BatchRunTypeEnum.AutomaticVariation Then
                AVScenarioName = ComponentData.ScenarioMgr.CurrentPathName
            End If

            ' Silent mode is on only for the duration of RunBatch and is reset afterwards. Force
            ' export is always turned off for batch runs here.
            SilentBatchRun = CHK_SilentRun.Checked
            ExportForcesAfterBatchRun = False
            RunBatch()
            SilentBatchRun = False

            ' Excel export is finalized after the run whenever the export frame is checked.
            If FRM_ExcelExport.AFTChecked Then
                GlobalDeclarations.ExcelExportMgr.FinalizeBatchRun()
            End If

            If GlobalDeclarations.BatchRunTypeSelected = BatchRunTypeEnum.SelectedScenarios Or
                GlobalDeclarations.BatchRunTypeSelected = BatchRunTypeEnum.AutomaticVariation Then

                ' A non-modal message form is shown, and DoEvents lets it paint before the
                ' blocking scenario load starts.
                FormGlobalMesssage = New Cancel_Form
                FormGlobalMesssage.ShowGenericMessage(AFTAppName, "Reloading ORIGINAL scenario. Please wait.", False)
                FormGlobalMesssage.Show()
                System.Windows.Forms.Application.DoEvents()
                ' The remembered path is restored first, then the same scenario is loaded.
                ComponentData.ScenarioMgr.CurrentPathName = AVScenarioName
                ComponentData.ScenarioMgr.LoadNewScenario(AVScenarioName)
                FormGlobalMesssage.Close()
            End If

            'reshow the window and close the box if the box is checked to do so
            If CHK_CloseWindow.CheckState = System.Windows.Forms.CheckState.Checked Then
                ' Closing goes through the Cancel handler. Otherwise the hidden dialog is shown
                ' again and focused.
                Me.BTN_Cancel_Click(BTN_Cancel, New System.EventArgs())
            Else
                Me.Visible = True
                FormBatchManager.Focus()
            End If

        End If

    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub BatchManagerForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        '-------------------------------------------------------------------------------------------


        Dim i As Integer
        Dim ScenIndex As Integer


        ' Fonts are applied to the whole form before any lists are filled.
        SetFonts(Me)
        '---- Fill variation valve number controls
        With CMB_ValveJctToVary
            ' Element 0 duplicates valve 1's combo, so that list index N is valve N for N from 1
            ' to 6.
            .Clear()
            .Add(CMB_ValveJctToVary_1)
            .Add(CMB_ValveJctToVary_1)
            .Add(CMB_ValveJctToVary_2)
            .Add(CMB_ValveJctToVary_3)
            .Add(CMB_ValveJctToVary_4)
            .Add(CMB_ValveJctToVary_5)
            .Add(CMB_ValveJctToVary_6)
        End With
        With CMB_PhaseFromValve1
            .Clear()
            ' Elements 0 and 1 are padding, so the phase combo for valve N sits at index N
            ' starting from valve 2.
            .Add(CMB_PhaseFromValve1_2)
            .Add(CMB_PhaseFromValve1_2)
            .Add(CMB_PhaseFromValve1_2)
            .Add(CMB_PhaseFromValve1_3)
            .Add(CMB_PhaseFromValve1_4)
            .Add(CMB_PhaseFromValve1_5)
            .Add(CMB_PhaseFromValve1_6)
        End With
        With LBL_ValveNumber
            .Clear()
            ' Element 0 duplicates valve 1's label, matching the 1-based indexing of the combo
            ' lists.
            .Add(LBL_ValveNumber_1)
            .Add(LBL_ValveNumber_1)
            .Add(LBL_ValveNumber_2)
            .Add(LBL_ValveNumber_3)
            .Add(LBL_ValveNumber_4)
            .Add(LBL_ValveNumber_5)
            .Add(LBL_ValveNumber_6)
        End With
        With ComponentData.ScenarioMgr
            ' The current scenario is refreshed in the scenario manager before the list is built
            ' from the scenario set.
            .UpdateCurrentScenario(True, True)
        End With
        ' Checking the scenario option first runs its handler, which sets the run type and
        ' relabels the controls.
        OPT_BatchRunType_Scenarios.Checked = True

        ' With only one scenario, a scenario batch makes no sense, so the scenario option is
        ' disabled and the model-file option takes over.
        If ComponentData.ScenarioMgr.NumScenarios = 1 Then

            OPT_BatchRunType_Scenarios.Enabled = False

            OPT_BatchRunType_Models.Checked = True

        Else

            OPT_BatchRunType_Scenarios.Checked = True

            With LST_Files
                LST_Files.BindStart()
                With ComponentData.ScenarioMgr
                    ' Scenarios start in the batch list only if their IncludeInBatchFile flag is
                    ' set. Indexes run from 1 to NumScenarios.
                    For i = 1 To .NumScenarios
                        ScenIndex = i
                        If .Scenario(ScenIndex).IncludeInBatchFile Then
                            LST_Files.RENVEVIAListAdd(.Scenario(ScenIndex).FullPath)
                        End If
                    Next
                End With
                ' The graph sets found here are what EnableMultiScenario later searches for
                ' eligible pump/system graphs.
                CurrentGraphSets = Graph.SearchForGraphSets()
                LST_Files.BindEnd()
            End With

        End If

        ' Remove is enabled here whenever the list is non-empty, even though nothing is selected
        ' yet.
        If LST_Files.RENVEVIAList.Count = 0 Then
            BTN_Start.Enabled = False
            BTN_ClearList.Enabled = False
            Me.BTN_Remove.Enabled = False
            CommonControls.EnableControlsInContainer(Me, FRM_PrintOptions, False, True, True)

        Else
            BTN_Start.Enabled = True
            BTN_ClearList.Enabled = True
            Me.BTN_Remove.Enabled = True
            CommonControls.EnableControlsInContainer(Me, FRM_PrintOptions, True, False, True)
            CHK_File.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        LST_Files.SelectedIndex = -1

        'Excel export settings
        Select Case GlobalDeclarations.ExcelExportMgr.BatchExportMode
            ' The previously chosen export mode is restored: None leaves export unchecked, and
            ' each other mode checks export and its matching option.
            Case ExcelExportMgr.BatchExportEnum.None
                FRM_ExcelExport.AFTCheckAndInitialize = False
            Case ExcelExportMgr.BatchExportEnum.Sheets
                FRM_ExcelExport.AFTCheckAndInitialize = True
                OPT_ExcelExportSeparateSheets.Checked = True
            Case ExcelExportMgr.BatchExportEnum.Workbooks
                FRM_ExcelExport.AFTCheckAndInitialize = True
                OPT_ExcelExportSeparateWorkbooks.Checked = True
        End Select

        ' The form starts at a fixed width. The run-type handlers change the width later.
        Me.Width = 619

        ' The silent-run checkbox reflects the current global flag, which BTN_Start_Click resets
        ' after each run.
        If SilentBatchRun Then
            CHK_SilentRun.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            CHK_SilentRun.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If


        ' The force-export controls are always hidden in this dialog, and the print options frame
        ' is narrowed.
        FRM_PrintOptions.Width = 168
        CHK_ExportForces.Visible = False
        CMB_ForceFileType.Visible = False

    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub BatchManagerForm_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.LostFocus
        '-------------------------------------------------------------------------------------------
    End Sub

    '----------------------------------------------------------------------------------------------
    Private Sub LoadFileList()
        '----------------------------------------------------------------------------------------------
        Dim NextLine As String
        Dim Response As System.Windows.Forms.DialogResult
        Dim InFile As Integer

        ' Runtime errors are suppressed only when EXE_Mode is set. Otherwise they propagate.
        If EXE_Mode Then On Error Resume Next

        ' Yes clears the list before loading, No appends the file's entries to the existing ones,
        ' and Cancel leaves without reading the file.
        If LST_Files.RENVEVIAList.Count > 0 Then
            Response = ShowMessage("Clear existing list before loading?", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, Me)
            If Response = Windows.Forms.DialogResult.Cancel Then Exit Sub
            If Response = Windows.Forms.DialogResult.Yes Then
                LST_Files.BindStart()
                LST_Files.RENVEVIAList.Clear()
            End If
        End If

        InFile = FreeFile()
        ' The file is opened shared for reading, and each line becomes one list entry, including
        ' blank lines.
        FileOpen(InFile, GlobalDeclarations.FORMMDI.CMDialogOpen.FileName, OpenMode.Input, , OpenShare.Shared)
        Do While Not EOF(InFile)
            NextLine = LineInput(InFile)
            LST_Files.RENVEVIAListAdd(NextLine)
        Loop
        LST_Files.BindEnd()
        FileClose(InFile)
    End Sub

    '--------------------------------------------------------------------------------------------------------
    Friend Sub LoadFileListCL()
        '--------------------------------------------------------------------------------------------------------
        Dim fileContents As String() = System.IO.File.ReadAllLines(GlobalDeclarations.CLTestBatteryPath & "\Batch.txt")

        ' The list is filled from Batch.txt in the test battery folder, one entry per line. This
        ' does not change the button states.
        LST_Files.BindStart()
        For i = 0 To fileContents.Length - 1
            LST_Files.RENVEVIAListAdd(fileContents(i))
        Next i
        LST_Files.BindEnd()
    End Sub

    '------------------------------------------------------------------------------------------------------
    Private Sub LST_Files_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_Files.SelectedIndexChanged
        '------------------------------------------------------------------------------------------------------
        Dim i As Integer
        Dim AllUnselected As Boolean
        With LST_Files
            AllUnselected = True
            ' The selection is scanned so that Remove is enabled only when at least one entry is
            ' selected.
            For i = 0 To .RENVEVIAList.Count - 1
                If .SelectedIndices.Contains(i) Then AllUnselected = False
            Next

            If AllUnselected = True Then
                BTN_Remove.Enabled = False
            Else
                BTN_Remove.Enabled = True
            End If
            ' Moving is allowed only for a single selection. The top entry cannot move up and the
            ' bottom entry cannot move down. A one-entry list enables only Move Down, because the
            ' first test matches.
            If .SelectedIndices.Count = 1 Then
                If .SelectedIndices(0) = 0 Then
                    BTN_MoveUp.Enabled = False
                    BTN_MoveDown.Enabled = True
                ElseIf .SelectedIndices(0) = .Items.Count - 1 Then
                    BTN_MoveUp.Enabled = True
                    BTN_MoveDown.Enabled = False
                Else
                    BTN_MoveUp.Enabled = True
                    BTN_MoveDown.Enabled = True
                End If
            Else
                BTN_MoveUp.Enabled = False
                BTN_MoveDown.Enabled = False
            End If
        End With
    End Sub

    '------------------------------------------------------------------------------------------
    Private Sub LoadBatchFilesIntoArray()
        '------------------------------------------------------------------------------------------
        Dim i As Integer

        With LST_Files
            ' The list is copied into the global 1-based BatchFiles array. With three entries,
            ' BatchFiles is sized to index 4, slots 1 to 3 receive list items 0 to 2, and slots 0
            ' and 4 stay unused.
            GlobalDeclarations.NumberOfBatchFiles = .RENVEVIAList.Count
            ' With an empty list, only the count is set to zero and BatchFiles keeps its previous
            ' contents.
            If GlobalDeclarations.NumberOfBatchFiles <> 0 Then
                ReDim GlobalDeclarations.BatchFiles(GlobalDeclarations.NumberOfBatchFiles + 1)
                For i = 1 To GlobalDeclarations.NumberOfBatchFiles
                    GlobalDeclarations.BatchFiles(i) = .RENVEVIAList.Item(i - 1).Name
                Next i
            End If
        End With
    End Sub

    Public Sub EnableMultiScenario()
        '-------------------------------------------------------------------------------------------
        Dim SearchGraph As Graph_Cls
        Dim SearchType As Integer
        Dim SearchDir As String

        ' Multi-scenario graphing is offered only for scenario-list runs. Other run types hide
        ' both controls.
        If OPT_BatchRunType_Scenarios.Checked = True Then

            chk_MultiScenario.Visible = True
            cmb_MultiScenario.Visible = True

            'load the combo box with valid graph options
            cmb_MultiScenario.BindStart()

            ' CurrentGraphSets must already be loaded, which Load does when there is more than one
            ' scenario.
            For Each SearchGraph In GlobalDeclarations.CurrentGraphSets
                With SearchGraph

                    SearchType = .GraphType

                    ' Only pump/system curve graphs qualify.
                    If SearchType = GraphData_Form.formusageEnum.formusagePumpSystemCurve Then

                        SearchDir = .Group
                        ' The "My Graphs" group is looked up under the empty-string key in
                        ' CurrentGraphGroups.
                        If SearchDir = "My Graphs" Then SearchDir = ""

                        'if this is already a multi-scenario graph, don't enable it.
                        If Graph.CurrentGraphGroups(SearchDir).MultiScenario Then
                            ' Graphs whose group is already multi-scenario are skipped.
                            Continue For
                        End If

                        ' Each eligible graph is listed by name, with its index as the stored
                        ' value.
                        cmb_MultiScenario.RENVEVIAListAdd(.Name, .Index)

                    End If
                End With

            Next


            cmb_MultiScenario.BindEnd()

            'set checkbox enabled or disabled based on availability of graph options
            If cmb_MultiScenario.Items.Count > 0 Then
                ' The checkbox is enabled only when at least one graph qualifies. The combo itself
                ' is enabled through the checkbox's CheckedChanged handler.
                chk_MultiScenario.Enabled = True
            Else
                chk_MultiScenario.Enabled = False
            End If

            Dim ProductName As String = ""
            ' The label text depends on the application number. For number 1 it mentions pumps.
            ' Otherwise it mentions compressors/fans, and the controls are moved and resized to
            ' fit the longer text.
            If GetAppNumber(ProductName) = 1 Then
                chk_MultiScenario.Text = "Create Mutli-scenario Pump vs. System Graphs Using:"
            Else
                'change text for fan vs compressor
                chk_MultiScenario.Text = "Create Mutli-scenario Compressor/Fan vs. System Graphs Using:"
                chk_MultiScenario.Left = 250
                cmb_MultiScenario.Left = 270
                cmb_MultiScenario.Width = chk_MultiScenario.Width - 20
            End If
        Else
            chk_MultiScenario.Visible = False
            cmb_MultiScenario.Visible = False
        End If
    End Sub

    Private Sub chk_MultiScenario_CheckedChanged(sender As Object, e As EventArgs) Handles chk_MultiScenario.CheckedChanged
        '-------------------------------------------------------------------------------------------
        If chk_MultiScenario.Checked Then
            ' The graph combo follows the checkbox. BTN_Start_Click checks the combo's Enabled
            ' state to decide whether to graph.
            cmb_MultiScenario.Enabled = True
        Else
            cmb_MultiScenario.Enabled = False
        End If
    End Sub

    '-------------------------------------------------------------------------------------------------------------
    Private Sub OPT_BatchRunType_Scenarios_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_BatchRunType_Scenarios.CheckedChanged
        '-------------------------------------------------------------------------------------------------------------
        If Not OPT_BatchRunType_Scenarios.Checked Then Exit Sub

        ' The list is emptied only when switching away from a model-file run, because a scenario
        ' list remains valid between the two scenario-based types.
        If BatchRunTypeSelected = BatchRunTypeEnum.ProjectFileList Then
            With Me.LST_Files
                .BindStart()
                .BindEnd()
            End With
        End If
        ' The list may still hold entries here, yet Clear, Remove, Save and print options are
        ' disabled.
        BTN_ClearList.Enabled = False
        BTN_Remove.Enabled = False
        BTN_SaveListFile.Enabled = False

        CommonControls.EnableControlsInContainer(Me, FRM_PrintOptions, False, False, True)

        BTN_Cancel.Text = "Cancel"
        BTN_LoadListFile.Enabled = False
        LBL_ListFile.Enabled = False
        LBL_ListFile.Text = "Batch List File: "
        BTN_Add.Text = "&Add Scenarios..."
        ToolTip1.SetToolTip(BTN_Add, "Add scenarios to batch list")
        BTN_Add.Image = IMG_AddScenario.Image
        LBL_ItemsToRun.Text = "Scenarios to &Run:"
        ' The global run type is switched last, after the controls are relabelled. The earlier
        ' comparison read the previous value.
        BatchRunTypeSelected = BatchRunTypeEnum.SelectedScenarios

        ' Excel export is available only for scenario-list runs, which matches the check in
        ' BTN_Start_Click.
        FRM_ExcelExport.Enabled = True

        ' EnableMultiScenario reads the option buttons, so it runs after this option is checked.
        EnableMultiScenario()
        If EnableHPTFeatures Then Me.Width = 608
    End Sub

    '-----------------------------------------------------------------------------------------------------------
    Private Sub OPT_BatchRunType_Models_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_BatchRunType_Models.CheckedChanged
        '-----------------------------------------------------------------------------------------------------------
        If Not OPT_BatchRunType_Models.Checked Then Exit Sub

        ' Switching to model files always empties the list, because scenario paths are not valid
        ' model-file entries.
        With Me.LST_Files
            .BindStart()
            .BindEnd()
        End With
        BTN_ClearList.Enabled = False
        BTN_Remove.Enabled = False
        BTN_SaveListFile.Enabled = False

        CommonControls.EnableControlsInContainer(Me, FRM_PrintOptions, False, False, True)

        BTN_Cancel.Text = "Cancel"
        BTN_LoadListFile.Enabled = True
        LBL_ListFile.Enabled = True
        BTN_Add.Text = "&Add Model Files..."
        ToolTip1.SetToolTip(BTN_Add, "Add models files to batch list")
        BTN_Add.Image = IMG_AddFiles.Image
        LBL_ItemsToRun.Text = "Model Files to &Run:"
        ' The model-file type disables the scenario-only features that follow.
        BatchRunTypeSelected = BatchRunTypeEnum.ProjectFileList

        ' Excel export is unavailable for model-file runs.
        FRM_ExcelExport.Enabled = False

        EnableMultiScenario()
        If EnableHPTFeatures Then Me.Width = 608
    End Sub
    Private Sub OPT_BatchRunType_AutoVariation_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_BatchRunType_AutoVariation.CheckedChanged
        '-------------------------------------------------------------------------------------------------------------
        If Not OPT_BatchRunType_AutoVariation.Checked Then Exit Sub
        ' Automatic variation reuses the scenario list controls, but export is disabled and the
        ' form is widened to show the valve settings.
        With Me
            BTN_SaveListFile.Enabled = False
            CommonControls.EnableControlsInContainer(Me, .FRM_PrintOptions, False, False, True)
            .BTN_Cancel.Text = "Cancel"
            ' As with the scenario option, the list is emptied only when switching away from a
            ' model-file run.
            If GlobalDeclarations.BatchRunTypeSelected = GlobalDeclarations.BatchRunTypeEnum.ProjectFileList Then
                With LST_Files
                    .BindStart()
                    .BindEnd()
                End With
            End If
            .BTN_ClearList.Enabled = False
            .BTN_Remove.Enabled = False
            .BTN_LoadListFile.Enabled = False
            .LBL_ListFile.Enabled = False
            .LBL_ListFile.Text = "Batch List File: "
            .BTN_Add.Text = "&Add Scenarios..."
            ToolTip1.SetToolTip(BTN_Add, "Add scenarios to batch list")
            .BTN_Add.Image = Me.IMG_AddScenario.Image
            .LBL_ItemsToRun.Text = "Scenarios to &Run:"
            ' The run type becomes AutomaticVariation. BTN_Start_Click uses it to gather and
            ' validate the valve settings.
            GlobalDeclarations.BatchRunTypeSelected = GlobalDeclarations.BatchRunTypeEnum.AutomaticVariation
            .FRM_ExcelExport.Enabled = False

            EnableMultiScenario()

            ' Start is enabled even with an empty list, because BTN_Start_Click reports an empty
            ' list itself.
            .BTN_Start.Enabled = True
            Me.Width = 1400

        End With
    End Sub

    '---------------------------------------------------------------------------------------------
    Private Sub CMB_ValveJctToVary_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_ValveJctToVary_1.SelectedIndexChanged
        '---------------------------------------------------------------------------------------------
        Dim VJIndex As Integer
        ' Only the first valve's combo triggers this handler. Picking a junction copies that
        ' junction's valve loss value into the full-open Cv field. Index 0 or below means no
        ' junction was matched, and the field is left as is.
        VJIndex = JctIndexFromTag(CMB_ValveJctToVary_1.RENVEVIAListSelectedValue)
        If VJIndex > 0 Then TXT_ValveCvFullOpen.Text = JctObj(VJIndex).JValve.LossValue(diaChangeEnum.diaInput)
    End Sub
    '==========================================================================================
    Public Sub Write_INI_AutoVaryParameters()
        '==========================================================================

        Dim i As Integer
        Dim InfileName As String
        Dim outfileName As String
        Dim outFile As Integer
        Dim Response As Object
        Dim NextLine As String
        Dim SearchString As String
        Dim InFile As Integer

        ' All file errors jump to UpdateError. That handler can create a missing INI file and
        ' retry, or report the failure and remove the temporary file.
        On Error GoTo UpdateError
        'create the file name with the INI extension and save the ID for later use
        InfileName = INI_FileName

        ' Output goes to a temporary file first. The INI file is replaced only after the whole
        ' file has been written.
        outfileName = FileIO_Mod.GetTempFileName(FilePathObj.pathtypeEnum.pathtypeINIFile)

        ' This section header marks where the auto-vary keys are written.
        SearchString = "[AutoVary Controls]"

        ' FreeFile is called after the first file is open, so the input file gets a different
        ' number.
        outFile = FreeFile()

        FileOpen(outFile, outfileName, OpenMode.Output)

        InFile = FreeFile()
        FileOpen(InFile, INI_FileName, OpenMode.Input, , OpenShare.Shared)

        NextLine = ""
        ' Lines are copied, trimmed, up to and including the section header. If the header is
        ' missing, the whole file is copied and the loop stops at end of file.
        Do Until NextLine = SearchString Or EOF(InFile)
            NextLine = LineInput(InFile)
            'Keep a copy of each entry
            NextLine = NextLine.Trim
            PrintLine(outFile, NextLine)
        Loop

        '---- Add Design Variation search criteria line if not already there
        If EOF(InFile) Then
            ' When the loop reached end of file, a blank line and the section header are appended
            ' before the keys.
            PrintLine(outFile, " ")
            PrintLine(outFile, SearchString)
        End If
        'write the search entries
        PrintLine(outFile, "AutoVaryValveJctTag=" & CInteger(CStr(AutoVaryValveJctTag(1))))
        PrintLine(outFile, "AutoVaryValveFullOpenCv=" & CDecimalWrite(AutoVaryValveFullOpenCv))
        PrintLine(outFile, "AutoVaryValveOpeningTime_ms=" & CDecimalWrite(AutoVaryValveOpeningTime_ms))
        PrintLine(outFile, "AutoVaryValveClosingTime_ms=" & CDecimalWrite(AutoVaryValveClosingTime_ms))
        PrintLine(outFile, "AutoVaryValveDutyCycle_pct=" & CDecimalWrite(AutoVaryValveDutyCycle_pct))
        PrintLine(outFile, "AutoVaryValveSearchMinTime_ms=" & CDecimalWrite(AutoVaryValveSearchMinTime_ms))
        PrintLine(outFile, "AutoVaryValveSearchMaxTime_ms=" & CDecimalWrite(AutoVaryValveSearchMaxTime_ms))
        PrintLine(outFile, "AutoVaryValveSearchIncrTime_ms=" & CDecimalWrite(AutoVaryValveSearchIncrTime_ms))
        ' Values with units are written as "value,units", for example
        ' "AutoVaryValveSteadyVolFlow=10,gpm".
        PrintLine(outFile, "AutoVaryValveSteadyVolFlow=" & CDecimalWrite(AutoVaryValveSteadyVolFlow) & "," & AutoVaryValveSteadyVolFlowUnits)
        PrintLine(outFile, "AutoVaryValveCdA=" & CDecimalWrite(AutoVaryValveCdA) & "," & AutoVaryValveCdAUnits)
        PrintLine(outFile, "AutoVaryValvePerformanceStartTime_sec=" & CDecimalWrite(AutoVaryValvePerformanceStartTime_sec))
        PrintLine(outFile, "NumAutoVaryValves=" & CInteger(CStr(NumAutoVaryValves)))
        ' Tag and phase keys are written only for valves within the selected count. For example,
        ' with 3 valves, keys 2 and 3 are written and 4 to 6 are omitted.
        If NumAutoVaryValves >= 2 Then
            PrintLine(outFile, "AutoVaryValveJctTag2=" & CInteger(CStr(AutoVaryValveJctTag(2))))
            PrintLine(outFile, "AutoVaryValvePhase2=" & CInteger(CStr(AutoVaryValvePhase(2))))
        End If
        If NumAutoVaryValves >= 3 Then
            PrintLine(outFile, "AutoVaryValveJctTag3=" & CInteger(CStr(AutoVaryValveJctTag(3))))
            PrintLine(outFile, "AutoVaryValvePhase3=" & CInteger(CStr(AutoVaryValvePhase(3))))
        End If
        If NumAutoVaryValves >= 4 Then
            PrintLine(outFile, "AutoVaryValveJctTag4=" & CInteger(CStr(AutoVaryValveJctTag(4))))
            PrintLine(outFile, "AutoVaryValvePhase4=" & CInteger(CStr(AutoVaryValvePhase(4))))
        End If
        If NumAutoVaryValves >= 5 Then
            PrintLine(outFile, "AutoVaryValveJctTag5=" & CInteger(CStr(AutoVaryValveJctTag(5))))
            PrintLine(outFile, "AutoVaryValvePhase5=" & CInteger(CStr(AutoVaryValvePhase(5))))
        End If
        If NumAutoVaryValves >= 6 Then
            PrintLine(outFile, "AutoVaryValveJctTag6=" & CInteger(CStr(AutoVaryValveJctTag(6))))
            PrintLine(outFile, "AutoVaryValvePhase6=" & CInteger(CStr(AutoVaryValvePhase(6))))
        End If
        PrintLine(outFile, "AutoVaryIncludeMomemtum=" & CBooleanWrite(CStr(AutoVaryIncludeMomemtum)))
        PrintLine(outFile, "AutoVaryIncludeFriction=" & CBooleanWrite(CStr(AutoVaryIncludeFriction)))
        ' A blank line separates the new section from whatever follows.
        PrintLine(outFile, " ")

        '---- Skip over old auto-vary parameters if they exist ----------
        NextLine = "" '--> need to set it to something to keep program from crashing
        ' The old section's lines are skipped up to the next line starting with "[". The
        ' empty-string test keeps Substring from failing on blank lines.
        Do Until (Not String.IsNullOrEmpty(NextLine) AndAlso NextLine.Substring(0, 1) = "[") Or EOF(InFile)
            NextLine = LineInput(InFile)
        Loop

        ' If another section was found, its header is written and every remaining line is copied
        ' trimmed.
        If Not EOF(InFile) Then
            PrintLine(outFile, NextLine)

            NextLine = ""
            Do Until EOF(InFile)
                NextLine = LineInput(InFile)

                'Keep a copy of each entry
                NextLine = NextLine.Trim
                PrintLine(outFile, NextLine)
            Loop
        End If

        ' Both files are closed before copying, so the temporary file is complete and the INI file
        ' is not held open.
        FileClose(outFile)

        FileClose(InFile)

        ' The temporary file overwrites the INI file and is then deleted, and a backup of the INI
        ' file is made.
        FileCopy(outfileName, INI_FileName)
        Kill(outfileName)

        BackupFile(FilePathObj.pathtypeEnum.pathtypeINIFile)


        Exit Sub

UpdateError:
        ' The input file is closed first so that it can be reopened below.
        FileClose(InFile)
        ' For error number 53, an empty file is created at the INI path, and Resume retries the
        ' statement that failed.
        If Err.Number = 53 Then
            FileOpen(InFile, INI_FileName, OpenMode.Output)
            FileClose(InFile)
            Resume
        End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        ' For any other error, the cursor is reset, a message is shown and both files are closed.
        ' The temporary file is deleted if it exists, and the INI file is left as it was.
        Response = ShowMessage("Error updating initialization file. User updates not made.")
        FileClose(outFile)
        FileClose(InFile)
        If FileExists(outfileName) Then Kill(outfileName)

    End Sub

    Private Sub CMB_NumberOfValves_Click(sender As Object, e As EventArgs) Handles CMB_NumberOfValves.Click

    End Sub

    '-------------------------------------------------------------------------------------------------------
    Private Sub CMB_NumberOfValves_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_NumberOfValves.SelectedIndexChanged
        '-------------------------------------------------------------------------------------------------------
        Dim ValveCount, ValveLoop As Integer
        ' The selected valve count decides which valve rows are enabled. Rows 1 to the count are
        ' enabled and the rest are disabled, for example rows 1 to 3 for a count of 3.
        ValveCount = CMB_NumberOfValves.RENVEVIAListSelectedValue
        For ValveLoop = 1 To 6
            ' The labels and junction combos use list index N for valve N, relying on the padding
            ' added in Load.
            LBL_ValveNumber(ValveLoop).Enabled = (ValveLoop <= ValveCount)
            CommonControls.EnableComboBox(CMB_ValveJctToVary(ValveLoop), ValveLoop <= ValveCount, True)
            If ValveLoop >= 2 Then
                ' Valve 1 has no phase combo, so phase combos are toggled only from valve 2.
                CommonControls.EnableComboBox(CMB_PhaseFromValve1(ValveLoop), ValveLoop <= ValveCount, True)
            End If

        Next ValveLoop
    End Sub

    '-------------------------------------------------------------------------------------------------------------
    Private Sub OPT_ExcelExportSeparateSheets_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_ExcelExportSeparateSheets.CheckedChanged
        '-------------------------------------------------------------------------------------------------------------
        If Not OPT_ExcelExportSeparateSheets.Checked Then Exit Sub
        ' The note is shown only when this option becomes checked. The workbook option replaces it
        ' with its own text.
        LBL_ExcelMemoryNote.Text = "Maximum Excel Sheets are dependent on memory available."
        LBL_ExcelMemoryNote.Visible = True
    End Sub

    '----------------------------------------------------------------------------------------------------------------
    Private Sub OPT_ExcelExportSeparateWorkbooks_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_ExcelExportSeparateWorkbooks.CheckedChanged
        '----------------------------------------------------------------------------------------------------------------
        If Not OPT_ExcelExportSeparateWorkbooks.Checked Then Exit Sub
        ' The note shows the workbook naming pattern. For example, for a project named "Loop" it
        ' shows "Loop_1.xlsx, Loop_2.xlsx, etc.".
        LBL_ExcelMemoryNote.Text = "Example: " & GlobalDeclarations.ProjectName & "_1.xlsx, " &
            GlobalDeclarations.ProjectName & "_2.xlsx, etc."
        LBL_ExcelMemoryNote.Visible = True
    End Sub

    '---------------------------------------------------------------------------------------
    Private Sub FRM_ExcelExport_CheckedChanged() Handles FRM_ExcelExport.CheckedChanged
        '---------------------------------------------------------------------------------------
        If FRM_ExcelExport.AFTChecked Then
            ' Checking export with neither option chosen defaults to separate sheets. That
            ' triggers the sheets handler, which sets the note text.
            If Not OPT_ExcelExportSeparateSheets.Checked And Not OPT_ExcelExportSeparateWorkbooks.Checked Then
                OPT_ExcelExportSeparateSheets.Checked = True
            End If
            LBL_ExcelMemoryNote.Visible = True
        Else
            LBL_ExcelMemoryNote.Visible = False
        End If

    End Sub

    Private Sub BTN_MoveUp_Click(sender As Object, e As EventArgs) Handles BTN_MoveUp.Click
        '---------------------------------------------------------------------------------------------------
        'Moves the selected entry up the list
        '---------------------------------------------------------------------------------------------------

        With LST_Files
            'validate selected index
            If .SelectedIndices.Count <> 1 Then Exit Sub
            ' The top entry cannot move up, so the handler returns without changes.
            If LST_Files.SelectedIndices.Contains(0) Then Exit Sub
            ' The item and its index are captured before removal, because removing it changes the
            ' selection.
            Dim ForceSet As AFTListItem = CType(.SelectedItem(), AFTListItem)
            Dim index As Integer = .SelectedIndex

            ' For example, if the entry at index 3 is selected, it is removed and reinserted at 2,
            ' and the selection moves to 2.
            .RENVEVIAList.RemoveAt(.SelectedIndex)
            .RENVEVIAList.Insert(index - 1, ForceSet)
            ' BindEnd refreshes the displayed list after the underlying list is changed.
            .BindEnd()

            .SelectedIndices.Clear()
            ' Reselecting the moved entry lets repeated clicks keep moving it.
            ' SelectedIndexChanged then updates the move buttons for its new position.
            .SelectedIndex = index - 1
        End With

    End Sub

    Private Sub BTN_MoveDown_Click(sender As Object, e As EventArgs) Handles BTN_MoveDown.Click
        '---------------------------------------------------------------------------------------------------
        'Moves the selected entry down the list
        '---------------------------------------------------------------------------------------------------

        With LST_Files
            'validate selected index
            If .SelectedIndices.Count <> 1 Then Exit Sub
            ' The bottom entry cannot move down, so the handler returns without changes.
            If LST_Files.SelectedIndices.Contains(.Items.Count - 1) Then Exit Sub

            'move the entries
            Dim ForceSet As AFTListItem = CType(.SelectedItem(), AFTListItem)
            Dim index As Integer = .SelectedIndex

            ' For example, if the entry at index 1 is selected, it is removed and reinserted at 2,
            ' and the selection follows it to 2.
            .RENVEVIAList.RemoveAt(.SelectedIndex)
            .RENVEVIAList.Insert(index + 1, ForceSet)
            .BindEnd()

            .SelectedIndices.Clear()
            ' The moved entry is reselected at its new index, so SelectedIndexChanged recalculates
            ' which move buttons are enabled.
            .SelectedIndex = index + 1
        End With
    End Sub

    Private Sub CHK_ExportForces_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_ExportForces.CheckedChanged
        '---------------------------------------------------------------------------------------
    End Sub

End Class
