''' <summary>
''' Modal dialog that lets the user switch program modules on or off and choose whether it appears
''' at startup. It is opened through ShowFromStart or ShowFromMenu, which set FormUsageType, fill
''' the module rows through RightsManagement_Mod.SetModuleInfo and then block in ShowDialog; menu
''' use first copies the six global module flags into the *Original fields. Each module box's change
''' handler searches for protection only while that module's token state is unknown or requested.
''' BTN_OK_Click asks for confirmation before modules in use are turned off, recomputes the GSC, XTS
''' and ANS flags from token and box states, and in menu use pushes the result into FORMMDI's access
''' modes and rebuilds the model view; Cancel restores the snapshot from menu use, or quits from
''' startup.
''' </summary>
Friend Class ModuleSelect_Form
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Records which entry point opened the form; OK and Cancel both branch on it. An unset field
    ''' holds the first member, formusageShowFromStart.
    ''' </summary>
    Private Enum formusageEnum
        formusageShowFromStart
        formusageShowFromMenu
    End Enum
	''' <summary>
	''' Startup-display preference as the box showed it when the form was filled; OK rewrites the
	''' INI preferences only when the box now differs from this value.
	''' </summary>
	Private ShowModulesAtStartupOriginalValue As Boolean
	Private FormUsageType As formusageEnum
	''' <summary>
	''' Module flags captured in ShowFromMenu so that Cancel, or a No to the deactivation prompt,
	''' can undo changes made while the dialog is open. They are assigned only in menu use.
	''' </summary>
	Private GSCEnabledOriginal As Boolean
	Private XTSEnabledOriginal As Boolean
	Private APSEnabledOriginal As Boolean
	Private ANSEnabledOriginal As Boolean
	Private SSLEnabledOriginal As Boolean
	Private PFAEnabledOriginal As Boolean
    Private LoadFlag As Boolean

    Private Sub SetFormForMercury_DEAD()

    End Sub
    ''' <summary>
    ''' In menu use the global module flags are put back from the snapshot, discarding anything
    ''' applied elsewhere while the dialog was open. From startup, cancelling closes the form, marks
    ''' the model as saved and then calls Quit.
    ''' </summary>
    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click

        If FormUsageType = formusageEnum.formusageShowFromMenu Then
            GSCEnabled = GSCEnabledOriginal
            XTSEnabled = XTSEnabledOriginal
            APSEnabled = APSEnabledOriginal
            ANSEnabled = ANSEnabledOriginal
            SSLEnabled = SSLEnabledOriginal
            PFAEnabled = PFAEnabledOriginal
        End If
        Me.Close()

        If FormUsageType = formusageEnum.formusageShowFromStart Then
            ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
            Quit(False, True)
        End If
    End Sub

	''' <summary>
	''' Applies the dialog in a fixed order: confirm deactivations (menu use only), store the
	''' startup preference, derive the GSC, XTS and ANS flags, then in menu use update the main
	''' window and rebuild. Answering No to the confirmation resets the boxes and returns early, so
	''' nothing is applied and the dialog stays open.
	''' </summary>
	Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click
		Dim UserResponse As Integer
		Dim msg As String
		Dim strbuild As New System.Text.StringBuilder
		Dim msgModulesDisabled As String
		' With On Error Resume Next, a failing statement is skipped and the handler carries on to
		' the next one instead of stopping midway.
		If EXE_Mode Then On Error Resume Next
		'  Examine to see if user has turned off leagal available modules
		If FormUsageType = formusageEnum.formusageShowFromMenu Then
			' A module counts as being turned off when its global flag is True but its box is now
			' cleared; each such module adds one localized name line to the list. Only GSC, XTS
			' and ANS are tested here.
			If GSCEnabled = True And CHK_GSC.CheckState = System.Windows.Forms.CheckState.Unchecked Then
				strbuild.AppendLine(LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "GSC"))
			End If
			If XTSEnabled = True And CHK_XTS.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                strbuild.AppendLine(LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "XTS"))
            End If
			If ANSEnabled = True And CHK_ANS.CheckState = System.Windows.Forms.CheckState.Unchecked Then
				strbuild.AppendLine(LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "ANS"))
			End If
			' A non-empty builder means at least one of the three modules is being turned off.
			If Not String.IsNullOrEmpty(strbuild.ToString()) Then
				'  Advise the user that data will/not be lost if the module is disabled
				If MaxPipeIndex = 0 And MaxJctIndex = 0 Then
					msgModulesDisabled = strbuild.ToString()
					strbuild.Clear()
					strbuild.AppendLine(LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "The following modules were in use and now are being deactivated:"))
					strbuild.AppendLine()
					strbuild.AppendLine(msgModulesDisabled)
                    strbuild.AppendLine(LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "Are you sure you want to deactivate these modules?"))
                    UserResponse = ShowMessage(strbuild, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me)
					' Only enabled boxes are restored to their snapshot values; disabled ones keep
					' whatever they show.
					If UserResponse = System.Windows.Forms.DialogResult.No Then
						If CHK_GSC.Enabled = True Then
							CommonControls.SetCheckBox(CHK_GSC, GSCEnabledOriginal)
						End If
						If CHK_XTS.Enabled = True Then
							CommonControls.SetCheckBox(CHK_XTS, XTSEnabledOriginal)
						End If
						If CHK_SSL.Enabled = True Then
							CommonControls.SetCheckBox(CHK_SSL, SSLEnabledOriginal)
						End If
						If CHK_PFA.Enabled = True Then
							CommonControls.SetCheckBox(CHK_PFA, PFAEnabledOriginal)
						End If
						If CHK_APS.Enabled = True Then
							CommonControls.SetCheckBox(CHK_APS, APSEnabledOriginal)
						End If
						If CHK_ANS.Enabled = True Then
							CommonControls.SetCheckBox(CHK_ANS, ANSEnabledOriginal)
						End If
						Exit Sub
					End If
				Else
					msgModulesDisabled = strbuild.ToString()
					strbuild.Clear()
					strbuild.AppendLine(LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "The following modules were in use and now are being deactivated:"))
					strbuild.AppendLine()
					strbuild.AppendLine(msgModulesDisabled)
					strbuild.Append(LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "Any data in this model (including data in other scenarios) associated with these modules may be lost if you continue."))
					strbuild.Append(" ")
					strbuild.AppendLine(LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "Are you sure you want to deactivate these modules and possibly lose data?"))
					strbuild.AppendLine()
					strbuild.AppendLine(LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "If you are not sure it is highly recommended you select 'No'."))
                    ' Button2 of a Yes/No box is No, so pressing Enter on this warning keeps the
                    ' modules active.
                    UserResponse = ShowMessage(strbuild, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, , MessageBoxDefaultButton.Button2)
					If UserResponse = System.Windows.Forms.DialogResult.No Then
						If CHK_GSC.Enabled = True Then
							CommonControls.SetCheckBox(CHK_GSC, GSCEnabledOriginal)
						End If
						If CHK_XTS.Enabled = True Then
							CommonControls.SetCheckBox(CHK_XTS, XTSEnabledOriginal)
						End If
						If CHK_SSL.Enabled = True Then
							CommonControls.SetCheckBox(CHK_SSL, SSLEnabledOriginal)
						End If
						If CHK_PFA.Enabled = True Then
							CommonControls.SetCheckBox(CHK_PFA, PFAEnabledOriginal)
						End If
						If CHK_APS.Enabled = True Then
							CommonControls.SetCheckBox(CHK_APS, APSEnabledOriginal)
						End If
						If CHK_ANS.Enabled = True Then
							CommonControls.SetCheckBox(CHK_ANS, ANSEnabledOriginal)
						End If
						Exit Sub
                    ElseIf ProtectionMode = protectmodeEnum.protectmodeToken Then
                        ' After the user confirms, token and network-key protection modes each get
                        ' a note that the released modules stay held until the program exits; any
                        ' other mode gets no note.
                        strbuild.Clear()
                        strbuild.Append(LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "The selected modules are no longer active. Note that inactive module tokens cannot be released until you exit")).Append(" ").Append(AFTAppName).Append(".")
                        ShowMessage(strbuild, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                    ElseIf ProtectionMode = protectmodeEnum.protectmodeNetworkKey Then
                        strbuild.Clear()
                        strbuild.Append(LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "The selected modules are no longer active. Note that inactive module licenses cannot be released until you exit")).Append(" ").Append(AFTAppName).Append(".")
                        ShowMessage(strbuild, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                    End If

                End If
			End If
		End If
		' Copies the always-show box into GeneralPref first, so the comparison below sees the
		' value the user just chose.
		TransferModuleStartData()
		
        ' The INI file is written only on a change. Turning the preference off from the startup
        ' screen closes the form before telling the user how to turn it back on from the Tools
        ' menu.
        If GeneralPref.ShowActivateModulesStartup <> ShowModulesAtStartupOriginalValue Then
            Write_INI_GeneralPref()
			If FormUsageType = formusageEnum.formusageShowFromStart And GeneralPref.ShowActivateModulesStartup = False Then
                Me.Close()
                msg = LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "This window will no longer display at start up. You can turn this feature back on by choosing 'Activate Modules' on the Tools menu.")
                ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            End If
        End If


		' A token state of not valid or a cleared box gives False; a checked box with a
		' checked-out token gives True. Any other mix, such as a checked box whose token is still
		' unknown or requested, is passed to the GSC protection check with msg. SSL, PFA and APS
		' flags are not assigned anywhere in this handler.
		If GSCTotkenState = copyproStateEnum.copyproStateNotValid Or CHK_GSC.CheckState = System.Windows.Forms.CheckState.Unchecked Then
			GSCEnabled = False
		ElseIf CHK_GSC.CheckState = System.Windows.Forms.CheckState.Checked And GSCTotkenState = copyproStateEnum.copyproStateCheckedOut Then 
			GSCEnabled = True
		Else 
			RightsManagement_Mod.CheckGSCProtection(0, msg, True, True)
		End If
		
		' Same three-way rule as for GSC, applied to XTS and its token state.
		If XTSTotkenState = copyproStateEnum.copyproStateNotValid Or CHK_XTS.CheckState = System.Windows.Forms.CheckState.Unchecked Then
			XTSEnabled = False
		ElseIf CHK_XTS.CheckState = System.Windows.Forms.CheckState.Checked And XTSTotkenState = copyproStateEnum.copyproStateCheckedOut Then 
			XTSEnabled = True
		Else 
			RightsManagement_Mod.CheckXTSProtection(0, msg, True, True)
		End If
		
		' Same three-way rule as for GSC, applied to ANS and its token state.
		If ANSTotkenState = copyproStateEnum.copyproStateNotValid Or CHK_ANS.CheckState = System.Windows.Forms.CheckState.Unchecked Then
			ANSEnabled = False
		ElseIf CHK_ANS.CheckState = System.Windows.Forms.CheckState.Checked And ANSTotkenState = copyproStateEnum.copyproStateCheckedOut Then 
			ANSEnabled = True
		Else 
			RightsManagement_Mod.CheckANSProtection(0, msg, True, True)
		End If
		
		' From startup the handler only sets the flags and closes; the main window is updated only
		' in menu use.
		If FormUsageType = formusageEnum.formusageShowFromMenu Then
			' Each module follows the same pattern: a disabled module forces its access mode to
			' unavailable. A re-enabled module that was unavailable gets a default mode, and one
			' that was already available keeps its current mode.
			If Not GSCEnabled Then
				FORMMDI.gscAccess = gscAccessEnum.gscAccessUnavailable
			ElseIf FORMMDI.gscAccess = gscAccessEnum.gscAccessUnavailable Then 
				FORMMDI.gscAccess = gscAccessEnum.gscAccessIgnore
			End If
			
			If Not SSLEnabled Then
				FORMMDI.SlurryModulesAccess = slurrymodulesAccessEnum.slurrymodulesUnavailable
			ElseIf FORMMDI.SlurryModulesAccess = slurrymodulesAccessEnum.slurrymodulesUnavailable Then 
				FORMMDI.SlurryModulesAccess = slurrymodulesAccessEnum.slurrymodulesSettling
			End If
			
			If Not PFAEnabled Then
				FORMMDI.pfaAccess = pfaAccessEnum.pfaAccessUnavailable
			ElseIf FORMMDI.pfaAccess = pfaAccessEnum.pfaAccessUnavailable Then 
				' Re-enabling PFA also clears FORMMDI(5) and resets two checklist flags on all
				' scenario children, pipe sections with True and transient control with False.
				FORMMDI.pfaAccess = pfaAccessEnum.pfaAccessUse
                FORMMDI(5) = False
                ComponentData.ScenarioMgr.ClearChecklistFlagForAllChildren(ChecklistEnum.checkListSectionPipes, True)
                FORMMDI(5) = False
                ComponentData.ScenarioMgr.ClearChecklistFlagForAllChildren(ChecklistEnum.checkListTransientControl, False)
            End If
			
			' Disabling ANS marks sizing unavailable and recalculates costs in the current cost
			' mode. If the active tabbed document is captioned "Sizing", the workspace is made
			' active instead.
			If Not ANSEnabled Then
				FORMMDI.APS_ANS_SizingMode = aps_ans_sizingmodeEnum.aps_ans_sizingmodeUnavailable
                FORMMDI.MNU_Analysis_CostCalc(FORMMDI.costcalcMode)
                If FORMMDI.DockLayer.TabbedView1.ActiveDocument.Caption = "Sizing" Then
                    FORMMDI.SetActiveForm(FORMWorkspace)
                End If
            Else


                ' Network sizing is chosen only when sizing was unavailable. The optimisation
                ' level is 5 for discrete levels and 4 otherwise, so a discrete setup recalculates
                ' costs at level 5.
                If FORMMDI.APS_ANS_SizingMode = aps_ans_sizingmodeEnum.aps_ans_sizingmodeUnavailable Then
                    FORMMDI.APS_ANS_SizingMode = aps_ans_sizingmodeEnum.aps_ans_sizingmodeNetwork
                    If OptimizationData.OptLevelIsDiscrete = True Then
                        OptimizationData.OptimizeLevel = 5
                    Else
                        OptimizationData.OptimizeLevel = 4
                    End If
                    FORMMDI.MNU_Analysis_CostCalc(OptimizationData.OptimizeLevel)
                End If
            End If
            ' Runs whether ANS was just enabled or disabled, so output parameters always match the
            ' final ANS flag.
            UpdateOutputParamsForANS()

            ' Menus are rebuilt for whichever primary window is active, then the model is
            ' rescanned and marked as defined.
            ChangeMenus(CInt(FORMMDI.PrimaryWindowActive))
            'must perform scan and sync after turning on the modules
            AutoDefineAll()
            SetModelDefinedStatus(0, True)
            ' The input form is refilled and rearranged only when the model data window is primary
            ' and the input form is not minimized.
            If FORMMDI.PrimaryWindowActive = PrimaryWindowEnum.MODEL_DATA_WINDOW And FORMInput.WindowState <> System.Windows.Forms.FormWindowState.Minimized Then
                FormInputFillData()
                ArrangeFormInput()
            End If
        End If
        ' Closes the form in both usages; at startup with the preference just switched off, Close
        ' has already run above.
        Me.Close()

    End Sub

    ''' <summary>
    ''' Saves the current boxes as the default module selection in the INI file, after copying the
    ''' always-show box into GeneralPref. Each Boolean Checked value is turned into text and then
    ''' parsed by CommonNumbers.CInteger. The button is hidden in menu use, so it is reachable only
    ''' from startup.
    ''' </summary>
    Private Sub BTN_SetAsDefault_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SetAsDefault.Click
        Dim GSC, XTS, SSL, PFA, APS, ANS As Integer

        TransferModuleStartData()
        GSC = CommonNumbers.CInteger(CStr(CHK_GSC.Checked), False)
        XTS = CommonNumbers.CInteger(CStr(CHK_XTS.Checked), False)
        SSL = CommonNumbers.CInteger(CStr(CHK_SSL.Checked), False)
        PFA = CommonNumbers.CInteger(CStr(CHK_PFA.Checked), False)
        APS = CommonNumbers.CInteger(CStr(CHK_APS.Checked), False)
        ANS = CommonNumbers.CInteger(CStr(CHK_ANS.Checked), False)

        Write_INI_ActivateModules(GSC, XTS, SSL, PFA, APS, ANS)
    End Sub

    ''' <summary>
    ''' Searches for the module's protection only while its token state is unknown or requested;
    ''' once resolved, toggling the box does nothing here. A wait cursor and a "Checking" label are
    ''' shown, and DoEvents lets the label repaint before the blocking search. SetModuleInfo then
    ''' refreshes the box, label and token state, and the saved cursor is put back.
    ''' </summary>
    Private Sub CHK_GSC_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_GSC.CheckStateChanged

        Dim SaveCursor As System.Windows.Forms.Cursor
        If GSCTotkenState = copyproStateEnum.copyproStateUnknown Or GSCTotkenState = copyproStateEnum.copyproStateRequested Then
            SaveCursor = System.Windows.Forms.Cursor.Current
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            LBL_GSC.Text = "** " & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Checking") & " **"
            LBL_GSC.Visible = True
            System.Windows.Forms.Application.DoEvents()
            RightsManagement_Mod.FindValidModuleProtection(ModuleEnum.ModuleGSC, False)
            RightsManagement_Mod.SetModuleInfo(ModuleEnum.ModuleGSC, CHK_GSC, LBL_GSC, GSCTotkenState)
            System.Windows.Forms.Cursor.Current = SaveCursor
        End If
    End Sub


    ''' <summary>
    ''' Same on-demand protection search as the GSC handler, for SSL.
    ''' </summary>
    Private Sub CHK_SSL_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_SSL.CheckStateChanged
        Dim SaveCursor As System.Windows.Forms.Cursor
        If SSLTotkenState = copyproStateEnum.copyproStateUnknown Or SSLTotkenState = copyproStateEnum.copyproStateRequested Then
            SaveCursor = System.Windows.Forms.Cursor.Current
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            LBL_SSL.Text = "** " & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Checking") & " **"
            LBL_SSL.Visible = True
            System.Windows.Forms.Application.DoEvents()
            RightsManagement_Mod.FindValidModuleProtection(ModuleEnum.ModuleSSL, False)
            RightsManagement_Mod.SetModuleInfo(ModuleEnum.ModuleSSL, CHK_SSL, LBL_SSL, SSLTotkenState)
            System.Windows.Forms.Cursor.Current = SaveCursor
        End If
    End Sub

    ''' <summary>
    ''' Same on-demand protection search as the GSC handler, for XTS.
    ''' </summary>
    Private Sub CHK_XTS_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_XTS.CheckStateChanged

        Dim SaveCursor As System.Windows.Forms.Cursor
        If XTSTotkenState = copyproStateEnum.copyproStateUnknown Or XTSTotkenState = copyproStateEnum.copyproStateRequested Then
            SaveCursor = System.Windows.Forms.Cursor.Current
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            LBL_XTS.Text = "** " & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Checking") & " **"
            LBL_XTS.Visible = True
            System.Windows.Forms.Application.DoEvents()
            RightsManagement_Mod.FindValidModuleProtection(ModuleEnum.ModuleXTS, False)
            RightsManagement_Mod.SetModuleInfo(ModuleEnum.ModuleXTS, CHK_XTS, LBL_XTS, XTSTotkenState)
            System.Windows.Forms.Cursor.Current = SaveCursor
        End If
    End Sub

    ''' <summary>
    ''' Same on-demand protection search as the GSC handler, for APS.
    ''' </summary>
    Private Sub CHK_APS_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_APS.CheckStateChanged
        Dim SaveCursor As System.Windows.Forms.Cursor
        If APSTotkenState = copyproStateEnum.copyproStateUnknown Or APSTotkenState = copyproStateEnum.copyproStateRequested Then
            SaveCursor = System.Windows.Forms.Cursor.Current
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            LBL_APS.Text = "** " & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Checking") & " **"
            LBL_APS.Visible = True
            System.Windows.Forms.Application.DoEvents()
            RightsManagement_Mod.FindValidModuleProtection(ModuleEnum.ModuleAPS, False)
            RightsManagement_Mod.SetModuleInfo(ModuleEnum.ModuleAPS, CHK_APS, LBL_APS, APSTotkenState)
            System.Windows.Forms.Cursor.Current = SaveCursor

        End If
    End Sub

    ''' <summary>
    ''' Same on-demand protection search as the GSC handler, for ANS.
    ''' </summary>
    Private Sub CHK_ANS_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_ANS.CheckStateChanged
        Dim SaveCursor As System.Windows.Forms.Cursor
        If ANSTotkenState = copyproStateEnum.copyproStateUnknown Or ANSTotkenState = copyproStateEnum.copyproStateRequested Then
            SaveCursor = System.Windows.Forms.Cursor.Current
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            LBL_ANS.Text = "** " & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Checking") & " **"
            LBL_ANS.Visible = True
            System.Windows.Forms.Application.DoEvents()
            RightsManagement_Mod.FindValidModuleProtection(ModuleEnum.ModuleANS, False)
            RightsManagement_Mod.SetModuleInfo(ModuleEnum.ModuleANS, CHK_ANS, LBL_ANS, ANSTotkenState)
            System.Windows.Forms.Cursor.Current = SaveCursor
        End If

    End Sub

    ''' <summary>
    ''' Each time the form is activated, OK gets the focus, but only if it is visible and enabled.
    ''' </summary>
    Private Sub ModuleSelectForm_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated

        'Set OK to default
        If EXE_Mode Then On Error Resume Next
        With BTN_OK
            If .Visible = True And .Enabled = True Then
                .Focus()
            End If
        End With

    End Sub
	''' <summary>
	''' Applies fonts, names the frame after the application, and starts with all status labels
	''' hidden.
	''' </summary>
	Private Sub ModuleSelectForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		If EXE_Mode Then On Error Resume Next
		CommonControls.SetFonts(Me)
        LoadFlag = True

        FRM_Modules.Text = AFTAppName & " Modules"

        LBL_GSC.Visible = False
        LBL_XTS.Visible = False
        LBL_SSL.Visible = False
        LBL_PFA.Visible = False
        LBL_APS.Visible = False
        LBL_ANS.Visible = False

        ' SSL, PFA and APS rows are hidden; ANS is moved up to the SSL row so the layout has no
        ' gap.
        CHK_SSL.Visible = False
        CHK_PFA.Visible = False
        CHK_APS.Visible = False

        CHK_ANS.Top = CHK_SSL.Top
        LBL_ANS.Top = LBL_SSL.Top

    End Sub

	''' <summary>
	''' Fills the dialog for startup use: GSC, XTS, ANS and APS rows come from their protection
	''' state through SetModuleInfo, while SSL and PFA boxes are simply cleared.
	''' </summary>
	Private Sub LoadModuleStartData()
        With GeneralPref
            CommonControls.SetCheckBox(CHK_AlwaysShow, .ShowActivateModulesStartup)
        End With

        RightsManagement_Mod.SetModuleInfo(ModuleEnum.ModuleGSC, CHK_GSC, LBL_GSC, GSCTotkenState)

        RightsManagement_Mod.SetModuleInfo(ModuleEnum.ModuleXTS, CHK_XTS, LBL_XTS, XTSTotkenState)

        CHK_SSL.CheckState = System.Windows.Forms.CheckState.Unchecked

        CHK_PFA.CheckState = System.Windows.Forms.CheckState.Unchecked

        RightsManagement_Mod.SetModuleInfo(ModuleEnum.ModuleANS, CHK_ANS, LBL_ANS, ANSTotkenState)

        RightsManagement_Mod.SetModuleInfo(ModuleEnum.ModuleAPS, CHK_APS, LBL_APS, APSTotkenState)

    End Sub

    ''' <summary>
    ''' CBool of a CheckState gives False only for Unchecked (0); Checked (1) and Indeterminate (2)
    ''' both give True.
    ''' </summary>
    Private Sub TransferModuleStartData()

        With GeneralPref
            .ShowActivateModulesStartup = CBool(CHK_AlwaysShow.CheckState)
        End With

    End Sub

    ''' <summary>
    ''' Entry point at program start. The title gets the application name, the rows are filled, and
    ''' the original preference is captured from the filled box before ShowDialog blocks until the
    ''' form closes. The form height is fitted against CHK_AlwaysShow with an offset of 10.
    ''' </summary>
    Friend Sub ShowFromStart()
        FormUsageType = formusageEnum.formusageShowFromStart
        Me.Text = Me.Text & " - " & AFTAppName
        LoadModuleStartData()
        ShowModulesAtStartupOriginalValue = CBool(CHK_AlwaysShow.CheckState)
        CommonControls.SetFormHeight(Me, CHK_AlwaysShow, 10)
        LoadFlag = False
        Me.BringToFront()
        Me.ShowDialog()


    End Sub

	''' <summary>
	''' Entry point from the menu. All six module flags are captured before the form is shown, so
	''' later changes can be undone. The rows are filled from protection state, and each box is then
	''' set to the module's current global flag.
	''' </summary>
	Friend Sub ShowFromMenu(ByVal location As System.Drawing.Point)
		FormUsageType = formusageEnum.formusageShowFromMenu
		GSCEnabledOriginal = GSCEnabled
		XTSEnabledOriginal = XTSEnabled
		SSLEnabledOriginal = SSLEnabled
		PFAEnabledOriginal = PFAEnabled
		APSEnabledOriginal = APSEnabled
		ANSEnabledOriginal = ANSEnabled

		RightsManagement_Mod.SetModuleInfo(ModuleEnum.ModuleGSC, CHK_GSC, LBL_GSC, GSCTotkenState)
		RightsManagement_Mod.SetModuleInfo(ModuleEnum.ModuleXTS, CHK_XTS, LBL_XTS, XTSTotkenState)
		RightsManagement_Mod.SetModuleInfo(ModuleEnum.ModuleAPS, CHK_APS, LBL_APS, APSTotkenState)
		RightsManagement_Mod.SetModuleInfo(ModuleEnum.ModuleANS, CHK_ANS, LBL_ANS, ANSTotkenState)

		CommonControls.SetCheckBox(CHK_GSC, GSCEnabled)
		CommonControls.SetCheckBox(CHK_XTS, XTSEnabled)
		CommonControls.SetCheckBox(CHK_APS, APSEnabled)
		CommonControls.SetCheckBox(CHK_ANS, ANSEnabled)

		' SSL and PFA boxes always start cleared, whatever their global flags are.
		CHK_SSL.CheckState = System.Windows.Forms.CheckState.Unchecked

		CHK_PFA.CheckState = System.Windows.Forms.CheckState.Unchecked
		' Set-as-default and always-show are hidden in this usage. The original preference is
		' still captured, so OK only rewrites the INI when the preference actually changed; the
		' form is then sized to the module frame and centred on its parent.
		BTN_SetAsDefault.Visible = False
		CommonControls.SetCheckBox(CHK_AlwaysShow, GeneralPref.ShowActivateModulesStartup)
		ShowModulesAtStartupOriginalValue = CBool(CHK_AlwaysShow.CheckState)
		LoadFlag = False
        StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        CHK_AlwaysShow.Visible = False
        CommonControls.SetFormHeight(Me, FRM_Modules, 10)
        Me.ShowDialog()
    End Sub

    ''' <summary>
    ''' Same on-demand protection search as the GSC handler, for PFA, but wired to CheckedChanged
    ''' rather than CheckStateChanged.
    ''' </summary>
    Private Sub CHK_PFA_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHK_PFA.CheckedChanged

        Dim SaveCursor As System.Windows.Forms.Cursor
        If PFATotkenState = copyproStateEnum.copyproStateUnknown Or PFATotkenState = copyproStateEnum.copyproStateRequested Then
            SaveCursor = System.Windows.Forms.Cursor.Current
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            LBL_PFA.Text = "** " & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Checking") & " **"
            LBL_PFA.Visible = True
            System.Windows.Forms.Application.DoEvents()
            RightsManagement_Mod.FindValidModuleProtection(ModuleEnum.ModulePFA, False)
            RightsManagement_Mod.SetModuleInfo(ModuleEnum.ModulePFA, CHK_PFA, LBL_PFA, PFATotkenState)
            System.Windows.Forms.Cursor.Current = SaveCursor
        End If

    End Sub

	''' <summary>
	''' Opens the module overview page from the program's help links.
	''' </summary>
	Private Sub BTN_Help_Click(sender As Object, e As EventArgs) Handles BTN_Help.Click
        HelpSource.HelpLinks(HelpSource.HelpEnum.Module_Overview).OpenHelpFile()
    End Sub
End Class
