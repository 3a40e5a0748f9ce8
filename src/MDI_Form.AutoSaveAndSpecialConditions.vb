' Gathers several main-window actions around model editing and background saving. The "same as
' parent" actions use slot 0 of the pipe and junction arrays as scratch storage: each selected
' object is copied there, the copy form is run against the parent's index, and the scratch is
' copied back. Auto-save and recovery-file updates run on BackgroundWorkers that share SaveStatus.
' The UI-thread completion handlers judge success only by whether SaveStatus reached Complete,
' then clear the in-progress flags. The special-condition popup is rebuilt from the current
' selection, and each button carries a SpecialConditionActionItem in UserData that the shared
' click handler reads back.
Option Compare Text
Imports System.Threading
Imports System.IO
Imports System.Numerics
Imports ArrowLib
Imports CodeBase.AFTAPI

Partial Friend Class MDI_Form
    Inherits System.Windows.Forms.Form

#Region "DB_File"
#End Region
#Region "Edit"
    ''' <summary>
    ''' Only selected pipes whose parent lookup gives a positive index are processed. Each one is
    ''' copied into PipeObj(0), the copy form works with the parent's index, and PipeObj(0) is then
    ''' copied back over the pipe. Whatever the form leaves in slot 0 is therefore what the pipe
    ''' ends up holding.
    ''' </summary>
    Private Sub AllSelectedPipesSameAsParent()

        For Each Pid As Integer In SelectedObjs.GetSelectedPipes
            ' A result of 0 or less skips the pipe, so index 0 (the scratch slot) is never used as
            ' a parent.
            Dim PipeParent As Integer = ScenarioMgr.FindParentArrayIndex(ObjTypeEnum.Pipe, PipeObj(Pid).Number)
            If PipeParent > 0 Then
                PipeObj(0) = New Pipe_Cls

                PipeObj(0).CopyMeFrom(PipeObj(Pid), 5)

                Dim FORM_Duplicate As New CopyDataFromPipeJct_Form()
                With FORM_Duplicate
                    .OtherObjTag = FromOrToEnum.toEdit
                    .OtherObjIndex = PipeParent
                    .FromEdit_SetPipeSameAsParent()
                End With

                'Recopy from temp storage to node pipe object
                PipeObj(Pid).CopyMeFrom(PipeObj(0), 5)
                ' Runs after the copy-back so the definition check sees the pipe's replaced data
                ' rather than its old values.
                PipeObj(Pid).IsPipeDefined(True, False)

                FORM_Duplicate = Nothing
                ' Slot 0 is cleared after every pipe so one pipe's data cannot carry into the next
                ' iteration or into later users of the array.
                PipeObj(0) = Nothing
            End If
        Next

    End Sub
    ''' <summary>
    ''' Junction counterpart of the pipe routine. The scratch junction in JctObj(0) is given the
    ''' selected junction's type before the copy, and the form also receives that type.
    ''' </summary>
    Private Sub AllSelectedJctsSameAsParent()

        For Each JctID As Integer In SelectedObjs.GetSelectedJcts
            Dim JctParent As Integer = ScenarioMgr.FindParentArrayIndex(ObjTypeEnum.Junction, JctObj(JctID).Number)
            If JctParent > 0 Then
                JctObj(0) = New JunctionCommon()
                ' Initialising the type before CopyMeFrom makes the scratch object the same
                ' junction type as the one whose data it receives.
                JctObj(0).InitializeJctType(JctObj(JctID).JctType)

                JctObj(0).CopyMeFrom(JctObj(JctID), 1)

                Dim FORM_Duplicate As New CopyDataFromPipeJct_Form()
                With FORM_Duplicate
                    .OtherObjTag = FromOrToEnum.toEdit
                    .OtherObjIndex = JctParent
                    ' The form is told the junction type as well as the parent index, which the
                    ' pipe version does not need.
                    .OtherJctType = JctObj(JctID).JctType
                    .FromEdit_SetJctSameAsParent()
                End With

                'Recopy from temp storage to node junction object
                JctObj(JctID).CopyMeFrom(JctObj(0), 1)
                JctObj(JctID).IsJctDefined(False, True)

                FORM_Duplicate = Nothing
                ' Clearing the scratch slot after each junction keeps slot 0 empty between uses.
                JctObj(0) = Nothing
            End If
        Next

    End Sub
