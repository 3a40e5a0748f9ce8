' Edits one tee/wye junction through a temporary junction object and copies the result back into
' the model's junction list when the user accepts or jumps away. The constructor parses pipe-angle
' pairs into PipeAngles before the controls are built, and ArrangeForm then hides or moves groups
' and tabs according to complexity level and sizing/cost mode. OK and Jump both go through
' UnloadJctData, which validates, transfers control values into FormJctObj, settles the model save
' state and then copies FormJctObj into JctObj(CurrentJctIndex). The rotate buttons cycle the
' shared Rotation value through 0 to 3, and ChangeGraphics uses it to place the three pipe
' label/combo pairs around the diagram.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Partial Friend Class TeeWye_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm

    Friend AFTComboBoxesInitialized As Boolean
    Friend AFTListBoxesInitialized As Boolean
    ''' <summary>
    ''' Starts as ModelSavedFlag and is overwritten by UnloadJctData with the save state the caller
    ''' should apply after the form closes.
    ''' </summary>
    Public ModelSavedStateAfterClose As ModelSaveFlagEnum = ModelSavedFlag
    Private Flip As Boolean = False
    ''' <summary>
    ''' While True, rotation handlers leave the auto/user arrangement option buttons alone, so
    ''' arranging done by code does not switch the form to user arrangement.
    ''' </summary>
    Private AutoArranging As Boolean = False
    Private Alpha_selected As Boolean = False
    Private A_selected As Boolean = False
	Private B_selected As Boolean = False
	Private C_selected As Boolean = False
    Private TTController As New ToolTipController

    Public WithEvents BTN_Cancel As System.Windows.Forms.Button
    Public WithEvents BTN_OK As System.Windows.Forms.Button
    Public WithEvents BTN_Jump As System.Windows.Forms.Button
    Public WithEvents CHK_SyncArrangement As System.Windows.Forms.CheckBox
    Public WithEvents CMB_Pipes_a As RENVEVIAComboBox
    Public WithEvents CMB_Pipes_b As RENVEVIAComboBox
    Public WithEvents CMB_Pipes_c As RENVEVIAComboBox
    Public WithEvents LBL_Pipes_a As System.Windows.Forms.Label
    Public WithEvents LBL_Pipes_b As System.Windows.Forms.Label
    Public WithEvents LBL_Pipes_c As System.Windows.Forms.Label
    Public WithEvents FRM_Pipes As System.Windows.Forms.GroupBox
    Public WithEvents TXT_Angle As System.Windows.Forms.TextBox
    Public WithEvents FRM_LossType As System.Windows.Forms.GroupBox
    Public WithEvents OPT_Type_Sharp As System.Windows.Forms.RadioButton
    Public WithEvents OPT_Type_AreaChange As System.Windows.Forms.RadioButton
    Public WithEvents OPT_Type_Wye As System.Windows.Forms.RadioButton
    Public WithEvents OPT_Type_Rounded As System.Windows.Forms.RadioButton
    Public WithEvents FRA_Type As System.Windows.Forms.GroupBox
    Public WithEvents LBL_Angle As System.Windows.Forms.Label
    Public WithEvents LBL_Degree As System.Windows.Forms.Label
    Public WithEvents TAB_TeeWyeModel As RENVEVIATabPage
    Public WithEvents IMG_Icon As System.Windows.Forms.PictureBox
    Public WithEvents FRM_Icon As System.Windows.Forms.GroupBox
    Public WithEvents FRM_Design As System.Windows.Forms.GroupBox

    Public Sub New(PipeAnglesString As String)
        MyBase.New()

        ' Text before the first ':' is ignored and each later piece must be "key;value". For
        ' example, "x:3;90:5;180" gives {3→90, 5→180}. A piece without ';' raises an index error,
        ' non-numeric text fails in CInt, and a repeated key makes SortedList.Add throw.
        PipeAngles = New SortedList(Of Integer, Integer)
        Dim IniPipeAngles As String() = PipeAnglesString.Split(New Char() {CChar(":")})
        For Count As Integer = 1 To IniPipeAngles.Length - 1
            PipeAngles.Add(
                CInt(IniPipeAngles(Count).Split(New Char() {CChar(";")})(0)),
                CInt(IniPipeAngles(Count).Split(New Char() {CChar(";")})(1)))
        Next

        LoadFlag = True

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Overwrites the designer text after InitializeComponent; the '&' makes 'n' the keyboard
        ' access key, and CHAR_ALPHA supplies the symbol shown in the caption.
        LBL_Angle.Text = "A&ngle (" & CHAR_ALPHA & "):"

        ' Fixed client size applied after the designer layout, so it wins over whatever size
        ' InitializeComponent set.
        Me.Size = New Size(649, 574)

    End Sub

    Private Sub FrmClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        'Win8981 - If we are getting this event due to the Escape key, the Escape.Invoke method of the form knows about this and will by-pass the code
        'below.  Note that we are getting the event because the 'Close' method is invoked on this form or the user clicks the system close (X) 'button.

        Try
            ' Any exception from disposing child controls is swallowed, so the form still finishes
            ' closing.
            DisposeControls(Me)
        Catch ex As Exception
        End Try
	End Sub

    Private Sub ArrangeForm()

        Call SetFormStyles(Me, False)

        ' At complexity level 100 or more the loss-type group disappears and the type frame takes
        ' its place. The angle controls are chained to its right with gaps of 10, 2 and 5 pixels,
        ' e.g. FRM_Pipes.Left = 8 gives FRA_Type.Left = 8 and LBL_Angle.Left = 8 + 275 + 10 = 293.
        If Not (ComplexityLevel < 100) Then
            FRM_LossType.Visible = False
            FRA_Type.Left = FRM_Pipes.Left
            FRA_Type.Width = 275
            LBL_Angle.Left = FRA_Type.Left + FRA_Type.Width + 10
            TXT_Angle.Left = LBL_Angle.Left + LBL_Angle.Width + 2
            LBL_Degree.Left = TXT_Angle.Left + TXT_Angle.Width + 5

            ' Temperature entry is hidden, and the pressure controls drop 5 pixels inside a group
            ' stretched to FRM_Display's height.
            LBL_InitialTemperature.Visible = False : TXT_InitialTemperature.Visible = False : CMB_InitialTemperatureUnits.Visible = False
            TXT_InitialPressure.Top += 5 : CMB_InitialPressureUnits.Top += 5
            FRM_InitialPressure.Height = FRM_Display.Height

            ' Design and icon groups are stacked 7 pixels apart below the pressure group.
            FRM_Design.Top = FRM_InitialPressure.Top + FRM_InitialPressure.Height + 7
            FRM_Icon.Top = FRM_Design.Top + FRM_Design.Height + 7
        End If

        OPT_InitialPressure_Head.Visible = False : OPT_InitialPressure_Pressure.Visible = False

        ' The sizing tab stays visible only when no automated sizing is used and full-cost mode is
        ' on; it is then relabelled as a cost-report tab with one fewer option and a frame 20
        ' pixels shorter.
        If IsAutomatedSizingUsedAny() = False Then
            If FORMMDI.costcalcMode = costcalcmodeEnum.costcalcFullCost Then
                TAB_Sizing.Text = "Cost"
                OPT_IncludeCost_DoNotInclude.Text = "Do Not Inclu&de Cost in &Report"
                OPT_IncludeCost_CostReportOnly.Text = "Include Cost in &Report"
                OPT_IncludeCost_All.Visible = False
                FRM_Sizing.Height = FRM_Sizing.Height - 20
                FRM_Sizing.Text = "Cost Report"
            Else
                TAB_Sizing.TabVisible = False
            End If
        Else
            TAB_Sizing.TabVisible = False
        End If

        Dim ErrString As Integer
        ' Sets a single tab stop at 50 in the costs list so its columns line up.
        ErrString = SetTabStopsInRENVEVIAListBox(LST_CostsInfo, New Integer() {50})


        ' Runs after the sizing branch, so at high complexity the sizing tab is hidden whatever
        ' that branch decided. The icon group is moved up again to sit 7 pixels below the pressure
        ' group, replacing the placement made at the top of this method.
        If Not (ComplexityLevel < 100) Then
            TAB_DesignAlerts.TabVisible = False
            TAB_Sizing.TabVisible = False
            FRM_Design.Visible = False
            FRM_Icon.Top = FRM_InitialPressure.Top + FRM_InitialPressure.Height + 7
        End If

        TAB_Specs.SelectedTab = TAB_TeeWyeModel

    End Sub

    ''' <summary>
    ''' Setting global-edit usage hides the status tab. Setting another usage later does not show it
    ''' again.
    ''' </summary>
    Public Property FormUsage() As specwinUsageEnum
        Get
            FormUsage = mvarFormUsage
        End Get
        Set(ByVal Value As specwinUsageEnum)
            mvarFormUsage = Value
            If mvarFormUsage = specwinUsageEnum.specwinUsageGlobalEdit Then TAB_Status.TabVisible = False
        End Set
    End Property


	''' <summary>
	''' Replaces any previous edit object with a fresh tee/wye junction flagged as temporary. Edits
	''' land here first, and the model junction changes only when UnloadJctData copies it back.
	''' </summary>
	Private Sub SetFormObj()
        FormJctObj = Nothing
        FormJctObj = New JunctionCommon
		FormJctObj.InitializeJctType(JunctionTypeEnum.TEE_AND_WYE)
		FormJctObj.ThisIsATempObj = True
	End Sub

	''' <summary>
	''' Read-only mode removes OK, turns Cancel into Close, disables Jump and puts the read-only
	''' label exactly where OK was.
	''' </summary>
	Private Sub SetupReadOnly()

		BTN_OK.Visible = False
		BTN_Cancel.Text = "Close"
		BTN_Jump.Enabled = False
		With LBL_ReadOnly
			.Left = BTN_OK.Left
			.Top = BTN_OK.Top
			.Visible = True
		End With

	End Sub

	Private Sub BTN_Cancel_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_Cancel.Click
		' Marks the edit as abandoned and resets SuppressClearOutput so a cancelled close does not
		' carry the suppression forward.
		Cancelled = True

        DialogResult = Windows.Forms.DialogResult.Cancel

        SuppressClearOutput = False
		Close()
	End Sub

    ''' <summary>
    ''' Both clearing and leaving the notes box refresh the notes tab through CheckNotesOnTab, so
    ''' the tab reflects whether notes exist.
    ''' </summary>
    Private Sub BTN_ClearText_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_ClearText.Click
        TXT_Notes.Text = ""
        CheckNotesOnTab(TAB_Notes, (TXT_Notes.Text))
    End Sub

    Private Sub TXT_Notes_Leave(eventSender As Object, eventArgs As EventArgs) Handles TXT_Notes.Leave
        CheckNotesOnTab(TAB_Notes, (TXT_Notes.Text))
    End Sub

    Private Sub BTN_Help_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_Help.Click
        HelpLinks(HelpEnum.Tee_Wye_Specifications_Window).OpenHelpFile()
    End Sub

    Private Sub BTN_Jump_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_Jump.Click
        Dim Form_Find As New FindWkspcObjects_Form
        Dim TempJctIndex As Integer

        ' Runtime errors are skipped only in EXE mode; elsewhere they surface normally.
        If EXE_Mode Then
            On Error Resume Next
        End If

        ' Current edits are committed before any jump. If that fails, preset jump targets are
        ' cleared so they are not reused on the next attempt.
        If UnloadJctData() = False Then
            JumpToJctIndex = 0
            JumpToPipeIndex = 0
            Exit Sub
        End If

        TempJctIndex = CurrentJctIndex
        ' With no preset target, the find dialog is shown modally for the user to choose one. With
        ' a preset target, it is copied into the find form without showing it, and a junction
        ' target is used only when no pipe target is set.
        If JumpToPipeIndex = 0 And JumpToJctIndex = 0 Then
            Form_Find.ShowJump(Me)
            Form_Find.ShowDialog(Me)
        Else
            If JumpToPipeIndex > 0 Then
                Form_Find.JumpToPipeIndex = JumpToPipeIndex
                Form_Find.JumpToJctIndex = 0
            ElseIf JumpToJctIndex > 0 Then
                Form_Find.JumpToPipeIndex = 0
                Form_Find.JumpToJctIndex = JumpToJctIndex
            End If
        End If

        ' Nothing happens when the dialog is cancelled or the chosen junction is the one already
        ' being edited.
        If Form_Find.DialogResult = Windows.Forms.DialogResult.Cancel Or Form_Find.JumpToJctIndex = TempJctIndex Then
            BTN_Cancel.Enabled = False
            JumpToPipeIndex = 0
            JumpToJctIndex = 0
            Form_Find.Dispose()
            Exit Sub
        End If

        ' A junction target wins over a pipe target. Junctions go to SelectObjectGraphics as
        ' positive indexes and pipes as negated ones, e.g. pipe 7 is passed as -7. Either way the
        ' form closes with OK so the caller can open the target.
        If Form_Find.JumpToJctIndex > 0 Then
            JumpToJctIndex = Form_Find.JumpToJctIndex
            JumpToPipeIndex = Form_Find.JumpToPipeIndex
            FORMInput.JumpToJctIndex = JumpToJctIndex
            SelectObjectGraphics(JumpToJctIndex, False)
            DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        ElseIf Form_Find.JumpToPipeIndex > 0 Then
            JumpToJctIndex = Form_Find.JumpToJctIndex
            JumpToPipeIndex = Form_Find.JumpToPipeIndex
            FORMInput.JumpToPipeIndex = JumpToPipeIndex
            SelectObjectGraphics(-JumpToPipeIndex, False)
            DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        End If

        Form_Find.Dispose()
    End Sub

    Private Sub BTN_ChangeIcon_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_ChangeIcon.Click
        ChangeJctIcon(IMG_Icon, FormJctObj)
    End Sub

    Private Sub BTN_Left_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_Left.Click

        If EXE_Mode Then
            On Error Resume Next
        End If

        ' Manual rotation breaks synchronised arrangement.
        CHK_SyncArrangement.CheckState = System.Windows.Forms.CheckState.Unchecked

        ' Steps Rotation anticlockwise through 3, 2, 1, 0 and wraps 0 to 3. Even positions flip on
        ' X and odd positions on Y.
        Rotation = Rotation - 1
        If Rotation < 0 Then Rotation = 3

        Select Case Rotation
            Case 0, 2
                BTN_Flip.Text = "Flip X"
            Case 1, 3
                BTN_Flip.Text = "Flip Y"
        End Select

        Call ChangeGraphics()

        ' After a manual rotation, auto arrangement gives way to user arrangement unless the
        ' rotation came from code.
        If AutoArranging Then Exit Sub
        If OPT_AutoArrange.Checked Then
            OPT_UserArrange.Checked = True
        End If

    End Sub

    Private Sub BTN_OK_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_OK.Click
        If EXE_Mode Then
            On Error Resume Next
        End If
        ' The form closes only when UnloadJctData succeeds. The auto-orient worker is started
        ' afterwards, and only if it is not already running.
        If Not UnloadJctData() Then
            Exit Sub
        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If

        If Not TeeWyeAutoOrientBackgroundWorker.IsBusy Then
            TeeWyeAutoOrientBackgroundWorker.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' Order matters: validation first, then the junction-number check, then Transfer_TeeWye_Data,
    ''' then the save-state comparison, and only then the copy into the model list. Any False return
    ''' leaves the model junction untouched.
    ''' </summary>
    Private Function UnloadJctData() As Boolean
        UnloadJctData = True
        If EXE_Mode Then
            On Error Resume Next
        End If

        If DataOnCloseOK() = False Then
            UnloadJctData = False
            Exit Function
        End If

        If FormUsage = specwinUsageEnum.specwinUsageNormal Then
            ' A changed junction number on an existing junction (index above 0) asks the user to
            ' confirm. Cancelling returns False with output clearing suppressed. Confirming marks
            ' the model as needing its output erased.
            If CommonNumbers.CInteger(cTXT_JctNumber.Text, False) <> FormJctObj.Number Then

                If cCurrentJctIndex > 0 Then
                    UnloadJctData = False
                    SuppressClearOutput = False
                    If UserCancelCheck(False, False) Then
                        SuppressClearOutput = True
                        ModelSavedStateAfterClose = ModelSavedFlag
                        Exit Function
                    End If

                    ModelSavedStateAfterClose = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired
                End If
            End If
        End If

        Transfer_TeeWye_Data(True)

        If FormUsage = specwinUsageEnum.specwinUsageNormal And UnloadJctData = True Then

            ' Compares FormJctObj against the build strings captured on entry to decide the save
            ' state. A result of -999 aborts the close and restores ModelSavedFlag.
            ModelSavedStateAfterClose = FormJctObj.GetSaveStateAndCheckForClearOutput_JunctionPropertyChanges(OutputDependentBuildStringUponEntry, FullBuildStringUponFormEntry)

            If ModelSavedStateAfterClose = -999 Then
                ModelSavedStateAfterClose = ModelSavedFlag
                UnloadJctData = False
                Exit Function
            End If
        End If
        ' False above only skipped the save-state check after a confirmed number change.
        UnloadJctData = True

        ' Graphics are redrawn only when the icon size changed on a junction that is currently
        ' selected.
        If FormJctObj.ImageSize <> JctObj(CurrentJctIndex).ImageSize And JctObj(CurrentJctIndex).Selected Then
            GraphicsChange = True
        End If

        ' A number change is recorded as its own undo set before the copy overwrites the model
        ' junction.
        If FormJctObj.Number <> CommonNumbers.CInteger(cTXT_JctNumber.Text, False) Then
            UndoRedoManager.AddAction_JctTagChanged(FormJctObj.Number, CommonNumbers.CInteger(cTXT_JctNumber.Text, False))
            UndoRedoManager.FinalizeUndoSet(False)
        End If


        ' Writes all edited values into the model junction.
        JctObj(CurrentJctIndex).CopyMeFrom(FormJctObj, 0)

        ' Final transfer runs only for the two normal usages, so global edits skip it.
        If FormUsage = specwinUsageEnum.specwinUsageNormal Or FormUsage = specwinUsageEnum.specwinUsageNormalNoJump Then
            DoFinalJctSpecXfer(Me, CurrentJctIndex)
        End If


        With JctObj(CurrentJctIndex)
            ' When elevation carry-over is switched on, this junction's elevation and units are
            ' stored in ParameterData.
            If ParameterData.ElevationSpecified = MenuCheckedState.MenuChecked Then
                ParameterData.LastElevation = .Elevation
                ParameterData.LastElevationUnits = .ElevationUnits
            End If
        End With


    End Function

    ''' <summary>
    ''' Loads the form from the custom junction at CustomIndex. Errors are skipped in EXE mode, as
    ''' in the other handlers.
    ''' </summary>
    Public Sub cShowCustomJctEdit(ByRef CustomIndex As Integer) Implements iCommonJunctionForm.cShowCustomJctEdit
        If EXE_Mode Then
            On Error Resume Next
        End If
        Call LoadDataFromCustomObj(CustomIndex)

    End Sub

    Private Sub BTN_Right_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_Right.Click

        If EXE_Mode Then
            On Error Resume Next
        End If
        CHK_SyncArrangement.CheckState = System.Windows.Forms.CheckState.Unchecked

        ' A negative Rotation is first clamped to 0, so -1 becomes 1 after the increment. Values
        ' above 3 wrap to 0.
        If Rotation < 0 Then Rotation = 0

        Rotation = Rotation + 1
        If Rotation > 3 Then Rotation = 0

        Select Case Rotation
            Case 0, 2
                BTN_Flip.Text = "Flip X"
            Case 1, 3
                BTN_Flip.Text = "Flip Y"
        End Select

        Call ChangeGraphics()

        ' Same rule as the left button: a manual rotation switches auto arrangement to user
        ' arrangement.
        If AutoArranging Then Exit Sub
        If OPT_AutoArrange.Checked Then
            OPT_UserArrange.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' MType maps Sharp, Rounded, AreaChange and Wye to 0 to 3, and stays 0 if no option is
    ''' checked. With OnlyDiagram set, only the picture is refreshed.
    ''' </summary>
    Private Sub ChangeGraphics(Optional OnlyDiagram As Boolean = False)
        Dim MType As Integer

        If OPT_Type_Sharp.Checked = True Then
            MType = 0
        ElseIf OPT_Type_Rounded.Checked = True Then
            MType = 1
        ElseIf OPT_Type_AreaChange.Checked = True Then
            MType = 2
        ElseIf OPT_Type_Wye.Checked = True Then
            MType = 3
        End If
        If Not OnlyDiagram Then
            Call SetModelTypeHighlight()

            Dim LocalRotation As Integer
            LocalRotation = Rotation
            If LocalRotation < 0 Then LocalRotation = 0
            ' The pairs are hidden while they move so they do not visibly jump, and are shown
            ' again at the end.
            LBL_Pipes_a.Visible = False : CMB_Pipes_a.Visible = False
            LBL_Pipes_b.Visible = False : CMB_Pipes_b.Visible = False
            LBL_Pipes_c.Visible = False : CMB_Pipes_c.Visible = False

            ' Each rotation step adds 1 (mod 4) to every pair's slot in LabelX/LabelY and
            ' ComboX/ComboY. For example, rotation 0 puts a, b and c in slots 3, 1 and 2, and
            ' rotation 1 puts them in 0, 2 and 3. The unused slot always equals the rotation.
            ' BoundsSpecified X|Y moves the controls without resizing them.
            Select Case LocalRotation
                Case 0
                    LBL_Pipes_a.SetBounds(LabelX(3), LabelY(3), 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
                    LBL_Pipes_b.SetBounds(LabelX(1), LabelY(1), 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
                    LBL_Pipes_c.SetBounds(LabelX(2), LabelY(2), 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
                    CMB_Pipes_a.SetBounds(ComboX(3), ComboY(3), 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
                    CMB_Pipes_b.SetBounds(ComboX(1), ComboY(1), 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
                    CMB_Pipes_c.SetBounds(ComboX(2), ComboY(2), 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
                Case 1
                    LBL_Pipes_a.SetBounds(LabelX(0), LabelY(0), 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
                    LBL_Pipes_b.SetBounds(LabelX(2), LabelY(2), 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
                    LBL_Pipes_c.SetBounds(LabelX(3), LabelY(3), 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
                    CMB_Pipes_a.SetBounds(ComboX(0), ComboY(0), 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
                    CMB_Pipes_b.SetBounds(ComboX(2), ComboY(2), 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
                    CMB_Pipes_c.SetBounds(ComboX(3), ComboY(3), 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
                Case 2
                    LBL_Pipes_a.SetBounds(LabelX(1), LabelY(1), 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
                    LBL_Pipes_b.SetBounds(LabelX(3), LabelY(3), 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
                    LBL_Pipes_c.SetBounds(LabelX(0), LabelY(0), 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
                    CMB_Pipes_a.SetBounds(ComboX(1), ComboY(1), 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
                    CMB_Pipes_b.SetBounds(ComboX(3), ComboY(3), 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
                    CMB_Pipes_c.SetBounds(ComboX(0), ComboY(0), 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
                Case 3
                    LBL_Pipes_a.SetBounds(LabelX(2), LabelY(2), 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
                    LBL_Pipes_b.SetBounds(LabelX(0), LabelY(0), 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
                    LBL_Pipes_c.SetBounds(LabelX(1), LabelY(1), 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
                    CMB_Pipes_a.SetBounds(ComboX(2), ComboY(2), 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
                    CMB_Pipes_b.SetBounds(ComboX(0), ComboY(0), 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
                    CMB_Pipes_c.SetBounds(ComboX(1), ComboY(1), 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
            End Select
        End If

        PIC_Diagram.Image = GetArrangementDiagram(MType)

        If Not OnlyDiagram Then
            ' The flip button is highlighted while Flip is on.
            If Flip = True Then BTN_Flip.BackColor = SystemColors.Info Else BTN_Flip.BackColor = SystemColors.ButtonFace

            LBL_Pipes_a.Visible = True : CMB_Pipes_a.Visible = True
            LBL_Pipes_b.Visible = True : CMB_Pipes_b.Visible = True
            LBL_Pipes_c.Visible = True : CMB_Pipes_c.Visible = True
        End If
    End Sub

End Class
