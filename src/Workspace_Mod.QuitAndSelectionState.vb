' Handles application shutdown and keeps three views of the selection in step: each pipe, junction
' and annotation's Selected flag, the SelectedObjs lists, and the diagram's Selection collection.
' Quit settles unsaved changes first and may hand back Cancel_Op = True to stop the exit.
' Otherwise it saves settings, logs the user out, closes the graph windows, clears app objects and
' removes the project's lock file. SetSelectedArrays rebuilds SelectedObjs from the flags, and
' SetSelectedArraysForDiagram rebuilds the diagram selection from the same flags.
' SetMenuAndToolbar and SetSpclCondMenu then match the lock and special-condition toolbar state to
' what is selected.
Option Strict Off
Option Explicit On
Imports CodeBase.ComponentData
Imports CodeArrow.CAData
Imports Utilities

Partial Module Workspace_Mod

    ''' <summary>
    ''' Cancel_Op is the result the caller sees: it is set True on every early exit that should stop
    ''' the shutdown. Those exits are Cancel at the save prompt, a cancelled save dialog, a cancel
    ''' from UserCancelCheck, and a save already in progress.
    ''' </summary>
    Friend Sub Quit(ByRef Cancel_Op As Boolean, Optional ByRef CheckIsAtStartup As Boolean = False)
        Dim msg As String
        Dim response As System.Windows.Forms.DialogResult

        ' In EXE_Mode, runtime errors are skipped so that one failing step cannot stop the rest of
        ' the shutdown.
        If EXE_Mode Then
            On Error Resume Next
        End If

        If Not FORMGraph Is Nothing Then
            'Make sure graph form is not still being populated with data
            FORMGraph.AnimationMode = AnimationModeEnum.AnimationModeStop
        End If

        ' The Viewer cannot save, so it only warns about unsaved changes. Cancel_Op is left
        ' untouched and the shutdown goes on.
        If (ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput Or ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired) And ViewerVersion Then
            Cursor.Current = Cursors.Default
            msg = "The model file has been changed but it cannot be saved using the Viewer."
            ShowMessage(msg, CInt(MsgBoxStyle.OkOnly), CInt(MsgBoxStyle.Exclamation), Nothing, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
        ElseIf DemoType = 4 Then
            'This is the LIVE demo. Do nothing here
        ElseIf ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput Or ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired Then

            ' With Option Strict Off, CInt of the comparison gives -1 or 0, and And then works
            ' bitwise with the Boolean. For example, output present and erase required gives -1
            ' And -1 = -1, which is true; no output gives 0, which is false.
            If OutputData.IsThereOutput And CInt(ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired) Then
                msg = "Save changes to '" & ProjectName & "'?" & vbCrLf & vbCrLf & "If the model is not saved the output will be erased."
            Else
                msg = "Save changes to '" & ProjectName & "'?"
            End If

            response = ShowMessage(msg, CInt(MsgBoxStyle.YesNoCancel), CInt(MsgBoxStyle.Exclamation), Nothing, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
            If response = DialogResult.Cancel Then
                Cancel_Op = True
                Exit Sub
            Else
                If response = DialogResult.Yes Then
                    ' Cancel_Op is reset first so a True passed in by the caller is not mistaken
                    ' for a cancelled save. SaveProjectDialog may set it True through ByRef.
                    Cancel_Op = False
                    SaveProjectDialog(Cancel_Op, False)
                    If Cancel_Op = CBool(True) Then
                        Exit Sub
                    End If
                Else
                    'If user chooses not to save and existing output will be deleted,
                    'make sure to cancel any Model Run prior to deleting the output files.
                    If OutputData.IsThereOutput And CInt(ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired) Then
                        Dim SaveBothGraphData As Boolean = False
                        ' A True result here aborts the quit before any output file is deleted.
                        If Graphics.UserCancelCheck(SaveBothGraphData, False) Then
                            Cancel_Op = True
                            Exit Sub
                        End If
                        'Delete the output files from disk
                        ScenarioMgr.ActiveScenario.ScenarioDataSavedFlag = False 'reset the output state for the scenario
                        ScenarioMgr.DeleteAllUnSavedOutFiles()
                    End If
                End If
            End If

        ElseIf SaveStatus >= SaveStatusEnum.Writing Then

            ' This branch is reached only when none of the unsaved-change branches above applied.
            msg = "A save operation is currently in progress. Please wait for it to complete before exiting the application."
            ShowMessage(msg, CInt(MsgBoxStyle.OkOnly), CInt(MsgBoxStyle.Exclamation), Nothing, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
            Cancel_Op = True
            Exit Sub

        End If

        'Set hourglass cursor
        Cursor.Current = Cursors.WaitCursor

        ' The INI update and the backups of the INI and user-data files are skipped during a
        ' startup check and in the Viewer.
        If Not CheckIsAtStartup And ViewerVersion = False Then
            'Update INI file
            Update_INI_Data()

            'Backup INI files before entering a new version
            BackupFile(FilePathObj.pathtypeEnum.pathtypeINIFile)
            BackupFile(FilePathObj.pathtypeEnum.pathtypeUserData)
        End If

        ' The app and Chempak log entries are removed whenever LogUsersToFile is set. Each module
        ' entry after them is removed only if that module's token state is checked out.
        If Not ViewerVersion Then
            'Log user out
            If LogUsersToFile Then UserLog.RemoveCurrentUser(logfileTypeEnum.logfileApp)
            If LogUsersToFile Then UserLog.RemoveCurrentUser(logfileTypeEnum.logfileChempak)

            If GSCTotkenState = copyproStateEnum.copyproStateCheckedOut And LogUsersToFile Then UserLog.RemoveCurrentUser(logfileTypeEnum.logfileGSC)
            If XTSTotkenState = copyproStateEnum.copyproStateCheckedOut And LogUsersToFile Then UserLog.RemoveCurrentUser(logfileTypeEnum.logfileXTS)
            If APSTotkenState = copyproStateEnum.copyproStateCheckedOut And LogUsersToFile Then UserLog.RemoveCurrentUser(logfileTypeEnum.logfileAPS)
            If ANSTotkenState = copyproStateEnum.copyproStateCheckedOut And LogUsersToFile Then UserLog.RemoveCurrentUser(logfileTypeEnum.logfileANS)
            If SSLTotkenState = copyproStateEnum.copyproStateCheckedOut And LogUsersToFile Then UserLog.RemoveCurrentUser(logfileTypeEnum.logfileSSL)
            If PFATotkenState = copyproStateEnum.copyproStateCheckedOut And LogUsersToFile Then UserLog.RemoveCurrentUser(logfileTypeEnum.logfilePFA)
        End If ''non viewer

        'Temporarily close Graph List and update window
        If Not FORMMDI Is Nothing Then
            ' The recovery-file timer is stopped here, ahead of the recovery-file deletion below.
            FORMMDI.GraphList.Close()
            FORMGraphData.Close()
            FORMGraphFormatting.Close()
            FORMMDI.StopRecoveryFileTimer()
        End If

        'Delete the recovery file from the disk
        'But only if the flag shows it is a Normal shutdown and therefore okay to delete.
        DeleteRecoveryFile()

        'Wrapup properly
        ClearAppObjects()

        'Remove the locked file
        Dim NewPath As String
        ' The lock file's path is derived from ProjectPathName.
        NewPath = ProjectPathNameLocked(ProjectPathName)
        If IO.File.Exists(NewPath) Then
            'We now allow simultaneous multiple users
            'The Lock File does not mean anything but is kept
            'in case needed in the future for metafile database check-in-check-out
            IO.File.SetAttributes(NewPath, IO.FileAttributes.Normal)
            ' The attributes are set to Normal first because a read-only attribute would make the
            ' delete fail.
            Kill(NewPath)
        End If

    End Sub

    Friend Function IsSettlingSlurryMode() As Boolean
        ' Always returns False.
        Return False
    End Function

    ''' <summary>
    ''' Reverses every selected pipe and then refreshes the junctions at both ends of each one.
    ''' FromUndo = True is used when an undo replays the change, so no new undo action is recorded.
    ''' </summary>
    Public Sub ReverseFlow(Optional ByVal FromUndo As Boolean = False)

        If EXE_Mode Then
            On Error Resume Next
        End If

        ' Returns at once when no pipes are selected, so no model status or undo entry is touched.
        If (SelectedObjs.NumSelectedPipes = 0) Then Exit Sub

        Dim i As Integer
        Dim p As Integer
        Dim spJct As Integer
        Dim epJct As Integer
        ' All pipes are reversed in a first pass. If a junction joins two selected pipes, its
        ' update in the second pass then runs after both have been reversed.
        For i = 1 To SelectedObjs.NumSelectedPipes
            p = SelectedObjs.GetSelectedPipe(i)
            Call PipeObj(p).ReverseFlow()
        Next i

        For i = 1 To SelectedObjs.NumSelectedPipes
            p = SelectedObjs.GetSelectedPipe(i)
            ' Junction indexes may be stored negative, so Abs is taken. A value of 0 means that
            ' end has no junction and is skipped.
            spJct = Math.Abs(PipeObj(p).UpstreamJctIndex)
            epJct = Math.Abs(PipeObj(p).DownstreamJctIndex)
            If spJct > 0 Then
                Call JctObj(spJct).UpdatePipeAreaForLoss(diaChangeEnum.diaInput)
            End If
            If epJct > 0 Then
                Call JctObj(epJct).UpdatePipeAreaForLoss(diaChangeEnum.diaInput)
            End If
        Next i

        FORMWorkspace.UndoFlag = editEnum.EditNone

        If FORMMenus.tb_View_ShowObjectStatus.Pressed Then
            Call AutoConnectAll(True, False)
        End If
        Call ModelChangeEffect(-1, False, False)

        Call SetModelStatus(0, False, True)

        ' Pipe handles are shown only when exactly one pipe is selected and no junction or
        ' annotation is.
        If (SelectedObjs.NumSelectedPipes = 1 And SelectedObjs.NumSelectedJcts = 0) _
            And SelectedObjs.NumSelectedAnnotations = 0 Then
            Call ShowPipeHandles(SelectedObjs.GetSelectedPipe(1))
        End If

        ' Recording is skipped when called from undo; otherwise the replayed reversal would be
        ' pushed as a new action.
        If Not FromUndo Then
            UndoRedoManager.AddAction_ReverseFlow(SelectedObjs.GetSelectedPipeTags, UndoRedoMgr.ActionSetTypeEnum.actionSetReverseFlow)
            UndoRedoManager.FinalizeUndoSet(False)
        End If
        ApplyPipeAndJunctionLayers()
    End Sub

    ''' <summary>
    ''' Selects one object by a signed index: positive means junction, negative means pipe, and 0
    ''' selects nothing. SetTemporaryOnly = True keeps the existing selection instead of clearing it
    ''' first.
    ''' </summary>
    Friend Sub SelectObjectGraphics(ByVal Index As Integer, Optional ByRef SetTemporaryOnly As Boolean = False)

        If EXE_Mode Then
            On Error Resume Next
        End If

        ' The lock state is read before NoItemsSelected and SetMenuAndToolbar run, because
        ' SetMenuAndToolbar with ResetFlag True sets it to 0 for an unlocked object. If it was 1,
        ' it is set back to 1 at the end. IsLocked holds CInt(True), which is -1, or 0.
        Dim IsLocked As Integer = 0
        If PrimaryWindowTools.GetLockState = 1 Then
            IsLocked = CInt(True)
        End If

        If Not SetTemporaryOnly Then
            ' This line only runs when SetTemporaryOnly is False, so the argument is always False
            ' here.
            NoItemsSelected(SetTemporaryOnly)
        End If

        If Index > 0 Then
            '** Make sure that nothing else is selected (in the Arrow program itself)
            SelectedObjs.ClearSelectedJcts()
            SelectedObjs.AddSelectedJct(Index)
            JctObj(Index).Selected = True
            Call SetMenuAndToolbar(objtypesEnum.objtypeJct, Index, CInt(True))

            'Select it in the window itself as well
            FORMWorkspace.DiagramWS.Selection.Clear()
            FORMWorkspace.DiagramWS.Selection.Add(JctObj(Index).GoJunction.Image)

        ElseIf Index < 0 Then

            ' This call takes the absolute value before Index itself is made positive on the next
            ' line. A pipe index of -7, for example, refers to pipe 7.
            Call SetMenuAndToolbar(objtypesEnum.objtypePipe, System.Math.Abs(Index), CInt(True))


            Index = System.Math.Abs(Index)

            SelectedObjs.ClearSelectedPipes()
            SelectedObjs.AddSelectedPipe(Index)
            PipeObj(Index).Selected = True

            Call ShowPipeHandles(Index)

            'Select it in the window itself
            FORMWorkspace.DiagramWS.Selection.Clear()
            FORMWorkspace.DiagramWS.Selection.Add(PipeObj(Index).GoPipe)

        End If

        If IsLocked = CInt(True) Then
            PrimaryWindowTools.SetLockState(1)
        End If
    End Sub

    ''' <summary>
    ''' Replaces the diagram selection with the given junctions and pipes. It does not change the
    ''' objects' Selected flags, and SetSelectedArrays below rebuilds SelectedObjs from those flags.
    ''' </summary>
    Friend Sub SelectObjectGraphics(ByVal Pipes As List(Of Integer),
                                    ByVal Jcts As List(Of Integer))

        ' An exception here is swallowed and skips any remaining adds and the lock restore.
        ' SetSelectedArrays still runs afterwards.
        Try
            Dim IsLocked As Integer = 0
            If PrimaryWindowTools.GetLockState = 1 Then IsLocked = CInt(True)
            FORMWorkspace.DiagramWS.Selection.Clear()
            Dim i As Integer
            Dim index As Integer
            For i = 0 To Jcts.Count - 1
                index = Jcts(i)
                FORMWorkspace.DiagramWS.Selection.Add(JctObj(index).GoJunction.Image)
            Next i
            For i = 0 To Pipes.Count - 1
                index = Math.Abs(Pipes(i))  'This may be negative (flow thru value)
                FORMWorkspace.DiagramWS.Selection.Add(PipeObj(index).GoPipe)
            Next
            If IsLocked = CInt(True) Then
                PrimaryWindowTools.SetLockState(1)
            End If
        Catch ex As Exception

        End Try

        Call SetSelectedArrays()

    End Sub

    ''' <summary>
    ''' Unchecks the annotation and pipe drawing tools and puts the workspace back into no-drawing
    ''' mode.
    ''' </summary>
    Friend Sub SetDrawToolsToUp()

        With FORMWorkspace
            .ToolboxAnnotation.Checked = False
            .ToolboxPipe.Checked = False
            .setWorkspaceMode(workspaceModeEnum.workspaceModeNone)
        End With

    End Sub
    ''' <summary>
    ''' Updates the lock toolbar state and the special-condition menu for one object. When ResetFlag
    ''' is nonzero, an unlocked object, or one with no special condition, turns that state off. When
    ''' ResetFlag is 0, an earlier On is left as it is, so over several calls any locked object
    ''' keeps the lock shown.
    ''' </summary>
    Friend Sub SetMenuAndToolbar(ByRef ObjectType As objtypesEnum, ByRef ObjectIndex As Integer, ByRef ResetFlag As Integer)

        ' Index 0 means no object, so lock and special-condition are both turned off whatever
        ' ResetFlag is.
        If ObjectIndex = 0 Then
            PrimaryWindowTools.SetLockState(0)
            SetSpclCondMenu(False)
        ElseIf ObjectType = objtypesEnum.objtypeJct Then
            If JctObj(ObjectIndex).Locked Then
                PrimaryWindowTools.SetLockState(1)
            ElseIf ResetFlag <> CInt(False) Then
                PrimaryWindowTools.SetLockState(0)
            End If
            If JctObj(ObjectIndex).SpecialCondition > 0 Then
                SetSpclCondMenu(True)
            ElseIf ResetFlag <> CInt(False) Then
                SetSpclCondMenu(False)
            End If
        ElseIf ObjectType = objtypesEnum.objtypePipe Then
            Dim p As Integer
            ' Pipe indexes may arrive negative, as in SelectObjectGraphics, so Abs is taken.
            p = System.Math.Abs(ObjectIndex)
            If PipeObj(p).Locked Then
                PrimaryWindowTools.SetLockState(1)
            ElseIf ResetFlag <> CInt(False) Then
                PrimaryWindowTools.SetLockState(0)
            End If
            If PipeObj(p).SpecialCondition > 0 Then
                SetSpclCondMenu(True)
            ElseIf ResetFlag <> CInt(False) Then
                SetSpclCondMenu(False)
            End If

        ElseIf ObjectType = objtypesEnum.objtypeAnnotation Then
            ' Annotations affect only the lock state, never the special-condition menu.
            If AnnotationMgr(ObjectIndex).Locked Then
                PrimaryWindowTools.SetLockState(1)
            ElseIf ResetFlag <> CInt(False) Then
                PrimaryWindowTools.SetLockState(0)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds the SelectedObjs lists from the Selected flag of every pipe, junction and
    ''' annotation. Indexes are scanned from 1 to MaxPipeIndex, MaxJctIndex and NumAnnotations.
    ''' </summary>
    Friend Sub SetSelectedArrays()

        If EXE_Mode Then
            On Error Resume Next
        End If

        ' SaveSelectedItems is called while the old lists are still intact, before
        ' ClearAllSelections empties them.
        Call SaveSelectedItems(False)

        SelectedObjs.ClearAllSelections()

        Dim p As Integer
        For p = 1 To MaxPipeIndex
            If PipeObj(p).Selected Then SelectedObjs.AddSelectedPipe(p)
        Next p

        Dim J As Integer
        For J = 1 To MaxJctIndex
            If JctObj(J).Selected Then SelectedObjs.AddSelectedJct(J)
        Next J

        With AnnotationMgr
            Dim a As Integer
            For a = 1 To .NumAnnotations
                With AnnotationMgr(a)
                    If .Selected Then
                        SelectedObjs.AddSelectedAnnotation(a)
                    End If
                End With
            Next a
        End With
        ' FinishSelection is called once, after all three kinds of object have been added.
        SelectedObjs.FinishSelection()

    End Sub
    ''' <summary>
    ''' Mirrors the objects' Selected flags into the diagram selection. It uses GoPipe for pipes,
    ''' GoJunction.Image for junctions and GoAnnotation for annotations, and leaves SelectedObjs
    ''' unchanged.
    ''' </summary>
    Friend Sub SetSelectedArraysForDiagram()

        If EXE_Mode Then
            On Error Resume Next
        End If

        FORMWorkspace.DiagramWS.Selection.Clear()

        Dim p As Integer
        For p = 1 To MaxPipeIndex
            If PipeObj(p).Selected Then FORMWorkspace.DiagramWS.Selection.Add(PipeObj(p).GoPipe)
        Next p

        Dim J As Integer
        For J = 1 To MaxJctIndex
            If JctObj(J).Selected Then FORMWorkspace.DiagramWS.Selection.Add(JctObj(J).GoJunction.Image)
        Next J

        With AnnotationMgr
            Dim a As Integer
            For a = 1 To .NumAnnotations
                With AnnotationMgr(a)
                    If .Selected Then
                        FORMWorkspace.DiagramWS.Selection.Add(.GoAnnotation)
                    End If
                End With
            Next a
        End With

    End Sub

    Friend Sub SetSpclCondMenu(ByVal SetOn As Boolean)
        'This won't let more than one special condition
        'at a time be turned on

        If EXE_Mode Then
            On Error Resume Next
        End If

        ' The label names the action a click would take. When the condition is off, a single
        ' selected pipe reads "close pipe" and a single junction reads "turn off"; when it is on,
        ' they read "open pipe" and "turn on". Any other selection gets the plain label.
        If Not SetOn Then

            FORMMenus.tb_Edit_specialconditions.Pressed = False
            FORMMenus.tb_Workspace_spec_cond.Pressed = False

            If (SelectedObjs.NumSelectedJcts = 0 And SelectedObjs.NumSelectedPipes = 1) Then
                FORMMenus.tb_Edit_specialconditions.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Specia&l Conditions (close pipe)", "", "", "", "", "", "")
            ElseIf (SelectedObjs.NumSelectedJcts = 1 And SelectedObjs.NumSelectedPipes = 0) Then
                FORMMenus.tb_Edit_specialconditions.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Specia&l Conditions (turn off)", "", "", "", "", "", "")
            Else
                FORMMenus.tb_Edit_specialconditions.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Specia&l Conditions", "", "", "", "", "", "")
            End If
        Else
            FORMMenus.tb_Edit_specialconditions.Pressed = True

            'Note: This turns all duplicate icons on
            FORMMenus.tb_Workspace_spec_cond.Pressed = True

            ' A single pipe alone, or a single junction alone, gets a specific label. Mixed or
            ' multiple selections fall through to the generic text.
            If (SelectedObjs.NumSelectedJcts = 0 And SelectedObjs.NumSelectedPipes = 1) Then
                FORMMenus.tb_Edit_specialconditions.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Specia&l Conditions (open pipe)", "", "", "", "", "", "")
            ElseIf (SelectedObjs.NumSelectedJcts = 1 And SelectedObjs.NumSelectedPipes = 0) Then
                FORMMenus.tb_Edit_specialconditions.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Specia&l Conditions (turn on)", "", "", "", "", "", "")
            Else
                FORMMenus.tb_Edit_specialconditions.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Specia&l Conditions", "", "", "", "", "", "")
            End If

        End If

    End Sub
    ''' <summary>
    ''' Returns True as soon as any selected pipe, junction or annotation is locked. An empty
    ''' selection returns False, and annotation entries that are Nothing are skipped.
    ''' </summary>
    Friend Function SelectedItemLocked() As Boolean
        Dim CheckPipe As Integer
        Dim CheckJct As Integer
        Dim CheckAnnotation As Integer

        Dim i As Integer

        SelectedItemLocked = False

        For i = 1 To SelectedObjs.NumSelectedPipes
            CheckPipe = SelectedObjs.GetSelectedPipe(i)
            If PipeObj(CheckPipe).Locked Then
                SelectedItemLocked = True
                Exit Function
            End If
        Next i

        For i = 1 To SelectedObjs.NumSelectedJcts
            CheckJct = SelectedObjs.GetSelectedJct(i)
            If JctObj(CheckJct).Locked Then
                SelectedItemLocked = True
                Exit Function
            End If
        Next i
        For i = 1 To SelectedObjs.NumSelectedAnnotations
            CheckAnnotation = SelectedObjs.GetSelectedAnnotation(i)
            If AnnotationMgr(CheckAnnotation) IsNot Nothing Then
                If AnnotationMgr(CheckAnnotation).Locked Then
                    SelectedItemLocked = True
                    Exit Function
                End If
            End If
        Next i
    End Function
    ''' <summary>
    ''' Resets the workspace to an untitled project. It clears names and output paths, sets the
    ''' analysis type to XTS transient when XTSEnabled and to steady otherwise, and makes scenario 1
    ''' active through its path. It also copies the global layer settings from preferences and
    ''' replaces the parametric study manager with a new one.
    ''' </summary>
    Friend Sub SetupNewProject()

        If EXE_Mode Then
            On Error Resume Next
        End If

        FORMWorkspace.DiagramWS.AFTPageConfiguration.ShowPages = False
        FORMWorkspace.DiagramWS.ResetPrintArea(True)

        ProjectName = "Untitled"
        ProjectPathName = "Untitled"
        ProjectOrigAppVer = AppVersion
        Dim mypath As String = ""
        ' An empty path string is passed by reference to GetAppNumber.
        OriginalFileAppNum = GetAppNumber(mypath)
        OriginalFileVersion = CInt(AppVersion)
        OutputFilePathName = ""
        OutputData.Title = ""

        Call SetWindowCaptions()

        With FORMWorkspace
            If .Enabled And .Visible Then .Focus()
        End With
        FORMMDI.SetActiveForm(FORMWorkspace)

        WorkspaceChangeFlag = True
        If XTSEnabled = True Then
            FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS
        Else
            FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady
        End If

        ' Scenario 1's parent database connections are initialized before SetScenario activates it
        ' by its FullPath.
        ScenarioMgr.Scenario(1).InitializeParentDBConnects()
        Dim workingpath As String = ScenarioMgr.Scenario(1).FullPath
        Dim ActiveName As String = ScenarioMgr.SetScenario(workingpath)


        Call ArrangeWorkspaceToolbox()
        GlobalLayerSettings.CopyMeFrom(GlobalLayerPrefs)
        SolutionUtilitiesData.ParametricStudyManager = New CodeBase.Parametric.Manager
    End Sub
    Public Sub SetWindowCaptions()

        ' The caption is the app name, then a space and PrereleaseTag only when IsPrerelease is
        ' set, then " - " and ProjectName. After SetupNewProject, for example, it ends in " -
        ' Untitled".
        FORMMDI.Text = AFTAppName & If(IsPrerelease, " " & PrereleaseTag, "") & " - " & ProjectName

    End Sub

End Module
