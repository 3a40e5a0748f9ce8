' Finishes mouse gestures on the diagram workspace and keeps the view selection in step with the
' model objects. The mouse-up handler first settles a drag that moved the selection. It saves
' title and legend positions, snaps moved junctions, flags changed pipes and junctions and records
' undo. Then it finishes the current workspace mode's action on a left release, or restores the
' saved selection and shows the popup menu on a right release. CheckSelection drops pipes that
' fail the rubber-band rectangle test, and SelectionWorkspaceUpdate rebuilds the view selection
' from the Selected flags of junctions, pipes and annotations. Form-level state such as
' WorkspaceMode, SelectionMoved, FirstDrag, StartPoint and selArray is read and reset here, and
' most paths end by aborting the open diagram transaction.
Option Compare Text

Imports System.Data.OleDb
Imports Northwoods.Go
Imports Northwoods.Go.Tools
Imports System.Threading

Partial Friend Class Workspace_Form
    Inherits System.Windows.Forms.Form

#Region "Junction Declarations"

#End Region

#Region "Backup Variables"

#End Region

#Region "Workspace_MouseUp"

    ''' <summary>
    ''' Runs in a fixed order: per-gesture reset, prepaste and middle-button early exits, settling
    ''' of a moved selection, modal or shortcut exits, left- or right-button work, clearing each
    ''' pipe's preferred snap point, aborting the transaction, then the tee/wye worker. Some
    ''' branches return early and skip everything after them, including the transaction abort.
    ''' </summary>
    Friend Sub vw_MouseUp(eventSender As Object, e As MouseEventArgs) Handles DiagramWS.MouseUp
        ' Reset to -1 on every release so no index carries over into the next gesture.
        ISOPointIndex = -1
        DiagramWS.AFTMouseDownAFTDiagramPipeRealLinks.Clear()

        ' Cleared when a moved selection is settled, so the None-mode branch below does not run
        ' CheckSelection after a drag.
        Dim DoCheckSelection As Boolean = True

        ' While pasting, only the object being pasted may remain selected; anything else clears
        ' the selection, and nothing else in this handler runs.
        If WorkspaceMode = GlobalDeclarations.workspaceModeEnum.workspaceModePrepaste Then
            If Not DiagramWS.Selection.First Is WorkspacePrePasteObject Then
                DiagramWS.Selection.Clear()
            End If
            Return
        End If

        ' A middle release normally drops back to no mode. The prevent flag is reset every time,
        ' so it blocks only a single release. This exit also skips the transaction abort at the
        ' end.
        If e.Button = Windows.Forms.MouseButtons.Middle Then
            If PreventMiddleMouseUpRevertToSelectionMode = False Then
                setWorkspaceMode(GlobalDeclarations.workspaceModeEnum.workspaceModeNone)
            End If
            FirstDrag = False
            PreventMiddleMouseUpRevertToSelectionMode = False
            Exit Sub
        End If

        ' Removes the selected highlight from every temporary junction; any exception here is
        ' ignored.
        Try
            If Not TempJunctions Is Nothing Then
                For Each vjct In TempJunctions
                    vjct.AFTPaintSelected = False
                Next
            End If
        Catch ex As Exception
            'Won't worry about this one
        End Try

        FirstDrag = False
        ' Settles a drag. Clear-output is suppressed so the change calls below do not clear
        ' results.
        If SelectionMoved Then
            SuppressClearOutput = True
            DoCheckSelection = False
            WorkspaceComparer.BuildDiagramRepresentation(False)
            SelectionMoved = False

            Dim Mixed As Boolean = False

            ' A lone label only reports its final location and causes no model change.
            If DiagramWS.Selection.Count = 1 And TypeOf DiagramWS.Selection.First Is AFTDiagramLabel Then
                SelectedObjs.EndLabelMovement(CType(DiagramWS.Selection.First, AFTDiagramLabel).Location)
            Else
                'mark state for all the selected objects
                Dim annotChanged As Boolean = False
                Dim obj As GoObject

                ' Annotations only flag annotChanged, and titles, legends and animation
                ' annotations store their new location in GlobalLayerSettings. The first other
                ' object triggers one ModelChangeEffect and ends the loop. Example: with a legend
                ' and then a junction, the legend's location is saved, but objects after the
                ' junction are not examined.
                For Each obj In DiagramWS.Selection
                    If TypeOf obj Is AFTView_Annotation Or TypeOf obj Is AFTDiagramAnnotationLine Or TypeOf obj Is Graphics.AFTView_GraphAnnotation Then
                        annotChanged = True
                    ElseIf TypeOf obj Is GoAFTText Then
                        GlobalLayerSettings.TitleLocation = obj.Location
                    ElseIf TypeOf obj Is GoAFTLegend Then
                        If obj Is LBL_Legend Then
                            GlobalLayerSettings.LegendLocation = obj.Location
                        ElseIf obj Is LBL_ColorMapLegend Then
                            GlobalLayerSettings.ColorMapLegendLocation = obj.Location
                        ElseIf obj Is LBL_ScenarioComparisonLegend Then
                            GlobalLayerSettings.SCLegendLocation = obj.Location
                        ElseIf obj Is LBL_DesignAlertLegend Then
                            GlobalLayerSettings.DALegendLocation = obj.Location
                        End If
                    ElseIf TypeOf obj Is Graphics.AFTAnimationScaleAnnotation Then
                        ' The animation scale annotation shares its stored location with the color
                        ' map legend.
                        GlobalLayerSettings.ColorMapLegendLocation = obj.Location
                    ElseIf TypeOf obj Is Graphics.AFTAnimationTimestepAnnotation Then
                        GlobalLayerSettings.AnimationTimeLabelLocation = obj.Location
                    Else
                        ModelChangeEffect(-1, True, Mixed)
                        Exit For
                    End If
                Next

                ' A set suppression flag skips undo recording for this one move and is then
                ' cleared. Otherwise a movement action is recorded if model objects are selected.
                ' If none are, an annotation resize is closed when annotations moved, and a pipe
                ' vertex move otherwise.
                If SelectedObjs.SuppressWorkspaceUndo = False Then
                    If SelectedObjs.AnySelected Then
                        SelectedObjs.SelectionMoved(UndoRedoMgr.ActionSetTypeEnum.actionSetWkspcMovement, True)
                    Else
                        If annotChanged Then
                            SelectedObjs.AnnotationEndResize()
                        Else
                            SelectedObjs.PipeVertexEndMove()
                        End If
                    End If
                Else
                    SelectedObjs.SuppressWorkspaceUndo = False
                End If
            End If

            ' When ModelChangeEffect reports Mixed, the diagram change is undone and the rest of
            ' the handler is skipped.
            If Mixed Then
                DiagramWS.Undo()
                Return
            End If

            Dim i As GoCollectionEnumerator = DiagramWS.Selection.GetEnumerator()

            ' The count-bounded loop steps the enumerator once per selected item.
            For k As Integer = 0 To (DiagramWS.Selection.Count - 1)
                i.MoveNext()
                Select Case True
                    Case TypeOf i.Current Is AFTDiagramImage
                        ' With snap-to-grid on, a moved junction is pushed off any junction it
                        ' landed on and then snapped. A selected image and a selected junction
                        ' view are handled the same way, through the image's parent.
                        If Not ComponentData.WorkspacePref.SnapToGrid = GlobalDeclarations.SnapToGridEnum.SnapToGridOff Then
                            ' We need to align a junction back to the grid on mouse up for moved junctions that are at the workspace edge. 
                            MoveJunctionOffAJunction(CType(CType(i.Current, AFTDiagramImage).Parent, AFTView_Junction), DiagramWS)
                            CType(i.Current.Parent, AFTView_Junction).AFTSnapToGrid(DiagramWS)
                        End If
                        With CType(i.Current.Parent, AFTView_Junction).AFTJunction
                            JctChangeEffect(.JctIndex, False)
                        End With

                    Case TypeOf i.Current Is AFTView_Junction
                        If Not ComponentData.WorkspacePref.SnapToGrid = GlobalDeclarations.SnapToGridEnum.SnapToGridOff Then
                            ' We need to align a junction back to the grid on mouse up for moved junctions that are at the workspace edge. 
                            MoveJunctionOffAJunction(CType(i.Current, AFTView_Junction), DiagramWS)
                            CType(i.Current, AFTView_Junction).AFTSnapToGrid(DiagramWS)
                        End If
                        With CType(i.Current, AFTView_Junction).AFTJunction
                            JctChangeEffect(.JctIndex, False)
                        End With
                    ' Moved pipes are only flagged changed, with no snapping.
                    Case TypeOf i.Current Is AFTView_Pipe
                        PipeChangeEffect(CType(i.Current, AFTView_Pipe).AFTPipe.PipeIndex, False)
                End Select
            Next

            If DiagramWS.Selection.Count > 0 Then
                ' The model status is not touched when the first selected item is a label.
                If TypeOf DiagramWS.Selection.First Is AFTDiagramLabel Then
                Else
                    SetModelStatus(False, False, True)
                    ModelChangeEffect(-1, False, False)
                End If
            End If

            UpdateSelectionCount()
            UndoFlag = GlobalDeclarations.editEnum.EditGO
            CheckForClearOutput(UndoRedoMgr.actionListArchetypeEnum.listArchetypeWorkspace, 1, UndoRedoMgr.actionListEnum.actionListUndo)
        End If

        If e.Button = MouseButtons.Middle Then
            DiagramWS.AbortTransaction()
            Exit Sub
        Else
            setcursor()
        End If

        ' Outside the pipe-drawing modes, Ctrl, or Shift outside the annotate modes, ends the
        ' gesture here. The mode becomes DrawMultiplePipe if HoldWorkspaceState is set, otherwise
        ' None, so no annotation, pipe or junction is created by this release.
        If WorkspaceMode = GlobalDeclarations.workspaceModeEnum.workspaceModeDrawMultiplePipe Or WorkspaceMode = GlobalDeclarations.workspaceModeEnum.workspaceModeDrawSinglePipe Then
        Else
            If My.Computer.Keyboard.CtrlKeyDown Or (My.Computer.Keyboard.ShiftKeyDown And Not (WorkspaceMode = GlobalDeclarations.workspaceModeEnum.workspaceModeAnnotate Or WorkspaceMode = GlobalDeclarations.workspaceModeEnum.workspaceModeGraphAnnotate)) Then
                If HoldWorkspaceState Then
                    WorkspaceMode = GlobalDeclarations.workspaceModeEnum.workspaceModeDrawMultiplePipe
                Else
                    WorkspaceMode = GlobalDeclarations.workspaceModeEnum.workspaceModeNone
                End If
                UpdateSelectionCount()
                TimerRightMouseDown.Stop()
                globalToolTip.Hide()
                DiagramWS.AbortTransaction()
                Exit Sub
            End If
        End If

        ' Panning needs no further processing.
        If WorkspaceMode = GlobalDeclarations.workspaceModeEnum.workspaceModePan Then
            DiagramWS.AbortTransaction()
            Exit Sub
        End If

        ShowLockState = ShowLockStateEnum.None

        ' If moving was turned off, it is turned back on. An empty selection is refilled from
        ' AFTLastSelection.
        If DiagramWS.AllowMove = False Then
            DiagramWS.AllowMove = True
            If DiagramWS.Selection.Count = 0 Then
                DiagramWS.Selection.AddRange(DiagramWS.AFTLastSelection)
            End If
        End If
        DiagramWS.Invalidate()

        TimerRightMouseDown.Stop()

        'Option 1: Left mouse button held down.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Left release: completes the action of the current mode.
            Select Case WorkspaceMode
                Case GlobalDeclarations.workspaceModeEnum.workspaceModeAnnotate
                    ' Registers the annotation being drawn, then adds its leader line to the
                    ' document. The line's first point goes 50 units below the annotation at its
                    ' left edge, e.g. X=100 and bottom 200 give (100, 250).
                    Dim TmpAnnotation As Annotation = ComponentData.AnnotationMgr.CreateNew(GoCurrentAnnotation)
                    'Add it to the Document
                    DiagramWS.Document.Add(GoCurrentAnnotation.Line)
                    GoCurrentAnnotation.Line.SetPoint(0, (New Point(GoCurrentAnnotation.Location.X, GoCurrentAnnotation.Bottom + 50)))
                    LayerAddOrRemoveItems(False)

                    ' The border shape follows the toolbox tag; an unlisted tag leaves the shape
                    ' unchanged.
                    Select Case ToolboxAnnotation.Tag.ToString
                        Case "Text Annotation", "Rectangle"
                            GoCurrentAnnotation.BorderShape = Annotation.AnnotationShapeEnum.Rectangle
                        Case "Ellipse"
                            GoCurrentAnnotation.BorderShape = Annotation.AnnotationShapeEnum.Ellipse
                        Case "Rounded Rectangle"
                            GoCurrentAnnotation.BorderShape = Annotation.AnnotationShapeEnum.RoundedRectangle
                        Case "Diamond"
                            GoCurrentAnnotation.BorderShape = Annotation.AnnotationShapeEnum.Diamond
                        Case "Hexagon"
                            GoCurrentAnnotation.BorderShape = Annotation.AnnotationShapeEnum.Hexagon
                        Case "Line"
                            GoCurrentAnnotation.BorderShape = Annotation.AnnotationShapeEnum.Line
                            GoCurrentAnnotation.Line.Visible = True
                            ' For a line, the leader is shown and spans from the release point
                            ' back to the mouse-down point.
                            GoCurrentAnnotation.Line.SetPoint(0, (DiagramWS.LastInput.DocPoint))
                            GoCurrentAnnotation.Line.SetPoint(1, (New Point(MouseDownPoint.X, MouseDownPoint.Y)))
                        Case "Octagon"
                            GoCurrentAnnotation.BorderShape = Annotation.AnnotationShapeEnum.Octagon

                        Case "Pentagon"
                            GoCurrentAnnotation.BorderShape = Annotation.AnnotationShapeEnum.Pentagon

                        Case "Cloud"
                            GoCurrentAnnotation.BorderShape = Annotation.AnnotationShapeEnum.Cloud

                        Case "Triangle"
                            GoCurrentAnnotation.BorderShape = Annotation.AnnotationShapeEnum.Triangle
                    End Select

                    With ComponentData.AnnotationMgr
                        ' Defaults are applied with True, and a line shape always shows its line.
                        ' The addition is recorded as one undo set before the annotation's
                        ' properties are opened.
                        TmpAnnotation = .SetDefaults(TmpAnnotation, True)
                        If TmpAnnotation.Shape = Annotation.AnnotationShapeEnum.Line Then
                            TmpAnnotation.LineShow = True
                        End If
                        UndoRedoManager.AddAction_WorkspaceAdd(UndoRedoMgr.actionObjTypeEnum.actionObjTypeAnnotation, TmpAnnotation.ID, UndoRedoMgr.ActionSetTypeEnum.actionSetWkspcAdd)
                    End With

                    UndoRedoManager.FinalizeUndoSet()
                    LoadAnnotationForm(TmpAnnotation)

                Case GlobalDeclarations.workspaceModeEnum.workspaceModeGraphAnnotate
                    'Add a graph annotation that will be set up later with the appropriate data

                    Dim newObj As Annotation = ComponentData.AnnotationMgr.CreateNew(GoCurrentAnnotation)
                    'Add it to the Document
                    DiagramWS.Document.Add(GoCurrentAnnotation.Line)

                    ' Built like a text annotation, but always rectangular, with defaults applied
                    ' using False.
                    GoCurrentAnnotation.Line.SetPoint(0, (New Point(GoCurrentAnnotation.Location.X, GoCurrentAnnotation.Bottom + 50)))

                    LayerAddOrRemoveItems(False)

                    GoCurrentAnnotation.BorderShape = Annotation.AnnotationShapeEnum.Rectangle

                    With ComponentData.AnnotationMgr
                        newObj = .SetDefaults(newObj, False)
                        If newObj.Shape = Annotation.AnnotationShapeEnum.Line Then
                            newObj.LineShow = True
                        End If
                        UndoRedoManager.AddAction_WorkspaceAdd(UndoRedoMgr.actionObjTypeEnum.actionObjTypeAnnotation, newObj.ID, UndoRedoMgr.ActionSetTypeEnum.actionSetWkspcAdd)
                    End With

                    UndoRedoManager.FinalizeUndoSet()

                    ' Graph data is reinitialized directly when results exist; otherwise it is
                    ' reloaded first.
                    If OutputData.IsThereOutput Then
                        FORMGraphData.ReInit()
                    Else
                        FORMGraphData.ReLoad()
                        FORMGraphData.ReInit(True)
                    End If

                    ' Opens the graph definition UI and leaves only the new graph annotation
                    ' selected.
                    CType(newObj.GoAnnotation, Graphics.AFTView_GraphAnnotation).ShowGraphDefinitionUI()

                    DiagramWS.Selection.Clear()
                    DiagramWS.Selection.Add(newObj.GoAnnotation)

                Case GlobalDeclarations.workspaceModeEnum.workspaceModeDrawSinglePipe, GlobalDeclarations.workspaceModeEnum.workspaceModeDrawMultiplePipe

                    'Redraw the pipe with pipe drawing enabled
                    If DiagramWS.AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.Isometric Then
                        ' Only isometric drawing snaps the finished pipe to the grid.
                        GoCurrentPipe.AFTSnapToGrid(DiagramWS)
                    End If
                    PipeChangeEffect(GoCurrentPipe.AFTPipe.PipeIndex, True)

                    GoCurrentPipe.AFTPipe.UpdateLabel()
                    UpdateObjectLabel(GoCurrentPipe)

                    DiagramWS.Selection.Clear()

                    Dim Mixed As Boolean = False

                    ModelChangeEffect(-1, True, Mixed)

                    ' The pipe at PipeIndex is switched and deleted if its segment is too small or
                    ' ModelChangeEffect reported Mixed. Only a kept pipe gets an undo entry.
                    If PipeSegmentTooSmall(PipeIndex) Or Mixed Then
                        SwitchAndDelPipe(PipeIndex, 0, True)
                    Else
                        UndoRedoManager.AddAction_WorkspaceAdd(UndoRedoMgr.actionObjTypeEnum.actionObjTypePipe, PipeObj(GoCurrentPipe.AFTPipe.PipeIndex).Number, UndoRedoMgr.ActionSetTypeEnum.actionSetWkspcAdd)
                        UndoRedoManager.FinalizeUndoSet()
                    End If

                    UndoFlag = GlobalDeclarations.editEnum.EditNone

                Case GlobalDeclarations.workspaceModeEnum.workspaceModeDrawMultipleJunctions
                    'If the run or solve button is active- don't let them draw a junction
                    Dim UserCanceled As Boolean = False
                    ' Clearing output can be cancelled; the mode then returns to None and the
                    ' handler exits before any junction is placed.
                    Graphics.ClearOutputWindows(False, True, True, UserCanceled, True)
                    If UserCanceled Then
                        'the user canceled so set it back.
                        WorkspaceMode = GlobalDeclarations.workspaceModeEnum.workspaceModeNone
                        Exit Sub
                    End If

                    DiagramWS.StartTransaction()

                    ' Places the junction at the release point inside its own named transaction.
                    JunctionDragEnd(currentMultiJct, DiagramWS.LastInput.DocPoint.X, DiagramWS.LastInput.DocPoint.Y, CtrlKeyDownEnum.None)

                    DiagramWS.FinishTransaction("Insert Junction")

                Case GlobalDeclarations.workspaceModeEnum.workspaceModeNone

                    ' Added to prevent grid lines from being briefly visible after a mouse up event related to moving a graph annotation ROI graphic.
                    Graphics.GraphAnnotationMoving = False

                    ' Trims a rubber-band selection only when no drag was settled above.
                    If DoCheckSelection Then
                        CheckSelection()
                        DoCheckSelection = False
                    End If

                Case GlobalDeclarations.workspaceModeEnum.workspaceModeRenumberWizard
            End Select

            ' A lone selected label marks its parent pipe or junction as changed and is then
            ' deselected, so a label is never left selected by itself.
            If DiagramWS.Selection.Count = 1 Then
                Dim j As GoCollectionEnumerator = DiagramWS.Selection.GetEnumerator()
                j.MoveNext()
                If TypeOf j.Current Is AFTDiagramLabel Then
                    If TypeOf j.Current.Parent Is AFTView_Pipe Then
                        PipeChangeEffect(CType(j.Current.Parent, AFTView_Pipe).AFTPipe.PipeIndex, True)
                    ElseIf TypeOf j.Current.Parent Is AFTView_Junction Then
                        With CType(j.Current.Parent, AFTView_Junction).AFTJunction
                            JctChangeEffect(.JctIndex, True)
                        End With
                    End If
                    DiagramWS.Selection.Clear()
                    DiagramWS.Refresh()
                End If
            End If

            DiagramWS.AllowSelect = True

            UpdateSelectionCount(, True)

            ' Without HoldWorkspaceState, every left-button action is one-shot and the mode
            ' returns to None.
            If HoldWorkspaceState Then
            Else
                WorkspaceMode = GlobalDeclarations.workspaceModeEnum.workspaceModeNone
            End If

        Else

            'Right mouse button held down.
            DiagramWS.Selection.Clear()

            ' Any other release restores the selection saved in selArray; nothing is restored when
            ' it is Nothing.
            If selArray Is Nothing Then
            Else
                For Each i As GoObject In selArray
                    DiagramWS.Selection.Add(i)
                Next
            End If

            UpdateSelectionCount()

            If WorkspaceMode = GlobalDeclarations.workspaceModeEnum.workspaceModeNone Then
                ' If the properties tooltip is showing, this release only hides it; otherwise the
                ' menus are updated and the popup opens at the cursor.
                If ToolTipPropertiesShown Then
                    globalToolTip.Hide()
                    ToolTipPropertiesShown = False
                Else
                    ChangeMenus(FORMMDI.PrimaryWindowActive)

                    FORMMenus.ts_Popupsi.ShowPopup(Cursor.Position)
                End If
            Else
                globalToolTip.Hide()
                ToolTipPropertiesShown = False
            End If

        End If

        'Unset the snap preferred pointindex option when done using it (just dragged a line)
        For Each i As Pipe_Cls In PipeObj
            If i Is Nothing Then
            Else
                With CType(i, Pipe_Cls)
                    If .GoPipe Is Nothing Then
                    Else
                        CType(.GoPipe.RealLink, AFTDiagramPipeRealLink).SnapPreferredPointIndex = -1
                    End If
                End With
            End If
        Next

        DiagramWS.AbortTransaction()


        PrimaryWindowTools.ChangeMenus(FORMMDI.PrimaryWindowActive)

        'PIPE-598: For now, any selection actions on the diagram while the teeWye background worker is auto-orienting tee/wye junctions
        'will not reset these junctions to auto-orient. This bug will instead be addressed during pipe routing with an improved version of this function.

        If Graphics.TeeWyeAutoOrientBackgroundWorker.IsBusy = False Then

            ' If 1 or more junctions are selected after a mouse up right click or mouse-driven ctrl+A event,
            ' set their connected pipes' RealLink TeePipeConnection status to unknown in order to update connected pipes on the next eNet run.  
            If DiagramWS.Selection.Count > 0 Then
                ' Selected pipes and junctions mark their connections with True, while output
                ' clearing is suppressed.
                SuppressClearOutput = True
                For Each i As Integer In SelectedObjs.GetSelectedPipes
                    PipeObj(i).SetConnectedJcts(True)
                Next
                For Each i As Integer In SelectedObjs.GetSelectedJcts
                    JctObj(i).SetConnectedPipes(True)
                Next
                SuppressClearOutput = False
            End If

            ' We need to run the teeWye background worker on mouse up to auto-orient any moved tee/wye junctions. 
            ' TeeWyeAutoOrientBackgroundWorker holds the AutoOrientTeeWyeJunctions function
            Graphics.TeeWyeAutoOrientBackgroundWorker.RunWorkerAsync()
        End If

    End Sub
