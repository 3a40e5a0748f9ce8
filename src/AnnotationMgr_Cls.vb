' Keeps the program's annotations in a one-based array with a count, where slot 0 exists but is
' never filled, and applies scenario, lock, move, scale, selection and file operations across
' those slots. CreateNew grows the array by one slot per annotation, and SwitchAndDeleteAnnotation
' closes a gap by moving the last annotation into it, so the slots in use stay 1 to the count with
' no holes. Two counters track how many annotations hold a nonzero image index on form 1 and on
' form 2, and deletion renumbers those indexes to keep them dense. SaveAllAnnotations and
' ReadAllAnnotations use the same "Annotation N" keys. When EXE_Mode is set, most methods run
' under On Error Resume Next, so a failing statement is skipped instead of raising an error.
Option Strict Off
Option Explicit On

Imports System.IO
Imports Northwoods.Go
Imports VB = Microsoft.VisualBasic
Friend Class AnnotationMgr_Cls
    ''' <summary>
    ''' Number of slots in use; CreateNew and SwitchAndDeleteAnnotation also size the array to this
    ''' value, so it is the highest index.
    ''' </summary>
    Private mvarNumAnnotations As Integer
	''' <summary>
	''' Holds Nothing until the first CreateNew; after that it runs from 0 to the count, and slot 0
	''' is never assigned.
	''' </summary>
	Private mvarAnnotate() As Annotation
	''' <summary>
	''' Number of annotations whose ImageIndex(1) is above 0; SwitchAndDeleteAnnotation uses it as
	''' the highest index in use when it renumbers.
	''' </summary>
	Private mvarNumWkspAnnotObj As Integer
	''' <summary>
	''' Same as the form 1 counter, but for ImageIndex(2).
	''' </summary>
	Private mvarNumVRAnnotObj As Integer

'=========================================================================
'=========================================================================
Friend Sub RemoveAllReferenceToScenario( ByRef ScenarioPathName As String)
    ' With errors resumed, a failure inside one annotation's RemoveScenario moves on to the next
    ' statement, so the rest of the loop still runs.
    If EXE_Mode Then On Error Resume Next
    Dim AnnotIndex As Integer

    For AnnotIndex = 1 To mvarNumAnnotations
        mvarAnnotate(AnnotIndex).RemoveScenario(ScenarioPathName)
    Next AnnotIndex
End Sub

'==========================================================================
'==========================================================================
Friend Sub ReadOnlyUnlockAllAnnotations()
    Dim AnnotIndex As Integer

    ' With no annotations the loop body never runs, and the same holds for the lock loop below.
    For AnnotIndex = 1 To mvarNumAnnotations
        mvarAnnotate(AnnotIndex).Locked = False
    Next AnnotIndex
End Sub

'==========================================================================
'==========================================================================
Friend Sub ReadOnlyLockAllAnnotations()
    Dim AnnotIndex As Integer

    For AnnotIndex = 1 To mvarNumAnnotations
        mvarAnnotate(AnnotIndex).Locked = True
    Next AnnotIndex
End Sub

'==========================================================================
' Set the "Show in current scenario" flag of all annots that have the
'    "Show in all scenarios" flag enabled to match the new scenario name.
'==========================================================================
Friend Sub SetShownAnnotSameAsScenario( ByRef FromScenarioPath As String,  ByRef ToScenarioPath As String)

    Dim AnnotIndex As Integer

        If EXE_Mode Then On Error Resume Next
    ' NumAnnotations returns mvarNumAnnotations, so this covers the same slots 1 to the count as
    ' the other loops.
    For AnnotIndex = 1 To NumAnnotations
        ' Only annotations shown in all scenarios copy their per-scenario setting from the old
        ' path to the new one; all others keep their scenario lists unchanged.
        If mvarAnnotate(AnnotIndex).ShowInAllScenarios Then
            mvarAnnotate(AnnotIndex).DupShowInScenario(FromScenarioPath, ToScenarioPath)
        End If
    Next AnnotIndex
End Sub

'==========================================================================
' In a scenario report, we want to find out if the specified annotation
'  is shown in the current scenario.
'==========================================================================
Friend Function IsAnnotationShownInCurrentScenario( annot As Annotation) As Boolean
   ' An annotation shown in all scenarios counts as shown without looking at its scenario list.
   If  annot.ShowInAllScenarios Then
      Return True
   End If
   Dim ScenIndex As Integer = 1
   Dim foundScenName As Boolean = False
   With annot
      ' Compares each stored scenario path with the current scenario path and returns True on the
      ' first match; with no match the loop ends and False is returned.
      For ScenIndex = 1 To .NumScenariosShown
         If .ScenarioPathName(ScenIndex) = ComponentData.ScenarioMgr.CurrentPathName() Then
            Return True
         End If
      Next
      Return foundScenName
   End With

End Function
''' <summary>
''' As the default property, this lets callers write manager(i); indexes outside 1 to the count
''' return Nothing on Get and are ignored on Set.
''' </summary>
Default Friend Property Annotation(ByVal Index As Integer) As Annotation
    Get
        If EXE_Mode Then On Error Resume Next

        'Return Nothing if an invalid index is specified
        If Index <= 0 Or Index > mvarNumAnnotations Then
            Annotation = Nothing
            Exit Property
        End If

        Annotation = mvarAnnotate(Index)
    End Get
    Set(ByVal Value As Annotation)
        If EXE_Mode Then On Error Resume Next

        If Index <= 0 Or Index > mvarNumAnnotations Then
            Exit Property
        End If

        ' The slot is cleared and then replaced; the old annotation's diagram objects are left as
        ' they were.
        mvarAnnotate(Index) = Nothing
        mvarAnnotate(Index) = Value

    End Set
End Property

'==========================================================================
' Look through all of our annotations, and if the given annotation (usually a
'   Graph Annotation is found here) then return its index. If not found, return 0
'==========================================================================
Friend ReadOnly Property GetAnnotationIndex( annot As AFTView_Annotation) As Integer
    Get
        ' Before the first CreateNew there is no array at all, so the result is "not found".
        If mvarAnnotate Is Nothing Then
            Return 0
        End If
        ' The loop covers slots 1 to mvarNumAnnotations; later slots may be empty. A
        ' return of 0 means not found, because slot 0 is never used.
        For Ann As Integer=1 To mvarNumAnnotations
            ' Matches by object identity with Is, so a different object with the same content is
            ' not found.
            If   (annot Is mvarAnnotate(Ann).GoAnnotation) Then
                Return Ann
            End If
        next
        Return 0
    End Get
End Property
Friend ReadOnly Property NumAnnotations() As Integer
    Get
        NumAnnotations = mvarNumAnnotations
    End Get
End Property

'=========================================================================
' ClearAllAnnotations - self explanatory
'=========================================================================
Friend Sub ClearAllAnnotations()

    If EXE_Mode Then On Error Resume Next

    Dim AnnotIndex As Integer
    ' Passing 0 clears the image indexes on both forms; the two counters are zeroed again below in
    ' any case.
    ClearImages(0)

    For AnnotIndex = 1 To mvarNumAnnotations
        ' Graph annotations own sub-controls that are deleted before the slot is released.
        If TypeOf (mvarAnnotate(AnnotIndex)) Is GraphAnnotation
            CType( mvarAnnotate(AnnotIndex), GraphAnnotation).GraphAnnotationUI.DeleteSubControls()
        End If
        ' The array keeps its size; the next CreateNew resizes it to 0..1 when the count is 0,
        ' which drops the cleared slots.
        mvarAnnotate(AnnotIndex) = Nothing
    Next AnnotIndex
    mvarNumAnnotations = 0
    mvarNumWkspAnnotObj = 0
    mvarNumVRAnnotObj = 0

End Sub

'=========================================================================
'=========================================================================
Friend Sub ClearImages( ByRef FormType As Integer)

    If EXE_Mode Then On Error Resume Next

    Dim AnnotIndex As Integer

    ' FormType 0 clears both forms, 1 only ImageIndex(1) and 2 only ImageIndex(2); each counter
    ' drops by one per nonzero index cleared. For example, two annotations with ImageIndex(1) of 1
    ' and 2 take the form 1 counter from 2 to 0.
    For AnnotIndex = 1 To mvarNumAnnotations
        If FormType = 0 Or FormType = 1 Then
            If mvarAnnotate(AnnotIndex).ImageIndex(1) > 0 Then
                mvarAnnotate(AnnotIndex).ImageIndex(1) = 0
                mvarNumWkspAnnotObj = mvarNumWkspAnnotObj - 1
            End If
        End If
        If FormType = 0 Or FormType = 2 Then
            If mvarAnnotate(AnnotIndex).ImageIndex(2) > 0 Then
                mvarAnnotate(AnnotIndex).ImageIndex(2) = 0
                mvarNumVRAnnotObj = mvarNumVRAnnotObj - 1
            End If
        End If
    Next AnnotIndex
End Sub

'=========================================================================
' Determine whether the annotation is visible on the given Active form. If
'  the AnnotationNumber is not specified, the last annotation is checked.
'=========================================================================
Friend Sub CreateVSDrawObj( ByRef ActiveFormIndex As Integer,  ByRef AnnotationNumber As Integer)

    Dim ShapeXMin As Single
    Dim ShapeYMin As Single
    Dim ShapeXMax As Single
    Dim ShapeYMax As Single
    Dim LineXMin As Single
    Dim LineYMin As Single
    Dim LineXMax As Single
    Dim LineYMax As Single
    Dim LeftMargin As Single
    Dim RightMargin As Single
    Dim TopMargin As Single
    Dim BottomMargin As Single
    Dim TextHeight As Single
    Dim TextWidth As Single
    Dim Idx As Integer
    Dim VisibleInCurrentScenario As Boolean
    Dim FirstIdx As Integer
    Dim LastIdx As Integer
    Dim VisibleFlag As Boolean
    Dim PasteBoardWidth As Single
    Dim PasteBoardHeight As Single
    Dim StartX As Single
    Dim EndX As Single
    Dim StartY As Single
    Dim EndY As Single

    If EXE_Mode Then On Error Resume Next


    ' An AnnotationNumber below 1 selects only the last annotation; for example, with 5
    ' annotations and 0 passed, just slot 5 is checked.
    If AnnotationNumber < 1 Then
        FirstIdx = mvarNumAnnotations
        LastIdx = mvarNumAnnotations
    Else
        FirstIdx = AnnotationNumber
        LastIdx = AnnotationNumber
    End If

    If HideAllAnnotations = True Then
        Exit Sub
    End If

    For Idx = FirstIdx To LastIdx

        ' Only annotations that have no image on the given form yet are examined.
        If mvarAnnotate(Idx).ImageIndex(ActiveFormIndex) = 0 Then
            VisibleInCurrentScenario = False
            With mvarAnnotate(Idx)
                ' An annotation is examined when it belongs to this form or is marked to show on
                ' VR.
                If .OwnerForm = ActiveFormIndex Or .ShowOnVR Then
                    ' Uses the Annotation's default indexed property with the form index and the
                    ' current scenario path; False means it is hidden on that form in that
                    ' scenario.
                    If Not mvarAnnotate(Idx)(ActiveFormIndex, ComponentData.ScenarioMgr.CurrentPathName) Then
                        VisibleInCurrentScenario = False
                    Else
                        ' An annotation with neither text nor shape shown has nothing to draw, so
                        ' it counts as not visible.
                        If Not (.TextShow Or .ShapeShow) Then
                            VisibleInCurrentScenario = False
                        Else
                            ' Workspace-anchored annotations are visible; pipe- and
                            ' junction-anchored ones are visible only when their anchor tag is
                            ' reported as present in the current scenario by the tag register
                            ' checked here.
                            If .AnchorType = CodeBase.Annotation.AnnotationAnchorTypeEnum.Workspace Then
                                VisibleInCurrentScenario = True
                            ElseIf .AnchorType = CodeBase.Annotation.AnnotationAnchorTypeEnum.Pipe Then
                                If ComponentData.JctTagRegister.IsTagInCurrentScenario(.AnchorObjectTag) Then
                                    VisibleInCurrentScenario = True
                                End If
                            ElseIf .AnchorType = CodeBase.Annotation.AnnotationAnchorTypeEnum.Junction Then
                                If ComponentData.PipeTagRegister.IsTagInCurrentScenario(.AnchorObjectTag) Then
                                    VisibleInCurrentScenario = True
                                End If
                            End If
                        End If
                    End If

                    If VisibleInCurrentScenario Then
                    End If
                End If
            End With
        End If


    Next Idx


End Sub


Friend Sub DoAnnotationDoubleClick( ByRef OwnerForm As Integer, ByVal annot As AFTView_Annotation)
    If EXE_Mode Then On Error Resume Next
    ' The Go annotation is stored on the workspace form before the edit form is loaded, with the
    ' annotation's AFTAnnotation and False passed to LoadAnnotationForm.
    FORMWorkspace.GoCurrentAnnotation = annot
    FORMWorkspace.LoadAnnotationForm(annot.AFTAnnotation, False)
End Sub

''' <summary>
''' Sort the annotations in order of id on the diagram
''' </summary>
Public Sub SetZorders()
    ' can't sort when there's no annotations
    If mvarAnnotate Is Nothing Then
    Else
        ' sort in id order
        Dim annotations = mvarAnnotate.ToList()
        ' Slot 0 is never filled, so it is dropped before sorting; the sort works on a copied list
        ' and leaves the array order unchanged.
        annotations.RemoveAt(0)
        ' Ascending ID order decides the order in which objects are moved, and so their relative
        ' layer position within each group.
        annotations.Sort(Function(x, y) x.ID.CompareTo(y.ID))
        ' Annotations with Zorder set are moved with MoveBefore(Nothing, …) and the rest with
        ' MoveAfter(Nothing, …), so the two groups end up at opposite ends of the default layer.
        For Each ann As Annotation In annotations
            If ann Is Nothing Then
            ElseIf ann.Zorder Then
                ' Each Contains check skips objects that are not in that diagram; an annotation
                ' may have a GoAnnotation and a VRObject in the VR diagram and a GoAnnotation in
                ' the workspace diagram.
                If FORMWorkspace.DiagramWS.Document.Contains(ann.GoAnnotation) Then
                    FORMWorkspace.DiagramWS.Document.DefaultLayer.MoveBefore(Nothing, ann.GoAnnotation)
                End If
                If FORMVisual.DiagramVR.Document.Contains(ann.VRObject) Then
                    FORMVisual.DiagramVR.Document.DefaultLayer.MoveBefore(Nothing, ann.VRObject)
                End If
                If FORMVisual.DiagramVR.Document.Contains(ann.GoAnnotation) Then
                    FORMVisual.DiagramVR.Document.DefaultLayer.MoveBefore(Nothing, ann.GoAnnotation)
                End If
            Else
                If FORMWorkspace.DiagramWS.Document.Contains(ann.GoAnnotation) Then
                    FORMWorkspace.DiagramWS.Document.DefaultLayer.MoveAfter(Nothing, ann.GoAnnotation)
                End If
                If FORMVisual.DiagramVR.Document.Contains(ann.VRObject) Then
                    FORMVisual.DiagramVR.Document.DefaultLayer.MoveAfter(Nothing, ann.VRObject)
                End If
                If FORMVisual.DiagramVR.Document.Contains(ann.GoAnnotation) Then
                    FORMVisual.DiagramVR.Document.DefaultLayer.MoveAfter(Nothing, ann.GoAnnotation)
                End If

            End If
        Next
    End If

    ' The pre-paste object and the print area sizer and mover are moved after all annotations, so
    ' no annotation move made above can put an annotation past them.
    If WorkspacePrePasteObject Is Nothing Then
    Else
        If FORMWorkspace.DiagramWS.Document.Contains(WorkspacePrePasteObject) Then
            FORMWorkspace.DiagramWS.Document.DefaultLayer.MoveAfter(Nothing, WorkspacePrePasteObject)
        End If
    End If
    If  FORMWorkspace.DiagramWS.Document.Contains(FORMWorkspace.DiagramWS.PrintAreaSizer) Then
        FORMWorkspace.DiagramWS.Document.DefaultLayer.MoveAfter(Nothing, FORMWorkspace.DiagramWS.PrintAreaSizer)
        End If
    If  FORMWorkspace.DiagramWS.Document.Contains(FORMWorkspace.DiagramWS.PrintAreaMover) Then
        FORMWorkspace.DiagramWS.Document.DefaultLayer.MoveAfter(Nothing, FORMWorkspace.DiagramWS.PrintAreaMover)
        End If
