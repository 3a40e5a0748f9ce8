' Handles how the valve junction edit form commits its data and moves to other objects. OK and
' Jump both run UnloadJctData first, which validates the inputs, asks about junction-number
' changes and steady/transient consistency, then copies the working copy FormJctObj into
' JctObj(CurrentJctIndex) and updates raw-data references and the scenario. A jump to a junction
' of the same type reloads this form in place. A jump anywhere else closes it with OK and leaves
' the target in JumpToJctIndex or JumpToPipeIndex. Copying from another junction stages data in
' the scratch slot JctObj(0), and LoadFlag keeps change handlers from reacting while controls are
' filled by code.
Option Compare Text

Imports SysCalc

Partial Friend Class Valve_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm, iSpecWinCurveData, iCommonJunctionTransientform, iSpecWinOptimization, iFillingDraining

    ''' <summary>
    ''' Read only by UnloadJctData, where for application number 20 its text must be numeric before
    ''' the consistency check runs.
    ''' </summary>
    Public WithEvents TXT_Loss As System.Windows.Forms.TextBox

    ''' <summary>
    ''' When JumpToPipeIndex or JumpToJctIndex is already nonzero, the dialog is skipped and that
    ''' target is copied into JumpForm. Otherwise the user picks the target.
    ''' </summary>
    Private Sub BTN_Jump_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_Jump.Click
        Dim StartJct As Integer
        Dim JumpForm As FindWkspcObjects_Form
        JumpForm = New FindWkspcObjects_Form
        If EXE_Mode Then On Error Resume Next
        ' A failed unload also clears any preset target, so a stale jump is not retried later.
        If Not UnloadJctData() Then
            JumpToJctIndex = 0
            JumpToPipeIndex = 0
            Exit Sub
        End If
        ' Recorded before anything changes, so choosing the junction already shown is treated like
        ' cancelling.
        StartJct = CurrentJctIndex
        If JumpToPipeIndex = 0 And JumpToJctIndex = 0 Then
            JumpForm.ShowJump(Me)
            JumpForm.ShowDialog(Me)
        Else
            If JumpToPipeIndex > 0 Then
                JumpForm.JumpToPipeIndex = JumpToPipeIndex
                JumpForm.JumpToJctIndex = 0
            ElseIf JumpToJctIndex > 0 Then
                JumpForm.JumpToPipeIndex = 0
                JumpForm.JumpToJctIndex = JumpToJctIndex
            End If
        End If
        ' The edits were already written back by UnloadJctData, so Cancel is disabled even though
        ' the form stays open.
        If JumpForm.DialogResult = DialogResult.Cancel Or JumpForm.JumpToJctIndex = StartJct Then
            BTN_Cancel.Enabled = False
            JumpToPipeIndex = 0
            JumpToJctIndex = 0
            GoTo ExitSub
        End If
        If JumpForm.JumpToJctIndex > 0 Then 'Move between like junction types
            ' For the same junction type this form is reused: SetFormObj, a cleared
            ' TempRawDataObj, the new index and New_JctLoad. Any other type closes with OK so the
            ' caller can open the matching form for JumpToJctIndex.
            If JctObj(JumpForm.JumpToJctIndex).JctType = JctObj(StartJct).JctType Then
                SetFormObj()
                TempRawDataObj = Nothing
                CurrentJctIndex = JumpForm.JumpToJctIndex
                FORMInput.JumpToJctIndex = CurrentJctIndex
                SelectObjectGraphics(CurrentJctIndex)
                New_JctLoad()
                JumpToPipeIndex = 0
                JumpToJctIndex = 0
            Else   'Move to another junction type
                JumpToJctIndex = JumpForm.JumpToJctIndex
                JumpToPipeIndex = JumpForm.JumpToPipeIndex
                FORMInput.JumpToJctIndex = JumpToJctIndex
                SelectObjectGraphics(JumpToJctIndex)
                DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        Else    'JumpToPipe specified, unload form
            JumpToJctIndex = JumpForm.JumpToJctIndex
            JumpToPipeIndex = JumpForm.JumpToPipeIndex
            FORMInput.JumpToPipeIndex = JumpToPipeIndex
            ' The pipe is selected by passing its index negated; junctions are passed positive.
            SelectObjectGraphics(-JumpToPipeIndex)
            DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
