' Implements the global pipe-edit dialog: loading fills the pipe list and picks a starting mode
' from the current selection. Apply checks that at least one pipe and one grid parameter are
' checked, backs up the pipes once, copies the checked grid values into each checked pipe through
' Change_Pipe_Data and refreshes the map layers. OK keeps the changes by releasing the backup and
' refreshing model status, views and layers. Cancel restores the backup if anything was applied.
' ChangesMade links the first Apply's backup to Cancel's restore and OK's release; in EXE_Mode,
' runtime errors are skipped with On Error Resume Next.
Option Compare Text

Partial Friend Class GlobalEdit_Pipe_Form
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    ''' <summary>
    ''' Filled by LoadExistingPipes during load; when exactly one pipe is selected at load, that
    ''' pipe's number-and-name entry is selected here.
    ''' </summary>
    Public WithEvents CMB_ExistingPipes As RENVEVIAComboBox
    Public WithEvents OPT_PipeTypes_Existing As System.Windows.Forms.RadioButton
    Public WithEvents OPT_PipeTypes_New As System.Windows.Forms.RadioButton
    Public WithEvents LBL_ExistingInfo As System.Windows.Forms.Label
    Public WithEvents LBL_GridHidden_Existing As System.Windows.Forms.Label
#End Region

    Private Sub FrmClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Any exception from DisposeControls is swallowed so it cannot stop the form from closing.
        Try
            'Destroy all objects.
            Call DisposeControls(Me)

        Catch excep As Exception

        End Try

    End Sub

    Private Sub BTN_ApplyChanges_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ApplyChanges.Click
        ' In EXE_Mode a failing statement is skipped and execution continues with the next one.
        If EXE_Mode Then On Error Resume Next

        Dim ErrString As String = ""
        Dim AtLeastOneParameterIsChecked As Boolean = False

        ' The parameter check runs only when at least one pipe is checked, so at most one of the
        ' two messages is built.
        If LST_Pipes.CheckedItems.Count = 0 Then
            ErrString = "No pipes are selected. First select at least one pipe before making changes."
        Else
            If Not AtLeastOneParameterIsChecked Then
                Dim i As Integer
                With Me.GRD_SpecificPipeChanges
                    i = 0
                    ' Scans column 1 of each grid row and stops at the first checked one; for
                    ' example, with rows 0 to 9 and row 3 checked, the loop ends with i equal to
                    ' 4.
                    Do While Not AtLeastOneParameterIsChecked And i <= .Rows - 1
                        If .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, i, 1, i, 1) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked Then
                            AtLeastOneParameterIsChecked = True
                        End If
                        i = i + 1
                    Loop
                    If Not AtLeastOneParameterIsChecked Then ErrString = "No parameters are selected. First select at least one parameter before making changes."
                End With
            End If
        End If

        ' Any validation message is shown and the sub exits before a backup is taken or any pipe
        ' is touched.
        If Not String.IsNullOrEmpty(ErrString) Then
            ErrString = ErrString & " No changes were made."
            ShowMessage(ErrString, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, System.Windows.Forms.MessageBoxDefaultButton.Button1, Nothing, 0)
            Exit Sub
        End If

        ' The backup is taken only on the first Apply, so later Applies keep the first snapshot
        ' and Cancel returns the pipes to their state before any Apply.
        If ChangesMade = False Then
            ChangesMade = True
            ObjectBackup.SaveObjects(backupEnum.backupPipes)
        End If

        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
        ' Pipe data is changed before the layers are reapplied so that the layers reflect the new
        ' parameters.
        Call Change_Pipe_Data()
        'Apply map layers now that pipe parameters may have changed
        Call ApplyPipeAndJunctionLayers()
        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default

        FLY_ChangesApplied.ShowPopup()
        Directions_SetupForNextStep(5)

        ' OK is enabled at this point, once an Apply has gone through.
        BTN_OK.Enabled = True
    End Sub

    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
        If EXE_Mode Then On Error Resume Next

        If ChangesMade Then 'The user may have clicked Cancel after clicking Apply, which can be dangerous.
            Dim Response As System.Windows.Forms.DialogResult = ShowMessage("Are you sure you want to cancel all global changes to pipes?", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, System.Windows.Forms.MessageBoxDefaultButton.Button2, Nothing, 0)
            ' Resetting DialogResult to None keeps the form open and leaves the applied changes in
            ' place.
            If Response = System.Windows.Forms.DialogResult.No Then
                Me.DialogResult = Windows.Forms.DialogResult.None
                Exit Sub
            Else
                ' Returns the pipes to the snapshot taken on the first Apply.
                ObjectBackup.RestoreObjects(backupEnum.backupPipes)
            End If
        End If


        ' Slot 0 of PipeObj, which Change_Pipe_Data and the grid edit handler use, is cleared only
        ' when MaxPipeIndex is at least 1.
        If MaxPipeIndex >= 1 Then PipeObj(0) = Nothing
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

        Me.Close()
    End Sub

    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
        HelpSource.HelpLinks(HelpSource.HelpEnum.Global_Pipe_Editing).OpenHelpFile()
    End Sub

    Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click
        If EXE_Mode Then On Error Resume Next

        Dim ErrorExists As Boolean

        'Clear the output window
        Call ClearOutputWindows(False, True, True, ErrorExists, False)
        ' If clearing the output windows reports an error, nothing is committed: the backup is
        ' kept and the form stays open.
        If ErrorExists Then Exit Sub

        ' Marks the model as changed while keeping the existing output.
        ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput
        If FORMMenus.tb_View_ShowObjectStatus.Pressed Then

            AutoConnectAll(True, False)
        End If

        SetModelStatus(False, False, True)
        Call UpdateWorkspaceLabels(0)

        ' Drops the pipe backup; after this point the changes can no longer be restored from it.
        ObjectBackup.ReleaseObjects(backupEnum.backupPipes)
        FORMWorkspace.UndefinedObjectsForm1.LoadListBoxes() 'Show how many objects left to be defined.

        If MaxPipeIndex >= 1 Then PipeObj(0) = Nothing
        'Update input grid
        If FORMMDI.PrimaryWindowActive = PrimaryWindowEnum.MODEL_DATA_WINDOW Then
            FORMInput.RefreshForm()
        End If
        Call ApplyScenarioComparisonLayer()
        Call ApplyDesignAlertLayer()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Walks the list entries, and for each checked entry it takes the list item's Value as the
    ''' PipeObj index and copies the checked grid parameters into that pipe, with PipeObj(0) passed
    ''' as the source. Error strings from every pipe are collected into one 1-based ErrorArray.
    ''' </summary>
    Private Sub Change_Pipe_Data()
        Dim LoopP, NewP As Integer
        Dim SaveCursor As System.Windows.Forms.Cursor
        Dim ErrorArray(1) As String

        SaveCursor = System.Windows.Forms.Cursor.Current

        Dim ErrorCount As Integer = 0
        Dim PipeIsDefined, ParameterCopied As Boolean
        Dim LocErrorCount As Integer
        Dim FirstErrorSubScript As Integer = 1
        For LoopP = 0 To LST_Pipes.RENVEVIAList.Count - 1
            If LST_Pipes.GetItemChecked(LoopP) Then
                NewP = LST_Pipes.RENVEVIAList(LoopP).Value

                ParameterCopied = PipeObj(NewP).CopyDataFromGrid(PipeObj(0), Me.GRD_SpecificPipeChanges)
                If ParameterCopied Then
                    ErrorCount = ErrorCount + PipeObj(NewP).GetNumErrorArray
                    ' Example: a first pipe with 2 errors sets ErrorCount to 2 and fills slots 1
                    ' and 2, so FirstErrorSubScript becomes 3; a second pipe with 1 error fills
                    ' slot 3 from its GetErrorArray(1). Slot 0 is never filled.
                    ReDim Preserve ErrorArray(ErrorCount)
                    For LocErrorCount = FirstErrorSubScript To ErrorCount
                        ErrorArray(LocErrorCount) = PipeObj(NewP).GetErrorArray(LocErrorCount - (FirstErrorSubScript - 1))
                    Next LocErrorCount
                    FirstErrorSubScript = ErrorCount + 1

                End If
                ' These updates run for every checked pipe, whether or not CopyDataFromGrid
                ' returned True.
                PipeObj(NewP).UpdateHTResistanceOrder()
                PipeObj(NewP).ScenarioName = ScenarioMgr.CurrentPathName

                PipeIsDefined = PipeObj(NewP).IsPipeDefined(False, False)
                ' Only pipes that are not selected have their views invalidated and their color
                ' reset.
                If Not PipeObj(NewP).Selected Then
                    PipeObj(NewP).GoPipe.InvalidateViewsResetColor()
                End If
            End If
        Next LoopP
        'For all rearranged pipes (for which data was copied), reapply their layer parameters

        Workspace_Layers_Module.LayerApplySelectedTextParameters(ComponentData.objtypesEnum.objtypePipe, -1)

        ' Model-defined status is recomputed once, after all pipes have been updated.
        SetModelDefinedStatus(0, True)

        If ErrorCount > 0 Then
            Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            ' Duplicate messages are removed before the error list is shown in a modal dialog.
            RemDupsInStrArray(ErrorArray, ErrorCount, True)
            Dim GEInfoForm As New General_Info_Form
            With GEInfoForm
                If .HelpTopic = HelpSource.HelpEnum.None Then .HelpTopic = HelpSource.HelpEnum.Global_Pipe_Editing
                .Text = "Pipe Data Change Errors"
                .LBL_Header.Text = "List of Problem Pipes:"
                .ShowDataWithArray(0, 0, ErrorArray, ErrorCount, True, True)
            End With
            GEInfoForm.ShowDialog(Me)
        End If
        ' Restores the cursor that was current on entry, which is the wait cursor when called from
        ' Apply.
        Windows.Forms.Cursor.Current = SaveCursor
    End Sub

    Private Sub GlobalPipeForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        'Check for CTRL K
        If eventArgs.Modifiers = Keys.Control And eventArgs.KeyCode = Keys.K Then
            'Change to F1 key for help
        ElseIf KeyCode = System.Windows.Forms.Keys.F1 Then
            ' F1 opens help just as a click on the Help button would.
            BTN_Help_Click(BTN_Help, New System.EventArgs())
            KeyCode = 0
        End If
    End Sub


    Private Sub GlobalPipeForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Enter triggers OK only when the preference for closing forms with Enter is on.
        If GeneralPref.EnterToCloseForm Then
            Me.AcceptButton = BTN_OK
        Else
            Me.AcceptButton = Nothing
        End If

        LoadFlag = True 'Stop reprocessing of mouse selection events
        'Set up error routine.
        If EXE_Mode Then On Error Resume Next

        SetFonts(Me)
        AddOrRemoveControlBox(Me, False)

        Me.ForeColor = System.Drawing.SystemColors.WindowText

        ChangesMade = False

        MakeNumberImageLists()
        LoadExistingPipes()
        LoadPipesIntoList(LST_Pipes, True, False, False, Pipe_Mod.pipeListLoadType.All, -1)
        ' The parameter selection controls and the change grid start out hidden.
        OPT_ShowGEParams_All.Visible = False
        OPT_ShowGEParams_Selected.Visible = False
        OPT_ShowGEParams_CollapseAll.Visible = False
        BTN_SelectData_All.Visible = False
        BTN_SelectData_None.Visible = False
        BTN_SelectData_Invert.Visible = False
        LBL_Parameters.Visible = False
        GRD_SpecificPipeChanges.Visible = False

        Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        OPT_DisplayPipes_All.Checked = True
        OPT_ShowGEParams_All.Checked = True

        ' With exactly one pipe selected, the dialog starts in existing-pipe mode with that pipe
        ' preselected and the directions jump to step 3; otherwise it starts in new-pipe mode at
        ' step 2.
        If SelectedObjs.NumSelectedPipes() = 1 Then
            OPT_PipeTypes_Existing.Checked = True
            ' LoadFlag is cleared only around this call so the combo selection is not blocked by
            ' the load guard, and it is then set again.
            LoadFlag = False
            CMB_ExistingPipes.RENVEVIAListSetSelectedItem(PipeObj(SelectedObjs.GetSelectedPipe(1)).NumberAndName(False, 1, False), True)
            LoadFlag = True
            'Skip the directions since there are no steps involved if the user selects a single pipe first
            Directions_SetupForNextStep(3)
        Else
            OPT_PipeTypes_New.Checked = True
            Directions_SetupForNextStep(2)
        End If

        'Turn off possible command cancel at least to exit normally.
        LoadFlag = False
    End Sub

    Private Sub GRD_SpecificPipeChanges_AfterEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_SpecificPipeChanges.AfterEdit
        Dim RowToMark As Integer

        ' Clears the stored focus cell positions once any edit finishes.
        ColOnFocusGEHT = 0
        RowOnFocusGEHT = 0

        With GRD_SpecificPipeChanges
            RowToMark = eventArgs.Row
            ' Rows below 0 are ignored.
            If RowToMark >= 0 Then
                If .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, RowToMark, eventArgs.Col, RowToMark, eventArgs.Col) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked Then
                    Dim ListOfAffectedRows As List(Of Integer)
                    'check to see if this row is associated with other rows that may also be changed
                    'If a change is being made for an elevation insure that the custom elevations are also set
                    ListOfAffectedRows = PipeObj(0).GetGridRowsOfDependentPipeProperties(GRD_SpecificPipeChanges, CInt(.RowData(RowToMark)))
                    Dim AffectedRow As Integer
                    For Each AffectedRow In ListOfAffectedRows
                        .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, AffectedRow, eventArgs.Col, AffectedRow, eventArgs.Col) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked
                    Next
                End If
            End If
        End With
    End Sub

End Class
