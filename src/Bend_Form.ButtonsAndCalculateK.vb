Option Compare Text

Partial Friend Class Bend_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm
    Implements iSpecWinOptimization

    '----------------------------------------------------------------------------------------------------------------------------------
    'Some of The functionality for this form is based upon information found In document
    '"A brief Guide To Piping System Drop Design", And from "Flow Of Fluids Through Valves, Fittings, And Pipe",
    'Published by the Crane Company, March 1988, Revision No. 5

    private Sub LoadDataFromCustomObj(ByRef CustomIndex As Integer)
        'Designed for where custom data from DB is to be placed into program
        'Program data from custom obj is moved to Form JctObj then moved to form.
        'Custom data repacked into ProgJctData and Lengths (if necessary)
        If EXE_MODE Then On Error Resume Next

        ' Set while values are pushed into controls, so their change events ignore the load. It is
        ' cleared at the end of this routine.
        LoadFlag = True

        'Clean custom junction data
        With CustomJctObj(CustomIndex)
            Dim CustomDia = 0, CustomDiaName As String = ""
            ' Paired with UnloadCustomData below; the library object is prepared only for the
            ' duration of this copy.
            .SetUpCustomData(CustomDia, CustomDiaName)

            'Replace complete internal jct object with custom jct object.
            FormJctObj.SetInternalToCustomJct(CustomJctObj(CustomIndex))

            ' Taken after the library data replaces the internal object, before any form edits.
            OriginalCustomData = FormJctObj.JElbow.BuildJctTypeData(True) 'Generates String with Elbow Specific Data
            FormJctObj.CustomName = CustomJctObj(CustomIndex).CustomName
            'Extracts Optimization Data from Arrays to Form Variables and Objects
            TransferOptimizationData()

            ' Runs after the copy into FormJctObj has been made.
            CustomJctObj(CustomIndex).UnloadCustomData()
        End With

        'Load form data from form elbow object
        Load_ElbowData()

        LoadFlag = False

        'Turn on highlight if it was on.
        If HighlightOn = -1 Then Call ToggleHighlightTwice()
    End Sub
    Public Sub cShowCustomJctEdit(ByRef CustomIndex As Integer) Implements iCommonJunctionForm.cShowCustomJctEdit
        If EXE_MODE Then On Error Resume Next

        LoadDataFromCustomObj(CustomIndex)

    End Sub

    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
        Cancelled = True
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        ' Cancel always clears SuppressClearOutput.
        SuppressClearOutput = False
        Me.Close()
    End Sub

    Private Sub BTN_ChangeIcon_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ChangeIcon.Click
        Call ChangeJctIcon(IMG_Icon, FormJctObj)

    End Sub

    Private Sub BTN_ClearText_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ClearText.Click
        TXT_Notes.Text = ""
        ' The notes tab indicator is refreshed after clearing.
        Call CheckNotesOnTab(TAB_Notes, TXT_Notes.Text)
    End Sub

    Private Sub BTN_SetJctCost_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SetJctCost.Click
        Dim DResult As System.Windows.Forms.DialogResult
        Dim CostForm As CostApplicationMgr_Form
        Dim Index As Integer


        'Setup Temporary JctObj(0)
        If CurrentJctIndex > 0 Then
            ' CostApplicationMgr_Form works on slot 0 (see SetupForm below). For an existing
            ' junction the slot is rebuilt as a copy of FormJctObj; for a new one it is used as it
            ' is.
            JctObj(0) = Nothing
            JctObj(0) = New JunctionCommon
            JctObj(0).InitializeJctType(FormJctObj.JctType)
            JctObj(0).CopyMeFrom(FormJctObj, 9)
        End If

        CostForm = New CostApplicationMgr_Form
        CostForm.SetupForm(objtypesEnum.objtypeJct, 0)

        'Show form and see if data was changed.
        DResult = CostForm.ShowDialog(Me)

        ' Only OK copies the cost data back with the same mode 9. Any other result leaves
        ' FormJctObj unchanged.
        If DResult = Windows.Forms.DialogResult.OK Then
            '---------------------------------
            'Copy temporary form jctdata to form jct obj
            FormJctObj.CopyMeFrom(JctObj(0), 9)

            'Reload label data
            Call FillJctCostInfo(LST_CostsInfo, FormJctObj)
        End If


        CostForm.Dispose()
    End Sub
    Private Sub TXT_Notes_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_Notes.Leave
        Call CheckNotesOnTab(TAB_Notes, TXT_Notes.Text)
    End Sub


    Private Sub BTN_SizingSummary_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SizingSummary.Click
        Dim Form As New CostSummary_Form
        Form.ShowDialog(Me)
        Form.Dispose()
    End Sub
    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
        HelpLinks(HelpEnum.Bend_Specifications_Window).OpenHelpFile()
    End Sub
    Private Sub BTN_Jump_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Jump.Click
        Dim CurrentJx As Integer
        Dim Form As New FindWkspcObjects_Form
        'Used To Unload out of jump form And interact With main sections of program.
        If EXE_MODE Then On Error Resume Next

        'Try to unload pipe form data.
        If UnloadJctData() = False Then
            ' Unloading failed, so pending jump targets are dropped and the form stays open on the
            ' current junction.
            JumpToJctIndex = 0
            JumpToPipeIndex = 0
        Else
            CurrentJx = CurrentJctIndex

            If JumpToPipeIndex = 0 And JumpToJctIndex = 0 Then
                'Find Pipe To Jump To if one hasn't been selected.
                Form.ShowJump(Me)
                Form.ShowDialog(Me)
            Else
                'Else use values passed into this form
                If JumpToPipeIndex > 0 Then
                    ' If both a pipe and a junction target were passed in, the pipe wins.
                    Form.JumpToPipeIndex = JumpToPipeIndex
                    Form.JumpToJctIndex = 0
                Else
                    If JumpToJctIndex > 0 Then
                        Form.JumpToPipeIndex = 0
                        Form.JumpToJctIndex = JumpToJctIndex
                    End If
                End If
            End If

            'Clicked cancel on form or jct number was same as current jct number... exit jump function.
            If Form.DialogResult = Windows.Forms.DialogResult.Cancel Or Form.JumpToJctIndex = CurrentJx Then
                ' The form data has already been unloaded at this point, so Cancel is disabled for
                ' the rest of the session.
                BTN_Cancel.Enabled = False
                JumpToPipeIndex = 0
                JumpToJctIndex = 0
            Else
                ' A junction of the same type is reloaded in this form. Any other type closes the
                ' form with OK and leaves the index in FORMInput for the caller to open the right
                ' form.
                If Form.JumpToJctIndex > 0 Then 'Want to jump to a Junction (Junctions share the same form space on Screen)
                    'Jumping to another junction will always go to another Junction That is identical, as there can not be a change through this jump of junction type
                    If JctObj(Form.JumpToJctIndex).JctType = JctObj(CurrentJx).JctType Then
                        'Jump old data to another form
                        SetFormObj()

                        CurrentJctIndex = Form.JumpToJctIndex
                        FORMInput.JumpToJctIndex = CurrentJctIndex
                        SelectObjectGraphics(CurrentJctIndex, False)

                        'Load Data and Reset Jump data.
                        Call New_JctLoad()
                        JumpToPipeIndex = 0
                        JumpToJctIndex = 0

                    Else 'Jumping to a Junction of another type, calling on other form to deal with it.
                        'Set object that the other form will deal with.
                        JumpToJctIndex = Form.JumpToJctIndex
                        JumpToPipeIndex = Form.JumpToPipeIndex

                        'Allow higher levels of program to call the jct form or the pipe form correctly.
                        FORMInput.JumpToJctIndex = JumpToJctIndex
                        SelectObjectGraphics(JumpToJctIndex, False)
                        Me.DialogResult = System.Windows.Forms.DialogResult.OK
                        Me.Close()
                    End If
                Else 'Want to jump to a Pipe (A Junction will live in the same space as the jump form.) : Once again call on other form to handle it        
                    'Set object that the other form will deal with.
                    JumpToJctIndex = Form.JumpToJctIndex
                    JumpToPipeIndex = Form.JumpToPipeIndex

                    'Allow higher levels of program to call the pipe form correctly.
                    FORMInput.JumpToPipeIndex = JumpToPipeIndex
                    ' Pipes are passed to SelectObjectGraphics as a negative index; junctions are
                    ' passed as positive.
                    SelectObjectGraphics(-JumpToPipeIndex, False)
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                    Me.Close()
                End If
            End If
        End If

        Form.Dispose()
    End Sub
    Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click
        If EXE_MODE Then On Error Resume Next

        'Try to unLoad pipe form data.
        If UnloadJctData() = False Then Exit Sub

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Function Calculate_K(ByRef PipeIndex As Integer) As Single
        If EXE_MODE Then On Error Resume Next
        'returns K value
        'bends have angle as well as r/D ratio, elbows do not; defaults to 90 degrees

        Dim OBJ_ID As Single
        Dim BendR_D As Single
        Dim Angle As Single
        Dim TypeCode As Integer

        If OPT_Type_Smooth.Checked Then
            TypeCode = 0
        ElseIf OPT_Type_Standard.Checked Then
            TypeCode = 1
        ElseIf OPT_Type_Mitre.Checked Then
            TypeCode = 2
        ElseIf OPT_Type_User.Checked Then
            TypeCode = 3
        ElseIf OPT_Type_3K.Checked Then
            TypeCode = 4
        ElseIf OPT_Type_EquivLength.Checked Then
            TypeCode = 5
        End If

        ' Diameter is read in feet from the reduced input diameter of the pipe at PipeIndex.
        OBJ_ID = PipeObj(PipeIndex).IDFeet(diaChangeEnum.diaInputReduced)

        BendR_D = CommonNumbers.CSingle(TXT_R_D.Text, False, False)

        ' Either the 90 option or an empty box gives 90 degrees.
        If OPT_Angle_90.Checked Or String.IsNullOrEmpty(TXT_Angle.Text) Then
            Angle = 90
        Else
            Angle = CommonNumbers.CSingle(TXT_Angle.Text, False, False)
        End If

        ' A zero angle from the text field falls back to 90, the same as the 90 option or an empty
        ' box.
        If Angle = 0 Then Angle = 90
        ' And binds tighter than Or, so K is 0 for a smooth bend with zero r/D, or for any type
        ' when the pipe diameter is 0. If no type option is checked, TypeCode stays 0 and the bend
        ' is treated as smooth.
        If TypeCode = 0 And BendR_D = 0 Or OBJ_ID = 0 Then
            Calculate_K = 0
        Else
            Calculate_K = CalcBend_K(TypeCode, OBJ_ID, Angle, BendR_D, BaseAreaRatioSpecWindow(Me, Nothing, 0))
        End If

    End Function

    Private Sub ChangeGraphic()

        'used to set the 'elbow selected' graphic on the form.

        PictureBox1.Visible = True
        ' The picture sits just right of the type group.
        PictureBox1.Left = FRM_Type.Right + 10
        PictureBox1.Top = FRM_Type.Top + 6

        If OPT_Type_3K.Checked Then
            PictureBox1.Image = My.Resources.Darby_3K_Equation
        ElseIf OPT_Type_Smooth.Checked Then
            If OPT_Angle_90.Checked Then
                PictureBox1.Image = My.Resources.bend_Smooth90_Image
            Else
                PictureBox1.Image = My.Resources.bend_Smooth45_Image
            End If
        ElseIf OPT_Type_Standard.Checked Then
            If OPT_Angle_90.Checked Then
                PictureBox1.Image = My.Resources.bend_Standard90_Image
            Else
                PictureBox1.Image = My.Resources.bend_Standard45_Image
            End If
        ElseIf OPT_Type_Mitre.Checked Then
            If OPT_Angle_90.Checked Then
                PictureBox1.Image = My.Resources.bend_Mitre90_Image
            Else
                PictureBox1.Image = My.Resources.bend_Mitre45_Image
            End If
        Else
            ' User, 3K-free and equivalent-length types have no picture, so it is hidden.
            PictureBox1.Visible = False
        End If
    End Sub

    Private Sub CMB_CustomList_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_CustomList.SelectedIndexChanged
        If EXE_MODE Then On Error Resume Next

        Dim CustomIndex As Integer
        If LoadFlag = False And (CMB_CustomList.Text = "What is this?") Then
            HelpLinks(HelpEnum.Adding_Custom_Junction_Data_to_the_Component_Database).OpenHelpFile()

            ' The list is reloaded with LoadFlag set, so repopulating it does not re-enter this
            ' handler.
            LoadFlag = True
            Call LoadCustomData(CMB_CustomList, 6)
            LoadFlag = False
        ElseIf CMB_CustomList.Text = "(None)" Or CMB_CustomList.SelectedIndex < 0 Then
            Exit Sub
        ElseIf LoadFlag Then
            Exit Sub
        Else
            'Load custom data if pipe data exists
            LoadFlag = True

            CustomIndex = GetCustomCompIndex(CMB_CustomList.Text)
            ' Index 0 and below mean no matching library entry.
            If CustomIndex <= 0 Then
                Dim Message As String
                Message = "Could not find specified custom junction type in user library."
                ShowMessage(Message, 0, MessageBoxIcon.Exclamation, Me, CType(-1, HelpEnum), MessageBoxDefaultButton.Button1, Nothing, 0)
                ' LoadFlag must be cleared before leaving, or later change events would stay
                ' ignored.
                LoadFlag = False
                Exit Sub
            End If

            ' LoadDataFromCustomObj clears LoadFlag when it finishes.
            LoadDataFromCustomObj(CustomIndex)
        End If
    End Sub

    Private Sub CMB_SameAs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CMB_SameAs.KeyPress
        ' Typing is swallowed so that only list selections can trigger a copy.
        e.Handled = True
    End Sub

    Private Sub CMB_SameAs_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_SameAs.SelectedIndexChanged
        Dim CopyParentData As Boolean

        If EXE_MODE Then On Error Resume Next
        Dim SameAsString As String
        If LoadFlag Then Exit Sub

        Dim OtherJctIndex As Integer
        Dim OtherJctTag As Integer

        SameAsString = CMB_SameAs.Text
        If String.IsNullOrEmpty(SameAsString) Then
            Exit Sub

        ElseIf SameAsString = "Parent Junction Data" And CMB_SameAs.SelectedIndex = 0 Then
            OtherJctIndex = CMB_SameAs.RENVEVIAListSelectedValue
            OtherJctTag = 0
            CopyParentData = True
            CopyOtherJct(OtherJctIndex, OtherJctTag, CopyParentData)

        Else
            OtherJctIndex = CMB_SameAs.RENVEVIAListSelectedValue
            OtherJctTag = JctObj(OtherJctIndex).Number
            ' The tag is read before this check, so the index must be valid even when it is the
            ' current junction.
            If OtherJctIndex = CurrentJctIndex Then Exit Sub

            CopyParentData = False
            CopyOtherJct(OtherJctIndex, OtherJctTag, CopyParentData)
        End If

        ' Resetting to -1 lets the same entry be picked again. The event this raises finds empty
        ' text and exits.
        CMB_SameAs.SelectedIndex = -1

        If HighlightOn = -1 Then Call ToggleHighlightTwice()
    End Sub

    Private Sub CopyOtherJct(ByRef OtherJctIndex As Integer, ByRef OtherJctTag As Integer, ByRef CopyParentData As Boolean)
        If EXE_MODE Then On Error Resume Next

        'indexOtherJct is the index of the JctObj to copy
        If OtherJctIndex = 0 Then Exit Sub

        'Extra check for trying to copy parent data to a new junction
        'That was added because of the SWR that doesn't show the parant 'same as' option. SWR.
        If CopyParentData And CurrentJctIndex = 0 Then Exit Sub

        '* Setup temporary object,Jct(0) for this form to work with when this form is enable to setup FormJctObj.
        If CurrentJctIndex > 0 Or JctObj(0) Is Nothing Then
            ' For an existing junction, slot 0 is always rebuilt as a scratch object. For a new
            ' one (index 0), an existing slot 0 is reused.
            JctObj(0) = Nothing
            JctObj(0) = New JunctionCommon
            JctObj(0).InitializeJctType(6)
        End If

        'Transfer data from form directly to form based objcet
        Transfer_Elbow_Data(False)

        'Transfer current form data to temporary object for this form so the other form can pick up the correct target tag number
        JctObj(0).CopyMeFrom(FormJctObj, 5)

        'Set up form now.
        With New CopyDataFromPipeJct_Form
            .OtherObjTag = OtherJctTag  'Equals pipe tag for the form to use
            .OtherObjIndex = OtherJctIndex

            If CopyParentData Then
                .OtherJctType = FormJctObj.JctType
                .ShowJctSameAsParent(Me)

            Else
                .ShowJctSameAs(Me)
            End If


            If .Cancelled Then
                'Clear out temp object
                If CurrentJctIndex > 0 Then JctObj(0) = Nothing

            Else
                'Transfer temp form data back into form elbow specwin
                FormJctObj.CopyMeFrom(JctObj(0), 5)
                LoadFlag = True
                Call Load_ElbowData()
                LoadFlag = False

                'Clear out temp object
                If CurrentJctIndex > 0 Then JctObj(0) = Nothing

                'Turn on highlight

                If HighlightOn = -1 Then Call ToggleHighlightTwice()
            End If
        End With


    End Sub
    Private Function DataOnCloseOK() As Integer
        If EXE_MODE Then On Error Resume Next

        Dim RetVal As Integer
        Dim DidNotCheckFields As Boolean
        Dim CheckWarning As String

        Dim CheckString As String

        ' -1 means every check passed; 0 means at least one failed.
        RetVal = -1
        ' CloseFormFlag starts True. If anything during the checks sets it False, the result
        ' becomes 0.
        CloseFormFlag = True

        DidNotCheckFields = False

        If CurrentJctIndex > 0 Then
            ' An empty number box is refilled with the stored junction number instead of being
            ' checked.
            If String.IsNullOrEmpty(TXT_JctNumber.Text) Then
                TXT_JctNumber.Text = CommonStrings.ToSTR(JctObj(CurrentJctIndex).Number)
            Else
                ChkJctNum(Me, DidNotCheckFields)
            End If
        End If

        CheckParameterMagnitude(TXT_RestrictedArea, "CdA", 0, CType(1, magnitudeValueTypeEnum), 0, CType(2, magnitudeValueTypeEnum), DidNotCheckFields, False, True, "")

        'Check Loss factor if number was entered
        If TXT_Loss.Text <> "func(Re)" Then CheckParameterMagnitude(TXT_Loss, "Loss Factor", 0, CType(0, magnitudeValueTypeEnum), 0, CType(2, magnitudeValueTypeEnum), DidNotCheckFields, False, True, "")

        CheckSpecWinPressure(TXT_InitialPressure, CMB_InitialPressureUnits, "Initial pressure", DidNotCheckFields, True)
        CheckSpecWinTemperature(TXT_InitialTemperature, CMB_InitialTemperatureUnits, DidNotCheckFields, True, "")

        CheckParameterMagnitude(TXT_DesignFactorJct, "Design Factor", 0, CType(1, magnitudeValueTypeEnum), 0, CType(2, magnitudeValueTypeEnum), DidNotCheckFields, False, True, "")

        ' The leave handlers are run here so their validation applies even if focus never left
        ' these boxes.
        If TXT_Angle.Enabled Then TXT_Angle_Leave(TXT_Angle, New System.EventArgs())
        If TXT_R_D.Enabled Then TXT_R_D_Leave(TXT_R_D, New System.EventArgs())

        'Validate that sharp bends aren't Set To less Then 15 degrees
        If TXT_Angle.Enabled And TXT_R_D.Enabled = True And OPT_Type_Smooth.Checked Then
            ' Blank r/D or angle skips the range check.
            If Not String.IsNullOrWhiteSpace(TXT_R_D.Text) And Not String.IsNullOrWhiteSpace(TXT_Angle.Text) And CSingle(TXT_R_D.Text, False, False) < 1 Then
                If CSingle(TXT_Angle.Text, False, False) < 15 Then
                    CheckString = "Angles less than 15 degrees are not accepted for r/D ratios less than 1. Please enter a new angle that is greater than 15."
                    ShowMessage(CheckString, 0, MessageBoxIcon.Exclamation, Me, CType(-1, HelpEnum), MessageBoxDefaultButton.Button1, Nothing, 0)
                    DidNotCheckFields = True

                ElseIf CSingle(TXT_Angle.Text, False, False) > 90 Then
                    CheckString = "Angles greater than 90 degrees are not accepted for r/D ratios less than 1. Please enter a new angle that is less than 90."
                    ShowMessage(CheckString, 0, MessageBoxIcon.Exclamation, Me, CType(-1, HelpEnum), MessageBoxDefaultButton.Button1, Nothing, 0)
                    DidNotCheckFields = True
                End If
            End If
        End If

        If TXT_UserBaseArea.Enabled Then
            ' Base area is checked only while its box is enabled.
            CheckParameterMagnitude(TXT_UserBaseArea, "Base Area/Diameter", 0, CType(1, magnitudeValueTypeEnum), 0, CType(2, magnitudeValueTypeEnum), DidNotCheckFields, False, True, "")
        End If


        'We are aware everything may not have been checked, so give user warning.
        If CloseFormFlag = False Then DidNotCheckFields = True

        If DidNotCheckFields = True Then RetVal = 0
        DataOnCloseOK = RetVal
    End Function

    Private Sub CMB_UserBaseAreaUnits_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_UserBaseAreaUnits.SelectedIndexChanged
        UpdateLossValue()
    End Sub
    Private Sub ElbowForm_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.DoubleClick
        ' A double-click on the form acts like pressing F2.
        ElbowForm_KeyDown(Me, New KeyEventArgs(Keys.F2))
    End Sub
    Private Sub CHK_ElevationSame_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_ElevationSame.CheckStateChanged
        'CheckStateChanged catches programmer initiated changes too Not just manually changes, so code can replace not only the ClickEvent, but LostFocusEvent as well.


        Select Case CHK_ElevationSame.CheckState
            Case System.Windows.Forms.CheckState.Checked
                'Disable InitialElevation box, clear it, turn off cursor hand, and make background look like default background
                TXT_ElevationOut.Enabled = False
                ' Outlet elevation is cleared when it follows the inlet.
                TXT_ElevationOut.Cursor = Me.Cursor
                TXT_ElevationOut.BackColor = Me.BackColor
                TXT_ElevationOut.Text = ""
                'If InitialElevation box had been enabled
            Case System.Windows.Forms.CheckState.Unchecked
                'Enable IntialElevation box, turn on cursor hand, and make background look like background in default elevation box.
                TXT_ElevationOut.Enabled = True
                TXT_ElevationOut.Cursor = System.Windows.Forms.Cursors.IBeam
                TXT_ElevationOut.BackColor = TXT_Elevation.BackColor
                ' Unchecking starts the outlet elevation from the inlet value.
                TXT_ElevationOut.Text = TXT_Elevation.Text
                'Restore focus to this box.
                With TXT_ElevationOut
                    If .Enabled = True And .Visible = True Then .Focus()
                End With
        End Select
    End Sub
    Private Sub CHK_DefaultIconSize_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_DefaultIconSize.CheckStateChanged
        LBL_IconSize.Enabled = Not CommonNumbers.CBoolean(CommonStrings.ToSTR(CHK_DefaultIconSize.CheckState))
        CMB_IconSize.Enabled = LBL_IconSize.Enabled

        ' Turning off the default size preselects the workspace icon size. A failed lookup leaves
        ' the selection unchanged.
        If CHK_DefaultIconSize.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            Try
                CMB_IconSize.SelectedIndex = GetWSJctIconSizeIndex(WorkspacePref.JunctionIconSize)
            Catch ex As Exception
            End Try
        End If

    End Sub
    Private Sub SetFormObj()
        'Sets up temporary form object and load it's own type mode.
        'Used When form needs to change comp types during a jump.

        FormJctObj = Nothing
        FormJctObj = New JunctionCommon
        'Changes to this temporary object can not go to higher levels.
        FormJctObj.ThisIsATempObj = True

        FormJctObj.InitializeJctType(6)

    End Sub

    Private Sub FrmClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Disposal errors are ignored so closing always continues.
            DisposeControls(Me)
        Catch ex As Exception

        End Try
    End Sub
End Class