#End Region

    ''' <summary>
    ''' A selectable annotation, or a Modal request, is selected and shown on the Properties tab, so
    ''' Modal never opens the dialog. Otherwise a modal editor for that single annotation is shown
    ''' and disposed when closed.
    ''' </summary>
    Public Sub LoadAnnotationForm(Annot As Annotation, Optional ByVal Modal As Boolean = False)
        If Annot.WorkspaceAllowSelect Or Modal Then
            DiagramWS.Selection.Clear()
            DiagramWS.Selection.Add(Annot.GoAnnotation)
            FORMMDIControls.tabTop.SelectedTabPage = FORMMDIControls.tbProperties
        Else
            ' Properties
            Dim Form As New AnnotationPropertyEditor_Form

            Form.Initialize({Annot})
            Form.StartPosition = FormStartPosition.CenterScreen
            Form.ShowDialog()
            Form.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Runs after a rubber-band drag from StartPoint to the last input point. Pipes that fail the
    ''' current rectangle style are collected during the loop and removed afterwards, so the
    ''' selection is not changed while it is being enumerated.
    ''' </summary>
    Public Sub CheckSelection()
        Dim i As GoCollectionEnumerator = DiagramWS.Selection.GetEnumerator
        Dim j As Integer
        Dim Objects As New List(Of GoObject)
        Dim SelPipe As AFTView_Pipe

