' Tracks which pipes, junctions and annotations are selected in the workspace, and records their
' geometry before and after a drag so each move can be undone. Each selection list holds object
' indices in the order they were added. Every add, remove or clear on a list is mirrored in the
' nested ObjMovementsClass, which keeps a "before" snapshot for each selected object.
' FinishSelection adds snapshots for pipes that are attached to a selected junction but are not
' selected themselves. When a drag ends, SelectionMoved fills in the "after" halves, sends the
' actions to the undo/redo manager and then re-snapshots, so the next drag starts from the new
' positions; vertex drags, annotation resizes and label moves use their own begin/end pairs.
Option Strict On

Friend Class SelectedObjects

    Private SelectedPipeIndices As New List(Of Integer)
    Private SelectedJctIndices As New List(Of Integer)
    Private SelectedAnnotationIndices As New List(Of Integer)
    Friend SuppressWorkspaceUndo As Boolean = False


    ''' <summary>
    ''' Holds the before/after geometry records, keyed by the same indices as the three lists below,
    ''' so the lists and their records have to be changed together through the methods of this
    ''' class.
    ''' </summary>
    Private ObjectMovements As New ObjMovementsClass

#Region "Pipe Selection Code"

    ''' <summary>
    ''' iList is a 1-based position in selection order, not a pipe index. With a selection of [7,
    ''' 3], GetSelectedPipe(2) returns 3, and GetSelectedPipe(0) or GetSelectedPipe(3) returns -1.
    ''' </summary>
    Friend Function GetSelectedPipe(ByVal iList As Integer) As Integer

        If iList >= 1 And iList <= NumSelectedPipes() Then
            Return SelectedPipeIndices(iList - 1)
        End If

        Return -1

    End Function
    ''' <summary>
    ''' Only the list entry at that position changes, and a position outside 1..count is ignored
    ''' silently. ObjectMovements keeps whatever records it already has for the old and the new
    ''' index.
    ''' </summary>
    Friend Sub SetSelectedPipe(ByVal iList As Integer, ByVal iPipe As Integer)

        If iList >= 1 And iList <= NumSelectedPipes() Then
            SelectedPipeIndices(iList - 1) = iPipe
        End If

    End Sub
    Friend Function NumSelectedPipes() As Integer

        Return SelectedPipeIndices.Count

    End Function
    Friend Function ContainsPipe(ByVal iPipe As Integer) As Boolean

        Return SelectedPipeIndices.Contains(iPipe)

    End Function
    ''' <summary>
    ''' Indices below 1 are ignored. Adding a pipe that is already selected neither duplicates the
    ''' list entry nor replaces its record, so the snapshot taken on first selection is kept.
    ''' </summary>
    Friend Sub AddSelectedPipe(ByVal iPipe As Integer)

        If iPipe < 1 Then Exit Sub
        If Not SelectedPipeIndices.Contains(iPipe) Then SelectedPipeIndices.Add(iPipe)

        ' The record captures the pipe's points as they are now; this is the "before" state used
        ' by the next SelectionMoved.
        ObjectMovements.AddPipeMovementRecord(iPipe)

    End Sub
    Friend Sub RemoveSelectedPipe(ByVal iPipe As Integer)

        If SelectedPipeIndices.Contains(iPipe) Then SelectedPipeIndices.Remove(iPipe)
        ObjectMovements.RemovePipeMovementRecord(iPipe)

    End Sub
    ''' <summary>
    ''' Records of adjacent unselected pipes are not cleared here; ClearSelectedJcts and
    ''' ClearAllSelections drop them.
    ''' </summary>
    Friend Sub ClearSelectedPipes()

        SelectedPipeIndices.Clear()
        ObjectMovements.ClearPipeMovementRecords()

    End Sub
    ''' <summary>
    ''' Returns the live list itself, which is the same object ObjectMovements is given. Editing it
    ''' directly skips the movement records.
    ''' </summary>
    Friend ReadOnly Property GetSelectedPipes() As List(Of Integer)

        Get
            Return SelectedPipeIndices
        End Get

    End Property
    ''' <summary>
    ''' Builds a new list of each selected pipe's Number, in the same order as the selected indices.
    ''' </summary>
    Friend ReadOnly Property GetSelectedPipeTags() As List(Of Integer)

        Get
            Dim tmpList As New List(Of Integer)
            For Each selectedPipeIndex In SelectedPipeIndices
                tmpList.Add(PipeObj(selectedPipeIndex).Number)
            Next
            Return tmpList
        End Get

    End Property
    ''' <summary>
    ''' Sorts in place, which changes which index each 1-based position in GetSelectedPipe refers
    ''' to.
    ''' </summary>
    Friend Sub SortSelectedPipes()

        SelectedPipeIndices.Sort()

    End Sub
    ''' <summary>
    ''' Snapshots the selected pipes into the vertex-drag records, which are separate from the
    ''' whole-pipe records in PipeMovements.
    ''' </summary>
    Friend Sub PipeVertexBeginMove()

        ObjectMovements.PipeVertexBeginMove(SelectedPipeIndices)

    End Sub
    ''' <summary>
    ''' Fills in the after-points, adds one undo set for the vertex drag, and clears the vertex
    ''' records.
    ''' </summary>
    Friend Sub PipeVertexEndMove()

        ObjectMovements.PipeVertexEndMove(SelectedPipeIndices)

    End Sub
    ''' <summary>
    ''' Refreshes the before-points only for a pipe that already has a record; an unselected pipe is
    ''' ignored.
    ''' </summary>
    Friend Sub PipeBeginMove(ByVal iPipe As Integer)

        ObjectMovements.PipeBeginMove(iPipe)

    End Sub
#End Region

#Region "Junction Selection Code"

    ''' <summary>
    ''' Same 1-based position rule as GetSelectedPipe, returning -1 when the position is out of
    ''' range.
    ''' </summary>
    Friend Function GetSelectedJct(ByVal iList As Integer) As Integer

        If iList >= 1 And iList <= NumSelectedJcts() Then
            Return SelectedJctIndices(iList - 1)
        End If

        Return -1

    End Function
    Friend Sub SetSelectedJct(ByVal iList As Integer, ByVal iJct As Integer)

        If iList >= 1 And iList <= NumSelectedJcts() Then
            SelectedJctIndices(iList - 1) = iJct
        End If

    End Sub
    Friend Function NumSelectedJcts() As Integer

        Return SelectedJctIndices.Count

    End Function
    Friend Function ContainsJct(ByVal iJct As Integer) As Boolean

        Return SelectedJctIndices.Contains(iJct)

    End Function
    ''' <summary>
    ''' Indices below 1 and repeated adds are ignored. The junction's current Location is stored as
    ''' its start point.
    ''' </summary>
    Friend Sub AddSelectedJct(ByVal iJct As Integer)

        If iJct < 1 Then Exit Sub
        If Not SelectedJctIndices.Contains(iJct) Then SelectedJctIndices.Add(iJct)

        ObjectMovements.AddJctMovementRecord(iJct)

    End Sub
    Friend Sub RemoveSelectedJct(ByVal iJct As Integer)

        If SelectedJctIndices.Contains(iJct) Then SelectedJctIndices.Remove(iJct)
        ObjectMovements.RemoveJctMovementRecord(iJct)

    End Sub
    ''' <summary>
    ''' Adjacent unselected pipe records exist only because a selected junction drags their ends, so
    ''' they are dropped together with the junction selection.
    ''' </summary>
    Friend Sub ClearSelectedJcts()

        SelectedJctIndices.Clear()
        ObjectMovements.ClearJctMovementRecords()
        ObjectMovements.ClearUnselectedPipeMovementRecords()

    End Sub
    ''' <summary>
    ''' Returns the live list rather than a copy.
    ''' </summary>
    Friend ReadOnly Property GetSelectedJcts() As List(Of Integer)

        Get
            Return SelectedJctIndices
        End Get

    End Property

    ''' <summary>
    ''' Maps each selected junction to its Number, in selection order.
    ''' </summary>
    Friend ReadOnly Property GetSelectedJctTags() As List(Of Integer)

        Get
            Dim tmpList As New List(Of Integer)
            For Each selectedJctIndex In SelectedJctIndices
                tmpList.Add(JctObj(selectedJctIndex).Number)
            Next
            Return tmpList
        End Get

    End Property

    Friend Sub SortSelectedJcts()

        SelectedJctIndices.Sort()

    End Sub
    ''' <summary>
    ''' Re-snapshots one junction's start location if it has a record.
    ''' </summary>
    Friend Sub JctBeginMove(ByVal iJct As Integer)

        ObjectMovements.JctBeginMove(iJct)

    End Sub
