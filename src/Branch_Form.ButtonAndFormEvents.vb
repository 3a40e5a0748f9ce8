' Edits a branch junction through the events of its dialog, working on FormJctObj, a temporary
' junction built by SetFormObj and filled into the controls by New_JctLoad. OK and jump both call
' UnloadJctData first and stop if it reports failure. A jump to a junction of the same type
' reloads the form in place; any other jump target closes the form with OK and leaves
' JumpToJctIndex or JumpToPipeIndex set. "Same as" copying stages the form's data in slot 0 of
' JctObj, runs a copy dialog against it and, unless cancelled, copies the result back and reloads
' the controls. LoadFlag marks programmatic loads so the combo box handlers ignore their own
' events.
Option Compare Text
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid.Classic
Imports DevExpress.XtraEditors

Partial Friend Class Branch_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm
    Implements iCommonJunctionTransientform

    ''' <summary>
    ''' Commits the current edits first; if UnloadJctData fails, any preset target is cleared and
    ''' the form stays as it is. With no preset target the find dialog is shown, while a target
    ''' preset by F5 is only copied into the dialog object, which is never shown.
    ''' </summary>
    Private Sub BTN_Jump_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Jump.Click
        Dim f As New FindWkspcObjects_Form
        Dim PrevJctIndex As Integer
        ' Only in EXE_Mode are run-time errors skipped, so the steps after a failing call still
        ' run.
        If EXE_Mode Then On Error Resume Next

        If UnloadJctData() = False Then
            JumpToJctIndex = 0
            JumpToPipeIndex = 0
            Exit Sub
        End If
        PrevJctIndex = CurrentJctIndex
        ' Both indices zero means no F5 target was set, so the user picks one.
        If JumpToPipeIndex = 0 And JumpToJctIndex = 0 Then
            f.ShowJump(Me)
            f.ShowDialog(Me)
        Else
            If JumpToPipeIndex > 0 Then
                f.JumpToPipeIndex = JumpToPipeIndex
                f.JumpToJctIndex = 0
            ElseIf JumpToJctIndex > 0 Then
                f.JumpToPipeIndex = 0
                f.JumpToJctIndex = JumpToJctIndex
            End If
        End If
        ' Cancelling, or picking the junction already open, changes nothing except clearing the
        ' pending targets and disabling BTN_Cancel.
        If f.DialogResult = System.Windows.Forms.DialogResult.Cancel Or f.JumpToJctIndex = PrevJctIndex Then
            BTN_Cancel.Enabled = False
            JumpToPipeIndex = 0
            JumpToJctIndex = 0
        Else
            If f.JumpToJctIndex > 0 Then
                ' Same junction type: the form is reused, so a fresh temporary object is made,
                ' CurrentJctIndex switches and the controls reload for the new junction.
                If JctObj(f.JumpToJctIndex).JctType = JctObj(PrevJctIndex).JctType Then
                    SetFormObj()
                    CurrentJctIndex = f.JumpToJctIndex
                    FORMInput.JumpToJctIndex = CurrentJctIndex
                    SelectObjectGraphics(CurrentJctIndex, False)
                    New_JctLoad()
                    JumpToPipeIndex = 0
                    JumpToJctIndex = 0
                Else
                    ' Different junction type: this form cannot show it, so it closes with OK and
                    ' keeps the target indices set.
                    JumpToJctIndex = f.JumpToJctIndex
                    JumpToPipeIndex = f.JumpToPipeIndex
                    FORMInput.JumpToJctIndex = JumpToJctIndex
                    SelectObjectGraphics(JumpToJctIndex, False)
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                    Me.Close()
                End If
            Else
                JumpToJctIndex = f.JumpToJctIndex
                JumpToPipeIndex = f.JumpToPipeIndex
                FORMInput.JumpToPipeIndex = JumpToPipeIndex
                ' The pipe index is passed negated, while junction indices above are passed as
                ' positive values.
                SelectObjectGraphics(-JumpToPipeIndex, False)
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        End If
        f.Dispose()
    End Sub
    Private Sub BTN_ChangeIcon_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ChangeIcon.Click
        ChangeJctIcon(IMG_Icon, FormJctObj)
    End Sub
    ''' <summary>
    ''' Copies the current cell's text to every data row of the same column; row 0 is the header,
    ''' and columns 0 and 1 are never overwritten. For example, "0.5" in row 3, column 4 is written
    ''' into column 4 of rows 1 through Rows - 1.
    ''' </summary>
    Private Sub BTN_MakePipesSame_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_MakePipesSame.Click
        Dim I As Integer
        Dim DataString As String
        With GRD_PipeData
            If .Col < 2 Then Exit Sub
            DataString = .TextMatrix(.Row, .Col)
            For I = 1 To .Rows - 1
                .TextMatrix(I, .Col) = DataString
            Next I
        End With
    End Sub
    Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click
        If EXE_Mode Then On Error Resume Next
        ' If the data cannot be unloaded, the form stays open for correction.
        If UnloadJctData() = False Then
            Exit Sub
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub CMB_CustomList_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_CustomList.SelectedIndexChanged
        If EXE_Mode Then On Error Resume Next
        Dim TempName As String, TempIndex As Integer
        ' The "What is this?" entry opens help and then reloads the list; LoadFlag is set during
        ' the reload so the events it raises fall through.
        If Not LoadFlag And CMB_CustomList.Text = "What is this?" Then
            HelpSource.HelpLinks(HelpSource.HelpEnum.Adding_Custom_Junction_Data_to_the_Component_Database).OpenHelpFile()

            LoadFlag = True

            LoadCustomData(CMB_CustomList, 1)

            LoadFlag = False
        ElseIf CMB_CustomList.Text = "(None)" Or CMB_CustomList.SelectedIndex < 0 Then
            Exit Sub
        ElseIf LoadFlag = False Then
            LoadFlag = True
            TempName = CMB_CustomList.Text
            TempIndex = GetCustomCompIndex(TempName)
            ' A non-positive index means the name is not in the user library; LoadFlag is reset
            ' here only on this path.
            If TempIndex <= 0 Then
                ShowMessage("Could not find specified custom junction type in user library.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                LoadFlag = False
            Else
                LoadDataFromCustomObj(TempIndex)
            End If
        End If
    End Sub
    Private Sub CMB_SameAs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CMB_SameAs.KeyPress
        ' Discards typed keys, so a choice can only come from the list.
        e.Handled = True
    End Sub
    Private Sub CMB_SameAs_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_SameAs.SelectedIndexChanged
        If EXE_Mode Then On Error Resume Next
        Dim OtherJctIndex As Integer
        Dim DetailsText As String
        If LoadFlag Then Exit Sub
        DetailsText = CMB_SameAs.Text
        If String.IsNullOrEmpty(DetailsText) Then Exit Sub
        ' The first entry, "Parent Junction Data", copies from the parent with tag 0; any other
        ' entry uses that junction's Number as its tag.
        If DetailsText = "Parent Junction Data" And CMB_SameAs.SelectedIndex = 0 Then
            OtherJctIndex = CMB_SameAs.RENVEVIAListSelectedValue
            CopyOtherJct(OtherJctIndex, 0, True)
        Else
            OtherJctIndex = CMB_SameAs.RENVEVIAListSelectedValue
            Dim tempJctTag As Integer = JctObj(OtherJctIndex).Number
            ' Choosing the junction being edited does nothing.
            If OtherJctIndex = CurrentJctIndex Then
                Exit Sub
            End If
            CopyOtherJct(OtherJctIndex, tempJctTag, False)
        End If
        ' Clears the selection so the same entry can be chosen again.
        CMB_SameAs.SelectedIndex = -1
        If HighlightOn = True Then
            ToggleHighlightTwice()
        End If
    End Sub
    ''' <summary>
    ''' Uses slot 0 of JctObj as a scratch junction. When an existing junction is edited
    ''' (CurrentJctIndex &gt; 0), slot 0 is rebuilt beforehand and cleared afterwards; when
    ''' CurrentJctIndex is 0 it is rebuilt only if empty and then kept.
    ''' </summary>
    Private Sub CopyOtherJct(ByRef OtherJctIndex As Integer, ByRef OtherJctTag As Integer, ByRef CopyParentData As Boolean)
        Dim X As CopyDataFromPipeJct_Form
        If EXE_Mode Then On Error Resume Next
        If OtherJctIndex = 0 Then Exit Sub
        ' Parent data can only be copied into a junction that already exists.
        If CopyParentData = True And CurrentJctIndex = 0 Then Exit Sub
        If CurrentJctIndex > 0 Or JctObj(0) Is Nothing Then
            JctObj(0) = Nothing
            JctObj(0) = New JunctionCommon
            JctObj(0).InitializeJctType(1)
        End If
        ' The controls are written into FormJctObj first, so slot 0 starts from what is on screen.
        Call Transfer_Branch_Data(False)
        JctObj(0).CopyMeFrom(FormJctObj, 1)
        X = New CopyDataFromPipeJct_Form
        With X
            .OtherObjTag = OtherJctTag
            .OtherObjIndex = OtherJctIndex
            If CopyParentData Then
                .OtherJctType = FormJctObj.JctType
                .ShowJctSameAsParent(Me)
            Else
                .ShowJctSameAs(Me)
            End If
        End With
        If X.Cancelled Then
            If CurrentJctIndex > 0 Then JctObj(0) = Nothing
            X = Nothing
        Else
            X = Nothing
            ' Copies the dialog's result back into the form object and reloads the controls under
            ' LoadFlag, so the change handlers do not react.
            FormJctObj.CopyMeFrom(JctObj(0), 5)
            LoadFlag = True
            Call Load_BranchData()
            LoadFlag = False
            If CurrentJctIndex > 0 Then JctObj(0) = Nothing
            ' With Option Strict Off, True compares as -1, so this is the same test as HighlightOn
            ' = True.
            If HighlightOn = -1 Then Call ToggleHighlightTwice()
        End If
    End Sub
    ''' <summary>
    ''' Returns -1 when all checks pass and 0 otherwise. Each check can set Problem, and a check
    ''' that clears CloseFormFlag also counts as a problem.
    ''' </summary>
    Private Function DataOnCloseOK() As Integer
        If EXE_Mode Then On Error Resume Next
        DataOnCloseOK = -1
        CloseFormFlag = True
        Dim Problem As Boolean = False
        If CurrentJctIndex > 0 Then
            ' An empty junction number is restored from the stored junction instead of being
            ' validated.
            If String.IsNullOrEmpty(TXT_JctNumber.Text) Then
                TXT_JctNumber.Text = ToSTR(JctObj(CurrentJctIndex).Number)
            Else
                Call ChkJctNum(Me, Problem)
            End If
        End If
        Call CheckSpecWinPressure(TXT_InitialPressure, CMB_InitialPressureUnits, "Initial Pressure", Problem, True)
        Call CheckSpecWinTemperature(TXT_InitialTemperature, CMB_InitialTemperatureUnits, Problem, True, "")
        ' The boundary field holds a temperature or an enthalpy depending on the option; an
        ' enthalpy must be zero or greater.
        If OPT_Temperature_Temperature.Checked Then
            Call CheckSpecWinTemperature(TXT_BoundaryTemperature, CMB_BoundaryTemperatureUnits, Problem, True, "")
        Else
            Call CheckParameterMagnitude(TXT_BoundaryTemperature, "Boundary Enthalpy", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, Problem, False, True, "")
        End If
        ' The design factor must be strictly greater than zero, with no maximum.
        Call CheckParameterMagnitude(TXT_DesignFactorJct, "Design Factor", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, Problem, False, True, "")
        Call CheckGRD_PipeData(Problem)
        Call CheckGRDS_Transient(Problem)
        If Not CloseFormFlag Then Problem = True
        If Problem = True Then
            DataOnCloseOK = 0
        End If
    End Function
    Private Sub BranchForm_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.DoubleClick
        ' Double-clicking the form acts as pressing F2, toggling highlighting.
        Call BranchForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(CType(System.Windows.Forms.Keys.F2, System.Windows.Forms.Keys)))
    End Sub
    Private Sub SetFormObj()
        FormJctObj = Nothing
        FormJctObj = New JunctionCommon
        ' The object is flagged as temporary and initialised as junction type 1.
        FormJctObj.ThisIsATempObj = True
        FormJctObj.InitializeJctType(1)
    End Sub
    Private Sub FrmClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Any exception while disposing controls is ignored, so closing always goes ahead.
            CommonControls.DisposeControls(Me)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub BranchForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        ' Modifier bits sit above bit 16: Shift (&H10000) gives 1 and Control (&H20000) gives 2.
        Dim Shift As Integer = Int(eventArgs.KeyData / &H10000)
        Dim ColorOnColor As System.Drawing.Color
        Dim ColorOffColor As System.Drawing.Color
        Dim TempToolTip As System.Windows.Forms.ToolTip

        If KeyCode = System.Windows.Forms.Keys.F2 Then
            HighlightOn = Not HighlightOn
            ' Keeps the main menu's highlight option in step when the toggled state differs from
            ' the stored preference.
            If HighlightOn <> ComponentData.ParameterData.Highlight Then FORMMDI.MNU_OptionsHighlight(True)
            If HighlightOn = True Then
                ColorOnColor = GetHighlightColor()
                ColorOffColor = ColorOnColor
                ' With the header row, fewer than 3 rows means fewer than two pipe rows, so the
                ' needed-pipes marker is shown for an existing junction.
                If GRD_PipeData.Rows < 3 And CurrentJctIndex > 0 Then
                    LBL_NeededPipes.Visible = True
                    TempToolTip = Nothing
                    Call ShowControlUndefinedIcon(LBL_NeededPipes, System.Windows.Forms.ArrowDirection.Right, TempToolTip, "")
                End If
                ' If the transient does not start on time, the first event value is highlighted; a
                ' time start highlights it only when a cost option is chosen.
                If OPT_StartTransient_Time.Checked = False Then
                    TXT_EventValue_FirstEvent.BackColor = ColorOnColor
                Else
                    If OPT_IncludeCost_CostReportOnly.Checked = True Or OPT_IncludeCost_All.Checked = True Then
                        TXT_EventValue_FirstEvent.BackColor = ColorOnColor
                    End If
                End If
                If OPT_StartTransient_DualCyclic.Checked = True Or OPT_StartTransient_DualSequential.Checked = True Then
                    TXT_EventValue_SecondEvent.BackColor = ColorOnColor
                End If
                ' With heat transfer modelled, the boundary temperature is highlighted when the
                ' flow entered is above zero; otherwise it is white if flow is imposed and grey if
                ' not.
                If IsHeatTransferModeled() Then
                    If CSingle(TXT_Flow.Text, False, False) > 0 Then
                        TXT_BoundaryTemperature.BackColor = ColorOnColor 'make boundary temperature color of ColorOnColor
                    Else
                        If CHK_ImposedFlow.CheckState = System.Windows.Forms.CheckState.Checked Then
                            TXT_BoundaryTemperature.BackColor = SystemColors.Window
                        Else
                            TXT_BoundaryTemperature.BackColor = SystemColors.Control
                        End If
                    End If
                Else
                    TXT_BoundaryTemperature.BackColor = SystemColors.Control
                End If
            Else
                ' Highlighting off: editable fields go back to the window colour and the marker is
                ' hidden.
                ColorOnColor = SystemColors.Window
                ColorOffColor = SystemColors.Control
                LBL_NeededPipes.Visible = False
                If IsHeatTransferModeled() Then
                    If CSingle(TXT_Flow.Text, False, False) > 0 Then
                        TXT_BoundaryTemperature.BackColor = ColorOnColor 'make boundary temperature color of ColorOnColor
                    Else
                        If CHK_ImposedFlow.Checked Then
                            TXT_BoundaryTemperature.BackColor = ColorOnColor
                        Else
                            TXT_BoundaryTemperature.BackColor = SystemColors.Control
                        End If
                    End If
                Else
                    TXT_BoundaryTemperature.BackColor = SystemColors.Control
                End If
                TXT_EventValue_FirstEvent.BackColor = ColorOnColor
                TXT_EventValue_SecondEvent.BackColor = ColorOnColor
            End If
            TXT_Elevation.BackColor = ColorOnColor
            LBL_NeededPipes.BackColor = ColorOffColor

            ' Re-runs the validators so their own markers match the new highlight state.
            EventOperatorUndefinedCheck()
            ValidateControlInputs(New Object, New System.EventArgs)

        ElseIf eventArgs.Modifiers = Windows.Forms.Keys.Shift And eventArgs.KeyCode = Keys.K Then
            Exit Sub
        ElseIf (KeyCode = System.Windows.Forms.Keys.F5) And (MaxJctIndex > 1) And (FormUsage <> specwinUsageEnum.specwinUsageNormalNoJump) Then 'jump
            Select Case eventArgs.Modifiers
                Case System.Windows.Forms.Keys.Control
                    JumpToJctIndex = FindNextJct(-CurrentJctIndex, False)
                Case System.Windows.Forms.Keys.Shift
                    JumpToJctIndex = FindNextJct(CurrentJctIndex, True)
                Case System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Control
                    JumpToJctIndex = FindNextJct(-CurrentJctIndex, True)
                Case Else
                    JumpToJctIndex = FindNextJct(CurrentJctIndex, False)
            End Select

            ' The target set above makes BTN_Jump_Click skip the find dialog.
            Call BTN_Jump_Click(BTN_Jump, New System.EventArgs())
            KeyCode = 0
        ElseIf (KeyCode = System.Windows.Forms.Keys.F1) Then
            Call BTN_Help_Click(BTN_Help, New System.EventArgs())
            KeyCode = 0
        End If

    End Sub
    Private Sub BranchForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Enter closes the form through BTN_OK only when the preference is on.
        If ComponentData.GeneralPref.EnterToCloseForm Then
            Me.AcceptButton = BTN_OK
        Else
            Me.AcceptButton = Nothing
        End If

        CommonControls.SetFonts(Me)

    End Sub
    ''' <summary>
    ''' Resets the cancel state and jump targets, builds the temporary object and loads the
    ''' controls, then records two BuildData strings of the loaded data, the second with the
    ''' output-dependent flag set.
    ''' </summary>
    Private Sub SetupFormBeforeLoad()
        Cancelled = False

        JumpToJctIndex = 0
        JumpToPipeIndex = 0

        SetFormObj()

        Call SetTabIconImages()
        TAB_Specs.ImageList = TabIcons
        Call ArrangeForm()
        Call New_JctLoad()
        SuppressClearOutput = True
        FullBuildStringUponFormEntry = FormJctObj.BuildData(False, False)
        OutputDependentBuildStringUponEntry = FormJctObj.BuildData(False, True)
    End Sub
    ''' <summary>
    ''' Index 0 uses the first transient grid and index 1 the second; any other index does nothing.
    ''' Stored points for that index are cleared, then each row whose columns 1 and 2 are both
    ''' numeric is added, so rows ("0","10") and ("","5") give one point.
    ''' </summary>
    Private Sub UpdateTransGraph(ByRef Index As Integer)
        Dim R As Integer
        Select Case Index
            Case 0
                With GRD_TransientData_FirstTransient
                    Call FormJctObj.JBranch.ClearAllTransientData(Index, False)
                    For R = 1 To .Rows - 1
                        If IsNumeric(.TextMatrix(R, 1)) Then
                            If IsNumeric(.TextMatrix(R, 2)) Then
                                Call FormJctObj.JBranch.AddTransientData(Index, CSingle(.TextMatrix(R, 1), False, False), CSingle(.TextMatrix(R, 2), False, False))
                            End If
                        End If
                    Next R
                End With
                With FormJctObj.JBranch(Index)
                    If (.NumDataPoints > 0) Then
                        ' The header row supplies the units, and the graph is shown only when at
                        ' least one point was added.
                        .XUnits = GRD_TransientData_FirstTransient.TextMatrix(0, 1)
                        .YUnits(1) = GRD_TransientData_FirstTransient.TextMatrix(0, 2)
                        DisplayQuickGraphData(Me, FormJctObj.JBranch(Index), "", "", "Junction J" & ToSTR(FormJctObj.Number) & " Transient Data", 0, "", "", "", 1, -1, 100000, -1, -1, True)
                    End If
                End With
            Case 1
                With GRD_TransientData_SecondTransient
                    Call FormJctObj.JBranch.ClearAllTransientData(Index, False)
                    For R = 1 To .Rows - 1
                        If IsNumeric(.TextMatrix(R, 1)) Then
                            If IsNumeric(.TextMatrix(R, 2)) Then
                                Call FormJctObj.JBranch.AddTransientData(Index, CSingle(.TextMatrix(R, 1), False, False), CSingle(.TextMatrix(R, 2), False, False))
                            End If
                        End If
                    Next R
                End With
                With FormJctObj.JBranch(Index)
                    If (.NumDataPoints > 0) Then
                        .XUnits = GRD_TransientData_SecondTransient.TextMatrix(0, 1)
                        .YUnits(1) = GRD_TransientData_SecondTransient.TextMatrix(0, 2)
                        DisplayQuickGraphData(Me, FormJctObj.JBranch(Index), "", "", "Junction J" & ToSTR(FormJctObj.Number) & " Transient Data", 0, "", "", "", 1, -1, 100000, -1, -1, True)
                    End If
                End With
        End Select
    End Sub
End Class
