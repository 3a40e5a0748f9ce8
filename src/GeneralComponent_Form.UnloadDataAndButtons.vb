' Runs the closing, editing and navigation work of a general-component junction window, where
' edits collect in FormJctObj and reach the stored junction in JctObj(CurrentJctIndex) only
' through UnloadJctData. UnloadJctData checks a changed tag number, records undo and save state,
' copies the form object into the stored junction, then updates elevation memory, raw data file
' references and the current scenario; the OK and Jump buttons both depend on its result. Slot 0
' of JctObj serves as a scratch junction for the cost and copy dialogs, which edit a copy that is
' written back to FormJctObj only on acceptance. LoadFlag is set around programmatic reloads so
' control change handlers ignore them.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.IO
Imports Northwoods.Go
Imports DevExpress.XtraSpreadsheet.Model
Partial Friend Class GeneralComponent_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm, Junction_Mod.iSpecWinOptimization, Junction_Mod.iSpecWinCurveData

#Region "iCommonJunctionForm"

    ''' <summary>
    ''' Returns True only after the form's data has been copied into JctObj(CurrentJctIndex); each
    ''' early exit returns False before that copy happens, and BTN_OK_Click and BTN_Jump_Click keep
    ''' the window open in that case.
    ''' </summary>
    Private Function UnloadJctData() As Boolean
        'DESCRIPTION:   Code must follow Alert_Form code to transfer data to the JunctionCommon
        '               object.  This procedure is called when the window is closed by
        '               clicking on the OK or Cancel button or clicking on a new component,
        '               loading the optimal component, or with the close control-box on the form.

        Dim DirName As String
        ' One flag per parent junction, handed to UpdateScenarioJct when the scenario has to be
        ' refreshed below.
        Dim UpdateSceneJct(ScenarioMgr.NumParentJcts) As Boolean
        Dim UpdateArrangementForRePaint As Boolean

        ' Cleared only when the tag number of an existing junction changes, which skips the later
        ' property-change and save-state check.
        UpdateArrangementForRePaint = True
        UnloadJctData = False
        ' In EXE_Mode errors are skipped and execution continues at the next statement, so a
        ' failing step does not stop the unload.
        If EXE_Mode Then
            On Error Resume Next
        End If

        'Make sure that another Junction Tag number is used - don't duplicate a number.
        If DataOnCloseOK = 0 Then
            ' A zero DataOnCloseOK ends the unload with False and nothing transferred.
            Exit Function
        End If

        If FormUsage = specwinUsageEnum.specwinUsageNormal Then
            ' The typed tag is compared only in normal usage, and the duplicate check runs only
            ' for a junction that already exists in the workspace.
            If CInteger(cTXT_JctNumber.Text, False) <> FormJctObj.number Then
                If cCurrentJctIndex > 0 Then
                    UpdateArrangementForRePaint = False 'won't touch any of the spec window info
                    'see if form's current junction tag is already in use by another parent junction
                    SuppressClearOutput = False
                    ' If UserCancelCheck returns True the close is abandoned and the model's saved
                    ' state is restored from ModelSavedFlag.
                    If UserCancelCheck(False, False) = True Then
                        SuppressClearOutput = True
                        ModelSavedStateAfterClose = ModelSavedFlag
                        Exit Function
                    Else
                        'indicates a change has been made
                        ModelSavedStateAfterClose = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired
                    End If
                End If
            End If
        End If

        ' Must run before the save-state check below, because that check compares FormJctObj
        ' against the build strings captured when the form opened.
        Transfer_GenComp_Data(True) 'transfer form's data to the form's junction objects

        'check for undo/redo must be done before the data gets transfered to the saved JctObj
        If FormUsage = specwinUsageEnum.specwinUsageNormal And UpdateArrangementForRePaint = True Then
            ' A return of -999 aborts the unload and keeps the previous saved state.
            ModelSavedStateAfterClose = FormJctObj.GetSaveStateAndCheckForClearOutput_JunctionPropertyChanges(OutputDependentBuildStringUponEntry, FullBuildStringUponFormEntry)
            If ModelSavedStateAfterClose = -999 Then
                ModelSavedStateAfterClose = ModelSavedFlag
                Exit Function
            End If
        End If

        ' The graphics are marked for redraw only when the icon size changed and the junction is
        ' selected.
        If FormJctObj.ImageSize <> JctObj(CurrentJctIndex).ImageSize And JctObj(CurrentJctIndex).Selected = True Then
            GraphicsChange = True
        End If

        ' A tag change is recorded as its own finalized undo set, with the old number first and
        ' the new number second.
        If FormJctObj.number <> CInteger(cTXT_JctNumber.Text, False) Then
            'add to undo/redo list
            UndoRedoManager.AddAction_JctTagChanged(FormJctObj.number, CInteger(cTXT_JctNumber.Text, False))
            UndoRedoManager.FinalizeUndoSet(False)
        End If

        With JctObj(CurrentJctIndex)


            ' The old raw data file name is kept before CopyMeFrom overwrites it, so the removal
            ' check and ChangeRawDataRefsOnDataSetChange below still see the previous file.
            DirName = .RawDataFileName

            ' The old file's reference is dropped only when the name changed and the old name was
            ' not empty.
            If .RawDataFileName <> FormJctObj.RawDataFileName And Not (EmptyString(.RawDataFileName)) Then
                'remove reference to old raw data file
                RawDataManager.RemoveRawDataReference(.RawDataFileName, .number, ScenarioMgr.CurrentNumber)
            End If

            ' Mode 2 of CopyMeFrom writes the edited form object into the stored workspace
            ' junction.
            .CopyMeFrom(FormJctObj, 2)
        End With

        ' DoFinalJctSpecXfer runs only for the two normal usage modes.
        If FormUsage = specwinUsageEnum.specwinUsageNormal Or FormUsage = specwinUsageEnum.specwinUsageNormalNoJump Then
            DoFinalJctSpecXfer(Me, CurrentJctIndex)
        End If

        With JctObj(CurrentJctIndex)
            ' When ElevationSpecified is 2, this junction's elevation and units become the
            ' remembered last values.
            If ParameterData.ElevationSpecified = 2 Then
                ParameterData.LastElevation = .Elevation
                ParameterData.LastElevationUnits = .ElevationUnits
            End If
        End With

        ' Example: the old name was a file and the new name is empty, so TempRawDataOverwrite
        ' becomes 4, which triggers the scenario and reference update below.
        If EmptyString(JctObj(CurrentJctIndex).RawDataFileName) And Not EmptyString(DirName) Then
            'raw data file for object got removed
            TempRawDataOverwrite = 4
        End If

        'ADD (MOSTLY) PARENT AND CHILD SCENARIO DATA TO INTERACT WITH CHANGES ON FORM
        If TempRawDataOverwrite = 1 Or TempRawDataOverwrite = 4 Then
            ' The scenario and raw data references are updated only when TempRawDataOverwrite is 1
            ' or 4.
            With ScenarioMgr
                .Scenario(.CurrentNumber).UpdateScenarioJct(CurrentJctIndex, UpdateSceneJct, False)
            End With
            With JctObj(CurrentJctIndex)
                RawDataManager.ChangeRawDataRefsOnDataSetChange(.number, 1, DirName, .RawDataFileName)
            End With
        End If

        UnloadJctData = True

    End Function

#End Region

#Region "iSpecWinOptimization Implementation"
    Private Sub BTN_SizingSummary_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SizingSummary.Click
        Dim SizingFrm As New CostSummary_Form
        SizingFrm.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' The add-time item is hidden and the edit menu is dropped just below the button, using the
    ''' button's height as the vertical offset.
    ''' </summary>
    Private Sub BTN_EditLossGrid_Click(ByVal Sender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_EditLossGrid.Click
        mAddTime.Visible = False
        mEditGrid.Show(Sender, 0, CType(Sender, System.Windows.Forms.Button).Height)
    End Sub

    Private Sub mEditGrid_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mEditGrid.ItemClicked
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        mEditGrid.Hide()
        ' The clicked item is matched by its control name against each menu item.
        Select Case e.ClickedItem.Name
            Case mPaste.Name
                SpecWindowPasteMultipliers(GRD_LossMultiplier, False)
            Case mClear.Name
                ' After clearing, the headers are rebuilt with a "K" label when the constant-K
                ' option is checked, then the grid is resized.
                GRD_LossMultiplier.Clear()
                If OPT_Loss_KConstant.Checked Then
                    SpecWindowLoadMultiplierHeaders(Me, True, "K", True, False, False, 0)
                Else
                    SpecWindowLoadMultiplierHeaders(Me, False, "", True, False, False, 0)
                End If
                SizeGridGeneric(GRD_LossMultiplier, 10, 0, False, False)
            Case mImport.Name
                SpecWindowImportMultipliers(GRD_LossMultiplier, 0, False)
            Case mCopy.Name
                SpecWindowCopyMultipliers(GRD_LossMultiplier, False, False)
            Case mChangeMaxDataPoints.Name
                ChangeMaxAllowedDataPoints(GRD_LossMultiplier, Me)
        End Select
    End Sub

    Private Sub BTN_GetNominalID_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_GetNominalID.Click
        GetNominalID(Me)
    End Sub

    Private Sub BTN_ScaleMultiplier_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ScaleMultiplier.Click
        SpecWindowMultiplierScale(GRD_LossMultiplier, "diameter", 2, 3)
    End Sub

    ''' <summary>
    ''' Modal cost dialog that works on JctObj(0): for an existing junction the slot is rebuilt from
    ''' FormJctObj with copy mode 9, and only an OK result copies the slot back and refreshes the
    ''' cost list.
    ''' </summary>
    Private Sub BTN_SetJctCost_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SetJctCost.Click
        Dim dlg As DialogResult
        Dim CostFrm As CostApplicationMgr_Form

        If CurrentJctIndex > 0 Then
            JctObj(0) = Nothing
            JctObj(0) = New JunctionCommon
            JctObj(0).InitializeJctType(FormJctObj.JctType)
            JctObj(0).CopyMeFrom(FormJctObj, 9)
        End If

        CostFrm = New CostApplicationMgr_Form
        ' Index 0 points the cost dialog at the scratch slot, not at the workspace junction.
        CostFrm.SetupForm(objtypesEnum.objtypeJct, 0)
        dlg = CostFrm.ShowDialog(Me)

        If dlg = DialogResult.OK Then
            FormJctObj.CopyMeFrom(JctObj(0), 9)
            FillJctCostInfo(LST_CostsInfo, FormJctObj)
        End If
        CostFrm.Dispose()
    End Sub

    ''' <summary>
    ''' Resetting both focus values lets the next BeforeEdit start a new edit.
    ''' </summary>
    Private Sub GRD_LossMultiplier_AfterEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_LossMultiplier.AfterEdit
        RowOnFocus = 0
        ColOnFocus = 0
    End Sub

    ''' <summary>
    ''' Both focus values being zero acts as a guard. Example: editing cell (2,3) stores row 2 and
    ''' column 3, so a BeforeEdit raised again by EditCell finds nonzero values and does nothing
    ''' until AfterEdit resets them.
    ''' </summary>
    Private Sub GRD_LossMultiplier_BeforeEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_LossMultiplier.BeforeEdit
        If ColOnFocus = 0 And RowOnFocus = 0 Then
            ColOnFocus = eventArgs.Col
            RowOnFocus = eventArgs.Row
            GRD_LossMultiplier.EditCell()
        End If
    End Sub

    Private Sub GRD_LossMultiplier_KeyDownEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles GRD_LossMultiplier.KeyDownEdit
        ' Ctrl+V while editing moves focus to the edit button first so the cell editor closes and
        ' the focus values reset, then pastes the clipboard block into the grid.
        If eventArgs.Modifiers = System.Windows.Forms.Keys.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.V Then 'paste the multipliers
            BTN_EditLossGrid.Focus() 'this sets the focus to the button, so the row on focus value will go to zero.
            SpecWindowPasteMultipliers(GRD_LossMultiplier, False)
        End If
    End Sub

    ''' <summary>
    ''' Empty text is accepted, non-numeric text is rejected with a message, and numeric text is
    ''' range-checked per column; CheckParameterMagnitude reports failure through Cancel.
    ''' </summary>
    Private Sub GRD_LossMultiplier_ValidateEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.ValidateEditEventArgs)
        Dim Cancel As Boolean
        Dim ErrMsg As String
        With GRD_LossMultiplier
            If Not String.IsNullOrEmpty(.EditText) Then
                Dim num As Single
                If Not Single.TryParse(.EditText, num) Then
                    ErrMsg = "Only real numbers are allowed. Please enter a new value."
                    ShowMessage(ErrMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                    eventArgs.Cancel = True
                    Exit Sub
                Else
                    Cancel = False
                    TXT_Check.Text = .EditText
                    ' Columns 2 and 4 are checked as multipliers; columns 3 and 5 use their row-0
                    ' header text as the parameter name, and column 3 is checked only when the
                    ' constant-K option is on.
                    Select Case eventArgs.Col
                        Case 1 'Diameter
                            CheckParameterMagnitude(TXT_Check, "Diameter", 0, 0, 0, 2, Cancel, False, True, "")
                        Case 2 'used to be elevation...now ki is first of K variables
                            CheckParameterMagnitude(TXT_Check, "Multiplier", 0, 0, 0, 2, Cancel, False, True, "")
                        Case 3 'first K value (or S)
                            If OPT_Loss_KConstant.Checked Then
                                CheckParameterMagnitude(TXT_Check, .TextMatrix(0, 3), 0, 0, 0, 2, Cancel, False, True, "")
                            End If

                        Case 4 'used to be equivalent pipe diameter
                            CheckParameterMagnitude(TXT_Check, "Multiplier", 0, 0, 0, 2, Cancel, False, True, "")
                        Case 5 'used to be length, now 2nd K value
                            CheckParameterMagnitude(TXT_Check, .TextMatrix(0, 5), 0, 1, 0, 2, Cancel, False, True, "")
                    End Select
                    If Cancel Then
                        eventArgs.Cancel = True
                        Exit Sub
                    End If
                End If
            End If
            ' Reached only for empty text or a value that passed its column check.
            eventArgs.Cancel = False
        End With
    End Sub

    Private Sub LST_Undefined_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_Undefined.SelectedIndexChanged
        With LST_Undefined
            ' Any selection is cleared at once, so this list only displays its items and cannot be
            ' selected.
            If .RENVEVIAList.Count > 0 Then
                .SelectedIndex = -1
            End If
        End With
    End Sub

    Private Sub LST_Constraints_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_Constraints.SelectedIndexChanged
        ' The pair of numbers passed depends on the cost option: -1,0 for do-not-include, 0,1 for
        ' cost report only, 1,2 for all, together with the number of selected constraints.
        If OPT_IncludeCost_DoNotInclude.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If
    End Sub

#End Region

#Region "EVENT PROCEDURES TO KEEP TRACK OF DATA CHANGES AND ACTIONS TO TAKE AS A RESULT OF DATA CHANGES"

    ''' <summary>
    ''' The optional-data tab shows image 4 when the design factor text is anything other than
    ''' exactly "1" (for example "1.0") or when the closed special condition is checked.
    ''' </summary>
    Private Sub CheckOptionalDataOnTab()
        With TAB_Optional
            .Text = TAB_Optional.Text.Trim

            If TXT_DesignFactorJct.Text <> "1" Or OPT_SpecialCondition_Closed.Checked = True Then
                .ImageIndex = 4
            Else
                .ImageIndex = -1
            End If
        End With
    End Sub

    Private Sub TAB_Specs_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TAB_Specs.SelectedPageChanged
        ' The status list is refreshed only when the last tab page is selected.
        If TAB_Specs.SelectedIndex = TAB_Specs.TabPages.Count - 1 Then
            UpdateStatusList()
        End If
        CheckOptionalDataOnTab()
        CheckDesignAlertsOnTab()
    End Sub

    Private Sub TXT_MaxAxisValue_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_MaxAxisValue.TextChanged
        ' The axis maximum is stored at once, but the graph is redrawn only when the update
        ' button, enabled here, is clicked.
        FormJctObj.SpecificJunctionType.MaxGraphX = CSingle(TXT_MaxAxisValue.Text, False, False)
        BTN_UpdateGraph.Enabled = True
    End Sub

#End Region

#Region "CONTROL EVENT PROCEDURES"

    ''' <summary>
    ''' Cancelled, the dialog result and SuppressClearOutput are set before Close.
    ''' </summary>
    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
        Cancelled = True
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        SuppressClearOutput = False
        Me.Close()
    End Sub

    Private Sub BTN_ChangeIcon_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ChangeIcon.Click
        ChangeJctIcon(IMG_Icon, FormJctObj)
    End Sub

    Private Sub BTN_ClearText_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ClearText.Click
        TXT_Notes.Text = ""
        CheckNotesOnTab(TAB_Notes, TXT_Notes.Text)
    End Sub

    Private Sub TXT_Notes_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_Notes.Leave
        CheckNotesOnTab(TAB_Notes, TXT_Notes.Text)
    End Sub

    ''' <summary>
    ''' Opens the curve-fit dialog modally; OK transfers its data back, rearranges the loss
    ''' controls, redisplays the curve and selects the graph tab.
    ''' </summary>
    Private Sub BTN_Constants_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Constants.Click
        Dim CurveFrm As DialogResult
        If EXE_Mode Then
            On Error Resume Next
        End If

        ' ChkCustomVal is skipped while the form is loading.
        If Not LoadFlag Then
            ChkCustomVal(CMB_CustomList)
        End If
        'Unflash Constants button.
        ButtonFlash(False)

        Dim CurveFFrm As New CurveFit_Form
        CurveFFrm.ShowJctData(Me, False)

        CurveFrm = CurveFFrm.ShowDialog(Me)
        Me.BringToFront()
        If CurveFrm = Windows.Forms.DialogResult.OK Then
            CurveFFrm.XferJctDataFromForm(Me)
            LossControlArrangement(Me, 1) 'arrange the controls on the loss screen
            DisplaySpecWinCurveData(Me, FormJctObj, 0)
            TAB_Curve.SelectedTab = TAB_Curve_Graph
            DisposeControls(CurveFFrm)
        Else
            ' On cancel, a temporary raw data object with index 0 and no data points is released.
            If TempRawDataObj.TempObjIndex = 0 And TempRawDataObj.NumDataPoints = 0 Then
                TempRawDataObj = Nothing
            End If
            DisposeControls(CurveFFrm)
        End If
    End Sub

    ''' <summary>
    ''' The count rises only when the button switches to the flash color. Example: NumFlashes 3
    ''' gives three flashes over six 250 ms ticks, then the seventh tick resets the count, stops the
    ''' timer and restores the color. Ticks do nothing while the button is hidden, disabled or
    ''' loading.
    ''' </summary>
    Private Sub TIM_ButtonFlash_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TIM_ButtonFlash.Tick

        With BTN_Constants
            If .Visible = True And .Enabled = True And LoadFlag = False Then
                If ButtonFlashCount < GeneralPref.NumFlashes Then
                    If .BackColor = System.Drawing.SystemColors.Control Then
                        ButtonFlashCount = ButtonFlashCount + 1
                        .BackColor = FlashColor
                    Else
                        .BackColor = System.Drawing.SystemColors.Control
                    End If
                Else
                    ButtonFlashCount = 0
                    TIM_ButtonFlash.Enabled = False
                    .BackColor = System.Drawing.SystemColors.Control
                End If
            End If
        End With
    End Sub
    'Purpose:
    '   Flash BTN_Constants button given State and GeneralPref.NumFlashes constant
    Private Sub ButtonFlash(ByRef State As Boolean)
        ' NumFlashes of 0 leaves the timer untouched; any other call stops the flash and restores
        ' the color unless State is True and the timer is idle.
        Dim pTimer As System.Windows.Forms.Timer = TIM_ButtonFlash
        If GeneralPref.NumFlashes = 0 Then Exit Sub
        ButtonFlashCount = 0
        If State = True And pTimer.Enabled = False Then
            pTimer.Interval = 250
            pTimer.Enabled = True
        Else
            pTimer.Enabled = False
            BTN_Constants.BackColor = System.Drawing.SystemColors.Control
        End If
    End Sub

    Private Sub BTN_Constants_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Constants.Leave
        'Remove the flash indication when leaving and calling the bit control button
        ButtonFlash(False)
    End Sub

    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
        HelpSource.HelpLinks(HelpSource.HelpEnum.General_Component_Specifications_Window).OpenHelpFile()
    End Sub

    ''' <summary>
    ''' The current data is unloaded first; if that fails, the pending jump indexes are cleared and
    ''' the window stays open.
    ''' </summary>
    Private Sub BTN_Jump_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Jump.Click
        Dim JumpFrm As New FindWkspcObjects_Form
        Dim JumpToObj As Boolean
        Dim OldJctIndex As Integer

        If EXE_Mode Then
            On Error Resume Next
        End If

        JumpToObj = UnloadJctData()
        If JumpToObj = False Then
            JumpToJctIndex = 0
            JumpToPipeIndex = 0
        Else
            'Call the FindObjects_Form from here...
            OldJctIndex = CurrentJctIndex
            ' With no pending target the find dialog is shown; otherwise the pending pipe index
            ' takes precedence over the junction index and is preset on the dialog without showing
            ' it.
            If JumpToPipeIndex = 0 And JumpToJctIndex = 0 Then
                JumpFrm.ShowJump(Me)
                JumpFrm.ShowDialog(Me)
            Else
                If JumpToPipeIndex > 0 Then
                    JumpFrm.JumpToPipeIndex = JumpToPipeIndex
                    JumpFrm.JumpToJctIndex = 0
                ElseIf JumpToJctIndex > 0 Then
                    JumpFrm.JumpToPipeIndex = 0
                    JumpFrm.JumpToJctIndex = JumpToJctIndex
                End If
            End If

            ' A cancelled search or a jump to the same junction clears the pending target and
            ' disables the Cancel button.
            If JumpFrm.DialogResult = Windows.Forms.DialogResult.Cancel Or JumpFrm.JumpToJctIndex = OldJctIndex Then
                BTN_Cancel.Enabled = False
                JumpToPipeIndex = 0
                JumpToJctIndex = 0
            Else
                If JumpFrm.JumpToJctIndex > 0 Then
                    ' Same junction type: the window stays open and reloads with the target
                    ' junction.
                    If JctObj(JumpFrm.JumpToJctIndex).JctType = JctObj(OldJctIndex).JctType Then 'users jumped to another junction in the workspace and junction type is the same, so jump and stay in this window
                        'store information about the current element

                        SetFormObj()
                        ' SetFormObj runs before the temporary raw data object is released and the
                        ' index changes.
                        TempRawDataObj = Nothing

                        'change current junction index to the jumped to object
                        CurrentJctIndex = JumpFrm.JumpToJctIndex
                        FORMInput.JumpToJctIndex = CurrentJctIndex 'special use in setting caption

                        'select the jumped to object
                        SelectObjectGraphics(CurrentJctIndex, False)

                        New_JctLoad()

                        JumpToPipeIndex = 0
                        JumpToJctIndex = 0
                    Else 'unload this window
                        ' A different junction type closes this window with OK, leaving the target
                        ' in JumpToJctIndex, JumpToPipeIndex and FORMInput.
                        JumpToJctIndex = JumpFrm.JumpToJctIndex
                        JumpToPipeIndex = JumpFrm.JumpToPipeIndex
                        FORMInput.JumpToJctIndex = JumpToJctIndex
                        SelectObjectGraphics(JumpToJctIndex, False)
                        Me.DialogResult = System.Windows.Forms.DialogResult.OK
                        Me.Close()
                    End If
                Else
                    JumpToJctIndex = JumpFrm.JumpToJctIndex
                    JumpToPipeIndex = JumpFrm.JumpToPipeIndex
                    FORMInput.JumpToPipeIndex = JumpToPipeIndex
                    ' Pipes are passed to SelectObjectGraphics as a negative index.
                    SelectObjectGraphics(-JumpToPipeIndex, False)
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                    Me.Close()
                End If
            End If
        End If
        ' Reached on every path, including after Close.
        JumpFrm.Dispose()
    End Sub

    Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click
        If EXE_Mode Then
            On Error Resume Next
        End If

        ' The window stays open if UnloadJctData returns False.
        If Not UnloadJctData() Then Exit Sub
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Public Sub cShowCustomJctEdit(ByRef CustomIndex As Integer) Implements Junction_Mod.iCommonJunctionForm.cShowCustomJctEdit
        If EXE_Mode Then
            On Error Resume Next
        End If
        LoadDataFromCustomObj(CustomIndex)
    End Sub

    Private Sub CMB_CustomList_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_CustomList.SelectedIndexChanged
        If EXE_Mode Then
            On Error Resume Next
        End If
        Dim CompIndex As Integer
        ' The help entry opens help, then reloads the custom list with LoadFlag set so this
        ' handler ignores the reload.
        If LoadFlag = False And CMB_CustomList.Text = "What is this?" Then
            HelpSource.HelpLinks(HelpSource.HelpEnum.Adding_Custom_Junction_Data_to_the_Component_Database).OpenHelpFile()
            LoadFlag = True
            LoadCustomData(CMB_CustomList, 20)
            LoadFlag = False
        Else
            ' The "(None)" entry and an empty selection change nothing.
            If CMB_CustomList.Text = "(None)" Or CMB_CustomList.SelectedIndex < 0 Then
                Exit Sub
            End If

            If LoadFlag Then Exit Sub

            LoadFlag = True

            CompIndex = GetCustomCompIndex(CMB_CustomList.Text)
            ' A non-positive index means the name was not found in the user library; LoadFlag is
            ' reset before leaving.
            If CompIndex <= 0 Then
                Dim ErrMsg As String = "Could not find specified custom junction type in user library."
                ShowMessage(ErrMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                LoadFlag = False
                Exit Sub
            End If

            'Copy the custom object values to the JctObj Element
            LoadDataFromCustomObj(CompIndex)

        End If
    End Sub

    Private Sub CMB_SameAs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CMB_SameAs.KeyPress
        ' Marking every keypress handled leaves only mouse selection.
        e.Handled = True 'do not allow keyboard entering of a value...only mouse selections
    End Sub

    Private Sub CMB_SameAs_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_SameAs.SelectedIndexChanged
        Dim OtherJctIndex As Integer
        Dim OtherJctTag As Integer
        Dim cText As String
        If EXE_Mode Then
            On Error Resume Next
        End If

        If LoadFlag Then
            Exit Sub
        End If
        cText = CMB_SameAs.Text

        If String.IsNullOrEmpty(cText) Then
            Exit Sub
        End If
        ' The "Parent Junction Data" entry at index 0 copies only parent data with tag 0; any
        ' other entry copies the full junction, except the current junction itself.
        If cText = "Parent Junction Data" And CMB_SameAs.SelectedIndex = 0 Then
            OtherJctIndex = CMB_SameAs.RENVEVIAListSelectedValue
            CopyOtherJct(OtherJctIndex, 0, True) 'copy the other object into the spec window, copy only the parent data.
        Else
            OtherJctIndex = CMB_SameAs.RENVEVIAListSelectedValue
            OtherJctTag = JctObj(OtherJctIndex).number
            If OtherJctIndex = CurrentJctIndex Then
                Exit Sub  'don't want to copy from yourself!
            Else
                CopyOtherJct(OtherJctIndex, OtherJctTag, False) 'copy the other object into the spec window
            End If
        End If
        ' Resetting the selection lets the same entry be chosen again.
        CMB_SameAs.SelectedIndex = -1
        ' Toggling twice leaves the highlight in its original state.
        If HighlightOn = -1 Then
            ToggleHighlightTwice()
        End If
    End Sub

    ''' <summary>
    ''' Copies another junction's data into the form through the scratch slot JctObj(0). A zero
    ''' source index, or a parent-only copy for a junction not yet in the workspace, exits at once.
    ''' On cancel the slot is released for an existing junction; on acceptance the slot is copied
    ''' into FormJctObj and the controls are reloaded.
    ''' </summary>
    Private Sub CopyOtherJct(ByRef OtherJctIndex As Integer, ByRef OtherJctTag As Integer, ByRef CopyParentData As Boolean)
        'CopyParentData is used to only copy the parent data and ignore the
        'child tables which are not legitimate for this component.
        Dim CopyObjFrm As CopyDataFromPipeJct_Form

        If EXE_Mode Then
            On Error Resume Next
        End If

        If OtherJctIndex = 0 Then Exit Sub
        If CopyParentData And CurrentJctIndex = 0 Then Exit Sub

        ' The slot is rebuilt as type 20 when editing an existing junction or when the slot is
        ' empty.
        If CurrentJctIndex > 0 Or JctObj(0) Is Nothing Then
            JctObj(0) = Nothing
            JctObj(0) = New JunctionCommon
            JctObj(0).InitializeJctType(20)
        End If
        Transfer_GenComp_Data(False) 'calls subroutine that will transfer the screen data to the
        'element's specific data...THIS CALL STORES DATA IN JctObj(0)
        '  which has just been initialized above
        JctObj(0).CopyMeFrom(FormJctObj, 5) 'copy over data so that junctionelement can look at it
        'copy objects
        CopyObjFrm = New CopyDataFromPipeJct_Form
        With CopyObjFrm
            .OtherObjTag = OtherJctTag
            .OtherObjIndex = OtherJctIndex
            If CopyParentData Then
                .OtherJctType = FormJctObj.JctType
                .ShowJctSameAsParent(Me) 'pass the selected element index into the dialog box,
                'so that the ListSelector can report the appropriate defaults and data and
                'the appropriate object type contained in the workspace.

            Else
                .ShowJctSameAs(Me) 'pass the selected element index into the dialog box,
                'so that the ListSelector can report the appropriate defaults and data and
                'the appropriate object type contained in the workspace.

            End If
            ' Cancelling leaves FormJctObj unchanged.
            If .Cancelled = True Then
                If CurrentJctIndex > 0 Then
                    JctObj(0) = Nothing
                End If
                CopyObjFrm = Nothing
                Exit Sub
            End If
        End With

        CopyObjFrm = Nothing

        'A user generated event will bring OtherIndex back to
        'the workspace and using this index will pass its
        'data into the JctObj(0)

        FormJctObj.CopyMeFrom(JctObj(0), 5)

        ' LoadFlag suppresses the change handlers, such as CMB_SameAs and CMB_CustomList, while
        ' the controls are refilled.
        LoadFlag = True
        Load_GenCompData()
        LoadFlag = False

        ' The scratch slot is released only when an existing junction is being edited.
        If CurrentJctIndex > 0 Then
            JctObj(0) = Nothing
        End If
        If HighlightOn = -1 Then
            ToggleHighlightTwice()
        End If

    End Sub

#End Region


End Class
