' Lets the user switch the GSC, SSL, XTS, ANS and PFA modules on or off and pick each one's mode,
' working on a private copy of the analysis-setup ModulesData. The constructor copies the data in,
' hides or moves frames by application number, and pushes the data into the controls while
' LoadFlag is set; it then clears LoadFlag and runs ControlClick once. ControlClick handles every
' checkbox and option change. Turning a module on goes through CheckoutModule for a token, and
' turning it off releases a held token. Each change then reaches ActiveModulesChanged, which
' writes the controls back through Transfer_ModulesData and tells the parent AnalysisSetup_Form.
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Tab
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ProgressBar

Public Class AS_ModulesUC

    ''' <summary>
    ''' True from construction until the end of the constructor. While it is set, the checkbox
    ''' handlers leave the mode options alone and ActiveModulesChanged writes nothing back, so
    ''' Load_ModulesData can fill the controls without its own events overwriting ModulesData.
    ''' </summary>
    Private LoadFlag As Boolean = True
    ''' <summary>
    ''' Set only while ControlClick's Select block runs for a sender that is not Nothing.
    ''' </summary>
    Private ChangingModule As Boolean = False
    ''' <summary>
    ''' Working copy owned by this control, a separate instance from the one passed to the
    ''' constructor. Transfer_ModulesData refills it from the controls and sends it on to the
    ''' external objects.
    ''' </summary>
    Friend ModulesData As AnalysisSetup.ModulesData

    ''' <summary>
    ''' The caller gets a control whose controls mirror ModulesDataIn and whose ModulesData has
    ''' already been re-derived once from those controls.
    ''' </summary>
    Friend Sub New(ByVal ModulesDataIn As AnalysisSetup.ModulesData)

        '   Control
        '---------------------------------
        '   This call is required by the Windows Form Designer.
        InitializeComponent()               '   Add any initialization after the InitializeComponent() call.

        '   Data
        '---------------------------------
        '   Setup this object
        ModulesData = New AnalysisSetup.ModulesData

        '   Copy data
        ModulesData.CopyMeFrom(ModulesDataIn, AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP)

        Dim AppID As Integer
        Dim Dummy As String = ""
        ' Only the returned application number is used; the string argument is not read afterwards
        ' here.
        AppID = GetAppNumber(Dummy)
        ' Frames for modules that are not offered are hidden and a remaining frame is moved into a
        ' freed slot. For 6 the ANS frame takes SSL's place; for 9 and 20 the PFA frame takes
        ' GSC's place. Any other number keeps the designer layout.
        If AppID = 1 Then
            FRM_PFA.Visible = False
        ElseIf AppID = 6 Then
            FRM_PFA.Visible = False
            FRM_SSL.Visible = False
            FRM_ANS.Location = FRM_SSL.Location
        ElseIf AppID = 9 Then
            FRM_XTS.Visible = False
            FRM_GSC.Visible = False
            FRM_ANS.Visible = False
            FRM_Cost.Visible = False
            FRM_PFA.Location = FRM_GSC.Location
        ElseIf AppID = 20 Then
            FRM_XTS.Visible = False
            FRM_GSC.Visible = False
            FRM_ANS.Visible = False
            FRM_Cost.Visible = False
            FRM_SSL.Visible = False
            FRM_PFA.Location = FRM_GSC.Location
        End If

        '   Load data
        Load_ModulesData()

        '  Do not allow more than one of these modules to be running together
        If CHK_GSC.Checked Then
            ' Checked GSC disables ANS; otherwise checked ANS disables GSC and the whole cost
            ' frame. If both were loaded as on, only the GSC branch runs.
            CHK_ANS.Enabled = False
        ElseIf CHK_ANS.Checked Then
            CHK_GSC.Enabled = False
            FRM_Cost.Enabled = False
        End If

        '   Control
        '-------------------------
        LoadFlag = False
        ' Me matches none of ControlClick's cases, so this call only runs ActiveModulesChanged,
        ' now with LoadFlag cleared. The loaded controls, including any boxes cleared by a failed
        ' check during loading, are written back into ModulesData. The new control has no parent
        ' form yet, so no parent is notified.
        ControlClick(Me, New System.EventArgs)
    End Sub

    ''' <summary>
    ''' Setting a checkbox to a new value raises CheckedChanged, so ControlClick runs a token check
    ''' during loading. LoadFlag keeps that handler from resetting the options set further down.
    ''' </summary>
    Private Sub Load_ModulesData()

        With ModulesData
            '   Analysis Options
            CHK_GSC.Checked = .GSC_ON
            CHK_SSL.Checked = .SSL_ON
            CHK_XTS.Checked = .XTS_ON
            CHK_ANS.Checked = .ANS_ON
            CHK_PFA.Checked = .PFA_ON

            '   Other
            '---------
            '   GSC mode
            If .GSCMode = GSCAccessEnum.gscAccessUse Then
                ' Any GSC mode other than Use, including Unavailable, shows as Ignore.
                OPT_GSCUse.Checked = True
            Else
                OPT_GSCIgnore.Checked = True
            End If

            ' SSL Mode
            If .SSLMode = SlurryModulesAccessEnum.slurrymodulesDisable _
                    Or .SSLMode = SlurryModulesAccessEnum.slurrymodulesUnavailable _
                    Or .SSLMode = SlurryModulesAccessEnum.slurrymodulesNonSettling Then
                ' Disable, Unavailable and NonSettling all show as Disable. Transfer_ModulesData
                ' writes this back only as Disable or Unavailable, so a loaded NonSettling mode
                ' does not come back unchanged.
                OPT_SSLDisable.Checked = True
            Else
                OPT_SSLSettling.Checked = True
            End If

            'XTS Mode
            If .XTSMode = AnalysisTypeEnum.analysisTypeTransientXTS Then
                OPT_XTSTransient.Checked = True
            Else
                OPT_XTSSteady.Checked = True
            End If

            ' ANS Mode
            If .ANSMode = aps_ans_sizingmodeEnum.aps_ans_sizingmodeNetwork Then
                OPT_ANSNetwork.Checked = True
            Else
                OPT_ANSNotUsed.Checked = True
            End If

            ' PFA Mode
            If .PFAMode = PFAAccessEnum.pfaAccessUse Then
                OPT_PFAUse.Checked = True
            Else
                OPT_PFAIgnore.Checked = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' For GSC, SSL, ANS and PFA a mode follows a three-way rule: the selected on-option gives the
    ''' on mode, otherwise a checked module gives its off mode, otherwise the module is marked
    ''' unavailable. Example: CHK_PFA cleared with OPT_PFAIgnore selected gives
    ''' pfaAccessUnavailable, and with CHK_PFA checked it gives pfaAccessIgnore. XTS has only the
    ''' steady or transient choice, whatever CHK_XTS shows.
    ''' </summary>
    Friend Sub Transfer_ModulesData()

        '   Analysis Options
        '----------------------
        With ModulesData
            .GSC_ON = CHK_GSC.Checked
            .SSL_ON = CHK_SSL.Checked
            .XTS_ON = CHK_XTS.Checked
            .ANS_ON = CHK_ANS.Checked
            .PFA_ON = CHK_PFA.Checked

            '   GSC mode
            '-----------
            If OPT_GSCUse.Checked Then
                .GSCMode = GSCAccessEnum.gscAccessUse
            Else
                If CHK_GSC.Checked Then
                    .GSCMode = GSCAccessEnum.gscAccessIgnore
                Else
                    .GSCMode = GSCAccessEnum.gscAccessUnavailable
                End If
            End If

            '   SSL mode
            '-----------
            If OPT_SSLSettling.Checked Then
                .SSLMode = SlurryModulesAccessEnum.slurrymodulesSettling
            Else
                If CHK_SSL.Checked Then
                    .SSLMode = SlurryModulesAccessEnum.slurrymodulesDisable
                Else
                    .SSLMode = SlurryModulesAccessEnum.slurrymodulesUnavailable
                End If
            End If

            '   XTS mode
            '-----------
            If OPT_XTSTransient.Checked Then
                .XTSMode = AnalysisTypeEnum.analysisTypeTransientXTS
            Else
                .XTSMode = AnalysisTypeEnum.analysisTypeSteady
            End If

            '   ANS mode
            '-----------
            If OPT_ANSNetwork.Checked Then
                .ANSMode = aps_ans_sizingmodeEnum.aps_ans_sizingmodeNetwork
            Else
                If CHK_ANS.Checked Then
                    .ANSMode = aps_ans_sizingmodeEnum.aps_ans_sizingmodeNone
                Else
                    .ANSMode = aps_ans_sizingmodeEnum.aps_ans_sizingmodeUnavailable
                End If
            End If

            '   PFA mode
            '-----------
            If OPT_PFAUse.Checked Then
                .PFAMode = PFAAccessEnum.pfaAccessUse
            Else
                If CHK_PFA.Checked Then
                    .PFAMode = PFAAccessEnum.pfaAccessIgnore
                Else
                    .PFAMode = PFAAccessEnum.pfaAccessUnavailable
                End If
            End If

            ' Copied from the shared state variables that CheckoutModule updates by reference, so
            ' ModulesData records which modules currently hold a token.
            .GSCToken = GSCTotkenState
            .SSLToken = SSLTotkenState
            .XTSToken = XTSTotkenState
            .ANSToken = ANSTotkenState
            .PFAToken = PFATotkenState

        End With

        ' Runs last so the external objects receive the modes and tokens set above.
        ModulesData.TransferDataToExternalObjects(AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP)


    End Sub

    ''' <summary>
    ''' One handler serves every module checkbox and mode option. Setting controls inside it raises
    ''' CheckedChanged again, so it re-enters itself. For example, a failed check clears the
    ''' checkbox, which runs the handler for the cleared box before the outer call finishes. Unless
    ''' TempFlag is set, every call ends in ActiveModulesChanged.
    ''' </summary>
    Friend Sub ControlClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHK_GSC.CheckedChanged, CHK_SSL.CheckedChanged, _
               CHK_XTS.CheckedChanged, CHK_ANS.CheckedChanged, CHK_PFA.CheckedChanged, _
                OPT_SSLDisable.CheckedChanged, OPT_SSLSettling.CheckedChanged, _
                OPT_PFAIgnore.CheckedChanged, OPT_PFAUse.CheckedChanged, _
                OPT_CostCalculate.CheckedChanged, OPT_CostNoCalculate.CheckedChanged, _
                OPT_CostPumpEnergy.CheckedChanged, OPT_ANSNetwork.CheckedChanged, _
                OPT_ANSNotUsed.CheckedChanged, OPT_XTSSteady.CheckedChanged, OPT_XTSTransient.CheckedChanged, _
                OPT_GSCUse.CheckedChanged, OPT_GSCIgnore.CheckedChanged



        ' Set only when OPT_SSLSettling loses its check, to skip the write-back for that event.
        Dim TempFlag As Boolean = False

        '   Other
        '------------
        If sender IsNot Nothing Then
            ChangingModule = True

            ' Select Case True takes the first case whose expression is True, here the one naming
            ' the sender.
            Select Case True

                '   Inputs Changed
                '-------------------------------------------------
                Case sender Is CHK_GSC
                    ' The status label is added to the frame only when the box is being checked;
                    ' when the box is cleared the label is never shown. DoEvents lets the Checking
                    ' text paint before the check runs.
                    Dim StatusMessage As New Label
                    If CHK_GSC.Checked Then
                        StatusMessage.AutoSize = True
                        StatusMessage.Text = "** " & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Checking", "", "", "", "", "", "") & " **"
                        FRM_GSC.Controls.Add(StatusMessage)
                        StatusMessage.Location = New Point(CHK_GSC.Left, CHK_GSC.Bottom + 3)
                        StatusMessage.BringToFront()
                        Application.DoEvents()
                    End If
                    ' On success, GSC and ANS exclude each other through Enabled, and outside
                    ' loading the mode follows the box: on selects Use, off selects Ignore. On
                    ' failure the box is disabled and cleared, and clearing it re-enters this case
                    ' with the box unchecked.
                    If CheckoutModule(ModuleEnum.ModuleGSC, GSCTotkenState, CHK_GSC, LBL_GSC) Then
                        StatusMessage.Visible = False
                        PNL_GSCMode.Enabled = CHK_GSC.Checked
                        CHK_ANS.Enabled = Not CHK_GSC.Checked
                        If Not LoadFlag Then
                            If CHK_GSC.Checked Then
                                OPT_GSCUse.Checked = True
                            Else
                                OPT_GSCIgnore.Checked = True
                            End If
                        End If
                    Else
                        StatusMessage.BackColor = Color.Salmon

                        StatusMessage.Text = "[" & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "No license available", "", "", "", "", "", "") & "]"
                        Application.DoEvents()
                        CHK_GSC.Enabled = False
                        CHK_GSC.Checked = False
                    End If

                ' Same pattern as GSC but without the ANS interlock. Outside loading, on selects
                ' Settling and off selects Disable.
                Case sender Is CHK_SSL
                    Dim StatusMessage As New Label
                    If CHK_SSL.Checked Then
                        StatusMessage.AutoSize = True
                        StatusMessage.Text = "** " & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Checking", "", "", "", "", "", "") & " **"
                        FRM_SSL.Controls.Add(StatusMessage)
                        StatusMessage.Location = New Point(CHK_SSL.Left, CHK_SSL.Bottom + 3)
                        StatusMessage.BringToFront()
                        Application.DoEvents()
                    End If

                    If CheckoutModule(ModuleEnum.ModuleSSL, SSLTotkenState, CHK_SSL, LBL_SSL) Then
                        StatusMessage.Visible = False
                        PNL_SSLMode.Enabled = CHK_SSL.Checked
                        If Not LoadFlag Then
                            If CHK_SSL.Checked Then
                                OPT_SSLSettling.Checked = True
                            Else
                                OPT_SSLDisable.Checked = True
                            End If
                        End If
                    Else
                        StatusMessage.BackColor = Color.Salmon

                        StatusMessage.Text = "[" & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "No license available", "", "", "", "", "", "") & "]"
                        Application.DoEvents()
                        CHK_SSL.Enabled = False
                        CHK_SSL.Checked = False
                    End If

                Case sender Is OPT_SSLDisable
                    ' Asks before slurry data can be lost, but only when Disable is newly selected
                    ' compared with the last written mode, at least one project fluid exists, the
                    ' slurry mode differs from the one named in the last condition, and project
                    ' fluid 1 has solids added. Answering No re-selects Settling, which raises
                    ' events for both options again.
                    If OPT_SSLDisable.Checked And
                                Not (ModulesData.SSLMode = SlurryModulesAccessEnum.slurrymodulesDisable) And
                                            ComponentData.SystemData.NumberOfProjectFluids > 0 And
                                                Not (SlurryMode() = slurrymodeEnum.slurrymodeAlcoa) Then
                        If ComponentData.SystemData.ProjectFluid(1).NumSolidsAdded > 0 Then
                            If ShowMessage("You have a slurry defined but have now selected to disable the slurry calculations. " &
                                            "If you continue, the slurry information may be lost and the Fluid Properties may need to be redefined. " &
                                            "Do you want to continue?", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me,
                                            HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions)) = Windows.Forms.DialogResult.No Then
                                OPT_SSLSettling.Checked = True
                            End If
                        End If
                    End If

                Case sender Is OPT_SSLSettling
                    ' Skipping the write-back here keeps ModulesData.SSLMode at its old value. The
                    ' OPT_SSLDisable case can then still see a mode other than Disable and ask its
                    ' question before the mode changes.
                    If Not OPT_SSLSettling.Checked Then TempFlag = True

                ' Same check pattern as GSC. Outside loading, turning XTS on needs a Yes to the
                ' heat-transfer warning, which selects Transient. No clears CHK_XTS, which
                ' re-enters this case; the held token is then released and Steady is selected.
                Case sender Is CHK_XTS
                    Dim StatusMessage As New Label
                    If CHK_XTS.Checked Then
                        StatusMessage.AutoSize = True
                        StatusMessage.Text = "** " & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Checking", "", "", "", "", "", "") & " **"
                        FRM_XTS.Controls.Add(StatusMessage)
                        StatusMessage.Location = New Point(CHK_XTS.Left, CHK_XTS.Bottom + 3)
                        StatusMessage.BringToFront()
                        Application.DoEvents()
                    End If
                    If CheckoutModule(ModuleEnum.ModuleXTS, XTSTotkenState, CHK_XTS, LBL_XTS) Then
                        StatusMessage.Visible = False
                        PNL_XTSMode.Enabled = CHK_XTS.Checked
                        If Not LoadFlag Then
                            If CHK_XTS.Checked Then
                                If ShowMessage("Heat transfer cannot be modeled during transient simulation. If you proceed heat transfer will be disabled. " &
                                                                   "Do you want to proceed modeling a transient?", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me,
                                                                   HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions)) = Windows.Forms.DialogResult.Yes Then
                                    OPT_XTSTransient.Checked = True
                                Else
                                    CHK_XTS.Checked = False
                                End If
                            Else
                                OPT_XTSSteady.Checked = True
                            End If
                        End If
                    Else
                        StatusMessage.BackColor = Color.Salmon

                        StatusMessage.Text = "[" & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "No license available", "", "", "", "", "", "") & "]"
                        Application.DoEvents()
                        CHK_XTS.Enabled = False
                        CHK_XTS.Checked = False
                    End If

                ' Same check pattern as GSC. On success, ANS on disables GSC and the two cost
                ' options that compute costs, and ANS off enables them again.
                Case sender Is CHK_ANS
                    Dim StatusMessage As New Label
                    If CHK_ANS.Checked Then
                        StatusMessage.AutoSize = True
                        StatusMessage.Text = "** " & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Checking", "", "", "", "", "", "") & " **"
                        FRM_ANS.Controls.Add(StatusMessage)
                        StatusMessage.Location = New Point(CHK_ANS.Left, CHK_ANS.Bottom + 3)
                        StatusMessage.BringToFront()
                        Application.DoEvents()
                    End If
                    If CheckoutModule(ModuleEnum.ModuleANS, ANSTotkenState, CHK_ANS, LBL_ANS) Then
                        StatusMessage.Visible = False
                        OPT_CostCalculate.Enabled = Not CHK_ANS.Checked
                        OPT_CostPumpEnergy.Enabled = Not CHK_ANS.Checked
                        PNL_ANSMode.Enabled = CHK_ANS.Checked
                        CHK_GSC.Enabled = Not CHK_ANS.Checked
                        If Not LoadFlag Then
                            If CHK_ANS.Checked Then
                                OPT_ANSNetwork.Checked = True
                            Else
                                OPT_ANSNotUsed.Checked = True
                            End If
                        End If
                    Else
                        StatusMessage.BackColor = Color.Salmon

                        StatusMessage.Text = "[" & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "No license available", "", "", "", "", "", "") & "]"
                        Application.DoEvents()
                        CHK_ANS.Enabled = False
                        CHK_ANS.Checked = False
                    End If

                ' Same check pattern as GSC. Outside loading, on selects Use and off selects
                ' Ignore.
                Case sender Is CHK_PFA
                    Dim StatusMessage As New Label
                    If CHK_PFA.Checked Then
                        StatusMessage.AutoSize = True
                        StatusMessage.Text = "** " & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Checking", "", "", "", "", "", "") & " **"
                        FRM_PFA.Controls.Add(StatusMessage)
                        StatusMessage.Location = New Point(CHK_PFA.Left, CHK_PFA.Bottom + 3)
                        StatusMessage.BringToFront()
                        Application.DoEvents()
                    End If
                    If CheckoutModule(ModuleEnum.ModulePFA, PFATotkenState, CHK_PFA, LBL_PFA) Then
                        StatusMessage.Visible = False
                        PNL_PFAMode.Enabled = CHK_PFA.Checked
                        If Not LoadFlag Then
                            If CHK_PFA.Checked Then
                                OPT_PFAUse.Checked = True
                            Else
                                OPT_PFAIgnore.Checked = True
                            End If
                        End If
                    Else
                        StatusMessage.BackColor = Color.Salmon

                        StatusMessage.Text = "[" & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "No license available", "", "", "", "", "", "") & "]"
                        Application.DoEvents()
                        CHK_PFA.Enabled = False
                        CHK_PFA.Checked = False
                    End If


                ' Choosing a cost calculation blocks ANS and choosing none allows it again, the
                ' reverse of the ANS case above.
                Case sender Is OPT_CostCalculate, sender Is OPT_CostPumpEnergy
                    CHK_ANS.Enabled = False

                Case sender Is OPT_CostNoCalculate
                    CHK_ANS.Enabled = True

                ' Matches but does nothing, so a transient choice, like the options that reach no
                ' case, only gets the write-back after the Select.
                Case sender Is OPT_XTSTransient


            End Select


            ChangingModule = False
        End If

        If Not TempFlag Then ActiveModulesChanged()

    End Sub

    ''' <summary>
    ''' Does nothing while loading. Otherwise it writes the controls back and calls the parent's
    ''' ActiveModulesChanged(False). CType throws if the parent form is of another type; a control
    ''' without a parent form skips the notification.
    ''' </summary>
    Friend Sub ActiveModulesChanged()

        If Not LoadFlag Then
            '   Transfer Data
            Transfer_ModulesData()

            '   Let parent know
            Dim ParentSetupForm As AnalysisSetup_Form = CType(Me.ParentForm, AnalysisSetup_Form)
            If ParentSetupForm IsNot Nothing Then ParentSetupForm.ActiveModulesChanged(False)

        End If
    End Sub

    ''' <summary>
    ''' Returns whether the module may keep the checkbox's current state. From Unknown, Requested or
    ''' NotCheckedOut it runs the module's check under a wait cursor, whatever the checkbox shows.
    ''' From CheckedOut it releases the token when the box is cleared and returns True. Any other
    ''' state reaches End Function, which returns False.
    ''' </summary>
    Private Function CheckoutModule(ByVal ModuleToCheck As ModuleEnum, _
                            ByRef TokenState As copyproStateEnum, _
                            ByVal Checkbox As CheckBox, _
                            ByVal Label As Label) As Boolean

        '   Notes:  Does not set main module LicenseState variable to denied!
        '       (IsAvailable determines assumed status of module).

        If (TokenState = copyproStateEnum.copyproStateUnknown) _
                Or (TokenState = copyproStateEnum.copyproStateRequested) _
                Or (TokenState = copyproStateEnum.copyproStateNotCheckedOut) Then

            Dim OldCursor As Cursor
            OldCursor = Cursor.Current
            Cursor.Current = Cursors.WaitCursor

            CheckoutXModule(ModuleToCheck)

            Cursor.Current = OldCursor

            ' CheckoutXModule is not given TokenState, so True here depends on the check routine
            ' having updated the same state variable the caller passed in.
            If TokenState = copyproStateEnum.copyproStateCheckedOut Then
                Return True
            Else
                Return False
            End If

        ElseIf TokenState = copyproStateEnum.copyproStateCheckedOut Then
            If Not Checkbox.Checked Then
                ' Releasing removes the current user from the module's log and marks the token not
                ' checked out, so the next check goes through CheckoutXModule again.
                RemoveCurrentUser(LogFileType(ModuleToCheck))
                TokenState = copyproStateEnum.copyproStateNotCheckedOut
            End If
            Return True
        End If

    End Function

    ''' <summary>
    ''' Only XTS, GSC and ANS call a check routine, each with the same arguments. For SSL and PFA
    ''' nothing runs, so CheckoutModule returns False for them unless their token is already
    ''' CheckedOut.
    ''' </summary>
    Friend Sub CheckoutXModule(ByVal ModuleToCheck As ModuleEnum)

        Select Case ModuleToCheck

            Case ModuleEnum.ModuleXTS
                CheckXTSProtection(0, Nothing, False, True)

            Case ModuleEnum.ModuleSSL

            Case ModuleEnum.ModuleGSC
                CheckGSCProtection(0, Nothing, False, True)

            Case ModuleEnum.ModuleANS
                CheckANSProtection(0, Nothing, False, True)

            Case ModuleEnum.ModulePFA


        End Select

    End Sub

    ''' <summary>
    ''' Maps a module to the log file type that RemoveCurrentUser needs when a token is released. A
    ''' value with no case returns the enum's default zero value.
    ''' </summary>
    Private Function LogFileType(ByVal ModuleEnum As ModuleEnum) As logfileTypeEnum

        Select Case ModuleEnum
            Case ModuleEnum.ModuleXTS
                LogFileType = logfileTypeEnum.logfileXTS
            Case ModuleEnum.ModuleSSL
                LogFileType = logfileTypeEnum.logfileSSL
            Case ModuleEnum.ModuleGSC
                LogFileType = logfileTypeEnum.logfileGSC
            Case ModuleEnum.ModuleANS
                LogFileType = logfileTypeEnum.logfileANS
            Case ModuleEnum.ModulePFA
                LogFileType = logfileTypeEnum.logfilePFA
        End Select

    End Function

End Class