' Both the Close paths and the cancel path reach this label, so JumpForm is disposed on each of
' them.
ExitSub:
        JumpForm.Dispose()
    End Sub

    Private Sub BTN_OK_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_OK.Click
        If EXE_Mode Then On Error Resume Next
        If Not UnloadJctData() Then Exit Sub
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' The Boolean result defaults to False. Every early Exit Function and the Catch path therefore
    ''' report failure, and True is set only after all data has been committed.
    ''' </summary>
    Private Function UnloadJctData() As Boolean
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
        ' Sized by NumParentJcts and passed to UpdateScenarioJct below; its contents are not read
        ' here.
        Dim DummyBool(ScenarioMgr.NumParentJcts) As Boolean
        Dim OverwriteRawData_Flag As Boolean
        Dim PreviousRawDataFileName As String
        Dim ArrowMsg As String
        Dim DevExResult As DialogResult
        Try
            OverwriteRawData_Flag = True
            If Not DataOnCloseOK() Then
                UnloadJctData = False
                Exit Function
            End If
            If FormUsage = specwinUsageEnum.specwinUsageNormal Then
                ' Changing the number of an existing junction (index > 0) asks the user through
                ' UserCancelCheck. A cancel restores the saved state and aborts. Going ahead marks
                ' the output for erasure and stops the later per-property save-state check,
                ' because OverwriteRawData_Flag is now False.
                If CInteger(cTXT_JctNumber.Text) <> FormJctObj.Number Then
                    If cCurrentJctIndex > 0 Then
                        OverwriteRawData_Flag = False
                        SuppressClearOutput = False
                        If UserCancelCheck(False) Then
                            SuppressClearOutput = True
                            ModelSavedStateAfterClose = ModelSavedFlag
                            UnloadJctData = False
                            Exit Function
                        Else
                            ModelSavedStateAfterClose = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired
                        End If
                    End If
                End If
            End If
            ' Copies the control values into FormJctObj so that the checks below see the edited
            ' data.
            Call Transfer_Valve_Data(True)
            If FormUsage = specwinUsageEnum.specwinUsageNormal Then
                Dim ReadyToCheck As Boolean = True
                ' For application 20 the consistency check runs only if TXT_Loss and TXT_xt both
                ' hold numeric text. For example, an empty TXT_xt sets ReadyToCheck to False and
                ' the check is skipped.
                Select Case GetAppNumber()
                    Case 20
                        If String.IsNullOrEmpty(TXT_Loss.Text) Or String.IsNullOrEmpty(TXT_xt.Text) Then
                            ReadyToCheck = False
                        ElseIf Not IsNumeric(TXT_Loss.Text) Or Not IsNumeric(TXT_xt.Text) Then
                            ReadyToCheck = False
                        End If
                End Select
                If ReadyToCheck Then
                    If Not FormJctObj.JValve.SteadyTransientConsistent(FormJctObj, ArrowMsg) Then
                        DevExResult = ShowMessage(ArrowMsg, MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                        ' Yes means the user wants to go back and edit, so False keeps the form
                        ' open.
                        If DevExResult = DialogResult.Yes Then
                            UnloadJctData = False
                            Exit Function
                        End If
                    End If
                End If
            End If
            If FormUsage = specwinUsageEnum.specwinUsageNormal And OverwriteRawData_Flag Then
                ModelSavedStateAfterClose = FormJctObj.GetSaveStateAndCheckForClearOutput_JunctionPropertyChanges(OutputDependentBuildStringUponEntry, FullBuildStringUponFormEntry)
                ' -999 is the abort result: the saved flag is restored and closing stops.
                If ModelSavedStateAfterClose = -999 Then
                    ModelSavedStateAfterClose = ModelSavedFlag
                    UnloadJctData = False
                    Exit Function
                End If
            End If
            ' The tag change is recorded as its own finalized undo set.
            If FormJctObj.Number <> CInteger(cTXT_JctNumber.Text) Then
                UndoRedoManager.AddAction_JctTagChanged(FormJctObj.Number, CInteger(cTXT_JctNumber.Text))
                UndoRedoManager.FinalizeUndoSet()
            End If
            With JctObj(CurrentJctIndex)
                'Since the rawdata filename is changing put a string var containing the raw data filename being overwritten
                PreviousRawDataFileName = .RawDataFileName
                ' The old raw data reference is released only when the file name changes and the
                ' old name is not empty. This comparison and the graphics checks must run before
                ' CopyMeFrom overwrites the stored junction.
                If .RawDataFileName <> FormJctObj.RawDataFileName And Not EmptyString(.RawDataFileName) Then
                    ComponentData.RawDataManager.RemoveRawDataReference(.RawDataFileName, .Number, ComponentData.ScenarioMgr.CurrentNumber)
                End If
                If FormJctObj.JValve(0).YDataVaries(1) <> .JValve(0).YDataVaries(1) Then
                    GraphicsChange = True
                End If
                ' A new image size needs a redraw only while the junction is selected.
                If FormJctObj.ImageSize <> JctObj(CurrentJctIndex).ImageSize And JctObj(CurrentJctIndex).Selected Then
                    GraphicsChange = True
                End If
                .CopyMeFrom(FormJctObj, 2)
            End With
            ' The final spec transfer runs only for the two normal usages.
            If FormUsage = specwinUsageEnum.specwinUsageNormal Or FormUsage = specwinUsageEnum.specwinUsageNormalNoJump Then
                Junction_Mod.DoFinalJctSpecXfer(Me, CurrentJctIndex)
            End If
            With JctObj(CurrentJctIndex)
                ' With ElevationSpecified equal to 2, this junction's elevation and units are
                ' remembered as the last ones entered.
                If ParameterData.ElevationSpecified = 2 Then
                    ParameterData.LastElevation = .Elevation
                    ParameterData.LastElevationUnits = .ElevationUnits
                End If
            End With
            ' If the raw data file was cleared, TempRawDataOverwrite is forced to 4 so the
            ' scenario and references are updated below. A value of 1 triggers the same update.
            If EmptyString(JctObj(CurrentJctIndex).RawDataFileName) And Not EmptyString(PreviousRawDataFileName) Then
                TempRawDataOverwrite = 4
            End If
            If TempRawDataOverwrite = 1 Or TempRawDataOverwrite = 4 Then
                With ScenarioMgr
                    .Scenario(.CurrentNumber).UpdateScenarioJct(CurrentJctIndex, DummyBool, False)
                End With
                With JctObj(CurrentJctIndex)
                    ComponentData.RawDataManager.ChangeRawDataRefsOnDataSetChange(.Number, 1, PreviousRawDataFileName, .RawDataFileName)
                End With
            End If
            UnloadJctData = True
        Catch ex As Exception
            Call Common_Mod.ShowMessage(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Interface entry point that loads the library entry at CustomIndex into the form.
    ''' </summary>
    Public Sub cShowCustomJctEdit(ByRef CustomIndex As Integer) Implements iCommonJunctionForm.cShowCustomJctEdit
        Try
            LoadDataFromCustomObj(CustomIndex)
        Catch ex As Exception
            Call Common_Mod.ShowMessage(ex, Me)
        End Try
    End Sub

    Private Sub CMB_CustomList_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles CMB_CustomList.SelectedIndexChanged
        Dim Item As Integer
        Dim ArrowMsg As String
        Try
            ' The "What is this?" entry opens help, then refills the list with LoadFlag set so the
            ' refill does not re-enter this handler.
            If LoadFlag = False And CMB_CustomList.Text = "What is this?" Then
                HelpSource.HelpLinks(HelpSource.HelpEnum.Adding_Custom_Junction_Data_to_the_Component_Database).OpenHelpFile()
                LoadFlag = True
                Junction_Mod.LoadCustomData(CMB_CustomList, 8)
                LoadFlag = False
                Exit Sub
            End If
            If CMB_CustomList.Text = "(None)" Or CMB_CustomList.SelectedIndex < 0 Then
                Exit Sub
            End If
            If LoadFlag Then Exit Sub
            LoadFlag = True
            Item = GetCustomCompIndex(CMB_CustomList.Text)
            ' An index of 0 or less means the name is not in the user library.
            If Item <= 0 Then
                ArrowMsg = "Could not find specified custom junction type in user library."
                Call Common_Mod.ShowMessage(ArrowMsg, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
                LoadFlag = False
                Exit Sub
            End If
            LoadDataFromCustomObj(Item)
        Catch ex As Exception
            Call Common_Mod.ShowMessage(ex, Me)
        End Try
    End Sub

    Private Sub CMB_SameAs_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CMB_SameAs.KeyPress
        ' Marking the key as handled also stops typed text from reaching the combo.
        e.Handled = True  'Supresses the 'ding'
    End Sub

    Private Sub CMB_SameAs_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles CMB_SameAs.SelectedIndexChanged
        Dim ViewJctIndex As Integer
        Dim ViewJctTag As Integer
        If EXE_Mode Then On Error Resume Next
        If LoadFlag Then Exit Sub
        If Len(CMB_SameAs.Text) = 0 Then Exit Sub
        ' Index 0 labelled "Parent Junction Data" copies parent data with tag 0. Any other entry
        ' copies that junction, and choosing the junction being edited does nothing.
        If CMB_SameAs.Text = "Parent Junction Data" And CMB_SameAs.SelectedIndex = 0 Then
            ViewJctIndex = CMB_SameAs.RENVEVIAListSelectedValue
            CopyOtherJct(ViewJctIndex, 0, True)
        Else
            ViewJctIndex = CMB_SameAs.RENVEVIAListSelectedValue
            ViewJctTag = JctObj(ViewJctIndex).Number
            If ViewJctIndex = CurrentJctIndex Then Exit Sub
            Call CopyOtherJct(ViewJctIndex, ViewJctTag, False)
        End If
        ' Clearing the selection lets the same entry be chosen again. The change event this raises
        ' exits early because the text is empty.
        CMB_SameAs.SelectedIndex = -1
        If HighlightOn Then
            ToggleHighlightTwice()
        End If
    End Sub

    ''' <summary>
    ''' JctObj(0) is the staging slot. When editing an existing junction, or when the slot is empty,
    ''' it is rebuilt as type 8 and filled with the current form data. The dialog then edits it, and
    ''' the result is copied back into FormJctObj. The slot is released afterwards only when
    ''' CurrentJctIndex &gt; 0.
    ''' </summary>
    Private Sub CopyOtherJct(ByRef OtherJctIndex As Integer, ByRef OtherJctTag As Integer, ByRef CopyParentData As Boolean)
        If EXE_Mode Then On Error Resume Next
        If OtherJctIndex = 0 Then Exit Sub
        ' Parent data cannot be copied while CurrentJctIndex is 0.
        If CopyParentData = True And CurrentJctIndex = 0 Then Exit Sub
        If CurrentJctIndex > 0 Or JctObj(0) Is Nothing Then
            JctObj(0) = Nothing
            JctObj(0) = New JunctionCommon
            Call JctObj(0).InitializeJctType(8)
        End If
        Call Transfer_Valve_Data(False)
        JctObj(0).CopyMeFrom(FormJctObj, 5)
        Dim f As New CopyDataFromPipeJct_Form
        With f
            .OtherObjTag = OtherJctTag
            .OtherObjIndex = OtherJctIndex
            If CopyParentData Then
                .OtherJctType = FormJctObj.JctType
                .ShowJctSameAsParent(Me)
            Else
                .ShowJctSameAs(Me)
            End If
            If .Cancelled Then
                If CurrentJctIndex > 0 Then
                    JctObj(0) = Nothing
                End If
                f = Nothing
                Exit Sub
            End If
        End With
        f = Nothing
        FormJctObj.CopyMeFrom(JctObj(0), 5)
        ' LoadFlag suppresses the change handlers while Load_ValveData fills the controls.
        LoadFlag = True
        Load_ValveData()
        LoadFlag = False
        If CurrentJctIndex > 0 Then
            JctObj(0) = Nothing
        End If
        If HighlightOn Then ToggleHighlightTwice()
    End Sub

    Private Sub CustomValveSetup()
        Dim ListSetupflag As Boolean
        If EXE_Mode Then On Error Resume Next
        ' Selects the list entry matching FormJctObj.CustomName when that name exists in the
        ' library. Otherwise the selection is cleared.
        If GetCustomCompIndex(FormJctObj.CustomName) > 0 Then
            ListSetupflag = Change_ComboBox_ListIndex(CMB_CustomList, FormJctObj.CustomName)
        Else
            CMB_CustomList.SelectedIndex = -1
        End If
    End Sub

End Class