#Region "Set snap preferred pointindex option here for due to a dragged segment line"

        For j = 0 To DiagramWS.Selection.Count - 1
            i.MoveNext()
            Select Case True

                Case TypeOf i.Current Is AFTView_Pipe
                    SelPipe = CType(i.Current, AFTView_Pipe)
                    ' Turn off display for this pipe
                    SuppressClearOutput = True
                    ' Each selected pipe is flagged changed with clear-output suppressed around
                    ' the call.
                    PipeChangeEffect(SelPipe.AFTPipe.PipeIndex, False)
                    SuppressClearOutput = False

                    ' A drag no wider or taller than about 5 units keeps the pipe selected without
                    ' testing. Example: StartPoint.X 100 and release X 103 give 105 >= 103 and 100
                    ' <= 108, so the test is skipped.
                    If StartPoint.X + 5 >= DiagramWS.LastInput.DocPoint.X Then
                        If StartPoint.X <= DiagramWS.LastInput.DocPoint.X + 5 Then
                            ' Too narrow a rectangle- Avoid bug on very thin rectangle
                            Exit Select
                        End If
                    End If
                    If StartPoint.Y + 5 >= DiagramWS.LastInput.DocPoint.Y Then
                        If StartPoint.Y <= DiagramWS.LastInput.DocPoint.Y + 5 Then
                            ' Too narrow a rectangle- Avoid bug on very thin rectangle
                            Exit Select
                        End If
                    End If

                    Select Case DiagramWS.SelectInRectangleStyle

                        ' In intersect mode a pipe whose path misses the rectangle is dropped; in
                        ' contain mode a pipe not fully inside it is dropped. Any other style
                        ' keeps every pipe.
                        Case GoPickInRectangleStyle.SelectableOnlyIntersectsBounds
                            If SelPipe.PipeIntersectsRectangle(AFTDiagram.AFTGetRectangleFrom2Points(StartPoint, DiagramWS.LastInput.DocPoint)) Then
                            Else
                                Objects.Add(SelPipe)
                            End If

                        Case GoPickInRectangleStyle.SelectableOnlyContained
                            If SelPipe.PipeIsInRectangle(AFTDiagram.AFTGetRectangleFrom2Points(StartPoint, DiagramWS.LastInput.DocPoint)) Then
                            Else
                                Objects.Add(SelPipe)
                            End If
                        Case Else
                    End Select
                Case Else
            End Select
        Next

        ' The status flags differ only in whether results exist.
        If OutputData.IsThereOutput Then
            SetModelStatus(False, False, False)
        Else
            SetModelStatus(False, False, True)
        End If

        ' Failures while removing collected pipes are ignored.
        Try
            If Objects.Count > 0 Then
                For Each Member As GoObject In Objects
                    DiagramWS.Selection.Remove(Member)
                Next
            End If
        Catch ex As Exception
            'whatever
        End Try
