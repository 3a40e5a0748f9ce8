' Keeps the selection flags of junctions, pipes and annotations in step with a diagram view's
' selection, finishes the drop of a newly drawn pipe or junction, and saves or restores the
' workspace view's position and scale. Pipes and junctions live in the 1-based arrays PipeObj and
' JctObj, whose upper slots are MaxPipeIndex and MaxJctIndex; new objects are appended at that top
' slot and removed from it again when a drop is rejected. A junction drop can split a pipe (Shift)
' or merge into another junction (Ctrl), using the two picking helpers at the end. The Last* view
' fields on DiagramWS are written by the save and clear routines and read back by the restore
' routine.
Option Strict Off
Option Explicit On
Imports Northwoods.Go
Imports Microsoft.VisualBasic.CompilerServices
Imports VB = Microsoft.VisualBasic

Partial Friend Class Workspace_Form
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Walks every junction, pipe and annotation and sets its Selected flag from membership in
    ''' vw.Selection. It collects whether any selected item is locked and whether any selected
    ''' annotation is a graph, then updates the tabs, the lock state and the selected-object arrays.
    ''' </summary>
    Friend Sub SelectionArraysUpdate(ByVal vw As GoView, Optional ByRef SelectMode As Integer = 0)

        ' The error handler is installed only in EXE_Mode; otherwise errors raised here propagate.
        If EXE_Mode Then On Error Resume Next
        Dim i, j, k As Integer
        Dim LockFlag As Boolean

        LockFlag = False
        Dim SpecialCondFlag As Boolean
        SpecialCondFlag = False
        Dim j1 As JunctionCommon

        ' Junctions
        For j = 1 To MaxJctIndex
            j1 = JctObj(j)
            ' A junction counts as selected when either its image or the junction object itself is
            ' in the selection.
            If vw.Selection.Contains(j1.GoJunction.Image) Or _
               vw.Selection.Contains(j1.GoJunction) Then
                j1.Selected = True
                If j1.Locked Then LockFlag = True
                If j1.SpecialCondition > 0 Then SpecialCondFlag = True
            Else
                j1.Selected = False
            End If
            j1 = Nothing
        Next j

        ' Pipes
        Dim p1 As Pipe_Cls
        For j = 1 To MaxPipeIndex
            p1 = PipeObj(j)
            If vw.Selection.Contains(p1.GoPipe) Then
                p1.Selected = True
                If p1.Locked Then LockFlag = True
            Else
                p1.Selected = False
            End If
            p1 = Nothing
        Next j

        ' Annotations
        Dim HasGraphics As Boolean = False
        Dim ann As Annotation
        For k = 1 To AnnotationMgr.NumAnnotations
            ann = AnnotationMgr(k)
            If vw.Selection.Contains(ann.GoAnnotation) Then
                ann.Selected = True
                If ann.Locked Then LockFlag = True
                ' One selected graph annotation is enough to make the graph list tab visible
                ' below.
                If TypeOf ann.GoAnnotation Is Graphics.AFTView_GraphAnnotation Then HasGraphics = True
            Else
                ann.Selected = False
            End If
            ann = Nothing
        Next k

        FORMMDIControls.tbGraphList.Visible = HasGraphics
        FORMMDIControls.tbGraphList.PageVisible = HasGraphics
        ' When the graph tab is hidden while it was the active page, the scenario tab is activated
        ' instead; when it is visible it becomes the active page; a hidden but inactive tab
        ' changes nothing.
        If Not FORMMDIControls.tbGraphList.Visible And FORMMDIControls.tabTop.SelectedTabPage Is FORMMDIControls.tbGraphList Then
            FORMMDIControls.tabTop.SelectedTabPage = FORMMDIControls.tbScenario
        Else
            If FORMMDIControls.tbGraphList.Visible Then FORMMDIControls.tabTop.SelectedTabPage = FORMMDIControls.tbGraphList
        End If

        ' LockFlag is True if any selected junction, pipe or annotation is locked.
        PrimaryWindowTools.SetLockState(LockFlag)
        SetSelectedArrays()

    End Sub

#Disable Warning IDE1006 ' Naming Styles
    ''' <summary>
    ''' Without a second anchor vertex, the coordinate closer to the anchor is snapped to it.
    ''' Example: anchor (100,100) and point (103,150) give |dx|=3 &lt; |dy|=50, so X becomes 100 and
    ''' the segment is vertical. On a tie Y is snapped, giving a horizontal segment.
    ''' </summary>
    Friend Sub ForceVertHoriz(ByRef X As Single, ByRef Y As Single, ByRef CurrentPipe As Integer)
