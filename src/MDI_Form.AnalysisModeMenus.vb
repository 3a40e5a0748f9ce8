' Keeps the main window's analysis-mode settings and its menu and toolbar check marks in step, and
' routes several menu commands to dialogs, help files and web pages. Properties such as gscAccess
' and APS_ANS_SizingMode store a requested mode, coerce it against which modules are enabled, then
' set the matching toolbar check items. The MNU_ handlers that change a mode first call
' ClearOutputWindows, stop if the user cancels, and then assign through those properties so the
' coercion always applies. Option Compare Text makes every string comparison here
' case-insensitive, including menu item names and URL prefixes.
Option Compare Text
Partial Friend Class MDI_Form
    Inherits System.Windows.Forms.Form

    Friend Property gscAccess() As gscAccessEnum
        Get
            ' GSC is reported as ignored while the graph window is solving for a system curve or
            ' while any automated sizing is in use, whatever value is stored.
            If FORMGraph.RunningSolverForSystemCurve = True Then
                gscAccess = gscAccessEnum.gscAccessIgnore
            ElseIf IsAutomatedSizingUsedAny() = True Then
                gscAccess = gscAccessEnum.gscAccessIgnore
            Else
                gscAccess = mvarGSCAccess
            End If
        End Get
        Set(ByVal Value As gscAccessEnum)
            ' Automated sizing or a disabled GSC module stores Unavailable instead of the
            ' requested value, so the stored value reflects what is actually allowed.
            If IsAutomatedSizingUsedAny() = True Then
                mvarGSCAccess = gscAccessEnum.gscAccessUnavailable
            Else
                mvarGSCAccess = Value
            End If

            If GSCEnabled = False Then mvarGSCAccess = gscAccessEnum.gscAccessUnavailable

            ' Unavailable and Ignore set the same check marks, so the menus cannot tell them
            ' apart; only Use checks the Use item.
            Select Case mvarGSCAccess
                Case gscAccessEnum.gscAccessUnavailable
                    FORMMenus.tb_Analysis_GSC_USE.Checked = False
                    FORMMenus.tb_Analysis_GSC_Ignore.Checked = True
                Case gscAccessEnum.gscAccessUse
                    FORMMenus.tb_Analysis_GSC_USE.Checked = True
                    FORMMenus.tb_Analysis_GSC_Ignore.Checked = False
                Case gscAccessEnum.gscAccessIgnore
                    FORMMenus.tb_Analysis_GSC_USE.Checked = False
                    FORMMenus.tb_Analysis_GSC_Ignore.Checked = True
            End Select

            ' GSCManager is notified after the stored value and check marks are final, so it sees
            ' the coerced mode.
            GSCManager.SetGSCStatus()

            ' Workspace labels are redrawn here only while analysis setup is closing;
            ' MNU_AnalysisGSCAccessIndex relabels pipes and junctions itself.
            If ClosingAnalysisSetup = True Then
                UpdateWorkspaceLabels(0)
            End If
        End Set
    End Property

    Friend Property APS_ANS_SizingMode() As aps_ans_sizingmodeEnum
        Get
            ' With no graph window the mode reads as Unavailable, and while the system-curve
            ' solver runs it reads as None, overriding the stored value.
            If FORMGraph Is Nothing Then
                APS_ANS_SizingMode = aps_ans_sizingmodeEnum.aps_ans_sizingmodeUnavailable
            ElseIf FORMGraph.RunningSolverForSystemCurve = True Then
                APS_ANS_SizingMode = aps_ans_sizingmodeEnum.aps_ans_sizingmodeNone
            Else
                APS_ANS_SizingMode = mvarAPS_ANS_SizingMode
            End If
        End Get
        Set(ByVal Value As aps_ans_sizingmodeEnum)
            mvarAPS_ANS_SizingMode = Value

            ' Coercion example: if Network is requested while APS is enabled and ANS is not, the
            ' second branch stores Pipeline, so the single-pipeline item is checked instead.
            If APSEnabled = False And ANSEnabled = False Then
                mvarAPS_ANS_SizingMode = aps_ans_sizingmodeEnum.aps_ans_sizingmodeUnavailable
            ElseIf ANSEnabled = False And mvarAPS_ANS_SizingMode = aps_ans_sizingmodeEnum.aps_ans_sizingmodeNetwork Then
                mvarAPS_ANS_SizingMode = aps_ans_sizingmodeEnum.aps_ans_sizingmodePipeline
            End If

            ' Unavailable and None both check only the Not Used item; each other mode checks
            ' exactly one of the three items.
            Select Case mvarAPS_ANS_SizingMode
                Case aps_ans_sizingmodeEnum.aps_ans_sizingmodeUnavailable
                    FORMMenus.tb_Analysis_AutoSize_NotUsed.Checked = True
                    FORMMenus.tb_Analysis_AutoSize_SinglePipeline.Checked = False
                    FORMMenus.tb_Analysis_AutoSize_Network.Checked = False
                Case aps_ans_sizingmodeEnum.aps_ans_sizingmodeNone
                    FORMMenus.tb_Analysis_AutoSize_NotUsed.Checked = True
                    FORMMenus.tb_Analysis_AutoSize_SinglePipeline.Checked = False
                    FORMMenus.tb_Analysis_AutoSize_Network.Checked = False
                Case aps_ans_sizingmodeEnum.aps_ans_sizingmodePipeline
                    FORMMenus.tb_Analysis_AutoSize_NotUsed.Checked = False
                    FORMMenus.tb_Analysis_AutoSize_SinglePipeline.Checked = True
                    FORMMenus.tb_Analysis_AutoSize_Network.Checked = False
                Case aps_ans_sizingmodeEnum.aps_ans_sizingmodeNetwork
                    FORMMenus.tb_Analysis_AutoSize_NotUsed.Checked = False
                    FORMMenus.tb_Analysis_AutoSize_SinglePipeline.Checked = False
                    FORMMenus.tb_Analysis_AutoSize_Network.Checked = True
            End Select
        End Set
    End Property

    Friend Property NFPAMode() As NFPAmodeEnum
        Get
            ' The getter returns Ignore whatever the setter stored in mvarNFPAMode.
            NFPAMode = NFPAmodeEnum.NFPAmodeIgnore
        End Get
        Set(ByVal Value As NFPAmodeEnum)
            mvarNFPAMode = Value
        End Set
    End Property

    Friend Property pfaAccess() As pfaAccessEnum
        Get
            pfaAccess = pfaAccessEnum.pfaAccessUnavailable
        End Get
        Set(ByVal Value As pfaAccessEnum)
            ' A disabled PFA module overrides the stored value with Unavailable; the getter below
            ' reports Unavailable regardless.
            mvarPFAAccess = Value
            If PFAEnabled = False Then mvarPFAAccess = pfaAccessEnum.pfaAccessUnavailable
        End Set
    End Property

    Friend Property DockableMainMenu() As Boolean
        Get
            DockableMainMenu = mvarDockableMainMenu
        End Get
        Set(ByVal Value As Boolean)
            mvarDockableMainMenu = Value
            ' While MDILoadFlag is set only the stored value changes, and the main toolbar is left
            ' untouched.
            If MDILoadFlag = True Then
                Exit Property
            End If

            With FORMMenus.ts_Main
                Select Case mvarDockableMainMenu
                    Case True
                    Case False
                End Select
            End With
        End Set
    End Property

    'UPGRADE_ISSUE: Object event CMDialogOpen.HelpRequest may not fire. Click for more: 'ms-help://MS.VSCC.V90/dv_commoner/local/redirect.htm?keyword="E3E6F803-C4B9-476C-B938-BA3B7CA267B2"'
    Private Sub CMDialogOpen_HelpRequest(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMDialogOpen.HelpRequest
        HelpLinks(HelpEnum.Open_Menu).OpenHelpFile() ' Sub parametres: Optional SoughtKeyword As String = "")
    End Sub

    'UPGRADE_ISSUE: Object event CMDialogSave.HelpRequest may not fire. Click for more: 'ms-help://MS.VSCC.V90/dv_commoner/local/redirect.htm?keyword="E3E6F803-C4B9-476C-B938-BA3B7CA267B2"'
    Private Sub CMDialogSave_HelpRequest(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMDialogSave.HelpRequest
        HelpLinks(HelpEnum.Save_As).OpenHelpFile() ' Sub parametres: Optional SoughtKeyword As String = "")
    End Sub

    Friend Property QuitFlag() As Boolean
        Get
            QuitFlag = mvarQuit
        End Get
        Set(ByVal Value As Boolean)
            mvarQuit = Value
        End Set
    End Property

    ''' <summary>
    ''' As the Default property, this can be read with an index on the form itself, such as
    ''' CheckList_Status(5); Index must lie within the bounds of mvarCheckList.
    ''' </summary>
    Default Friend Property CheckList_Status(ByVal Index As Integer) As Boolean
        Get
            CheckList_Status = mvarCheckList(Index)
        End Get
        Set(ByVal Value As Boolean)
            Dim Pic As System.Drawing.Image

            ' Writes to item 1 are ignored, so that entry keeps whatever value it already had.
            If Index = 1 Then Exit Property 'Not supported as of v8

            mvarCheckList(Index) = Value
            If Value = True Then
                Pic = My.Resources.checktick
            Else
                Pic = My.Resources.checkexclamation
            End If

            ' UpdateCheckList runs after the new value is stored, so it sees the change.
            UpdateCheckList()

        End Set
    End Property

    Friend Property ModelReady() As Boolean
        Get
            ModelReady = mvarModelReady
        End Get
        Set(ByVal Value As Boolean)
            ' Assigning the current value returns at once, so the images are only swapped on a
            ' real change.
            If Value = mvarModelReady Then Exit Property

            mvarModelReady = Value
            If Value = True Then
                FORMMDIControls.rbCheckList.ImageOptions.Image = My.Resources.aft16_Button_Green_Circular
                ' In parametric mode both run buttons, this form's and FORMMenus', get the
                ' fast-forward image, marked undefined unless the parametric study is defined;
                ' otherwise only the FORMMenus button changes.
                If SolutionUtilitiesData.ParametricStudyManager.RunParametric = True Then
                    If SolutionUtilitiesData.ParametricStudyManager.IsDefined = True Then
                        Me.tb_Common_Run.Image = My.Resources.FastForwardRun
                        FORMMenus.tb_Common_Run.Image = My.Resources.FastForwardRun
                    Else
                        Me.tb_Common_Run.Image = My.Resources.FastForwardRunUndefined
                        FORMMenus.tb_Common_Run.Image = My.Resources.FastForwardRunUndefined
                    End If
                Else
                    FORMMenus.tb_Common_Run.Image = My.Resources.Run16
                End If
            Else
                FORMMDIControls.rbCheckList.ImageOptions.Image = My.Resources.aft16_Sign_Red
                If SolutionUtilitiesData.ParametricStudyManager.RunParametric = True Then
                    Me.tb_Common_Run.Image = My.Resources.FastForwardRunUndefined
                    FORMMenus.tb_Common_Run.Image = My.Resources.FastForwardRunUndefined
                Else
                    FORMMenus.tb_Common_Run.Image = My.Resources.Run16Undefined
                End If
            End If
        End Set
    End Property

    Friend Sub MNU_HelpWaterhammerAssistant()
        Dim SkipInitialDialog As Boolean = False
        Dim plain As Boolean = False

        ' The assistant is opened with its initial dialog shown and the plain flag off.
        WaterhammerAssistant(SkipInitialDialog, plain)
    End Sub

    Friend Sub MNU_DevPrintFlows()

    End Sub

    ''' <summary>
    ''' Index is compared with and assigned to the gscAccess property, so it must hold a
    ''' gscAccessEnum value.
    ''' </summary>
    Friend Sub MNU_AnalysisGSCAccessIndex(ByRef Index As Integer)
        'Force a worskspace level analysis, overriding any GSC setting (all GSC strings are cleared)

        Dim Cancel As Boolean

        ' With GSC disabled, assigning through the property stores Unavailable and updates the
        ' check marks, with no prompt to clear output.
        If GSCEnabled = False Then
            gscAccess = gscAccessEnum.gscAccessUnavailable
            Exit Sub
        End If

        ' Output is cleared only when the mode actually changes; if the user cancels, the old mode
        ' and its outputs stay as they were.
        If Index <> gscAccess Then
            Call ClearOutputWindows(False, True, True, Cancel, True)
            If Cancel = True Then Exit Sub
        End If

        ' The setter can still store Unavailable here if automated sizing is in use.
        gscAccess = Index

        If PrimaryWindowActive = PrimaryWindowEnum.WORKSPACE_WINDOW Then
            Dim i As Integer

            ' Pipe and junction arrays are walked from index 1 to their maximum index, and each
            ' label is rebuilt to show the new GSC state.
            For i = 1 To MaxPipeIndex
                With PipeObj(i)
                    Call .UpdateLabel(True)
                End With
            Next i
            For i = 1 To MaxJctIndex
                With JctObj(i)
                    Call .UpdateJctLabel(True)
                End With
            Next i
        Else
            ' When the workspace is not the active window, labels are not rebuilt; only
            ' WorkspaceChangeFlag is set.
            WorkspaceChangeFlag = True
        End If

    End Sub

    Friend Sub MNU_AnalysisPFAAccess(ByRef Index As Integer)

        Dim Cancel As Boolean

        If PFAEnabled = False Then
            pfaAccess = pfaAccessEnum.pfaAccessUnavailable
            Exit Sub
        End If

        ' Index is compared with the property getter, not with the stored mvarPFAAccess.
        If Index <> pfaAccess Then
            Call ClearOutputWindows(False, True, True, Cancel, True)
            If Cancel = True Then Exit Sub
        End If


        If pfaAccess = pfaAccessEnum.pfaAccessIgnore And Index = pfaAccessEnum.pfaAccessUse Then
            CheckList_Status(5) = False
            CheckList_Status(8) = False
        End If

        pfaAccess = Index

        If PrimaryWindowActive = PrimaryWindowEnum.WORKSPACE_WINDOW Then
        Else
            WorkspaceChangeFlag = True
        End If


    End Sub

    Friend Sub MNU_Analysis_CostCalc(ByRef CalcCosts As optlevelEnum)
        Dim Cancel As Boolean

        ' The requested level is compared with the stored cost mode, so the clear-output prompt
        ' appears only on a real change.
        If CalcCosts <> FORMMDI.mvarCostCalcMode Then
            Call ClearOutputWindows(False, True, True, Cancel, True)
            If Cancel = True Then
                ' On cancel the three cost items are re-checked to match the mode that was kept,
                ' and the assignment below is skipped.
                Select Case FORMMDI.mvarCostCalcMode
                    Case costcalcmodeEnum.costcalcDoNotCalc
                        FORMMDI.tb_Analysis_Cost_DontCalc.Checked = True
                        FORMMDI.tb_Analysis_Cost_PumpEnergy.Checked = False
                        FORMMDI.tb_Analysis_Cost_Calculate.Checked = False
                    Case costcalcmodeEnum.costcalcPumpEnergy
                        FORMMDI.tb_Analysis_Cost_DontCalc.Checked = False
                        FORMMDI.tb_Analysis_Cost_PumpEnergy.Checked = True
                        FORMMDI.tb_Analysis_Cost_Calculate.Checked = False
                    Case costcalcmodeEnum.costcalcFullCost
                        FORMMDI.tb_Analysis_Cost_DontCalc.Checked = False
                        FORMMDI.tb_Analysis_Cost_PumpEnergy.Checked = False
                        FORMMDI.tb_Analysis_Cost_Calculate.Checked = True
                End Select
                Exit Sub
            End If
        End If


        ' After the mode is stored, report parameter availability, optimization controls, report
        ' defaults and output cost units are refreshed in that order, each from the new mode.
        FORMMDI.costcalcMode = CalcCosts
        Call SetCostReportParamAvailibility(FORMMDI.costcalcMode, CostSettings.CostDataType, CostSettings.CostType(1))
        Call SetOptControlStatus()
        Call SetCostReportDefault(OutputData, -1, 0)
        Call SetOutputCostUnits(-1, 0)

    End Sub

    Friend Sub MNU_Analysis_ApsAns(ByVal SizingModeEnum As Integer)
        Dim Cancel As Boolean

        ' With neither sizing module enabled, assigning None makes the setter store Unavailable,
        ' because both enabled flags are False.
        If APSEnabled = False And ANSEnabled = False Then
            APS_ANS_SizingMode = aps_ans_sizingmodeEnum.aps_ans_sizingmodeNone
            Exit Sub
        End If

        ' The comparison uses the getter, which reads None while the system-curve solver runs, so
        ' a prompt can appear even when the stored mode is unchanged.
        If SizingModeEnum <> APS_ANS_SizingMode Then
            Call ClearOutputWindows(False, True, True, Cancel, True)
            If Cancel = True Then Exit Sub
        End If

        APS_ANS_SizingMode = SizingModeEnum

        ' Mode value 1 sets the cost level to none; every other mode sets it to cost-report-only,
        ' through MNU_Analysis_CostCalc with its own change check.
        Select Case SizingModeEnum
            Case 1
                MNU_Analysis_CostCalc(optlevelEnum.optlevelNone)
            Case Else
                MNU_Analysis_CostCalc(optlevelEnum.optlevelCostReportOnly)
        End Select

        If GSCEnabled = True Then
            ' Only mode value 1 re-enables the GSC Use item; any other mode forces GSC to Ignore
            ' and disables Use, so it cannot be chosen again until mode 1 is selected.
            Select Case SizingModeEnum
                Case 1
                    FORMMenus.tb_Analysis_GSC_USE.Enabled = True
                Case Else
                    gscAccess = gscAccessEnum.gscAccessIgnore
                    FORMMenus.tb_Analysis_GSC_Ignore.Checked = True
                    FORMMenus.tb_Analysis_GSC_USE.Enabled = False
            End Select
        End If


        ' The sizing panel is reloaded as if the workspace had regained focus, so it reflects the
        ' new mode.
        FORMSizingPanel.ReloadActiveSizingPanel(SizingConfigPanel_Form.WorkspaceSizingChangeEnum.workspaceSizingGotFocus)


    End Sub

    Friend Sub MNU_Analysis_NFPAMode(ByVal NFPAModeEnum As Integer)
        NFPAMode = NFPAModeEnum
    End Sub


    Friend Sub MNU_AnalysisTypeIndex(ByRef Index As Integer)

        Const Section As Integer = 1
        Dim Cancel As Boolean
        Dim Answer As DialogResult
        Dim Msg As String

        ' The wait cursor is reset only at the end of the normal path, not on the early exits.
        Cursor.Current = Cursors.WaitCursor

        ' Without the XTS module the analysis type is forced to steady and the requested Index is
        ' ignored.
        If XTSEnabled = False Then

            AnalysisType = analysisTypeEnum.analysisTypeSteady
            Exit Sub

        End If

        ' Any automated sizing forces steady analysis, with no prompt and without updating
        ' PreviousAnalysisType.
        If IsAutomatedSizingUsedAny() = True Then

            AnalysisType = analysisTypeEnum.analysisTypeSteady

        Else

            If Index <> AnalysisType Then

                ' When SuppressClearOutput is set no prompt is shown, Cancel stays False, and the
                ' change goes ahead.
                If SuppressClearOutput = False Then
                    Call ClearOutputWindows(False, True, True, Cancel, True)
                End If

                If Cancel = True Then
                    ' On cancel the check marks are restored from PreviousAnalysisType; both
                    ' transient types map to the single Transient item.
                    Select Case PreviousAnalysisType
                        Case analysisTypeEnum.analysisTypeSteady
                            tb_Analysis_Steady.Checked = True
                            tb_Analysis_Transient.Checked = False
                            tb_Analysis_MOCSteady.Checked = False
                        Case analysisTypeEnum.analysisTypeTransientXTS, analysisTypeEnum.analysisTypeTransientWH
                            tb_Analysis_Steady.Checked = False
                            tb_Analysis_Transient.Checked = True
                            tb_Analysis_MOCSteady.Checked = False
                        Case analysisTypeEnum.analysisTypeSteadyMOC
                            tb_Analysis_Steady.Checked = False
                            tb_Analysis_Transient.Checked = False
                            tb_Analysis_MOCSteady.Checked = True
                    End Select
                    Exit Sub
                End If

            End If

            ' PreviousAnalysisType is recorded here so that a later cancelled change can restore
            ' these check marks.
            PreviousAnalysisType = Index
            AnalysisType = Index

            ' After the type changes, connections are re-made, labels redrawn and the model
            ' definition status reset, in that order.
            AutoConnectAll(True, True)
            UpdateWorkspaceLabels(0)

            'Invaidate model definition
            SetModelDefinedStatus(0, True)

            Cursor.Current = Cursors.Default

        End If 'sizing

    End Sub

    Friend Sub MNU_AnalysisTransientControl(Optional ByVal WhichTab As String = Nothing, Optional ByVal isPFA As Boolean = False)

        ' The setup dialog opens on its simulation-duration section; neither parameter of this
        ' method is used.
        Dim TransForm As AnalysisSetup_Form = New AnalysisSetup_Form(AnalysisSetup.Section.SimulationDuration, False)

        TransForm.ShowDialog()
        ' Dispose is called explicitly because a form shown with ShowDialog is not disposed when
        ' it closes.
        TransForm.Dispose()

    End Sub

    Friend Sub MNU_FileAEXExportPump()

    End Sub

    Friend Sub MNU_FileAEXImportPump()

    End Sub


    Friend Sub MNU_OptionsAuxiliaryGraphFormatting()

        Dim FORMGraphFormat As GraphFormat_Form = New GraphFormat_Form()

        FORMGraphFormat.ShowDialog()
        FORMGraphFormat.Dispose()

    End Sub

    Friend Sub MNU_DatabaseKbaseBuild()

    End Sub

    Friend Sub MNU_DatabaseKbaseEdit()

    End Sub

    Friend Sub MNU_DatabaseKbaseRead()

    End Sub

    Friend Sub MNU_DatabaseKbaseDelete()

    End Sub

    Friend Sub MNU_DatabaseKbaseValidate()

    End Sub

    Friend Sub MNU_FileExcelImport()

        ReadExcelObjChanges()

    End Sub

    Friend Sub MNU_HelpUserGuide(ByVal UnitType As unitsystemEnum)


        Dim FileName As String
        Dim RENVEVIAManualPath As String


        ' In EXE_Mode errors are passed over, so a missing guide file does not raise a run-time
        ' error.
        If EXE_Mode Then On Error Resume Next
        If DemoType <> demotypeEnum.noDemo Then
            Exit Sub
        End If

        ' The guide file name is the application name and version plus a suffix chosen by unit
        ' system, with a separate metric guide for SI.
        Select Case UnitType
            Case unitsystemEnum.unitsystemEnglish
                FileName = AppNameVer & " Users Guide.pdf"
            Case unitsystemEnum.unitsystemSI
                FileName = AppNameVer & " Users Guide Metric.pdf"
        End Select

        'Get the current application path ensuring any late \ is trimmed off
        RENVEVIAManualPath = BuildFilePath(FileName, 1, 0)

        Call LaunchApp(RENVEVIAManualPath, 0, True, "")


    End Sub

    Friend Sub MNU_HelpWebHome()

        Dim Website As String
        Dim WebsiteClick As Boolean
        Dim DistributorLink As String
        Dim DistributorRtn As Boolean


        If EXE_Mode = True Then On Error Resume Next

        Website = "https://www.vendor.example"
        DistributorRtn = False
        DistributorLink = Get_DistributorText()
        If DistributorLink.Length > 0 Then
            DistributorRtn = True
            If Strings.Left(DistributorLink, 7) = "http://" OrElse Strings.Left(DistributorLink, 8) = "https://" Then
                ' The link is taken from the start of the distributor text up to the delimiter, so
                ' any text after it is ignored.
                Website = GetStringBeforeDelimiter(DistributorLink, 0)
            End If
        End If
        WebsiteClick = LaunchApp(Website, 1, False, "")

    End Sub

    Friend Sub MNU_HelpWebLatestRelease()

        Dim Website As String
        Dim WebsiteClick As Boolean

        If EXE_Mode = True Then On Error Resume Next

        If DemoType <> demotypeEnum.noDemo Then Exit Sub

        Website = "https://www.vendor.example/products/" & ToLowerAFT(AppName) & "/services"
        WebsiteClick = LaunchApp(Website, 1, False, "")

    End Sub


    Friend Sub MNU_HelpWebSupport()

        Dim Website As String
        Dim WebsiteClick As Boolean
        Dim Distributor As String
        Dim DistributorLink As Boolean
        Dim Pos As Integer


        If EXE_Mode = True Then On Error Resume Next


        ' The default mail target is kept unless the distributor text has a third line starting
        ' with mailto:.
        Website = "mailto:support@vendor.example"
        DistributorLink = False

        Distributor = Get_DistributorText()
        If Distributor.Length > 0 Then
            DistributorLink = True
            ' Pos is the position found for the second vbCrLf; adding 2 skips that line break. For
            ' example, with Name, vbCrLf, Phone, vbCrLf, then mailto:x, Pos lands on the m of
            ' mailto.
            Pos = GetPosOfNthCharacter(Distributor, vbCrLf, 2)
            If Pos >= 0 Then
                Pos = Pos + 2
                If Distributor.Substring(Pos, 7) = "mailto:" Then
                    Website = GetStringBeforeDelimiter(Distributor, Pos)
                End If
            End If
        End If

        WebsiteClick = LaunchApp(Website, 1, False, "")

    End Sub


    Friend Sub BandMove(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
    ''' <summary>
    ''' Walks up through nested ToolStrip parents and hides the outermost strip, the one whose
    ''' parent is Nothing or a MenuStrip.
    ''' </summary>
    Sub HideParents(ByVal ts As System.Windows.Forms.ToolStrip)
        'http://stackoverflow.com/questions/6283333/toolstripmanager-manager-visibility
        Try
            ' TypeOf on a Nothing parent gives False, so the non-short-circuit Or still works when
            ' Parent is Nothing.
            If ts.Parent Is Nothing Or TypeOf ts.Parent Is MenuStrip Then
                ts.Visible = False
                Refresh()
            ElseIf TypeOf ts.Parent Is ToolStrip Then
                HideParents(CType(ts.Parent, ToolStrip))
            End If
        Catch ex As Exception

        End Try
    End Sub


    Friend Sub MNU_AnalysisSlurry()

        If SSLEnabled = False Then Exit Sub

        ' Reaching this point with both slurry items unchecked means no option is selected, so one
        ' is checked again from the stored access mode.
        If FORMMenus.tb_Analysis_Slurry_Disable.Checked = False And FORMMenus.tb_Analysis_Slurry_Settling.Checked = False Then

            Call WriteLog()

            If mvarSlurryModulesAccess = slurrymodulesAccessEnum.slurrymodulesDisable Then
                FORMMenus.tb_Analysis_Slurry_Disable.Checked = True
            ElseIf mvarSlurryModulesAccess = slurrymodulesAccessEnum.slurrymodulesSettling Then
                FORMMenus.tb_Analysis_Slurry_Settling.Checked = True
            Else

                ' If the stored mode matches neither item, assigning Disable through the property
                ' replaces it.
                SlurryModulesAccess = slurrymodulesAccessEnum.slurrymodulesDisable

            End If

        End If
    End Sub


    Friend Sub MNU_DatabaseSolid()


    End Sub

    Friend Sub MNU_EditRenumberIncrement()

        ' Renumbering needs at least one selected pipe or junction; with none, the user is warned
        ' and nothing changes.
        If SelectedObjs.NumSelectedPipes + SelectedObjs.NumSelectedJcts = 0 Then
            Dim message As String = "No pipes or junctions are selected. Cannot renumber."
            ShowMessage(message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            Exit Sub
        End If
        ' The extra confirmation is only asked when the current scenario number is above 1.
        If ScenarioMgr.CurrentNumber > 1 Then
            If Not RenumberWarning() Then Exit Sub
        End If

        Dim DupeSpecl As DuplicateSpecial_Form = New DuplicateSpecial_Form
        DupeSpecl.ShowIncrPipeJct()
        If DupeSpecl.ShowDialog() = DialogResult.OK Then
            ' Text parameters are re-applied to both pipes and junctions only when the dialog
            ' returns OK.
            LayerApplySelectedTextParameters(objtypesEnum.objtypeBoth, -1)
        End If
    End Sub


    Friend Sub ABR_Main_MenuItemEnter(ByVal o As Object, ByVal eventArgs As System.EventArgs)
        Dim index As Integer

        ' o must be a ToolStripItem, or CType throws; items are matched by Name, which Option
        ' Compare Text compares case-insensitively.
        Dim tsi As ToolStripItem = CType(o, ToolStripItem)
        Select Case tsi.Name

            Case FORMMenus.TB_ARRANGE_ALIGN_BOTH.Name
                MenuItemFlag = index
            Case FORMMenus.TB_ARRANGE_ALIGN_JUNCTIONS.Name
                MenuItemFlag = index
            Case FORMMenus.TB_ARRANGE_ALIGN_PIPES.Name
                MenuItemFlag = index
            Case FORMMenus.tb_Help_UserGuides.Name, FORMMenus.tb_Help_UserGuides_Standard.Name, FORMMenus.tb_Help_UserGuides_Quick_Start.Name, FORMMenus.tb_Help_UserGuides_Modules.Name, FORMMenus.tb_Help_UserGuides_SlurryModules.Name, FORMMenus.tb_Help_ShowWalkThru.Name
                DocumentSelection = index
        End Select
    End Sub

    Friend Sub MNU_DatabaseInsulation()
        ' Both the global cursor and this form's cursor are set to wait before the library manager
        ' opens, and only the form cursor is restored afterwards.
        Cursor.Current = Cursors.WaitCursor
        Dim TypeDB As LibraryMgr_Form = New LibraryMgr_Form(LibraryMgr_Form.LibrarySection.Insulations)
        Me.Cursor = Cursors.WaitCursor
        TypeDB.ShowDialog()
        Me.Cursor = Cursors.Default
        ' The workspace undo state is cleared after the library dialog, but only when the
        ' workspace is the active window.
        If PrimaryWindowActive = PrimaryWindowEnum.WORKSPACE_WINDOW Then
            FORMWorkspace.UndoFlag = editEnum.EditNone
        End If
    End Sub

End Class