#End Region
#Region "Editing"
    Private Sub tb_DeveloperAPI_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tb_DeveloperAPI.ItemClick
        ' Checked is read as the state the user just asked for. If the host fails to open, the
        ' check is undone so the button does not show an active host.
        If tb_DeveloperAPI.Checked Then

            Dim HostOpened As Boolean = HostOpen()
            If HostOpened = False Then
                'The host could not be opened
                tb_DeveloperAPI.Checked = False
            End If
        Else
            HostClose()
        End If

    End Sub
#End Region
#Region "Developer"
    Private Sub MNU_Developer_ParametricStudy_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles MNU_Developer_ParametricStudy.ItemClick

    End Sub
#End Region
#Region "View"

    Private Sub tb_Workspace_ToggleTimeSlider_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tb_Workspace_ToggleTimeSlider.ItemClick
        ' Flips the time-step slider's visibility, so repeated clicks alternate between shown and
        ' hidden.
        If FORMWorkspace.PIC_TimeStep_WS.Visible Then
            FORMWorkspace.PIC_TimeStep_WS.Visible = False
        Else
            FORMWorkspace.PIC_TimeStep_WS.Visible = True
        End If
    End Sub

    Private Sub tb_ShowAllObjs_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tb_ShowAllObjs.ItemClick

    End Sub

