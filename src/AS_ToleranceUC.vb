' Edits a copy of solution-control tolerance data for four quantities (pressure, enthalpy, flow
' rate and concentration), each with a type code (0 absolute, 1 relative, 2 either, 3 both) and an
' absolute and a relative value. The constructor copies the caller's data into ToleranceData. On
' Load, the unit lists are filled, Load_SolutionData writes the data into the controls, and
' ValidateControlInputs marks missing values. Option-button handlers enable the boxes a type
' needs. TransferSolutionData reads the controls back into ToleranceData and reports whether every
' needed value is nonzero. LoadFlag is shared state that mutes validation while the controls are
' being filled.
Partial Friend Class AS_ToleranceUC
    Inherits System.Windows.Forms.UserControl
    ''' <summary>
    ''' Set True at the start of DataOnCloseOK and read by BTN_OK_Click, which abandons the OK path
    ''' when it is False.
    ''' </summary>
    Private CloseFormFlag As Boolean
    ''' <summary>
    ''' Reset to False on each Load; only BTN_Cancel_Click sets it True.
    ''' </summary>
    Private mvarCancelled As Boolean
    ''' <summary>
    ''' When True, BTN_OK_Click clears the output windows before transferring data;
    ''' ShowFromSolutionProgress sets it False.
    ''' </summary>
    Private mvarCalledFromMenu As Boolean
    ''' <summary>
    ''' True while SolutionControlForm_Load fills the controls. ValidateControlInputs returns at
    ''' once while it is set, so the TextChanged and CheckedChanged events raised by filling do not
    ''' show icons on half-loaded data.
    ''' </summary>
    Private LoadFlag As Boolean
    Friend ToleranceData As AnalysisSetup.SolutionControlData
    ''' <summary>
    ''' Numbers the header as 0 and each following entry one higher, so grdAdvMinPressure is 7.
    ''' </summary>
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
    ''' Selects which part of the data TransferSolutionData writes. In this code only All and
    ''' Tolerance lead to a transfer; the other values leave the data untouched and report a
    ''' complete definition.
    ''' </summary>
    Friend Enum SolutionControlDataBlock
        All
        Method
        Tolerance
        General
        Special
    End Enum

    ''' <summary>
    ''' Runs on Disposed, despite its name. Any exception from DisposeControls is caught and
    ''' dropped, so it never escapes the Disposed event.
    ''' </summary>
    Private Sub FrmClosing(eventSender As Object, eventArgs As EventArgs) Handles Me.Disposed
        Try
            Call DisposeControls(Me)
        Catch e As Exception

        End Try
    End Sub

    Friend Property Cancelled() As Boolean
        Get
            Return mvarCancelled
        End Get
        Set(ByVal Value As Boolean)
            mvarCancelled = Value
        End Set
    End Property

    Friend Property CalledFromMenu() As Boolean
        Get
            Return mvarCalledFromMenu
        End Get
        Set(ByVal Value As Boolean)
            mvarCalledFromMenu = Value
        End Set
    End Property

    ''' <summary>
    ''' Builds a separate SolutionControlData and fills it from ToleranceDataIn with CopyMeFrom over
    ''' all sections in the group; the rest of the control reads and writes only this instance.
    ''' </summary>
    Friend Sub New(ToleranceDataIn As AnalysisSetup.SolutionControlData)
        'This call is required by the Windows Form Designer.
        Me.InitializeComponent()
        Me.ForeColor = SystemColors.WindowText

        ToleranceData = New AnalysisSetup.SolutionControlData
        ToleranceData.CopyMeFrom(ToleranceDataIn, AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP)

    End Sub

    Private Sub BTN_AppDefaults_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_AppDefaults.Click
        ' When EXE_Mode is set, On Error Resume Next makes any runtime error in this handler
        ' continue with the next statement; otherwise errors propagate to the caller.
        If EXE_Mode Then On Error Resume Next
        ' sn takes the current SolutionCtrlInfo and is assigned back once the controls have been
        ' refilled, so the controls show the application defaults until the user confirms or
        ' reloads.
        Dim sn = ToleranceData.SolutionCtrlInfo
        LoadSolutionCtrlPrefDefaults(ToleranceData.SolutionCtrlInfo, False)
        ' Refills the controls from SolutionCtrlInfo after the defaults have been loaded into it.
        Load_SolutionData()
        ToleranceData.SolutionCtrlInfo = sn
    End Sub

    Private Sub BTN_Cancel_Click(eventSender As Object, eventArgs As EventArgs)
        ' Only records the cancel; no data is changed and nothing is closed here.
        Cancelled = True
    End Sub

    Private Sub BTN_Help_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_Help.Click

    End Sub

    ''' <summary>
    ''' Runs the OK path: validate the text boxes, optionally clear output windows, copy the
    ''' controls into ToleranceData, then refresh the general list or flag the workspace as changed,
    ''' and mark the model unsaved.
    ''' </summary>
    Private Sub BTN_OK_Click(eventSender As Object, eventArgs As EventArgs)
        Dim ReturnFlag As Boolean
        Dim ErasePreviousOutputFlag As Boolean
        ' DataOnCloseOK returns False when any tolerance box fails its magnitude check. It also
        ' sets CloseFormFlag to True and shows the wait cursor.
        ReturnFlag = DataOnCloseOK()
        ' Resets the wait cursor left by DataOnCloseOK before any of the early exits below.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        ' A False CloseFormFlag also blocks the OK path, even when validation passed.
        If CloseFormFlag = False Then ReturnFlag = False
        If ReturnFlag = False Then Exit Sub
        If CalledFromMenu Then
            ' Runs only when opened from the menu. If ClearOutputWindows leaves
            ' ErasePreviousOutputFlag set, the method stops before any data is transferred.
            Call ClearOutputWindows(False, True, True, ErasePreviousOutputFlag, True)
            If ErasePreviousOutputFlag Then Exit Sub
        End If
        ' Writes all blocks from the controls into ToleranceData and records whether every needed
        ' tolerance is nonzero.
        TransferSolutionData()
        ' The general list is refilled at once only when the model data window is the primary
        ' window; otherwise WorkspaceChangeFlag is set instead.
        If FORMMDI.PrimaryWindowActive = PrimaryWindowEnum.MODEL_DATA_WINDOW Then FillGeneralList() Else WorkspaceChangeFlag = True
        ' Marks the model as changed, using the value that says existing output need not be
        ' erased.
        ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub BTN_SameAsParent_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_SameAsParent.Click
        With Me.cmData
            ' Opens the cmData menu at the button's bottom-left corner: x is 0 and y equals the
            ' button height, in the button's own coordinates.
            .Show(eventSender, 0, CType(eventSender, Button).Height)
        End With
    End Sub

    Private Sub BTN_SetAsDefault_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_SetAsDefault.Click
        Try
            Dim MsgString As String
            MsgString =
                "Setting current window solution control preferences as the default will erase all previous user default settings. Are you sure you want to change the user defaults?"
            ' Button2 (No) is the default, so pressing Enter does not overwrite the user defaults.
            Dim Response = ShowMessage(MsgString, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, , MessageBoxDefaultButton.Button2)
            If Response = DialogResult.No Then Exit Sub
            Cursor.Current = Cursors.WaitCursor
            ' sn takes the current SolutionCtrlInfo and is assigned back to it once the INI file
            ' has been written.
            Dim sn = ToleranceData.SolutionCtrlInfo
            ' The order matters: controls into ToleranceData, then its Tolerance section out to
            ' external objects, then the INI write. The INI write takes no argument, so it works
            ' from state set before it.
            TransferSolutionData()
            ToleranceData.TransferDataToExternalObjects(AnalysisSetup.Section.Tolerance)
            Write_INI_SolutionPreferences()
            ToleranceData.SolutionCtrlInfo = sn
            Cursor.Current = Cursors.Default
        Catch e As Exception
            ' Any exception in the steps above is reported to the user and the handler returns.
            ShowMessage(e, Me, "")
        End Try
    End Sub

    Private Sub SolutionControlForm_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        ' KeyData carries modifier flags above the low 16 bits, and dividing by &H10000 moves them
        ' down; for example, Shift (&H10000) gives 1 and Control (&H20000) gives 2.
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        ' 112 is the value of Keys.F1, so F1 runs the help handler.
        If KeyCode = 112 Then
            Call BTN_Help_Click(BTN_Help, New EventArgs())
            KeyCode = 0
        End If
    End Sub

    ''' <summary>
    ''' Fills and arranges the control while it is hidden, then shows it and runs one full
    ''' validation pass.
    ''' </summary>
    Private Sub SolutionControlForm_Load(eventSender As Object, eventArgs As EventArgs) Handles MyBase.Load
        ' Kept hidden while units, data and layout are set, so intermediate states are not drawn.
        Me.Visible = False
        Call SetFonts(Me)
        If EXE_Mode Then On Error Resume Next
        Cancelled = False
        ' Set before LoadUnits and Load_SolutionData so the TextChanged and CheckedChanged events
        ' they raise skip validation; it is cleared only after the form is shown.
        LoadFlag = True
        ' 770 by 315 is the smallest size the control can be resized to.
        Me.MinimumSize = New System.Drawing.Size(770, 315)
        ' The unit lists must be filled before Load_SolutionData selects the stored unit in them.
        LoadUnits()
        Load_SolutionData()
        ArrangeForm()

        ' At expert complexity the same-as-parent button is hidden; below that it stays visible
        ' but is disabled for scenario number 1.
        If ComplexityLevel >= ComplexityEnum.COMPLEXITY_EXPERT Then
            BTN_SameAsParent.Visible = False
        Else
            If ScenarioMgr.CurrentNumber = 1 Then
                BTN_SameAsParent.Enabled = False
            End If
        End If

        Me.Visible = True
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        mTemperatureLimitData.Text = "Temperature and Pressure Limit Data"
        LoadFlag = False
        ' With LoadFlag cleared, this single pass marks every required but invalid box, since the
        ' validation calls during loading were muted.
        ValidateControlInputs(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Writes SolutionCtrlInfo into the controls. For each quantity, the text boxes are emptied,
    ''' the options cleared and the option for the type code checked. Then only the boxes that type
    ''' uses are filled: 0 fills absolute, 1 relative, 2 and 3 both. Any other code checks no option
    ''' and leaves both boxes empty.
    ''' </summary>
    Private Sub Load_SolutionData()

        With ToleranceData.SolutionCtrlInfo
            Dim RetVal As Boolean

            Dim uaa As String

            'Pressure tolerance type
            Me.TXT_Pressure_Tolerance_Absolute.Text = ""
            Me.TXT_Pressure_Tolerance_Relative.Text = ""
            Call ClearOptions(Me.FRM_Pressure)
            ' Checking an option raises its CheckedChanged handler when the state changes, which
            ' enables and may empty text boxes; the values are therefore written in the second
            ' Select, after that has happened.
            Select Case .PressureType
                Case 0
                    Me.OPT_PressureToleranceType_Absolute.Checked = True
                Case 1
                    Me.OPT_PressureToleranceType_Relative.Checked = True
                Case 3
                    Me.OPT_PressureToleranceType_Both.Checked = True
                Case 2
                    Me.OPT_PressureToleranceType_Either.Checked = True
            End Select

            Select Case .PressureType
                Case 0
                    ' The unit combo is set only for codes 0, 2 and 3, the types that carry an
                    ' absolute value.
                    Me.TXT_Pressure_Tolerance_Absolute.Text = ToSTR(.AbsPressure)
                    ' The stored unit text is trimmed before it is looked up in the list.
                    RetVal = Change_ComboBox_ListIndex(CMB_Pressure_AbsToleranceUnits, .PressureUnits.Trim, False, False, False)
                Case 1
                    Me.TXT_Pressure_Tolerance_Relative.Text = ToSTR(.RelPressure)
                Case 2, 3
                    Me.TXT_Pressure_Tolerance_Absolute.Text = ToSTR(.AbsPressure)
                    Me.TXT_Pressure_Tolerance_Relative.Text = ToSTR(.RelPressure)
                    RetVal = Change_ComboBox_ListIndex(CMB_Pressure_AbsToleranceUnits, .PressureUnits.Trim, False, False, False)
            End Select

            ' Loaded whatever the pressure type is.
            Me.CHK_UseExhaustivePressureTolerance.Checked = .UseExhaustivePressureTolerance


            'Enthalpy tolerance type
            If IsHeatTransferModeled() Then
                Call EnableControlsInContainer(Nothing, FRM_EnthalpyTolerance, True, False, True)
                Me.TXT_Enthalpy_Tolerance_Absolute.Text = ""
                Me.TXT_Enthalpy_Tolerance_Relative.Text = ""
                Call ClearOptions(Me.FRM_EnthalpyTolerance)
                Select Case .TemperatureEnthalpyType
                    Case 0
                        Me.OPT_EnthalpyToleranceType_Absolute.Checked = True
                    Case 1
                        Me.OPT_EnthalpyToleranceType_Relative.Checked = True
                    Case 3
                        Me.OPT_EnthalpyToleranceType_Both.Checked = True
                    Case 2
                        Me.OPT_EnthalpyToleranceType_Either.Checked = True
                End Select

                Select Case .TemperatureEnthalpyType
                    Case 0
                        Me.TXT_Enthalpy_Tolerance_Absolute.Text = ToSTR(.AbsTemperatureEnthalpy)
                        RetVal =
                            Change_ComboBox_ListIndex(CMB_Enthalpy_AbsToleranceUnits, .TemperatureEnthalpyUnits.Trim, False, False, False)
                    Case 1
                        Me.TXT_Enthalpy_Tolerance_Relative.Text = ToSTR(.RelTemperatureEnthalpy)
                    Case 2, 3
                        Me.TXT_Enthalpy_Tolerance_Absolute.Text = ToSTR(.AbsTemperatureEnthalpy)
                        Me.TXT_Enthalpy_Tolerance_Relative.Text = ToSTR(.RelTemperatureEnthalpy)
                        RetVal =
                            Change_ComboBox_ListIndex(CMB_Enthalpy_AbsToleranceUnits, .TemperatureEnthalpyUnits.Trim, False, False, False)
                End Select
            Else
                Call EnableControlsInContainer(Nothing, FRM_EnthalpyTolerance, False, False, True)
            End If

            'Flowrate tolerance
            Me.TXT_Flowrate_Tolerance_Absolute.Text = ""
            Me.TXT_Flowrate_Tolerance_Relative.Text = ""
            Call ClearOptions(Me.FRM_Flowrate)
            ' Same pattern as pressure, using the flow-rate unit combo.
            Select Case .FlowType
                Case 0
                    Me.OPT_FlowToleranceType_Absolute.Checked = True
                Case 1
                    Me.OPT_FlowToleranceType_Relative.Checked = True
                Case 3
                    Me.OPT_FlowToleranceType_Both.Checked = True
                Case 2
                    Me.OPT_FlowToleranceType_Either.Checked = True
            End Select

            Select Case .FlowType
                Case 0
                    Me.TXT_Flowrate_Tolerance_Absolute.Text = ToSTR(.AbsFlow)
                    RetVal = Change_ComboBox_ListIndex(CMB_Flowrate_AbsToleranceUnits, .FlowUnits.Trim, False, False, False)
                Case 1
                    Me.TXT_Flowrate_Tolerance_Relative.Text = ToSTR(.RelFlow)
                Case 2, 3
                    Me.TXT_Flowrate_Tolerance_Absolute.Text = ToSTR(.AbsFlow)
                    Me.TXT_Flowrate_Tolerance_Relative.Text = ToSTR(.RelFlow)
                    RetVal = Change_ComboBox_ListIndex(CMB_Flowrate_AbsToleranceUnits, .FlowUnits.Trim, False, False, False)
            End Select

            'Concentration tolerance
            Me.TXT_Concentration_Tolerance_Absolute.Text = ""
            Me.TXT_Concentration_Tolerance_Relative.Text = ""
            Call ClearOptions(Me.FRM_ConcentrationTolerance)
            ' Concentration has no unit combo; TransferTolerance stores its units as fixed text.
            Select Case .ConcentrationType
                Case 0
                    Me.OPT_ConcentrationToleranceType_Absolute.Checked = True
                Case 1
                    Me.OPT_ConcentrationToleranceType_Relative.Checked = True
                Case 3
                    Me.OPT_ConcentrationToleranceType_Both.Checked = True
                Case 2
                    Me.OPT_ConcentrationToleranceType_Either.Checked = True
            End Select

            Select Case .ConcentrationType
                Case 0
                    Me.TXT_Concentration_Tolerance_Absolute.Text = ToSTR(.AbsConcentration)
                Case 1
                    Me.TXT_Concentration_Tolerance_Relative.Text = ToSTR(.RelConcentration)
                Case 2, 3
                    Me.TXT_Concentration_Tolerance_Absolute.Text = ToSTR(.AbsConcentration)
                    Me.TXT_Concentration_Tolerance_Relative.Text = ToSTR(.RelConcentration)
            End Select

        End With

    End Sub

    ''' <summary>
    ''' Fills the pressure, flow-rate and enthalpy unit lists and must run before Load_SolutionData.
    ''' The pressure and flow lists each receive two loader calls, in the order shown.
    ''' </summary>
    Private Sub LoadUnits()
        Call LoadInitialPressureUnits(ParameterData.PressureType, CMB_Pressure_AbsToleranceUnits, True)

        Call LoadFlowRateUnits(ParameterData.FlowType, Me.CMB_Flowrate_AbsToleranceUnits)
        Call Load_PressureAbsolute_Units(Me.CMB_Pressure_AbsToleranceUnits)
        Call Load_MassFlowRate_Units(Me.CMB_Flowrate_AbsToleranceUnits)
        Call Load_Enthalpy_Units(Me.CMB_Enthalpy_AbsToleranceUnits)
    End Sub

    ''' <summary>
    ''' Checks the magnitude of all eight tolerance boxes, used or not, sharing one CorrectDataFlag
    ''' across the calls. Returns True only when that flag is still False after the last call. It
    ''' also sets CloseFormFlag and leaves the wait cursor on for the caller to reset.
    ''' </summary>
    Friend Function DataOnCloseOK() As Boolean

        Dim CorrectDataFlag As Boolean
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        CloseFormFlag = True

        CorrectDataFlag = False
        Call CheckParameterMagnitude(Me.TXT_Flowrate_Tolerance_Absolute, "Flow Rate Tolerance", , , , , CorrectDataFlag)
        Call CheckParameterMagnitude(Me.TXT_Pressure_Tolerance_Absolute, "Pressure Tolerance", , , , , CorrectDataFlag)
        Call CheckParameterMagnitude(Me.TXT_Enthalpy_Tolerance_Absolute, "Enthalpy Tolerance", , , , , CorrectDataFlag)
        Call CheckParameterMagnitude(Me.TXT_Concentration_Tolerance_Absolute, "Concentration", , , , , CorrectDataFlag)
        Call CheckParameterMagnitude(Me.TXT_Flowrate_Tolerance_Relative, "Flow Rate Tolerance", , , , , CorrectDataFlag)
        Call CheckParameterMagnitude(Me.TXT_Pressure_Tolerance_Relative, "Pressure Tolerance", , , , , CorrectDataFlag)
        Call CheckParameterMagnitude(Me.TXT_Enthalpy_Tolerance_Relative, "Enthalpy Tolerance", , , , , CorrectDataFlag)
        Call CheckParameterMagnitude(Me.TXT_Concentration_Tolerance_Relative, "Concentration", , , , , CorrectDataFlag)
        ' Inverted, so that a raised CorrectDataFlag means a value needs correcting and
        ' BTN_OK_Click stops.
        DataOnCloseOK = Not CorrectDataFlag

    End Function

    ''' <summary>
    ''' Shows or hides the undefined-value icon beside each of the eight boxes. A box is checked
    ''' only when its type needs it: the absolute box for Absolute, Either or Both, and the relative
    ''' box for Relative, Either or Both. A box the type does not use always has its icon hidden;
    ''' for example, pressure set to Relative hides the absolute icon even when that box is empty.
    ''' </summary>
    Private Sub ValidateControlInputs(Sender As Object, EventArg As EventArgs) Handles TXT_Flowrate_Tolerance_Absolute.TextChanged, TXT_Flowrate_Tolerance_Relative.TextChanged, TXT_Enthalpy_Tolerance_Absolute.TextChanged, TXT_Enthalpy_Tolerance_Relative.TextChanged, TXT_Pressure_Tolerance_Absolute.TextChanged, TXT_Pressure_Tolerance_Relative.TextChanged, TXT_Concentration_Tolerance_Absolute.TextChanged, TXT_Concentration_Tolerance_Relative.TextChanged
        ' Muted during loading; SolutionControlForm_Load calls it once after clearing LoadFlag.
        If LoadFlag = True Then Exit Sub
        If OPT_PressureToleranceType_Absolute.Checked Or OPT_PressureToleranceType_Either.Checked Or OPT_PressureToleranceType_Both.Checked Then
            ' Tests the text as a Float with 0 as the lower and Single.MaxValue as the upper
            ' bound; the same call is used for all eight boxes.
            If Not ValueOK(TXT_Pressure_Tolerance_Absolute.Text, 0, False, Single.MaxValue, True, ValidationDataType.Float) Then
                ShowControlUndefinedIcon(TXT_Pressure_Tolerance_Absolute, ArrowDirection.Right)
            Else
                HideControlUndefinedIcon(TXT_Pressure_Tolerance_Absolute)
            End If
        Else
            HideControlUndefinedIcon(TXT_Pressure_Tolerance_Absolute)
        End If

        If OPT_PressureToleranceType_Relative.Checked Or OPT_PressureToleranceType_Either.Checked Or OPT_PressureToleranceType_Both.Checked Then
            If Not ValueOK(TXT_Pressure_Tolerance_Relative.Text, 0, False, Single.MaxValue, True, ValidationDataType.Float) Then
                ShowControlUndefinedIcon(TXT_Pressure_Tolerance_Relative, ArrowDirection.Right)
            Else
                HideControlUndefinedIcon(TXT_Pressure_Tolerance_Relative)
            End If
        Else
            HideControlUndefinedIcon(TXT_Pressure_Tolerance_Relative)
        End If

        If OPT_FlowToleranceType_Absolute.Checked Or OPT_FlowToleranceType_Either.Checked Or OPT_FlowToleranceType_Both.Checked Then
            If Not ValueOK(TXT_Flowrate_Tolerance_Absolute.Text, 0, False, Single.MaxValue, True, ValidationDataType.Float) Then
                ShowControlUndefinedIcon(TXT_Flowrate_Tolerance_Absolute, ArrowDirection.Right)
            Else
                HideControlUndefinedIcon(TXT_Flowrate_Tolerance_Absolute)
            End If
        Else
            HideControlUndefinedIcon(TXT_Flowrate_Tolerance_Absolute)
        End If
        If OPT_FlowToleranceType_Relative.Checked Or OPT_FlowToleranceType_Either.Checked Or OPT_FlowToleranceType_Both.Checked Then
            If Not ValueOK(TXT_Flowrate_Tolerance_Relative.Text, 0, False, Single.MaxValue, True, ValidationDataType.Float) Then
                ShowControlUndefinedIcon(TXT_Flowrate_Tolerance_Relative, ArrowDirection.Right)
            Else
                HideControlUndefinedIcon(TXT_Flowrate_Tolerance_Relative)
            End If
        Else
            HideControlUndefinedIcon(TXT_Flowrate_Tolerance_Relative)
        End If

        ' Enthalpy boxes are validated by option state alone, whether or not their frame is
        ' enabled.
        If OPT_EnthalpyToleranceType_Absolute.Checked Or OPT_EnthalpyToleranceType_Either.Checked Or OPT_EnthalpyToleranceType_Both.Checked Then
            If Not ValueOK(TXT_Enthalpy_Tolerance_Absolute.Text, 0, False, Single.MaxValue, True, ValidationDataType.Float) Then
                ShowControlUndefinedIcon(TXT_Enthalpy_Tolerance_Absolute, ArrowDirection.Right)
            Else
                HideControlUndefinedIcon(TXT_Enthalpy_Tolerance_Absolute)
            End If
        Else
            HideControlUndefinedIcon(TXT_Enthalpy_Tolerance_Absolute)
        End If
        If OPT_EnthalpyToleranceType_Relative.Checked Or OPT_EnthalpyToleranceType_Either.Checked Or OPT_EnthalpyToleranceType_Both.Checked Then
            If Not ValueOK(TXT_Enthalpy_Tolerance_Relative.Text, 0, False, Single.MaxValue, True, ValidationDataType.Float) Then
                ShowControlUndefinedIcon(TXT_Enthalpy_Tolerance_Relative, ArrowDirection.Right)
            Else
                HideControlUndefinedIcon(TXT_Enthalpy_Tolerance_Relative)
            End If
        Else
            HideControlUndefinedIcon(TXT_Enthalpy_Tolerance_Relative)
        End If
        If OPT_ConcentrationToleranceType_Absolute.Checked Or OPT_ConcentrationToleranceType_Either.Checked Or OPT_ConcentrationToleranceType_Both.Checked Then
            If Not ValueOK(TXT_Concentration_Tolerance_Absolute.Text, 0, False, Single.MaxValue, True, ValidationDataType.Float) Then
                ShowControlUndefinedIcon(TXT_Concentration_Tolerance_Absolute, ArrowDirection.Right)
            Else
                HideControlUndefinedIcon(TXT_Concentration_Tolerance_Absolute)
            End If
        Else
            HideControlUndefinedIcon(TXT_Concentration_Tolerance_Absolute)
        End If
        If OPT_ConcentrationToleranceType_Relative.Checked Or OPT_ConcentrationToleranceType_Either.Checked Or OPT_ConcentrationToleranceType_Both.Checked Then
            If Not ValueOK(TXT_Concentration_Tolerance_Relative.Text, 0, False, Single.MaxValue, True, ValidationDataType.Float) Then
                ShowControlUndefinedIcon(TXT_Concentration_Tolerance_Relative, ArrowDirection.Right)
            Else
                HideControlUndefinedIcon(TXT_Concentration_Tolerance_Relative)
            End If
        Else
            HideControlUndefinedIcon(TXT_Concentration_Tolerance_Relative)
        End If

    End Sub

    ''' <summary>
    ''' Copies the chosen block of controls into ToleranceData and stores whether the definition is
    ''' complete. CompleteDefinition starts True and only TransferTolerance can clear it, so a block
    ''' other than All or Tolerance stores True.
    ''' </summary>
    Friend Sub TransferSolutionData(Optional ByVal DataBlockToTransfer As SolutionControlDataBlock =
                                             SolutionControlDataBlock.All)

        Dim CompleteDefinition, CompleteDefinitionPressTol, CompleteDefinitionFlowTol,
            CompleteDefinitionEnthalpyTol As Boolean

        CompleteDefinition = True

        If DataBlockToTransfer = SolutionControlDataBlock.All Or
           DataBlockToTransfer = SolutionControlDataBlock.Tolerance Then
            TransferTolerance(CompleteDefinition)
        End If


        ' The completeness result is stored as element 0 of FORMMDI, whatever block was
        ' transferred.
        FORMMDI(0) = CompleteDefinition
    End Sub

    ''' <summary>
    ''' Reads all four quantities from the controls into SolutionCtrlInfo. For each one, both boxes
    ''' are converted with CSingle, so each must hold text CSingle accepts. The checked option sets
    ''' the type code, units become the combo text (or None for Relative), and CompleteDefinition is
    ''' cleared when a value the type needs is zero.
    ''' </summary>
    Private Sub TransferTolerance(ByRef CompleteDefinition As Boolean)

        Dim RetVal As Boolean

        With ToleranceData.SolutionCtrlInfo

            'Tolerance type pressure
            .AbsPressure = CSingle(Me.TXT_Pressure_Tolerance_Absolute.Text)
            .RelPressure = CSingle(Me.TXT_Pressure_Tolerance_Relative.Text)

            ' If no option is checked, the previous type code is kept.
            If Me.OPT_PressureToleranceType_Absolute.Checked Then
                .PressureType = 0
            ElseIf Me.OPT_PressureToleranceType_Relative.Checked Then
                .PressureType = 1
            ElseIf Me.OPT_PressureToleranceType_Either.Checked Then
                .PressureType = 2
            ElseIf Me.OPT_PressureToleranceType_Both.Checked Then
                .PressureType = 3
            End If
            ' Relative tolerances carry no units, so None is stored; every other code takes the
            ' combo text as shown.
            If .PressureType <> 1 Then
                .PressureUnits = Me.CMB_Pressure_AbsToleranceUnits.Text
            Else
                .PressureUnits = "None"
            End If
            ' Type 0 needs only the absolute value, 1 only the relative, and 2 and 3 both.
            ' Example: type 2 with RelPressure 0 clears CompleteDefinition, while type 0 with
            ' RelPressure 0 does not, because the first test is False.
            If .PressureType <> 0 And .RelPressure = 0 Then CompleteDefinition = False
            If .PressureType <> 1 And .AbsPressure = 0 Then CompleteDefinition = False
            ' The exhaustive-pressure flag is stored whatever the pressure type is.
            .UseExhaustivePressureTolerance = Me.CHK_UseExhaustivePressureTolerance.Checked
            'Tolerance type enthalpy
            If IsHeatTransferModeled() Then
                ' Runs only inside the heat-transfer check, so without heat transfer the stored
                ' enthalpy values, type and units stay unchanged.
                .AbsTemperatureEnthalpy = CSingle(Me.TXT_Enthalpy_Tolerance_Absolute.Text)
                .RelTemperatureEnthalpy = CSingle(Me.TXT_Enthalpy_Tolerance_Relative.Text)

                If Me.OPT_EnthalpyToleranceType_Absolute.Checked Then
                    .TemperatureEnthalpyType = 0
                ElseIf Me.OPT_EnthalpyToleranceType_Relative.Checked Then
                    .TemperatureEnthalpyType = 1
                ElseIf Me.OPT_EnthalpyToleranceType_Either.Checked Then
                    .TemperatureEnthalpyType = 2
                ElseIf Me.OPT_EnthalpyToleranceType_Both.Checked Then
                    .TemperatureEnthalpyType = 3
                End If
                ' Relative enthalpy stores None as units; other codes take the enthalpy combo
                ' text.
                If .TemperatureEnthalpyType <> 1 Then
                    .TemperatureEnthalpyUnits = Me.CMB_Enthalpy_AbsToleranceUnits.Text
                Else
                    .TemperatureEnthalpyUnits = "None"
                End If
                ' Same completeness rule as pressure, applied to the enthalpy values.
                If .TemperatureEnthalpyType <> 0 And .RelTemperatureEnthalpy = 0 Then
                    CompleteDefinition = False
                End If
                If .TemperatureEnthalpyType <> 1 And .AbsTemperatureEnthalpy = 0 Then
                    CompleteDefinition = False
                End If
            End If

            'Tolerance type flowrate
            .AbsFlow = CSingle(Me.TXT_Flowrate_Tolerance_Absolute.Text)
            .RelFlow = CSingle(Me.TXT_Flowrate_Tolerance_Relative.Text)

            If Me.OPT_FlowToleranceType_Absolute.Checked Then
                .FlowType = 0
            ElseIf Me.OPT_FlowToleranceType_Relative.Checked Then
                .FlowType = 1
            ElseIf Me.OPT_FlowToleranceType_Either.Checked Then
                .FlowType = 2
            ElseIf Me.OPT_FlowToleranceType_Both.Checked Then
                .FlowType = 3
            End If
            If .FlowType <> 1 Then
                .FlowUnits = Me.CMB_Flowrate_AbsToleranceUnits.Text
            Else
                .FlowUnits = "None"
            End If
            If .FlowType <> 0 And .RelFlow = 0 Then CompleteDefinition = False
            If .FlowType <> 1 And .AbsFlow = 0 Then CompleteDefinition = False

            'Tolerance Concentration
            .AbsConcentration = CSingle(Me.TXT_Concentration_Tolerance_Absolute.Text)
            .RelConcentration = CSingle(Me.TXT_Concentration_Tolerance_Relative.Text)

            If Me.OPT_ConcentrationToleranceType_Absolute.Checked Then
                .ConcentrationType = 0
            ElseIf Me.OPT_ConcentrationToleranceType_Relative.Checked Then
                .ConcentrationType = 1
            ElseIf Me.OPT_ConcentrationToleranceType_Either.Checked Then
                .ConcentrationType = 2
            ElseIf Me.OPT_ConcentrationToleranceType_Both.Checked Then
                .ConcentrationType = 3
            End If

            ' Concentration has no unit list, so any code other than Relative stores Percent.
            If .ConcentrationType <> 1 Then
                .ConcentrationUnits = "Percent"
            Else
                .ConcentrationUnits = "None"
            End If
            ' Same completeness rule; for example, code 3 with AbsConcentration 0 clears
            ' CompleteDefinition.
            If .ConcentrationType <> 0 And .RelConcentration = 0 Then CompleteDefinition = False
            If .ConcentrationType <> 1 And .AbsConcentration = 0 Then CompleteDefinition = False

        End With

    End Sub


    ''' <summary>
    ''' Marks the control as not opened from the menu, so BTN_OK_Click skips the output-window
    ''' clearing step.
    ''' </summary>
    Friend Sub ShowFromSolutionProgress()

        CalledFromMenu = False

    End Sub

    ''' <summary>
    ''' Applies the iterations form style, disables the same-as-parent button for scenario 1, and
    ''' labels the application-defaults button with the trimmed application name followed by
    ''' Default.
    ''' </summary>
    Private Sub ArrangeForm()
        If EXE_Mode Then On Error Resume Next
        Call SetFormStyles(Me, FormStyleEnum.IterationsStyle)
        If ScenarioMgr.CurrentNumber = 1 Then
            BTN_SameAsParent.Enabled = False
        End If
        BTN_AppDefaults.Text = AppName.Trim & " Default"
    End Sub

    Friend Sub ShowFromMenu_DEAD()

    End Sub

    ''' <summary>
    ''' Reloads the controls from the user preferences in the INI file.
    ''' </summary>
    Private Sub BTN_UserDefault_Click1(sender As Object, e As EventArgs) Handles BTN_UserDefault.Click
        If EXE_Mode Then On Error Resume Next
        Dim ReadFlag As Integer
        ' CheckINIFile reports the file state in ReadFlag; solutionFileNotSaved ends the handler
        ' before anything changes.
        Call CheckINIFile(ReadFlag)
        If ReadFlag = SolutionFileStatusEnum.solutionFileNotSaved Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        ' sn is assigned back after the controls are refilled from the INI preferences, as in the
        ' application-defaults handler.
        Dim sn = ToleranceData.SolutionCtrlInfo
        Read_INI_SolutionPreferences(ToleranceData.SolutionCtrlInfo)
        Load_SolutionData()
        ToleranceData.SolutionCtrlInfo = sn
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Absolute only: enables the absolute box and unit combo, disables and empties the relative
    ''' box, focuses the absolute box when it can take focus, then revalidates. It does not test
    ''' Checked, so it also runs when this option is cleared, since CheckedChanged is raised on both
    ''' changes.
    ''' </summary>
    Private Sub OPT_PressureToleranceType_Absolute_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_PressureToleranceType_Absolute.CheckedChanged
        CMB_Pressure_AbsToleranceUnits.Enabled = True
        TXT_Pressure_Tolerance_Relative.Enabled = False
        LBL_Pressure_Tolerance_Relative.Enabled = False
        TXT_Pressure_Tolerance_Absolute.Enabled = True
        LBL_Pressure_Tolerance_Absolute.Enabled = True
        TXT_Pressure_Tolerance_Relative.Text = ""
        With TXT_Pressure_Tolerance_Absolute
            ' Focus is requested only when the box is enabled and visible, so it is skipped while
            ' the control is hidden during load.
            If .Enabled And .Visible Then .Focus()
        End With
        ValidateControlInputs(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Both and Either need both values, so both boxes and the unit combo are enabled and neither
    ''' text is cleared.
    ''' </summary>
    Private Sub OPT_PressureToleranceType_Both_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_PressureToleranceType_Both.CheckedChanged
        CMB_Pressure_AbsToleranceUnits.Enabled = True
        TXT_Pressure_Tolerance_Relative.Enabled = True
        LBL_Pressure_Tolerance_Relative.Enabled = True
        TXT_Pressure_Tolerance_Absolute.Enabled = True
        LBL_Pressure_Tolerance_Absolute.Enabled = True
        With TXT_Pressure_Tolerance_Absolute
            If .Enabled And .Visible Then .Focus()
        End With
        ValidateControlInputs(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Same enabling as Both; the two codes differ only in the stored type, 2 for Either and 3 for
    ''' Both.
    ''' </summary>
    Private Sub OPT_PressureToleranceType_Either_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_PressureToleranceType_Either.CheckedChanged
        CMB_Pressure_AbsToleranceUnits.Enabled = True
        TXT_Pressure_Tolerance_Relative.Enabled = True
        LBL_Pressure_Tolerance_Relative.Enabled = True
        TXT_Pressure_Tolerance_Absolute.Enabled = True
        LBL_Pressure_Tolerance_Absolute.Enabled = True
        With TXT_Pressure_Tolerance_Absolute
            If .Enabled And .Visible Then .Focus()
        End With
        ValidateControlInputs(Nothing, Nothing)
    End Sub


    ''' <summary>
    ''' Relative only: the unit combo and absolute box are disabled and the absolute text emptied,
    ''' then focus moves to the relative box.
    ''' </summary>
    Private Sub OPT_PressureToleranceType_Relative_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_PressureToleranceType_Relative.CheckedChanged
        CMB_Pressure_AbsToleranceUnits.Enabled = False
        TXT_Pressure_Tolerance_Relative.Enabled = True
        LBL_Pressure_Tolerance_Relative.Enabled = True
        TXT_Pressure_Tolerance_Absolute.Enabled = False
        LBL_Pressure_Tolerance_Absolute.Enabled = False
        TXT_Pressure_Tolerance_Absolute.Text = ""
        With TXT_Pressure_Tolerance_Relative
            If .Enabled And .Visible Then .Focus()
        End With
        ValidateControlInputs(Nothing, Nothing)
    End Sub


    ''' <summary>
    ''' Flow-rate counterpart of the pressure handlers, using the flow unit combo.
    ''' </summary>
    Private Sub OPT_FlowToleranceType_Absolute_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_FlowToleranceType_Absolute.CheckedChanged
        CMB_Flowrate_AbsToleranceUnits.Enabled = True
        TXT_Flowrate_Tolerance_Relative.Enabled = False
        LBL_Flowrate_Tolerance_Relative.Enabled = False
        TXT_Flowrate_Tolerance_Absolute.Enabled = True
        LBL_Flowrate_Tolerance_Absolute.Enabled = True
        TXT_Flowrate_Tolerance_Relative.Text = ""
        With TXT_Flowrate_Tolerance_Absolute
            If .Enabled And .Visible Then .Focus()
        End With
        ValidateControlInputs(Nothing, Nothing)
    End Sub

    Private Sub OPT_FlowToleranceType_Either_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_FlowToleranceType_Either.CheckedChanged
        CMB_Flowrate_AbsToleranceUnits.Enabled = True
        TXT_Flowrate_Tolerance_Relative.Enabled = True
        LBL_Flowrate_Tolerance_Relative.Enabled = True
        TXT_Flowrate_Tolerance_Absolute.Enabled = True
        LBL_Flowrate_Tolerance_Absolute.Enabled = True
        With TXT_Flowrate_Tolerance_Absolute
            If .Enabled And .Visible Then .Focus()
        End With
        ValidateControlInputs(Nothing, Nothing)
    End Sub

    Private Sub OPT_FlowToleranceType_Both_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_FlowToleranceType_Both.CheckedChanged
        CMB_Flowrate_AbsToleranceUnits.Enabled = True
        TXT_Flowrate_Tolerance_Relative.Enabled = True
        LBL_Flowrate_Tolerance_Relative.Enabled = True
        TXT_Flowrate_Tolerance_Absolute.Enabled = True
        LBL_Flowrate_Tolerance_Absolute.Enabled = True
        With TXT_Flowrate_Tolerance_Absolute
            If .Enabled And .Visible Then .Focus()
        End With
        ValidateControlInputs(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Relative flow: the absolute box and unit combo are disabled and the absolute text emptied.
    ''' </summary>
    Private Sub OPT_FlowToleranceType_Relative_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_FlowToleranceType_Relative.CheckedChanged
        CMB_Flowrate_AbsToleranceUnits.Enabled = False
        TXT_Flowrate_Tolerance_Relative.Enabled = True
        LBL_Flowrate_Tolerance_Relative.Enabled = True
        TXT_Flowrate_Tolerance_Absolute.Enabled = False
        LBL_Flowrate_Tolerance_Absolute.Enabled = False
        TXT_Flowrate_Tolerance_Absolute.Text = ""
        With TXT_Flowrate_Tolerance_Relative
            If .Enabled And .Visible Then .Focus()
        End With
        ValidateControlInputs(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Enthalpy counterpart of the pressure handlers, using the enthalpy unit combo.
    ''' </summary>
    Private Sub OPT_EnthalpyToleranceType_Absolute_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_EnthalpyToleranceType_Absolute.CheckedChanged
        CMB_Enthalpy_AbsToleranceUnits.Enabled = True
        TXT_Enthalpy_Tolerance_Relative.Enabled = False
        LBL_Enthalpy_Tolerance_Relative.Enabled = False
        TXT_Enthalpy_Tolerance_Absolute.Enabled = True
        LBL_Enthalpy_Tolerance_Absolute.Enabled = True
        TXT_Enthalpy_Tolerance_Relative.Text = ""
        With TXT_Enthalpy_Tolerance_Absolute
            If .Enabled And .Visible Then .Focus()
        End With
        ValidateControlInputs(Nothing, Nothing)
    End Sub

    Private Sub OPT_EnthalpyToleranceType_Both_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_EnthalpyToleranceType_Both.CheckedChanged
        CMB_Enthalpy_AbsToleranceUnits.Enabled = True
        TXT_Enthalpy_Tolerance_Relative.Enabled = True
        LBL_Enthalpy_Tolerance_Relative.Enabled = True
        TXT_Enthalpy_Tolerance_Absolute.Enabled = True
        LBL_Enthalpy_Tolerance_Absolute.Enabled = True
        With TXT_Enthalpy_Tolerance_Absolute
            If .Enabled And .Visible Then .Focus()
        End With
        ValidateControlInputs(Nothing, Nothing)
    End Sub

    Private Sub OPT_EnthalpyToleranceType_Either_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_EnthalpyToleranceType_Either.CheckedChanged
        CMB_Enthalpy_AbsToleranceUnits.Enabled = True
        TXT_Enthalpy_Tolerance_Relative.Enabled = True
        LBL_Enthalpy_Tolerance_Relative.Enabled = True
        TXT_Enthalpy_Tolerance_Absolute.Enabled = True
        LBL_Enthalpy_Tolerance_Absolute.Enabled = True
        With TXT_Enthalpy_Tolerance_Absolute
            If .Enabled And .Visible Then .Focus()
        End With
        ValidateControlInputs(Nothing, Nothing)
    End Sub

    Private Sub OPT_EnthalpyToleranceType_Relative_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_EnthalpyToleranceType_Relative.CheckedChanged
        CMB_Enthalpy_AbsToleranceUnits.Enabled = False
        TXT_Enthalpy_Tolerance_Relative.Enabled = True
        LBL_Enthalpy_Tolerance_Relative.Enabled = True
        TXT_Enthalpy_Tolerance_Absolute.Enabled = False
        LBL_Enthalpy_Tolerance_Absolute.Enabled = False
        TXT_Enthalpy_Tolerance_Absolute.Text = ""
        With TXT_Enthalpy_Tolerance_Relative
            If .Enabled And .Visible Then .Focus()
        End With
        ValidateControlInputs(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Concentration has no unit combo, so these handlers only switch the two boxes and their
    ''' labels.
    ''' </summary>
    Private Sub OPT_ConcentrationToleranceType_Absolute_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_ConcentrationToleranceType_Absolute.CheckedChanged
        TXT_Concentration_Tolerance_Relative.Enabled = False
        LBL_Concentration_Tolerance_Relative.Enabled = False
        TXT_Concentration_Tolerance_Absolute.Enabled = True
        LBL_Concentration_Tolerance_Absolute.Enabled = True
        TXT_Concentration_Tolerance_Relative.Text = ""
        ' Visible is tested before Enabled here; And does not short-circuit, so both are evaluated
        ' either way.
        If Me.TXT_Concentration_Tolerance_Absolute.Visible And Me.TXT_Concentration_Tolerance_Absolute.Enabled Then Me.TXT_Concentration_Tolerance_Absolute.Focus()
        ValidateControlInputs(Nothing, Nothing)
    End Sub

    Private Sub OPT_ConcentrationToleranceType_Both_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_ConcentrationToleranceType_Both.CheckedChanged
        TXT_Concentration_Tolerance_Relative.Enabled = True
        LBL_Concentration_Tolerance_Relative.Enabled = True
        TXT_Concentration_Tolerance_Absolute.Enabled = True
        LBL_Concentration_Tolerance_Absolute.Enabled = True
        If Me.TXT_Concentration_Tolerance_Absolute.Visible And Me.TXT_Concentration_Tolerance_Absolute.Enabled Then Me.TXT_Concentration_Tolerance_Absolute.Focus()
        ValidateControlInputs(Nothing, Nothing)
    End Sub

    Private Sub OPT_ConcentrationToleranceType_Either_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_ConcentrationToleranceType_Either.CheckedChanged
        TXT_Concentration_Tolerance_Relative.Enabled = True
        LBL_Concentration_Tolerance_Relative.Enabled = True
        TXT_Concentration_Tolerance_Absolute.Enabled = True
        LBL_Concentration_Tolerance_Absolute.Enabled = True
        If Me.TXT_Concentration_Tolerance_Absolute.Visible And Me.TXT_Concentration_Tolerance_Absolute.Enabled Then Me.TXT_Concentration_Tolerance_Absolute.Focus()
        ValidateControlInputs(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Relative concentration: the absolute box is disabled and emptied, and the relative box takes
    ''' focus.
    ''' </summary>
    Private Sub OPT_ConcentrationToleranceType_Relative_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_ConcentrationToleranceType_Relative.CheckedChanged
        TXT_Concentration_Tolerance_Relative.Enabled = True
        LBL_Concentration_Tolerance_Relative.Enabled = True
        TXT_Concentration_Tolerance_Absolute.Enabled = False
        LBL_Concentration_Tolerance_Absolute.Enabled = False
        TXT_Concentration_Tolerance_Absolute.Text = ""
        If Me.TXT_Concentration_Tolerance_Relative.Visible And Me.TXT_Concentration_Tolerance_Relative.Enabled Then Me.TXT_Concentration_Tolerance_Relative.Focus()
        ValidateControlInputs(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Every menu item leads to the same action, since the clicked item is not inspected. The
    ''' controls are refilled from the current SolutionCtrlInfo, replacing any edits on screen, and
    ''' sn is assigned back.
    ''' </summary>
    Private Sub cmData_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles cmData.ItemClicked
        Me.Cursor = Cursors.WaitCursor
        Dim sn = ToleranceData.SolutionCtrlInfo
        Load_SolutionData()
        ToleranceData.SolutionCtrlInfo = sn
        Me.Cursor = Cursors.Default
    End Sub
End Class
