Option Compare Text

Imports Northwoods.Go
Imports DevExpress
Imports DevExpress.XtraSpreadsheet.Model
Imports DevExpress.XtraSpreadsheet.Menu
Imports System.Runtime.InteropServices
Imports DevExpress.XtraSpreadsheet
Imports DevExpress.XtraSpreadsheet.Commands
Imports EGIS.ShapeFileLib
Imports System.Windows.Forms.DataVisualization.Charting
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.Utils.Frames
Imports DevExpress.Utils.Svg

'**************************************************************************************************************************************************************************************
'**************************************************************************************************************************************************************************************
Partial Friend Class Workspace_Form
    Inherits Form

#Region " Declarations"

    'Note that the following temporary list of junctions is needed because GoObjects selected at mouse up don't correspond to those selected during the mouse down
    'and it is at mouse up that we do re-renders and draw the paint selected pipes.  The junctions are first selected at mouse down in DragDrop.vb

#End Region


#Region " Mouse menu routines"

#Region " Mouse down"

    ''' <summary>
    ''' Steps run in this order: filter right presses, handle prepaste, reset the transaction,
    ''' handle middle-button pan, run the left-button modes, then handle the right-button menu. Only
    ''' the left button reaches the mode handling; other buttons jump to skipaftmousedown.
    ''' </summary>
    Friend Sub vw_MouseDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DiagramWS.MouseDown

        ISOPointIndex = -1      'set this flag back to -1 everytime we have a new mouse down

        'appears that on occassion letting people do things while they are in prepaste mode screws things up so preventing this.

        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' For a right press, Select Case True takes this branch when the mode's value converts
            ' to True, meaning any mode with a non-zero value. Those right presses are ignored
            ' before any transaction or selection work.
            Select Case True
                Case CBool(WorkspaceMode)
                    Exit Sub
            End Select

        End If

        ' In prepaste mode only the prepaste object may stay selected. Any other press clears the
        ' selection and leaves before a transaction is started.
        If WorkspaceMode = workspaceModeEnum.workspaceModePrepaste Then
            If DiagramWS.Selection.First Is WorkspacePrePasteObject Then

            Else
                DiagramWS.Selection.Clear()

            End If

            Exit Sub
        End If

        ' Since there is an apply transaction in the second mouse down it works OK but doing this results in way too many undo/redo entries 
        ' UndoredoMgr.AppyMouseUPTransaction() in dragdrop resolves this properly

        DiagramWS.AbortTransaction()             'cancel any transactions already started at mouse down
        ' next line necessary to get undo/redo for labels and annotation moves to work which was a a huge issue
        ' and eliminates the galleon ship error when hitting undo and redo buttons repeatedly
        DiagramWS.StartTransaction()
        ' FirstDrag makes the one-time detach work in MouseMove happen only on the first drag move
        ' after this press.
        FirstDrag = True            '!!!! Had to introduce because of 3D VectorWert crash in phase change was happening because doing a deselection 


        ' and it is pretty hard in a mouse down to figure outwhich one is which, so have included a flag that is set in mouse down and cleared 
        ' after the first drag in MouseMove

        If e.Button = Windows.Forms.MouseButtons.Middle And Not DisableMouseWheel Then

            ' A second middle press while already panning only sets this flag, instead of entering
            ' pan mode again.
            If WorkspaceMode = workspaceModeEnum.workspaceModePan Then
                'if you do a quick pan with middle down twice in a row, the cursor becomes the cross instead of a hand so fix it in the mouse up.
                PreventMiddleMouseUpRevertToSelectionMode = True
            Else
                setWorkspaceMode(workspaceModeEnum.workspaceModePan)        'quick pan the canvas using mid mouse button
            End If

        Else

            ' Any other button ends the pan. The transaction started just above is aborted, and
            ' StartPoint and the current objects are left unchanged.
            If WorkspaceMode = workspaceModeEnum.workspaceModePan Then          'end the pan as soon as the user clicks the mouse
                DiagramWS.AbortTransaction()
                Exit Sub
            End If

            ' StartPoint is the anchor that MouseMove uses for the rubber-band direction, the
            ' annotation corner and the Shift pipe constraint.
            StartPoint = DiagramWS.LastInput.DocPoint
            ShowLockState = ShowLockStateEnum.Selected      'set this to show the lock state of the object pointed at
            DiagramWS.Invalidate()                          'find some way of ensuring that this doesn't flicker : mouse down locks show on selection

            'set these global objects to nothing at mouse-down as they are used and set in mouse-move
            '    I think that they should be set to nothing at the mouse-up too
            Me.GoCurrentPipe = Nothing
            ' These are cleared so that MouseMove and the menu code only see objects set during
            ' this press.
            Me.GoCurrentAnnotation = Nothing
            Me.GoCurrentJunction = Nothing

            'Mouse already down if initiated with a paintbrush mouse click
            If Not e.Button = Windows.Forms.MouseButtons.Left Then GoTo skipaftmousedown

            MouseDownPoint = DiagramWS.LastInput.DocPoint       'store mouse down point for styler brushes

            'if duing iso draw style we have a more than one item selected and the user has clicked in an empty spot then 
            'if LE 0 do a rubberband selection

            If DiagramWS.AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.Isometric Then
                ' This runs only when zero or one object is selected. A pipe is added once for
                ' every vertex that lies inside the box, so the same link can appear more than
                ' once.
                If Not DiagramWS.Selection.Count > 1 Then
                    ' we want to see if a selected pipe associated within a horizontal band of (Actual Ft / 4 locations) is clicked on 
                    ' and get all the pipes connected thereto

                    'setup a rectangle that is centered on the current mouse down point and about 1/4 of a node in size.
                    Dim rect As New RectangleF(DiagramWS.LastInput.DocPoint.X - 16, DiagramWS.LastInput.DocPoint.Y - 16, 32, 32)

                    'find all the pipes connected that are close to the mouse down point
                    Dim object1 As GoCollection = DiagramWS.PickObjectsInRectangle(True, True, rect, GoPickInRectangleStyle.AnyIntersectsBounds, Nothing, 1000)

                    For Each obj In object1
                        If TypeOf obj Is AFTView_Pipe Then
                            For j = 0 To CType(CType(obj, AFTView_Pipe).RealLink, GoStroke).PointsCount - 1
                                If rect.Contains(CType(CType(obj, AFTView_Pipe).RealLink, GoStroke).GetPoint(j)) Then
                                    DiagramWS.AFTMouseDownAFTDiagramPipeRealLinks.Add(CType(CType(obj, AFTView_Pipe).RealLink, AFTDiagramPipeRealLink))
                                End If

                            Next


                        End If
                    Next


                End If

            End If

            ''''''' GENERAL ''''''''
            Select Case WorkspaceMode                           'user has clicked the left mouse button

                Case workspaceModeEnum.workspaceModeAnnotate                    'New annotation
                    DiagramWS.AllowSelect = False
                    ' The annotation starts at 1 by 1 at the click point, and MouseMove then grows
                    ' it from StartPoint. It is added to the document before the layer move so
                    ' that it belongs to the document.
                    GoCurrentAnnotation = New AFTView_Annotation
                    GoCurrentAnnotation.Position = DiagramWS.LastInput.DocPoint
                    GoCurrentAnnotation.Size = New SizeF(1, 1)

                    DiagramWS.Document.Add(GoCurrentAnnotation)                 'add new annotation to the diagram
                    DiagramWS.Document.LinksLayer.MoveAfter(Nothing, GoCurrentAnnotation) 'send the annotation to the bottom of the list
                    ' Only plain annotations get the initial line alignment; graph annotations
                    ' skip it.
                    GoCurrentAnnotation.Line.SetInitialLineAlign()
                    ' This marks the model unsaved while keeping any existing output.
                    ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput

                Case workspaceModeEnum.workspaceModeGraphAnnotate                    'New graphannotation
                    DiagramWS.AllowSelect = False
                    GoCurrentAnnotation = New Graphics.AFTView_GraphAnnotation
                    GoCurrentAnnotation.Position = DiagramWS.LastInput.DocPoint
                    GoCurrentAnnotation.Size = New SizeF(1, 1)

                    DiagramWS.Document.Add(GoCurrentAnnotation)                 'add new graphannotation to the diagram
                    DiagramWS.Document.LinksLayer.MoveAfter(Nothing, GoCurrentAnnotation) 'send the graphannotation to the bottom of the list
                    ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput

                Case workspaceModeEnum.workspaceModeDrawSinglePipe, workspaceModeEnum.workspaceModeDrawMultiplePipe       'draw a pipe routine
                    ' When no pipe may be added, the mode is reset to none and the pipe tool is
                    ' unchecked, with no pipe created.
                    If OKToAddNewPipe() = False Then
                        ToolboxPipe.Checked = False
                        WorkspaceMode = workspaceModeEnum.workspaceModeNone
                        Exit Sub
                    End If
                    ' NewTag is the pipe's Number, taken from FindAvailPipeNum. It is separate
                    ' from PipeIndex, which is the pipe's slot in PipeObj.
                    NewTag = FindAvailPipeNum(-1)

                    ' The order matters: increment, then ReDim Preserve, then assign. This keeps
                    ' the array's upper bound equal to the new index. For example, MaxPipeIndex 4
                    ' becomes 5, PipeObj is resized to 0..5 keeping 0..4, and the new pipe goes in
                    ' slot 5.
                    MaxPipeIndex = MaxPipeIndex + 1
                    PipeIndex = MaxPipeIndex            'this is set globally to the actual thing
                    ReDim Preserve PipeObj(MaxPipeIndex)

                    PipeObj(PipeIndex) = New Pipe_Cls
                    PipeObj(PipeIndex).PipeIndex = MaxPipeIndex

                    'also copy the ScenarioName
                    PipeObj(PipeIndex).ScenarioName = ScenarioMgr.CurrentPathName

                    PipeObj(PipeIndex).Number = NewTag
                    PipeObj(PipeIndex).GoPipe.AFTPipe = PipeObj(MaxPipeIndex)       'set this so that the new pipe object knows about its corresponding AFT pipe_cls
                    DiagramWS.AllowSelect = False               'prevents selection of the new line
                    GoCurrentPipe = PipeObj(MaxPipeIndex).GoPipe  'keep track of current pipe
                    ' Always add line to back
                    DiagramWS.Document.Add(GoCurrentPipe)
                    DiagramWS.Document.LinksLayer.MoveBefore(Nothing, GoCurrentPipe)    'send the pipe to the bottom of the list

                    'This drops a vertex point whee the user clicks.  This is necessary as drawing pipes uses the GetActualDefaultVertex code which relies on knowing where the vertex being moved is relative to its neighbors.

                    Dim pt As PointF = DiagramWS.LastInput.DocPoint
                    ' All three points start at the click point. MouseMove always moves the last
                    ' point. With the line style the pipe has two points. With isometric it has
                    ' two and its link is recorded for band handling. With other styles a third
                    ' point is added, so the middle one stays at the click.
                    Dim pt2 As PointF = DiagramWS.LastInput.DocPoint
                    Dim pt3 As PointF = DiagramWS.LastInput.DocPoint
                    ' Snapping is applied only when GridSnapDrag is After. The three inputs are
                    ' identical, so they all snap to the same grid point.
                    If DiagramWS.GridSnapDrag = GoViewSnapStyle.After Then
                        'snap the points to the nearest point on the grid
                        pt = DiagramWS.Grid.SnapPoint(pt, GoCurrentPipe, DiagramWS)
                        pt2 = DiagramWS.Grid.SnapPoint(pt2, GoCurrentPipe, DiagramWS)
                        pt3 = DiagramWS.Grid.SnapPoint(pt3, GoCurrentPipe, DiagramWS)
                    End If

                    CType(GoCurrentPipe.RealLink, GoStroke).AddPoint(pt)
                    CType(GoCurrentPipe.RealLink, GoStroke).AddPoint(pt2)            'add another point as this is the one that will be dragged

                    'In the case of isometric draw style then the vertex being dragged will not become visible until the next mouse down
                    ' so deal with this by sometimes adding a third vertex

                    Select Case True
                        Case DiagramWS.AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.line
                            'only one point to be dragged

                        Case DiagramWS.AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.Isometric
                            'get all the pipes connected that are on the same horizontal band as the current pt2 being displayed.  
                            'Also these pipes must be in the "selection", but they have already  had the verticies corrected
                            'Also add the pt3 to the list of pipes

                            'select all the pipes on the band

                            'Select the connected pipes and drop the verticies
                            DiagramWS.AFTMouseDownAFTDiagramPipeRealLinks.Add(CType(GoCurrentPipe.RealLink, AFTDiagramPipeRealLink))

                        Case Else
                            CType(GoCurrentPipe.RealLink, GoStroke).AddPoint(pt3)   'add the third point and let SELECTING the other pipes sort out the mess
                    End Select
                    ' The new pipe becomes the only selected object, and GoCurrentPipe is the one
                    ' MouseMove reshapes.
                    DiagramWS.Selection.Clear()
                    'select the current pipe
                    DiagramWS.Selection.Add(GoCurrentPipe)

                Case workspaceModeEnum.workspaceModeDrawMultipleJunctions       'draw multiple boundaries
                    ' SelectionMoved is reset so the next press in this mode starts clean.
                    SelectionMoved = False          'set to false for next one clicked down
                    'always add the first junction at mouse up

                Case workspaceModeEnum.workspaceModeNone                        'browse
                    ' The last argument False lets objects that are not selectable be picked as
                    ' well.
                    Dim item As GoObject = DiagramWS.PickObject(True, True, DiagramWS.LastInput.DocPoint, False)
                    Dim sel As GoObject                                         'object to be selected
                    If item Is Nothing Then
                        ' Clicking an empty spot keeps the selection when Shift or Ctrl is held;
                        ' otherwise it clears it.
                        If My.Computer.Keyboard.ShiftKeyDown Or My.Computer.Keyboard.CtrlKeyDown Then
                            'do nothing - don't clear selection

                        Else
                            DiagramWS.Selection.Clear()
                        End If
                        UpdateSelectionCount(True, True)

                    Else    'if not graphannotation, annotation or junction image
                        Dim test As Boolean = True
                        ' test is always True, so each "test = (TypeOf ...)" is just that type
                        ' check. VB evaluates = before Or, so the line reads as three plain TypeOf
                        ' tests joined by Or.
                        If test = (TypeOf (item) Is AFTDiagramLabel) Or (test = TypeOf (item) Is AFTDiagramPipeRealLink) Or (test = TypeOf (item) Is AFTDiagramAnnotationLine) Then
                            ' Labels, pipe links and annotation lines stand for their parent
                            ' object, so the parent is what gets selected.
                            sel = item.Parent
                            If TypeOf item Is AFTDiagramLabel Then

                                'select the corresponding junction as well as the label
                                Try
                                    If TypeOf CType(item, AFTDiagramLabel).ParentObj Is AFTView_Junction Then
                                        CType(CType(item, AFTDiagramLabel).ParentObj, AFTView_Junction).AFTPaintSelected = True
                                        TempJunctions.Add(CType(CType(item, AFTDiagramLabel).ParentObj, AFTView_Junction))
                                    End If
                                Catch ex As Exception

                                End Try

                                Dim lab As AFTDiagramLabel = CType(item, AFTDiagramLabel)

                                'Add this section else connect to edit labels dialog at singleclick does not behave itself
                                Dim PlmNum As Integer = -1
                                Dim actType As UndoRedoMgr.actionObjTypeEnum

                                If TypeOf lab.ParentObj Is AFTView_Junction Then

                                    actType = UndoRedoMgr.actionObjTypeEnum.actionObjTypeJct
                                    PlmNum = CType(lab.ParentObj, AFTView_Junction).AFTJunction.Number

                                ElseIf TypeOf lab.ParentObj Is AFTView_Pipe Then

                                    actType = UndoRedoMgr.actionObjTypeEnum.actionObjTypePipe
                                    PlmNum = CType(lab.ParentObj, AFTView_Pipe).AFTPipe.Number

                                End If

                                'for undo/redo purposes save the old label locaton
                                SelectedObjs.BeginLabelMovement(actType, PlmNum, lab.Location)
                                If TypeOf item Is AFTDiagramAnnotationLine Then
                                    SelectedObjs.AnnotationBeginResize()
                                End If


                            End If

                        ElseIf (test = (TypeOf (item) Is AFTDiagramImage)) Or (test = TypeOf (item) Is AFTView_Annotation) Or (test = TypeOf (item) Is Graphics.AFTView_GraphAnnotation) Or (test = TypeOf (item) Is AFTView_Pipe) Then
                            sel = item                  'make sure that the item is actually selected and annotation objects are selected properly

                        ElseIf test = TypeOf (item) Is AFTView_Drawing Then
                            'this prevents the junction unravelling pipes from getting confused
                            sel = item.Parent

                        ElseIf test = TypeOf (item) Is AFTView_Junction Then
                            ' A picked junction is replaced by its image, which is the part that
                            ' is selected.
                            sel = CType(item, AFTView_Junction).Image    'make sure that we have selected the image

                        ElseIf test = (TypeName(item) = "GoTemporaryPort") Then
                            'set this flag as you can now resize pipes before the vertex has been committed to the list of points( for a moment!!)
                            SelectedObjs.PipeVertexBeginMove()

                            'for undo/redo purposes save the old label locaton
                            SelectedObjs.AnnotationBeginResize()

                        ElseIf test = (TypeName(item) = "GoRectangle") Then

                            SelectedObjs.AnnotationBeginResize()

                        Else
                            If My.Computer.Keyboard.ShiftKeyDown Or My.Computer.Keyboard.CtrlKeyDown Then
                                'do nothing - don't clear selection

                            Else
                                DiagramWS.Selection.Clear()
                            End If

                            UpdateSelectionCount(True, True)

                            item.InvalidateViews()
                            FormMagnifier.DiagramWS.Invalidate()
                            FormOverview.DiagramMap.Invalidate()
                        End If

                        ' Clicking an object that is already selected toggles it off when Shift or
                        ' Ctrl is held. Without a modifier the selection is left alone, so a drag
                        ' moves the whole group.
                        If DiagramWS.Selection.Contains(sel) Then
                            'Clever code to preserve annotation and other objects selected when user ultimately depresses the left mouse button
                            If My.Computer.Keyboard.ShiftKeyDown Or My.Computer.Keyboard.CtrlKeyDown Then
                                DiagramWS.Selection.Remove(sel)
                            Else
                                'do no do anything more
                            End If

                        Else
                            If My.Computer.Keyboard.ShiftKeyDown Or My.Computer.Keyboard.CtrlKeyDown Then
                                'do nothing band

                            Else
                                'dont empty selection as keep track of objects selected
                                DiagramWS.Selection.Clear()
                            End If
                            EnactAnnotationSelection(sel, My.Computer.Keyboard.ShiftKeyDown Or My.Computer.Keyboard.CtrlKeyDown)
                            ShowLockState = ShowLockStateEnum.Selected      'set this to show the lock state of the object pointed at

                            ' Annotation types are never added here; their selection goes through
                            ' EnactAnnotationSelection above.
                            If Not (TypeOf (sel) Is AFTView_Annotation) And Not (TypeOf (sel) Is Graphics.AFTView_GraphAnnotation) Then
                                DiagramWS.Selection.Add(sel)        'replace selection with this single object if not ctrl
                            End If

                            UpdateSelectionCount(True, True)      'that the print area add object affects
                            ' The selection can still be empty at this point. In that case the
                            ' print area sizer is selected, but only when pages are shown, the
                            ' sizer is not auto-sized, and the click falls inside its bounds.
                            If DiagramWS.Selection.Count = 0 Then


                                'if nothing is selected use the mouseup position to figure out whether or not the print area sizer should be selected
                                'We need this as if a user drags a diagram to the document area and then pan some other area is clicked it does very wierd 
                                'things at the moment
                                If DiagramWS.AFTPageConfiguration.ShowPages And DiagramWS.PrintAreaSizer.AutoSize = False Then
                                    'Another place in the code that stops the "print area" object from hiding behind drawing etc
                                    If DiagramWS.PrintAreaSizer.Bounds.Contains(DiagramWS.LastInput.DocPoint) Then
                                        DiagramWS.Selection.Add(DiagramWS.PrintAreaSizer)
                                    Else

                                    End If
                                End If
                            End If

                            Try
                                'not sure why this is necessary
                                If TypeOf item Is AFTDiagramLabel Then
                                    If TypeOf (CType(item, AFTDiagramLabel).ParentObj) Is AFTView_Junction Then
                                        CType(CType(item, AFTDiagramLabel).ParentObj, AFTView_Junction).InvalidateViews()
                                    End If

                                End If

                            Catch ex As Exception
                            End Try

                        End If

                        ' AllowMove is recomputed after every selection change so the coming drag
                        ' follows the new selection.
                        DiagramWS.AllowMove = DiagramWS.AFTSelectionMovable()
                    End If

                Case workspaceModeEnum.workspaceModeRenumberWizard                  '(2) Renumber

            End Select

        End If      ' end of if left mouse button

    skipaftmousedown:
        ' The timer runs while the right button is held. Stopping it and setting
        ' ToolTipPropertiesShown marks the press as handled. At the end the selection is copied
        ' into selArray for a right-button pan.
        If e.Button = Windows.Forms.MouseButtons.Right Then

            'start a timer so that if the timer runs down then show the properties

            TimerRightMouseDown.Start()
            Dim item As GoObject        'this is the object that we want to obtain the context menu of
            item = DiagramWS.PickObject(True, True, DiagramWS.LastInput.DocPoint, False)

            ' Or evaluates both sides here, which is harmless because neither side can fail.
            If item Is Nothing Or CBool(WorkspaceMode) Then
                TimerRightMouseDown.Stop()
                ToolTipPropertiesShown = True
                ' show no context menu
            Else

                If TypeOf item Is AFTDiagramLabel Then             'if an edit label then select the corresponding junction too
                    'we stop the toolbar from popping up if the label has been selected  because it is empty


                    TimerRightMouseDown.Stop()
                    ToolTipPropertiesShown = True

                    item.GetContextMenuStrip(DiagramWS)
                Else

                    Dim parentObj As GoObject = item.Parent

                    If TypeOf parentObj Is AFTView_Junction Then
                        GoCurrentJunction = CType(parentObj, AFTView_Junction)

                    ElseIf TypeOf parentObj Is AFTView_Pipe Then
                        GoCurrentPipe = CType(parentObj, AFTView_Pipe)

                    ElseIf TypeOf (item) Is GoEllipse Then
                        'looks like its for click on a pipe
                    End If

                End If


                Dim cpaObj As GoObject = item.Parent        'Used for annot

                ' Objects with no parent are top level, so a right press on one leaves the
                ' selection unchanged.
                If cpaObj Is Nothing Then
                    'clicking outside selection, don't change selection or do anything

                Else

                    ' On a right press, a part of a pipe or junction changes the selection only
                    ' when the part itself is not selected. The selection then becomes just its
                    ' parent.
                    If TypeOf cpaObj Is AFTView_Pipe Or TypeOf cpaObj Is AFTView_Junction Or TypeOf cpaObj Is AFTView_Pipe Then
                        'don't select or deselect pipes or junctions at mouse down, do this at mouse up when ctrl is down.

                        If DiagramWS.Selection.Contains(item) Then
                            'annot units are different than a pipe in that a pipe consists of a line node and a pipe arrow

                        Else
                            DiagramWS.Selection.Clear()
                            DiagramWS.Selection.Add(cpaObj)
                            UpdateSelectionCount(True, True)
                        End If

                    End If
                End If
            End If


            'preserve selArray as may be needed for right mouse pan
            selArray = DiagramWS.Selection.CopyArray()

        End If
        '''''''END OF RIGHT MOUSE DOWN ROUTINE

    End Sub
#End Region

    ''' <summary>
    ''' This acts only on annotations, including graph annotations. Other objects, and Nothing, turn
    ''' TryCast into Nothing, and the TypeOf test then exits.
    ''' </summary>
    Friend Sub EnactAnnotationSelection(ByVal obj As GoObject, ByVal CtrlDown As Boolean)

        'do this first time around
        If TypeOf (TryCast(obj, AFTView_Annotation)) Is AFTView_Annotation = False Then
            Exit Sub           'don't do this if not annotating!
        End If

        Dim ObjAlreadySelected As Boolean = DiagramWS.Selection.Contains(obj)
        Dim GAnnot As Boolean = TypeOf (obj) Is Graphics.AFTView_GraphAnnotation
        Dim Annot As Boolean = TypeOf (obj) Is AFTView_Annotation And Not TypeOf (obj) Is Graphics.AFTView_GraphAnnotation
        Dim NumGraph As Boolean = Graphics.NumGraphAnnotationsSelected() > 0
        Dim NumAnnot = Graphics.NumAnnotationsSelected() > 0

        ' With Ctrl, an annotation is added only if no graph annotation is selected, and the
        ' reverse, so the two kinds never mix. Without Ctrl, everything is deselected and obj
        ' becomes the only selection.
        If ObjAlreadySelected = False Then
            'annotation mode
            If CtrlDown Then
                'if annotations selected then graph annotations cannot be selected
                If Annot Then

                    'check whether any graph annotations are selected
                    'if they are then dont do anything
                    'otherwise add the annotation to the selection
                    If NumGraph = False Then
                        DiagramWS.Selection.Add(obj)
                    End If

                ElseIf GAnnot Then

                    'check whether any annotations are selected
                    'if they are then dont do anything
                    'otherwise add the graphannotation to the selection
                    If NumAnnot = False Then
                        DiagramWS.Selection.Add(obj)

                    End If
                End If
            Else
                'so shift or control isnt down
                'clear all annotations currently selected
                DiagramWS.Selection.Clear()
                ' Annotations are numbered from 1. With NumAnnotations at 0 the loop does nothing.
                For i = 1 To AnnotationMgr.NumAnnotations
                    AnnotationMgr.Annotation(i).Selected = False
                Next

                'add obj
                DiagramWS.Selection.Add(obj)
            End If
        Else 'user want to lose the current annotation selection
            ' Ctrl on an already selected annotation removes it from the view and clears its
            ' Selected flag. Without Ctrl nothing changes.
            If ObjAlreadySelected Then
                If CtrlDown Then

                    DiagramWS.Selection.Remove(obj)
                    CType(obj, AFTView_Annotation).AFTAnnotation.Selected = False
                Else

                End If
            End If
        End If


    End Sub


#Region " Mouse move routine"

    Friend Sub vw_MouseMove(eventSender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles DiagramWS.MouseMove
        Dim fx As Single                                        'x and y position of the mouse pointer
        Dim fy As Single
        Dim ms As PointF                                        ' for prepasting
        Dim pt As PointF
        ' **********************************       GENERAL    ******************************************************

        If WorkspaceMode = workspaceModeEnum.workspaceModeDrawMultipleJunctions Then
            DiagramWS.Selection.Clear()
            setcursor(False)
            Exit Sub

        Else
            ms = DiagramWS.LastInput.DocPoint
            fx = ms.X
            fy = ms.Y
            If e.Button = Windows.Forms.MouseButtons.Left Then
                setcursor(True)
            Else
                setcursor(False)
            End If


            If WorkspaceMode = workspaceModeEnum.workspaceModePrepaste Then

                If DiagramWS.Selection.First Is WorkspacePrePasteObject Then
                Else
                    DiagramWS.Selection.Clear()
                End If
                Exit Sub
            ElseIf WorkspaceMode = workspaceModeEnum.workspaceModePan Then
                Exit Sub
            End If


            If e.Button = Windows.Forms.MouseButtons.Left Then

                If TypeOf DiagramWS.Tool Is Northwoods.Go.GoToolRubberBanding Then

                ElseIf TypeOf DiagramWS.Tool Is GoToolDragging Then


                    ' if dragging objects on the diagram then
                    If FirstDrag Then
                        Dim myAFTView_Pipe As AFTView_Pipe
                        Dim myAFTView_Junction As AFTView_Junction
                        Dim link As AFTView_Pipe

                        Dim objEnum As GoCollectionEnumerator = DiagramWS.Selection.GetEnumerator
                        'loop through each object that is dragged
                        While objEnum.MoveNext()
                            ' A pipe whose end node is not also selected loses that port, so the
                            ' pipe moves free of the junction. If the node is selected, the port
                            ' is kept and the pipe moves with it.
                            If TypeOf objEnum.Current Is AFTView_Pipe Then         '- don't set parents to nothing on a drag
                                myAFTView_Pipe = CType(objEnum.Current, AFTView_Pipe)
                                If DiagramWS.Selection.Contains(myAFTView_Pipe.FromNode) Then
                                    'dont worry about this becuase if the fromnode is selected then itll move the pipe thats connected to it
                                Else
                                    myAFTView_Pipe.FromPort = Nothing
                                End If

                                If DiagramWS.Selection.Contains(myAFTView_Pipe.ToNode) Then
                                    'dont worry about this becuase if the toport is selected then itll move the pipe thats connected to it
                                Else
                                    myAFTView_Pipe.ToPort = Nothing
                                End If

                            End If
                        End While

                        ' Ctrl during the first drag cuts every pipe off each selected junction,
                        ' whether the junction or its image was picked. DestinationLinks leave the
                        ' junction, so their FromPort is cleared. SourceLinks arrive, so their
                        ' ToPort is cleared. Every link is cast to AFTView_Pipe, so any other link
                        ' type throws InvalidCastException.
                        If My.Computer.Keyboard.CtrlKeyDown Then
                            'detatch selected pipes from the junction to which they are currently connected
                            Dim objEnum2 As GoCollectionEnumerator = DiagramWS.Selection.GetEnumerator
                            Do While objEnum2.MoveNext
                                If TypeOf (objEnum2.Current) Is AFTView_Junction Or TypeOf (objEnum2.Current) Is AFTDiagramImage Then

                                    If TypeOf (objEnum2.Current) Is AFTDiagramImage Then
                                        myAFTView_Junction = CType(CType(objEnum2.Current, AFTDiagramImage).Parent, AFTView_Junction)
                                    Else
                                        myAFTView_Junction = CType(objEnum2.Current, AFTView_Junction)

                                    End If
                                    Dim SourceLinksEnum As GoNodeLinkEnumerator = myAFTView_Junction.DestinationLinks.GetEnumerator
                                    Dim SourceLinksList As New List(Of AFTView_Pipe)

                                    Do While SourceLinksEnum.MoveNext
                                        SourceLinksList.Add(CType(SourceLinksEnum.Current, AFTView_Pipe))
                                    Loop
                                    For Each link In SourceLinksList
                                        myAFTView_Junction.Port.RemoveLink(link)
                                        'set the parents to nothing
                                        link.FromPort = Nothing
                                    Next
                                    Dim DestinationLinksEnum As GoNodeLinkEnumerator = myAFTView_Junction.SourceLinks.GetEnumerator
                                    Dim DestinationLinksList As New List(Of AFTView_Pipe)
                                    Do While DestinationLinksEnum.MoveNext
                                        DestinationLinksList.Add(CType(DestinationLinksEnum.Current, AFTView_Pipe))
                                    Loop
                                    For Each link In DestinationLinksList
                                        myAFTView_Junction.Port.RemoveLink(link)
                                        'set the parents to nothing
                                        link.ToPort = Nothing
                                    Next
                                End If
                            Loop

                        End If

                        'no longer first drag
                        FirstDrag = False                                    '!!!! Had to introduce because of 3D VectorWert crash in phase change was happening because doing a deselection 
                    End If

                    ' and it is pretty hard in a mouse down to figure outwhich one is which, so have included a flag that is set in mouse down and cleared 
                    ' after the first drag in MouseMove
                Else
                    DiagramWS.Invalidate()
                End If


                ' Dragging left to right selects only objects fully inside the rubber band.
                ' Dragging right to left selects anything the band touches, drawn in XOR mode.
                ' This is set on every left-button move.
                If StartPoint.X < DiagramWS.LastInput.DocPoint.X Then
                    'Default style so, > = covered, < = partially covered
                    DiagramWS.SelectInRectangleStyle = GoPickInRectangleStyle.SelectableOnlyContained
                    DiagramWS.DrawsXorMode = False
                Else
                    DiagramWS.SelectInRectangleStyle = GoPickInRectangleStyle.SelectableOnlyIntersectsBounds
                    DiagramWS.DrawsXorMode = True
                End If

                Select Case WorkspaceMode              'Various workspace modes
                    Case workspaceModeEnum.workspaceModeAnnotate, workspaceModeEnum.workspaceModeGraphAnnotate          'AG   000  ANNOTATE
                        ' The annotation's Location is the top-left corner of the box spanned by
                        ' StartPoint and the pointer. For a start of (100,100) and a pointer at
                        ' (60,140), Location is (60,100) and Size is (40,40). New Point converts
                        ' the Singles to whole Integers.
                        If fx < StartPoint.X And fy < StartPoint.Y Then

                            GoCurrentAnnotation.Location = New Point(fx, fy)   'annotation as it is dragged

                        ElseIf fx < StartPoint.X Then
                            GoCurrentAnnotation.Location = New Point(fx, StartPoint.Y)   'annotation as it is dragged

                        ElseIf fy < StartPoint.Y Then

                            GoCurrentAnnotation.Location = New Point(StartPoint.X, fy)   'annotation as it is dragged

                        Else
                            GoCurrentAnnotation.Location = New Point(StartPoint.X, StartPoint.Y)   'annotation as it is dragged

                        End If

                        ' Shift draws a square using the horizontal distance for both sides. For a
                        ' start x of 100 and a pointer x of 160, the size is 60 by 60.
                        If My.Computer.Keyboard.ShiftKeyDown = True Then
                            GoCurrentAnnotation.Size = New SizeF(Math.Abs(StartPoint.X - fx), Math.Abs(StartPoint.X - fx))      'annotation size as drawing
                        Else
                            GoCurrentAnnotation.Size = New SizeF(Math.Abs(StartPoint.X - fx), Math.Abs(StartPoint.Y - fy))      'annotation size as drawing
                        End If


                    Case workspaceModeEnum.workspaceModeDrawSinglePipe, workspaceModeEnum.workspaceModeDrawMultiplePipe     'AG   060  NODRAW // Draw pipe
                        'note that for these modes the pipe is the selected object and should always be visible
                        ' Change the new last point to the curXY mouse location
                        'SetPoint allows you to redefine any particular point in the Pointsarray
                        pt = DiagramWS.LastInput.DocPoint
                        'see if a shift is being used to constrain the pipe to the nearest of the horizontal or  vertical
                        If My.Computer.Keyboard.ShiftKeyDown And DiagramWS.AFTPipeDrawStyle <> AFTDiagram.AFTPipeDrawStyleEnum.Isometric Then
                            'constrain

                            If DiagramWS.AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.line Then
                                ' Shift locks the pipe end to whichever axis has the larger offset
                                ' from StartPoint. For a start of (0,0) and a pointer at (30,80),
                                ' 30 is less than 80, so the point becomes (0,80). Only the line
                                ' style is constrained. Isometric is excluded above, and other
                                ' styles fall through unchanged.
                                If Math.Abs(pt.X - StartPoint.X) < Math.Abs(pt.Y - StartPoint.Y) Then
                                    pt.X = StartPoint.X
                                Else
                                    pt.Y = StartPoint.Y
                                End If

                            End If
                        End If


                        ' Snapping comes after the Shift constraint, so the constrained point is
                        ' the one that gets snapped.
                        If DiagramWS.GridSnapDrag = GoViewSnapStyle.After Then        'grid snap drag points 
                            pt = DiagramWS.Grid.SnapPoint(pt, GoCurrentPipe, DiagramWS)
                        End If
                        CType(GoCurrentPipe.RealLink, GoStroke).SetPoint(CType(GoCurrentPipe.RealLink, GoStroke).PointsCount - 1, pt)
                        GoCurrentPipe.UpdateRoute()

                    Case workspaceModeEnum.workspaceModeNone        'AG   070  NODRAW // default workspacemode = browse
                        ShowLockState = ShowLockStateEnum.Selected      'set this to show the lock state of the object pointed at

                        'moved the moving of brush objects routine to here so that key pressed and change selection are known
                        If DiagramWS.Selection.Count = 1 Then
                            Dim objEnum As GoCollectionEnumerator = DiagramWS.Selection.GetEnumerator
                            objEnum.MoveNext()
                            If TypeOf (objEnum.Current) Is AFTDiagramLabel Then
                                Dim moveLabel As Boolean = False
                                ' When UseShiftForLabelDrags is -1, a lone selected label moves
                                ' only with Shift held; otherwise the selection is cleared so the
                                ' label stays put. A label that moves is marked as no longer at
                                ' its default location.
                                If ComponentData.WorkspacePref.UseShiftForLabelDrags = -1 Then
                                    If My.Computer.Keyboard.ShiftKeyDown Then moveLabel = True

                                Else
                                    moveLabel = True
                                End If
                                If moveLabel Then
                                    If TypeOf CType(objEnum.Current, AFTDiagramLabel).ParentObj Is AFTView_Junction Then
                                        CType(CType(objEnum.Current, AFTDiagramLabel).ParentObj, AFTView_Junction).AFTJunction.WSLabelDefaultLocation = False
                                    ElseIf TypeOf CType(objEnum.Current, AFTDiagramLabel).ParentObj Is AFTView_Pipe Then
                                        CType(CType(objEnum.Current, AFTDiagramLabel).ParentObj, AFTView_Pipe).AFTPipe.WSLabelDefaultLocation = False
                                    End If


                                Else
                                    DiagramWS.Selection.Clear()
                                End If

                            End If
                        End If
                        ' GraphAnnotationMoving is only ever set True here; nothing in this
                        ' handler resets it.
                        For Each item In DiagramWS.Selection
                            If TypeOf (item) Is Graphics.AFTView_GraphAnnotation Then
                                Graphics.GraphAnnotationMoving = True
                            End If
                        Next
                    Case workspaceModeEnum.workspaceModeRenumberWizard

                End Select

            Else

            End If      'end of mouse move if 
            ' The magnifier is redrawn at the pointer on every move that gets this far, but only
            ' while it is visible.
            If FormMagnifier Is Nothing Then Exit Sub
            If FormMagnifier.MagnifierVisible Then
                FormMagnifier.MagnifierShow(DiagramWS, ms, e.Location)

            End If
        End If      'end of not Modedrawjunctions

    End Sub

#End Region


#End Region


End Class