End Sub

''' <summary>
''' Create a new annotation and add it to the collection of annotations.
''' </summary>
''' <param name="goAnnot">the goAnnotation object(AFTAnnotation) associated with this new annotation.</param>
''' <returns>the newly created annotation.</returns>
Friend Function CreateNew( goAnnot As AFTView_Annotation) As Annotation

    If EXE_Mode Then On Error Resume Next
    ' The count grows first and the array is then resized to it; for example, with 2 annotations
    ' the count becomes 3, the array becomes 0..3 and the new object goes in slot 3. On the first
    ' call, ReDim Preserve creates the array from Nothing.
    mvarNumAnnotations = mvarNumAnnotations + 1
    ReDim Preserve mvarAnnotate(mvarNumAnnotations)
    ' A graph Go object gets a GraphAnnotation wrapper, and any other Go object gets a plain
    ' Annotation.
    If TypeOf goAnnot Is AFTView_GraphAnnotation Then
        mvarAnnotate(mvarNumAnnotations) = New GraphAnnotation( CType(goAnnot,AFTView_GraphAnnotation))
    Else
        mvarAnnotate(mvarNumAnnotations) = New Annotation(goAnnot)
    End If
    
    CreateNew = mvarAnnotate(mvarNumAnnotations)

End Function

'=========================================================================
'=========================================================================
Friend Sub ChangeScenarioName( ByRef OldName As String,  ByRef NewName As String)
    If EXE_Mode Then On Error Resume Next

    Dim AnnotIndex As Integer

    For AnnotIndex = 1 To mvarNumAnnotations
        ' Each annotation renames its own stored references to the scenario.
        mvarAnnotate(AnnotIndex).ChangeScenarioName(OldName, NewName)
    Next AnnotIndex
End Sub

'=========================================================================
' FindAnnotationClick - searches for the first annotation whose line is
' close to the given X and Y (in twips).
' Return 0 if no annotation is close enough to the click spot.  Otherwise
' return the annotation number.
'=========================================================================
Friend Function FindAnnotationClick( ByRef ActiveFormIndex As Integer,  ByRef X As Single,  ByRef Y As Single) As Integer

    If EXE_Mode Then On Error Resume Next

    Dim ReturnVal As Integer
    Dim AnnotIndex As Integer
    Dim MaxDistanceTwips As Single
    Dim TempAnnotObject As Annotation


    ReturnVal = 0

    'This helps us determine if the mouse click is close enough to an
    '  object for us to consider it a 'hit'.
    MaxDistanceTwips = 8 * GetTwipsPerPixelX()

    For AnnotIndex = 1 To mvarNumAnnotations

        TempAnnotObject = mvarAnnotate(AnnotIndex)

        ' Only annotations whose line is shown can be hit, and the first hit in slot order wins.
        If ReturnVal = 0 And TempAnnotObject.LineShow = True Then

            ' The test uses the TrueLine endpoint coordinates.
            If IsMouseClickOnLine(X, Y, TempAnnotObject.TrueLineX1, TempAnnotObject.TrueLineY1, TempAnnotObject.TrueLineX2, TempAnnotObject.TrueLineY2, MaxDistanceTwips) Then
                ReturnVal = AnnotIndex
                Exit For
            End If
        End If
        TempAnnotObject = Nothing
        If ReturnVal > 0 Then Exit For
    Next AnnotIndex
    FindAnnotationClick = ReturnVal

End Function

'=========================================================================
' FindAnnotationNumber - Searches through all the annotations and returns
'  the index of the one that matches the drawobj index.
'  Return 0 if no annotation is found
'=========================================================================
Friend Function FindAnnotationNumber( ByRef ActiveFormIndex As Integer,  ByRef VSDrawIndex As Integer) As Integer

    If EXE_Mode Then On Error Resume Next

    Dim ReturnVal As Integer
    Dim AnnotIndex As Integer


    ReturnVal = 0

    For AnnotIndex = 1 To mvarNumAnnotations

        ' Image indexes that are not set are 0, so passing 0 returns the first annotation with no
        ' image on that form.
        If mvarAnnotate(AnnotIndex).ImageIndex(ActiveFormIndex) = VSDrawIndex Then
            ReturnVal = AnnotIndex
            Exit For
        End If
    Next AnnotIndex

    FindAnnotationNumber = ReturnVal

End Function

'=========================================================================
' Overload:  instead of passing the visobject number, pass the go annotation
'=========================================================================
Friend Function FindAnnotationNumber(annot As AFTView_Annotation) As Integer

    If EXE_Mode Then On Error Resume Next


    Dim AnnotIndex As Integer

    ' Matches by identity, like GetAnnotationIndex, and returns 0 when no slot holds the object.
    For AnnotIndex = 1 To mvarNumAnnotations
        If  mvarAnnotate(AnnotIndex).GoAnnotation Is annot Then
            Return AnnotIndex
        End If
    Next AnnotIndex
    Return 0
End Function
'=========================================================================
' MoveAnnotation - moves the annotation based on the amount given.
'=========================================================================
Friend Sub MoveAnnotation( ByRef AnnotationNumber As Integer,  ByRef DeltaX As Single,  ByRef DeltaY As Single)

    If EXE_Mode Then On Error Resume Next


    If AnnotationNumber < 1 Or AnnotationNumber > mvarNumAnnotations Then Exit Sub

    ' if it is anchored to a selected pipe or junction, the pipe/junction moves, not the annotation.
    Dim AnnotationCanMove As Boolean
    With  mvarAnnotate(AnnotationNumber)
        If .AnchorType = CodeBase.Annotation.AnnotationAnchorTypeEnum.Pipe Then
            ' A tag of 0 or less means there is no anchor object to check, so the annotation may
            ' move.
            If .AnchorObjectTag > 0 Then
                If JctObj(.AnchorObjectTag).Selected Then
                    AnnotationCanMove = False
                    Exit Sub
                Else
                    AnnotationCanMove = True
                End If
            Else
                AnnotationCanMove = True
            End If
        ElseIf .AnchorType = CodeBase.Annotation.AnnotationAnchorTypeEnum.Junction Then
            If .AnchorObjectTag > 0 Then
                If PipeObj(.AnchorObjectTag).Selected Then
                    AnnotationCanMove = False
                    Exit Sub
                Else
                    AnnotationCanMove = True
                End If
            Else
                AnnotationCanMove = True
            End If
        Else
            AnnotationCanMove = True
        End If
    End With

    With mvarAnnotate(AnnotationNumber)
        ' When the line itself was clicked, only the line moves and the box stays put.
        If .LineClicked = False Then
            ' Setting X1 and Y1 moves the whole box; X2 and Y2 follow with the width and height.
            .X1 = .X1 + DeltaX
            .Y1 = .Y1 + DeltaY
            ' CheckLocationProblems is called with 1 after the box moves and with 2 after the line
            ' moves.
            Dim test As Integer = (.CheckLocationProblems(1))
        End If

        ' Both line endpoints shift by the same delta, so the line keeps its length; for example,
        ' a delta of (100, -50) moves (0,0)-(200,200) to (100,-50)-(300,150).
        .LineX1 = .LineX1 + DeltaX
        .LineY1 = .LineY1 + DeltaY
        .LineX2 = .LineX2 + DeltaX
        .LineY2 = .LineY2 + DeltaY
        Dim test2 As Integer = (.CheckLocationProblems(2))
    End With

End Sub

'=========================================================================
' ReadAnnotation
'=========================================================================
Friend Sub ReadAllAnnotations( ByRef FileNum As Integer,  ByRef ErrLocation As String, ByVal OrigFileAppNum As appNumbers, ByRef OrigFileVer As Single)

    Dim AnnotIndex As Integer
    Dim InputLine As String
    Dim IOLen As Integer
    Dim IOLine As String
    Dim TempAnnotate As Annotation
    If EXE_Mode Then On Error Resume Next

    IOLen = 0
    ErrLocation = ""
    AnnotIndex = 0
    ' Existing annotations are cleared first, so a read replaces the whole set rather than adding
    ' to it.
    ClearAllAnnotations()
    InputLine = "NumberOfAnnotations"
    ' GetInputLine looks up the named key and sets IOLen above 0 only when it finds a value.
    Call GetInputLine(InputLine, IOLen, IOLine, ErrLocation)
    If IOLen > 0 Then
        AnnotIndex = CInteger(IOLine)
    End If


    ' The upper bound is evaluated once, before AnnotIndex is reused as the counter; for example,
    ' a count of 3 reads keys "Annotation 1" to "Annotation 3". When the count key is missing the
    ' bound is 0 and nothing is read.
    For AnnotIndex = 1 To AnnotIndex
        InputLine = "Annotation " & ToSTR(AnnotIndex)
        Call GetInputLine(InputLine, IOLen, IOLine, ErrLocation)

        ' A missing entry is skipped without creating a slot, so later entries shift down; for
        ' example, if "Annotation 2" is missing, "Annotation 3" lands in slot 2.
        If IOLen > 0 Then

            ' A value beginning with "G" is built as a graph annotation.
            If IOLine.StartsWith("G") Then
                TempAnnotate = CreateNew(New AFTView_GraphAnnotation)


            Else
                TempAnnotate = CreateNew(New AFTView_Annotation)

            End If
            ' CreateNew has just filled the last slot, so this parses into the same object
            ' returned as TempAnnotate.
            Call mvarAnnotate(mvarNumAnnotations).ParseData(IOLine, OrigFileAppNum, OrigFileVer)
            ' An ID of 0 after parsing gets one more than the highest ID returned by
            ' ComponentData.AnnotationMgr.GetMaxID.
            If mvarAnnotate(mvarNumAnnotations).ID = 0 Then
                mvarAnnotate(mvarNumAnnotations).ID = ComponentData.AnnotationMgr.GetMaxID + 1
            End If

        End If


    Next AnnotIndex


End Sub

Friend Function GetMaxID() As Integer
    Dim maxId As Integer = 0
    ' Walks the whole array, including slot 0, and skips empty slots; for example, IDs 3, 7 and 5
    ' give 7, and no annotations give 0.
    For Each ann As Annotation In mvarAnnotate
        If ann Is Nothing Then
            Continue For
        End If
        If ann.Id > maxId Then
            maxId = ann.Id
        End If
    Next
    Return maxId
End Function

    Friend Function GetAnnotationByID(ByVal Id As Integer) As Annotation
        ' Returns Nothing when there is no array, when no ID matches (the loop ends without a
        ' Return), or when the loop raises an exception.
        If mvarAnnotate Is Nothing Then
            Return Nothing
        End If
        Try
            For Each anno As Annotation In mvarAnnotate
                If anno Is Nothing Then
                    Continue For

                End If
                If anno.Id = Id Then
                    Return anno
                End If
            Next

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

Friend Sub SaveAllAnnotations( ByRef StreamWriter As StreamWriter)

    Dim AnnotIndex As Integer
    Dim TempLine As String

    If EXE_Mode Then On Error Resume Next

    ' With no annotations, no section is written, so a later ReadAllAnnotations finds no count key
    ' and leaves the set empty.
    If mvarNumAnnotations = 0 Then Exit Sub

    StreamWriter.WriteLine()
    StreamWriter.WriteLine("[ANNOTATIONS]")
    ' The keys "NumberOfAnnotations" and "Annotation N" match the ones ReadAllAnnotations
    ' requests; each value is the annotation's BuildData text, so it must round-trip through
    ' ParseData.
    StreamWriter.WriteLine("NumberOfAnnotations =" & ToSTR(mvarNumAnnotations))

    For AnnotIndex = 1 To mvarNumAnnotations
        TempLine = "Annotation " & ToSTR(AnnotIndex) & " =" & mvarAnnotate(AnnotIndex).BuildData
        StreamWriter.WriteLine(TempLine)
    Next AnnotIndex

End Sub

'=========================================================================
'=========================================================================
Friend Sub ScaleFlipAnotation( ByRef ActiveFormIndex As Integer,  ByRef AnnotationNumber As Integer,  ByRef ActionFlag As Integer,  ByRef ScaleHoriz As Boolean,  ByRef ScaleVert As Boolean,  ByRef HScaleFactor As Single,  ByRef VScaleFactor As Single, Optional  ByRef HMovement As Single = 0,  Optional ByRef VMovement As Single = 0)

    Dim ActionIsScale As Boolean
    Dim ActionIsFlip As Boolean
    Dim ActionIsMove As Boolean
    Dim TempValue As Single

    If EXE_Mode Then On Error Resume Next


    If AnnotationNumber < 1 Or AnnotationNumber > mvarNumAnnotations Then Exit Sub

    ' Only annotations that have an image on the active form are changed.
    If mvarAnnotate(AnnotationNumber).ImageIndex(ActiveFormIndex) = 0 Then Exit Sub

    With mvarAnnotate(AnnotationNumber)
        ' Scaling and flipping apply to the box only, and only when its shape or text is shown.
        If .ShapeShow Or .TextShow Then

            If ScaleHoriz = True Then
                ' ActionFlag 0 multiplies both X edges by the factor; for example, 100..200 with
                ' 1.5 becomes 150..300.
                If ActionFlag = 0 Then
                    .X1 = .X1 * HScaleFactor
                    .X2 = .X2 * HScaleFactor
                ElseIf ActionFlag = 1 Then
                    ' ActionFlag 1 mirrors the box about the axis given in HScaleFactor and swaps
                    ' the edges, so X1 stays the smaller one; for example, 100..200 mirrored about
                    ' 300 becomes X2 = 100 + 2*200 = 500 and X1 = 200 + 2*100 = 400, giving
                    ' 400..500.
                    TempValue = .X2
                    .X2 = .X1 + (2 * (HScaleFactor - .X1))
                    .X1 = TempValue + (2 * (HScaleFactor - TempValue))
                ElseIf ActionFlag = 2 Then
                    ' ActionFlag 2 shifts by HMovement and ignores the scale factor.
                    ' Setting X1 moves the whole box; X2 follows with the width.
                    .X1 = .X1 + HMovement
                End If
            End If
            If ScaleVert = True Then
                If ActionFlag = 0 Then
                    .Y1 = .Y1 * VScaleFactor
                    .Y2 = .Y2 * VScaleFactor
                ElseIf ActionFlag = 1 Then
                    ' The same mirror about VScaleFactor; for example, 50..80 about 100 becomes
                    ' 120..150.
                    TempValue = .Y2
                    .Y2 = .Y1 + (2 * (VScaleFactor - .Y1))
                    .Y1 = TempValue + (2 * (VScaleFactor - TempValue))
                ElseIf ActionFlag = 2 Then
                    .Y1 = .Y1 + VMovement
                End If
            End If
        End If

        If .LineShow = True Then
        End If
    End With
End Sub

'=========================================================================
'=========================================================================
Friend Sub SelectAnnotation( ByRef ActiveFormIndex As Integer,  ByRef AnnotationNumber As Integer)

    Dim ShapeXMin As Single
    Dim ShapeYMin As Single
    Dim ShapeXMax As Single
    Dim ShapeYMax As Single
    Dim LineXMin As Single
    Dim LineYMin As Single
    Dim LineXMax As Single
    Dim LineYMax As Single
    Dim LeftMargin As Single
    Dim RightMargin As Single
    Dim TopMargin As Single
    Dim BottomMargin As Single
    Dim TextHeight As Single
    Dim TextWidth As Single
    Dim ActiveForm As Form

    If EXE_Mode Then On Error Resume Next


    If AnnotationNumber < 1 Or AnnotationNumber > mvarNumAnnotations Then Exit Sub

    ' Form index 1 is FORMWorkspace and 2 is FORMVisual; any other value leaves ActiveForm as
    ' Nothing.
    Select Case ActiveFormIndex
        Case 1 : ActiveForm = FORMWorkspace
        Case 2 : ActiveForm = FORMVisual
    End Select

    With ActiveForm

        'ShapeShow
        If mvarAnnotate(AnnotationNumber).ShapeShow = True Or mvarAnnotate(AnnotationNumber).TextShow = True Then

            If mvarAnnotate(AnnotationNumber).ShapeShow = True Then
                ' Half the border thickness in twips; for example, a thickness of 4 with 15 twips
                ' per pixel gives 30.
                RightMargin = mvarAnnotate(AnnotationNumber).BorderThickness * GetTwipsPerPixelX() / 2
            Else
                RightMargin = 0
            End If

        End If

        'LineShow
        If mvarAnnotate(AnnotationNumber).LineShow = True Then
        End If
        ' The annotation is marked selected whether or not text, shape or line is shown.
        mvarAnnotate(AnnotationNumber).Selected = True

    End With
    ActiveForm = Nothing
End Sub

'=========================================================================
'=========================================================================
Friend Sub HideHandles( ByRef ActiveFormIndex As Integer)

    Dim ActiveForm As Form

    If EXE_Mode Then On Error Resume Next


    'find formname
    Select Case ActiveFormIndex
        Case 1 : ActiveForm = FORMWorkspace
        Case 2 : ActiveForm = FORMVisual


    End Select

    With ActiveForm

    End With

    ActiveForm = Nothing

End Sub

'=========================================================================
'=========================================================================
Friend Sub Stretch( ByRef ActiveFormIndex As Integer,  ByRef AnnotationNumber As Integer,  ByRef HandleIndex As Integer,  ByRef DeltaX As Single,  ByRef DeltaY As Single,  ByRef ResetXYValues As Boolean)

    Dim ForeColorSave As Integer
    Dim ActiveForm As PictureBox

    Dim TempAnnotObject As Annotation
    Dim TempScale As Single
    Dim TempColor As System.Drawing.Color
    Dim TempInt As Integer


    If EXE_Mode Then On Error Resume Next


    If AnnotationNumber < 1 Or AnnotationNumber > mvarNumAnnotations Then Exit Sub

    TempAnnotObject = mvarAnnotate(AnnotationNumber)


    If ActiveFormIndex = 1 Then
        TempScale = FORMWorkspace.Zoom
    ElseIf ActiveFormIndex = 2 Then
        TempScale = FORMVisual.Zoom
    End If


    ' The fore color is saved and set to the back color, or to white when the back color is black;
    ' the saved color is restored at the end.
    TempColor = ActiveForm.ForeColor
    ActiveForm.ForeColor = ActiveForm.BackColor
    If ActiveForm.ForeColor = Color.Black Then ActiveForm.ForeColor = Color.White


    Select Case HandleIndex
        ' Handles 0 to 3 are the box corners: top left moves X1 and Y1, top right X2 and Y1,
        ' bottom right X2 and Y2, bottom left X1 and Y2. Coordinates change only when
        ' ResetXYValues is True.
        Case 0 ' // Top Left
            Select Case TempAnnotObject.Shape
                Case Else
                    If ResetXYValues = True Then
                        TempAnnotObject.X1 = TempAnnotObject.X1 + DeltaX
                        TempAnnotObject.Y1 = TempAnnotObject.Y1 + DeltaY
                    End If
            End Select

        Case 1 ' // Top Right
            Select Case TempAnnotObject.Shape
                Case Else
                    If ResetXYValues = True Then
                        TempAnnotObject.X2 = TempAnnotObject.X2 + DeltaX
                        TempAnnotObject.Y1 = TempAnnotObject.Y1 + DeltaY
                    End If
            End Select

        Case 2 ' // Bottom Right
            Select Case TempAnnotObject.Shape
                Case Else
                    If ResetXYValues = True Then
                        TempAnnotObject.X2 = TempAnnotObject.X2 + DeltaX
                        TempAnnotObject.Y2 = TempAnnotObject.Y2 + DeltaY
                    End If
            End Select

        Case 3 ' // Bottom Left
            Select Case TempAnnotObject.Shape
                Case Else
                    If ResetXYValues = True Then
                        TempAnnotObject.X1 = TempAnnotObject.X1 + DeltaX
                        TempAnnotObject.Y2 = TempAnnotObject.Y2 + DeltaY
                    End If
            End Select

        Case 4
            If TempAnnotObject.ArrowAtStart = True Then
            End If

        Case 5
    End Select

    ' Swaps the edges so that X1 <= X2 and Y1 <= Y2 after a drag crosses the opposite edge; for
    ' example, dragging the top-left corner from X1 = 100 to 350 with X2 = 300 gives 300..350.
    If ResetXYValues = True Then
        If TempAnnotObject.X1 > TempAnnotObject.X2 Then
            TempInt = TempAnnotObject.X1
            TempAnnotObject.X1 = TempAnnotObject.X2
            TempAnnotObject.X2 = TempInt
        End If
        If TempAnnotObject.Y1 > TempAnnotObject.Y2 Then
            TempInt = TempAnnotObject.Y1
            TempAnnotObject.Y1 = TempAnnotObject.Y2
            TempAnnotObject.Y2 = TempInt
        End If
    End If

    ActiveForm.ForeColor = TempColor
    TempAnnotObject = Nothing
    ActiveForm.Image = Nothing

End Sub

'=========================================================================
' SwitchAndDeleteAnnotation - This is just like DeleteAnnotation except it
' switches the last annotation into the spot of the one being deleted, then
' deletes the last annotation in the list.  This prevents the list from being
' all huffed up so we don't needlessly go through unused annotation.
'=========================================================================
Friend Sub SwitchAndDeleteAnnotation( ByRef AnnotationNumber As Integer, Optional ByRef ImageOnly As Boolean = False, Optional RemoveGoAnnotation As Boolean = True)
    Dim LastAnnotationNumber As Integer
    Dim i As Integer

    If EXE_Mode Then On Error Resume Next

    If AnnotationNumber < 1 Or AnnotationNumber > mvarNumAnnotations Then Exit Sub


    With mvarAnnotate(AnnotationNumber)
        ' The Go objects are removed, and graph sub-controls deleted, only when the annotation is
        ' still in a document.
        If (CType(.GoAnnotation, GoObject) ).Document is nothing Then
        Else
            If RemoveGoAnnotation
                CType(.GoAnnotation, GoObject).Document.Remove(.GoAnnotation.Line)
                CType(.GoAnnotation, GoObject).Document.Remove(.GoAnnotation)
            End If
            If TypeOf (mvarAnnotate(AnnotationNumber)) is GraphAnnotation
                CType( mvarAnnotate(AnnotationNumber), GraphAnnotation).GraphAnnotationUI.DeleteSubControls()
            End If
        End If
        ' A form 1 image means the annotation may be selected, so it is deselected and taken out
        ' of SelectedObjs first.
        If .ImageIndex(1) > 0 Then
            If (.Selected = True) Then
                .Selected = False
                SelectedObjs.RemoveSelectedAnnotation((AnnotationNumber))
            End If
            ' Keeps form 1 image indexes dense: the annotation holding the highest index (equal to
            ' the counter) takes over the freed index. For example, with the counter at 4 and
            ' index 2 freed, the holder of 4 gets 2 and the counter drops to 3. If the search
            ' finds nothing, i ends at count + 1 and no swap happens.
            If mvarNumWkspAnnotObj > 1 Then
                If i = 0 Then
                    For i = 1 To mvarNumAnnotations
                        If mvarAnnotate(i).ImageIndex(1) = mvarNumWkspAnnotObj Then Exit For
                    Next i
                End If
                If i > 0 And i <= mvarNumAnnotations And i <> AnnotationNumber Then
                    mvarAnnotate(i).ImageIndex(1) = .ImageIndex(1)
                End If
            End If
            mvarNumWkspAnnotObj = mvarNumWkspAnnotObj - 1
            .ImageIndex(1) = 0
        End If
        If .ImageIndex(2) > 0 Then
            ' i is reset so the form 2 search runs again from the start; the form 2 renumbering
            ' works the same way as form 1.
            i = 0
            If mvarNumVRAnnotObj > 1 Then
                If i = 0 Then
                    For i = 1 To mvarNumAnnotations
                        If mvarAnnotate(i).ImageIndex(2) = mvarNumVRAnnotObj Then Exit For
                    Next i
                End If
                If i > 0 And i <= mvarNumAnnotations And i <> AnnotationNumber Then
                    mvarAnnotate(i).ImageIndex(2) = .ImageIndex(2)
                End If
            End If
            mvarNumVRAnnotObj = mvarNumVRAnnotObj - 1
            .ImageIndex(2) = 0
        End If
    End With
    ' With ImageOnly set, the annotation keeps its slot and only its images are dropped.
    If ImageOnly = False Then

        ' The last annotation moves into the freed slot; for example, deleting slot 2 of 5 puts
        ' the former slot 5 in slot 2 and resizes the array to 0..4. Any index held for the moved
        ' annotation is then out of date. Deleting the last slot copies it onto itself and then
        ' clears it.
        mvarAnnotate(AnnotationNumber) = mvarAnnotate(mvarNumAnnotations)

        mvarAnnotate(mvarNumAnnotations) = Nothing
        mvarNumAnnotations = mvarNumAnnotations - 1

        ReDim Preserve mvarAnnotate(mvarNumAnnotations)

    End If
End Sub

'=========================================================================
'=========================================================================
Private Sub Class_Initialize_Renamed()
    ' Both image counters start at 0.
    mvarNumWkspAnnotObj = 0
    mvarNumVRAnnotObj = 0
End Sub
Friend Sub New()
	MyBase.New()
    Class_Initialize_Renamed()
End Sub

    Public Function SetDefaults(ByVal Annot As Annotation, LoadUserSettings As Boolean) As Annotation
        Dim TempAnnotObject As Annotation

        ' The source of defaults is a fresh annotation; without user settings it keeps the values
        ' its constructor gives.
        TempAnnotObject = New Annotation(New AFTView_Annotation)

        'Load INI file settings from the users INI file here
        if LoadUserSettings
            ' The user's INI default line is parsed with the current app number and version 0.
            TempAnnotObject.ParseData(Read_INI_AnnotDefault(), appNumbers.appNumberCurrent, 0)
        End If

        ' Only text, border, shape color, image, arrow and line style properties are copied;
        ' position, ID and scenario data on Annot are left as they are. Annot is changed in place
        ' and returned.
        Annot.TextAlignment = TempAnnotObject.TextAlignment
        Annot.TextColor = TempAnnotObject.TextColor
        Annot.TextFont = TempAnnotObject.TextFont
        Annot.TextShow = TempAnnotObject.TextShow

        Annot.BorderColor = TempAnnotObject.BorderColor
        Annot.BorderCornerRadius = TempAnnotObject.BorderCornerRadius
        Annot.BorderStyle = TempAnnotObject.BorderStyle
        Annot.BorderThickness = TempAnnotObject.BorderThickness
        Annot.ShapeColor = TempAnnotObject.ShapeColor

        Annot.Image = TempAnnotObject.Image
        Annot.ImageKeepAspectRatio = TempAnnotObject.ImageKeepAspectRatio
        Annot.ImageStretch = TempAnnotObject.ImageStretch

        Annot.ArrowAtEnd = TempAnnotObject.ArrowAtEnd
        Annot.ArrowAtStart = TempAnnotObject.ArrowAtStart
        Annot.ArrowSize = TempAnnotObject.ArrowSize
        Annot.ArrowStyle = TempAnnotObject.ArrowStyle
        Annot.LineColor = TempAnnotObject.LineColor
        Annot.LineShow = TempAnnotObject.LineShow
        Annot.LineStartLocation = TempAnnotObject.LineStartLocation
        Annot.LineStyle = TempAnnotObject.LineStyle
        Annot.LineThickness = TempAnnotObject.LineThickness

        SetDefaults = Annot
    End Function
    Private Sub Class_Terminate_Renamed()
        ClearAllAnnotations()
    End Sub
    Protected Overrides Sub Finalize()
        ' The finalizer runs when the garbage collector reclaims the manager, on the finalizer
        ' thread, and clears all annotations then.
        Class_Terminate_Renamed()
        MyBase.Finalize()
    End Sub
End Class
