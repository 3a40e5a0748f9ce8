' Provides the panel for editing transient run settings: start and stop time, time step, how often
' output is written, and the finite-difference method with its convergence tolerances. The
' constructor copies the caller's data into DurationData, and Load then fills the lists and
' controls from that copy. Text edits recompute the step-count label and show or hide undefined
' markers. TransferData writes the controls back into DurationData.bhk. ShowFromSolutionProgress
' locks the time fields, and the transfer then skips them. Option Compare Text makes string
' comparisons in this file, including the Select Case on menu item names, ignore case.
Option Compare Text

Imports System.Text

Friend Class AS_TransientDurationUC_Fathom
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Values stored in mvarFormUsageType; in formusageSolutionProgress mode
    ''' Transfer_TransientControl leaves the time and output-frequency fields of DurationData
    ''' untouched.
    ''' </summary>
    Private Enum formusageEnum
        formusageNormal = 0
        formusageSolutionProgress = 1
    End Enum

    Private CloseFormFlag As Boolean 'This flag determines if user selects to close the form after making changes to data. 
    Private CompleteDefinition As Boolean
    Friend Cancelled As Boolean
    ''' <summary>
    ''' Keyed by control Name and filled by RegisterUndefinedMarker; Dictionary.Add throws on a
    ''' repeated name, and ValidateControlInputs indexes the CMB_OutputFrequency entry directly, so
    ''' that entry must exist before validation runs.
    ''' </summary>
    Private UndefinedMarkers As New Dictionary(Of String, PictureBox)
    Private TempTransientControl As ComponentData.TransientControlStyle

    ''' <summary>
    ''' A new instance filled by CopyMeFrom from the constructor argument; loading, transfer and the
    ''' Same As menu all work on this instance rather than on the argument.
    ''' </summary>
    Friend DurationData As AnalysisSetup.TransientData
    ''' <summary>
    ''' Stays True until Load has filled every control, so the TextChanged and CheckedChanged events
    ''' raised while loading do not reach ValidateControlInputs.
    ''' </summary>
    Private LoadFlag As Boolean = True
    ''' <summary>
    ''' Holds a formusageEnum value; the constructor sets it to normal through ShowNormal, and
    ''' ShowFromSolutionProgress changes it afterwards.
    ''' </summary>
    Private mvarFormUsageType As Integer

    ''' <summary>
    ''' Runs on Disposed; any exception from disposing child controls is swallowed so disposal does
    ''' not raise from here.
    ''' </summary>
    Private Sub FrmClosing(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        Try
            CommonControls.DisposeControls(Me)
        Catch ex As Exception

        End Try
    End Sub

    Friend Sub New(ByVal DurationDataIn As AnalysisSetup.TransientData)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.ForeColor = System.Drawing.SystemColors.WindowText

        DurationData = New AnalysisSetup.TransientData
        DurationData.CopyMeFrom(DurationDataIn,
                                AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP)
        ' Normal mode is the default; a caller wanting the locked view calls
        ' ShowFromSolutionProgress after construction.
        ShowNormal()

    End Sub

    ''' <summary>
    ''' Fills the central-method fields with the same values Transfer_TransientControl stores for
    ''' the forward method.
    ''' </summary>
    Private Sub BTN_Defaults_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Defaults.Click

        TXT_RelativeTolerance.Text = "0.00001"
        ' The absolute tolerance text is set only if "feet" or, failing that, "meters" can be
        ' selected in the units list; if neither is found the text keeps its current value.
        If CommonControls.Change_ComboBox_ListIndex(CMB_AbsoluteToleranceUnits, "feet", False, False, False) Then
            TXT_AbsoluteTolerance.Text = "0.0001"
        ElseIf CommonControls.Change_ComboBox_ListIndex(CMB_AbsoluteToleranceUnits, "meters", False, False, False) Then
            TXT_AbsoluteTolerance.Text = "0.0001"
        End If
        TXT_MaxIterations.Text = CommonStrings.ToSTR(10000)
        TXT_Relaxation.Text = "1"

    End Sub

    Private Sub BTN_SameAsParent_Click(ByVal Sender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SameAsParent.Click
        ' Opens the Same As menu just below the button, offset by the button's height.
        mSameAs.Show(CType(Sender, Control), 0, CType(Sender, Button).Height)
    End Sub

    Private Sub CMB_TimeStepUnits_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_TimeStepUnits.SelectedIndexChanged
        UpdateNumberOfTimeSteps()
    End Sub

    Private Sub CMB_TimeUnits_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_TimeUnits.SelectedIndexChanged
        UpdateNumberOfTimeSteps()
    End Sub

    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
        HelpSource.HelpLinks(HelpSource.HelpEnum.Transient_Control_Window).OpenHelpFile()
    End Sub

    Friend Sub TransferData()

        ' In EXE_Mode a failing statement is skipped and the following ones still run, so a
        ' partial transfer is possible.
        If EXE_Mode Then On Error Resume Next

        If Not DataOnCloseOK() Then Exit Sub

        Transfer_TransientControl()
        ' The model is marked unsaved with a flag that tells the save logic not to erase existing
        ' output.
        ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput

    End Sub

    Private Function DataOnCloseOK() As Boolean

        If EXE_Mode Then On Error Resume Next

        Dim ReturnValue As Boolean = True

        CloseFormFlag = True

        Dim lError As Boolean = False
        If Not CloseFormFlag Then lError = True
        If lError Then ReturnValue = False

        Return ReturnValue

    End Function


    Private Sub TransientControlForm_Fathom_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        ' Ctrl+K is left for the text boxes; any other F1 press opens the same help as the Help
        ' button.
        If eventArgs.Modifiers = Keys.Control And eventArgs.KeyCode = Keys.K Then
            'Is used in Text Boxes to toggle Numeric Input dialog.
        Else
            If KeyCode = System.Windows.Forms.Keys.F1 Then BTN_Help_Click(BTN_Help, New System.EventArgs())
        End If
    End Sub

    Private Sub TransientControlForm_Fathom_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        If EXE_Mode Then On Error Resume Next

        CommonControls.SetFonts(Me)

        Cancelled = False
        TempTransientControl = DurationData.bhk

        SetFormStyles(Me)
        LoadParameters()
        LoadTransientControl()

        ' Same As is offered only at enterprise complexity and is disabled for scenario number 1.
        If ComplexityLevel >= COMPLEXITY_ENTERPRISE Then
            With BTN_SameAsParent
                If ScenarioMgr.CurrentNumber = 1 Then .Enabled = False
            End With
        Else
            BTN_SameAsParent.Visible = False
        End If

        ' The finite-difference frame is hidden, but its option buttons still decide which
        ' tolerance fields are validated and transferred.
        FRM_FiniteDifference.Visible = False

        ' The marker is added to FRM_TimeOutput and sits 20 pixels in from the right edge of the
        ' output-frequency list.
        RegisterUndefinedMarker(CMB_OutputFrequency, Color.White, New Size(20, 0), FRM_TimeOutput)

        ' Cleared before the first validation pass so that pass actually runs and sets the initial
        ' markers.
        LoadFlag = False
        ValidateControlInputs(Nothing, Nothing)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub


    ''' <summary>
    ''' Shows DurationData.bhk in the controls; times and steps that are not meaningful are shown
    ''' blank rather than as numbers.
    ''' </summary>
    Private Sub LoadTransientControl()

        Dim OK As Boolean

        With DurationData.bhk

            TXT_StartTime.Text = CommonStrings.ToSTR(.StartTime)
            ' A stop time equal to or before the start shows blank; a blank stop is saved as
            ' StartTime - 1, so the blank survives a save and reload.
            If .StopTime > .StartTime Then
                TXT_StopTime.Text = CommonStrings.ToSTR(.StopTime)
            Else
                TXT_StopTime.Text = ""
            End If
            ' A step of 0, which is what a negative entry is clamped to on transfer, shows as
            ' blank.
            If .TimeStep > 0.0# Then
                TXT_TimeStepSize.Text = CommonStrings.ToSTR(.TimeStep)
            Else
                TXT_TimeStepSize.Text = ""
            End If
            OK = CommonControls.Change_ComboBox_ListIndex(CMB_TimeUnits, .TimeUnits, False, False, False)
            OK = CommonControls.Change_ComboBox_ListIndex(CMB_TimeStepUnits, .TimeStepUnits, False, False, False)

            ' A frequency of 1 selects the every-step option; any other value, including 0,
            ' selects intermediate output and puts the number in the list.
            If .Frequency = 1 Then
                OPT_OutFileFrequency_Every.Checked = True
            Else
                OPT_OutFileFrequency_Intermediate.Checked = True
                CMB_OutputFrequency.Text = CommonStrings.ToSTR(.Frequency)
            End If

            ' Options are cleared first, so a DifferenceMethod other than 0 or 1 leaves both
            ' unchecked.
            CommonControls.ClearOptions(FRM_FiniteDifference)
            Select Case .DifferenceMethod
                Case 0
                    OPT_FiniteDifference_Forward.Checked = True
                Case 1
                    OPT_FiniteDifference_Central.Checked = True
            End Select

            ' Checking the central option above fires its handler, which fills in the defaults;
            ' these lines then overwrite them with the stored values that are positive, so this
            ' order must be kept.
            If .DifferenceMethod = 1 Then
                If .RelativeTolerance > 0.0# Then TXT_RelativeTolerance.Text = CommonStrings.ToSTR(.RelativeTolerance)
                OK = CommonControls.Change_ComboBox_ListIndex(CMB_AbsoluteToleranceUnits, .AbsoluteToleranceUnits, False, False, False)
                ' The absolute tolerance is shown only when its stored unit was found in the list.
                If OK And .AbsoluteTolerance > 0.0# Then TXT_AbsoluteTolerance.Text = CommonStrings.ToSTR(.AbsoluteTolerance)
                If .MaxIterations > 0 Then TXT_MaxIterations.Text = CommonStrings.ToSTR(.MaxIterations)
                If .Relaxation > 0.0# Then TXT_Relaxation.Text = CommonStrings.ToSTR(.Relaxation)
            End If

        End With

        ' Recomputed after all fields are set, because the handlers above may have run with only
        ' some fields filled.
        UpdateNumberOfTimeSteps()

    End Sub

    Private Sub Transfer_TransientControl()

        With DurationData.bhk
            ' In solution-progress mode the time and output fields are disabled, so their stored
            ' values are kept.
            If mvarFormUsageType = formusageEnum.formusageNormal Then

                If Not String.IsNullOrEmpty(TXT_StartTime.Text) Then .StartTime = CommonNumbers.CSingle(TXT_StartTime.Text, False, False) Else .StartTime = 0
                If Not String.IsNullOrEmpty(TXT_StopTime.Text) Then .StopTime = CommonNumbers.CSingle(TXT_StopTime.Text, False, False) Else .StopTime = .StartTime - 1
                .TimeStep = CommonNumbers.CSingle(TXT_TimeStepSize.Text, False, False)
                ' A negative step is stored as 0, which LoadTransientControl later shows as blank.
                If .TimeStep < 0.0# Then .TimeStep = 0.0#
                .TimeUnits = CMB_TimeUnits.Text
                .TimeStepUnits = CMB_TimeStepUnits.Text
                ' Each time is converted using the factor for its own unit list; for example, a
                ' start of 2 with a factor of 60 gives 120 seconds.
                .StartTimeSeconds = .StartTime * Convert_To_seconds(.TimeUnits)
                .StopTimeSeconds = .StopTime * Convert_To_seconds(.TimeUnits)
                .TimeStepSeconds = .TimeStep * Convert_To_seconds(.TimeStepUnits)
                If OPT_OutFileFrequency_Every.Checked Then
                    .Frequency = 1
                Else
                    .Frequency = CommonNumbers.CInteger(CMB_OutputFrequency.Text, False)
                End If
                ' Parsed from the label that UpdateNumberOfTimeSteps maintains, so the label must
                ' reflect the current entries.
                .TotalTimeSteps = CommonNumbers.CInteger(LBL_TotalTimeSteps.Text, False)

            End If

            ' If neither option is checked, the previous DifferenceMethod is kept.
            If OPT_FiniteDifference_Forward.Checked Then
                .DifferenceMethod = 0
            ElseIf OPT_FiniteDifference_Central.Checked Then
                .DifferenceMethod = 1
            End If

            If .DifferenceMethod = 1 Then
                .RelativeTolerance = CommonNumbers.CSingle(TXT_RelativeTolerance.Text, False, False)
                .AbsoluteTolerance = CommonNumbers.CSingle(TXT_AbsoluteTolerance.Text, False, False)
                .AbsoluteToleranceUnits = CMB_AbsoluteToleranceUnits.Text
                .MaxIterations = CommonNumbers.CInteger(TXT_MaxIterations.Text, False)
                .Relaxation = CommonNumbers.CSingle(TXT_Relaxation.Text, False, False)
            Else
                .RelativeTolerance = 0.00001
                .AbsoluteTolerance = 0.0001
                .AbsoluteToleranceUnits = "feet"
                .MaxIterations = 10000
                .Relaxation = 1
            End If
        End With
    End Sub
    Private Sub TXT_Relaxation_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_Relaxation.Leave
        Dim MessageText As New StringBuilder
    End Sub
    Private Sub TXT_StartTime_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_StartTime.TextChanged
        UpdateNumberOfTimeSteps()
    End Sub
    Private Sub TXT_StopTime_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_StopTime.TextChanged
        UpdateNumberOfTimeSteps()
    End Sub


    ''' <summary>
    ''' Sets LBL_TotalTimeSteps to the rounded ratio of duration to step, plus 1. It updates only
    ''' when start and stop are non-blank and the step is positive; otherwise the label keeps its
    ''' previous text. For example, 0 to 10 in one unit with a step of 0.5 in the same unit gives a
    ''' ratio of 20 and a label of 21.
    ''' </summary>
    Private Sub UpdateNumberOfTimeSteps()

        Dim Dt As Single, TotalTime As Single

        If Not String.IsNullOrEmpty(TXT_StartTime.Text) And Not String.IsNullOrEmpty(TXT_StopTime.Text) And CommonNumbers.CSingle(TXT_TimeStepSize.Text, False, False) > 0.0# Then
            TotalTime = (CommonNumbers.CSingle(TXT_StopTime.Text, False, False) - CommonNumbers.CSingle(TXT_StartTime.Text, False, False)) * Convert_To_seconds(CMB_TimeUnits.Text)
            Dt = CommonNumbers.CSingle(TXT_TimeStepSize.Text, False, False) * Convert_To_seconds(CMB_TimeStepUnits.Text)
            LBL_TotalTimeSteps.Text = CommonStrings.ToSTR(CommonNumbers.NearLong(TotalTime / Dt, True) + 1)
            ' A ratio below 1, for instance from a stop before the start or a step much longer
            ' than the run, flags the step field.
            If CommonNumbers.NearLong(TotalTime / Dt, True) < 1 Then
                ShowControlUndefinedIcon(TXT_TimeStepSize, ArrowDirection.Right, Nothing, "")
            Else
                HideControlUndefinedIcon(TXT_TimeStepSize)
            End If
        End If

    End Sub

    Private Sub LoadParameters()
        Units_Mod.Load_Time_Units(CMB_TimeUnits)
        Units_Mod.Load_Time_Units(CMB_TimeStepUnits)
        Units_Mod.Load_Length_Units(Me.CMB_AbsoluteToleranceUnits)

        ' The list starts at 2 because a frequency of 1 is expressed by the every-step option;
        ' validation also requires at least 2.
        CommonControls.FillComboNumbers(Me.CMB_OutputFrequency, 2, 4, 1, "", True)
        CommonControls.FillComboNumbers(Me.CMB_OutputFrequency, 5, 25, 5, "", False)

    End Sub

    Private Sub TXT_TimeStepSize_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_TimeStepSize.TextChanged
        UpdateNumberOfTimeSteps()
    End Sub
    Friend Sub ShowNormal()
        mvarFormUsageType = formusageEnum.formusageNormal
    End Sub

    ''' <summary>
    ''' Locks the time and output frames and the forward option, leaving only the central method's
    ''' tolerance settings editable.
    ''' </summary>
    Friend Sub ShowFromSolutionProgress()

        mvarFormUsageType = formusageEnum.formusageSolutionProgress

        CommonControls.EnableControlsInContainer(Nothing, FRM_Time, False, False, True)
        CommonControls.EnableControlsInContainer(Nothing, FRM_TimeOutput, False, False, True)
        BTN_SameAsParent.Visible = False
        OPT_FiniteDifference_Forward.Enabled = False

    End Sub

    Private Sub OPT_OutFileFrequency_Every_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_OutFileFrequency_Every.CheckedChanged
        ' The two output options also trigger ValidateControlInputs, which hides the frequency
        ' marker when the every-step option is chosen.
        CMB_OutputFrequency.Enabled = False
    End Sub

    Private Sub OPT_OutFileFrequency_Intermediate_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_OutFileFrequency_Intermediate.CheckedChanged
        CMB_OutputFrequency.Enabled = True
    End Sub

    ''' <summary>
    ''' Choosing central enables the tolerance frame and replaces any typed tolerances with the
    ''' defaults.
    ''' </summary>
    Private Sub OPT_FiniteDifference_Central_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_FiniteDifference_Central.CheckedChanged
        CommonControls.EnableControlsInContainer(Nothing, FRM_Tolerance, True, False, True)
        BTN_Defaults_Click(BTN_Defaults, New System.EventArgs())
    End Sub
    Private Sub OPT_FiniteDifference_Forward_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_FiniteDifference_Forward.CheckedChanged
        ' Forward clears the tolerance texts; Transfer_TransientControl then stores fixed values
        ' for them.
        CommonControls.EnableControlsInContainer(Nothing, FRM_Tolerance, False, True, True)
        TXT_AbsoluteTolerance.Text = ""
        TXT_RelativeTolerance.Text = ""
        TXT_MaxIterations.Text = ""
        TXT_Relaxation.Text = ""

    End Sub

    ''' <summary>
    ''' Whichever item is clicked, all controls are reloaded from DurationData.bhk, replacing edits
    ''' that have not yet been transferred.
    ''' </summary>
    Private Sub mSameAs_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mSameAs.ItemClicked
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Dim Selection As Integer
        Select Case e.ClickedItem.Name
            Case mStartTime.Name
                Selection = 1
            Case mStopTime.Name
                Selection = 2
            Case mTimeStep.Name
                Selection = 3
            Case mIntermediateOutput.Name
                Selection = 4
            Case mFiniteTankCalc.Name
                Selection = 5
            Case mAllData.Name
                Selection = 7
        End Select
        LoadTransientControl()
        Me.Cursor = System.Windows.Forms.Cursors.Default

    End Sub
    ''' <summary>
    ''' Creates a hidden 16x16 marker, right-aligned inside the control less Offset.Width and
    ''' centred vertically. For example, with Right 200, Top 10, Height 21 and an offset of (20, 0),
    ''' the marker goes at (164, 12). The coordinates are taken from the control's own parent, so
    ''' ParentControl should be that parent; without one the marker is not added to any container.
    ''' </summary>
    Private Sub RegisterUndefinedMarker(ByVal Control As Control,
                                        ByVal BackColor As Color,
                                        ByVal Offset As Size,
                                        Optional ByVal ParentControl As Control = Nothing)
        Dim ImageBox As New System.Windows.Forms.PictureBox
        ImageBox.Image = My.Resources.Resources.aft16_AnalysisSetup_Undefined
        ImageBox.BackColor = BackColor
        ImageBox.Size = New Size(16, 16)
        If ParentControl IsNot Nothing Then ParentControl.Controls.Add(ImageBox)
        ImageBox.BringToFront()
        ImageBox.Visible = False
        ImageBox.Location = New Point(Control.Right - 16 - Offset.Width,
                                      CInt(Control.Top + Math.Floor(Control.Height / 2.0#) - 8 - Math.Floor(Offset.Height / 2.0#)))
        UndefinedMarkers.Add(Control.Name, ImageBox)
    End Sub
    ''' <summary>
    ''' Re-evaluates every input marker after any watched edit. Stop time is bounded below by start
    ''' time, and start time by stop time, so an inverted pair flags one of them. The step check
    ''' reads LBL_TotalTimeSteps, which separate TextChanged handlers refresh; if this handler runs
    ''' before them, it sees the previous count.
    ''' </summary>
    Private Sub ValidateControlInputs(ByVal Sender As Object, ByVal EventArg As System.EventArgs) Handles TXT_StartTime.TextChanged,
                                                                                                 TXT_StopTime.TextChanged,
                                                                                                 TXT_TimeStepSize.TextChanged,
                                                                                                 TXT_MaxIterations.TextChanged,
                                                                                                 TXT_RelativeTolerance.TextChanged,
                                                                                                 TXT_AbsoluteTolerance.TextChanged,
                                                                                                 TXT_Relaxation.TextChanged,
                                                                                                 CMB_OutputFrequency.TextChanged,
                                                                                                 OPT_OutFileFrequency_Every.CheckedChanged,
                                                                                                 OPT_OutFileFrequency_Intermediate.CheckedChanged

        If LoadFlag Then Exit Sub

        If ValueOK(TXT_StartTime.Text, Single.MinValue, True,
                   Single.MaxValue, True, CommonNumbers.ValidationDataType.Float) Then
            HideControlUndefinedIcon(TXT_StartTime)
            If Not ValueOK(TXT_StopTime.Text, TXT_StartTime.Text, False,
                           Single.MaxValue, True, CommonNumbers.ValidationDataType.Float) Then
                ShowControlUndefinedIcon(TXT_StopTime, ArrowDirection.Right, Nothing, "")
            Else
                HideControlUndefinedIcon(TXT_StopTime)
                If Not ValueOK(TXT_StartTime.Text, Single.MinValue, False,
                               TXT_StopTime.Text, False, CommonNumbers.ValidationDataType.Float) Then
                    ShowControlUndefinedIcon(TXT_StartTime, ArrowDirection.Right, Nothing, "")
                Else
                    HideControlUndefinedIcon(TXT_StartTime)
                End If
            End If
        Else
            ' With the start time invalid, the stop time is checked only as a float.
            ShowControlUndefinedIcon(TXT_StartTime, ArrowDirection.Right, Nothing, "")
            If Not ValueOK(TXT_StopTime.Text, Single.MinValue, True,
                           Single.MaxValue, False, CommonNumbers.ValidationDataType.Float) Then
                ShowControlUndefinedIcon(TXT_StopTime, ArrowDirection.Right, Nothing, "")
            Else
                HideControlUndefinedIcon(TXT_StopTime)
            End If
        End If


        ' The step is also flagged when the computed total is 1 or less.
        If Not ValueOK(TXT_TimeStepSize.Text,
                       "0", False,
                       Single.MaxValue, True, CommonNumbers.ValidationDataType.Float) OrElse (IsNumeric(LBL_TotalTimeSteps.Text) AndAlso CDbl(LBL_TotalTimeSteps.Text) <= 1) Then
            ShowControlUndefinedIcon(TXT_TimeStepSize, ArrowDirection.Right, Nothing, "")
        Else
            HideControlUndefinedIcon(TXT_TimeStepSize)
        End If

        ' The output-frequency list uses its registered PictureBox rather than
        ' Show/HideControlUndefinedIcon; intermediate output needs an integer of at least 2.
        If Me.OPT_OutFileFrequency_Intermediate.Checked Then
            If Not ValueOK(Me.CMB_OutputFrequency.Text,
                           "2", True,
                           Integer.MaxValue, True, CommonNumbers.ValidationDataType.Int) Then
                UndefinedMarkers(Me.CMB_OutputFrequency.Name).Visible = True
            Else
                UndefinedMarkers(Me.CMB_OutputFrequency.Name).Visible = False
            End If
        Else
            UndefinedMarkers(Me.CMB_OutputFrequency.Name).Visible = False
        End If

        ' For the central method, both tolerances must be positive floats, iterations a positive
        ' integer, and relaxation above 0 and at most 1.
        If Me.OPT_FiniteDifference_Central.Checked Then
            If Not ValueOK(Me.TXT_RelativeTolerance.Text,
                           "0", False,
                           Integer.MaxValue, True, CommonNumbers.ValidationDataType.Float) Then
                ShowControlUndefinedIcon(TXT_RelativeTolerance, ArrowDirection.Right, Nothing, "")
            Else
                HideControlUndefinedIcon(TXT_RelativeTolerance)
            End If
            If Not ValueOK(Me.TXT_AbsoluteTolerance.Text,
                           "0", False,
                           Integer.MaxValue, True, CommonNumbers.ValidationDataType.Float) Then
                ShowControlUndefinedIcon(TXT_AbsoluteTolerance, ArrowDirection.Right, Nothing, "")
            Else
                HideControlUndefinedIcon(TXT_AbsoluteTolerance)
            End If
            If Not ValueOK(Me.TXT_MaxIterations.Text,
                           "0", False,
                           Integer.MaxValue, True, CommonNumbers.ValidationDataType.Int) Then
                ShowControlUndefinedIcon(TXT_MaxIterations, ArrowDirection.Right, Nothing, "")
            Else
                HideControlUndefinedIcon(TXT_MaxIterations)
            End If
            If Not ValueOK(Me.TXT_Relaxation.Text,
                          "0", False,
                          1, True, CommonNumbers.ValidationDataType.Float) Then
                ShowControlUndefinedIcon(TXT_Relaxation, ArrowDirection.Right, Nothing, "")
            Else
                HideControlUndefinedIcon(TXT_Relaxation)
            End If
        Else
            ' With the forward method the tolerance fields are blank and unused, so all their
            ' markers are hidden.
            HideControlUndefinedIcon(TXT_RelativeTolerance)
            HideControlUndefinedIcon(TXT_AbsoluteTolerance)
            HideControlUndefinedIcon(TXT_Relaxation)
            HideControlUndefinedIcon(TXT_MaxIterations)
        End If

    End Sub

End Class
