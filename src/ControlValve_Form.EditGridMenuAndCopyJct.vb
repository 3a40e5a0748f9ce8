' Handles the control valve window's grid context menu, its Help, Jump, Change Icon and OK
' buttons, and its custom-library and "same as" combo boxes. The grid menu acts on whichever data
' grid is visible. Its Cv builder options fill the percent-open table and the failure-transient
' tables from a dialog. Jump, OK and the copy paths all rely on UnloadJctData or
' Load_ControlValveData. LoadFlag is the shared guard that stops combo change events from
' re-running while the form is being repopulated. Option Compare Text makes the literal string
' tests below, such as "What is this?" and "(None)", case-insensitive.
Option Compare Text

Partial Friend Class ControlValve_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm
    Implements iCommonJunctionTransientform

    ''' <summary>
    ''' Finds the target grid, hides the menu, then dispatches on the clicked item's Name. Most
    ''' actions go to shared helpers that receive the chosen grid. The two Cv builder actions load
    ''' the results back into FormJctObj.JControlValve and redraw the grids row by row.
    ''' </summary>
    Private Sub mEditGrid_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mEditGrid.ItemClicked

        ' The wait cursor stays on for the whole action and is set back to Default after the
        ' Select Case.
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        Dim WhichGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic

        ' Grids are tested in a fixed order and the first visible one wins. For example, if both
        ' the first control-transient grid and GRD_PctOpen were visible, the transient grid would
        ' be chosen.
        If GRD_ControlTransientData_FirstTransient.Visible = True Then
            WhichGrid = GRD_ControlTransientData_FirstTransient
        ElseIf GRD_ControlTransientData_SecondTransient.Visible = True Then
            WhichGrid = GRD_ControlTransientData_SecondTransient
        ElseIf GRD_FailureTransientData_ClosingTransient.Visible = True Then
            WhichGrid = GRD_FailureTransientData_ClosingTransient
        ElseIf GRD_FailureTransientData_OpeningTransient.Visible = True Then
            WhichGrid = GRD_FailureTransientData_OpeningTransient
        ElseIf GRD_PctOpen.Visible = True Then
            WhichGrid = GRD_PctOpen
        End If

        ' The menu is hidden before dispatch, so it is closed whichever action runs, including the
        ' ones that open modal dialogs.
        mEditGrid.Hide()

        Select Case e.ClickedItem.Name
            Case mPaste.Name
                SpecWindowPasteMultipliers(WhichGrid, False)
            Case mClear.Name
                ' ClearFlags.Content also wipes the header row. The header loader is then picked
                ' by whether the percent-open grid is the one showing.
                WhichGrid.Clear(C1.Win.C1FlexGrid.ClearFlags.Content)
                If GRD_PctOpen.Visible = True Then
                    LoadPctOpenGridHeaders(False)
                Else
                    LoadTransientGridHeaders()
                End If
            Case mImport.Name
                SpecWindowImportMultipliers(WhichGrid, 0, False)
            Case mCopy.Name
                SpecWindowCopyMultipliers(WhichGrid, False, False)
            Case mAddTime.Name
                SpecWindowAddTimeOffset(WhichGrid, Me)
            Case mCvVsTime.Name
                Dim CvVsTime_Form As New CreateCvVsTime_Form
                Dim DataPtsToFill As Integer
                Dim IC As Integer

                ' Runs before OpenPctInfo.NumDataPoints is read below, which decides how the
                ' dialog is set up.
                TransferOpenPctData()

                ' The Kv-constant loss option sends 7 as the first setup argument. Every other
                ' option sends 0.
                If OPT_Loss_KvConstant.Checked = True Then
                    DataPtsToFill = 7
                Else
                    DataPtsToFill = 0
                End If

                ' When percent-open data already exists, the closing grid passes that data and its
                ' profile with cvtimeBoth. The opening grid passes Nothing with the user-defined
                ' profile. With no data yet, the dialog is limited to closing or opening, and -1
                ' is passed as the profile.
                If FormJctObj.JControlValve.OpenPctInfo.NumDataPoints <> 0 Then
                    If GRD_FailureTransientData_ClosingTransient.Visible = True Then
                        CvVsTime_Form.SetUpFormBeforeLoad(DataPtsToFill, FormJctObj.JControlValve.OpenPctInfo, False, CreateCvVsTime_Form.cvtimeTypeEnum.cvtimeBoth, FormJctObj.JControlValve.OpenPctProfile)
                    ElseIf GRD_FailureTransientData_OpeningTransient.Visible = True Then
                        CvVsTime_Form.SetUpFormBeforeLoad(DataPtsToFill, Nothing, False, CreateCvVsTime_Form.cvtimeTypeEnum.cvtimeBoth, OpenPctProfileEnum.OpenPctProfileOptionUserDefined)
                    End If
                Else
                    If GRD_FailureTransientData_ClosingTransient.Visible = True Then
                        CvVsTime_Form.SetUpFormBeforeLoad(DataPtsToFill, Nothing, False, CreateCvVsTime_Form.cvtimeTypeEnum.cvtimeClosing, (-1))
                    ElseIf GRD_FailureTransientData_OpeningTransient.Visible = True Then
                        CvVsTime_Form.SetUpFormBeforeLoad(DataPtsToFill, Nothing, False, CreateCvVsTime_Form.cvtimeTypeEnum.cvtimeOpening, (-1))
                    End If
                End If

                CvVsTime_Form.ShowDialog()

                If CvVsTime_Form.DialogResult = System.Windows.Forms.DialogResult.OK Then

                    ' The percent-open table is only filled from the dialog when it was empty
                    ' beforehand, so existing percent-open data is never overwritten by this path.
                    If FormJctObj.JControlValve.OpenPctInfo.NumDataPoints = 0 Then
                        FormJctObj.JControlValve.OpenPctInfo.CopyMeFrom(CvVsTime_Form.LocalPctOpen)
                        FormJctObj.JControlValve.OpenPctProfile = CvVsTime_Form.OpenPctProfile
                        GRD_PctOpen.Clear(C1.Win.C1FlexGrid.ClearFlags.Content)
                        ' Rows are resized before writing because data goes into rows 1 to
                        ' NumDataPoints, with row 0 holding headers. Column 1 holds X and column 2
                        ' holds Y.
                        ResetMaxGridRowsOnDataLoad(GRD_PctOpen, FormJctObj.JControlValve.OpenPctInfo.NumDataPoints, 1, True)
                        LoadPctOpenGridHeaders(False)
                        With FormJctObj.JControlValve.OpenPctInfo
                            For IC = 1 To .NumDataPoints
                                GRD_PctOpen.set_TextMatrix(IC, 1, ToSTR(.XValue(IC)))
                                ' A Y value at or below GetSpecialOutputFlags(0, True) is written
                                ' as an empty cell rather than a number. This test is repeated in
                                ' every grid-filling loop in this method.
                                If .YValue(IC, 1) > GetSpecialOutputFlags(0, True) Then
                                    GRD_PctOpen.set_TextMatrix(IC, 2, ToSTR(.YValue(IC, 1)))
                                Else
                                    GRD_PctOpen.set_TextMatrix(IC, 2, vbNullString)
                                End If
                            Next IC
                        End With
                    End If

                    ' The closing grid maps to TransientData(0). Any other case falls to the Else
                    ' branch, which writes TransientData(1) and the opening grid.
                    If GRD_FailureTransientData_ClosingTransient.Visible = True Then
                        GRD_FailureTransientData_ClosingTransient.Clear()
                        With FormJctObj.JControlValve.TransientData(0)
                            .CopyMeFrom(CvVsTime_Form.LocalCvVsTime)
                            LoadTransientGridHeaders()
                            ResetMaxGridRowsOnDataLoad(GRD_FailureTransientData_ClosingTransient, .NumDataPoints, 1, True)
                            For IC = 1 To .NumDataPoints
                                GRD_FailureTransientData_ClosingTransient.set_TextMatrix(IC, 1, ToSTR(.XValue(IC)))
                                If .YValue(IC, 1) > GetSpecialOutputFlags(0, True) Then
                                    GRD_FailureTransientData_ClosingTransient.set_TextMatrix(IC, 2, ToSTR(.YValue(IC, 1)))
                                Else
                                    GRD_FailureTransientData_ClosingTransient.set_TextMatrix(IC, 2, vbNullString)
                                End If
                            Next IC
                        End With
                    Else
                        GRD_FailureTransientData_OpeningTransient.Clear()
                        With FormJctObj.JControlValve.TransientData(1)
                            .CopyMeFrom(CvVsTime_Form.LocalCvVsTime)
                            LoadTransientGridHeaders()
                            ResetMaxGridRowsOnDataLoad(GRD_FailureTransientData_OpeningTransient, .NumDataPoints, 1, True)
                            For IC = 1 To .NumDataPoints
                                GRD_FailureTransientData_OpeningTransient.set_TextMatrix(IC, 1, ToSTR(.XValue(IC)))
                                If .YValue(IC, 1) > GetSpecialOutputFlags(0, True) Then
                                    GRD_FailureTransientData_OpeningTransient.set_TextMatrix(IC, 2, ToSTR(.YValue(IC, 1)))
                                Else
                                    GRD_FailureTransientData_OpeningTransient.set_TextMatrix(IC, 2, vbNullString)
                                End If
                            Next IC
                        End With
                    End If
                End If
            Case mCvVsOpenPct.Name
                Dim CvVsOpenPct_Form As New CreateCvVsTime_Form
                Dim ICvsO As Integer
                Dim DataPtsToFill As Integer

                If OPT_Loss_KvConstant.Checked = True Then
                    DataPtsToFill = 7
                Else
                    DataPtsToFill = 0
                End If

                ' Unlike the Cv vs time path, this passes True as the third argument and always
                ' replaces OpenPctInfo and its profile on OK, even when data already exists.
                CvVsOpenPct_Form.SetUpFormBeforeLoad(DataPtsToFill, FormJctObj.JControlValve.OpenPctInfo, True, CreateCvVsTime_Form.cvtimeTypeEnum.cvtimeBoth, FormJctObj.JControlValve.OpenPctProfile)
                CvVsOpenPct_Form.ShowDialog()

                If CvVsOpenPct_Form.DialogResult = System.Windows.Forms.DialogResult.OK Then

                    FormJctObj.JControlValve.OpenPctInfo.CopyMeFrom(CvVsOpenPct_Form.LocalPctOpen)
                    FormJctObj.JControlValve.OpenPctProfile = CvVsOpenPct_Form.OpenPctProfile
                    GRD_PctOpen.Clear(C1.Win.C1FlexGrid.ClearFlags.Content)
                    ResetMaxGridRowsOnDataLoad(GRD_PctOpen, FormJctObj.JControlValve.OpenPctInfo.NumDataPoints, 1, True)
                    LoadPctOpenGridHeaders(False)

                    With FormJctObj.JControlValve.OpenPctInfo
                        For ICvsO = 1 To .NumDataPoints
                            GRD_PctOpen.set_TextMatrix(ICvsO, 1, ToSTR(.XValue(ICvsO)))
                            If .YValue(ICvsO, 1) > GetSpecialOutputFlags(0, True) Then
                                GRD_PctOpen.set_TextMatrix(ICvsO, 2, ToSTR(.YValue(ICvsO, 1)))
                            Else
                                GRD_PctOpen.set_TextMatrix(ICvsO, 2, vbNullString)
                            End If
                        Next ICvsO
                    End With

                End If
            Case mChangeMaxDataPoints.Name
                ' Acts on the same visibility-chosen grid as the other menu actions.
                ComponentData.ChangeMaxAllowedDataPoints(WhichGrid, Me)
        End Select

        Me.Cursor = System.Windows.Forms.Cursors.Default

    End Sub

    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
        HelpLinks(HelpEnum.Control_Valve_Specifications_Window).OpenHelpFile()
    End Sub

    ''' <summary>
    ''' First commits the current junction through UnloadJctData. Then a jump target is taken from
    ''' preset JumpToPipeIndex/JumpToJctIndex or from the find dialog. A cancel, or a choice of the
    ''' same junction, keeps the form as it is. A junction of the same type is reloaded in place. A
    ''' junction of another type, or a pipe, closes this form with OK and leaves the jump indices
    ''' set after it closes.
    ''' </summary>
    Private Sub BTN_Jump_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Jump.Click

        Dim FindWkspcObjForm As New FindWkspcObjects_Form
        Dim Curr_Jct As Integer

        ' Errors are only suppressed when EXE_Mode is True; otherwise they propagate.
        If EXE_Mode = True Then On Error Resume Next

        ' A failed unload also discards any preset jump, so a later click starts from the dialog
        ' again.
        If UnloadJctData() = False Then
            JumpToJctIndex = 0
            JumpToPipeIndex = 0
            Exit Sub
        End If

        Curr_Jct = CurrentJctIndex

        ' The dialog is only shown when no target is preset. A preset pipe or junction is copied
        ' into the dialog object without showing it, and its DialogResult is then read as-is.
        If JumpToPipeIndex = 0 And JumpToJctIndex = 0 Then
            FindWkspcObjForm.ShowJump(Me)
            'Showing the find workspace object form
            FindWkspcObjForm.ShowDialog(Me)
        ElseIf JumpToPipeIndex > 0 Then
            'Set the value in this form
            FindWkspcObjForm.JumpToPipeIndex = JumpToPipeIndex
            FindWkspcObjForm.JumpToJctIndex = 0
        ElseIf JumpToJctIndex > 0 Then
            'Set the value in this form
            FindWkspcObjForm.JumpToPipeIndex = 0
            FindWkspcObjForm.JumpToJctIndex = JumpToJctIndex
        End If

        If FindWkspcObjForm.DialogResult = Windows.Forms.DialogResult.Cancel Or _
            FindWkspcObjForm.JumpToJctIndex = Curr_Jct Then
            ' This is the stay-on-form outcome after UnloadJctData has succeeded; Cancel is
            ' disabled and both pending indices are cleared.
            BTN_Cancel.Enabled = False
            JumpToPipeIndex = 0
            JumpToJctIndex = 0
        ElseIf FindWkspcObjForm.JumpToJctIndex > 0 Then
            ' The types are compared because only a junction of the same type can be shown by this
            ' form.
            If JctObj(FindWkspcObjForm.JumpToJctIndex).JctType = JctObj(Curr_Jct).JctType Then

                'This is a junction of the same type!
                SetFormObj()    'Preset all the data in Junction.Jobj to the form JctObj

                ' CurrentJctIndex is switched only after SetFormObj. New_JctLoad then reloads the
                ' form for the new index while the window stays open.
                CurrentJctIndex = FindWkspcObjForm.JumpToJctIndex
                FORMInput.JumpToJctIndex = CurrentJctIndex

                SelectObjectGraphics(CurrentJctIndex, False)

                New_JctLoad()

                'Current Form is not unloaded
                JumpToPipeIndex = 0
                JumpToJctIndex = 0
            Else
                ' These indices are kept after the form closes; JumpToPipeIndex comes from the
                ' dialog and is 0 in the junction case.
                JumpToJctIndex = FindWkspcObjForm.JumpToJctIndex
                JumpToPipeIndex = FindWkspcObjForm.JumpToPipeIndex
                FORMInput.JumpToJctIndex = JumpToJctIndex

                'This is a junction of different type
                SelectObjectGraphics(JumpToJctIndex, False)

                'The form is being unloaded
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
                ' The dialog is disposed here because Exit Sub skips the Dispose at the end of the
                ' method.
                FindWkspcObjForm.Dispose()
                Exit Sub
            End If

        Else

            JumpToJctIndex = FindWkspcObjForm.JumpToJctIndex
            JumpToPipeIndex = FindWkspcObjForm.JumpToPipeIndex
            FORMInput.JumpToPipeIndex = JumpToPipeIndex

            'Jump to the pipe
            SelectObjectGraphics(-JumpToPipeIndex, False)

            'The form is being unloaded
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
            FindWkspcObjForm.Dispose()
            Exit Sub
        End If

        FindWkspcObjForm.Dispose()
    End Sub

    Private Sub BTN_ChangeIcon_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ChangeIcon.Click

        Junction_Mod.ChangeJctIcon(IMG_Icon, FormJctObj)

    End Sub

    Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click

        If EXE_Mode = True Then On Error Resume Next

        ' The form only closes when UnloadJctData reports success; otherwise the user stays on it.
        If UnloadJctData() = False Then Exit Sub

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub CMB_CustomList_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_CustomList.SelectedIndexChanged

        If EXE_Mode = True Then On Error Resume Next

        Dim ThisCompIndex As Integer
        Dim errTitle As String

        'Get help for this custom list
        If LoadFlag = False And CMB_CustomList.Text = "What is this?" Then
            HelpLinks(HelpEnum.Adding_Custom_Junction_Data_to_the_Component_Database).OpenHelpFile()
            LoadFlag = True
            Junction_Mod.LoadCustomData(CMB_CustomList, 9)
            LoadFlag = False
            Exit Sub
        ElseIf CMB_CustomList.Text = "(None)" Or CMB_CustomList.SelectedIndex < 0 Then
            Exit Sub
        End If

        ' This check comes after the help branch, which tests LoadFlag itself, so the help entry
        ' and the "(None)" exit are handled first.
        If LoadFlag = True Then Exit Sub


        'Load the DBCustomJctData records to this junction
        LoadFlag = True

        ThisCompIndex = GetCustomCompIndex(CMB_CustomList.Text)
        ' Any index of zero or below is treated as not found.
        If ThisCompIndex <= 0 Then
            errTitle = "Could not find specified custom junction type in user library."
            ShowMessage(errTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, Me, -1, System.Windows.Forms.MessageBoxDefaultButton.Button1, Nothing, 0)
            LoadFlag = False
            Exit Sub
        End If

        LoadDataFromCustomObj(ThisCompIndex)
    End Sub

    Private Sub CMB_SameAs_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_SameAs.SelectedIndexChanged

        If EXE_Mode = True Then On Error Resume Next

        If LoadFlag = True Then Exit Sub

        Dim sameas_text As String
        sameas_text = CMB_SameAs.Text
        If String.IsNullOrEmpty(sameas_text) Then Exit Sub

        Dim OtherJctIndex As Integer
        Dim OtherJctTag As Integer

        ' Only index 0 with the parent text is a parent copy; it passes tag 0 and CopyParentData
        ' True. Other entries are copied by index and junction number, and the junction being
        ' edited is skipped.
        If sameas_text = "Parent Junction Data" And CMB_SameAs.SelectedIndex = 0 Then
            OtherJctIndex = CMB_SameAs.RENVEVIAListSelectedValue
            CopyOtherJct(OtherJctIndex, 0, True)
        Else
            OtherJctIndex = CMB_SameAs.RENVEVIAListSelectedValue
            OtherJctTag = JctObj(OtherJctIndex).Number
            If OtherJctIndex = CurrentJctIndex Then Exit Sub

            CopyOtherJct(OtherJctIndex, OtherJctTag, False)

        End If

        'This Sub is complete; set the same as box to the default
        CMB_SameAs.SelectedIndex = -1

        'Make sure highlight is off.
        If HighlightOn = True Then
            ToggleHighlightTwice()
        End If

    End Sub

    Private Sub CMB_SameAs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CMB_SameAs.KeyPress
        ' Every key press is swallowed, so the combo can only be changed by picking from its list.
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Uses JctObj(0) as a scratch slot. The current form values are pushed into FormJctObj and
    ''' copied into slot 0, and CopyDataFromPipeJct_Form is then shown. Whatever slot 0 holds
    ''' afterwards is copied back into FormJctObj and reloaded onto the form.
    ''' </summary>
    Private Sub CopyOtherJct(ByRef OtherJctIndex As Integer, ByRef OtherJctTag As Integer, ByRef CopyParentData As Boolean)

        If EXE_Mode = True Then On Error Resume Next

        ' Index 0 is the scratch slot itself, so there is nothing to copy from.
        If OtherJctIndex = 0 Then Exit Sub

        ' A parent copy requires a real junction (CurrentJctIndex > 0), so it is skipped when slot
        ' 0 is the junction being edited.
        If CopyParentData = True And CurrentJctIndex = 0 Then Exit Sub

        Dim CopyDataFromPipeJct_Form As CopyDataFromPipeJct_Form

        '1> We need to copy the other junction to the one being edited.
        If CurrentJctIndex > 0 Or JctObj(0) Is Nothing Then
            JctObj(0) = Nothing

            JctObj(0) = New JunctionCommon
            JctObj(0).InitializeJctType(9)
        End If

        Transfer_ControlValve_Data(False)
        ' Transfer_ControlValve_Data runs first so that slot 0 starts from the values currently on
        ' screen. The same argument 5 is used for the copy back.
        JctObj(0).CopyMeFrom(FormJctObj, 5)
        CopyDataFromPipeJct_Form = New CopyDataFromPipeJct_Form

        CopyDataFromPipeJct_Form.OtherObjTag = OtherJctTag
        CopyDataFromPipeJct_Form.OtherObjIndex = OtherJctIndex

        If CopyParentData = True Then
            CopyDataFromPipeJct_Form.OtherJctType = FormJctObj.JctType
            CopyDataFromPipeJct_Form.ShowJctSameAsParent(Me)
        Else
            CopyDataFromPipeJct_Form.ShowJctSameAs(Me)
        End If

        If CopyDataFromPipeJct_Form.Cancelled = True Then
            ' The scratch slot is only released when it is not the junction being edited.
            If CurrentJctIndex > 0 Then
                JctObj(0) = Nothing
            End If
            CopyDataFromPipeJct_Form = Nothing
            Exit Sub
        End If

        'Clean up the Copy Data Form used here - the real purpose of the form is to 
        'find a junction to copy.
        CopyDataFromPipeJct_Form = Nothing

        'Load the temporary data to FormObj
        FormJctObj.CopyMeFrom(JctObj(0), 5)

        'Now, load data to form
        LoadFlag = True
        ' LoadFlag is held True while controls are repopulated, so the SameAs and CustomList
        ' change handlers return early instead of starting another copy or load.
        Load_ControlValveData()
        LoadFlag = False

        If CurrentJctIndex > 0 Then
            ' Releases the scratch slot under the same rule as the cancel path.
            JctObj(0) = Nothing
        End If

        'This Sub is complete; make sure the highlight is off.
        If HighlightOn = True Then
            ToggleHighlightTwice()
        End If

    End Sub

End Class