#End Region
    End Sub

    ''' <summary>
    ''' Replaces the view's selection with every junction, pipe and annotation whose Selected flag
    ''' is set, scanning each collection from index 1. When EXE_Mode is set, errors are skipped line
    ''' by line.
    ''' </summary>
    Friend Sub SelectionWorkspaceUpdate(ByVal vw As GoView)
        If EXE_Mode Then
            On Error Resume Next
        End If
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim TmpJct As JunctionCommon
        Dim TmpPipe As Pipe_Cls
        Dim TmpAnnotation As Annotation
        Dim AnyLocked As Boolean = False
        Dim AnySpecial As Boolean = False

        vw.Selection.Clear()

        For i = 1 To GlobalDeclarations.MaxJctIndex
            TmpJct = GlobalDeclarations.JctObj(i)

            ' If the Junction is selected, plot it
            If TmpJct.Selected Then
                ' A junction is selected through its image, not the junction node.
                vw.Selection.Add(TmpJct.GoJunction.Image)
                If TmpJct.Locked Then
                    AnyLocked = True
                End If
                ' Only junctions can turn on the special-condition menu.
                If TmpJct.SpecialCondition > 0 Then
                    AnySpecial = True
                End If
            End If

            TmpJct = Nothing
        Next i

        For j = 1 To GlobalDeclarations.MaxPipeIndex
            TmpPipe = GlobalDeclarations.PipeObj(j)

            ' If the Pipe is selected, plot it
            If TmpPipe.Selected Then
                vw.Selection.Add(TmpPipe.GoPipe)
                If TmpPipe.Locked Then
                    AnyLocked = True
                End If
            End If

            TmpPipe = Nothing
        Next j

        For k = 1 To ComponentData.AnnotationMgr.NumAnnotations
            TmpAnnotation = ComponentData.AnnotationMgr.Annotation(k)

            'If the Annotation is selected, plot it
            If TmpAnnotation.Selected Then
                vw.Selection.Add(TmpAnnotation.GoAnnotation)
                If TmpAnnotation.Locked Then
                    AnyLocked = True
                End If
            End If

            TmpAnnotation = Nothing
        Next k

        ' One locked object among the selected ones is enough to set lock state 1.
        If AnyLocked Then
            PrimaryWindowTools.SetLockState(1)
        Else
            PrimaryWindowTools.SetLockState(0)
        End If
        If AnySpecial Then
            SetSpclCondMenu((True))
        Else
            SetSpclCondMenu((False))
        End If
    End Sub

#Region "Workspace_MouseDown"


#End Region
End Class
