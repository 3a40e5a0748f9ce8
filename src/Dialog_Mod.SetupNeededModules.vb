' Reconciles the application's global module-enabled flags with the modules a model being opened
' says it needs, before the model is used. The function first snapshots the current flags. In
' licensed mode it then works in two passes. The first pass enables needed modules, consulting
' each module's protection token state and asking the user to confirm. The second pass offers to
' switch off modules the model does not need. Any "No" answer restores the flags to the most
' recent snapshot, and the tokens for newly enabled modules are checked out at the end.
Option Strict Off
Option Explicit On

Imports System.Diagnostics.Process
Imports System.Math
Imports Microsoft.VisualBasic.FileIO
Imports System.ComponentModel

Partial Module Dialog_Mod
#Region "Check needed modules"

    Private Function SetupNeededModules( _
            ByVal GSCNeeded As Boolean, _
            ByVal XTSNeeded As Boolean, _
            ByVal SSLNeeded As Boolean, _
            ByVal APSNeeded As Boolean, _
            ByVal ANSNeeded As Boolean, _
            ByVal PFANeeded As Boolean _
            ) As Boolean

        ' Set when at least one needed module has no license available. It decides between the
        ' "data may be lost" prompt and the "safe to open" prompt, and in batch mode it makes the
        ' whole call fail.
        Dim Reactivate As Boolean

        Dim GSCOriginallyEnabled As Boolean
        Dim XTSOriginallyEnabled As Boolean
        Dim APSOriginallyEnabled As Boolean
        Dim ANSOriginallyEnabled As Boolean
        Dim SSLOriginallyEnabled As Boolean
        Dim PFAOriginallyEnabled As Boolean
        Dim OrigCursor As Cursor
        ' Msg starts as Nothing. String.IsNullOrEmpty and the comparison with vbNullString both
        ' treat that the same as an empty string, so no initialisation is needed before the first
        ' append.
        Dim Msg As String
        Dim Response As DialogResult
        Dim Ret As String
        ' A fresh form is created for each module checked out at the end and closed once its
        ' protection check returns.
        Dim CancelForm As Cancel_Form

        ' The default result is True. Only the explicit failure paths below change it.
        SetupNeededModules = True

        Reactivate = False

        ' Only when both GSC and ANS are needed does CheckANSGSCSimultaneous get a say. Note that
        ' it receives the GSC and XTS needed flags. A False from it aborts before any flag, cursor
        ' or message is touched.
        If GSCNeeded = True And ANSNeeded = True Then
            If Not CheckANSGSCSimultaneous(GSCNeeded, XTSNeeded) Then
                SetupNeededModules = False
                Exit Function
            End If
        End If

        ' Snapshot taken after the compatibility check but before either branch below changes a
        ' flag. All the rollbacks later in the function copy back from these values.
        GSCOriginallyEnabled = GSCEnabled
        XTSOriginallyEnabled = XTSEnabled
        APSOriginallyEnabled = APSEnabled
        ANSOriginallyEnabled = ANSEnabled
        SSLOriginallyEnabled = SSLEnabled
        PFAOriginallyEnabled = PFAEnabled

        ' The cursor is forced to the default arrow so the message boxes and the Cancel_Form shown
        ' below are not displayed under a wait cursor.
        OrigCursor = Cursor.Current
        Cursor.Current = Cursors.Default

        ' In a demo or viewer build the hardware key is never consulted. The GSC, XTS, APS, ANS
        ' and SSL flags are set exactly to the needed values, no prompts appear, and
        ' SetUpOutputParamObjects is not called on this path.
        If ((DemoType <> DemoTypeEnum.demoNone) Or (ViewerVersion = True)) Then
            'Demo, set flags to needed only - don't check against hasp key
            GSCEnabled = GSCNeeded
            XTSEnabled = XTSNeeded
            APSEnabled = APSNeeded
            ANSEnabled = ANSNeeded
            SSLEnabled = SSLNeeded
        Else
            'Not a demo - check flags against hasp key for other modules

            'The application was called and is now being setup to run with this model
            'The procedure is as follows:
            'The file being opened was uses modules A, B and C, and MINUS the ones that are now available is set R and the REACTIVATE flag is set to true, causing the message that offers to re-activate the modules that are available in the License Key but were deactivated by the user previously.
            'The currently available modules MINUS the file's modules is set DC.
            'The file's modules MINUS the currently available modules is set Not Available.

            If GSCNeeded And Not GSCEnabled Then
                'GSC not enabled but needed
                'File includes a GSC object but this instance has no GSC module, so, do one of the following depending on whether the GSC module or license is available:
                '- if the GSC module is available, activate it
                '- advise the user that the GSC module (and thus GSC data) will be lost

                'Check in with hasp and do other stuff that will take some time if the protection was never checked.
                If GSCTotkenState = copyproStateEnum.copyproStateUnknown Then
                    ' Only runs when the token state is still unknown. The state is read again on
                    ' the next line, so whatever this check records decides which of the three
                    ' branches follows. If the state ends up in any other value, no branch runs
                    ' and the flag stays off.
                    FindValidModuleProtection(ModuleEnum.ModuleGSC, True)
                End If

                ' NotCheckedOut is treated as "licensed but not yet taken". The flag is switched
                ' on now, and the token itself is checked out near the end of the function, after
                ' the user has agreed. A CheckedOut state enables the module silently, with no
                ' message.
                If GSCTotkenState = copyproStateEnum.copyproStateNotCheckedOut Then
                    GSCEnabled = True
                    ' Each module's paragraph is separated from the previous one by a blank line.
                    ' The test keeps the first paragraph from starting with an empty line.
                    If Not String.IsNullOrEmpty(Msg) Then
                        Msg = Msg & ControlChars.CrLf & ControlChars.CrLf
                    End If
                    Msg = Msg & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "GSC module:") & ControlChars.CrLf
                    Msg = Msg & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "The GSC module was active when this model was last saved, but the GSC module is not active now.")
                    Msg = Msg & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "If you continue, the GSC module will be automatically activated and all GSC data will be preserved.")

                ElseIf GSCTotkenState = copyproStateEnum.copyproStateNotAvailable Then
                    ' The module is needed but unlicensed. It stays off, and Reactivate switches
                    ' the final prompt to the data-loss wording.
                    Reactivate = True
                    GSCEnabled = False
                    If Not String.IsNullOrEmpty(Msg) Then
                        Msg = Msg & ControlChars.CrLf & ControlChars.CrLf
                    End If
                    Msg = Msg & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "GSC module (no license available):") & ControlChars.CrLf
                    Msg = Msg & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "The GSC module was active when this model was last saved, but no license is now available.")
                    Msg = Msg & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "If you continue opening this model and then save it, GSC data may be lost.")

                ElseIf GSCTotkenState = copyproStateEnum.copyproStateCheckedOut Then
                    'GSC OK
                    GSCEnabled = True
                End If
            End If

            ' XTS follows the same three-way decision as GSC: unknown state triggers a protection
            ' lookup, "not checked out" enables with a notice, "not available" leaves it off with
            ' a warning, and "checked out" enables silently.
            If XTSNeeded And Not XTSEnabled Then
                'XTS not enabled but needed

                'Check in with hasp and do other stuff that will take some time if the protection was never checked.
                If XTSTotkenState = copyproStateEnum.copyproStateUnknown Then
                    FindValidModuleProtection(ModuleEnum.ModuleXTS, True)
                End If

                ' For example, if XTS is needed, disabled and NotCheckedOut, XTSEnabled becomes
                ' True and the XTS paragraph is added. Reactivate stays False unless another
                ' module fails, so the user later sees the "safe to open" question.
                If XTSTotkenState = copyproStateEnum.copyproStateNotCheckedOut Then
                    'XTS needed and now available
                    XTSEnabled = True
                    If Not String.IsNullOrEmpty(Msg) Then
                        Msg = Msg & ControlChars.CrLf & ControlChars.CrLf
                    End If
                    Msg = Msg & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "XTS module:") & ControlChars.CrLf
                    Msg = Msg & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "The XTS module was active when this model was last saved, but the XTS module is not active now.")
                    Msg = Msg & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "If you continue, the XTS module will be automatically activated and all XTS data will be preserved.")

                ElseIf XTSTotkenState = copyproStateEnum.copyproStateNotAvailable Then
                    'XTS not available
                    Reactivate = True
                    ' The flag is set off explicitly even though the entry test already found it
                    ' off. That keeps the outcome of this branch obvious.
                    XTSEnabled = False
                    If Not String.IsNullOrEmpty(Msg) Then
                        Msg = Msg & ControlChars.CrLf & ControlChars.CrLf
                    End If
                    Msg = Msg & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "XTS module (no license available):") & ControlChars.CrLf
                    Msg = Msg & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "The XTS module was active when this model was last saved, but no license is now available.")
                    Msg = Msg & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "If you continue opening this model and then save it, XTS data may be lost.")

                ElseIf XTSTotkenState = copyproStateEnum.copyproStateCheckedOut Then
                    'XTS OK
                    XTSEnabled = True
                End If
            End If

            ' APS uses the same pattern; an unknown token state is resolved through
            ' FindValidModuleProtection with ModuleAPS.
            If APSNeeded And Not APSEnabled Then
                'APS not enabled but needed

                'Check in with hasp and do other stuff that will take some time if the protection was never checked.
                If APSTotkenState = copyproStateEnum.copyproStateUnknown Then
                    FindValidModuleProtection(ModuleEnum.ModuleAPS, True)
                End If

                If APSTotkenState = copyproStateEnum.copyproStateNotCheckedOut Then
                    'APS needed and now available
                    APSEnabled = True
                    If Not String.IsNullOrEmpty(Msg) Then
                        Msg = Msg & ControlChars.CrLf & ControlChars.CrLf
                    End If
                    Msg = Msg & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "APS module:") & ControlChars.CrLf
                    Msg = Msg & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "The APS module was active when this model was last saved, but the APS module is not active now.")
                    Msg = Msg & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "If you continue, the APS module will be automatically activated and all APS data will be preserved.")

                ElseIf APSTotkenState = copyproStateEnum.copyproStateNotAvailable Then
                    'APS not available
                    Reactivate = True
                    APSEnabled = False
                    If Not String.IsNullOrEmpty(Msg) Then
                        Msg = Msg & ControlChars.CrLf & ControlChars.CrLf
                    End If
                    Msg = Msg & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "APS module (no license available):") & ControlChars.CrLf
                    Msg = Msg & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "The APS module was active when this model was last saved, but no license is now available.")
                    Msg = Msg & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "If you continue opening this model and then save it, APS data may be lost.")

                ElseIf APSTotkenState = copyproStateEnum.copyproStateCheckedOut Then
                    'APS OK
                    APSEnabled = True
                End If
            End If

            If ANSNeeded And Not ANSEnabled Then
                'ANS not enabled but needed

                'Check in with hasp and do other stuff that will take some time if the protection was never checked.
                If ANSTotkenState = copyproStateEnum.copyproStateUnknown Then
                    FindValidModuleProtection(ModuleEnum.ModuleANS, True)
                End If

                If ANSTotkenState = copyproStateEnum.copyproStateNotCheckedOut Then
                    'ANS needed and now available
                    ANSEnabled = True
                    If Not String.IsNullOrEmpty(Msg) Then
                        Msg = Msg & ControlChars.CrLf & ControlChars.CrLf
                    End If
                    Msg = Msg & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "ANS module:") & ControlChars.CrLf
                    Msg = Msg & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "The ANS module was active when this model was last saved, but the ANS module is not active now.")
                    Msg = Msg & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "If you continue, the ANS module will be automatically activated and all ANS data will be preserved.")

                ElseIf ANSTotkenState = copyproStateEnum.copyproStateNotAvailable Then
                    'ANS not available
                    Reactivate = True
                    ANSEnabled = False
                    If Not String.IsNullOrEmpty(Msg) Then
                        Msg = Msg & ControlChars.CrLf & ControlChars.CrLf
                    End If
                    Msg = Msg & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "ANS module (no license available):") & ControlChars.CrLf
                    Msg = Msg & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "The ANS module was active when this model was last saved, but no license is now available.")
                    Msg = Msg & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "If you continue opening this model and then save it, ANS data may be lost.")

                ElseIf ANSTotkenState = copyproStateEnum.copyproStateCheckedOut Then
                    'ANS OK
                    ANSEnabled = True
                End If
            End If

            ' SSL uses the same pattern. Here the no-license branch is taken on the NotValid
            ' state.
            If SSLNeeded And Not SSLEnabled Then
                'SSL not enabled but needed

                'Check in with hasp and do other stuff that will take some time if the protection was never checked.
                If SSLTotkenState = copyproStateEnum.copyproStateUnknown Then
                    FindValidModuleProtection(ModuleEnum.ModuleSSL, True)
                End If

                If SSLTotkenState = copyproStateEnum.copyproStateNotCheckedOut Then
                    'SSL needed and now available
                    SSLEnabled = True
                    If Not String.IsNullOrEmpty(Msg) Then
                        Msg = Msg & ControlChars.CrLf & ControlChars.CrLf
                    End If
                    Msg = Msg & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "SSL module:") & ControlChars.CrLf
                    Msg = Msg & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "The SSL module was active when this model was last saved, but the SSL module is not active now.")
                    Msg = Msg & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "If you continue, the SSL module will be automatically activated and all SSL data will be preserved.")

                ElseIf SSLTotkenState = copyproStateEnum.copyproStateNotValid Then
                    'SSL not available
                    Reactivate = True
                    SSLEnabled = False
                    If Not String.IsNullOrEmpty(Msg) Then
                        Msg = Msg & ControlChars.CrLf & ControlChars.CrLf
                    End If
                    Msg = Msg & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "SSL module (no license available):") & ControlChars.CrLf
                    Msg = Msg & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "The SSL module was active when this model was last saved, but no license is now available.")
                    Msg = Msg & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "If you continue opening this model and then save it, SSL data may be lost.")

                ElseIf SSLTotkenState = copyproStateEnum.copyproStateCheckedOut Then
                    'SSL OK
                    SSLEnabled = True
                End If
            End If

            ' PFA uses the same pattern as SSL, with the no-license branch keyed on NotValid.
            If PFANeeded And Not PFAEnabled Then
                'PFA not enabled but needed

                'Check in with hasp and do other stuff that will take some time if the protection was never checked.
                If PFATotkenState = copyproStateEnum.copyproStateUnknown Then
                    FindValidModuleProtection(ModuleEnum.ModulePFA, True)
                End If

                If PFATotkenState = copyproStateEnum.copyproStateNotCheckedOut Then
                    'PFA needed and now available
                    PFAEnabled = True
                    If Not String.IsNullOrEmpty(Msg) Then
                        Msg = Msg & ControlChars.CrLf & ControlChars.CrLf
                    End If
                    Msg = Msg & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "PFA module:") & ControlChars.CrLf
                    Msg = Msg & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "The PFA module was active when this model was last saved, but the PFA module is not active now.")
                    Msg = Msg & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "If you continue, the PFA module will be automatically activated and all PFA data will be preserved.")

                ElseIf PFATotkenState = copyproStateEnum.copyproStateNotValid Then
                    'PFA not available
                    Reactivate = True
                    PFAEnabled = False
                    If Not String.IsNullOrEmpty(Msg) Then
                        Msg = Msg & ControlChars.CrLf & ControlChars.CrLf
                    End If
                    Msg = Msg & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "PFA module (no license available):") & ControlChars.CrLf
                    Msg = Msg & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "The PFA module was active when this model was last saved, but no license is now available.")
                    Msg = Msg & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "If you continue opening this model and then save it, PFA data may be lost.")

                ElseIf PFATotkenState = copyproStateEnum.copyproStateCheckedOut Then
                    'PFA OK
                    PFAEnabled = True
                End If
            End If

            ' A non-empty Msg means at least one needed module was either auto-enabled or found
            ' unlicensed. Silent enables through CheckedOut add no text and therefore cause no
            ' prompt. The header's lookup key is built with AFTAppName inside it, so the string
            ' looked up varies with the application name.
            If Not Msg = vbNullString Then
                Msg = LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "The following modules WERE USED in this model originally, but are NOT CURRENTLY ACTIVE in " & AFTAppName & ":" _
                     ) & ControlChars.CrLf & ControlChars.CrLf & Msg
                ' Batch mode never prompts. An unlicensed module makes the run fail with a
                ' warning. Auto-enables with no licensing problem are accepted without any message
                ' at all.
                If BatchMode Then
                    If Reactivate Then
                        ' The flags are rolled back so a failed batch run leaves the module state
                        ' exactly as it was on entry.
                        GSCEnabled = GSCOriginallyEnabled
                        XTSEnabled = XTSOriginallyEnabled
                        APSEnabled = APSOriginallyEnabled
                        ANSEnabled = ANSOriginallyEnabled
                        SSLEnabled = SSLOriginallyEnabled
                        PFAEnabled = PFAOriginallyEnabled
                        Msg = Msg & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "Could not run model.")
                        ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        SetupNeededModules = False
                        Cursor.Current = OrigCursor
                        Exit Function
                    End If
                Else
                    If Reactivate Then
                        Msg = Msg & ControlChars.CrLf & ControlChars.CrLf & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "If you continue opening this model and then save it, data may be lost.")
                        Msg = Msg & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "Are you sure you want to open this model and possibly lose data?")
                        ' Button2 makes "No" the default button, so pressing Enter on the
                        ' data-loss warning cancels the open instead of risking data.
                        Response = ShowMessage(Msg, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, , , MessageBoxDefaultButton.Button2)
                    Else
                        Msg = Msg & ControlChars.CrLf & ControlChars.CrLf & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "It is safe to open this model.")
                        Msg = Msg & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "Do you want to OPEN the model and automatically ACTIVATE the required modules?")
                        Response = ShowMessage(Msg, MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                    End If
                    ' Declining either question undoes every flag change made in the first pass
                    ' and reports failure. A "Yes" falls through with the new flags kept.
                    If Response = DialogResult.No Then
                        GSCEnabled = GSCOriginallyEnabled
                        XTSEnabled = XTSOriginallyEnabled
                        APSEnabled = APSOriginallyEnabled
                        ANSEnabled = ANSOriginallyEnabled
                        SSLEnabled = SSLOriginallyEnabled
                        PFAEnabled = PFAOriginallyEnabled
                        SetupNeededModules = False
                        Cursor.Current = OrigCursor
                        Exit Function
                    End If
                End If
            End If

            'Save current state
            GSCOriginallyEnabled = GSCEnabled
            XTSOriginallyEnabled = XTSEnabled
            APSOriginallyEnabled = APSEnabled
            ANSOriginallyEnabled = ANSEnabled
            SSLOriginallyEnabled = SSLEnabled
            PFAOriginallyEnabled = PFAEnabled

            'Now disable modules that are not needed.
            Msg = ""

            ' Second pass: any module that is enabled but not needed by the model is turned off,
            ' and its name is added as one line in Msg. For example, with APS enabled and
            ' APSNeeded False, APSEnabled becomes False and "APS module" is listed.
            If Not GSCNeeded And GSCEnabled Then
                'GSC not needed but enabled
                Msg = Msg & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "GSC module") & ControlChars.CrLf
                GSCEnabled = False
            End If

            If Not XTSNeeded And XTSEnabled Then
                'XTS not needed but enabled
                Msg = Msg & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "XTS module") & ControlChars.CrLf
                XTSEnabled = False
            End If

            If Not APSNeeded And APSEnabled Then
                'APS not needed but enabled
                Msg = Msg & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "APS module") & ControlChars.CrLf
                APSEnabled = False
            End If

            If Not ANSNeeded And ANSEnabled Then
                'ANS not needed but enabled
                Msg = Msg & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "ANS module") & ControlChars.CrLf
                ANSEnabled = False
            End If

            If Not SSLNeeded And SSLEnabled Then
                'SSL not needed but enabled
                Msg = Msg & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "SSL module") & ControlChars.CrLf
                SSLEnabled = False
            End If

            If Not PFANeeded And PFAEnabled Then
                'PFA not needed but enabled
                Msg = Msg & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "PFA module") & ControlChars.CrLf
                PFAEnabled = False
            End If

            If Not Msg = vbNullString Then
                Msg = LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "The following module(s) are active but are NOT NEEDED in " & AFTAppName & " for this model:") _
                      & ControlChars.CrLf & ControlChars.CrLf & Msg _
                      & ControlChars.CrLf & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "It is recommended that they be deactivated to avoid additional pipe and junction parameters being required to define the model and to avoid future dependency on these modules after the model is saved.") _
                      & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "The modules may be reactivated from the Options menu.") _
                      & ControlChars.CrLf & ControlChars.CrLf & LanguageObj.GetLangString(LangGroupEnum.langgroupRIGHTS_MANAGEMENT, "Do you want to DEACTIVATE these modules?")

                ' In batch mode the deactivations made above stand without asking. Interactively
                ' the user can keep the unneeded modules.
                If BatchMode = False Then
                    'Ask the user if they want to deactivate unneeded modules
                    Response = ShowMessage(Msg, MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                    If Response = DialogResult.No Then
                        ' Rolls back only to the snapshot taken after activation. Modules enabled
                        ' in the first pass therefore stay on even when the user declines
                        ' deactivation.
                        GSCEnabled = GSCOriginallyEnabled
                        XTSEnabled = XTSOriginallyEnabled
                        APSEnabled = APSOriginallyEnabled
                        ANSEnabled = ANSOriginallyEnabled
                        SSLEnabled = SSLOriginallyEnabled
                        PFAEnabled = PFAOriginallyEnabled
                    End If
                End If 'BatchMode = False
            End If

            ' Token checkout is deferred until here so that nothing is taken while the user might
            ' still say No. For GSC, XTS, APS and ANS, an enabled module whose token is
            ' NotCheckedOut is checked out while a Cancel_Form shows its startup message.
            If GSCEnabled And GSCTotkenState = copyproStateEnum.copyproStateNotCheckedOut Then
                CancelForm = New Cancel_Form
                CancelForm.ShowStartupMessage(ModuleEnum.ModuleGSC, False)
                CancelForm.Show()
                ' The form is shown non-modally before this call and closed right after it
                ' returns. Ret receives the call's string result, which this function does not
                ' read afterwards.
                CheckGSCProtection(0, Ret, True, True)
                CancelForm.Close()
            End If

            If XTSEnabled And XTSTotkenState = copyproStateEnum.copyproStateNotCheckedOut Then
                CancelForm = New Cancel_Form
                CancelForm.ShowStartupMessage(ModuleEnum.ModuleXTS, False)
                CancelForm.Show()
                CheckXTSProtection(0, Ret, True, True)
                CancelForm.Close()
            End If

            If APSEnabled And APSTotkenState = copyproStateEnum.copyproStateNotCheckedOut Then
                CancelForm = New Cancel_Form
                CancelForm.ShowStartupMessage(ModuleEnum.ModuleAPS, False)
                CancelForm.Show()
                CheckAPSProtection(0, Ret, True, True)
                CancelForm.Close()
            End If

            If ANSEnabled And ANSTotkenState = copyproStateEnum.copyproStateNotCheckedOut Then
                CancelForm = New Cancel_Form
                CancelForm.ShowStartupMessage(ModuleEnum.ModuleANS, False)
                CancelForm.Show()
                CheckANSProtection(0, Ret, True, True)
                CancelForm.Close()
            End If

            ' Runs only on the licensed path, after the final module flags are settled, so it sees
            ' the state the model will actually use.
            SetUpOutputParamObjects()
        End If

        ' Normal exit for both the demo and the licensed paths, with the result still True.
        Cursor.Current = OrigCursor

    End Function
#End Region

End Module
