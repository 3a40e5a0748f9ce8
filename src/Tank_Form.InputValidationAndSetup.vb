' The partial class validates the tank junction form's entries, handles keyboard and mouse
' shortcuts, and prepares the form before it loads. ValidateControlInputs runs on nearly every
' edit. It passes each input control, a list of check functions and tt to ValidateInput, and a
' check that a chosen option waives returns Nothing. F2 and a double-click on the form toggle
' highlighting and then rerun that validation. F5 and double-clicks on the pipe grid set
' JumpToJctIndex or JumpToPipeIndex and hand off to BTN_Jump_Click. SetupFormBeforeLoad resets the
' cancel and jump state, sets isShown, and then loads the junction and sizes the grids.
Partial Friend Class Tank_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm
    Implements Junction_Mod.iCommonJunctionTransientform

    ''' <summary>
    ''' The checks for each control are built fresh on every event, so conditions such as option
    ''' buttons and combo selections are read at the moment of the edit. Each lambda returns a
    ''' message string, or Nothing when its condition waives the check.
    ''' </summary>
    Private Sub ValidateControlInputs() Handles TXT_JctNumber.TextChanged, TXT_Elevation.TextChanged, TXT_EventValue_FirstEvent.TextChanged, TXT_EventValue_SecondEvent.TextChanged, CMB_LiquidTemperatureUnits.SelectedIndexChanged, TXT_LiquidDensity.TextChanged, TXT_TankArea.TextChanged, OPT_TankArea_Variable.CheckedChanged, TXT_TankBottom.TextChanged, TXT_SurfacePressure.TextChanged, CMB_MinPressureUnits.SelectedIndexChanged, CMB_SurfacePressureUnits.SelectedIndexChanged, TXT_MinPressure.TextChanged, CHK_MinPressure.CheckedChanged, CMB_MaxPressureUnits.SelectedIndexChanged, TXT_MaxPressure.TextChanged, CHK_MaxPressure.CheckedChanged, TXT_Polytropic.TextChanged, OPT_ReservoirModel_InfiniteReservoir.CheckedChanged, TXT_PipeDepth.TextChanged, TXT_LiquidElevation.TextChanged, TXT_TankHeight.TextChanged, CMB_TankPressureUnits.SelectedIndexChanged, TXT_TankPressure.TextChanged, TXT_TankTemperature.TextChanged, CMB_TankTemperatureUnits.SelectedIndexChanged, TXT_InitialVolume.TextChanged, CMB_Known_Initially.SelectedIndexChanged
        Dim sErr As New System.Text.StringBuilder

        ' Setting unit combos during loading raises many of the events listed above; this guard
        ' makes them do nothing until LoadingUnits is cleared.
        If LoadingUnits Then
            Exit Sub
        End If

        Try
            ' The junction number is only checked when a junction is current, that is when the
            ' index is above zero.
            If CurrentJctIndex > 0 Then
                ValidateJctNum(Me, tt)
            End If

            ValidateInput(TXT_EventValue_FirstEvent, New List(Of Func(Of String)) From {Function() ValidateRequiredInput(TXT_EventValue_FirstEvent), Function() ValidateNumericInput(TXT_EventValue_FirstEvent)}, tt)
            ValidateInput(TXT_EventValue_SecondEvent, New List(Of Func(Of String)) From {Function() ValidateRequiredInput(TXT_EventValue_SecondEvent), Function() ValidateNumericInput(TXT_EventValue_SecondEvent)}, tt)
            ' When the Known-initially selection equals 1, liquid elevation may be left empty, but
            ' any text that is entered must still be numeric.
            ValidateInput(TXT_LiquidElevation, New List(Of Func(Of String)) From {Function() If(CMB_Known_Initially.RENVEVIAListSelectedValue.Equals(1), Nothing, ValidateRequiredInput(TXT_LiquidElevation)), Function() ValidateNumericInput(TXT_LiquidElevation)}, tt)
            ' The same pattern applies to surface pressure when the selection equals 2; a
            ' non-empty value is still checked as numeric and against the spec-window pressure
            ' rules.
            ValidateInput(TXT_SurfacePressure, New List(Of Func(Of String)) From {Function() If(CMB_Known_Initially.RENVEVIAListSelectedValue.Equals(2), Nothing, ValidateRequiredInput(TXT_SurfacePressure)), Function() ValidateNumericInput(TXT_SurfacePressure), Function() ValidateSpecWinPressure(TXT_SurfacePressure, CMB_SurfacePressureUnits, "surface pressure", True)}, tt)
            TXT_Polytropic.Controls.Clear()
            ValidateInput(TXT_Polytropic, New List(Of Func(Of String)) From {Function() ValidateRequiredInput(TXT_Polytropic), Function() ValidateNumericInput(TXT_Polytropic)}, tt)
            ValidateInput(TXT_TankArea, New List(Of Func(Of String)) From {Function() ValidateRequiredInput(TXT_TankArea), Function() ValidateNumericInput(TXT_TankArea)}, tt)
            ' With the variable-area option checked, both lambdas return Nothing, so tank height
            ' is not checked at all, not even for being numeric.
            ValidateInput(TXT_TankHeight, New List(Of Func(Of String)) From {Function() If(OPT_TankArea_Variable.Checked, Nothing, ValidateRequiredInput(TXT_TankHeight)), Function() If(OPT_TankArea_Variable.Checked, Nothing, ValidateNumericInput(TXT_TankHeight))}, tt)

            ' An infinite reservoir skips the initial volume checks, and its undefined icon is
            ' hidden instead.
            If OPT_ReservoirModel_InfiniteReservoir.Checked Then
                Graphics.HideControlUndefinedIcon(TXT_InitialVolume)
            Else
                ValidateInput(TXT_InitialVolume, New List(Of Func(Of String)) From {Function() ValidateRequiredInput(TXT_InitialVolume), Function() ValidateNumericInput(TXT_InitialVolume)}, tt)
            End If

            ' OrElse short-circuits, so NumberOfPipes is read only when the junction object
            ' exists. Pipe depth is validated only when at least one pipe is connected.
            If JctObj(CurrentJctIndex) Is Nothing OrElse JctObj(CurrentJctIndex).NumberOfPipes = 0 Then
                Graphics.HideControlUndefinedIcon(TXT_PipeDepth)
            Else
                ValidateInput(TXT_PipeDepth, New List(Of Func(Of String)) From {Function() ValidateRequiredInput(TXT_PipeDepth), Function() ValidateNumericInput(TXT_PipeDepth)}, tt)
            End If

            ValidateInput(TXT_TankBottom, New List(Of Func(Of String)) From {Function() ValidateRequiredInput(TXT_TankBottom), Function() ValidateNumericInput(TXT_TankBottom)}, tt)
            ValidateInput(TXT_Elevation, New List(Of Func(Of String)) From {Function() ValidateRequiredInput(TXT_Elevation), Function() ValidateNumericInput(TXT_Elevation)}, tt)

            ' Checks for max pressure run in list order: required, numeric, pressure rules,
            ' greater than min, then the transient relief requirement. They apply only while the
            ' box is checked.
            If CHK_MaxPressure.CheckState = System.Windows.Forms.CheckState.Checked Then
                ValidateInput(TXT_MaxPressure, New List(Of Func(Of String)) From {Function() ValidateRequiredInput(TXT_MaxPressure), Function() ValidateNumericInput(TXT_MaxPressure), Function() ValidateSpecWinPressure(TXT_MaxPressure, CMB_MaxPressureUnits, "max pressure", True), Function() Validate_MaxPressureGreaterThanMin(), Function() Validate_MaxPressureRequired()}, tt)
            Else
                Graphics.HideControlUndefinedIcon(TXT_MaxPressure)
            End If

            If CHK_MinPressure.CheckState = System.Windows.Forms.CheckState.Checked Then
                ValidateInput(TXT_MinPressure, New List(Of Func(Of String)) From {Function() ValidateRequiredInput(TXT_MinPressure), Function() ValidateNumericInput(TXT_MinPressure), Function() ValidateSpecWinPressure(TXT_MinPressure, CMB_MinPressureUnits, "min pressure", True)}, tt)
            Else
                Graphics.HideControlUndefinedIcon(TXT_MinPressure)
            End If

            ' Density is not passed to ValidateRequiredInput, so only the numeric and
            ' greater-than-zero magnitude checks apply to it.
            ValidateInput(TXT_LiquidDensity, New List(Of Func(Of String)) From {Function() ValidateNumericInput(TXT_LiquidDensity), Function() ValidateParameterMagnitude(TXT_LiquidDensity, "Density", 0.0F, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan, 0.0F, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMinimum)}, tt)
            ValidateInput(TXT_DesignFactorJct, New List(Of Func(Of String)) From {Function() ValidateNumericInput(TXT_DesignFactorJct), Function() ValidateParameterMagnitude(TXT_DesignFactorJct, "Design Factor", 0.0F, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan, 0.0F, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMinimum)}, tt)
            ValidateInput(TXT_TankPressure, New List(Of Func(Of String)) From {Function() ValidateRequiredInput(TXT_TankPressure), Function() ValidateNumericInput(TXT_TankPressure), Function() ValidateSpecWinPressure(TXT_TankPressure, CMB_TankPressureUnits, "Pressure", True)}, tt)
            ' The third check is chosen when the list is built. With OPT_HeatType_Temperature
            ' checked, the field is tested as a temperature; otherwise it is tested as an
            ' enthalpy, in both cases using the units in CMB_TankTemperatureUnits.
            ValidateInput(TXT_TankTemperature, New List(Of Func(Of String)) From {Function() ValidateRequiredInput(TXT_TankTemperature), Function() ValidateNumericInput(TXT_TankTemperature), If(OPT_HeatType_Temperature.Checked, Function() ValidateSpecWinTemperature(TXT_TankTemperature, CMB_TankTemperatureUnits), Function() ValidateSpecWinEnthalpy(TXT_TankTemperature, CMB_TankTemperatureUnits))}, tt)
            ValidateInput(TXT_DesignFactorJct, New List(Of Func(Of String)) From {Function() ValidateNumericInput(TXT_DesignFactorJct), Function() ValidateParameterMagnitude(TXT_DesignFactorJct, "Design Factor", 0.0F, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan, 0.0F, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMinimum)}, tt)
        Catch ex As Exception
            ' An exception in any check is reported through ShowMessage, so it does not escape the
            ' event handler.
            ShowMessage(ex, Me, "")
        End Try
    End Sub

    Private Function Validate_MaxPressureRequired() As String
        ' The message appears only when all four terms hold: a finite closed reservoir, empty max
        ' pressure text, transient model selection 3, and data in the first transient grid. And
        ' does not short-circuit, so GridHasData is evaluated even when an earlier term is false.
        Return If(OPT_ReservoirModel_FiniteClosed.Checked And String.IsNullOrEmpty(TXT_MaxPressure.Text) And CMB_TransientModel.RENVEVIAListSelectedValue = 3 And GridHasData(GRD_TransientData_FirstTransient, 1, 1, 2, True), "Transient relief pressure data is entered but no Limit Maximum Pressure was entered.", Nothing)
    End Function

    Private Function Validate_MaxPressureGreaterThanMin() As String
        ' The comparison runs only when both limits are enabled and both have text, so a single
        ' limit never produces this message.
        If CHK_MaxPressure.CheckState = System.Windows.Forms.CheckState.Checked And Not String.IsNullOrEmpty(TXT_MaxPressure.Text) And CHK_MinPressure.CheckState = System.Windows.Forms.CheckState.Checked And Not String.IsNullOrEmpty(TXT_MinPressure.Text) Then
            ' Both values pass through ConvertPressure with the same target arguments, so entries
            ' in different units compare on one scale. Because the test uses <=, a max of 50 and a
            ' min of 50 in the same unit returns the message, and equal limits are rejected.
            If ConvertPressure(CommonNumbers.CSingle(TXT_MaxPressure.Text, False, False), CMB_MaxPressureUnits.Text, "", -1.0F) <= ConvertPressure(CommonNumbers.CSingle(TXT_MinPressure.Text, False, False), CMB_MinPressureUnits.Text, "", -1.0F) Then
                Return "Maximum pressure must be greater than minimum."
            End If
        End If

        Return Nothing
    End Function

    Private Sub UpdateStatusList()
        ' In EXE_Mode, errors in the transfer or the status refresh are ignored, not raised.
        If EXE_Mode Then
            On Error Resume Next
        End If
        ' Form values are pushed into the junction data first, so that ShowSpecWindowStatus lists
        ' what is still undefined based on the current entries.
        Transfer_Tank_Data(False)
        FormJctObj.ShowSpecWindowStatus(LST_Undefined)
    End Sub

    Private Sub TankForm_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Me.DoubleClick
        ' Double-clicking the form behaves exactly like pressing F2, which toggles highlighting.
        TankForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))
    End Sub

    Private Sub CHK_DefaultIconSize_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If Not isShown Then Exit Sub

        ' The label and the size combo are enabled only while the default-size box is unchecked.
        LBL_IconSize.Enabled = Not CommonNumbers.CBoolean(CommonStrings.ToSTR(CInt(CHK_DefaultIconSize.CheckState)))
        CMB_IconSize.Enabled = LBL_IconSize.Enabled

        If CHK_DefaultIconSize.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            Try
                ' When the default is unchecked, the combo starts from the workspace's junction
                ' icon size. Any exception from the index lookup or the assignment is discarded.
                CMB_IconSize.SelectedIndex = GetWSJctIconSizeIndex(WorkspacePref.JunctionIconSize)
            Catch ex As Exception
            End Try
        End If

    End Sub

    Private Sub TankForm_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If Not isShown Then Exit Sub

        Dim KeyCode As Integer = eventArgs.KeyCode
        ' Modifier flags sit above the low 16 bits of KeyData, so integer division by &H10000
        ' leaves them. For example, Shift (&H10000) gives 1 and Control (&H20000) gives 2.
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        If EXE_Mode Then
            On Error Resume Next
        End If

        'F2 key will toggle between highlight on and off
        If KeyCode = System.Windows.Forms.Keys.F2 Then
            ' The flag is flipped with Not, and the on state is tested below by comparing with -1.
            HighlightOn = Not HighlightOn

            ' The MDI highlight menu handler is called only when this form's state and
            ' ParameterData.Highlight disagree.
            If HighlightOn <> ParameterData.Highlight Then FORMMDI.MNU_OptionsHighlight(True)

            Dim sngColor As System.Drawing.Color
            Dim defaultControlColor As System.Drawing.Color

            ' When highlighting is on, a field gets the highlight colour only if it applies to the
            ' current options. For example, the second event value is coloured only for the dual
            ' cyclic and dual sequential start options, and initial volume only for a finite
            ' closed reservoir. Fields that do not apply get the Control colour.
            If HighlightOn = -1 Then
                sngColor = GetHighlightColor()
                defaultControlColor = sngColor

                If OPT_StartTransient_Single.Checked Or OPT_StartTransient_DualCyclic.Checked Or OPT_StartTransient_DualSequential.Checked Then
                    TXT_EventValue_FirstEvent.BackColor = sngColor
                End If

                If OPT_StartTransient_DualCyclic.Checked Or OPT_StartTransient_DualSequential.Checked Then
                    TXT_EventValue_SecondEvent.BackColor = sngColor
                End If

                ' A junction with no pipes shows the needed-pipes label with an undefined icon
                ' pointing right. Otherwise that icon is hidden.
                If FormJctObj.NumberOfPipes = 0 Then
                    LBL_NeededPipes.Visible = True
                    Graphics.ShowControlUndefinedIcon(LBL_NeededPipes, System.Windows.Forms.ArrowDirection.Right, Nothing, "")
                Else
                    Graphics.HideControlUndefinedIcon(LBL_NeededPipes)
                End If

                If OPT_ReservoirModel_InfiniteReservoir.Checked Or OPT_InitialCondition_Known.Checked Then
                    TXT_TankPressure.BackColor = sngColor
                    TXT_TankTemperature.BackColor = sngColor
                Else
                    TXT_TankPressure.BackColor = System.Drawing.SystemColors.Control
                    TXT_TankTemperature.BackColor = System.Drawing.SystemColors.Control
                End If

                If OPT_ReservoirModel_FiniteClosed.Checked Then
                    TXT_InitialVolume.BackColor = sngColor
                Else
                    TXT_InitialVolume.BackColor = System.Drawing.SystemColors.Control
                End If

            Else
                ' Turning highlighting off resets every field coloured above to the Window colour
                ' and hides the needed-pipes label.
                sngColor = System.Drawing.SystemColors.Window
                defaultControlColor = System.Drawing.SystemColors.Control

                TXT_EventValue_FirstEvent.BackColor = sngColor
                TXT_EventValue_SecondEvent.BackColor = sngColor

                LBL_NeededPipes.Visible = False

                TXT_TankPressure.BackColor = sngColor
                TXT_TankTemperature.BackColor = sngColor
                TXT_InitialVolume.BackColor = sngColor
            End If
            ' Elevation, the needed-pipes label and the fluid combo take the current colour in
            ' both states.
            TXT_Elevation.BackColor = sngColor
            LBL_NeededPipes.BackColor = sngColor

            CMB_TankFluid.BackColor = sngColor

            ' The undefined checks and the full validation run again after recolouring, so icons
            ' and colours reflect the new highlight state together.
            EventOperatorUndefinedCheck()

            ValidateControlInputs()

        ElseIf eventArgs.Modifiers = Keys.Control And eventArgs.KeyCode = Keys.K Then
            'Control + K is ignored here.
            Exit Sub

        ElseIf KeyCode = System.Windows.Forms.Keys.F5 And GlobalDeclarations.MaxJctIndex > 1 And FormUsage <> GlobalDeclarations.specwinUsageEnum.specwinUsageNormalNoJump Then

            ' F5 jumping applies only when more than one junction exists and the form usage allows
            ' jumps. Control negates the current index, Shift passes True, both modifiers do both,
            ' and no modifier passes the index and False.
            Select Case eventArgs.Modifiers
                Case Keys.Control
                    JumpToJctIndex = Junction_Mod.FindNextJct(-CurrentJctIndex, False)
                Case Keys.Shift
                    JumpToJctIndex = Junction_Mod.FindNextJct(CurrentJctIndex, True)
                Case Keys.Shift Or Keys.Control
                    JumpToJctIndex = Junction_Mod.FindNextJct(-CurrentJctIndex, True)
                Case Else
                    JumpToJctIndex = Junction_Mod.FindNextJct(CurrentJctIndex, False)
            End Select
            ' BTN_Jump_Click performs the jump to the JumpToJctIndex just chosen.
            BTN_Jump_Click(BTN_Jump, New EventArgs)
            KeyCode = 0

        ElseIf KeyCode = System.Windows.Forms.Keys.F1 Then
            ' F1 opens help through the same handler as the Help button.
            BTN_Help_Click(BTN_Help, New EventArgs)
            KeyCode = 0

        End If
    End Sub

    Private Sub SetupFormBeforeLoad()
        ' Cancel and jump state are cleared on every setup, so a previous jump or cancel does not
        ' carry into this load.
        Cancelled = False
        JumpToJctIndex = 0
        JumpToPipeIndex = 0

        If Not AFTComboBoxesInitialized Then
        End If

        If Not AFTListBoxesInitialized Then
            Me.ForeColor = SystemColors.WindowText
        End If
        SetFormObj()

        'Set the default for the Form title
        Me.Text = "Tank Properties"

        'assign images to the tabs.
        SetTabIconImages()

        TAB_Specs.ImageList = TabIcons
        ' isShown is set before ArrangeForm and New_JctLoad. Handlers guarded by it, such as
        ' KeyDown and the icon-size handler, are therefore active while the junction loads.
        isShown = True
        ArrangeForm()

        New_JctLoad()

        With GRD_PipeData
            ' The pipe grid always shows cell buttons and allows editing and row dragging, while
            ' sorting, resizing and merging are turned off.
            .ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
            .AllowEditing = True
            .AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
            .AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.None
            .AllowDragging = True
        End With

        'Set the widths.
        GRD_TankVolume.ColWidth(0) = 45
        ' The tank volume grid gets fixed widths for its first three columns and a taller header
        ' row. UpdateReservoirFormLayout then runs after this sizing is in place.
        GRD_TankVolume.ColWidth(1) = 65
        GRD_TankVolume.ColWidth(2) = 80
        GRD_TankVolume.RowHeight(0) = 30
        UpdateReservoirFormLayout()

    End Sub

    Private Sub GRD_PipeData_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles GRD_PipeData.DoubleClick
        Dim MyRow As Integer

        ' No jump happens when no junction is current, or when GridLeftShow is greater than the
        ' width of column 0.
        If CurrentJctIndex = 0 Then Exit Sub
        If GridLeftShow > GRD_PipeData.ColWidth(0) Then Exit Sub
        With GRD_PipeData
            ' RowData of the selected row holds the pipe's tag number. Zero means the row has no
            ' pipe, so nothing happens.
            MyRow = CInt(.RowData(.Row))
        End With
        If MyRow = 0 Then Exit Sub

        ' The tag is converted to a pipe index, and the jump goes through the same BTN_Jump_Click
        ' path as junction jumps.
        JumpToPipeIndex = PipeIndexFromTag(MyRow)
        BTN_Jump_Click(BTN_Jump, New EventArgs)

    End Sub

End Class
