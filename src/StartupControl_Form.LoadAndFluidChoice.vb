' Handles the startup form's two ways out and the fluid panel's controls. Go To Workspace returns
' Cancel, and Build Model returns OK; both clear FileToOpen and record the don't-show choice in
' FormExitType and DoNotShow for the caller. Build Model also copies the checkboxes, unit-system
' option and fluid choice into FastTrackOptions. The fluid radio buttons route through
' SetFluidControls, which enables or disables the temperature, pressure and heat-transfer inputs
' and, for a recent fluid, refills them from RecentFluidList. Load sets up the layout, unit
' combos, recent files and fluids, then starts the background worker for the resources panel,
' holding LoadFlag True until it finishes.
#Region "Imports"

Imports RENVEVIA.GraphLayout
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout
Imports DevExpress.XtraSpreadsheet
#End Region

Partial Friend Class StartupControl_Form
    Inherits System.Windows.Forms.Form

    Public WithEvents BTN_LoadUnitCSV As Button
    Public WithEvents LBL_PulsePak As Label

    ''' <summary>
    ''' Setting DialogResult to Cancel tells the caller no fast-track model is wanted, so
    ''' FastTrackOptions is left untouched on this path.
    ''' </summary>
    Private Sub BTN_GoToWorkspace_Click(sender As System.Object, e As System.EventArgs) Handles BTN_GoToWorkspace.Click
        FormExitType = FormExitOptions.startupWorkspace
        DoNotShow = CHK_DontShowAgain.Checked
        FileToOpen = ""
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()

    End Sub

    Private Sub BTN_BuildModel_Click(sender As System.Object, e As System.EventArgs) Handles BTN_BuildModel.Click

            ' These restores run before any option is recorded, so the values read below come
            ' after the unit configuration and parameter data are restored.
            RestoreUnitConfig()
            RestoreSomeParamData()


        FormExitType = FormExitOptions.startupFastTrackModel
        DoNotShow = CHK_DontShowAgain.Checked
        FileToOpen = ""


        With FastTrackOptions
            .UseXTS = CHK_XTS.Checked
            .UseGSC = CHK_GSC.Checked
            .UseSSL = CHK_SSL.Checked
            .UsePFA = CHK_PFA.Checked
            .UseAPS = CHK_APS.Checked
            .UseANS = CHK_ANS.Checked
            .MetricDefaults = False

            ' US gives UnitType 1 and Metric gives 2 with metric defaults; any other choice gives
            ' 0, and metric defaults are set only when the both-with-metric option is checked.
            If OPT_UnitSystem_US.Checked = True Then
                .UnitType = 1
            ElseIf OPT_UnitSystem_Metric.Checked = True Then
                .UnitType = 2
                .MetricDefaults = True
            Else
                .UnitType = 0
                If OPT_UnitSystem_BothMetric.Checked = True Then .MetricDefaults = True
            End If
            .SetUnitDefault = CHK_UpdateOutputControl.Checked

            ' Each branch writes all four fluid fields, so a value left over from an earlier run
            ' never survives into the new options.
            If OPT_Water.Checked Then
                .WorkingFluidOption = 1
                .WorkingFluidDB = 1
                .WorkingFluidName = "Air"
                .WorkingFluidIndex = 0
            ElseIf OPT_RecentFluid.Checked Then
                .WorkingFluidOption = 2
                Dim iField As Integer = CMB_RecentFluids.SelectedIndex + 1 'index is zero based, but the internal fluid lists are 1 based, so shift up
                ' With nothing selected SelectedIndex is -1, so iField is 0 and this falls to the
                ' no-fluid values; selecting the third entry gives index 2, iField 3, and reads
                ' RecentFluidList(3).
                If iField > 0 Then
                    .WorkingFluidDB = RecentFluidList(iField).FluidDBType
                    .WorkingFluidName = CMB_RecentFluids.Text
                    .WorkingFluidIndex = iField
                Else
                    .WorkingFluidOption = 0
                    .WorkingFluidDB = 0
                    .WorkingFluidName = "None"
                    .WorkingFluidIndex = 0
                End If
            Else
                .WorkingFluidOption = 0
                .WorkingFluidDB = 0
                .WorkingFluidName = "None"
                .WorkingFluidIndex = 0
            End If

        End With


        Me.DialogResult = DialogResult.OK


        Close()

    End Sub

    ''' <summary>
    ''' Switching between radio buttons raises CheckedChanged on both the unchecked and the checked
    ''' button, so SetFluidControls may run twice; it reads only the current Checked states, so the
    ''' last call decides.
    ''' </summary>
    Private Sub OPT_RecentFluid_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles OPT_RecentFluid.CheckedChanged
        SetFluidControls()
    End Sub

    Private Sub OPT_NoFluid_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles OPT_NoFluid.CheckedChanged
        SetFluidControls()
    End Sub

    ''' <summary>
    ''' The enable states for the no-fluid, standard and recent cases are set first, and the
    ''' recent-fluid refill comes after them, so its values are not overwritten.
    ''' </summary>
    Private Sub SetFluidControls()
        If OPT_NoFluid.Checked = True Then
            LBL_FluidTemperature.Enabled = False
            TXT_Temperature.Enabled = False
            CMB_TemperatureUnits.Enabled = False

            LBL_FluidPressure.Enabled = False
            TXT_Pressure.Enabled = False
            CMB_PressureUnits.Enabled = False

            CHK_HeatTransfer.Enabled = False
        ElseIf OPT_Water.Checked = True Then
            LBL_FluidTemperature.Enabled = True
            TXT_Temperature.Enabled = True
            CMB_TemperatureUnits.Enabled = True

            LBL_FluidPressure.Enabled = True
            TXT_Pressure.Enabled = True
            CMB_PressureUnits.Enabled = True

            CHK_HeatTransfer.Enabled = True
        Else
            LBL_FluidTemperature.Enabled = True
            TXT_Temperature.Enabled = True
            CMB_TemperatureUnits.Enabled = True

            LBL_FluidPressure.Enabled = True
            TXT_Pressure.Enabled = True
            CMB_PressureUnits.Enabled = True

            CHK_HeatTransfer.Enabled = True

            ' The temperature is cleared only in the recent-fluid case;
            ' FillRecientFluidPandTInputs below then puts back the stored value when one matches.
            TXT_Temperature.Text = ""
        End If

        If OPT_RecentFluid.Checked = True Then
            CMB_RecentFluids.Enabled = True
            FillRecientFluidPandTInputs()
        Else
            CMB_RecentFluids.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Copies a recent fluid's pressure, temperature, their units and heat-transfer flag into the
    ''' inputs; a selected value of 0 or less clears them instead.
    ''' </summary>
    Private Sub FillRecientFluidPandTInputs()

        Dim selectedFluid As Integer = CMB_RecentFluids.RENVEVIAListSelectedValue

        If selectedFluid > 0 Then

            With RecentFluidList(selectedFluid)
                Select Case .FluidDBType

                    ' Fluids of database type 1 take no pressure input, so the pressure controls
                    ' are disabled and emptied; any other type re-enables them.
                    Case 1

                        LBL_FluidPressure.Enabled = False
                        TXT_Pressure.Text = ""
                        TXT_Pressure.Enabled = False
                        CMB_PressureUnits.Enabled = False

                    Case Else


                        LBL_FluidPressure.Enabled = True
                        TXT_Pressure.Enabled = True
                        CMB_PressureUnits.Enabled = True
                        ' The stored pressure is shown only when its unit is found and selected in
                        ' the combo, so a number never appears beside the wrong unit.
                        If Change_ComboBox_ListIndex(CMB_PressureUnits, RecentFluidList(selectedFluid).PressureUnits, False, False, False) Then
                            TXT_Pressure.Text = RecentFluidList(selectedFluid).Pressure.ToString
                        Else
                            TXT_Pressure.Text = ""
                        End If

                End Select

                If Change_ComboBox_ListIndex(CMB_TemperatureUnits, RecentFluidList(selectedFluid).TemperatureUnits, False, False, False) Then
                    TXT_Temperature.Text = RecentFluidList(selectedFluid).Temperature.ToString
                Else
                    TXT_Temperature.Text = ""
                End If

                ' Only ModelHT 2 checks the heat-transfer box; every other value unchecks it.
                Select Case RecentFluidList(selectedFluid).ModelHT
                    Case 2
                        CHK_HeatTransfer.Checked = True
                    Case Else
                        CHK_HeatTransfer.Checked = False
                End Select
            End With

        Else

            TXT_Pressure.Text = ""
            TXT_Temperature.Text = ""
            CHK_HeatTransfer.Checked = False

        End If
    End Sub

    Private Sub OPT_Water_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles OPT_Water.CheckedChanged
        SetFluidControls()
        ' Focus goes to the pressure box after the controls are enabled, since a disabled control
        ' cannot take focus.
        TXT_Pressure.Focus()
    End Sub

    Private Sub FillTemperatureUnits()
        ' Both unit combos are filled through the shared LoadUnitsInCombo, each with its own unit
        ' category number.
        LoadUnitsInCombo(CMB_TemperatureUnits, 7)
    End Sub

    Private Sub FillPressureUnits()
        LoadUnitsInCombo(CMB_PressureUnits, 6)
    End Sub

    Private Sub StartupControl_KeyDown(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Enter runs the same path as the Build Model button. Escape runs the Go To Workspace
        ' path and returns Cancel.
        If e.KeyCode = Keys.Enter Then
            ' PerformClick goes through the button handlers, so keyboard exits set the same exit
            ' type, options and dialog result as the mouse.
            Me.BTN_BuildModel.PerformClick()
        ElseIf e.KeyCode = Keys.Escape Then
            Me.BTN_GoToWorkspace.PerformClick()
        End If

    End Sub

    Private Sub StartupControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim haveFiles As Boolean = False

        ' With the preference on, Enter also reaches Build Model through AcceptButton.
        If ComponentData.GeneralPref.EnterToCloseForm Then
            Me.AcceptButton = BTN_BuildModel
        Else
            Me.AcceptButton = Nothing
        End If

        ' LoadFlag stays True from here until the last line of Load, covering every event raised
        ' while controls are set up.
        LoadFlag = True

        SetFonts(Me)

        LBL_StudentVersion.Visible = False

        PNL_Banner.BackgroundImage = My.Resources.AFT_Header_Arrow


        ' if we want to change the color of these buttons here is the code for this...
        PNL_OpenModelBanner.GradientButtonHoverDark = Color.FromArgb(0, 105, 113)
        PNL_OpenModelBanner.GradientButtonNormalDark = Color.FromArgb(0, 105, 113)

        PNL_FastTrackBanner.GradientButtonHoverDark = Color.FromArgb(0, 105, 113)
        PNL_FastTrackBanner.GradientButtonNormalDark = Color.FromArgb(0, 105, 113)

        PNL_GettingStartedBanner.GradientButtonHoverDark = Color.FromArgb(0, 105, 113)
        PNL_GettingStartedBanner.GradientButtonNormalDark = Color.FromArgb(0, 105, 113)

        PNL_ModelingPrefPanelBanner.GradientButtonHoverDark = Color.FromArgb(0, 105, 113)
        PNL_ModelingPrefPanelBanner.GradientButtonNormalDark = Color.FromArgb(0, 105, 113)

        'Hide items IN PROGRESS 11/26/13
        CHK_SSL.Visible = False

        CHK_PFA.Visible = False
        LBL_PFA.Visible = False

        ' The GSC row moves to the XTS row's old position and the rest stack 23 pixels apart below
        ' it; if XTS started at 100, GSC ends at 100, XTS at 123 and ANS at 146.
        CHK_GSC.Top = CHK_XTS.Top
        LBL_GSC.Top = LBL_XTS.Top

        CHK_XTS.Top = CHK_GSC.Top + 23
        LBL_XTS.Top = LBL_GSC.Top + 23

        CHK_ANS.Top = CHK_XTS.Top + 23
        ' The ANS label takes its position from the XTS checkbox, so it lines up with CHK_ANS.
        LBL_ANS.Top = CHK_XTS.Top + 23
        'Hide items IN PROGRESS 11/26/13

        LBL_FluidPressure.Visible = False
        TXT_Pressure.Visible = False
        CMB_PressureUnits.Visible = False
        LBL_FluidTemperature.Visible = False
        TXT_Temperature.Visible = False
        CMB_TemperatureUnits.Visible = False
        CHK_HeatTransfer.Visible = False

        'RENVEVIA Standard "Air" h20
        OPT_Water.Text = "Use " & AFTAppName & " Standard ""Air"""

        CHK_UnitsPetroleum.Visible = False
        CHK_UnitsCivil.Visible = False
        CHK_UnitsSlurry.Visible = False
        ' Ducting takes the slot left by the hidden petroleum box, and compressed air takes the
        ' slot of the hidden civil box.
        CHK_UnitsDucting.Top = CHK_UnitsPetroleum.Top
        CHK_UnitsDucting.Left = CHK_UnitsPetroleum.Left

        CHK_UnitCompressedAir.Visible = True
        CHK_UnitCompressedAir.Top = CHK_UnitsCivil.Top
        CHK_UnitCompressedAir.Left = CHK_UnitsCivil.Left

        NavBarNFPA.Visible = False


        ' Runs before the unit combos are filled and before the recent fluids are loaded, so at
        ' this point it sets only the initial enable states.
        SetFluidControls()

        If haveFiles Then
            LLBL_File1.Text = "No Files Available"
            LLBL_File1.Visible = True
        Else
            LoadLastFileList()
        End If

        ' Unit preferences are read before the model preference panel and its summary load.
        Read_INI_UnitPref(0)

        FillPressureUnits()
        FillTemperatureUnits()

        LoadModelPrefPanel()

        If Not haveFiles Then
            LoadRecentFluids()
        End If

        Me.Icon = FORMMDI.Icon

        LoadModelPrefSummary()

        UpdateFormForLanguage()


        ' When no INI file was found the form opens on the configuration panel; otherwise Build
        ' Model gets the focus so Enter or a click starts it.
        If INIFileNotFound Then
            ArrangeFormForConfigPanel(True)
        Else
            Me.BTN_BuildModel.Focus()
        End If

        PNL_OpenModelBanner.TextAlign = ContentAlignment.MiddleCenter
        PNL_FastTrackBanner.TextAlign = ContentAlignment.MiddleCenter
        PNL_GettingStartedBanner.TextAlign = ContentAlignment.MiddleCenter
        PNL_ModelingPrefPanelBanner.TextAlign = ContentAlignment.MiddleCenter

        ' Every nav bar group is collapsed first so that only the units group is left open.
        For Each NFBar As DevExpress.XtraNavBar.NavBarGroup In NavBarControl1.Groups
            NFBar.Expanded = False
        Next

        NavBarUnits.Expanded = True

        Configure_ResourcesPanel()

        LoadFlag = False

    End Sub

    ''' <summary>
    ''' The panel shows its contacting-internet layout before the worker starts, and both handlers
    ''' are attached before RunWorkerAsync so the completion event cannot be missed.
    ''' </summary>
    Private Sub Configure_ResourcesPanel()

        Update_ResourcesPanelText()
        Arrange_ResourcesPanel(ReleaseStatuses.ContactingInternet)
        Add_ResourcesPanelHandlers()

        AddHandler NotificationsBackgroundWorker.DoWork, AddressOf NotificationsBackgroundWorker_DoWork
        AddHandler NotificationsBackgroundWorker.RunWorkerCompleted, AddressOf NotificationsBackgroundWorker_RunWorkerCompleted
        NotificationsBackgroundWorker.RunWorkerAsync()

    End Sub

End Class
