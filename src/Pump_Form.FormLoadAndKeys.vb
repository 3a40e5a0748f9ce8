' Option Compare Text makes every string comparison in this file ignore case. The rest of this
' partial form class prepares, loads and handles keys for the pump and compressor properties
' window. SetupFormBeforeLoad is public: it resets the cancel and jump state, sets the title and
' tab icons, and then arranges the form and loads the junction's data while LoadFlag is True. The
' Load event then wires click and hover handlers and records two BuildData snapshots of
' FormJctObj. KeyDown uses the shared HighlightOn flag and JumpToJctIndex for the F2 highlight
' toggle and for F5 jumps, and sends F1 to help.
Option Compare Text

Partial Friend Class Pump_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm, iSpecWinCurveData, iCommonJunctionTransientform

    ''' <summary>
    ''' These controls are declared WithEvents, so Handles clauses and AddHandler calls elsewhere in
    ''' the class can bind to them.
    ''' </summary>
    Public WithEvents CMB_PumpConfig_RPM As CodeBase.RENVEVIAComboBox
    Public WithEvents CMB_PumpConfig_Impeller As CodeBase.RENVEVIAComboBox
    Public WithEvents FRM_Type As System.Windows.Forms.GroupBox
    Public WithEvents TAB_Curve_PumpGraph As CodeBase.RENVEVIATabPage
    Public WithEvents TAB_Curve As CodeBase.RENVEVIATab
    Public WithEvents TXT_ImpellerTrim As System.Windows.Forms.TextBox
    Public WithEvents TXT_ImpellerRatio As System.Windows.Forms.TextBox
    Public WithEvents OPT_ImpellerRatio_ActualImpeller As System.Windows.Forms.RadioButton
    Public WithEvents FRM_ImpellerRatio As CodeBase.AFTCheckedGroupBox
    Public WithEvents FRM_CompressionThermodynamics As System.Windows.Forms.GroupBox
    Public WithEvents TXT_CloseVelocity As System.Windows.Forms.TextBox
    Public WithEvents TXT_DeltaPressure As System.Windows.Forms.TextBox
    Public WithEvents FRM_CloseVelocity As CodeBase.AFTCheckedGroupBox
    Public WithEvents CMB_AccHead_PumpType As CodeBase.RENVEVIAComboBox
    Public WithEvents CMB_AccHead_FluidType As CodeBase.RENVEVIAComboBox
    Public WithEvents TXT_AccHead_SpeedRPM As System.Windows.Forms.TextBox
    Public WithEvents TXT_AccHead_K As System.Windows.Forms.TextBox
    Public WithEvents TXT_AccHead_C As System.Windows.Forms.TextBox
    Public WithEvents OPT_SubmergedPressureType_Surface As System.Windows.Forms.RadioButton
    Public WithEvents TXT_SubmergedDepth As System.Windows.Forms.TextBox

    ' This handles keypress events for all controls in this form.
    Private Sub PumpForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        ' KeyData keeps the modifier flags above bit 16, so integer division by &H10000 moves them
        ' down. For example, Ctrl+Shift+F5 gives &H30074, and &H30074 \ &H10000 = 3 (Shift 1 +
        ' Control 2).
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        ' Only in EXE_Mode does an error while recolouring controls get skipped so the handler
        ' carries on; in any other mode the exception propagates.
        If EXE_Mode Then On Error Resume Next

        Select Case KeyCode
            Case System.Windows.Forms.Keys.F2
                HighlightOn = Not HighlightOn
                ' When the toggled flag no longer matches the stored Highlight parameter, the main
                ' form's highlight menu routine is called with True.
                If Not (HighlightOn = ComponentData.ParameterData.Highlight) Then
                    FORMMDI.MNU_OptionsHighlight(True)
                End If

                Dim TmpHighlightColor As System.Drawing.Color
                Dim TmpHighlightColorBACK As System.Drawing.Color
                If HighlightOn = True Then
                    TmpHighlightColor = GetHighlightColor
                    TmpHighlightColorBACK = System.Drawing.SystemColors.Control
                    LBL_ConnectedPipe_Downstream.BackColor = TmpHighlightColor
                    ' The upstream pipe label is highlighted only when the submerged-pump box is
                    ' unchecked and gets the plain control colour when it is checked. An
                    ' indeterminate state leaves the label as it was.
                    If FRM_SubmergedPump.AFTCheckBox.CheckState = CheckState.Unchecked Then
                        LBL_ConnectedPipe_Upstream.BackColor = TmpHighlightColor
                    ElseIf FRM_SubmergedPump.AFTCheckBox.CheckState = CheckState.Checked Then
                        LBL_ConnectedPipe_Upstream.BackColor = System.Drawing.SystemColors.Control
                    End If

                    ' Pump Configuration
                    ' Pump Curve
                    If OPT_Type_PumpCurve.Checked Then
                        CMB_PumpConfig_RPM.BackColor = TmpHighlightColor
                        CMB_PumpConfig_Impeller.BackColor = TmpHighlightColor
                    End If

                    ' Accoustic Horsepower
                    If FRM_PDAccHead.AFTChecked Then
                        ' Within the acoustic head group, C is highlighted only for the
                        ' API_11L_1987 pump type and K only for the Liquid fluid type. Any other
                        ' choice sets them back to the control colour.
                        If CMB_AccHead_PumpType.RENVEVIAListSelectedValue = PerformanceDeratingAccousticsMethod.API_11L_1987 Then
                            TXT_AccHead_C.BackColor = TmpHighlightColor
                        Else
                            TXT_AccHead_C.BackColor = System.Drawing.SystemColors.Control
                        End If
                        If CMB_AccHead_FluidType.RENVEVIAListSelectedValue = SlurryFluidType.Liquid Then
                            TXT_AccHead_K.BackColor = TmpHighlightColor
                        Else
                            TXT_AccHead_K.BackColor = System.Drawing.SystemColors.Control
                        End If
                        TXT_AccHead_SpeedRPM.BackColor = TmpHighlightColor
                    End If

                    ' Submerged Pump

                    If FRM_SubmergedPump.AFTCheckBox.CheckState = CheckState.Checked Then
                        TXT_SubmergedPressure.BackColor = TmpHighlightColor

                        ' The submerged depth box is highlighted only when the surface pressure
                        ' type is chosen.
                        If OPT_SubmergedPressureType_Surface.Checked = True Then
                            TXT_SubmergedDepth.BackColor = TmpHighlightColor
                        Else
                            TXT_SubmergedDepth.BackColor = System.Drawing.SystemColors.Control
                        End If
                    End If

                    ' Pump Close Velocity
                    If FRM_CloseVelocity.AFTCheckBox.CheckState = CheckState.Checked Then
                        TXT_CloseVelocity.BackColor = TmpHighlightColor
                        TXT_DeltaPressure.BackColor = TmpHighlightColor
                    End If

                    ' Transient Data / Event Tab
                    If GetOption(FRM_Event, -1) >= 1 Then
                        TXT_EventValue_FirstEvent.BackColor = TmpHighlightColor
                    End If
                    If GetOption(FRM_Event, -1) >= 2 Then
                        TXT_EventValue_SecondEvent.BackColor = TmpHighlightColor
                    End If


                    ' Speed based on Pressure
                    If GetOption(FRM_Speed, -1) = 1 Then
                        TXT_ControlSetpoint.BackColor = TmpHighlightColor
                    End If

                    ' Compression Thermodynamics
                    If GetOption(FRM_CompressionThermodynamics, -1) = 1 Then
                        TXT_PolytropicConstant.BackColor = TmpHighlightColor
                    End If

                    ' Curve Data Tab
                    If OPT_Type_CompressorMap.Checked Then
                        TXT_Inert_PumpSpeed.BackColor = TmpHighlightColor
                    Else
                        TXT_Inert_PumpSpeed.BackColor = TmpHighlightColorBACK
                    End If

                    'Slurry Derates
                    If CMB_DeratingMethod.SelectedValue = SlurryDerateMethodEnum.SlurryDerateMethodHI Then
                        TXT_DeratePercentFines.BackColor = TmpHighlightColor
                    Else
                        TXT_DeratePercentFines.BackColor = System.Drawing.SystemColors.Control
                    End If

                    ' Data Entered
                    If CMB_DeratingMethod.SelectedValue >= SlurryDerateMethodEnum.SlurryDerateMethodHI Then
                        If GetOption(FRM_DeratingData, -1) = 1 Then
                            TXT_DerateImpellerSize.BackColor = TmpHighlightColor
                        End If

                        If GetOption(FRM_EffDerating, -1) = 1 Then
                            TXT_EffDerating.BackColor = TmpHighlightColor
                        End If
                    Else
                        TXT_DerateImpellerSize.BackColor = System.Drawing.SystemColors.Control
                        TXT_EffDerating.BackColor = System.Drawing.SystemColors.Control
                    End If

                    ' Data Entered
                    If CMB_DeratingMethod.SelectedValue = SlurryDerateMethodEnum.SlurryDerateMethodUser Then
                        TXT_UserHeadDerating.BackColor = TmpHighlightColor
                        TXT_UserFlowDerating.BackColor = TmpHighlightColor
                        TXT_UserEffDerating.BackColor = TmpHighlightColor
                    Else
                        TXT_UserHeadDerating.BackColor = System.Drawing.SystemColors.Control
                        TXT_UserFlowDerating.BackColor = System.Drawing.SystemColors.Control
                        TXT_UserEffDerating.BackColor = System.Drawing.SystemColors.Control
                    End If

                    'turbine speed
                    If OPT_Category_PAT.Checked Then
                        TXT_PAT_RatedTurbineSpeed.BackColor = TmpHighlightColor
                    End If

                Else

                    ' In the off branch, TmpHighlightColor becomes the ordinary window background.
                    ' The same field assignments therefore return inputs to their normal look
                    ' instead of the highlight colour.
                    TmpHighlightColor = System.Drawing.SystemColors.Window
                    TmpHighlightColorBACK = System.Drawing.SystemColors.Control

                    LBL_ConnectedPipe_Upstream.BackColor = TmpHighlightColorBACK
                    LBL_ConnectedPipe_Downstream.BackColor = TmpHighlightColorBACK

                    CMB_PumpConfig_RPM.BackColor = TmpHighlightColor
                    ' With the actual-impeller ratio option chosen and the impeller ratio box
                    ' checked, the impeller combo gets the control colour rather than the window
                    ' colour.
                    If OPT_ImpellerRatio_ActualImpeller.Checked = True And FRM_ImpellerRatio.AFTCheckBox.CheckState = CheckState.Checked Then
                        CMB_PumpConfig_Impeller.BackColor = System.Drawing.SystemColors.Control
                    Else
                        CMB_PumpConfig_Impeller.BackColor = TmpHighlightColor
                    End If

                    TXT_EventValue_FirstEvent.BackColor = TmpHighlightColor
                    TXT_EventValue_SecondEvent.BackColor = TmpHighlightColor
                    If GetOption(FRM_Speed, -1) = 1 Then
                        TXT_ControlSetpoint.BackColor = TmpHighlightColor
                    Else
                        TXT_ControlSetpoint.BackColor = TmpHighlightColorBACK
                    End If

                    If GetOption(FRM_CompressionThermodynamics, -1) = 1 Then
                        TXT_PolytropicConstant.BackColor = TmpHighlightColor
                    Else
                        TXT_PolytropicConstant.BackColor = TmpHighlightColorBACK
                    End If

                    If OPT_Type_CompressorMap.Checked Then
                        TXT_Inert_PumpSpeed.BackColor = TmpHighlightColor
                    Else
                        TXT_Inert_PumpSpeed.BackColor = TmpHighlightColorBACK
                    End If

                    'Slurry Derates
                    If CMB_DeratingMethod.SelectedValue = SlurryDerateMethodEnum.SlurryDerateMethodHI Then
                        TXT_DeratePercentFines.BackColor = TmpHighlightColor
                    Else
                        TXT_DeratePercentFines.BackColor = TmpHighlightColorBACK
                    End If

                    ' Data Entered
                    If CMB_DeratingMethod.SelectedValue >= SlurryDerateMethodEnum.SlurryDerateMethodHI Then
                        If GetOption(FRM_DeratingData, -1) = 1 Then
                            TXT_DerateImpellerSize.BackColor = TmpHighlightColor
                        End If

                        If GetOption(FRM_EffDerating, -1) = 1 Then
                            TXT_EffDerating.BackColor = TmpHighlightColor
                        End If
                    End If

                    ' Data Entered
                    If CMB_DeratingMethod.SelectedValue >= SlurryDerateMethodEnum.SlurryDerateMethodUser Then
                        TXT_UserHeadDerating.BackColor = TmpHighlightColor
                        TXT_UserFlowDerating.BackColor = TmpHighlightColor
                        TXT_UserEffDerating.BackColor = TmpHighlightColor
                    Else
                        TXT_UserHeadDerating.BackColor = System.Drawing.SystemColors.Control
                        TXT_UserFlowDerating.BackColor = System.Drawing.SystemColors.Control
                        TXT_UserEffDerating.BackColor = System.Drawing.SystemColors.Control
                    End If

                    'turbine speed
                    If OPT_Category_PAT.Checked Then
                        TXT_PAT_RatedTurbineSpeed.BackColor = TmpHighlightColor
                    End If
                End If

                ' The elevation box and the close-velocity pair below are set after both branches,
                ' so they take whichever colour the branch chose.
                TXT_Elevation.BackColor = TmpHighlightColor

                ' Pump Close Velocity
                If FRM_CloseVelocity.AFTCheckBox.CheckState = CheckState.Checked Then
                    TXT_CloseVelocity.BackColor = TmpHighlightColor
                    TXT_DeltaPressure.BackColor = TmpHighlightColor
                Else
                    TXT_CloseVelocity.BackColor = System.Drawing.SystemColors.Control
                    TXT_DeltaPressure.BackColor = System.Drawing.SystemColors.Control
                End If

                ' The event-operator check and the input validation run after every F2 toggle,
                ' once all the background colours above have been set.
                EventOperatorUndefinedCheck()
                ValidateControlInputs()

            Case Windows.Forms.Keys.K
                ' Ctrl+K ends the handler without any other action.
                If eventArgs.Modifiers = Keys.Control And eventArgs.KeyCode = Keys.K Then
                    Exit Sub
                End If
            Case System.Windows.Forms.Keys.F5
                ' A jump needs more than one junction and a form usage other than the no-jump
                ' mode.
                If KeyCode = Windows.Forms.Keys.F5 And MaxJctIndex > 1 And FormUsage <> specwinUsageEnum.specwinUsageNormalNoJump Then
                    ' Control negates the current index and Shift sets the second argument to
                    ' True; both keys do both. For example, with current index 7, Ctrl+Shift+F5
                    ' calls FindNextJct(-7, True) and plain F5 calls FindNextJct(7, False).
                    Select Case eventArgs.Modifiers
                        Case Windows.Forms.Keys.Control
                            JumpToJctIndex = FindNextJct(-CurrentJctIndex, False)
                        Case Windows.Forms.Keys.Shift
                            JumpToJctIndex = FindNextJct(CurrentJctIndex, True)
                        Case Windows.Forms.Keys.Shift Or Windows.Forms.Keys.Control
                            JumpToJctIndex = FindNextJct(-CurrentJctIndex, True)
                        Case Else
                            JumpToJctIndex = FindNextJct(CurrentJctIndex, False)
                    End Select

                    ' The jump button's click handler is called directly, so F5 follows the same
                    ' path as a button click, using JumpToJctIndex.
                    BTN_Jump_Click(BTN_Jump, New System.EventArgs())
                    ' KeyCode is a local copy, so zeroing it does not change eventArgs.
                    KeyCode = 0
                End If
            Case System.Windows.Forms.Keys.F1
                BTN_Help_Click(BTN_Help, New System.EventArgs())
                KeyCode = 0
        End Select
    End Sub

    Private Sub BTN_ChangeIcon_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ChangeIcon.Click
        ' The icon image control and the junction object are handed to the shared icon routine
        ' together, so the change applies to this junction.
        ChangeJctIcon(IMG_Icon, FormJctObj)
    End Sub

    Private Sub PumpForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' When the preference is set, pressing Enter activates OK, and therefore closes the form;
        ' otherwise Enter has no form-level default.
        If ComponentData.GeneralPref.EnterToCloseForm = True Then
            Me.AcceptButton = BTN_OK
        Else
            Me.AcceptButton = Nothing
        End If

        SetFonts(Me)

        Dim Control As System.Windows.Forms.Control

        ' Each direct child of the tab gets the handler here, and the recursive routine then adds
        ' it to every deeper descendant. A click anywhere inside the tab therefore reaches
        ' TAB_Event_Click, and each control is subscribed once.
        For Each Control In TAB_Event.Controls
            AddHandler Control.Click, AddressOf TAB_Event_Click
            SyncTransientEventTabClickEvents(Control)
        Next Control
        ' The same two-step wiring is used for the transient data tab, routing clicks on every
        ' nested control to TAB_TransientData_Click.
        For Each Control In TAB_TransientData.Controls
            AddHandler Control.Click, AddressOf TAB_TransientData_Click
            SyncTransientDataTabClickEvents(Control)
        Next Control

        ' I had to add these here.  In the designer file, they never get assigned.  Strange
        AddHandler CMB_PumpConfig_Impeller.SelectedIndexChanged, AddressOf Me.PumpModelTabInput_Changed
        ' The impeller and speed combos and both impeller text boxes all feed the single
        ' PumpModelTabInput_Changed handler.
        AddHandler CMB_PumpConfig_RPM.SelectedIndexChanged, AddressOf Me.PumpModelTabInput_Changed
        AddHandler TXT_ImpellerRatio.TextChanged, AddressOf Me.PumpModelTabInput_Changed
        AddHandler TXT_ImpellerTrim.TextChanged, AddressOf Me.PumpModelTabInput_Changed

        ' Turn the specs tab to display the correct height
        TAB_Specs.Height = 570

        ' Turn the plotting graph to the correct tab to show the pump curve
        TAB_Curve.SelectedTab = TAB_Curve_PumpGraph

        ' Each checked group box exposes its embedded check box, and hover handlers are attached
        ' to that check box rather than to the group box.
        AddHandler FRM_CloseVelocity.AFTCheckBox.MouseEnter, AddressOf FRM_CloseVelocityCHK_MouseEnter
        AddHandler FRM_CloseVelocity.AFTCheckBox.MouseLeave, AddressOf FRM_CloseVelocityCHK_MouseLeave

        AddHandler FRM_ImpellerRatio.AFTCheckBox.MouseEnter, AddressOf FRM_ImpellerRatioCHK_MouseEnter
        AddHandler FRM_ImpellerRatio.AFTCheckBox.MouseLeave, AddressOf FRM_ImpellerRatioCHK_MouseLeave

        AddHandler FRM_SubmergedPump.AFTCheckBox.MouseEnter, AddressOf FRM_SubmergedCHK_MouseEnter
        AddHandler FRM_SubmergedPump.AFTCheckBox.MouseLeave, AddressOf FRM_SubmergedCHK_MouseLeave

        ' Get the FullBuildStringUponFormEntry
        ' This is the condition of the object coming into the form
        ' Used for determining if the cancel button should delete any newly enetered data
        SuppressClearOutput = True
        ' The two calls differ only in the second argument, giving a full snapshot and an
        ' output-dependent one. Both are taken at load, before the user can edit, so they describe
        ' the object as it entered the form.
        FullBuildStringUponFormEntry = FormJctObj.BuildData(False, False)
        OutputDependentBuildStringUponEntry = FormJctObj.BuildData(False, True)

    End Sub

    ' Click on the Transient Events Sequence Graph's Tag allows for user to switch to that tab's screen.
    Private Sub SyncTransientEventTabClickEvents(c As Control)
        ' This routine walks the tree depth first, and the recursion ends at controls with no
        ' children. Calling it twice on the same tree would subscribe each control twice.
        For Each cntrl As Control In c.Controls
            AddHandler cntrl.Click, AddressOf TAB_Event_Click
            SyncTransientEventTabClickEvents(cntrl)
        Next
    End Sub

    ' Click on the Transient Data Sequence Graph's Tag allows for user to switch to that tab's screen.
    Private Sub SyncTransientDataTabClickEvents(c As Control)
        For Each cntrl As Control In c.Controls
            AddHandler cntrl.Click, AddressOf TAB_TransientData_Click
            SyncTransientDataTabClickEvents(cntrl)
        Next
    End Sub

    ''' <summary>
    ''' The order matters here: SetFormObj runs before anything that reads FormJctObj. LoadFlag
    ''' stays True from before ArrangeForm until both grids are sized, marking the whole
    ''' arrange-and-load span.
    ''' </summary>
    Public Sub SetupFormBeforeLoad()

        Me.ForeColor = System.Drawing.SystemColors.WindowText
        ' Cancelled and both jump indexes are cleared so that state from an earlier use of the
        ' form is not carried into this one.
        Cancelled = False
        JumpToJctIndex = 0
        JumpToPipeIndex = 0
        SetFormObj()

        Me.Text = "Compressor/Fan Properties"
        ' NumTempRawData is reset to zero before New_JctLoad fills the form from the junction.
        NumTempRawData = 0

        ' Format the tab control icons on the form
        SetTabIconImages()
        TAB_Specs.ImageList = TabIcons

        LoadFlag = True
        ' Arrange the form in the current pump mode (mode1 = full form)
        ArrangeForm()

        ' Take the existing data and load in onto the screen
        New_JctLoad()

        ' When the FRM_Type option value is 0 and the pump has no configurations,
        ' ButtonFlash(True) is called.
        If GetOption(FRM_Type, -1) = 0 And FormJctObj.JPump.NumConfigs = 0 Then
            ButtonFlash(True)
        End If

        ' Both grids are sized with the same arguments after the data is loaded, so the sizing
        ' works on the loaded contents.
        SizeGridGeneric(GRD_Constants, 10, 0, False, False)
        SizeGridGeneric(GRD_EfficiencyData, 10, 0, False, False)

        LoadFlag = False

    End Sub

End Class