#End Region

    Private Sub AutoSave_BackgroundWorker_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles AutoSave_BackgroundWorker.DoWork
        Try
            ' Set before the save begins. The completion handler treats anything other than
            ' Complete as a failed save, so the save routine must move this to Complete for
            ' success to be reported.
            SaveStatus = SaveStateEnum.Started

            SaveBuildFile(0, 0, True, False, True, Nothing)

            ' ReportProgress raises ProgressChanged on the UI thread, where the status text is
            ' set. Doing it here keeps the worker thread from touching the form directly.
            AutoSave_BackgroundWorker.ReportProgress(100)

            ' Keeps the worker alive one more second, so the "Auto save completed" status stays up
            ' about that long before the completion handler replaces it with the scenario name.
            Thread.Sleep(1000)
        Catch ex As Exception
            ' The exception is swallowed here. RunWorkerCompleted still runs and reports the
            ' failure based on SaveStatus, not on the exception.
            AutoSave_BackgroundWorker.CancelAsync()
        End Try
    End Sub
    Private Sub AutoSave_BackgroundWorker_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles AutoSave_BackgroundWorker.ProgressChanged
        displayStatus("Auto save completed")
    End Sub
    Private Sub AutoSave_BackgroundWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles AutoSave_BackgroundWorker.RunWorkerCompleted
        ' Runs on the UI thread after DoWork ends, whether the save succeeded or threw.
        If SaveStatus <> SaveStateEnum.Complete Then
            ShowMessage("The auto save process was unable to run to completion. If you would like " _
                        & "to save your model at this time, please manually save before proceeding.",
                        MessageBoxButtons.OK, MessageBoxIcon.Information, Nothing, HelpSource.HelpEnum.NoHelp,
                        MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
        End If
        SaveStatus = SaveStateEnum.NotInProgress
        ' Both flags are cleared whatever the outcome, so a failed auto-save does not block the
        ' next one.
        AutoSaveObj.AutoSaveStarted = False
        AutoSaveThreadInProgress = False

        displayStatus(GetTrimmedScenarioName(ScenarioMgr.CurrentPathName, "Scenario: "))
    End Sub
    Friend Sub StartRecoveryFileTimer()
        ' The recovery timer runs only in the full, non-viewer product. In every other build it is
        ' forced off.
        If DemoType = DemoTypeEnum.noDemo And Not ViewerVersion Then
            TIM_RecoveryFile.Enabled = True
        Else
            TIM_RecoveryFile.Enabled = False
        End If
    End Sub
    Friend Sub StopRecoveryFileTimer()
        ' No else branch is needed: for other builds StartRecoveryFileTimer already left the timer
        ' disabled.
        If DemoType = DemoTypeEnum.noDemo And Not ViewerVersion Then
            TIM_RecoveryFile.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Pairs the recovery timer with the auto-save object so both background save paths start
    ''' together. StopThreadedSaveTimers stops them together.
    ''' </summary>
    Friend Sub StartThreadedSaveTimers()
        StartRecoveryFileTimer()
        AutoSaveObj.StartAutoSave()
    End Sub
    Friend Sub StopThreadedSaveTimers()
        StopRecoveryFileTimer()
        AutoSaveObj.StopAutoSave()
    End Sub
    Private Sub TIM_RecoveryFile_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TIM_RecoveryFile.Tick
        ' A tick counts only when recovery files are enabled and not paused, the project file
        ' exists, and no update is running. Skipped ticks do not advance the counter.
        If GeneralPref.RecoveryFileEnabled = True AndAlso PauseRecoveryFile = False Then
            If FileExists(ProjectPathName) And RecoveryFileUpdateInProgress = False Then
                MinutesSinceLastRecoverySave += 1
                ' The update starts when the counter reaches the preference value. With
                ' RecoveryFileMinutes = 5, the fifth counted tick resets the counter to 0 and
                ' launches the worker.
                If MinutesSinceLastRecoverySave >= GeneralPref.RecoveryFileMinutes Then
                    MinutesSinceLastRecoverySave = 0
                    ' The flag is set before RunWorkerAsync so later ticks are ignored while the
                    ' worker runs. This also avoids calling RunWorkerAsync on a busy worker, which
                    ' throws InvalidOperationException.
                    RecoveryFileUpdateInProgress = True

                    ' The output files are closed here on the UI thread, before the worker starts,
                    ' so the recovery update runs with them closed.
                    CloseMSOutputFiles()

                    TransOutFile.CloseFile(False)
                    displayStatus("Updating Recovery File...")
                    RecoveryFile_BackgroundWorker.RunWorkerAsync()
                End If
            End If
        End If
    End Sub
    Private Sub RecoveryFile_BackgroundWorker_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles RecoveryFile_BackgroundWorker.DoWork
        Try
            CreateOrUpdateRecoveryFile()

            RecoveryFile_BackgroundWorker.ReportProgress(100)

            ' As with auto-save, the pause keeps "Recovery File Updated" visible briefly before
            ' completion restores the scenario name.
            Thread.Sleep(1000)
        Catch ex As Exception
            RecoveryFile_BackgroundWorker.CancelAsync()
        End Try
    End Sub
    Private Sub RecoveryFile_BackgroundWorker_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles RecoveryFile_BackgroundWorker.ProgressChanged
        displayStatus("Recovery File Updated")
    End Sub
    Private Sub RecoveryFile_BackgroundWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles RecoveryFile_BackgroundWorker.RunWorkerCompleted
        ' Success is judged from the same SaveStatus field the auto-save path uses. The recovery
        ' update must therefore leave it at Complete, or the file is treated as partial.
        If SaveStatus <> SaveStateEnum.Complete Then
            ShowMessage("The Recovery File did not completely update and will be deleted. If you would like " _
                        & "a backup of your model at this time, please manually save to a new file before proceeding.",
                        MessageBoxButtons.OK, MessageBoxIcon.Information, FORMMDI, HelpSource.HelpEnum.NoHelp,
                        MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
            ' An incompletely updated recovery file is deleted rather than kept.
            DeleteRecoveryFile()
        End If
        ' Reset together with the in-progress flag so the next qualifying tick can start a new
        ' update.
        SaveStatus = SaveStateEnum.NotInProgress
        RecoveryFileUpdateInProgress = False

        displayStatus(GetTrimmedScenarioName(ScenarioMgr.CurrentPathName, "Scenario: "))
    End Sub
    Private Sub MNU_Tools_TooltipEditor_Click()

    End Sub
    Private Sub MNU_Tools_DeisgnNotebook_Click()
        ' Opens the design notebook modally at its Libraries section; the call blocks until the
        ' dialog closes.
        Dim FormDesignNote As New DesignNotebook_Form(DesignNotebook_Form.NotebookSection.Libraries)
        FormDesignNote.ShowDialog()
    End Sub
    Friend Sub ShowHideVisualReportWindow()
        ' The panel is always hidden, whatever its current state.
        DockLayer.DockPanel5.Visible = False
    End Sub
    Private Sub APITest_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles APITest.ItemClick
        ' Promotes one fixed scenario path through the API service. The diagram selection is then
        ' cleared and the layers reapplied so the workspace reflects the promoted scenario.
        Dim APIService As New AFTAPI.AFTAPIService

        With APIService
            .AFTAPIPromoteScenario("Base Scenario/A/Little")
        End With

        FORMWorkspace.DiagramWS.Selection.Clear()
        LayerAddOrRemoveItems(False, -1)
        ApplyPipeAndJunctionLayers()

    End Sub
    Friend Sub MNU_FileBackgroundImageSettings()
        Dim NewFORMBackImage As New BackgroundImageSettings
        NewFORMBackImage.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Rebuilds the special-conditions popup from scratch on each call. The pipe submenu comes
    ''' first, so it is link 0 when present. Junction submenus follow in order of their type text.
    ''' </summary>
    Friend Sub GenerateSpecialConditionMenuItems()
        With FORMMDI.TS_Popup_SpecialConditions
            Dim ShowPipeMenuItems As Boolean = False
            ' Old links are removed first, so submenus from an earlier selection never remain.
            .ClearLinks()

            'Only show the pipe items if pipes are selected AND the application is not BlockValve or Jet Tanker Unloading
            If SelectedObjs.NumSelectedPipes > 0 AndAlso GetAppNumber("") <> ApplicationEnum.BlockValve _
                                                    AndAlso GetAppNumber("") <> ApplicationEnum.JetTankerUnloading Then
                ShowPipeMenuItems = True
            End If
            If ShowPipeMenuItems Then
                'Add the Pipe Options
                AddPipeMenuToSpecCondPopup(FORMMDI.TS_Popup_SpecialConditions)
            End If

            'Search through selected junctions to determine which types have special condition options
            Dim JctTypeAlreadyAdded As HashSet(Of Tuple(Of JunctionTypeEnum, String)) = New HashSet(Of Tuple(Of JunctionTypeEnum, String))
            ' The HashSet removes repeated junction types, because Tuple compares by value. For
            ' example, three selected valves and one pump produce two entries and at most two
            ' submenus.
            For Each JctID As Integer In SelectedObjs.GetSelectedJcts()
                JctTypeAlreadyAdded.Add(New Tuple(Of JunctionTypeEnum, String)(
                          JctObj(JctID).JctType, ComponentData.JunctionTypeText(JctObj(JctID).JctType)))
            Next
            'Sorting by text string.  The options load alphabetically, not by TypeEnum order or dependent on code.
            For Each JunctionTypetoSearch As Tuple(Of JunctionTypeEnum, String) In JctTypeAlreadyAdded.OrderBy(Function(x) x.Item2)
                AddJctMenuToSpecCondPopup(JunctionTypetoSearch.Item1, FORMMDI.TS_Popup_SpecialConditions)
            Next

            'Add a group if adding both pipes and junctions menus
            If ShowPipeMenuItems AndAlso .ItemLinks.Count > 1 Then
                .ItemLinks(1).BeginGroup = True
            End If
            'Enable the special conditions button only if there are any special condition options to select
            FORMMDI.TB_Button_SpecialConditions.Enabled = (.ItemLinks.Count > 0)
        End With
    End Sub
    ''' <summary>
    ''' The option list comes from a freshly constructed pipe, not from the selected pipes. Every
    ''' selection therefore gets the options of a default pipe.
    ''' </summary>
    Private Sub AddPipeMenuToSpecCondPopup(Popup As DevExpress.XtraBars.PopupMenu)
        'Instantiate a new pipe to initialize the options in a new pipe
        Dim pipetoinitialize As New Pipe_Cls
        Dim SpecCondOptionCollection As Dictionary(Of GlobalDeclarations.SpecCondEnum, String) = pipetoinitialize.SpecialConditionOptions

        'Using a submenu entity, so there is no button functionality (default subitem has Popup button)
        Dim PipeSubmenu As New AFTBarSubItem
        With PipeSubmenu
            .Text = GlobalDeclarations.LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pipes", "", "", "", "", "", "")
        End With
        PipeSubmenu.ImageOptions.Image = My.Resources.ocPipeOutput
        Popup.ItemLinks.Add(PipeSubmenu)

        'Subitems for each pipe special condition
        For Each PipeSpecCond As KeyValuePair(Of SpecCondEnum, String) In SpecCondOptionCollection
            ' The dictionary's text value is used as the lookup key for the translated menu
            ' caption.
            AddPipeSpecCondBtnToSubMenu(PipeSubmenu, PipeSpecCond.Key, LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, PipeSpecCond.Value, "", "", "", "", "", ""))
        Next
    End Sub
    ''' <summary>
    ''' Builds one submenu for a junction type from a throwaway junction initialised to that type.
    ''' It returns without adding anything when the type offers no special conditions.
    ''' </summary>
    Private Sub AddJctMenuToSpecCondPopup(JctType As GlobalDeclarations.JunctionTypeEnum, Popup As DevExpress.XtraBars.PopupMenu)
        Try
            ' This local JctObj hides the form-level JctObj array. Inside this method the name
            ' refers only to the temporary junction.
            Dim JctObj As New JunctionCommon
            JctObj.InitializeJctType(JctType)
            'Get special condition options for junction type
            Dim SpecCondOptionCollection As Dictionary(Of GlobalDeclarations.SpecCondEnum, String) = JctObj.SpecialConditionOptions
            If SpecCondOptionCollection.Count = 0 Then
                Exit Sub
            End If

            'Using a submenu entity, so there is no button functionality (default subitem has Popup button)
            Dim JunctionSubmenu As New AFTBarSubItem
            With JunctionSubmenu
                .Text = GlobalDeclarations.LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_TYPE, ComponentData.JunctionTypeText(JctType), "", "", "", "", "", "")
            End With
            ' The icon uses the toolbox's user defaults for icon, rotation and colour, then is
            ' resized to 16×16 to fit a menu item.
            JunctionSubmenu.ImageOptions.Image = ResizeImage(Junction_Mod.GetJunctionIcon(JctType, ComponentData.ToolboxData(JctType).UserDefaultIcon,
                                                                  ComponentData.ToolboxData(JctType).UserDefaultRotation, ComponentData.ToolboxData(JctType).UserDefaultColor, False), 16, 16)
            Popup.ItemLinks.Add(JunctionSubmenu)

            'Subitems for each special condition
            For Each SCPair As KeyValuePair(Of GlobalDeclarations.SpecCondEnum, String) In SpecCondOptionCollection
                AddJctSpecCondBtnToSubMenu(JunctionSubmenu, JctType, SCPair.Key, LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, SCPair.Value, "", "", "", "", "", ""))
            Next
        Catch ex As MissingMemberException
            ' Fires only in debug builds. Any other exception is silently ignored, and that
            ' junction type simply contributes nothing further to the popup.
            Debug.Assert(False, "Junction Class missing SpecialConditionOptions?")
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Packs everything the click handler needs into a SpecialConditionActionItem stored in the
    ''' button's UserData. One shared handler then serves every junction option.
    ''' </summary>
    Private Sub AddJctSpecCondBtnToSubMenu(BarSubItem As AFTBarSubItem, JctType As JunctionTypeEnum, SpecialCondition As SpecCondEnum, SpecialConditionText As String)

        Dim ActionParameters As SpecialConditionActionItem = Nothing
        ActionParameters.IsPipe = False
        ActionParameters.JctType = JctType
        ActionParameters.SpecialCondition = SpecialCondition
        ActionParameters.SpecialConditionText = SpecialConditionText

        Dim SCSubItem As New AFTBarButtonItem
        SCSubItem.Text = ActionParameters.SpecialConditionText
        SCSubItem.UserData = ActionParameters

        AddHandler SCSubItem.ItemClick, AddressOf SpecialConditionItemClicked
        BarSubItem.CommandLinks.Add(SCSubItem)

    End Sub
    Private Sub AddPipeSpecCondBtnToSubMenu(BarSubItem As AFTBarSubItem, SpecialCondition As SpecCondEnum, SpecialConditionText As String)

        Dim ActionParameters As SpecialConditionActionItem = Nothing
        ActionParameters.IsPipe = True
        ' JctType is left unset for pipe actions. The click handler tests IsPipe first and never
        ' reads JctType for pipes.
        ActionParameters.JctType = Nothing
        ActionParameters.SpecialCondition = SpecialCondition
        ActionParameters.SpecialConditionText = SpecialConditionText

        Dim SCSubItem As New AFTBarButtonItem()
        SCSubItem.Text = ActionParameters.SpecialConditionText
        SCSubItem.UserData = ActionParameters

        AddHandler SCSubItem.ItemClick, AddressOf SpecialConditionItemClicked
        BarSubItem.CommandLinks.Add(SCSubItem)

    End Sub
    ''' <summary>
    ''' The first pass checks whether any targeted object actually differs from the chosen
    ''' condition. Only then does it ask the user and clear output. If everything already matches,
    ''' nothing happens at all.
    ''' </summary>
    Private Sub SpecialConditionItemClicked(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        'Set the Special condition to the selected button
        Dim Btn As AFTBarButtonItem = CType(e.Item, AFTBarButtonItem)
        Dim SCAction As SpecialConditionActionItem = CType(Btn.UserData, SpecialConditionActionItem)

        Dim ActionRequired As Boolean = False
        If SCAction.IsPipe Then
            For Each pipeid In SelectedObjs.GetSelectedPipes
                If PipeObj(pipeid).SpecialCondition <> SCAction.SpecialCondition Then
                    ActionRequired = True
                    Exit For
                End If
            Next
        Else
            For Each jctid In SelectedObjs.GetSelectedJcts
                ' Only junctions of the button's type are targeted. With two valves and a pump
                ' selected, a valve option changes only the two valves.
                If JctObj(jctid).JctType = SCAction.JctType Then
                    If JctObj(jctid).SpecialCondition <> SCAction.SpecialCondition Then
                        ActionRequired = True
                        Exit For
                    End If
                End If
            Next
        End If
        ' AndAlso ensures the cancel prompt appears only when a change is needed. A False result
        ' means the user chose to continue.
        If ActionRequired AndAlso UserCancelCheck(False, False) = False Then
            ClearOutputWindows(False, True, False, False, False)
            If SCAction.IsPipe Then
                For Each PipeID As Integer In SelectedObjs.GetSelectedPipes
                    ' All selected pipes are set, including any that already held this condition.
                    PipeObj(PipeID).SpecialCondition = SCAction.SpecialCondition
                    PipeObj(PipeID).UpdateLabel(True)
                    PipeObj(PipeID).GoPipe.InvalidateViews()
                Next
            Else
                For Each jctid In SelectedObjs.GetSelectedJcts
                    If JctObj(jctid).JctType = SCAction.JctType Then
                        JctObj(jctid).SpecialCondition = SCAction.SpecialCondition
                        JctObj(jctid).UpdateJctLabel(True)
                        JctObj(jctid).GoJunction.InvalidateViews()
                    End If
                Next
            End If

            ' The model is flagged as changed before the scenario comparison layer is reapplied,
            ' so the layer reflects the new conditions.
            ComponentData.ModelChangeEffect(0, False, False)
            ApplyScenarioComparisonLayer()
        End If


    End Sub
    Private Sub TB_Button_SpecialConditions_ItemClick()
        SpecialConditionButtonClicked()
    End Sub
    ''' <summary>
    ''' The target condition is NONE if any selected pipe or junction is SPECIAL_BLOCKED, otherwise
    ''' BLOCKED. For example, one blocked pipe among three selected objects turns every eligible
    ''' object back to NONE. Unlike the menu items, the cancel prompt always appears here.
    ''' </summary>
    Private Sub SpecialConditionButtonClicked()
        'This actuates the default special condition behavior 
        ' ** if any object is "isolated" then set all to none
        ' ** if no objects are "isolated" then set all to isolated

        'The button has a default behavior because usually only one of the options is selected and this action saves 3-5 clicks.
        '   If most users make other selections, this button should be disabled and only shown as a popup menu.


        If UserCancelCheck(False, False) Then Exit Sub
        ClearOutputWindows(False, True, False, False, False)

        Dim ActionIsToBeSetToBlocked As Boolean = False
        For Each PipeID As Integer In SelectedObjs.GetSelectedPipes
            ' This check ignores the application type, so a blocked pipe still chooses NONE even
            ' in applications where pipes are not changed below.
            If PipeObj(PipeID).SpecialCondition = SpecCondEnum.SPECIAL_BLOCKED Then   '#Isolated
                ActionIsToBeSetToBlocked = True
                Exit For
            End If
        Next

        For Each JctID As Integer In SelectedObjs.GetSelectedJcts
            If JctObj(JctID).SpecialCondition = SpecCondEnum.SPECIAL_BLOCKED Then   '#Isolated
                ActionIsToBeSetToBlocked = True
                Exit For
            End If
        Next
        Dim ActionToTake As SpecCondEnum = If(ActionIsToBeSetToBlocked, SpecCondEnum.SPECIAL_NONE, SpecCondEnum.SPECIAL_BLOCKED)

        For Each PipeID As Integer In SelectedObjs.GetSelectedPipes
            ' Pipes are left untouched for the BlockValve and JetTankerUnloading applications, the
            ' same rule that hides the pipe submenu.
            If GetAppNumber("") <> ApplicationEnum.BlockValve AndAlso GetAppNumber("") <> ApplicationEnum.JetTankerUnloading Then

                PipeObj(PipeID).SpecialCondition = ActionToTake
                PipeObj(PipeID).UpdateLabel(True)
                PipeObj(PipeID).GoPipe.InvalidateViews()
            End If
        Next

        For Each JctID As Integer In SelectedObjs.GetSelectedJcts
            'Only update if the option is available.  (e.g., JetTanker will only have isolated as an option)
            If JctObj(JctID).SpecialConditionOptions.ContainsKey(SpecCondEnum.SPECIAL_CLOSED) AndAlso
                JctObj(JctID).SpecialConditionOptions.ContainsKey(SpecCondEnum.SPECIAL_NONE) AndAlso
                    (JctObj(JctID).SpecialCondition = SpecCondEnum.SPECIAL_NONE OrElse JctObj(JctID).SpecialCondition = SpecCondEnum.SPECIAL_BLOCKED) Then

                JctObj(JctID).SpecialCondition = ActionToTake
                JctObj(JctID).UpdateJctLabel(True)
                JctObj(JctID).GoJunction.InvalidateViews()
            End If
        Next

        'Recalculate the Compatible status, because the special condition may have been set AFTER the junction was defined.
        ComponentData.AutoDefineAll()

        ComponentData.ModelChangeEffect(0, False, False)
    End Sub
    ''' <summary>
    ''' Shows the password dialog until a password is accepted. Cancel, or OK with an empty
    ''' password, leaves without changing anything.
    ''' </summary>
    Private Sub AddPassword()
        Dim FormPW As New Password_Form
        FormPW.Format_AddPassword()
        Dim iResult As DialogResult = FormPW.ShowDialog()
        If iResult = DialogResult.OK Then
            If FormPW.TXT_Password.Text = "" Then
                Exit Sub
            End If
            ' The loop ends only when AddPassword succeeds (Exit While) or the user cancels or
            ' submits an empty password (Exit Sub).
            While (True)  'Pw Not Accepted
                If ComponentData.Lock.AddPassword(FormPW.TXT_Password.Text, FormPW.CHK_AllowREADONLY.Checked) = True Then
                    Exit While
                Else
                    MsgBox("Password Not Added, Try Again")
                End If
                ' The same dialog instance is shown again, so the user sees their previous entry
                ' after a rejection.
                iResult = FormPW.ShowDialog()
                If iResult = DialogResult.OK Then
                    If FormPW.TXT_Password.Text = "" Then
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            End While
            ' Reached only after a successful add. The model is marked unsaved with output erasure
            ' required, so the password is kept only once the user saves.
            ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired
            MsgBox("Password Added")
        End If
    End Sub
End Class
