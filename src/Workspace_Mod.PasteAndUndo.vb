Option Compare Text

Partial Module Workspace_Mod

    ''' <summary>
    ''' Pastes the clipboard text as new objects placed after the current highest junction and pipe
    ''' indexes. Colliding tags are replaced with fresh ones, each addition is recorded as a paste
    ''' undo action, and UndoFlag is set to EditPasteCopy.
    ''' </summary>
    Friend Sub WorkspacePasteCopy(ByVal wrkspace As AFTDiagram, ByVal offset As Workspace_Mod.ProcessClipStrOffsetEnum, ByVal increment As Integer)

        'Paste (after a copy--no selection could have been made since the copy operation)

        Dim i As Integer
        Dim AddPipeArray() As Integer, AddJctArray() As Integer
        Dim ClipStrJct() As Integer, ClipStrPipe() As Integer
        Dim j As Integer
        Dim AreaCenterX As Single, AreaCenterY As Single, AreaWidth As Single, AreaHeight As Single
        Dim OldAreaCenterX As Single, OldAreaCenterY As Single
        Dim NewAreaCenterX As Single, NewAreaCenterY As Single
        Dim OldAreaRight As Single, OldAreaBottom As Single
        Dim ClipStr As String
        Dim OldMaxJctIndex As Integer, OldMaxPipeIndex As Integer, OldNumAnnotations As Integer
        Dim ImageIndex As Integer, WSLabelIndex As Integer
        Dim WSLabelHeight As Single
        Dim responseStr As String

        Dim NewScenarioJctNumberMap As New Dictionary(Of Integer, Integer) 'TagMap

        Cursor.Current = Cursors.WaitCursor

        Dim NumClipboardComponents As List(Of Integer) = GetNumClipstringComponents(My.Computer.Clipboard.GetText)
        ' Output windows are cleared only when either of the first two clipboard component counts
        ' is nonzero.
        If NumClipboardComponents(0) > 0 Or NumClipboardComponents(1) > 0 Then _
            ClearOutputWindows(False, True, False, False, False)
        SuppressClearOutput = True

        'Save max Jct, Pipe indexes, if any, before processing ClipString
        'This is used later when paste objects are added to the selection set
        'to connect them to the existing pipes on the workspace
        OldMaxJctIndex = MaxJctIndex
        OldMaxPipeIndex = MaxPipeIndex

        OldNumAnnotations = AnnotationMgr.NumAnnotations


        ' The selection is cleared first so that only pasted objects end up selected.
        NoItemsSelected(False)

        'Remove any junctions/pipes that were deleted from the paste buffer
        PipeTagRegister.CleanUpDeletedTags(True)
        JctTagRegister.CleanUpDeletedTags(True)

        ClipStr = My.Computer.Clipboard.GetText

        Dim UserCanceled As Integer

        ProcessClipStr(ClipStr, UserCanceled, wrkspace, offset, False, UndoRedoMgr.ActionSetTypeEnum.actionSetWkspcAdd)

        ' -1 means the user canceled while the clipboard text was processed; EditNone leaves
        ' nothing to undo.
        If UserCanceled = -1 Then
            FORMWorkspace.UndoFlag = editEnum.EditNone
            SuppressClearOutput = False
            Cursor.Current = Cursors.Default
            Exit Sub
        End If

        ' Both layer maps are rebuilt on every paste and are keyed by the pasted tag, giving the
        ' source tag.
        LayerCopiedTagMapJcts.Clear()
        LayerCopiedTagMapPipes.Clear()


        If MaxJctIndex > OldMaxJctIndex Then
            'Junction(s) are being pasted into the current diagram
            'Get this information regardless of whether the objects are displayed or not
            ReDim ClipStrJct(MaxJctIndex)
            ' ClipStrJct is indexed by object index, not by paste position. Entries up to
            ' OldMaxJctIndex stay 0, and each pasted slot keeps the tag the junction had in the
            ' clipboard text, before any retagging. ConnectObjAfterDup and WkspGroups read it the
            ' same way.
            For i = OldMaxJctIndex + 1 To MaxJctIndex

                ClipStrJct(i) = JctObj(i).Number
                If Not JctTagRegister.IsTagOKToUse(JctObj(i).Number) Then

                    'This pasted junction's tag is already in the registry
                    'Find a new valid tag number for the pasted junction that
                    'is different from the tag of the original junction
                    JctObj(i).UpdateTagOnly(FindAvailJctNum(-1))

                    'Check each object to see if the new tag is used in that object.
                    'If the new tag is not used in any other object, delete
                    'the original tag from the system
                    Dim skip As Boolean = False
                    ' The scan includes the junction just retagged, so skip is True only if some
                    ' other junction still carries the source tag. The source tag is removed from
                    ' the register only when no junction uses it.
                    For j = 1 To MaxJctIndex
                        If JctObj(j).Number = ClipStrJct(i) Then
                            skip = True
                        End If
                    Next j
                    If Not skip Then
                        JctTagRegister.DeleteTag(
                            ClipStrJct(i), ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).FullPath, True)
                    End If
                Else
                    'This pasted junction's tag is OK to use. But must update the AvailJctNum
                    'value to avoid loops that keep adding duplicate junctions when ProcessClipStr is
                    'called (note ProcessClipStr will call FindAvailJctNum if the processed junction
                    'is invalid).
                    JctObj(i).UpdateTagOnly(JctObj(i).Number)
                End If

                ' Dictionary.Add throws if two pasted junctions carried the same source tag. The
                ' map is keyed by source tag and gives the pasted tag, which the pump takeoff
                ' remapping below relies on.
                NewScenarioJctNumberMap.Add(ClipStrJct(i), JctObj(i).Number)
                LayerCopiedTagMapJcts.Add(JctObj(i).Number, ClipStrJct(i))

                'The undo array requires a single type for a group of actions,
                'so only actionSetPaste is passed
                UndoRedoManager.AddAction_WorkspaceAdd(UndoRedoMgr.actionObjTypeEnum.actionObjTypeJct,
                    JctObj(i).Number, UndoRedoMgr.ActionSetTypeEnum.actionSetPaste)

                'Set reference info for tank and demand element rating curves
                '10-7-2015 now setting raw data defs here as we are seeing an increasing number of
                'problems loading things.
                'That is, anything not in a list will not be selectable from the raw data dialog
                '(any tank or demand definition for example). We still are not using use out of range
                'warning though. Because we need a way to handle that in the utility object class
                SetRawDataReferences(i)

                'Update the pasted copy object's data from the appropriate scenario in the
                'parent in the current scenario
                'Use the original source object's parent scenario definition
                'as editing actions in the current scenario never create separate data
                'for a junction.

                If (JctObj(i).RawDataFileName <> "None" Or JctObj(i).JctType = objJctTypeEnum.PUMP) _
                    And ScenarioMgr.NumScenarios > 1 Then

                    ' Indexes 0 to NumParentJcts, all False.
                    Dim PreviouslyActivatedScenarios(ScenarioMgr.NumParentJcts) As Boolean

                    With ScenarioMgr
                        .Scenario(.CurrentNumber).UpdateScenarioJct(i, PreviouslyActivatedScenarios, False)
                    End With

                    Dim ParentJct As JunctionCommon = JctObj(i)
                    ' "None" is passed as the previous raw data name, the same value tested above
                    ' as meaning no raw data.
                    Dim OldRawDataFileName As String = "None"
                    If ParentJct.JctType = objJctTypeEnum.PUMP Then
                        Dim ParentJctPump As Pump = ParentJct.JPump
                        Dim NumPumpConfigs As Integer = ParentJctPump.NumConfigs
                        For j = 1 To NumPumpConfigs
                            ' Only pump configurations with a non-empty raw data file name
                            ' register a reference.
                            If Not EmptyString(ParentJctPump.PumpConfig(j).RawDataFileName) Then _
                            RawDataManager.ChangeRawDataRefsOnDataSetChange(JctObj(i).Number, 1, OldRawDataFileName, ParentJctPump.PumpConfig(j).RawDataFileName)
                        Next
                        'Need this, otherwise we end up converting the pump to a reservoir
                        'with an internal pump config if an ac definition is requested after
                        'the pump table is edited and reopened.
                        ParentJctPump = Nothing
                    Else
                        RawDataManager.ChangeRawDataRefsOnDataSetChange(ParentJct.Number, 1, OldRawDataFileName, ParentJct.RawDataFileName)
                    End If
                End If

                ' For special duplicates, the source number comes from this map, keyed by the
                ' pasted tag.
                If DuplicateSpecialJcts_SourceTagsByNewTags.ContainsKey(JctObj(i).Number) Then
                    JctObj(i).SourceJctNumber = DuplicateSpecialJcts_SourceTagsByNewTags(JctObj(i).Number)
                End If

                'Set image index to current image if it is not the pump index
                ImageIndex = JctObj(i).ImageIndex
                'Only set WSLabelIndex on the initial run. Some process may cause
                'this tp be called repeatedly:
                WSLabelIndex = JctObj(i).WSLabelIndex

                ' Pasted junctions are unlocked and selected so that SetSelectedArrays picks them
                ' up below.
                JctObj(i).Locked = False
                JctObj(i).Selected = True 'SelectJct

            Next i

        End If

        If MaxPipeIndex > OldMaxPipeIndex Then
            'Pipe(s) being pasted into the current diagram
            'This code modified 3/29/2007, difference between paste cut and copy removed_____________
            'Pipe object is being copied into current diagram
            'Get this information regardless of whether the objects are displayed or not
            ReDim ClipStrPipe(MaxPipeIndex)
            For i = OldMaxPipeIndex + 1 To MaxPipeIndex
                ClipStrPipe(i) = PipeObj(i).Number
                If Not PipeTagRegister.IsTagOKToUse(PipeObj(i).Number) Then
                    'This pasted pipe's tag is already in the registry
                    '(both cut paste or copy paste of the same pipe can result in a doubling of the tag)

                    'Find a new valid tag number for the pasted pipe that
                    'is different from the tag of the original pipe
                    PipeObj(i).UpdateTagOnly(FindAvailPipeNum(-1))

                    'Check each object to see if the new tag is used in that object.
                    'If the new tag is not used in any other object, delete
                    'the original tag from the system
                    Dim skip As Boolean = False
                    ' Same rule as for junctions: the source tag stays registered while any pipe
                    ' still uses it.
                    For j = 1 To MaxPipeIndex
                        If PipeObj(j).Number = ClipStrPipe(i) Then
                            skip = True
                        End If
                    Next j
                    If Not skip Then
                        PipeTagRegister.DeleteTag(
                            ClipStrPipe(i), ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).FullPath, True)
                    End If
                Else
                    'This pasted pipe's tag is OK to use. But must update the AvailPipeNum
                    'value to avoid loops that keep adding duplicate pipes when ProcessClipStr is
                    'called (note ProcessClipStr will call FindAvailJPipeNum if the processed pipe
                    'is invalid)
                    PipeObj(i).UpdateTagOnly(PipeObj(i).Number)
                End If

                If DuplicateSpecialPipes_SourceTagsByNewTags.ContainsKey(PipeObj(i).Number) Then
                    PipeObj(i).SourcePipeNumber = DuplicateSpecialPipes_SourceTagsByNewTags(PipeObj(i).Number)
                End If

                'Only set WSLabelIndex on the initial run. Some process may cause
                'this tp be called repeatedly:
                WSLabelIndex = PipeObj(i).WSLabelIndex

                UndoRedoManager.AddAction_WorkspaceAdd(UndoRedoMgr.actionObjTypeEnum.actionObjTypePipe,
                    PipeObj(i).Number, UndoRedoMgr.ActionSetTypeEnum.actionSetPaste)

                PipeObj(i).Selected = True
                PipeObj(i).Locked = False

                LayerCopiedTagMapPipes.Add(PipeObj(i).Number, ClipStrPipe(i))

            Next i

        End If

        'Set AddJctArray and AddPipeArray as these are now the new components 

        If MaxJctIndex > OldMaxJctIndex Then
            ' add selected Jct to AddJct Array

            ReDim AddJctArray(MaxJctIndex - OldMaxJctIndex)
            ' 1-based list of pasted indexes. With OldMaxJctIndex = 10 and MaxJctIndex = 13,
            ' elements 1..3 hold 11, 12, 13 and element 0 is unused.
            For i = 1 To MaxJctIndex - OldMaxJctIndex
                AddJctArray(i) = i + OldMaxJctIndex
            Next i
        End If

        If MaxPipeIndex > OldMaxPipeIndex Then
            ReDim AddPipeArray(MaxPipeIndex - OldMaxPipeIndex)
            For i = 1 To MaxPipeIndex - OldMaxPipeIndex
                AddPipeArray(i) = i + OldMaxPipeIndex
            Next i
        End If

        'Offset new wkspace object to match its location in the
        'clipboard data
        NewAreaCenterX = AreaCenterX - (OldAreaCenterX + OldAreaRight) / 2
        NewAreaCenterY = AreaCenterY - (OldAreaCenterY + OldAreaBottom) / 2

        If (NewAreaCenterX + OldAreaCenterX) < 0 Then
            NewAreaCenterX = -OldAreaCenterX
        ElseIf (NewAreaCenterX + OldAreaRight) > AreaWidth Then
            NewAreaCenterX = AreaWidth - OldAreaRight
        End If

        If (NewAreaCenterY + OldAreaCenterY) < 0 Then
            NewAreaCenterY = -OldAreaCenterY
        ElseIf (NewAreaCenterY + OldAreaBottom) > AreaHeight Then
            NewAreaCenterY = AreaHeight - OldAreaBottom
        End If


        If MaxJctIndex > OldMaxJctIndex Then

            For i = OldMaxJctIndex + 1 To MaxJctIndex
                'Calculate the font height for the junction labels
                'Formerly iniialized this in the CreateNewJct routine
                WSLabelHeight = 16 'default value
                'set image index to current image if it is not the pump image
                ImageIndex = JctObj(i).ImageIndex
                JctObj(i).UpdateJctLabel(True)
                UpdateObjectLabel(JctObj(i).GoJunction)
            Next i
        End If


        'When pasting new labels 
        If MaxPipeIndex > OldMaxPipeIndex Then

            For i = OldMaxPipeIndex + 1 To MaxPipeIndex
                With PipeObj(i)
                    .UpdateLabel(True)
                End With

            Next i 'pipe loop
        End If


        'Redraw the annotations
        'Make the objects selected
        If AnnotationMgr.NumAnnotations > OldNumAnnotations Then
            ' Only annotations are moved by the computed offset; pasted junctions and pipes are
            ' not shifted here.
            For i = OldNumAnnotations + 1 To AnnotationMgr.NumAnnotations
                With AnnotationMgr(i)
                    .X1 = .X1 + NewAreaCenterX
                    .X2 = .X2 + NewAreaCenterX
                    .Y1 = .Y1 + NewAreaCenterY
                    .Y2 = .Y2 + NewAreaCenterY
                    .Selected = True
                End With
            Next i
        End If

        'Add the new annotations to the undo list
        For i = OldNumAnnotations + 1 To AnnotationMgr.NumAnnotations
            UndoRedoManager.AddAction_WorkspaceAdd(UndoRedoMgr.actionObjTypeEnum.actionObjTypeAnnotation,
                i, UndoRedoMgr.ActionSetTypeEnum.actionSetPaste)
        Next

        'Write the remainder of the undo info
        UndoRedoManager.FinalizeUndoSet(False)

        'Process pipe and junction connections for new pipe and Jct components
        SelectedObjs.SuppressWorkspaceUndo = True
        ConnectObjAfterDup(ClipStrJct, OldMaxJctIndex, ClipStrPipe, OldMaxPipeIndex, False)

        'The following code is executed after connectobjafterdup
        'Assigns group membership to pasted objects based on group membership of original object


        'Add new objects to wkspc groups of which original objects are a member
        For i = OldMaxPipeIndex + 1 To MaxPipeIndex
            WkspGroups.DuplicateObject(objtypesEnum.objtypePipe, PipeObj(i).Number, ClipStrPipe(i))
        Next i
        For i = OldMaxJctIndex + 1 To MaxJctIndex
            WkspGroups.DuplicateObject(objtypesEnum.objtypeJct, JctObj(i).Number, ClipStrJct(i))
        Next

        FORMWorkspace.UndoString = ClipStr
        SetSelectedArrays()

        FORMWorkspace.UndoFlag = editEnum.EditPasteCopy

        'Paste actions must be undone and redone in save order, otherwise
        'problems can result (ex: junction paste-connected to a pipe of the same
        'data set can be defined after the connection is defined).


        If FORMMenus.tb_View_ShowObjectStatus.Pressed Then AutoConnectAll(True, False)

        'Pump takeoff objects will have information as to the original JA/Jb
        'This must be updated to the new Jct numbers defined by
        'the paste operation for such objects
        For i = OldMaxJctIndex + 1 To MaxJctIndex

            With JctObj(i)

                If .JctType = objJctTypeEnum.PUMP Then
                    If .JPump.PumpCategory = 2 Then

                        'Map the takeoff junction numbers to the junction
                        'numbers defined in the new model by the clipstring

                        If .JPump.UpstreamJctForTakeoffCalcs > 0 AndAlso
                            NewScenarioJctNumberMap.ContainsKey(.JPump.UpstreamJctForTakeoffCalcs) Then
                            'Found upstream JctA, so find the corresponding
                            'Jct number in the new (clipstring) Jct Numbers
                            .JPump.UpstreamJctForTakeoffCalcs =
                                NewScenarioJctNumberMap(.JPump.UpstreamJctForTakeoffCalcs)
                        End If
                        If .JPump.DownstreamJctForTakeoffCalcs > 0 AndAlso
                            NewScenarioJctNumberMap.ContainsKey(.JPump.DownstreamJctForTakeoffCalcs) Then
                            'Found downstream JctB, so find the corresponding
                            'JctB number in the new (clipstring) Jct Numbers
                            .JPump.DownstreamJctForTakeoffCalcs =
                                NewScenarioJctNumberMap(.JPump.DownstreamJctForTakeoffCalcs)

                        End If 'check for upstream/downstream 
                    End If 'pump takeoff check
                End If 'pump check
            End With 'current Jct
        Next

        'Need to have this here, otherwise we get pipe's jct index
        'values that point to the jct deleted and not the correct new
        'jct in the paste.

        SetSolverObjConnectionIndexes(objtypesEnum.objtypeBoth, 0)
        ModelChangeEffect(-1, False, False)

        SetModelStatus(False, False, True)


        ' Handles are shown only when the whole paste is a single pipe.
        If SelectedObjs.NumSelectedPipes = 1 And SelectedObjs.NumSelectedJcts = 0 And SelectedObjs.NumSelectedAnnotations = 0 Then

            'When a pipe is pasted, the number of the new pipe we get an index value here. 
            'Use this to show the handles when the paste operation is completed.
            ShowPipeHandles(SelectedObjs.GetSelectedPipe(1))
        End If
        SuppressClearOutput = False

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Pastes the clipboard text without retagging or recording per-object undo actions here,
    ''' selects the new objects and sets UndoFlag to EditPasteCut.
    ''' </summary>
    Friend Sub WorkspacePasteCut(ByVal wrkspace As AFTDiagram, ByVal offset As Workspace_Mod.ProcessClipStrOffsetEnum, ByVal increment As Integer)
        Cursor.Current = Cursors.WaitCursor
        Dim ClipStrJct() As Integer
        Dim ClipStrPipe() As Integer
        Dim i As Integer
        Dim OldAreaCenterX As Single
        Dim OldAreaCenterY As Single
        Dim NewAreaCenterX As Single, NewAreaCenterY As Single
        Dim OldAreaRight As Single, OldAreaBottom As Single
        Dim AreaWidth As Single, AreaHeight As Single
        Dim ClipStr As String
        Dim OldMaxJctIndex As Integer, OldMaxPipeIndex As Integer
        Dim UserCanceled As Integer

        ' Unlike the copy paste, output windows are always cleared.
        ClearOutputWindows(False, True, False, False, False)
        SuppressClearOutput = True

        'Save max Jct, Pipe indexes, if any, before processing ClipString
        'This is used later when paste objects are added to the selection set
        'to connect them to the existing pipes on the workspace
        OldMaxJctIndex = MaxJctIndex
        OldMaxPipeIndex = MaxPipeIndex

        'Do this here
        NoItemsSelected(False)

        'Remove any junctions/pipes that were deleted from the paste buffer
        PipeTagRegister.CleanUpDeletedTags(True)
        JctTagRegister.CleanUpDeletedTags(True)

        ClipStr = My.Computer.Clipboard.GetText
        ProcessClipStr(ClipStr, UserCanceled, wrkspace, offset, False, UndoRedoMgr.ActionSetTypeEnum.actionSetWkspcAdd)

        If UserCanceled = -1 Then
            FORMWorkspace.UndoFlag = editEnum.EditNone
            ' On cancel the clipboard is emptied, so the cut data cannot be pasted again.
            My.Computer.Clipboard.Clear()
            SuppressClearOutput = False
            Cursor.Current = Cursors.Default
            Exit Sub
        End If

        If MaxJctIndex > OldMaxJctIndex Then
            'Junction(s) are being pasted into the current diagram
            'Get this information regardless of whether the objects are displayed or not

            ReDim ClipStrJct(MaxJctIndex - OldMaxJctIndex)
            For i = 1 To MaxJctIndex - OldMaxJctIndex
                JctObj(i + OldMaxJctIndex).Selected = True
                ClipStrJct(i) = i + OldMaxJctIndex
            Next i

        End If

        If MaxPipeIndex > OldMaxPipeIndex Then
            'Pipe(s) being pasted into the current diagram
            'Get this information regardless of whether the objects are displayed or not

            ReDim ClipStrPipe(MaxPipeIndex - OldMaxPipeIndex)
            For i = 1 To MaxPipeIndex - OldMaxPipeIndex

                PipeObj(i + OldMaxPipeIndex).Selected = True

                ClipStrPipe(i) = i + OldMaxPipeIndex
            Next i

        End If

        'Offset new wkspace object to match its location in the
        'clipboard data
        If (NewAreaCenterX + OldAreaCenterX) < 0 Then
            NewAreaCenterX = -OldAreaCenterX
        ElseIf (NewAreaCenterX + OldAreaRight) > AreaWidth Then
            NewAreaCenterX = AreaWidth - OldAreaRight
        End If

        If (NewAreaCenterY + OldAreaCenterY) < 0 Then
            NewAreaCenterY = -OldAreaCenterY
        ElseIf (NewAreaCenterY + OldAreaBottom) > AreaHeight Then
            NewAreaCenterY = AreaHeight - OldAreaBottom
        End If

        If MaxJctIndex > OldMaxJctIndex Then

            For i = OldMaxJctIndex + 1 To MaxJctIndex
                JctObj(i).UpdateJctLabel(True)
                UpdateObjectLabel(JctObj(i).GoJunction)
            Next i
        End If

        'When pasting new labels 
        If MaxPipeIndex > OldMaxPipeIndex Then

            For i = OldMaxPipeIndex + 1 To MaxPipeIndex
                With PipeObj(i)
                    .UpdateLabel(True)
                End With
            Next i 'pipe loop
        End If

        ' Built from the objects selected in the two loops above.
        SetSelectedArrays()

        'Paste actions must be undone and redone in save order, otherwise
        'problems can result (ex: junction paste-connected to a pipe of the same
        'data set can be defined after the connection is defined).

        FORMWorkspace.UndoFlag = editEnum.EditPasteCut

        If FORMMenus.tb_View_ShowObjectStatus.Pressed Then AutoConnectAll(True, False)

        ModelChangeEffect(-1, False, False)
        SetModelStatus(False, False, True)
        SuppressClearOutput = False

        If SelectedObjs.NumSelectedPipes = 1 And SelectedObjs.NumSelectedJcts = 0 And SelectedObjs.NumSelectedAnnotations = 0 Then

            'When a pipe is pasted, the number of the new pipe we get an index value here. 
            'Use this to show the handles when the paste operation is completed.
            ShowPipeHandles(SelectedObjs.GetSelectedPipe(1))
        End If


        Cursor.Current = Cursors.Default
    End Sub


    ''' <summary>
    ''' Applies grid size, snapping, grid style, fonts, labels, junction image sizes and pipe draw
    ''' style to the view.
    ''' </summary>
    Friend Sub UpdateViewSettings(ByVal Settings As ComponentData.WorkspaceInfo,
                                  ByVal Vw As AFTDiagram,
                                  Optional ByVal old_WorkPref As ComponentData.WorkspaceInfo = Nothing,
                                  Optional UpdateImages As Boolean = True)

        ' A missing or empty color array means old_WorkPref carries no settings, so initialized
        ' defaults are used instead.
        If old_WorkPref.ColorArray Is Nothing Then
            old_WorkPref = New ComponentData.WorkspaceInfo()
            old_WorkPref.Initialize()
        End If
        If old_WorkPref.ColorArray.Length = 0 Then old_WorkPref.Initialize()

        Dim ViewSettingChangeRequiresSnapAll As Boolean = False
        ' Index 1 gives 8 px cells, 2 gives 32 and 3 gives 64. Only a change to 32 or 64 forces a
        ' snap of all objects, and any other index leaves the cell size unchanged.
        Select Case Settings.GridSizeIndex
            Case 1
                If Vw.GridCellSize.Width <> 8 Then
                    Vw.GridCellSize = New SizeF(8, 8)
                End If
            Case 2
                If Vw.GridCellSize.Width <> 32 Then
                    ViewSettingChangeRequiresSnapAll = True
                    Vw.GridCellSize = New SizeF(32, 32)
                End If
            Case 3
                If Vw.GridCellSize.Width <> 64 Then
                    ViewSettingChangeRequiresSnapAll = True
                    Vw.GridCellSize = New SizeF(64, 64)
                End If
        End Select

        'Bug fix for snap to grid 7-09-09
        Dim j As Integer
        Dim k As Integer

        'Snap to grid settings affects isometric drawing snap
        'dont mess with the code below
        If WorkspacePref.PipeDrawMode = PipeDrawModeEnum.Isometric Then

            'Go automatically enables snap to grid in both cases
            SetSnapToState(Settings.SnapToGrid)
            SnapAllPipeAndJunctions(True, False, False, False)

        Else

            If Settings.SnapToGrid Then
                ' Snap-all runs when snapping is first turned on, or when it is already on and the
                ' grid size changed to 32 or 64.
                If Vw.GridSnapDrag <> Northwoods.Go.GoViewSnapStyle.After Then
                    Vw.GridSnapDrag = Northwoods.Go.GoViewSnapStyle.After

                    'Only snap all if snap to grid is checked and is turned on for the first time
                    SnapAllPipeAndJunctions(True, False, False, False)
                Else
                    'If the grid size changed and snap to grid is on, then snap everything
                    'Was not able to set the snaptogrid for all cases
                    If ViewSettingChangeRequiresSnapAll Then
                        SnapAllPipeAndJunctions(True, False, False, False)
                    End If
                End If
            Else
                ' Turning snap off does not move any existing objects.
                Vw.GridSnapDrag = Northwoods.Go.GoViewSnapStyle.None
            End If

        End If


        Vw.RENVEVIAGridLineColor = Settings.GridColor
        Vw.Font = Settings.WkspFont

        If Settings.ShowGrid = False Then
            Vw.GridStyle = Northwoods.Go.GoViewGridStyle.None
        Else

            Vw.GridStyle = Northwoods.Go.GoViewGridStyle.Dot
            ' A major line every second cell, drawn 2 wide.
            Vw.GridMajorLineWidth = 2
            Vw.GridMajorLineFrequency = New System.Drawing.Size(2, 2)
            Select Case Settings.GridLineStyle
                Case ComponentData.dlgGridLineStyleEnum.gsSolid
                Case ComponentData.dlgGridLineStyleEnum.gsDash
                Case ComponentData.dlgGridLineStyleEnum.gsDot
                Case ComponentData.dlgGridLineStyleEnum.gsDashDot
                Case ComponentData.dlgGridLineStyleEnum.gsDashDotDot
            End Select

            Vw.GridLineDashStyle = Settings.GridLineStyle
            Vw.GridMajorLineDashStyle = Settings.GridLineStyle

        End If

        'Set the same font type in the workspace object text assigning boxes
        FORMWorkspace.DiagramWS.Font = New Font(WorkspacePref.WkspFont, WorkspacePref.WkspFont.Style)

        'Update the pipe and junction text font size on the workspace

        UpdateAllPipeLabels()

        For k = 1 To PipeObj.GetUpperBound(0) - 1
            UpdateObjectLabel(PipeObj(k).GoPipe)
        Next k

        'Normalize the image size of junctions
        'Bug fix: e.g., the image size of old junctions was 4 because the default image size for narration junctions was 8
        'and this was different from the default image size of other type of junctions that was 16
        'This loop make all the image size of the junctions the same, let's say, 16 (default size)
        For j = 1 To MaxJctIndex
            'This branch executes if the image size of the Jct has value -1 which is the default value.
            'See CmdJctSumbol_Click() for the details about this logic. 
            If JctObj(j).ImageSize = -1 Then
                JctObj(j).UpdateJctImageSize()
            End If

        Next

        For j = 1 To MaxJctIndex
            JctObj(j).UpdateJctLabel(True)
        Next

        'Update pipe labels

        'Fix for change label on the workspace
        For j = 1 To MaxPipeIndex
            PipeObj(j).UpdateLabel(True)
        Next j

        ' The draw style is taken from WorkspacePref, not from Settings, and any mode other than
        ' orthogonal or isometric draws straight lines.
        If WorkspacePref.PipeDrawMode = PipeDrawModeEnum.Orthogonal Then
            Vw.AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.Orthogonal
        ElseIf WorkspacePref.PipeDrawMode = PipeDrawModeEnum.Isometric Then
            Vw.AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.Isometric
        Else
            Vw.AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.line
        End If

        If UpdateImages Then UpdateJctImages()

    End Sub
    ''' <summary>
    ''' Single-level undo/redo toggle. RedoFlag flips on every completed call, so the first call
    ''' undoes the edit named by UndoFlag and the next call redoes it.
    ''' </summary>
    Friend Sub WorkspaceUndo(ByVal wrkspace As AFTDiagram)

        ' In EXE_Mode a runtime error skips to the next statement for the rest of this method.
        If EXE_Mode Then On Error Resume Next
        ' A cancel leaves RedoFlag untouched, so the next call attempts the same undo or redo
        ' again.
        If UserCancelCheck(False, False) Then
            Exit Sub
        End If

        If Not FORMWorkspace.RedoFlag Then
            'NOT REDO
            Select Case FORMWorkspace.UndoFlag
                Case editEnum.EditCut
                    WorkspaceUndoCut(FORMWorkspace.DiagramWS)
                ' Both kinds of paste are undone by the same routine.
                Case editEnum.EditPasteCut, editEnum.EditPasteCopy
                    WorkspaceUndoPaste()
                Case editEnum.EditDeleted
                    WorkspaceUndoDelete(FORMWorkspace.DiagramWS)
                Case editEnum.EditDuplicate
                    WorkspaceUndoDup()
                Case editEnum.EditGO
                    ' Only this case uses GoDiagram's own undo. Redo of EditGO does nothing, yet
                    ' RedoFlag is still cleared.
                    FORMWorkspace.DiagramWS.Undo()
            End Select
            FORMWorkspace.RedoFlag = True
        Else
            'This is REDO
            Select Case FORMWorkspace.UndoFlag

                Case editEnum.EditCut   'Cut previously undone. Here the cut operation is redone
                    ' Delete new wkspace object based on the last clipboard data saved
                    WorkspaceCut(True, False)
                Case editEnum.EditPasteCut   'Paste previously undone. Here the paste cut operation is redone
                    ' paste new wkspace object based on the last clipboard data saved
                    WorkspacePasteCut(wrkspace, ProcessClipStrOffsetEnum.none, 0)
                Case editEnum.EditPasteCopy   'Paste previously undone. Here the paste copy operation is redone
                    ' paste new wkspace object based on the last clipboard data saved
                    WorkspacePasteCopy(wrkspace, ProcessClipStrOffsetEnum.none, 0)
                Case editEnum.EditDeleted   'Delete previously undone. Here the delete is redone
                    ' delete new wkspace object based on the last clipboard data saved
                    WorkspaceDelete(True, False, UndoRedoMgr.ActionSetTypeEnum.actionSetWkspcDelete, False, True, True)

                Case editEnum.EditDuplicate  'duplicate previously undone. here the duplicate op is
                    ' redone
                    'duplicate new wkspace object based on the last clipboard data saved
                    WorkspaceUndoDelete(wrkspace)
                    FORMWorkspace.UndoFlag = editEnum.EditDuplicate

                Case editEnum.EditGO

            End Select
            FORMWorkspace.RedoFlag = False

        End If

        UpdateEditMenus()

    End Sub

End Module
