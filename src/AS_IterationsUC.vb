''' <summary>
''' Lets the user edit solution control settings (relaxation, global balances, iteration limits,
''' local iteration retries and tolerance, history and matrix method) on a private copy of a
''' SolutionControlData made in the constructor. CalledFromMenu has to be set before the Load event,
''' because Load and ArrangeForm read it. On Load the combo boxes are filled, Load_SolutionData
''' copies the stored values into the controls, and ValidateControlInputs then marks doubtful
''' entries; LoadFlag keeps that validation quiet until loading ends. Leave handlers on the
''' relaxation boxes warn about unusual values and record the warning in ValidationWarningShowing,
''' which DataOnCloseOK turns into CloseFormFlag so that the next OK stops once. On OK,
''' TransferSolutionData copies the controls back through TransferGeneral and records in FORMMDI(0)
''' whether the definition is complete.
''' </summary>
Friend Class AS_IterationsUC
	Inherits System.Windows.Forms.UserControl
	''' <summary>
	''' Cleared by a Leave handler's range warning and recomputed by DataOnCloseOK; BTN_OK_Click
	''' transfers data only while it is True.
	''' </summary>
	Private CloseFormFlag As Boolean
    ''' <summary>
    ''' Backing field for Cancelled; Load resets it to False.
    ''' </summary>
    Private Shadows mvarCancelled As Boolean
    ''' <summary>
    ''' Backing field for CalledFromMenu; Load and ArrangeForm read it to enable the history box,
    ''' and BTN_OK_Click reads it to decide whether output windows are cleared.
    ''' </summary>
    Private Shadows mvarCalledFromMenu As Boolean
    ''' <summary>
    ''' True while Load fills the controls, so ValidateControlInputs skips the TextChanged and
    ''' CheckedChanged events that those assignments raise.
    ''' </summary>
    Private LoadFlag As Boolean
	''' <summary>
	''' Working copy edited by this control; Load_SolutionData reads its SolutionCtrlInfo into the
	''' controls and TransferGeneral writes the controls back into it.
	''' </summary>
	Friend IterationData As AnalysisSetup.SolutionControlData

	''' <summary>
	''' Selects what TransferSolutionData copies; the default All is used by the OK and
	''' set-as-default paths.
	''' </summary>
	Friend Enum SolutionControlDataBlock
		All = 0
		Method = 1
		Tolerance = 2
		General = 3
		Special = 4
	End Enum


	Private Enum grdAdvancedEnum
		grdAdvHeader = 0
		grdAdvCheckResRelax
        grdAdvResRelTol
		grdAdvDisableMassBal
		grdAdvDisableEnergyBal
		grdAdvDisableEnthalpyMatch
		grdAdvUseImprovedStagStatic
		grdAdvMinPressure
	End Enum

	''' <summary>
	''' Runs on Disposed rather than on closing; any exception thrown while disposing the child
	''' controls is caught and ignored.
	''' </summary>
	Private Sub FrmClosing(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
		Try
			' unload the form
            CommonControls.DisposeControls(Me)
		Catch ex As Exception

		End Try
	End Sub

	Friend Property Cancelled() As Boolean
		Get
			Cancelled = mvarCancelled
		End Get
		Set(ByVal Value As Boolean)
			mvarCancelled = Value
		End Set
	End Property
	Friend Property CalledFromMenu() As Boolean
		Get
			CalledFromMenu = mvarCalledFromMenu
		End Get
		Set(ByVal Value As Boolean)
			mvarCalledFromMenu = Value
		End Set
	End Property

	''' <summary>
	''' The caller's data is copied with CopyMeFrom for all sections in the group into a newly
	''' created SolutionControlData, and the controls work on that IterationData.
	''' </summary>
	Friend Sub New(ByVal IterationDataIn As AnalysisSetup.SolutionControlData)
		MyBase.New()
		' This call is required by the Windows Form Designer.
		InitializeComponent()
        Me.ForeColor = SystemColors.WindowText

		IterationData = New AnalysisSetup.SolutionControlData
		IterationData.CopyMeFrom(IterationDataIn, AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP)

    End Sub
    ''' <summary>
    ''' Set by the Leave handlers when a range warning was raised. DataOnCloseOK reads and clears
    ''' it.
    ''' </summary>
    Private ValidationWarningShowing As Boolean = False

	''' <summary>
	''' Reads the application defaults into IterationData.SolutionCtrlInfo and shows them in the
	''' controls, then assigns the value saved in DefGen back; the controls keep showing the
	''' defaults until OK transfers them.
	''' </summary>
	Private Sub BTN_AppDefaults_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_AppDefaults.Click
		' Under EXE_Mode a runtime error in any of the following statements is skipped instead of
		' raised.
		If EXE_Mode Then On Error Resume Next

		Dim DefGen As CodeBase.ComponentData.SolutionInfo
		DefGen = IterationData.SolutionCtrlInfo
		LoadSolutionCtrlPrefDefaults(IterationData.SolutionCtrlInfo, False)
		Load_SolutionData()
		IterationData.SolutionCtrlInfo = DefGen
	End Sub

	Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
	End Sub


    ''' <summary>
    ''' DataOnCloseOK consumes any pending range warning first. Example: a Leave warning on a
    ''' relaxation box makes the first OK return without transferring, and a second OK with no new
    ''' warning goes on to TransferSolutionData.
    ''' </summary>
    Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Dim ErrorFlag As Boolean

        Dim UseWarning As Boolean

        UseWarning = DataOnCloseOK()

        ' put the cursor back and get out
        System.Windows.Forms.Cursor.Current = Cursors.Default
        ' UseWarning stays True only when DataOnCloseOK returned True and no warning cleared
        ' CloseFormFlag; otherwise nothing is transferred.
        If Not CloseFormFlag Then UseWarning = False
        If Not UseWarning Then Exit Sub

        If mvarCalledFromMenu Then
            'if KeepHistory is changed, then following Clearoutputwindows will call FlagIteration to clear
            ' all iteration info from grid data, which may lead to problem in plot
            ' hence here only clear other windows other than grid
            ClearOutputWindows(False, True, True, ErrorFlag, True)
            ' A failure while clearing the output windows returns before TransferSolutionData, so
            ' no control value is written.
            If ErrorFlag Then Exit Sub
        End If

        ' Copies every block from the controls into IterationData and sets FORMMDI(0) to whether
        ' the definition is complete.
        TransferSolutionData()

        ' The general list is refilled only when the model data window is primary; otherwise
        ' WorkspaceChangeFlag records the change.
        If FORMMDI.PrimaryWindowActive = PrimaryWindowEnum.MODEL_DATA_WINDOW Then
            FillGeneralList()
        Else
            WorkspaceChangeFlag = True
        End If

        ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput

        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

	Private Sub BTN_SameAsParent_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SameAsParent.Click

        With cmData
            ' Opens the cmData menu just below the clicked button, using the button height as the
            ' vertical offset; the choice is handled in cmData_ItemClicked.
            .Show(CType(eventSender, Control), 0, CType(eventSender, Button).Height)
        End With
    End Sub

	''' <summary>
	''' Values strictly between 0 and 0.009999 ask for confirmation, with No as the default button.
	''' Example: 0.005 asks; No puts back 0.01 and reselects the text, while Yes goes on to
	''' CheckParameterMagnitude. A value of 0 or 0.01 skips the question and goes straight to that
	''' check.
	''' </summary>
	Private Sub TXT_FlowRelaxation_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_FlowRelaxation.Leave
		Dim Result As System.Windows.Forms.DialogResult
		Dim Response As Boolean
        With TXT_FlowRelaxation
            If CSingle(.Text, False, False) > 0 And CSingle(.Text, False, False) < 0.009999 Then
                Dim UserResponseMsg As New Text.StringBuilder
                UserResponseMsg.Append("The Flow Rate Relaxation of ").Append(.Text).Append(" is less than the recommended minimum value of 0.01. Are you sure you want to use ").Append(.Text).AppendLine("?")
                Result = ShowMessage(UserResponseMsg, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button2, Nothing)
                If Result = DialogResult.No Then
                    .Text = "0.01"
                    .SelectionStart = 0 : .SelectionLength = .Text.Length
                    If .Enabled And .Visible Then .Focus()
                Else
                    CheckParameterMagnitude(TXT_FlowRelaxation, "Relaxation", 0, 1, 1, 0, Response, False, True, "")
                    If Response Then
                        ' A warning reported through Response blocks the next OK through
                        ' CloseFormFlag and ValidationWarningShowing, and focus returns to the
                        ' box.
                        CloseFormFlag = False
                        ValidationWarningShowing = True
                        TXT_FlowRelaxation.Focus()
                    End If
                End If
            Else
                CheckParameterMagnitude(TXT_FlowRelaxation, "Relaxation", 0, 1, 1, 0, Response, False, True, "")
                If Response Then
                    CloseFormFlag = False
                    ValidationWarningShowing = True
                    TXT_FlowRelaxation.Focus()
                End If
            End If
        End With
	End Sub

	''' <summary>
	''' Only exactly 0.5 or 1 pass without a question. Any other value, for example 0.7, asks, and
	''' No resets the box to 0.5. After a Yes, or for a recommended value, the box goes through
	''' CheckParameterMagnitude with the same arguments the flow relaxation uses.
	''' </summary>
	Private Sub TXT_PressureRelaxation_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_PressureRelaxation.Leave

        Dim Result As System.Windows.Forms.DialogResult
        Dim Response As Boolean

        With TXT_PressureRelaxation
            If (CSingle(.Text, False, False) <> 0.5) And (CSingle(.Text, False, False) <> 1) Then
                Dim UserResponseMsg As New Text.StringBuilder
                UserResponseMsg.Append("The Pressure Relaxation of ").Append(.Text).Append(" is not equal to either of the two recommended values of 0.5 or 1. This will likely cause the model to not converge. Are you sure you want to use ").Append(.Text).AppendLine("?")
                Result = ShowMessage(UserResponseMsg, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button2, Nothing)
                If Result = DialogResult.No Then
                    .Text = "0.5"
                    .SelectionStart = 0 : .SelectionLength = .Text.Length
                    If .Enabled And .Visible Then .Focus()
                Else
                    CheckParameterMagnitude(TXT_PressureRelaxation, "Relaxation", 0, 1, 1, 0, Response, False, True, "")
                    If Response Then
                        CloseFormFlag = False
                        ValidationWarningShowing = True
                        TXT_PressureRelaxation.Focus()
                    End If
                End If
            Else
                CheckParameterMagnitude(TXT_PressureRelaxation, "Relaxation", 0, 1, 1, 0, Response, False, True, "")
                If Response Then
                    CloseFormFlag = False
                    ValidationWarningShowing = True
                    TXT_FlowRelaxation.Focus()
                End If
            End If
        End With

    End Sub

    ''' <summary>
    ''' Confirms first, with No as the default, and No changes nothing. Otherwise the controls are
    ''' transferred into IterationData, the Iterations section is pushed to the external objects,
    ''' and the preferences are written to the INI file before the saved SolutionCtrlInfo is
    ''' assigned back.
    ''' </summary>
    Private Sub BTN_SetAsDefault_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SetAsDefault.Click

        Dim MsgResult As System.Windows.Forms.DialogResult
        Dim MsgString As String
        Try

            ' put up a question dialog box
            ' this should come up whether window is open or not
            MsgString = "Setting current window solution control preferences as the default will erase all previous user default settings. Are you sure you want to change the user defaults?"
            MsgResult = ShowMessage(MsgString, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button2, Nothing, 0)
            ' get the result
            If MsgResult = DialogResult.No Then
                Exit Sub
            End If

            ' put the cursor in the hour glass mode
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            Dim DefGen As CodeBase.ComponentData.SolutionInfo
            DefGen = IterationData.SolutionCtrlInfo
            TransferSolutionData()
            IterationData.TransferDataToExternalObjects(AnalysisSetup.Section.Iterations)
            ' write the defaults file
            Write_INI_SolutionPreferences()
            ' bhm is assigned back after writing. TransferSolutionData has already set
            ' FORMMDI(0) by this point.
            IterationData.SolutionCtrlInfo = DefGen
            ' put the cursor back and get out
            System.Windows.Forms.Cursor.Current = Cursors.Default

        Catch ex As Exception
            ' Any exception from the transfer or the INI write is shown to the user instead of
            ' propagating.
            ShowMessage(ex, Me, "")
        End Try


    End Sub

	''' <summary>
	''' F1 is routed to BTN_Help_Click as if the help button had been clicked.
	''' </summary>
	Private Sub SolutionControlForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Dim KeyCode As Integer = eventArgs.KeyCode
		Dim Shift As Integer = eventArgs.KeyData \ &H10000
		' user hits F1
		If KeyCode = System.Windows.Forms.Keys.F1 Then
			BTN_Help_Click(BTN_Help, New System.EventArgs())
			KeyCode = 0
		End If
	End Sub


    ''' <summary>
    ''' The control stays hidden while it is filled and arranged, and is shown only after
    ''' ArrangeForm.
    ''' </summary>
    Private Sub SolutionControlForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
        Me.Visible = False
        SetFonts(Me)

        If EXE_Mode Then On Error Resume Next

        mvarCancelled = False

        ' disable events to avoid the change of combo selection to cause
        ' change of boolean logic
        LoadFlag = True

        Dim ret As Boolean


        ' load matrix options (as once did in bind)
        With CMB_MatrixMethod
            ' The matrix method combo gets entries for values 0 to 2 with their display text;
            ' value 0 stays selected until Load_SolutionData applies the stored method.
            .BindStart()
            For i As Integer = 0 To 2
                .RENVEVIAListAdd(GetMatrixMethodText(i), i)
            Next i
            .BindEnd()
            .SelectedIndex = CMB_MatrixMethod.RENVEVIAListGetIndex(0)
        End With

        ' fill combo box with number of local iteration numbers
        FillComboNumbersValue(CMB_LocalIteration, 0, 10, 1, "", True)

        ' set default at this point so that later if no user defaults are set
        ' it will be properly handled when checking in program data
        ret = Change_ComboBox_ListIndex(CMB_LocalIteration, "3", False, False, False)


        ' load data from data structure into controls
        Load_SolutionData()

        ' arrange form accordingly
        ArrangeForm()

        ' History can be changed only when the control was opened from the menu.
        If Not mvarCalledFromMenu Then
            CHK_KeepHistory.Enabled = False
        End If

        ' for complexity levels < 100, hide "Same As Parent" button
        ' since it is not visible in section data screens
        If ComplexityLevel >= 100 Then
            ' With a complexity level of 100 or more the button shows but stays disabled for
            ' scenario number 1; below 100 it is hidden.
            If ScenarioMgr.CurrentNumber = 1 Then
                BTN_SameAsParent.Enabled = False
            End If
        Else
            BTN_SameAsParent.Visible = False
        End If
        Me.Visible = True
        System.Windows.Forms.Cursor.Current = Cursors.Default

        mTemperatureLimitData.Text = "Temperature and Pressure Limit Data"

        ' enable events again
        LoadFlag = False

        ' check for potentially undefined values
        ValidateControlInputs(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Copies SolutionCtrlInfo into the controls. The radio button is set first because checking
    ''' OPT_Relax_Fixed fires its handler, which fills the relaxation boxes with 0.1, 0.5 and 1 and
    ''' checks UseAutoRelax; the stored values written next replace those. A RelaxationType other
    ''' than 0 or 1 leaves the radio buttons as they were.
    ''' </summary>
    Private Sub Load_SolutionData()
        Dim ret As Boolean

        With IterationData.SolutionCtrlInfo
            ' relaxation options
            Select Case .RelaxationType
                Case 0
                    OPT_Relax_Automatic.Checked = True
                Case 1
                    OPT_Relax_Fixed.Checked = True
            End Select

            ' check if fixed relaxation active
            If .RelaxationType = 1 Then
                TXT_FlowRelaxation.Text = ToSTR(.FlowRelaxation)
                TXT_PressureRelaxation.Text = ToSTR(.PressureRelaxation)
                TXT_ResistanceRelaxation.Text = ToSTR(.ResistanceRelaxation)
                If .UseAutoRelaxWhenFixed = True Then
                    CHK_UseAutoRelax.CheckState = System.Windows.Forms.CheckState.Checked
                Else
                    CHK_UseAutoRelax.CheckState = System.Windows.Forms.CheckState.Unchecked
                End If
            End If

            ' enable / disable global balance
            If .EnergyBalance = False Then
                CHK_NoEnergyBalance.CheckState = System.Windows.Forms.CheckState.Checked
            Else
                CHK_NoEnergyBalance.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
            If .FlowBalance = False Then
                CHK_NoFlowBalance.CheckState = System.Windows.Forms.CheckState.Checked
            Else
                CHK_NoFlowBalance.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If

            ' get max iterations
            TXT_MaxIterations.Text = ToSTR(.MaxIterations)

            ' get max wet/dry iterations
            TXT_LocalIterations.Text = ToSTR(.Max_Local_Iterations)
            ' get number of retries after incomplete convergence
            ret = Change_ComboBox_ListIndex(CMB_LocalIteration, ToSTR(.MaxLocalIterationRetries), False, False, False)

            ' get tolerance on wet/dry iteration
            TXT_LocalIterationTolerance.Text = ToSTR(.ToleranceOnLocalIteration)

            ' history
            CHK_KeepHistory.CheckState = .KeepHistory

            ' integration matrix method
            If .MatrixMethod >= 0 Then
                CMB_MatrixMethod.SelectedIndex = CMB_MatrixMethod.RENVEVIAListGetIndex(.MatrixMethod)
            End If

            ' AutoDetect
            If .MaxIterBetweenFlowChangeLowering > 0 Then
                TXT_AutoDetect.Text = ToSTR(.MaxIterBetweenFlowChangeLowering)
            Else
                TXT_AutoDetect.Text = ""
            End If

        End With
    End Sub

    ''' <summary>
    ''' Returns True as written, since ErrorFlag is never set. Its real effect is on CloseFormFlag,
    ''' which BTN_OK_Click checks next.
    ''' </summary>
    Friend Function DataOnCloseOK() As Boolean

        'gotta be set before possible exit, since it's the return value.
        ' it must start as false to catch cancelled non-convergence
        ' operation later on

        Dim ErrorFlag As Boolean

        ' set the cursor
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' CloseFormFlag is False when a Leave handler raised a range warning since the last OK.
        ' The warning is used up here, so a later OK passes once the Leave checks pass.
        CloseFormFlag = Not ValidationWarningShowing
        ValidationWarningShowing = False

        ErrorFlag = False
        DataOnCloseOK = Not ErrorFlag

    End Function

	''' <summary>
	''' Shows an undefined icon beside each box whose text fails ValueOK and hides it otherwise,
	''' rerunning on every text change and whenever fixed relaxation toggles. The relaxation boxes
	''' are checked with bounds 0 and 1 only in fixed mode; in automatic mode their icons are always
	''' hidden.
	''' </summary>
	Private Sub ValidateControlInputs(ByVal Sender As Object, ByVal EventArg As System.EventArgs) Handles TXT_FlowRelaxation.TextChanged, TXT_PressureRelaxation.TextChanged, TXT_ResistanceRelaxation.TextChanged, TXT_MaxIterations.TextChanged, TXT_AutoDetect.TextChanged, TXT_LocalIterations.TextChanged, TXT_LocalIterationTolerance.TextChanged, OPT_Relax_Fixed.CheckedChanged

		' do not want event to fire when initializing the form
		If LoadFlag Then Exit Sub

		If OPT_Relax_Fixed.Checked Then
			If Not ValueOK(TXT_FlowRelaxation.Text, 0, False, 1, True, ValidationDataType.Float) Then
				ShowControlUndefinedIcon(TXT_FlowRelaxation, System.Windows.Forms.ArrowDirection.Right, Nothing, "")
			Else
				HideControlUndefinedIcon(TXT_FlowRelaxation)
			End If

			If Not ValueOK(TXT_PressureRelaxation.Text, 0, False, 1, True, ValidationDataType.Float) Then
				ShowControlUndefinedIcon(TXT_PressureRelaxation, System.Windows.Forms.ArrowDirection.Right, Nothing, "")
			Else
				HideControlUndefinedIcon(TXT_PressureRelaxation)
			End If

			If Not ValueOK(TXT_ResistanceRelaxation.Text, 0, False, 1, True, ValidationDataType.Float) Then
				ShowControlUndefinedIcon(TXT_ResistanceRelaxation, System.Windows.Forms.ArrowDirection.Right, Nothing, "")
			Else
				HideControlUndefinedIcon(TXT_ResistanceRelaxation)
			End If
		Else
			HideControlUndefinedIcon(TXT_FlowRelaxation)
			HideControlUndefinedIcon(TXT_PressureRelaxation)
			HideControlUndefinedIcon(TXT_ResistanceRelaxation)
		End If

		If Not ValueOK(TXT_MaxIterations.Text, 0, False, System.Int32.MaxValue, True, ValidationDataType.Int) Then
			ShowControlUndefinedIcon(TXT_MaxIterations, System.Windows.Forms.ArrowDirection.Right, Nothing, "")
		Else
			HideControlUndefinedIcon(TXT_MaxIterations)
		End If

		' The auto detect count uses 10 as its lower bound, unlike the other integer boxes, which
		' use 0.
		If Not ValueOK(TXT_AutoDetect.Text, 10, False, System.Int32.MaxValue, True, ValidationDataType.Int) Then
			ShowControlUndefinedIcon(TXT_AutoDetect, System.Windows.Forms.ArrowDirection.Right, Nothing, "")
		Else
			HideControlUndefinedIcon(TXT_AutoDetect)
		End If

		If Not ValueOK(TXT_LocalIterations.Text, 0, False, System.Int32.MaxValue, True, ValidationDataType.Int) Then
			ShowControlUndefinedIcon(TXT_LocalIterations, System.Windows.Forms.ArrowDirection.Right, Nothing, "")
		Else
			HideControlUndefinedIcon(TXT_LocalIterations)
		End If
		' The tolerance is checked as a float but with the same bounds as the integer boxes.
		If Not ValueOK(TXT_LocalIterationTolerance.Text, 0, False, System.Int32.MaxValue, True, ValidationDataType.Float) Then
			ShowControlUndefinedIcon(TXT_LocalIterationTolerance, System.Windows.Forms.ArrowDirection.Right, Nothing, "")
		Else
			HideControlUndefinedIcon(TXT_LocalIterationTolerance)
		End If

	End Sub

    ''' <summary>
    ''' Only All and General transfer anything. Other blocks leave bhm untouched but still set
    ''' FORMMDI(0) to True.
    ''' </summary>
    Friend Sub TransferSolutionData(Optional ByVal DataBlockToTransfer As SolutionControlDataBlock = SolutionControlDataBlock.All)

        ' Starts True, and TransferGeneral can only clear it, never set it back.
        Dim CompleteDefinition As Boolean

        ' always assumed complete
        CompleteDefinition = True

        ' then get general
        If DataBlockToTransfer = SolutionControlDataBlock.All Or DataBlockToTransfer = SolutionControlDataBlock.General Then TransferGeneral(CompleteDefinition)

        FORMMDI(0) = CompleteDefinition

    End Sub

    Private Sub TransferMethod(ByRef CompleteDefinition As Boolean)
        With IterationData.SolutionCtrlInfo

        End With
    End Sub

    ''' <summary>
    ''' Writes the controls into SolutionCtrlInfo and clears CompleteDefinition when a fixed
    ''' relaxation factor, MaxIterations or Max_Local_Iterations is 0. Some entries are adjusted
    ''' rather than rejected: retries of 0 or less become 3, and a tolerance below 1 becomes 1.
    ''' </summary>
    Private Sub TransferGeneral(ByRef CompleteDefinition As Boolean)
        With IterationData.SolutionCtrlInfo

            ' relaxation options
            If OPT_Relax_Automatic.Checked = True Then
                .RelaxationType = 0
            ElseIf OPT_Relax_Fixed.Checked = True Then
                .RelaxationType = 1
            End If

            ' check if fixed relaxation active
            If .RelaxationType = 1 Then
                .FlowRelaxation = CSingle(TXT_FlowRelaxation.Text, False, False)
                .PressureRelaxation = CSingle(TXT_PressureRelaxation.Text, False, False)
                .ResistanceRelaxation = CSingle(TXT_ResistanceRelaxation.Text, False, False)
                If (.FlowRelaxation = 0) Or (.PressureRelaxation = 0) Or (.ResistanceRelaxation = 0) Then
                    CompleteDefinition = False
                End If
                If CHK_UseAutoRelax.CheckState = System.Windows.Forms.CheckState.Checked Then
                    .UseAutoRelaxWhenFixed = True
                Else
                    .UseAutoRelaxWhenFixed = False
                End If
            End If

            ' Inverse of the No balance check boxes: unchecked means the balance is on.
            If CHK_NoFlowBalance.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                .FlowBalance = True
            Else
                .FlowBalance = False
            End If
            If CHK_NoEnergyBalance.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                .EnergyBalance = True
            Else
                .EnergyBalance = False
            End If

            ' get max iterations
            Err.Clear()
            .MaxIterations = CInteger(TXT_MaxIterations.Text, False)
            ' If CInteger leaves an error number in Err, MaxIterations is set to Int32.MaxValue
            ' instead.
            If Err.Number > 0 Then .MaxIterations = System.Int32.MaxValue
            If .MaxIterations = 0 Then CompleteDefinition = False

            ' get max wet/dry iterations
            .Max_Local_Iterations = CLong(TXT_LocalIterations.Text, False)
            If .Max_Local_Iterations = 0 Then CompleteDefinition = False

            ' get number of retries after incomplete convergence
            .MaxLocalIterationRetries = CLong(CMB_LocalIteration.Text, False)

            ' Example: a retry entry of 0 is stored as 3, the same value Load selects by default.
            If .MaxLocalIterationRetries <= 0 Then .MaxLocalIterationRetries = 3

            ' get tolerance on wet/dry iteration
            .ToleranceOnLocalIteration = CSingle(TXT_LocalIterationTolerance.Text, False, False)

            ' Example: 0.5 is raised to 1, so the stored tolerance is never below 1.
            If .ToleranceOnLocalIteration < 1 Then .ToleranceOnLocalIteration = 1

            ' history
            .KeepHistory = CHK_KeepHistory.CheckState

            ' integration matrix method
            .MatrixMethod = CMB_MatrixMethod.RENVEVIAListSelectedValue()

            ' auto detect
            If Not String.IsNullOrEmpty(TXT_AutoDetect.Text) Then
                .MaxIterBetweenFlowChangeLowering = CInteger(TXT_AutoDetect.Text, False)
            Else
                ' An empty box stores 0, and Load_SolutionData shows values of 0 or less as an
                ' empty box on reload.
                .MaxIterBetweenFlowChangeLowering = 0
            End If

        End With
    End Sub

    Private Sub ArrangeForm()

        If EXE_Mode Then On Error Resume Next

        SetFormStyles(Me, 0)

        ' hide everything related to "same as parent" to choose active one
        FRM_Disable.Visible = False

        ' disable Same As Parent button if model has no parent
        If ScenarioMgr.CurrentNumber = 1 Then
            BTN_SameAsParent.Enabled = False
        End If

        ' set app defaults button to reflect the application name
        BTN_AppDefaults.Text = AppName.Trim & " Default"

        ' disable keeping histories if ReadOnly
        If Not mvarCalledFromMenu Then
            CHK_KeepHistory.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Return values of -1 and 7 from CheckINIFile stop before anything is read. Otherwise the user
    ''' defaults are read from the INI file into SolutionCtrlInfo and shown in the controls, and the
    ''' value saved in DefGen is then assigned back, as the application default button does.
    ''' </summary>
    Private Sub BTN_UserDefault_Click1(sender As Object, e As EventArgs) Handles BTN_UserDefault.Click
        Dim DefGen As CodeBase.ComponentData.SolutionInfo

        If EXE_Mode Then On Error Resume Next

        Dim ret As Integer

        ' is there an INI file
        CheckINIFile(ret)
        If ret = -1 Or ret = 7 Then Exit Sub

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        DefGen = IterationData.SolutionCtrlInfo
        Read_INI_SolutionPreferences(IterationData.SolutionCtrlInfo)
        Load_SolutionData()
        IterationData.SolutionCtrlInfo = DefGen
        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Outside Load, clearing the texts raises TextChanged, and ValidateControlInputs then hides
    ''' the relaxation icons because fixed mode is off.
    ''' </summary>
    Private Sub OPT_Relax_Automatic_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_Relax_Automatic.CheckedChanged
        ' check if automatic relaxation and disable controls where relevant
        If OPT_Relax_Automatic.Checked Then
            TXT_FlowRelaxation.Text = ""
            TXT_FlowRelaxation.Enabled = False
            LBL_FlowRelaxation.Enabled = False
            TXT_PressureRelaxation.Text = ""
            TXT_PressureRelaxation.Enabled = False
            LBL_PressureRelaxation.Enabled = False
            TXT_ResistanceRelaxation.Text = ""
            TXT_ResistanceRelaxation.Enabled = False
            LBL_ResistanceRelaxation.Enabled = False
            CHK_UseAutoRelax.CheckState = System.Windows.Forms.CheckState.Unchecked
            CHK_UseAutoRelax.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Choosing fixed relaxation always overwrites the boxes with 0.1, 0.5 and 1 and checks
    ''' UseAutoRelax, so any earlier entries are lost; Load_SolutionData writes the stored values
    ''' after this runs.
    ''' </summary>
    Private Sub OPT_Relax_Fixed_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_Relax_Fixed.CheckedChanged
        ' if fixed relaxation is active
        If OPT_Relax_Fixed.Checked Then
            With TXT_FlowRelaxation
                .Enabled = True
                LBL_FlowRelaxation.Enabled = True
                If .Enabled And .Visible Then .Focus()
            End With
            TXT_FlowRelaxation.Text = ToSTR(0.1)
            TXT_PressureRelaxation.Enabled = True
            LBL_PressureRelaxation.Enabled = True
            TXT_PressureRelaxation.Text = ToSTR(0.5)
            TXT_ResistanceRelaxation.Enabled = True
            LBL_ResistanceRelaxation.Enabled = True
            TXT_ResistanceRelaxation.Text = ToSTR(1)
            CHK_UseAutoRelax.Enabled = True
            CHK_UseAutoRelax.CheckState = System.Windows.Forms.CheckState.Checked
        End If
    End Sub

    ''' <summary>
    ''' Every menu item has the same effect: the controls are reloaded from the current
    ''' SolutionCtrlInfo, and the saved value is assigned back afterwards. The wait cursor is set on
    ''' this control only, not globally.
    ''' </summary>
    Private Sub cmData_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles cmData.ItemClicked

        Me.Cursor = Cursors.WaitCursor
        Dim DefIteration As ComponentData.SolutionInfo
        DefIteration = IterationData.SolutionCtrlInfo
        Load_SolutionData()
        IterationData.SolutionCtrlInfo = DefIteration
        Me.Cursor = Cursors.Default

    End Sub

End Class