#Enable Warning IDE1006 ' Naming Styles
        Dim Slope As Single
        If PipeAnchor2 > 0 Then
            With PipeObj(CurrentPipe)
                Slope = 0
                ' Equal X values mean a vertical anchor segment, so the method returns before the
                ' slope division, whose divisor would be zero.
                If .Xwksp(PipeAnchor1) = .Xwksp(PipeAnchor2) Then Exit Sub
                Slope = (.Ywksp(PipeAnchor1) - .Ywksp(PipeAnchor2)) / (.Xwksp(PipeAnchor1) - .Xwksp(PipeAnchor2))
            End With
        ElseIf Math.Abs(AnchorX - X) < Math.Abs(AnchorY - Y) Then
            X = AnchorX
        Else
            Y = AnchorY
        End If
    End Sub

    Friend Sub VSC_ToolboxScroll_Change(ByVal newScrollValue As Integer)

        If EXE_Mode Then On Error Resume Next

    End Sub

    ''' <summary>
    ''' After recording the view, the handles of a lone selected pipe are hidden and then shown
    ''' again. This runs only when exactly one pipe and no junctions or annotations are selected.
    ''' </summary>
    Friend Sub VSC_Workspace_Change(ByVal newScrollValue As Integer)

        If EXE_Mode Then On Error Resume Next
        SaveLastWorkspaceView(True)

        If SelectedObjs.NumSelectedPipes = 1 And SelectedObjs.NumSelectedJcts = 0 And SelectedObjs.NumSelectedAnnotations = 0 Then HidePipeHandles(True)
        If (SelectedObjs.NumSelectedPipes = 1) And (SelectedObjs.NumSelectedJcts = 0) And (SelectedObjs.NumSelectedAnnotations = 0) Then ShowPipeHandles(SelectedObjs.GetSelectedPipe(1))

    End Sub

    Private Function NumberSelectedObjects() As Integer

        NumberSelectedObjects = SelectedObjs.NumTotalSelected

    End Function

    ''' <summary>
    ''' Runs when the mouse is released after dragging a pipe. In the draw modes the new pipe is
    ''' discarded if its segment is too small or the model update reports an error. The pipe is then
    ''' refreshed, adjusted and selected according to the mode.
    ''' </summary>
    Friend Sub PipeDrawingEnd()

        ' *************** end of pipe dragging (after dropping left mouse button) *************

        If ViewerVersion Then Exit Sub
        ' PipeIndex must point at a real pipe; zero or negative means no pipe was being drawn.
        If PipeIndex <= 0 Then Exit Sub

        Dim ErrorFlagreturn As Boolean
        Dim SmallFlag As Boolean
        If Me.WorkspaceMode = workspaceModeEnum.workspaceModeDrawSinglePipe Or Me.WorkspaceMode = workspaceModeEnum.workspaceModeDrawMultiplePipe Then
            ModelChangeEffect(-1, True, ErrorFlagreturn)
            ' A rejected pipe is assumed to be the newest entry, so the top slot at MaxPipeIndex
            ' is released, its tag deleted and the array shrunk by one.
            If PipeSegmentTooSmall(PipeIndex) Or ErrorFlagreturn Then
                PipeTagRegister.DeleteTag(PipeObj(MaxPipeIndex).Number, _
                                          ScenarioMgr.CurrentPathName, False)
                PipeObj(MaxPipeIndex) = Nothing
                MaxPipeIndex = MaxPipeIndex - 1
                ' When the count drops to zero the array is not resized; only the slot is cleared.
                If MaxPipeIndex > 0 Then ReDim Preserve PipeObj(MaxPipeIndex)
                FirstGraphic = False
                Exit Sub
            End If
        Else
            SmallFlag = PipeSegmentTooSmall(PipeIndex)
        End If

        PipeChangeEffect(PipeIndex, True)

        PipeObj(PipeIndex).UpdateLabel(True)

        If Me.WorkspaceMode = workspaceModeEnum.workspaceModeDrawSinglePipe Or Me.WorkspaceMode = workspaceModeEnum.workspaceModeDrawMultiplePipe Then
            ModelChangeEffect(-1, True, ErrorFlagreturn)
            ' The size and error check is repeated after the pipe's effects and label were
            ' applied; this rejection also returns the workspace to the no-drawing mode.
            If PipeSegmentTooSmall(PipeIndex) Or ErrorFlagreturn Then
                PipeTagRegister.DeleteTag(PipeObj(MaxPipeIndex).Number, _
                                          ScenarioMgr.CurrentPathName, False)
                PipeObj(MaxPipeIndex) = Nothing
                MaxPipeIndex = MaxPipeIndex - 1
                If MaxPipeIndex > 0 Then ReDim Preserve PipeObj(MaxPipeIndex)
                FirstGraphic = False
                Me.WorkspaceMode = workspaceModeEnum.workspaceModeNone
                Exit Sub
            End If
        Else
            SmallFlag = PipeSegmentTooSmall(PipeIndex)
        End If

        'Don't draw multiple pipes
        If WorkspaceMode = workspaceModeEnum.workspaceModeDrawSinglePipe Then
            ' In single-pipe mode the new pipe is left unselected; in multiple-pipe mode it stays
            ' selected, so its handles can be shown at the end.
            PipeObj(PipeIndex).Selected = False
        Else
            PipeObj(PipeIndex).Selected = True
        End If

        PipeChangeEffect(PipeIndex, True)

        AdjustSinglePipe(PipeIndex)
        ModelChangeEffect(-1, False, False)
        SetModelStatus(False, False, True)

        PipeObj(PipeIndex).UpdateLabel(True)
        ' Handles are shown only when the single selection is exactly one pipe.
        If SelectedObjs.NumSelectedPipes = 1 And SelectedObjs.NumSelectedJcts = 0 And SelectedObjs.NumSelectedAnnotations = 0 Then ShowPipeHandles(SelectedObjs.GetSelectedPipe(1))
    End Sub

    ''' <summary>
    ''' Creates a junction of JctType at (X,Y) in a new top array slot, gives it the next free
    ''' number, and builds its icon and label. It then handles the modifier key: Shift may split a
    ''' pipe, Ctrl may morph into an overlapped junction, and no key records an undo add. Afterwards
    ''' it finalizes the undo set, resolves overlaps, and refreshes the model unless
    ''' SupressVisualRefresh is set.
    ''' </summary>
    Friend Sub JunctionDragEnd(ByRef JctType As GlobalDeclarations.JunctionTypeEnum, _
                                ByRef X As Single, _
                                ByRef Y As Single, _
                                ByVal ctrlkeydown As CtrlKeyDownEnum, _
                                Optional ByVal SupressVisualRefresh As Boolean = False, _
                                Optional ByVal FileName As String = Nothing, _
                                Optional ByVal JunctionName As String = "")


        'this code is called when :
        '1 - a new junction is dragged into the workspace (or dropped on top of a pipe
        '2 - a replacement of a regular junction with a special condition is done
        '3 - an expansion of a special condition back to regular junctor the special condition is done
        '4 - the process regional boundary is being drawn

        ' *************** end of junction dragging (after dropping left mouse button) *************

        If Not OKToAddNewJunction() Then Exit Sub

        Dim X3, iObj, JctIndexInt, JctIndexExt As Integer
        Dim splitpoint As PointF
        Dim vertIndex, PipeIndexInt As Integer

        ' JctIndexInt is the junction's number while iObj is its array slot; the two differ and
        ' are used for different calls below.
        JctIndexInt = FindAvailJctNum(-1)
        MaxJctIndex = MaxJctIndex + 1
        iObj = MaxJctIndex

        CreateJctObject("", iObj, JctType, False, X3)
        JctObj(iObj).Number = JctIndexInt
        With JctObj(iObj)
            .CenterX = X
            .CenterY = Y
        End With

        LoadAndSetupJctIcon(iObj, DiagramWS, True, 0, ctrlkeydown, False)

        SetupObjectLabel(JctObj(iObj).GoJunction)
        JctObj(iObj).GoJunction.AFTLabel.Text = JctObj(iObj).LabelText
        JctObj(iObj).GoJunction.AFTAlignLabel(AFTDiagramAlign.TopCenter)

        JctObj(iObj).UpdateJctLabel(True)

        'User drops a junction on a pipe
        Dim KeepSearching As Boolean = False

        If ctrlkeydown = CtrlKeyDownEnum.Shift Then
            Dim UseVertex As Boolean = False
            ' A drop onto a pipe's first or last point returns False, so only interior vertices or
            ' segment crossings split a pipe.
            If JctDroppedOnPipe(iObj, PipeIndexInt, vertIndex, splitpoint, UseVertex) Then
                If OKToAddNewPipe() Then
                    ' split pipe into two pipes by this junction

                    SplitPipeIntoTwo(PipeIndexInt, splitpoint, vertIndex, iObj, UseVertex)

                    ' KeepSearching forces AutoConnectAll below even when object status display is
                    ' off.
                    KeepSearching = True
                End If
            End If
            If DiagramWS.GridSnapDrag = GoViewSnapStyle.After Then
                JctObj(iObj).GoJunction.AFTSnapToGrid(DiagramWS, UndoRedoMgr.ActionSetTypeEnum.actionSetUndefined)
                MoveJunctionOffAJunction(JctObj(iObj).GoJunction, DiagramWS, False)
            End If

        ElseIf ctrlkeydown = CtrlKeyDownEnum.Ctrl Then

            Dim jct As JunctionCommon
            jct = JctDroppedOnJct(JctObj(iObj).GoJunction)
            If jct Is Nothing Then
                'do nothing on a drop, no other junction was sourounded
            Else
                ' MorphJunction returns the tag of the resulting junction; 0 ends the method
                ' before the undo set is finalized or the model is refreshed.
                JctIndexExt = MorphJunction(jct, JctObj(iObj), True)

                If JctIndexExt = 0 Then
                    Exit Sub
                Else
                    ' Later code indexes JctObj, so the returned tag is converted back to an array
                    ' slot.
                    iObj = JctIndexFromTag(JctIndexExt)
                End If
            End If
            ApplyPipeAndJunctionLayers() 'layers for added junctions
            If DiagramWS.GridSnapDrag = GoViewSnapStyle.After Then
                JctObj(iObj).GoJunction.AFTSnapToGrid(DiagramWS, UndoRedoMgr.ActionSetTypeEnum.actionSetUndefined)
            End If
        Else
            ' Only a plain drop records a workspace-add undo action in this method.
            UndoRedoManager.AddAction_WorkspaceAdd(UndoRedoMgr.actionObjTypeEnum.actionObjTypeJct, JctIndexInt, UndoRedoMgr.ActionSetTypeEnum.actionSetWkspcAdd)

        End If

        UndoRedoManager.FinalizeUndoSet(False) 'finalize the add junction set at this point

        ' The overlap resolution is skipped for Ctrl drops. JunctionWasMoved, passed to
        ' MoveJunctionOffAJunction, is then read to decide whether to log the move.
        If ComponentData.WorkspacePref.SnapToGrid And ctrlkeydown <> CtrlKeyDownEnum.Ctrl Then
            MoveJunctionOffAJunction(JctObj(iObj).GoJunction, DiagramWS, JunctionWasMoved)
            If SupressVisualRefresh Then
                If JunctionWasMoved Then
                    ' The first ReDim creates slots 0 and 1 and writes to slot 1, leaving slot 0
                    ' empty; each later entry grows the upper bound by one. Each entry is the file
                    ' name, a tab and the junction label.
                    If JunctionMovedNotificationString Is Nothing Then
                        ReDim JunctionMovedNotificationString(1)
                        JunctionMovedNotificationString(UBound(JunctionMovedNotificationString)) = FileName & Chr(9) & JctObj(iObj).LabelText
                    Else
                        ReDim Preserve JunctionMovedNotificationString(UBound(JunctionMovedNotificationString) + 1)
                        JunctionMovedNotificationString(UBound(JunctionMovedNotificationString)) = FileName & Chr(9) & JctObj(iObj).LabelText
                    End If
                End If
            End If
        End If

        If Not SupressVisualRefresh Then
            ModelChangeEffect(-1, True, False)

        End If
        If FORMMenus.tb_View_ShowObjectStatus.Pressed = True Or KeepSearching Then
            AutoConnectAll(True, False)

        End If

        If Not SupressVisualRefresh Then
            JctChangeEffect(iObj, True)
            SetModelStatus(False, False, True)
        End If

        ' The selection is cleared after the drop, and the status bar is refreshed for the empty
        ' selection.
        DiagramWS.Selection.Clear()
        FORMMDI.UpdateStatusBarObjectInfo(False, False)

    End Sub

    ''' <summary>
    ''' Copies the current position and scale into the Last* fields, writing each only when it
    ''' differs.
    ''' </summary>
    Friend Sub SaveLastWorkspaceView(Optional ByRef UseScrollTag As Boolean = False)

        If Not DiagramWS.LastDocPosition.Equals(DiagramWS.DocPosition) Then DiagramWS.LastDocPosition = DiagramWS.DocPosition
        If DiagramWS.LastDocScale <> DiagramWS.DocScale Then DiagramWS.LastDocScale = DiagramWS.DocScale
        If Not SaveLastViewFlag Then Exit Sub
    End Sub
    ''' <summary>
    ''' Scale is applied before position, so the stored position is the last value set on the view.
    ''' </summary>
    Friend Sub RestoreLastWorkspaceView()

        DiagramWS.DocScale = DiagramWS.LastDocScale
        DiagramWS.DocPosition = DiagramWS.LastDocPosition

    End Sub

    ''' <summary>
    ''' Making the Last* values equal the current view means a later restore leaves the view
    ''' unchanged.
    ''' </summary>
    Friend Sub ClearLastView()

        DiagramWS.LastDocScale = DiagramWS.DocScale
        DiagramWS.LastDocPosition = DiagramWS.DocPosition

    End Sub
    ''' <summary>
    ''' A zoom of 0 selects "Fit"; otherwise the scale fraction is passed as a percentage string, so
    ''' 1.5 becomes "150". The position is applied after the zoom.
    ''' </summary>
    Friend Sub SetLastWorkspaceViewParameters(ByRef LastWorkspaceXValue As Single, _
                                              ByRef LastWorkspaceYValue As Single, _
                                              ByRef LastZoom As Single)

        If LastZoom = 0 Then
            FORMMenus.DoZoom(("Fit"), DiagramWS)
        Else
            FORMMenus.DoZoom(CStr(LastZoom * 100), DiagramWS)
        End If

        DiagramWS.DocPosition = New System.Drawing.PointF(LastWorkspaceXValue, LastWorkspaceYValue)

    End Sub

    ''' <summary>
    ''' LastZoom receives DocScale as a fraction, the same form SetLastWorkspaceViewParameters
    ''' multiplies by 100.
    ''' </summary>
    Friend Sub GetWorkspaceViewParemeters(ByRef LastWorkspaceXValue As Single, _
                                     ByRef LastWorkspaceYValue As Single, _
                                     ByRef LastZoom As Single)

        LastWorkspaceXValue = DiagramWS.DocPosition.X
        LastWorkspaceYValue = DiagramWS.DocPosition.Y
        LastZoom = DiagramWS.DocScale

    End Sub
    ''' <summary>
    ''' Picks up to 10 objects intersecting the junction image's bounds and tests each pipe's
    ''' segments in order; the first hit wins. A vertex inside the rectangle gives a vertex split,
    ''' and a crossing segment gives a split at the junction's center with vertIndex at the segment
    ''' start. PipeIndex and splitpoint are set even when False is returned.
    ''' </summary>
    Private Function JctDroppedOnPipe(ByRef JctIndex As Integer, ByRef PipeIndex As Integer, ByRef vertIndex As Integer, ByRef splitpoint As PointF, ByRef UseVertex As Boolean) As Boolean
        Dim x As AFTView_Pipe
        Dim r As RectangleF = JctObj(JctIndex).GoJunction.Image.Bounds
        Dim p1, p2 As PointF
        Dim goc As GoCollection = DiagramWS.PickObjectsInRectangle(True, True, r, GoPickInRectangleStyle.IntersectsBounds, Nothing, 10)
        For Each tObj As GoObject In goc
            If TypeOf tObj Is AFTView_Pipe Then
                x = DirectCast(tObj, AFTView_Pipe)

                For vertIndex = 0 To x.RealLink.PointsCount - 2
                    p1 = x.RealLink.GetPoint(vertIndex)
                    p2 = x.RealLink.GetPoint(vertIndex + 1)
                    If r.Contains(p1) Then
                        PipeIndex = x.AFTPipe.PipeIndex
                        splitpoint = p1
                        UseVertex = True
                        If vertIndex = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    If r.Contains(p2) Then
                        PipeIndex = x.AFTPipe.PipeIndex
                        ' vertIndex is advanced so it names p2. For a 3-point pipe, p2 of segment
                        ' 0 gives index 1 (interior, True); p2 of segment 1 gives index 2 =
                        ' PointsCount-1 (end point, False).
                        vertIndex += 1
                        splitpoint = p2
                        UseVertex = True
                        If vertIndex = x.RealLink.PointsCount - 1 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    If AFTView_Routines.SegemntIntersectsRectangle(p1, p2, r) Then
                        PipeIndex = x.AFTPipe.PipeIndex
                        splitpoint = JctObj(JctIndex).GoJunction.Image.Center
                        Return True
                    End If
                Next
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Picks up to 10 objects intersecting the junction's image bounds and maps any picked image to
    ''' its parent junction. It skips the dropped junction itself and returns the first other
    ''' junction found, or Nothing when there is none.
    ''' </summary>
    Private Function JctDroppedOnJct(ByVal jct As AFTView_Junction) As JunctionCommon
        Dim x As AFTView_Junction
        Dim r As GoCollection = DiagramWS.PickObjectsInRectangle(True, True, jct.Image.Bounds, GoPickInRectangleStyle.IntersectsBounds, Nothing, 10)
        For Each tObj As GoObject In r
            If TypeOf tObj Is AFTDiagramImage Or TypeOf tObj Is AFTView_Junction Then

                If (TypeOf tObj Is AFTDiagramImage) Then
                    x = DirectCast(DirectCast(tObj, AFTDiagramImage).Parent, AFTView_Junction)
                Else
                    x = DirectCast(tObj, AFTView_Junction)
                End If

                If x.AFTJunction Is jct.AFTJunction Then
                    'return nothing, not equal to the same jct in the list
                Else
                    Return x.AFTJunction
                End If
            End If
        Next
        'if not found return nothing
        Return Nothing
    End Function


End Class