#End Region

#Region "Annotation Selection Code"
    ''' <summary>
    ''' Same 1-based position rule as the pipe and junction accessors.
    ''' </summary>
    Friend Function GetSelectedAnnotation(ByVal iList As Integer) As Integer

        If iList >= 1 And iList <= NumSelectedAnnotations() Then
            Return SelectedAnnotationIndices(iList - 1)
        End If

        Return -1

    End Function
    Friend Sub SetSelectedAnnotation(ByVal iList As Integer, ByVal iAnnot As Integer)

        If iList >= 1 And iList <= NumSelectedAnnotations() Then
            SelectedAnnotationIndices(iList - 1) = iAnnot
        End If

    End Sub
    Friend Function NumSelectedAnnotations() As Integer

        Return SelectedAnnotationIndices.Count

    End Function
    Friend Function ContainsAnnotation(ByVal iAnnot As Integer) As Boolean

        Return SelectedAnnotationIndices.Contains(iAnnot)

    End Function
    ''' <summary>
    ''' Unlike pipes and junctions, no lower bound is checked here. The annotation's diagram object
    ''' is also added to the workspace diagram's own selection if it is missing there.
    ''' </summary>
    Friend Sub AddSelectedAnnotation(ByVal iAnnot As Integer)

        If Not SelectedAnnotationIndices.Contains(iAnnot) Then SelectedAnnotationIndices.Add(iAnnot)
        If Not FORMWorkspace.DiagramWS.Selection.Contains(AnnotationMgr.Annotation(iAnnot).GoAnnotation) Then FORMWorkspace.DiagramWS.Selection.Add(AnnotationMgr.Annotation(iAnnot).GoAnnotation)

        ' A record that already exists is kept, so its original start location, size and line ends
        ' stay in place.
        ObjectMovements.AddAnnotationMovementRecord(iAnnot)

    End Sub
    Friend Sub RemoveSelectedAnnotation(ByVal iAnnot As Integer)

        If SelectedAnnotationIndices.Contains(iAnnot) Then SelectedAnnotationIndices.Remove(iAnnot)
        ObjectMovements.RemoveAnnotationMovementRecord(iAnnot)

    End Sub
    Friend Sub ClearSelectedAnnotations()

        SelectedAnnotationIndices.Clear()
        ObjectMovements.ClearAnnotationMovementRecords()

    End Sub
    ''' <summary>
    ''' Returns the live list rather than a copy.
    ''' </summary>
    Friend ReadOnly Property GetSelectedAnnotations() As List(Of Integer)

        Get
            Return SelectedAnnotationIndices
        End Get

    End Property
    Friend Sub SortSelectedAnnotations()

        SelectedAnnotationIndices.Sort()

    End Sub
    Friend Sub AnnotationBeginMove(ByVal iAnnot As Integer)

        ObjectMovements.AnnotationBeginMove(iAnnot)

    End Sub
    ''' <summary>
    ''' Takes a resize snapshot of every selected annotation. These are keyed by annotation ID and
    ''' kept apart from the move records.
    ''' </summary>
    Friend Sub AnnotationBeginResize()

        For Each annotResized In SelectedAnnotationIndices
            ObjectMovements.AnnotationBeginResize(annotResized)
        Next

    End Sub
    ''' <summary>
    ''' Completes the resize records from the current diagram state, adds them as a single undo set,
    ''' and clears them.
    ''' </summary>
    Friend Sub AnnotationEndResize()

        ObjectMovements.AnnotationEndResize()

    End Sub
    ''' <summary>
    ''' Only one label move is tracked at a time. It stores the owning object's type, its tag and
    ''' the start location until EndLabelMovement.
    ''' </summary>
    Friend Sub BeginLabelMovement(ByVal origObjType As UndoRedoMgr.actionObjTypeEnum, ByVal OrigTag As Integer, ByVal Location As PointF)
        ObjectMovements.BeginLabelMovement(origObjType, OrigTag, Location)
    End Sub
    ''' <summary>
    ''' BeginLabelMovement has to be called first, because this reads the stored start state.
    ''' </summary>
    Friend Sub EndLabelMovement(ByVal EndLocation As PointF)
        ObjectMovements.EndLabelMovement(EndLocation)

    End Sub
#End Region

    ''' <summary>
    ''' This also drops the adjacent unselected pipe records, which ClearSelectedPipes leaves in
    ''' place.
    ''' </summary>
    Friend Sub ClearAllSelections()

        SelectedPipeIndices.Clear()
        SelectedJctIndices.Clear()
        SelectedAnnotationIndices.Clear()

        ObjectMovements.ClearAllMovementRecords()

    End Sub
    ''' <summary>
    ''' Goes through the normal Add methods, so each object gets its before-snapshot. Pipes and
    ''' junctions run from index 1 up to their maximum index. Annotations are added only when
    ''' AnnotationMgr exists.
    ''' </summary>
    Friend Function SelectAllObjects() As Object

        Dim iPipe As Integer
        For iPipe = 1 To MaxPipeIndex
            AddSelectedPipe(iPipe)
        Next

        Dim iJct As Integer
        For iJct = 1 To MaxJctIndex
            AddSelectedJct(iJct)
        Next

        If AnnotationMgr Is Nothing = False Then
            Dim iAnnot As Integer
            For iAnnot = 1 To AnnotationMgr.NumAnnotations
                AddSelectedAnnotation(iAnnot)
            Next
        End If
    End Function
    Friend Function AnySelected() As Boolean

        ' True if at least one list is non-empty. Visibility is not considered.
        Return (SelectedPipeIndices.Count > 0 Or SelectedJctIndices.Count > 0 Or SelectedAnnotationIndices.Count > 0)
    End Function

    ''' <summary>
    ''' Returns False at once when the simplified layer view is on. Otherwise it returns True at the
    ''' first selected pipe or junction that is not VisibleInLayer, or annotation that is not
    ''' Visible. With pipes [2, 5] selected and pipe 5 hidden, the loop returns True on its second
    ''' pass.
    ''' </summary>
    Friend Function AnyHiddenSelected() As Boolean

        If LayersUseSimplifiedView Then
            Return False
        End If

        If NumSelectedPipes() >= 1 Or NumSelectedJcts() >= 1 Or NumSelectedAnnotations() >= 1 Then
            Dim i As Integer

            If NumSelectedPipes() >= 1 Then
                For i = 0 To SelectedPipeIndices.Count - 1
                    If PipeObj(SelectedPipeIndices(i)).GoPipe.VisibleInLayer = False Then
                        Return True
                    End If
                Next
            End If

            If NumSelectedJcts() >= 1 Then
                For i = 0 To SelectedJctIndices.Count - 1
                    If JctObj(SelectedJctIndices(i)).GoJunction.VisibleInLayer = False Then
                        Return True
                    End If
                Next
            End If

            ' No count check is needed here, because with an empty list the loop runs from 0 to -1
            ' and does not execute.
            For i = 0 To SelectedAnnotationIndices.Count - 1
                If AnnotationMgr.Annotation(SelectedAnnotationIndices(i)).GoAnnotation.Visible = False Then
                    Return True
                End If
            Next

            Return False
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Mirror of AnyHiddenSelected that looks for a visible selected object. It does not consult
    ''' the simplified-view setting.
    ''' </summary>
    Friend Function AnyShownSelected() As Boolean

        If NumSelectedPipes() >= 1 Or NumSelectedJcts() >= 1 Or NumSelectedAnnotations() >= 1 Then
            Dim i As Integer

            If NumSelectedPipes() >= 1 Then
                For i = 0 To SelectedPipeIndices.Count - 1
                    If PipeObj(SelectedPipeIndices(i)).GoPipe.VisibleInLayer = True Then
                        Return True
                    End If
                Next
            End If

            If NumSelectedJcts() >= 1 Then
                For i = 0 To SelectedJctIndices.Count - 1
                    If JctObj(SelectedJctIndices(i)).GoJunction.VisibleInLayer = True Then
                        Return True
                    End If
                Next
            End If

            For i = 0 To SelectedAnnotationIndices.Count - 1
                If AnnotationMgr.Annotation(SelectedAnnotationIndices(i)).GoAnnotation.Visible = True Then
                    Return True
                End If
            Next

            Return False
        Else
            Return False
        End If

    End Function

    Friend Function NumTotalSelected() As Integer

        Return (SelectedPipeIndices.Count + SelectedJctIndices.Count + SelectedAnnotationIndices.Count)

    End Function

    ''' <summary>
    ''' Hands the live lists to the movement tracker. Finalize = False leaves the undo set open so a
    ''' caller can add more actions to it. UserSnapped adds a snap action to the same set.
    ''' </summary>
    Friend Sub SelectionMoved(Optional ByVal ActionSetType As UndoRedoMgr.ActionSetTypeEnum = UndoRedoMgr.ActionSetTypeEnum.actionSetWkspcMovement, Optional ByVal Finalize As Boolean = True, Optional ByVal UserSnapped As Boolean = False)

        ObjectMovements.SelectionMoved(SelectedPipeIndices, SelectedJctIndices, SelectedAnnotationIndices, ActionSetType, Finalize, UserSnapped)

    End Sub

    ''' <summary>
    ''' Call this once the selection is complete and before the drag, because the records store
    ''' current geometry. For each selected junction, each attached pipe (link numbers run 1 to
    ''' NumberOfPipes) that is not selected gets a record. For example, if junction 4 connects pipes
    ''' 2, 6 and 9 and only pipe 6 is selected, records are made for 2 and 9. A pipe shared by two
    ''' selected junctions is recorded only once.
    ''' </summary>
    Friend Sub FinishSelection()

        For Each selectedJctIndex In SelectedJctIndices
            Dim NumPipes As Integer = JctObj(selectedJctIndex).NumberOfPipes
            For iLink As Integer = 1 To NumPipes
                If Not SelectedPipeIndices.Contains(JctObj(selectedJctIndex).PipeIndex(iLink)) Then
                    ObjectMovements.AddUnselectedPipeMovementRecord(JctObj(selectedJctIndex).PipeIndex(iLink))
                End If
            Next
        Next
    End Sub


    ''' <summary>
    ''' Keeps the before/after geometry for each kind of object and turns it into undo/redo actions.
    ''' The "after" halves stay as empty points or sizes until the matching Moved or End call fills
    ''' them in.
    ''' </summary>
    Private Class ObjMovementsClass

        ''' <summary>
        ''' Pipe index mapped to one (before, after) point pair per link point, in point order.
        ''' </summary>
        Private PipeMovements As New Dictionary(Of Integer, List(Of Tuple(Of PointF, PointF)))
        ''' <summary>
        ''' Junction index mapped to (start location, end location).
        ''' </summary>
        Private JctMovements As Dictionary(Of Integer, Tuple(Of PointF, PointF))
        ''' <summary>
        ''' Item1/Item2 are the location before and after, Item3/Item4 the size before and after,
        ''' and Item5/Item6 are (before, after) pairs for the line ends (LineX1, LineY1) and
        ''' (LineX2, LineY2).
        ''' </summary>
        Private AnnotationMovements As Dictionary(Of Integer, Tuple(Of PointF, PointF, SizeF, SizeF, Tuple(Of PointF, PointF), Tuple(Of PointF, PointF)))
        'Label Movement keeps track of the object and the starting and ending locations
        Private LabelMovement As Tuple(Of Tuple(Of UndoRedoMgr.actionObjTypeEnum, Integer), Tuple(Of PointF, PointF))
        ''' <summary>
        ''' Records for a vertex drag, kept separate from whole-pipe moves. The companion index list
        ''' holds the pipes that are being tracked.
        ''' </summary>
        Private PipeVertexMovements As New Dictionary(Of Integer, List(Of Tuple(Of PointF, PointF)))
        Private PipeVertexMovementIndices As New List(Of Integer)
        ''' <summary>
        ''' Pipes attached to a selected junction but not selected themselves, whose end points move
        ''' with the junction. The index list runs parallel to the dictionary keys.
        ''' </summary>
        Private PipeAdjacentUnselectedMovements As New Dictionary(Of Integer, List(Of Tuple(Of PointF, PointF)))
        Private PipeAdjacentUnselectedIndices As New List(Of Integer)

        ''' <summary>
        ''' Same tuple layout as AnnotationMovements, but keyed by annotation ID instead of list
        ''' index.
        ''' </summary>
        Private AnnotationResize As Dictionary(Of Integer, Tuple(Of PointF, PointF, SizeF, SizeF, Tuple(Of PointF, PointF), Tuple(Of PointF, PointF)))
        ''' <summary>
        ''' Set on each SelectionMoved call and read by AddSelectionsToUndoMgr to decide whether to
        ''' close the undo set.
        ''' </summary>
        Private FinalizeUndoSet As Boolean = True

        Public Sub New()

            JctMovements = New Dictionary(Of Integer, Tuple(Of PointF, PointF))
            AnnotationMovements = New Dictionary(Of Integer, Tuple(Of PointF, PointF, SizeF, SizeF, Tuple(Of PointF, PointF), Tuple(Of PointF, PointF)))
            AnnotationResize = New Dictionary(Of Integer, Tuple(Of PointF, PointF, SizeF, SizeF, Tuple(Of PointF, PointF), Tuple(Of PointF, PointF)))

        End Sub

        ''' <summary>
        ''' An existing record is kept, so selecting a pipe again does not overwrite its original
        ''' before-points.
        ''' </summary>
        Friend Sub AddPipeMovementRecord(ByVal iPipe As Integer)

            If Not PipeMovements.ContainsKey(iPipe) Then PipeMovements.Add(iPipe, GetAllBeforeMovementPipePoints(iPipe))

        End Sub
        Friend Sub RemovePipeMovementRecord(ByVal iPipe As Integer)

            If PipeMovements.ContainsKey(iPipe) Then PipeMovements.Remove(iPipe)

        End Sub
        Friend Sub ClearPipeMovementRecords()

            PipeMovements.Clear()

        End Sub
        ''' <summary>
        ''' Every selected pipe has to have a record, because each new entry pairs the stored
        ''' before-point with the current point. The adjacent unselected pipes are brought up to
        ''' date here as well.
        ''' </summary>
        Private Sub PipesMoved(ByVal SelectedPipeIndices As List(Of Integer))

            For Each iSelectedPipe In SelectedPipeIndices
                PipeMovements(iSelectedPipe) = GetAllAfterMovementPipePoints(iSelectedPipe)
            Next

            For Each iUnselectedPipe In PipeAdjacentUnselectedIndices
                PipeAdjacentUnselectedMovements(iUnselectedPipe) = GetAllAfterMovementUnselectedPipePoints(iUnselectedPipe)
            Next
        End Sub
        ''' <summary>
        ''' Re-snapshots each selected pipe, so the next SelectionMoved measures from the current
        ''' geometry and the after-points are empty again.
        ''' </summary>
        Private Sub ResetPipeMovements(ByVal SelectedPipeIndices As List(Of Integer))

            For Each iPipe In SelectedPipeIndices
                PipeBeginMove(iPipe)
            Next

        End Sub
        Friend Sub PipeBeginMove(ByVal iPipe As Integer)

            If PipeMovements.ContainsKey(iPipe) Then PipeMovements(iPipe) = GetAllBeforeMovementPipePoints(iPipe)

        End Sub
        ''' <summary>
        ''' Any previous vertex records are dropped first. A positive iPipe tracks just that pipe.
        ''' Otherwise a single selected pipe is tracked on its own (for example, selecting a pipe
        ''' and then dragging out a vertex), or every selected pipe is tracked when there are
        ''' several.
        ''' </summary>
        Friend Sub PipeVertexBeginMove(ByVal SelectedPipeIndices As List(Of Integer), Optional ByVal iPipe As Integer = 0)

            PipeVertexMovements.Clear()
            PipeVertexMovementIndices.Clear()

            If iPipe > 0 Then 'Use this if only 1 pipe is selecxted
                PipeVertexMovements.Add(iPipe, GetAllBeforeMovementPipePoints(iPipe))
                PipeVertexMovementIndices.Add(iPipe)

            ElseIf SelectedPipeIndices.Count = 1 Then 'Handles the case of a single selected pipe (select Exist then drag out a vertex).
                PipeVertexMovements.Add(SelectedPipeIndices(0), GetAllBeforeMovementPipePoints(SelectedPipeIndices(0)))
                PipeVertexMovementIndices.Add(SelectedPipeIndices(0))

            Else
                For Each iPipeSelected In SelectedPipeIndices
                    PipeVertexMovements.Add(iPipeSelected, GetAllBeforeMovementPipePoints(iPipeSelected))
                    PipeVertexMovementIndices.Add(iPipeSelected)
                Next
            End If

        End Sub
        Private Sub ResetVerticesForNextMove()

            Dim vertexPipeIndices = PipeVertexMovementIndices
            PipeVertexMovements.Clear()
            PipeVertexMovementIndices.Clear()

            For Each selectedPipeIndex In vertexPipeIndices
                PipeVertexMovements.Add(selectedPipeIndex, GetAllBeforeMovementPipePoints(selectedPipeIndex))
                PipeVertexMovementIndices.Add(selectedPipeIndex)
            Next

        End Sub

        ''' <summary>
        ''' Passing True makes the after-points pair with the vertex snapshots instead of
        ''' PipeMovements. The vertex records are cleared once they have been sent to the undo
        ''' manager.
        ''' </summary>
        Friend Sub PipeVertexEndMove(ByVal SelectedPipeIndices As List(Of Integer))

            For Each iPipe In PipeVertexMovementIndices
                If iPipe > 0 Then PipeVertexMovements(iPipe) = GetAllAfterMovementPipePoints(iPipe, True)
            Next

            AddPipeVertexMovementsToUndoMgr(SelectedPipeIndices)
            PipeVertexMovements.Clear()
            PipeVertexMovementIndices.Clear()

        End Sub
        ''' <summary>
        ''' Adds one pipe-movement action per tracked pipe, identified by its Number, always as a
        ''' workspace movement. It then closes the undo set, so a vertex drag always forms its own
        ''' set.
        ''' </summary>
        Private Sub AddPipeVertexMovementsToUndoMgr(ByVal SelectedPipeIndices As List(Of Integer))
            'If workspace undo is being suppressed it is the responsibility of the enscapsulation workspace UNDO calling
            ' this subroutine
            For Each iPipe In PipeVertexMovementIndices
                GlobalDeclarations.UndoRedoManager.AddAction_PipeMovement(PipeObj(iPipe).Number, PipeVertexMovements(iPipe), UndoRedoMgr.ActionSetTypeEnum.actionSetWkspcMovement, True)
            Next
            GlobalDeclarations.UndoRedoManager.FinalizeUndoSet()
            ResetVerticesForNextMove()

        End Sub
        ''' <summary>
        ''' A selected pipe with no record would make the dictionary lookup throw; AddSelectedPipe
        ''' guarantees the record. Selected pipes are sent with the last argument True and adjacent
        ''' unselected pipes with False.
        ''' </summary>
        Private Sub AddPipeMovementsToUndoMgr(ByVal SelectedPipeIndices As List(Of Integer), Optional ActionSetType As UndoRedoMgr.ActionSetTypeEnum = UndoRedoMgr.ActionSetTypeEnum.actionSetWkspcMovement)

            For Each selectedPipe In SelectedPipeIndices
                GlobalDeclarations.UndoRedoManager.AddAction_PipeMovement(PipeObj(selectedPipe).Number, PipeMovements(selectedPipe), ActionSetType, True)

            Next
            For Each iPipe In PipeAdjacentUnselectedIndices
                GlobalDeclarations.UndoRedoManager.AddAction_PipeMovement(PipeObj(iPipe).Number, PipeAdjacentUnselectedMovements(iPipe), ActionSetType, False)
            Next

        End Sub

        ''' <summary>
        ''' Indices of 0 or less and pipes that are already recorded are ignored, so the dictionary
        ''' and the index list stay in step.
        ''' </summary>
        Public Sub AddUnselectedPipeMovementRecord(iPipe As Integer)

            If iPipe > 0 Then
                If PipeAdjacentUnselectedMovements.ContainsKey(iPipe) Then Return
                PipeAdjacentUnselectedMovements.Add(iPipe, GetAllBeforeMovementPipePoints(iPipe))
                PipeAdjacentUnselectedIndices.Add(iPipe)
            End If

        End Sub

        Friend Sub RemoveUnselectedPipeMovementRecord(iPipe As Integer)
            If PipeAdjacentUnselectedMovements.ContainsKey(iPipe) Then PipeAdjacentUnselectedMovements.Remove(iPipe)
            If PipeAdjacentUnselectedIndices.Contains(iPipe) Then PipeAdjacentUnselectedIndices.Remove(iPipe)
        End Sub
        Friend Sub ClearUnselectedPipeMovementRecords()
            PipeAdjacentUnselectedMovements.Clear()
            PipeAdjacentUnselectedIndices.Clear()
        End Sub
        ''' <summary>
        ''' Pairs each adjacent pipe's stored before-point with its current point, index by index.
        ''' </summary>
        Private Sub UnselectedPipesMoved()

            For Each iUnselectedPipe In PipeAdjacentUnselectedIndices
                PipeAdjacentUnselectedMovements(iUnselectedPipe) = GetAllAfterMovementUnselectedPipePoints(iUnselectedPipe)
            Next
        End Sub
        ''' <summary>
        ''' Re-snapshots the adjacent pipes after a move has been recorded, so the next move starts
        ''' from their new positions.
        ''' </summary>
        Private Sub ResetUnselectedPipeMovements()

            For Each iPipe In PipeAdjacentUnselectedIndices
                UnselectedPipeBeginMove(iPipe)
            Next

        End Sub

        Private Sub UnselectedPipeBeginMove(ByVal iPipe As Integer)

            If PipeAdjacentUnselectedMovements.ContainsKey(iPipe) Then PipeAdjacentUnselectedMovements(iPipe) = GetAllBeforeMovementPipePoints(iPipe)

        End Sub

        ''' <summary>
        ''' One entry per link point: Item1 is the current point and Item2 an empty placeholder for
        ''' the after-point.
        ''' </summary>
        Private Function GetAllBeforeMovementPipePoints(ByVal iPipe As Integer) As List(Of Tuple(Of PointF, PointF))

            Dim beforeMovementPoints As New List(Of Tuple(Of PointF, PointF))
            Dim tmpPipe As AFTView_Pipe = PipeObj(iPipe).GoPipe

            For i = 0 To tmpPipe.RealLink.PointsCount - 1
                beforeMovementPoints.Add(Tuple.Create(tmpPipe.RealLink.GetPoint(i), New PointF))
            Next
            tmpPipe = Nothing
            Return beforeMovementPoints
        End Function
        ''' <summary>
        ''' Points beyond the recorded count are skipped, so the result has as many entries as the
        ''' smaller of the current and recorded counts. If 3 points were recorded and the pipe now
        ''' has 4, 3 pairs are returned; if 4 were recorded and it now has 3, the loop stops at 3.
        ''' </summary>
        Private Function GetAllAfterMovementPipePoints(ByVal iPipe As Integer, Optional ByVal VertexMovement As Boolean = False) As List(Of Tuple(Of PointF, PointF))

            Dim afterMovementPoints As New List(Of Tuple(Of PointF, PointF))
            Dim tmpPipe As AFTView_Pipe = PipeObj(iPipe).GoPipe

            For i = 0 To tmpPipe.RealLink.PointsCount - 1
                If VertexMovement Then
                    If i > (PipeVertexMovements(iPipe).Count - 1) Then Continue For
                Else
                    If i > (PipeMovements(iPipe).Count - 1) Then Continue For
                End If
                afterMovementPoints.Add(Tuple.Create(If(VertexMovement, PipeVertexMovements(iPipe)(i).Item1, PipeMovements(iPipe)(i).Item1), tmpPipe.RealLink.GetPoint(i)))
            Next
            tmpPipe = Nothing
            Return afterMovementPoints
        End Function
        ''' <summary>
        ''' Pairs the stored before-point at each position with the pipe's current point at that
        ''' position.
        ''' </summary>
        Private Function GetAllAfterMovementUnselectedPipePoints(ByVal iPipe As Integer) As List(Of Tuple(Of PointF, PointF))

            Dim afterMovementPoints As New List(Of Tuple(Of PointF, PointF))
            Dim tmpPipe As AFTView_Pipe = PipeObj(iPipe).GoPipe

            For i = 0 To tmpPipe.RealLink.PointsCount - 1
                afterMovementPoints.Add(Tuple.Create(PipeAdjacentUnselectedMovements(iPipe)(i).Item1, tmpPipe.RealLink.GetPoint(i)))
            Next
            tmpPipe = Nothing
            Return afterMovementPoints
        End Function
        Friend Sub AddJctMovementRecord(ByVal iJct As Integer)

            If Not JctMovements.ContainsKey(iJct) Then JctMovements.Add(iJct, Tuple.Create(JctObj(iJct).GoJunction.Location, New PointF))

        End Sub
        Friend Sub RemoveJctMovementRecord(ByVal iJct As Integer)

            If JctMovements.ContainsKey(iJct) Then JctMovements.Remove(iJct)

        End Sub
        Friend Sub ClearJctMovementRecords()

            JctMovements.Clear()

        End Sub
        ''' <summary>
        ''' Keeps the recorded start location and sets the end to the junction's current Location.
        ''' </summary>
        Private Sub JctsMoved(ByVal SelectedJctIndices As List(Of Integer))

            For Each iSelectedJct In SelectedJctIndices
                JctMovements(iSelectedJct) = Tuple.Create(JctMovements(iSelectedJct).Item1, JctObj(iSelectedJct).GoJunction.Location)
            Next

        End Sub
        ''' <summary>
        ''' Sends the junction's Number with its start and end locations under the given action set
        ''' type.
        ''' </summary>
        Private Sub AddJctMovementsToUndoMgr(ByVal SelectedJctIndices As List(Of Integer), Optional ByVal ActionSetType As UndoRedoMgr.ActionSetTypeEnum = UndoRedoMgr.ActionSetTypeEnum.actionSetWkspcMovement)

            For Each selectedJct In SelectedJctIndices
                GlobalDeclarations.UndoRedoManager.AddAction_JunctionMovement(JctObj(selectedJct).Number, JctMovements(selectedJct).Item1, JctMovements(selectedJct).Item2, ActionSetType)
            Next

        End Sub
        Private Sub ResetJctMovements(ByVal SelectedJctIndices As List(Of Integer))

            For Each iJct In SelectedJctIndices
                JctBeginMove(iJct)
            Next

        End Sub
        ''' <summary>
        ''' Replaces the record with the current Location and an empty end, but only for a junction
        ''' that has a record.
        ''' </summary>
        Friend Sub JctBeginMove(ByVal iJct As Integer)

            If JctMovements.ContainsKey(iJct) Then JctMovements(iJct) = Tuple.Create(JctObj(iJct).GoJunction.Location, New PointF)

        End Sub
        ''' <summary>
        ''' Start values come from the diagram object's Location and Size and the annotation's line
        ''' ends. All "after" values start empty.
        ''' </summary>
        Friend Sub AddAnnotationMovementRecord(ByVal iAnnot As Integer)

            If Not AnnotationMovements.ContainsKey(iAnnot) Then AnnotationMovements.Add(iAnnot, Tuple.Create(AnnotationMgr.Annotation(iAnnot).GoAnnotation.Location, New PointF, AnnotationMgr.Annotation(iAnnot).GoAnnotation.Size, New SizeF,
                                                                                                              Tuple.Create(New PointF(AnnotationMgr.Annotation(iAnnot).LineX1, AnnotationMgr.Annotation(iAnnot).LineY1), New PointF), Tuple.Create(New PointF(AnnotationMgr.Annotation(iAnnot).LineX2, AnnotationMgr.Annotation(iAnnot).LineY2), New PointF)))

        End Sub
        Friend Sub RemoveAnnotationMovementRecord(ByVal iAnnot As Integer)

            If AnnotationMovements.ContainsKey(iAnnot) Then AnnotationMovements.Remove(iAnnot)

        End Sub
        Friend Sub ClearAnnotationMovementRecords()

            AnnotationMovements.Clear()

        End Sub
        ''' <summary>
        ''' Keeps every "before" value (Item1, Item3, Item5.Item1, Item6.Item1) and fills the
        ''' matching "after" value from the annotation's current state.
        ''' </summary>
        Friend Sub AnnotationsMoved(ByVal SelectedAnnotationIndices As List(Of Integer))

            Dim iAnnot As Integer
            For Each iAnnot In SelectedAnnotationIndices
                AnnotationMovements(iAnnot) = Tuple.Create(AnnotationMovements(iAnnot).Item1, AnnotationMgr.Annotation(iAnnot).GoAnnotation.Location, AnnotationMovements(iAnnot).Item3, AnnotationMgr.Annotation(iAnnot).GoAnnotation.Size,
                                                           Tuple.Create(AnnotationMovements(iAnnot).Item5.Item1, New PointF(AnnotationMgr.Annotation(iAnnot).LineX1, AnnotationMgr.Annotation(iAnnot).LineY1)),
                                                           Tuple.Create(AnnotationMovements(iAnnot).Item6.Item1, New PointF(AnnotationMgr.Annotation(iAnnot).LineX2, AnnotationMgr.Annotation(iAnnot).LineY2)))
            Next

        End Sub
        ''' <summary>
        ''' Passes the annotation's list index, not its ID, followed by the before/after location,
        ''' size and both line ends.
        ''' </summary>
        Private Sub AddAnnotationMovementsToUndoMgr(ByVal SelectedAnnotationIndices As List(Of Integer), Optional ByVal ActionSetType As UndoRedoMgr.ActionSetTypeEnum = UndoRedoMgr.ActionSetTypeEnum.actionSetWkspcMovement)

            For Each iAnnot In SelectedAnnotationIndices
                GlobalDeclarations.UndoRedoManager.AddAction_AnnotationMovement(iAnnot, AnnotationMovements(iAnnot).Item1, AnnotationMovements(iAnnot).Item2, AnnotationMovements(iAnnot).Item3, AnnotationMovements(iAnnot).Item4,
                                                                             AnnotationMovements(iAnnot).Item5.Item1, AnnotationMovements(iAnnot).Item5.Item2, AnnotationMovements(iAnnot).Item6.Item1, AnnotationMovements(iAnnot).Item6.Item2, ActionSetType)
            Next

        End Sub

        Friend Sub ResetAnnotationMovements(ByVal SelectedAnnotationIndices As List(Of Integer))

            For Each iAnnot In SelectedAnnotationIndices
                AnnotationBeginMove(iAnnot)
            Next

        End Sub
        ''' <summary>
        ''' Resets a recorded annotation to its current state with empty "after" values, so the next
        ''' move is measured from here.
        ''' </summary>
        Friend Sub AnnotationBeginMove(ByVal iAnnot As Integer)

            If AnnotationMovements.ContainsKey(iAnnot) Then AnnotationMovements(iAnnot) = Tuple.Create(AnnotationMgr.Annotation(iAnnot).GoAnnotation.Location, New PointF, AnnotationMgr.Annotation(iAnnot).GoAnnotation.Size, New SizeF,
                                                                                                       Tuple.Create(New PointF(AnnotationMgr.Annotation(iAnnot).LineX1, AnnotationMgr.Annotation(iAnnot).LineY1), New PointF), Tuple.Create(New PointF(AnnotationMgr.Annotation(iAnnot).LineX2, AnnotationMgr.Annotation(iAnnot).LineY2), New PointF))

        End Sub
        ''' <summary>
        ''' Any existing entry for the same ID is replaced, so each resize begins from a fresh
        ''' snapshot.
        ''' </summary>
        Friend Sub AnnotationBeginResize(ByVal iAnnot As Integer)

            If AnnotationResize.ContainsKey(AnnotationMgr.Annotation(iAnnot).ID) Then AnnotationResize.Remove(AnnotationMgr.Annotation(iAnnot).ID)
            AnnotationResize.Add(AnnotationMgr.Annotation(iAnnot).ID, Tuple.Create(AnnotationMgr.Annotation(iAnnot).GoAnnotation.Location, New PointF, AnnotationMgr.Annotation(iAnnot).GoAnnotation.Size, New SizeF,
                                                                                    Tuple.Create(New PointF(AnnotationMgr.Annotation(iAnnot).LineX1, AnnotationMgr.Annotation(iAnnot).LineY1), New PointF), Tuple.Create(New PointF(AnnotationMgr.Annotation(iAnnot).LineX2, AnnotationMgr.Annotation(iAnnot).LineY2), New PointF)))

        End Sub
        ''' <summary>
        ''' Each ID is matched to an index by a linear search over 1..NumAnnotations. The
        ''' after-values are written to a new dictionary so that AnnotationResize is not changed
        ''' while its Keys are being enumerated. That dictionary is swapped in, recorded and then
        ''' cleared.
        ''' </summary>
        Friend Sub AnnotationEndResize()
            'This gets the new size for each annotation.
            Dim tmpDictAnnotResize As New Dictionary(Of Integer, Tuple(Of PointF, PointF, SizeF, SizeF, Tuple(Of PointF, PointF), Tuple(Of PointF, PointF)))

            For Each AnnotID In AnnotationResize.Keys
                Dim iAnnot As Integer
                For i = 1 To AnnotationMgr.NumAnnotations
                    If AnnotationMgr.Annotation(i).ID = AnnotID Then
                        iAnnot = i
                        Exit For
                    End If
                Next
                tmpDictAnnotResize.Add(AnnotID, Tuple.Create(AnnotationResize(AnnotID).Item1, AnnotationMgr.Annotation(iAnnot).GoAnnotation.Location, AnnotationResize(AnnotID).Item3, AnnotationMgr.Annotation(iAnnot).GoAnnotation.Size,
                                        Tuple.Create(AnnotationResize(AnnotID).Item5.Item1, New PointF(AnnotationMgr.Annotation(iAnnot).LineX1, AnnotationMgr.Annotation(iAnnot).LineY1)),
                                        Tuple.Create(AnnotationResize(AnnotID).Item6.Item1, New PointF(AnnotationMgr.Annotation(iAnnot).LineX2, AnnotationMgr.Annotation(iAnnot).LineY2))))
            Next
            AnnotationResize = tmpDictAnnotResize
            AddAnnotationResizeToUndoMgr()
            AnnotationResize.Clear()
        End Sub
        ''' <summary>
        ''' Looks each ID up again to get the index that the undo action needs. All resizes go into
        ''' one actionSetWkspcAnnotResize set, which is closed once.
        ''' </summary>
        Private Sub AddAnnotationResizeToUndoMgr()
            For Each AnnotID In AnnotationResize.Keys
                Dim iAnnot As Integer
                For i = 1 To AnnotationMgr.NumAnnotations
                    If AnnotationMgr.Annotation(i).ID = AnnotID Then
                        iAnnot = i
                        Exit For
                    End If
                Next
                GlobalDeclarations.UndoRedoManager.AddAction_AnnotationMovement(iAnnot, AnnotationResize(AnnotID).Item1, AnnotationResize(AnnotID).Item2, AnnotationResize(AnnotID).Item3, AnnotationResize(AnnotID).Item4,
                                            AnnotationResize(AnnotID).Item5.Item1, AnnotationResize(AnnotID).Item5.Item2, AnnotationResize(AnnotID).Item6.Item1, AnnotationResize(AnnotID).Item6.Item2, UndoRedoMgr.ActionSetTypeEnum.actionSetWkspcAnnotResize)
            Next
            GlobalDeclarations.UndoRedoManager.FinalizeUndoSet()
        End Sub
        ''' <summary>
        ''' The end location starts as PointF.Empty until EndLabelMovement supplies it.
        ''' </summary>
        Friend Sub BeginLabelMovement(ByVal origObjType As UndoRedoMgr.actionObjTypeEnum, ByVal OrigTag As Integer, ByVal Location As PointF)
            LabelMovement = Tuple.Create(Tuple.Create(origObjType, OrigTag), Tuple.Create(Location, PointF.Empty))
        End Sub
        ''' <summary>
        ''' Keeps the stored object and start location, adds the end location, and records a single
        ''' label move as its own undo set.
        ''' </summary>
        Friend Sub EndLabelMovement(ByVal EndLocation As PointF)
            LabelMovement = Tuple.Create(LabelMovement.Item1, Tuple.Create(LabelMovement.Item2.Item1, EndLocation))
            GlobalDeclarations.UndoRedoManager.AddAction_LabelMovement(LabelMovement.Item1.Item1, LabelMovement.Item1.Item2, LabelMovement.Item2.Item1, LabelMovement.Item2.Item2, UndoRedoMgr.ActionSetTypeEnum.actionSetWkspcMovement)
            GlobalDeclarations.UndoRedoManager.FinalizeUndoSet()

        End Sub

        ''' <summary>
        ''' The order matters here. The after-values have to be captured before the undo actions are
        ''' built, and the reset has to come last, because it empties the after-values for the next
        ''' drag.
        ''' </summary>
        Friend Sub SelectionMoved(ByVal SelectedPipeIndices As List(Of Integer), ByVal SelectedJctIndices As List(Of Integer), ByVal SelectedAnnotationIndices As List(Of Integer), Optional ByVal ActionSetType As UndoRedoMgr.ActionSetTypeEnum = UndoRedoMgr.ActionSetTypeEnum.actionSetWkspcMovement, Optional ByVal Finalize As Boolean = True, Optional ByVal UserSnapped As Boolean = False)

            FinalizeUndoSet = Finalize
            PipesMoved(SelectedPipeIndices)
            JctsMoved(SelectedJctIndices)
            AnnotationsMoved(SelectedAnnotationIndices)
            UnselectedPipesMoved()
            AddSelectionsToUndoMgr(SelectedPipeIndices, SelectedJctIndices, SelectedAnnotationIndices, ActionSetType, UserSnapped)
            ResetObjMovements(SelectedPipeIndices, SelectedJctIndices, SelectedAnnotationIndices)

        End Sub
        Private Sub ResetObjMovements(ByVal SelectedPipeIndices As List(Of Integer), ByVal SelectedJctIndices As List(Of Integer), ByVal SelectedAnnotationIndices As List(Of Integer))

            ResetPipeMovements(SelectedPipeIndices)
            ResetJctMovements(SelectedJctIndices)
            ResetAnnotationMovements(SelectedAnnotationIndices)
            ResetUnselectedPipeMovements()

        End Sub
        ''' <summary>
        ''' Pipe, junction and annotation actions are added in that order. A snap action is added
        ''' only when UserSnapped is set, and the set is closed only if SelectionMoved was asked to
        ''' finalize it.
        ''' </summary>
        Private Sub AddSelectionsToUndoMgr(ByVal SelectedPipeIndices As List(Of Integer), ByVal SelectedJctIndices As List(Of Integer), ByVal SelectedAnnotationIndices As List(Of Integer), Optional ByVal ActionSetType As UndoRedoMgr.ActionSetTypeEnum = UndoRedoMgr.ActionSetTypeEnum.actionSetWkspcMovement, Optional ByVal UserSnapped As Boolean = False)

            AddPipeMovementsToUndoMgr(SelectedPipeIndices, ActionSetType)
            AddJctMovementsToUndoMgr(SelectedJctIndices, ActionSetType)
            AddAnnotationMovementsToUndoMgr(SelectedAnnotationIndices, ActionSetType)
            If UserSnapped Then
                GlobalDeclarations.UndoRedoManager.AddAction_ObjectsSnapped(UserSnapped)
            End If

            If FinalizeUndoSet Then GlobalDeclarations.UndoRedoManager.FinalizeUndoSet()

        End Sub
        ''' <summary>
        ''' Vertex and resize records are not touched here; they are cleared by their own end calls.
        ''' </summary>
        Friend Sub ClearAllMovementRecords()

            PipeMovements.Clear()
            JctMovements.Clear()
            AnnotationMovements.Clear()
            PipeAdjacentUnselectedMovements.Clear()
            PipeAdjacentUnselectedIndices.Clear()

        End Sub
    End Class
End Class
