' Handles the tank junction specification window. It loads a custom library entry or another
' junction's data into the working object FormJctObj, validates the entries, and writes the result
' back into JctObj(CurrentJctIndex). Both BTN_OK and BTN_Jump go through UnloadJctData, which
' first calls DataOnCloseOK (field checks, then CheckGRD_PipeData and CheckGRDS_Transient), then
' Transfer_Tank_Data, consistency and save-state checks, undo registration and finally CopyMeFrom.
' LoadFlag is shared state: it is held True while data is pushed into controls, so the
' CMB_CustomList and CMB_SameAs handlers ignore the change events that loading raises. JctObj(0)
' serves as a scratch slot while copying data from another junction.
Option Compare Text
Option Strict Off
Option Explicit On

Imports DevExpress.XtraEditors
Imports System.IO
Imports System.Text
Imports EPAnetNameSpace
Imports C1.Win.C1FlexGrid
Imports Arrow.RawData
Imports TLC.UnitsConversion
Imports DevExpress.XtraCharts
Imports AFT.RegistryUtils
Imports Arrow.Utilities
Partial Friend Class Tank_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm
    Implements iCommonJunctionTransientform

    Public WithEvents TAB_Status As RENVEVIATabPage
    Public WithEvents TAB_Notes As RENVEVIATabPage
    Public WithEvents TXT_Notes As System.Windows.Forms.TextBox
    Public WithEvents TXT_DesignFactorJct As System.Windows.Forms.TextBox
    Public WithEvents IMG_Icon As System.Windows.Forms.PictureBox
    Public WithEvents TAB_Transient As RENVEVIATabPage

    ''' <summary>
    ''' Returns a new Button on each read that is never added to the form, which meets the transient
    ''' interface without a failure-graph button here.
    ''' </summary>
    Public ReadOnly Property cBTN_ShowFailureGraph_OpeningTransient() As System.Windows.Forms.Button Implements iCommonJunctionTransientform.cBTN_ShowFailureGraph_OpeningTransient
        Get
            Return New System.Windows.Forms.Button
        End Get
    End Property

    ''' <summary>
    ''' Errors from DisposeControls are swallowed so that they cannot stop the form from closing.
    ''' </summary>
    Private Sub FrmClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            DisposeControls(Me)
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Setting global-edit usage hides the Status tab; setting any other usage afterwards does not
    ''' show it again.
    ''' </summary>
    Public Property FormUsage() As specwinUsageEnum
        Get
            FormUsage = mvarFormUsage
        End Get
        Set(ByVal Value As specwinUsageEnum)
            mvarFormUsage = Value
            If mvarFormUsage = specwinUsageEnum.specwinUsageGlobalEdit Then
                TAB_Status.TabVisible = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' The tab gets image 1 when the first transient grid's data varies in either Y column, and no
    ''' image (-1) otherwise. The grid is read only while OPT_ApplyTransient_None is checked; in
    ''' every other case the tab is marked as having no data.
    ''' </summary>
    Private Sub CheckTransientOnTab()
        Dim TabHasData As Boolean
        Dim OptionsObj As RawDataSet

        With Me.TAB_Transient
            If Me.OPT_ApplyTransient_None.Checked Then
                OptionsObj = New RawDataSet
                With OptionsObj
                    ' Two Y groups are needed so that both transient columns are loaded and tested
                    ' by YDataVaries.
                    .ResetNumYGroups(2)
                    .XUnits = ParameterData.PreferredUnits(24)
                    .YUnits(1) = "None"
                    .YUnits(2) = "None"
                    .TransferDataFromGrid(Me.GRD_TransientData_FirstTransient, 1, 2, 1, 0)
                    TabHasData = (.YDataVaries(1) Or .YDataVaries(2))
                End With
                OptionsObj = Nothing
            Else
                TabHasData = False
            End If

            .Text = Me.TAB_Transient.Text.Trim
            If TabHasData Then
                .ImageIndex = 1
            Else
                .ImageIndex = -1
            End If
        End With

    End Sub

    ''' <summary>
    ''' Replaces the working object with a fresh temporary junction of type 2, so that no values
    ''' from the previous junction carry over when another tank is loaded after a jump.
    ''' </summary>
    Private Sub SetFormObj()
        FormJctObj = Nothing
        FormJctObj = New JunctionCommon
        FormJctObj.InitializeJctType(2)
        FormJctObj.ThisIsATempObj = True
    End Sub
    ''' <summary>
    ''' Read-only mode hides OK, turns Cancel into Close and disables jumping, Same As and
    ''' custom-list loading; the read-only label takes the OK button's place.
    ''' </summary>
    Private Sub SetupReadOnly()
        Me.BTN_OK.Visible = False
        Me.BTN_Cancel.Text = "Close"
        Me.BTN_Jump.Enabled = False
        Me.CMB_SameAs.Enabled = False
        Me.LBL_SameAs.Enabled = False
        Me.CMB_CustomList.Enabled = False
        Me.LBL_CustomList.Enabled = False

        With Me.LBL_ReadOnly
            .Left = Me.BTN_OK.Left
            .Top = Me.BTN_OK.Top
            .Visible = True
        End With
    End Sub



    ''' <summary>
    ''' The order matters. The custom entry is set up before it is copied into FormJctObj.
    ''' OriginalCustomData is captured right after that copy and before the optimization and
    ''' transient transfers. The custom data is unloaded only after those transfers, and the
    ''' controls are filled last with LoadFlag set. In EXE mode, a failing step does not stop the
    ''' sequence.
    ''' </summary>
    Private Sub LoadDataFromCustomObj(ByRef CustomIndex As Integer)
        If EXE_Mode Then On Error Resume Next
        LoadFlag = True

        CustomJctObj(CustomIndex).SetUpCustomData(0, "")
        FormJctObj.SetInternalToCustomJct(CustomJctObj(CustomIndex))

        OriginalCustomData = FormJctObj.JTank.BuildJctTypeData(True)
        FormJctObj.CustomName = CustomJctObj(CustomIndex).CustomName

        TransferOptimizationData()
        TransferTransientData()
        CustomJctObj(CustomIndex).UnloadCustomData()
        Load_TankData()

        LoadFlag = False
        ' Toggling twice leaves highlighting in its previous on/off state while it is applied
        ' again to the refilled controls.
        If HighlightOn <> 0 Then
            ToggleHighlightTwice()
        End If

    End Sub

    ''' <summary>
    ''' SuppressClearOutput is reset so that a cancelled edit does not carry that suppression
    ''' forward.
    ''' </summary>
    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
        Cancelled = True
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        SuppressClearOutput = False
        Me.Close()

    End Sub

    ''' <summary>
    ''' Re-evaluates the Notes tab marker after the text is cleared.
    ''' </summary>
    Private Sub BTN_ClearText_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Me.TXT_Notes.Text = ""
        CheckNotesOnTab(Me.TAB_Notes, Me.TXT_Notes.Text)
    End Sub

    Private Sub TXT_Notes_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        CheckNotesOnTab(Me.TAB_Notes, Me.TXT_Notes.Text)
    End Sub

    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
        HelpLinks(HelpEnum.Reservoir_Tank_Specifications_Window).OpenHelpFile()
    End Sub


    ''' <summary>
    ''' The current junction is saved through UnloadJctData before any jump. If validation fails,
    ''' the pending jump targets are cleared and the form stays open on the current data.
    ''' </summary>
    Private Sub BTN_Jump_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Jump.Click
        Dim OldJctIndex As Integer
        Dim frmJump As FindWkspcObjects_Form

        frmJump = New FindWkspcObjects_Form

        If EXE_Mode Then On Error Resume Next
        If Not UnloadJctData() Then
            JumpToJctIndex = 0
            JumpToPipeIndex = 0
            Exit Sub
        End If

        OldJctIndex = CurrentJctIndex

        ' With no preset target, the picker dialog is shown. Otherwise the preset index is handed
        ' to frmJump and the dialog is never displayed, so its DialogResult stays at None and the
        ' preset target is used.
        If JumpToPipeIndex = 0 And JumpToJctIndex = 0 Then
            frmJump.ShowJump(Me)
            frmJump.ShowDialog(Me)
        Else
            If JumpToPipeIndex > 0 Then
                frmJump.JumpToPipeIndex = JumpToPipeIndex
                frmJump.JumpToJctIndex = 0
            ElseIf JumpToJctIndex > 0 Then
                frmJump.JumpToPipeIndex = 0
                frmJump.JumpToJctIndex = JumpToJctIndex
            End If
        End If

        ' A cancelled picker, or a choice of the same junction, leaves the form open. The edits
        ' were already written by UnloadJctData, so Cancel is disabled.
        If frmJump.DialogResult = Windows.Forms.DialogResult.Cancel Or frmJump.JumpToJctIndex = OldJctIndex Then
            BTN_Cancel.Enabled = False
            JumpToPipeIndex = 0
            JumpToJctIndex = 0
        Else
            If frmJump.JumpToJctIndex > 0 Then
                ' For a target of the same junction type, this form reloads in place. For another
                ' type, the target indices stay in JumpToJctIndex/JumpToPipeIndex and the form
                ' closes with OK.
                If JctObj(frmJump.JumpToJctIndex).JctType = JctObj(OldJctIndex).JctType Then
                    SetFormObj()
                    CurrentJctIndex = frmJump.JumpToJctIndex
                    FORMInput.JumpToJctIndex = CurrentJctIndex
                    SelectObjectGraphics(CurrentJctIndex, False)
                    New_JctLoad()
                    JumpToPipeIndex = 0
                    JumpToJctIndex = 0
                Else
                    JumpToJctIndex = frmJump.JumpToJctIndex
                    JumpToPipeIndex = frmJump.JumpToPipeIndex

                    FORMInput.JumpToJctIndex = JumpToJctIndex
                    SelectObjectGraphics(JumpToJctIndex, False)
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Me.Close()
                End If
            Else
                JumpToJctIndex = frmJump.JumpToJctIndex
                JumpToPipeIndex = frmJump.JumpToPipeIndex

                FORMInput.JumpToPipeIndex = JumpToPipeIndex
                ' Pipes are passed to SelectObjectGraphics as negative indexes; for example, pipe
                ' 4 is selected as -4.
                SelectObjectGraphics(-JumpToPipeIndex, False)
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        End If

        frmJump.Dispose()
    End Sub

    Private Sub BTN_ChangeIcon_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ChangeJctIcon(Me.IMG_Icon, FormJctObj)
    End Sub

    ''' <summary>
    ''' Copies the current cell's text down the whole column, but only for loss columns 2 and 3. For
    ''' example, entering 0.5 in row 3, column 2 and clicking the button sets column 2 of every row
    ''' from 1 to Rows-1 to "0.5".
    ''' </summary>
    Private Sub BTN_MakePipesSame_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_MakePipesSame.Click
        Dim Row1 As Integer
        Dim StringAtCurrentCell As String

        With Me.GRD_PipeData

            If .Col <> 2 And .Col <> 3 Then
                Exit Sub 'only apply to loss columns.
            End If

            StringAtCurrentCell = .TextMatrix(.Row, .Col)
            For Row1 = 1 To .Rows - 1
                .TextMatrix(Row1, .Col) = StringAtCurrentCell
            Next

        End With
    End Sub

    ''' <summary>
    ''' The form closes with OK only when UnloadJctData has validated and stored the data.
    ''' </summary>
    Private Sub BTN_OK_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click
        If EXE_Mode Then On Error Resume Next

        If Not UnloadJctData() Then
            Exit Sub
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns False and leaves JctObj untouched when any of these happens: validation fails, the
    ''' user declines a number change that would clear output, the user answers Yes to the
    ''' steady/transient consistency warning, or the save-state check returns -999. Only when none
    ''' of these occurs is FormJctObj copied into JctObj(CurrentJctIndex) with mode 2.
    ''' </summary>
    Private Function UnloadJctData() As Boolean
        Dim UserAuthorizesClearOutput As Boolean = True
        Dim BuildStringAfterFormClosedButBeforeUserClicksYesOnSaveObjChanges As String

        If EXE_Mode Then On Error Resume Next

        If DataOnCloseOK() = 0 Then
            UnloadJctData = False
            Exit Function
        End If


        ' A changed junction number on an existing junction asks the user first. A cancel restores
        ' the saved flag and aborts. Acceptance marks the output for erasure, and it sets
        ' UserAuthorizesClearOutput False, which skips the later save-state check.
        If FormUsage = specwinUsageEnum.specwinUsageNormal Then
            If CInteger(cTXT_JctNumber.Text, False) <> FormJctObj.Number Then
                'Then object number is changing. If current model has results and thus output ICO types are visible, then clear out output.
                If cCurrentJctIndex > 0 Then  'If cCurrentJctIndex is <=0 then there is no clearoutput issue.
                    UserAuthorizesClearOutput = False
                    SuppressClearOutput = False

                    If UserCancelCheck(False, False) Then
                        SuppressClearOutput = True
                        ModelSavedStateAfterClose = ModelSavedFlag
                        UnloadJctData = False
                        Exit Function
                    Else
                        'User okayed being taken into output ICO types, so output must be cleared.
                        ModelSavedStateAfterClose = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired
                    End If
                End If
            End If
        End If

        ' FormJctObj must hold the control values before the consistency, graphics and save-state
        ' comparisons below run.
        Transfer_Tank_Data(True)

        If FormUsage = specwinUsageEnum.specwinUsageNormal Then
            Dim Consistent As Boolean = True
            Dim AppNumber = GetAppNumber("")
            ' For application number 20, the consistency check is skipped when the temperature or
            ' surface pressure units are not recognised.
            If AppNumber = 20 Then
                If Not UnitsExist(FormJctObj.JTank.TemperatureUnits) Or Not UnitsExist(FormJctObj.JTank.SurfacePressureUnits) Then Consistent = False
            End If
            If Consistent Then
                If FormJctObj.JTank.SteadyTransientConsistent(FormJctObj, BuildStringAfterFormClosedButBeforeUserClicksYesOnSaveObjChanges, False) = False Then
                    ' Answering Yes to the warning keeps the form open so the data can be
                    ' corrected.
                    If ShowMessage(BuildStringAfterFormClosedButBeforeUserClicksYesOnSaveObjChanges, MsgBoxStyle.YesNo, vbExclamation, Nothing) = Windows.Forms.DialogResult.Yes Then
                        UnloadJctData = False
                        Exit Function
                    End If
                End If
            End If
        End If
        ' A change in whether the tank's first Y data group varies flags a graphics change.
        If FormJctObj.JTank(0).YDataVaries(1) <> JctObj(CurrentJctIndex).JTank(0).YDataVaries(1) Then GraphicsChange = True


        If FormUsage = specwinUsageEnum.specwinUsageNormal And UserAuthorizesClearOutput Then

            ' A result of -999 means the user backed out. The saved-state flag is restored and the
            ' form stays open.
            ModelSavedStateAfterClose = FormJctObj.GetSaveStateAndCheckForClearOutput_JunctionPropertyChanges(OutputDependentBuildStringUponEntry, FullBuildStringUponFormEntry)
            If ModelSavedStateAfterClose = -999 Then
                ModelSavedStateAfterClose = ModelSavedFlag
                UnloadJctData = False
                Exit Function
            End If
        End If


        ' A change in icon size triggers a redraw only when the junction is currently selected.
        If FormJctObj.ImageSize <> JctObj(CurrentJctIndex).ImageSize Then
            If JctObj(CurrentJctIndex).Selected = True Then
                GraphicsChange = True
            End If
        End If

        ' The tag change is recorded and its undo set closed before the working object overwrites
        ' the model junction.
        If FormJctObj.Number <> CInteger(cTXT_JctNumber.Text, False) Then
            'The junction name (a tag) is changing.
            UndoRedoManager.AddAction_JctTagChanged(FormJctObj.Number, CInteger(cTXT_JctNumber.Text, False))

            UndoRedoManager.FinalizeUndoSet(False)
        End If


        'Now Set the temp JctObj into the original JctObj
        JctObj(CurrentJctIndex).CopyMeFrom(FormJctObj, 2)

        ' The final specification transfer runs only for the normal and no-jump usages, not for
        ' global edit.
        If FormUsage = specwinUsageEnum.specwinUsageNormal Or FormUsage = specwinUsageEnum.specwinUsageNormalNoJump Then
            DoFinalJctSpecXfer(Me, CurrentJctIndex)
        End If
        With JctObj(CurrentJctIndex)
            ' When ElevationSpecified is 2, this junction's elevation and units are remembered as
            ' the last-used values.
            If ParameterData.ElevationSpecified = 2 Then
                ParameterData.LastElevation = .Elevation
                ParameterData.LastElevationUnits = .ElevationUnits
            End If
        End With

        Return True
    End Function

    ''' <summary>
    ''' The "What is this?" entry opens help and then repopulates the list. LoadFlag is held during
    ''' repopulation so the resulting selection events are ignored.
    ''' </summary>
    Private Sub CMB_CustomList_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_CustomList.SelectedIndexChanged
        Try
            Dim CustomIndex As Integer
            Dim Msg As String
            If LoadFlag = False And Me.CMB_CustomList.Text = "What is this?" Then
                'open help file
                HelpLinks(HelpEnum.Adding_Custom_Junction_Data_to_the_Component_Database).OpenHelpFile()
                LoadFlag = True

                Junction_Mod.LoadCustomData(Me.CMB_CustomList, 2)

                LoadFlag = False

                Exit Sub
            End If

            ' "(None)", no selection, or a change made during loading does nothing. LoadFlag is
            ' set here and cleared by LoadDataFromCustomObj or the lookup-failure branch.
            If CMB_CustomList.Text = "(None)" Or CMB_CustomList.SelectedIndex < 0 Then Exit Sub
            If LoadFlag Then Exit Sub
            LoadFlag = True

            CustomIndex = GetCustomCompIndex(CMB_CustomList.Text)

            If CustomIndex <= 0 Then
                Msg = "Could not find specified custom junction type in user library."
                ShowMessage(Msg, MsgBoxStyle.ApplicationModal, vbExclamation, Me)
                LoadFlag = False
                Exit Sub
            End If

            LoadDataFromCustomObj(CustomIndex)

        Catch ex As Exception
            ShowMessage(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' Interface entry point that loads a custom library entry directly into this form.
    ''' </summary>
    Public Sub cShowCustomJctEdit(ByRef CustomIndex As Integer) Implements iCommonJunctionForm.cShowCustomJctEdit
        Try
            LoadDataFromCustomObj(CustomIndex)
        Catch ex As Exception
            ShowMessage(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Marking every key as handled blocks typing, so Same As can change only by choosing from the
    ''' list.
    ''' </summary>
    Private Sub CMB_SameAs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CMB_SameAs.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' "Parent Junction Data" at list index 0 copies parent data. Choosing the junction being
    ''' edited does nothing. Any other choice copies that junction's data, passing its tag.
    ''' </summary>
    Private Sub CMB_SameAs_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_SameAs.SelectedIndexChanged
        Dim selectedItemValue As Integer
        Dim OldJctTag As Integer


        If EXE_Mode Then On Error Resume Next

        If LoadFlag = True Then Exit Sub
        Dim SelectedText As String = CMB_SameAs.Text


        If String.IsNullOrEmpty(SelectedText) Then
            Exit Sub
        ElseIf SelectedText = "Parent Junction Data" And CMB_SameAs.RENVEVIAListGetIndex(CMB_SameAs.SelectedItem.value) = 0 Then
            selectedItemValue = CMB_SameAs.RENVEVIAListSelectedValue()
            CopyOtherJct(selectedItemValue, 0, True)
        Else
            selectedItemValue = CMB_SameAs.RENVEVIAListSelectedValue()
            OldJctTag = JctObj(selectedItemValue).Number
            If selectedItemValue = CurrentJctIndex Then
                Exit Sub
            Else
                CopyOtherJct(selectedItemValue, OldJctTag, False)
            End If
        End If

        ' Resetting to -1 lets the same entry be chosen again. The change event this raises sees
        ' empty text and exits at the IsNullOrEmpty check.
        CMB_SameAs.SelectedIndex = -1
        If HighlightOn <> 0 Then
            ToggleHighlightTwice()
        End If
    End Sub

    ''' <summary>
    ''' JctObj(0) serves as the scratch object. It is recreated when an existing junction is being
    ''' edited or when the slot is empty, and it is filled with the current form data using copy
    ''' mode 1. After the dialog, the result is read back from JctObj(0) with mode 5 and reloaded
    ''' into the controls under LoadFlag.
    ''' </summary>
    Private Sub CopyOtherJct(ByRef OtherJctIndex As Integer, ByRef OtherJctTag As Integer, ByRef CopyParentData As Boolean)
        Dim CopyForm As CopyDataFromPipeJct_Form
        If EXE_Mode Then On Error Resume Next

        If OtherJctIndex = 0 Then Exit Sub

        ' Copying parent data requires an existing junction, so it is ignored while
        ' CurrentJctIndex is 0.
        If CopyParentData = True And CurrentJctIndex = 0 Then Exit Sub


        If CurrentJctIndex > 0 Or JctObj(0) Is Nothing Then
            'Create a temporary junction object to be default case in the form.
            JctObj(0) = Nothing
            JctObj(0) = New JunctionCommon
            JctObj(0).InitializeJctType(2)
        End If

        'Transfer the form data into the temporary object before copying
        Transfer_Tank_Data(False)
        JctObj(0).CopyMeFrom(FormJctObj, 1)

        CopyForm = New CopyDataFromPipeJct_Form
        With CopyForm
            .OtherObjTag = OtherJctTag
            .OtherObjIndex = OtherJctIndex

            If CopyParentData Then
                .OtherJctType = FormJctObj.JctType
                .ShowJctSameAsParent(Me)
            Else
                .ShowJctSameAs(Me)
            End If

            If .Cancelled = True Then
                ' The scratch slot is cleared only when an existing junction is edited; with
                ' CurrentJctIndex 0, JctObj(0) is kept.
                If CurrentJctIndex > 0 Then 'Then there was a temporary object so set it to nothing
                    JctObj(0) = Nothing
                End If
                CopyForm = Nothing
            Else
                CopyForm = Nothing
                'Now Load data into form
                FormJctObj.CopyMeFrom(JctObj(0), 5)
                LoadFlag = True
                Load_TankData()
                LoadFlag = False

                If CurrentJctIndex > 0 Then 'Then there was a a temporary object so set it to nothing
                    JctObj(0) = Nothing
                End If

                If HighlightOn <> 0 Then ToggleHighlightTwice()

            End If
        End With
    End Sub

    ''' <summary>
    ''' Returns -1 when every check passes and 0 when any check reports an error or clears
    ''' CloseFormFlag. CloseFormFlag is set True first, so that a check can veto closing by clearing
    ''' it.
    ''' </summary>
    Private Function DataOnCloseOK() As Integer
        Dim ErrorsExist As Boolean
        Dim StringBuilder As StringBuilder = New StringBuilder


        Try

            DataOnCloseOK = -1
            CloseFormFlag = True
            ErrorsExist = False

            If CurrentJctIndex > 0 Then
                ' An empty number field is refilled with the junction's stored number instead of
                ' being reported as an error.
                If String.IsNullOrEmpty(TXT_JctNumber.Text) Then
                    TXT_JctNumber.Text = ToSTR(JctObj(CurrentJctIndex).Number)
                Else
                    ChkJctNum(Me, ErrorsExist)
                End If
            End If

            CheckSpecWinPressure(TXT_TankPressure, CMB_TankPressureUnits, CStr("Pressure"), ErrorsExist, True)

            ' The same text box is validated as a temperature or as an enthalpy, depending on the
            ' selected heat option; with neither option selected, it is not checked.
            If OPT_HeatType_Temperature.Checked Then
                CheckSpecWinTemperature(TXT_TankTemperature, CMB_TankTemperatureUnits, ErrorsExist, True, "")
            ElseIf OPT_HeatType_Enthalpy.Checked Then
                CheckSpecWinEnthalpy(TXT_TankTemperature, CMB_TankTemperatureUnits, ErrorsExist)
            End If

            ' Design factor must be strictly greater than 0 and has no upper limit.
            CheckParameterMagnitude(TXT_DesignFactorJct, "Design Factor", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorsExist, False, True, "")


            ' The missing maximum pressure only produces a warning. ErrorsExist is not set, so
            ' closing still proceeds.
            Dim MaxPressureMissing As Boolean = OPT_ReservoirModel_FiniteClosed.Checked And String.IsNullOrEmpty(TXT_MaxPressure.Text) And CMB_TransientModel.RENVEVIAListSelectedValue() = 3
            Dim TransientDataEntered As Boolean = GridHasData(Me.GRD_TransientData_FirstTransient, 1, 1, 2, True)
            If MaxPressureMissing And TransientDataEntered Then
                StringBuilder.Clear()
                StringBuilder.AppendLine("Transient relief pressure data is entered but no Limit Maximum Pressure was entered. Transient data will not be saved.")
                ShowMessage(StringBuilder, MsgBoxStyle.OkOnly, vbExclamation, Me)
            End If
            CheckGRD_PipeData(ErrorsExist)  'this handles incompatible loss data as well as no pipes.

            ' Next make sure that all entered data that can be visible is error free.

            CheckGRDS_Transient(ErrorsExist)

            If CloseFormFlag = False Then
                ErrorsExist = True
            End If

            If ErrorsExist Then
                DataOnCloseOK = 0
            End If

        Catch ex As Exception
            ShowMessage(ex, Me, "")
        End Try


    End Function

    ''' <summary>
    ''' Grid cells may be empty, but any non-numeric entry stops the check with one message. The
    ''' first grid starts at row 1, or at row 2 when the transient model is not 3 and time-based
    ''' start is checked. For example, with model 1 and time start selected, row 1 of the first grid
    ''' is not checked. The second grid is always checked from row 1.
    ''' </summary>
    Private Sub CheckGRDS_Transient(ByRef ErrorsExist As Boolean)
        Dim ErrMessage As String = ""
        Dim RowForStartFromSteady As Integer
        RowForStartFromSteady = 1
        If Me.CMB_TransientModel.RENVEVIAListSelectedValue <> 3 Then
            If Me.OPT_StartTransient_Time.Checked Then RowForStartFromSteady = 2
        End If

        With Me.GRD_TransientData_FirstTransient
            For RowCount = RowForStartFromSteady To .Rows - 1
                For ColCount = 0 To .Cols - 1
                    Dim EntryString As String = .GetData(RowCount, ColCount)
                    If String.IsNullOrEmpty(EntryString) = False AndAlso Not IsNumeric(EntryString) Then
                        ErrMessage = "Only real numbers are allowed for transient data fields."
                        ErrorsExist = True
                        ShowMessage(ErrMessage, MsgBoxStyle.ApplicationModal, vbExclamation, Me)
                        Exit Sub
                    End If
                Next
            Next
        End With

        With Me.GRD_TransientData_SecondTransient
            For RowCount = 1 To .Rows - 1
                For ColCount = 0 To .Cols - 1
                    Dim EntryString As String = .GetData(RowCount, ColCount)
                    If String.IsNullOrEmpty(EntryString) = False AndAlso Not IsNumeric(EntryString) Then
                        ErrMessage = "Only real numbers are allowed for transient data fields."
                        ErrorsExist = True
                        ShowMessage(ErrMessage, MsgBoxStyle.ApplicationModal, vbExclamation, Me)
                        Exit Sub
                    End If
                Next
            Next
        End With

    End Sub

    ''' <summary>
    ''' Does nothing when the junction has no pipes. From column 2 onward, empty cells are skipped.
    ''' Text that is not a number is rejected in columns 2 and 3, and a value that converts below
    ''' zero is rejected in every checked column. For example, "-0.2" parses but fails the negative
    ''' check.
    ''' </summary>
    Private Sub CheckGRD_PipeData(ByRef ErrorsExist As Boolean)
        If FormJctObj.NumberOfPipes = 0 Then
            Exit Sub
        End If

        Dim ErrMessage As String = ""
        With GRD_PipeData
            For rowCount = 1 To .Rows - 1
                For ColCount = 2 To .Cols - 1
                    Dim EntryString As String = .GetData(rowCount, ColCount)
                    If String.IsNullOrEmpty(EntryString) Then Continue For
                    Dim LossType = GetLossTypeForRow(rowCount)

                    Dim numericvalue As Double
                    If Double.TryParse(EntryString, numericvalue) = False Then
                        If ColCount = 2 Or ColCount = 3 Then
                            ErrMessage = "Pipe data entries must be real numbers. Please enter new pipe data."
                            ShowMessage(ErrMessage, MsgBoxStyle.ApplicationModal, vbExclamation, Me)
                            ErrorsExist = True
                            Exit Sub
                        End If
                    End If
                    If CSingle(EntryString, False, False) < 0 Then
                        ErrMessage = "Loss factors cannot be negative. Please enter a new loss factor."
                        ShowMessage(ErrMessage, MsgBoxStyle.ApplicationModal, vbExclamation, Me)
                        ErrorsExist = True
                        Exit Sub
                    End If
                Next
            Next
        End With
    End Sub
End Class
