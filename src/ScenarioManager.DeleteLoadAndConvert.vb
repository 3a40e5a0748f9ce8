Option Strict Off
Option Explicit On

Imports ParametricDataDotNetStandard
Imports System.IO
Imports C1.Win.C1FlexGrid
Partial Friend Class ScenarioManager

    ''' <summary>
    ''' Returns the 1-based position of the tag in the parent tag array. It returns 0 when the tag
    ''' is absent or the type is neither a junction nor a pipe.
    ''' </summary>
    Friend Function FindParentArrayIndex(ByRef ObjType As Integer, ByRef ObjTag As Integer) As Integer

        Dim i As Integer

        If EXE_Mode Then On Error Resume Next

        ' Callers pass 1 for a junction and 2 for a pipe (objtypeJct, objtypePipe).
        If ObjType = ComponentData.objtypesEnum.objtypeJct Then
            For i = 1 To NumParentJcts
                If mvarParentJctTags(i) = ObjTag Then
                    FindParentArrayIndex = i
                    Exit Function
                End If
            Next i

        ElseIf ObjType = ComponentData.objtypesEnum.objtypePipe Then
            For i = 1 To NumParentPipes
                If mvarParentPipeTags(i) = ObjTag Then
                    FindParentArrayIndex = i
                    Exit Function
                End If
            Next i
        End If  'PIPTYP

        FindParentArrayIndex = 0

    End Function

    Friend Sub DeleteScenario(ByRef ScenarioPathName As String)

        'Deletes current scenario
        Dim ScenarioToDelete As Integer
        Dim i As Integer

        If EXE_Mode Then On Error Resume Next

        'Get current scenario index
        ScenarioToDelete = GetScenarioIndex(ScenarioPathName)

        ' An unknown name returns index 0, and nothing is deleted.
        If ScenarioToDelete = 0 Then Exit Sub

        'Update the pipe and junction tag registries to remove all tags of scenario being deleted and scenario hierarchy
        ComponentData.PipeTagRegister.RemoveAllTagsForScenario(ScenarioPathName)
        ComponentData.JctTagRegister.RemoveAllTagsForScenario(ScenarioPathName)
        ComponentData.AnnotationMgr.RemoveAllReferenceToScenario(ScenarioPathName)

        'Change scenario numbers
        For i = ScenarioToDelete To mvarNumScenarios - 1
            'Shift scenarios above down
            mvarScenario(i) = mvarScenario(i + 1)
        Next i

        ' Must run after the shift and before mvarNumScenarios is decremented.
        ' RemoveScenarioFromDictionary reads the shifted array up to the old count minus one.
        RemoveScenarioFromDictionary(ScenarioToDelete, ScenarioPathName)

        'Er... dereference the last scenario.
        mvarScenario(mvarNumScenarios) = Nothing
        'Redimension the scenario array db
        mvarNumScenarios -= 1
        ReDim Preserve mvarScenario(mvarNumScenarios)

        ' Takes the deleted index so these registries can drop it and shift the higher indices
        ' down by one, matching the array.
        ComponentData.RawDataManager.DeleteAndShiftScenarioReferences(ScenarioToDelete)
        ComponentData.GroupMasterRegistry.DeleteAndShiftScenario(ScenarioToDelete)

        ' Update the current workspace Graphs, Graph datapoins and tables
        FORMMDI.GraphList.RemoveScenarioFromGraphListItems(ScenarioToDelete)

        'Update the Scenario output display order
        UpdateScenarioOutputOrder()

    End Sub
    Private Sub RemoveScenarioFromDictionary(BeginIndex As Integer, DeleteScenarioName As String)

        Dim i As Integer

        'Update the scenario dictionary index values to reflect the deletion.
        For i = BeginIndex - 1 To mvarNumScenarios - 1
            ' Re-keys every slot whose occupant moved. Example: with five scenarios, deleting 3
            ' leaves the old 4 and 5 in slots 3 and 4, and they are re-keyed as 3 and 4.
            mvarScenarioNameIndexDictionary(mvarScenario(i).FullPath) = i
        Next i

        mvarScenarioNameIndexDictionary.Remove(DeleteScenarioName)

        'Update scenario parent/child dictionary. We're assuming that the dictionary is being updated following the removal of the
        'DeleteScenarioName from the Scenario array.
        For Each key As String In mvarScenarioHierarchyDictionary.Keys
            ' Only the list contents change here, not the keys, so enumerating Keys stays valid.
            If mvarScenarioHierarchyDictionary.Item(key).Contains(DeleteScenarioName) Then mvarScenarioHierarchyDictionary.Item(key).Remove(DeleteScenarioName)
        Next
        ' The key is removed only after the loop, because removing a key while enumerating Keys
        ' would throw.
        mvarScenarioHierarchyDictionary.Remove(DeleteScenarioName)

    End Sub
    Private Sub RenameScenarioDictionaryName(iScen As Integer, oldName As String, newName As String)

        If mvarScenarioNameIndexDictionary.ContainsKey(oldName) Then
            mvarScenarioNameIndexDictionary.Remove(oldName)
            ' The index stays iScen and only the key changes. Add throws if newName is already a
            ' key.
            mvarScenarioNameIndexDictionary.Add(newName, iScen)
        End If

        'Update scenario parent/child dictionary. We're assuming that the dictionary is being updated following the removal of the
        'DeleteScenarioName from the Scenario array.
        For Each key As String In mvarScenarioHierarchyDictionary.Keys
            If mvarScenarioHierarchyDictionary.Item(key).Contains(oldName) Then
                mvarScenarioHierarchyDictionary.Item(key).Remove(oldName)
                ' The new name is appended, so list order changes; Contains checks are unaffected.
                mvarScenarioHierarchyDictionary.Item(key).Add(newName)
            End If
        Next

        Dim OldScenList As List(Of String) = mvarScenarioHierarchyDictionary(oldName)
        mvarScenarioHierarchyDictionary.Remove(oldName)
        ' The same list object moves to the new key. The lookup above throws if oldName is not a
        ' key, and Add throws if newName already is.
        mvarScenarioHierarchyDictionary.Add(newName, OldScenList)

    End Sub
    Friend Function IsScenarioADescendantOf(ScenarioPathName As String, CheckPathName As String) As Boolean

        If EXE_Mode Then On Error Resume Next

        ' CheckPathName must be a key in the hierarchy dictionary. The list holds all descendants,
        ' not only direct children.
        Return mvarScenarioHierarchyDictionary(CheckPathName).Contains(ScenarioPathName)

    End Function
    Friend Function IsScenarioADirectChildOf(ScenarioPathName As String, CheckPathName As String) As Boolean

        Dim i As Integer
        Dim iChkPath As Integer = GetScenarioIndex(CheckPathName)
        ' Return false if iChkPath = 0
        If iChkPath = 0 Then
            Return False
        End If

        For i = 1 To mvarNumScenarios
            ' Compares against the checked scenario's FullPath, so only one level of the hierarchy
            ' counts.
            If mvarScenario(i).Parent = mvarScenario(iChkPath).FullPath AndAlso mvarScenario(i).FullPath = ScenarioPathName Then
                Return True
            End If
        Next
        Return False

    End Function
    Friend Sub LoadNewScenario(ByRef ScenarioPathName As String, Optional LoadLast As Boolean = False, Optional LoadWkspObjsOnly As Boolean = False, Optional NeedToReloadTree As Boolean = False)

        'When LoadWkspObjsOnly is True the function uses the workspace object definitions in the file
        'and does not set specific scenaro data
        'NeedToReloadTree = when deleting a Scenario the LastScenario is loaded - but we want the tree
        '   to be reloaded here so the deleted scenario is not there

        Dim Index As Integer
        Dim ErrMsg As String
        Dim strMsg As String

        ' Set before the load so any routine run during it can clear the flag and skip the layer
        ' item update at the end.
        NeedToUpdateLayerInfo = True

        If EXE_Mode Then On Error Resume Next

        If FORMMDI.RecoveryFileUpdateInProgress = True Or (FORMMDI.AutoSaveThreadInProgress) Then
            If Not (SaveStatus > SaveStatusEnum.notSaving) Then
                If FORMMDI.RecoveryFileUpdateInProgress = True Then
                    strMsg = "Updating Recovery File. Please wait."
                Else
                    strMsg = "Auto-saving model file. Please wait."
                End If
                FormGlobalMesssage = New Cancel_Form
                FormGlobalMesssage.ShowGenericMessage(AFTAppName, strMsg, False)
                FormGlobalMesssage.Show() : FormGlobalMesssage.BringToFront()
                System.Windows.Forms.Application.DoEvents()
                ' Polls once a second, pumping messages so the notice stays painted while waiting.
                Do While SaveStatus > SaveStatusEnum.preparingToSave
                    If SaveStatus > SaveStatusEnum.notSaving Then Exit Do
                    Threading.Thread.Sleep(1000)
                    System.Windows.Forms.Application.DoEvents()
                Loop
                FormGlobalMesssage.Close()
            End If
        End If

        ' *** Stop the save timer to prevent a save from occurring while loading a scenario
        FORMMDI.StopThreadedSaveTimers()
        ' ***

        If LoadLast Then
            ' *** There will not be a last scenario if an error occurred loading model.
            If EmptyString(mvarLastScenario) Then
                ' *** Be sure to re-start the save timer before returning.
                FORMMDI.StartThreadedSaveTimers()
                Exit Sub
            End If

            ' ScenarioPathName is ByRef, so the caller sees the scenario actually loaded.
            ScenarioPathName = mvarLastScenario
            CurrentPathName = ScenarioPathName
        End If

        Cursor.Current = Cursors.WaitCursor

        ' Objects, output windows and the diagram are cleared before SetScenario fills them for
        ' the new scenario.
        ClearScenarioObjects() 'Clear scenario objects prior to loading new scenario objectss
        ClearOutputWindows(False)
        FORMWorkspace.DiagramWS.AFTClear()

        FORMMDI.WrkspaceObjProps1.HideData()
        FORMMDI.WrkspaceObjProps1.Text = "Properties"
        FORMMDI.WrkspaceObjProps1.Icon = Nothing

        FORMMenus.tb_Optimization_ColorLinks.Checked = False
        FORMMenus.tb_Optimization_ColorLinks.Pressed = False

        ErrMsg = ScenarioMgr.SetScenario(ScenarioPathName)

        If ModelLoadError = ModelLoadErrorEnum.FluidUpdateInBaseScenario Then
            ' Falls back to the base scenario, which is always index 1.
            ScenarioPathName = ScenarioMgr.Scenario(1).FullPath
            CurrentPathName = ScenarioPathName

            ScenarioMgr.LoadNewScenario(ScenarioPathName, False, False, False)
            FORMMDI.ScenarioMgrControl1.SetTreeViewSelectImages(ScenarioPathName, True, True)
            FORMMDI.StartThreadedSaveTimers()
            Exit Sub
        End If

        If LoadLast Then
            FORMMDI.ScenarioMgrControl1.SetTreeViewSelectImages(ScenarioPathName, True, True)
        End If

        If Not String.IsNullOrEmpty(ErrMsg) Then
            Dim NewMsg As String
            Cursor.Current = Cursors.Default
            NewMsg = "An error occurred loading scenario into " & AFTAppName & "."
            NewMsg = NewMsg & vbCrLf & ErrMsg
            ShowMessage(NewMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            ' Matches the exact message text returned by SetScenario. If that wording changes,
            ' this branch no longer fires and the base scenario is loaded instead.
            If ErrMsg = "User cancelled scenario loading." And LastScenarioExists() Then
                ' If the error is due to an attempt at auto-loading a disconnected scenario ... load the previous scenario.
                NewMsg = "The previous will now be loaded."
                ShowMessage(NewMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' An empty name with LoadLast True loads mvarLastScenario and also reloads the
                ' tree.
                LoadNewScenario("", True, False, True)
                Exit Sub
            End If

            ' The base scenario itself failed to load, so there is nothing further to fall back to.
            If GetScenarioIndex(ScenarioPathName) = 1 Then
                FORMMDI.StartThreadedSaveTimers()
                Exit Sub
            End If

            NewMsg = "There has been an error loading a scenario. The Base Scenario will now be loaded."
            ShowMessage(NewMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            ' Recording the base scenario as the last scenario makes the LoadLast call below load
            ' it.
            mvarLastScenario = mvarScenario(1).Name

            'SCR 00323: ... changed to base scenario if there is an error loading the last scenario
            LoadNewScenario(mvarLastScenario, True, False, False)
            Exit Sub
        End If

        If Not LoadWkspObjsOnly Then
            'The subroutine ModelData_Mod.FormInputFillData() uses the scenarios selected unit types. For formerly loaded models the
            'scenarios unit types were set in ScenarioMgr.Load. If the scenario being loaded was added later
            'the unit types will be set here
            'Moved above the calls to ModelData_Mod.FormInputFillData and ModelData_Mod.ArrangeFormInput so as to
            'correct the Form Input order not always being reset to reflect scenario data for disconnected scenarios.

            'SCR 01075/01077: Check if minimized before calling FormInputFillData or ArrangeFormInput.
            If Not FORMInput.WindowState = FormWindowState.Minimized Then
                ModelData_Mod.FormInputFillData()
                ModelData_Mod.ArrangeFormInput()
            End If
        End If

        'SCR 00643: Lock all objects as though they existed prior to this scenario.
        If (ComponentData.ScenarioMgr.ActiveScenario.ReadOnlyScenarioFlag Or ComponentData.Lock.GetIsReadOnly()) Then
            ReadOnlyLockAllObjs()
            ComponentData.AnnotationMgr.ReadOnlyLockAllAnnotations()
        End If

        ' A preset ID of 0 or less means no preset, so the standard layer and label settings
        ' apply.
        If ComponentData.ScenarioMgr.ActiveScenario.ScenarioLayerPresetID > 0 Then

            FORMMDI.WorkspaceLayers.ActivatePresetByID(ComponentData.ScenarioMgr.ActiveScenario.ScenarioLayerPresetID, True)
        Else
            FORMMDI.WorkspaceLayers.ActivatePresetByID(0, False)
            'Apply the pipe, junction, and annotation layer settings to the workspace.
            ApplyPipeAndJunctionLayersStandard()

            'don't apply color map or animation or labels if there is a workspace preset so there are no labels
            LayerApplySelectedTextParameters(ComponentData.objtypesEnum.objtypeBoth, -1)
        End If

        'Make sure the UndefinedObjectsForm is visible if objects are undefined for scenario
        FORMMDI.WorkspaceLayers.SetLayerUndefinedIcon(False)

        '4/29/08. Adding check for if a color map is viable or not for Scenario. Reinitializes the State if Color Map Ver. # doesnt check out.

        Index = FORMMDI.WorkspaceLayers.CurrentColorMapLayerID()
        ' An index of 0 or less means no color-map layer is active. The key check guards layers
        ' without stored map info.
        If Index > 0 Then
            If ColorMapInfoByLayer.ContainsKey(Index) Then
                ColorMapInfoByLayer.Item(Index).ApplyMapOrAnimationToWorkspace(True)
                FORMMDI.WorkspaceLayers.AnimLayerVisibleCheck()
            End If
        End If
        '
        Cursor.Current = Cursors.Default

        'Update the objects in the status bar
        FORMMDI.UpdateStatusBarObjectInfo(False, False)

        'update the Layers form objects for new scenario objects
        'add or remove only the selected layers objects that are objects that do not apply
        '   to the scenario - this does not change the current layers
        If NeedToUpdateLayerInfo Then LayerAddOrRemoveItems(False, -1)

        FORMWorkspace.UndefinedObjectsForm1.LoadListBoxes()

        ' *** Restart the thread timers.
        FORMMDI.StartThreadedSaveTimers()

        If NeedToReloadTree Then FORMMDI.ScenarioMgrControl1.LoadScenarioTreeView(False)

    End Sub
    Private Function ReadOnlyLockAllObjs()
        ' ***This subroutine is run only when the App is currently unlocked (Standard mode).
        ' *** Locks all objects. Used when the current scenario is applied read only
        Dim i As Integer

        For i = 1 To MaxPipeIndex
            With PipeObj(i)
                If Not .Locked Then .Locked = True
            End With
        Next i

        For i = 1 To MaxJctIndex
            With JctObj(i)
                If Not .Locked Then .Locked = True
            End With
        Next i
    End Function
    Friend Sub ReadOnlyUnlockAllObjs()
        ' ***This subroutine is run only when the App is currently unlocked (Standard mode).
        ' ***Unlocks all objects
        Dim i As Integer

        For i = 1 To MaxPipeIndex
            With PipeObj(i)
                If .Locked Then .Locked = False
            End With
        Next i

        For i = 1 To MaxJctIndex
            With JctObj(i)
                If .Locked Then .Locked = False
            End With
        Next i

    End Sub
    Friend Function LastScenarioExists() As Boolean
        ' With only the base scenario there is no other scenario to return to.
        If mvarNumScenarios <= 1 Then Return False

        'SCR 00323 Added logic to handle detecting if mvarLastScenario needs to be set to Nothing.
        If String.IsNullOrEmpty(mvarLastScenario) OrElse mvarLastScenario = "None" Then
            Return False
        Else
            If GetScenarioIndex(mvarLastScenario) > 0 Then
                LastScenarioExists = True
            Else
                LastScenarioExists = False
                ' A stale name is cleared here, so later calls return False without another
                ' lookup.
                mvarLastScenario = ""
            End If
        End If

    End Function
    ''' <summary>
    ''' Rebuilds the multi-scenario output list from each scenario's OutputDisplayOrder and closes
    ''' gaps, so displayed orders run 1..n. Example: four scenarios with orders 2,0,5,2 give the
    ''' list (1,3). Scenario 1 becomes order 1 and scenario 3 becomes order 2. Scenario 4 shares
    ''' order 2 with scenario 1, so it never enters the list because the first scenario to claim a
    ''' slot keeps it.
    ''' </summary>
    Friend Sub UpdateScenarioOutputOrder()

        Dim MaxNumOutputScenarios As Integer
        Dim NumOutputScenarios As Integer
        Dim mvarScenarioOutputOrder() As Integer
        Dim ii As Integer
        Dim ji As Integer

        'Update the order in which the scenario output will be displayed.
        'Scenario OutputDisplayOrder = 0 if not displayed, 1...n for displayed

        If EXE_Mode Then On Error Resume Next
        'Build the scenario output order array
        NumOutputScenarios = 0
        MaxNumOutputScenarios = 0
        ReDim mvarScenarioOutputOrder(mvarNumScenarios)

        'Build the initial scenario output order array, see if there are gaps in the numbers
        For ii = 1 To mvarNumScenarios
            If mvarScenario(ii).OutputDisplayOrder > 0 Then
                ' Orders can exceed the scenario count, for example after a deletion, so the work
                ' array grows to the largest order seen. The second test skips the resize when the
                ' array is already that large.
                If mvarScenario(ii).OutputDisplayOrder > mvarNumScenarios And mvarScenario(ii).OutputDisplayOrder > MaxNumOutputScenarios Then
                    ReDim Preserve mvarScenarioOutputOrder(mvarScenario(ii).OutputDisplayOrder)
                End If

                ' On duplicate order values, only the lowest scenario index is stored.
                If mvarScenarioOutputOrder(mvarScenario(ii).OutputDisplayOrder) = 0 Then
                    mvarScenarioOutputOrder(mvarScenario(ii).OutputDisplayOrder) = ii
                End If

                If mvarScenario(ii).OutputDisplayOrder > MaxNumOutputScenarios Then MaxNumOutputScenarios = mvarScenario(ii).OutputDisplayOrder
            Else
                mvarScenario(ii).OutputDisplayOrder = 0
            End If  'OUTPUTDISPLAYORDER > 0
        Next ii


        'Update output order to eliminate gaps
        For ii = 1 To MaxNumOutputScenarios
            ' An empty slot is filled with the next filled slot above it, and that scenario's
            ' order is renumbered to match. NumOutputScenarios ends as the last filled position.
            If mvarScenarioOutputOrder(ii) = 0 Then
                'need to find a scenaro to put here
                For ji = ii + 1 To MaxNumOutputScenarios
                    If mvarScenarioOutputOrder(ji) <> 0 Then
                        'found one
                        mvarScenarioOutputOrder(ii) = mvarScenarioOutputOrder(ji)
                        mvarScenario(mvarScenarioOutputOrder(ii)).OutputDisplayOrder = ii
                        NumOutputScenarios = ii
                        mvarScenarioOutputOrder(ji) = 0
                        Exit For
                    End If  'MVARSCENARIOOUTPUTORDER(JI) <> 0
                Next ji
            Else
                NumOutputScenarios = ii
            End If  'MVARSCENARIOOUTPUTORDER(II) = 0
        Next ii

        mvarNumMSOutputScenarios = NumOutputScenarios
        ReDim mvarMSOutputScenarioOrder(mvarNumMSOutputScenarios)
        ' ReDim without Preserve resets every error flag for the new list.
        ReDim mvarMSOutputScenarioError(mvarNumMSOutputScenarios)
        For ii = 1 To mvarNumMSOutputScenarios
            mvarMSOutputScenarioOrder(ii) = mvarScenarioOutputOrder(ii)
        Next ii


    End Sub
    Friend Sub AddOutputScenario(ByRef ScenIndex As Integer, ByRef ScenColor As System.Drawing.Color, Optional ByRef ClearFirst As Boolean = False)
        'Add to Output Scenario List for Multiple Scenario output for non-optimization, non-time calculation

        'Puts scenario to output next in output stream and sets scenario Output color
        Dim i As Integer

        If EXE_Mode Then On Error Resume Next

        If ClearFirst Then
            mvarNumMSOutputScenarios = 0
            Erase mvarMSOutputScenarioOrder
            For i = 1 To mvarNumScenarios
                mvarScenario(i).OutputDisplayOrder = 0
            Next i
        End If

        ' An out-of-range index adds nothing, but ClearFirst has still emptied the list.
        If ScenIndex > 0 And ScenIndex <= mvarNumScenarios Then
            'Add scenario to output list
            mvarNumMSOutputScenarios = mvarNumMSOutputScenarios + 1
            ' The list is 1-based; after Erase, ReDim Preserve creates a new array.
            ReDim Preserve mvarMSOutputScenarioOrder(mvarNumMSOutputScenarios)
            ReDim Preserve mvarMSOutputScenarioError(mvarNumMSOutputScenarios)
            mvarMSOutputScenarioOrder(mvarNumMSOutputScenarios) = ScenIndex

            With mvarScenario(ScenIndex)
                .OutputDisplayOrder = mvarNumMSOutputScenarios
                .OutputDisplayColor = ScenColor
            End With
        End If

    End Sub
    Friend Function GetMSOutputScenarioOrderNumber(LocalScenarioIndex As Integer) As Integer
        'returns the index of LocalScenarioIndex in the Multiscenario MSOutputScenario arrays
        '   this is what is displayed in the ShapeGraph ScenarioTabs
        Dim i As Integer
        ' Returns the 1-based display position, or 0 when the scenario is not being output.
        GetMSOutputScenarioOrderNumber = 0
        For i = 1 To mvarNumMSOutputScenarios
            If mvarMSOutputScenarioOrder(i) = LocalScenarioIndex Then
                GetMSOutputScenarioOrderNumber = i
                Exit Function
            End If
        Next i

    End Function
    Friend Sub ChangeFluidGroupsOnGroupRename(ByRef OldName As String, ByRef NewName As String)
        'Changes all scenario fluid groups in OldName to NewName
        Dim i As Integer

        For i = 1 To mvarNumScenarios
            mvarScenario(i).ChangeFluidGroupsOnGroupRename(OldName, NewName)
        Next

    End Sub
    Friend Sub MakeDisconnectedScenario(ByRef NewScenarioName As String, Optional ByVal MakeReadOnly As Boolean = False, Optional ByVal ReloadParent As Boolean = True, Optional ByVal PFAScenario As Boolean = False)
        'Makes current scenario a disconnected scenario
        Dim NewScen As Integer
        Dim ij As Integer
        Dim ParentName As String

        If EXE_Mode Then On Error Resume Next

        'Save the current active scenario to get solver data values
        If IsAutomatedSizingUsedAny() Then
            'Need to get results and set pipes and junctions to optimum values

            'SCR 00794 and SCR 01918 15 - Don't adjust pipe sizes and junction resistances for Level 2, 3
            'only for Level = 4, 5
            If OptimizationData.OptimizeLevel >= 4 Then

                'Tag is index for arrays
                'Set to optimum sizes if pipes are optimized
                For ij = 1 To MaxPipeIndex
                    PipeObj(ij).SetPipeSizeToOptimum(False)
                Next ij
            End If
        End If

        If FORMMDI.gscAccess = gscAccessEnum.gscAccessUse Then
            GSCManager.TransferSolverValuesToUser(False)
        End If

        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
            For ij = 1 To MaxJctIndex
                JctObj(ij).TransferSolverValuesToUser(solverValueTypeEnum.solverValueTypeXTS, 0, False)
            Next
        End If

        ' Saves the current scenario after the adjustments above, so the clone starts from those
        ' values.
        mvarScenario(mvarCurrentNumber).UpdateScenario(True, True, False)

        'SCR 00587: Added logic to tag the scenario with a (*).
        If NewScenarioName.IndexOf(DisconnectedScenarioTag) = -1 And Not PFAScenario Then
            NewScenarioName &= DisconnectedScenarioTag
        End If

        ' The parent is captured before CloneScenario, because the clone is made from the current
        ' scenario.
        ParentName = mvarCurrentPathName
        NewScen = CloneScenario(-mvarCurrentNumber, ParentName, False, NewScenarioName)

        With mvarScenario(NewScen)
            .DisconnectedFlag = True
            If MakeReadOnly Then .ReadOnlyScenarioFlag = ReadOnlyScenarioEnum.ReadOnlyScenario
            If PFAScenario Then .ScenarioTypeFlag = 1
            .UpdateCurrentScenarioSysProps(True)
            .UpdateCurrentScenarioSettings(True)
            .UpdateCurrentScenarioOutputData(True)
            .UpdateCurrentScenarioTransientControl(True)
            .UpdateCurrentScenarioVRControl(True)
            If IsAutomatedSizingUsedAny() Then
                .UpdateCurrentScenarioOptCtrl(True)
            End If
            .UpdateCurrentScenarioCostSettings(True)
            .UpdateCurrentScenarioGSCCtrl(True)
            .UpdateCurrentScenarioExcelExportApplyInfo(True)
            .UpdateCurrentScenarioDBConnections(True)
            .UpdateCurrentScenarioGroups(False)
            .GetDataToWriteToFile(False, True)
            If PFAScenario Then
                .ClearAllArchives(False)
            End If

        End With

        'Set the application back to the current scenario
        If IsAutomatedSizingUsedAny() Then
            'Need to get results and set pipes and junctions to optimum values

            'SCR 00794 and SCR 01918 15 - Don't adjust pipe sizes and junction resistances for Level 2, 3
            'only for Level = 4, 5
            If OptimizationData.OptimizeLevel >= 4 Then

                'Tag is index for arrays
                'Set to optimum sizes if pipes are optimized
                For ij = 1 To MaxPipeIndex
                    ' Mirrors the adjustments made before cloning, under the same conditions but
                    ' with True. Both sets must stay matched.
                    PipeObj(ij).SetPipeSizeToOptimum(True)
                Next ij
            End If
        End If

        If FORMMDI.gscAccess = gscAccessEnum.gscAccessUse Then
            GSCManager.TransferSolverValuesToUser(True)
        End If

        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
            For ij = 1 To MaxJctIndex
                JctObj(ij).TransferSolverValuesToUser(solverValueTypeEnum.solverValueTypeXTS, 0, True)
            Next
        End If

        ' The parent data is rebuilt and the scenario saved again after the values are restored.
        ScenarioMgr.BuildParentData(mvarCurrentNumber, False)
        mvarScenario(mvarCurrentNumber).UpdateScenario(True, True, False)

        If ReloadParent Then
            ClearScenarioObjects()
            ScenarioMgr.LoadNewScenario(mvarCurrentPathName, False, False, False)
        End If

        ' The model is marked unsaved and existing output as needing to be erased.
        ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired
        FORMGraphData.GraphDataLoaded = False 'SCR00239

    End Sub
    Private Sub ConvertJctInAllScenarios()
        ' *** Inserts fluid delta h at end of JCT lines to the end of all (connected) scenario lines to handle the 'new' delta h option at junctions.
        ' *** Original fix to differentiate between manually entered delta h at junctions and those computed internally fails in the above case.

        If EXE_Mode Then On Error Resume Next

        ' The parent junction count starts at zero before the walk from the base scenario, index
        ' 1.
        NumParentJcts = 0

        ConvertJctRecursive(1)

    End Sub
    Private Sub ConvertJctRecursive(ByRef StartSenarioIndex As Integer)
        ' *** Load all JCTs in the sysfile to JCT array
        ' *** Called from ConvertJctInAllScenarios
        ' ***


        Dim ParentPathName As String
        Dim iChildScenario As Integer

        If EXE_Mode Then On Error Resume Next

        ParentPathName = mvarScenario(StartSenarioIndex).FullPath

        ' Guarantees slot 0 exists when there are no junctions. Slot 0 gets a fresh JunctionCommon
        ' for every scenario visited.
        If MaxJctIndex = 0 Then
            ReDim JctObj(0)
        End If

        JctObj(0) = Nothing
        JctObj(0) = New JunctionCommon

        ' Parent data is built for each scenario before its own lines are converted.
        BuildParentData(StartSenarioIndex, False)
        mvarScenario(StartSenarioIndex).ConvertJctsInScenario()

        ' The walk is depth-first, parent before children. It starts at 2 because the base
        ' scenario is never a child, and it assumes Parent links form a tree rooted at scenario 1.
        For iChildScenario = 2 To mvarNumScenarios
            If mvarScenario(iChildScenario).Parent = ParentPathName Then
                ConvertJctRecursive(iChildScenario)
            End If
        Next


    End Sub
    Friend Sub ConvertJctDataLine(ByRef ParentString As String, ByRef DataString As String, ByRef DataWasConverted As Boolean)
        ' *** Modified to include logic to insert fluid delta h at the end of the current scenario line if
        ' *** a child scenario needs to be updated.
        ' *** Major revision to original subroutine: CheckForConvertDataLine
        ' *** From original comment then:
        ' *** Check the Jct line for conversion
        ' ***  1. Convert resistance of 0,1 to 22,23
        ' ***  2. Convert sidelines for junction types 1,6,11,16 resistance of 1 to 22,23

        ' *** This subroutine is called from ModelFileRead_Mod when a scenario is being loaded, but the parent's JCT
        ' *** data needs to be updated. After the parent's data is converted, the scenario currently being loaded is called
        ' *** to update it's own JCT data.
        ' ***
        Dim LocalString As String
        Dim TempString As String
        Dim iStart As Integer
        Dim ii As Integer
        Dim TagNum As Integer
        Dim Ires As Integer
        Dim JctType As Integer
        Dim QSp As Integer
        Dim sepType As Integer
        Dim NeedToInsert As Boolean = False
        Dim JctIsDeleted As Boolean = False

        If EXE_Mode Then On Error Resume Next
        TempString = ""
        sepType = 0
        iStart = 1

        If DataString.StartsWith(DeletedTaggedObject) Then
            JctIsDeleted = True
            ' Skips the deleted marker and the separator after it. Example: a 3-character marker
            ' puts the first field at position 5.
            iStart = Len(DeletedTaggedObject) + 2
        End If

        ' Fields are read in order: junction type, tag, resistance type, then QSp.
        GetIntegerData(DataString, iStart, sepType, JctType, ii)

        'get the tag to see if it should be converted
        If JctType = 10 Then
            GetIntegerData(DataString, iStart, sepType, TagNum, ii)
            GetIntegerData(DataString, iStart, sepType, Ires, ii)
            GetIntegerData(DataString, iStart, sepType, QSp, ii)


            If Ires = 1 Or Ires = 11 Then
                If QSp = 0 Then  ' was 1
                    NeedToInsert = True
                End If
            ElseIf Ires = 6 Or Ires = 16 Then
                If QSp <= 1 Then 'was <= 2
                    NeedToInsert = True
                End If
            End If
        End If
        '

        If NeedToInsert Then
            If Not JctIsDeleted Then
                LocalString = "" 'not needed for new DeltaH at JCT
                TempString = BuildJctScenarioData(1, ParentString, DataString, LocalString)
            Else
                iStart = 1
                ' For a deleted junction the rebuilt line takes the junction type from
                ' ParentString. The other fields keep the values read from DataString.
                GetIntegerData(ParentString, iStart, sepType, JctType, ii)
                ii = GetPosOfNthCharacter(DataString, ",", 5)
                TempString = DeletedTaggedObject & "," & ToSTR(JctType) & "," & ToSTR(TagNum) & "," & ToSTR(Ires) & "," & ToSTR(QSp) & RightX(DataString, ii - 1)

            End If
            DataString = TempString
        End If
        ' DataString is replaced only when conversion was needed; otherwise it is returned
        ' unchanged.
        DataWasConverted = NeedToInsert

    End Sub
    Friend Sub ChangeJctDeltaTags(ByRef OldTagValue As Integer, ByRef NewTagValue As Integer)
        'Changes all scenario jct delta tags from OldTagValue to NewTagValue by calling Scenario.ChangeJctDeltaTags
        Dim i As Integer

        If EXE_Mode Then On Error Resume Next

        For i = 1 To mvarNumScenarios
            mvarScenario(i).ChangeJctDeltaTags(OldTagValue, NewTagValue)
        Next

    End Sub
    ''' <summary>
    ''' A ParentScnearioIndex of 0 marks the base scenario.
    ''' </summary>
    Private Sub SetupScenarioGroupsRecursive(StartingSceanarioIndex As Integer, ParentScnearioIndex As Integer)
        'Sets up scenario group information recursively
        Dim ChildScenario As Integer
        Dim i As Integer
        Dim GroupNameIndex As Integer
        Dim AddedGroup As Boolean

        'Clear Scenario groups
        'Set parent scenarios
        'Call recursively

        If ParentScnearioIndex = 0 Then
            'Base Scenario, start groups fresh
            mvarScenario(StartingSceanarioIndex).ClearAllScenarioGroups()
            For i = 1 To WkspGroups.NumGroups
                mvarScenario(StartingSceanarioIndex).AddScenarioGroup(WkspGroups(i))
            Next i
            mvarScenario(StartingSceanarioIndex).AdjustScenarioGroups()

            'Update the Groupregistry with all base scenario group
            GroupMasterRegistry.ClearAllGroups()
            'SCR 01512 - configure the group to have lower case.
            For i = 1 To WkspGroups.NumGroups
                AddedGroup = GroupMasterRegistry.AddGroup(WkspGroups(i).GroupName, WkspGroups(i).GroupType, True)
            Next i
        Else
            'disconnected scenario- start groups fresh
            mvarScenario(StartingSceanarioIndex).ClearAllScenarioGroups()

            'Add parent scenario groups
            For i = 1 To mvarScenario(ParentScnearioIndex).NumScenarioGroups
                ' A child scenario inherits its parent's groups, so the parent must be finished
                ' before recursing into its children.
                mvarScenario(StartingSceanarioIndex).AddScenarioGroup(mvarScenario(ParentScnearioIndex).ScenarioGroup(i))
            Next i


            'Adjust groups to handle added groups to workspace
            mvarScenario(StartingSceanarioIndex).AdjustScenarioGroups()

            'Update the scenario index in the Group registry
            'if a group was added in Scenario and not yet saved the GroupNameIndex will be zero
            For i = 1 To mvarScenario(StartingSceanarioIndex).NumScenarioGroups
                GroupNameIndex = GroupMasterRegistry.GetGroupNameIndex(mvarScenario(StartingSceanarioIndex).ScenarioGroup(i).GroupName, mvarScenario(StartingSceanarioIndex).ScenarioGroup(i).GroupType)
                ' A group added in the scenario and not yet saved has index 0 and is not
                ' registered.
                If GroupNameIndex > 0 Then
                    GroupMasterRegistry(GroupNameIndex).AddScenario(StartingSceanarioIndex)
                End If
            Next i

        End If  'ParentScnearioIndex = 0

        For ChildScenario = 1 To mvarNumScenarios
            If mvarScenario(ChildScenario).Parent = mvarScenario(StartingSceanarioIndex).FullPath Then
                'This scenario is a child scenario
                If ChildScenario <> StartingSceanarioIndex Then
                    'Found a child scenario
                    SetupScenarioGroupsRecursive(ChildScenario, StartingSceanarioIndex)
                End If

            End If
        Next ChildScenario

        '
    End Sub
End Class
