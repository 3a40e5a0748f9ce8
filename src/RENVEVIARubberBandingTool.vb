' Extends Go rubber-band selection so that drag direction picks the hit rule, Ctrl toggles objects
' and Shift adds them. Start records the document start point and, when Ctrl is held, snapshots
' the current selection into selobj. DoMouseMove re-adds that snapshot during the drag. DoMouseUp
' picks the objects in the band and adds them, switching some annotations off first. It then lets
' the base finish and, for Ctrl or Shift, rebuilds the selection from what was selected at release
' plus the picked objects.
Imports Northwoods.Go

<Serializable()> Public Class RENVEVIARubberBandingTool
    Inherits GoToolRubberBanding
    ''' <summary>
    ''' Selection captured at Start when Ctrl is held, and empty otherwise. DoMouseMove re-adds it,
    ''' and DoMouseUp deselects picked objects found in it.
    ''' </summary>
    Private selobj As New List(Of GoObject)

    Public Sub New(ByVal v As GoView)
        MyBase.New(v)
    End Sub
    Public Overrides Sub DoRubberBand(box As Rectangle)
        MyBase.DoRubberBand(box)
    End Sub
    ''' <summary>
    ''' Document point where the drag began; its X is compared with the release point to choose the
    ''' hit rule.
    ''' </summary>
    Dim StartPoint As PointF
    Public Overrides Function ComputeRubberBandBox() As Rectangle
        Return MyBase.ComputeRubberBandBox
    End Function
    Public Overrides Function DoClick(evt As GoInputEventArgs) As Boolean
        Return MyBase.DoClick(evt)
    End Function
    Public Overrides Sub DoSelect(evt As GoInputEventArgs)
        MyBase.DoSelect(evt)
    End Sub
    Public Overrides Sub Start()
        StartPoint = Me.View.LastInput.DocPoint

        ' Cleared on every start, so after a plain drag no picked object matches selobj in
        ' DoMouseUp.
        selobj.Clear()
        If My.Computer.Keyboard.CtrlKeyDown Then
            For Each o As GoObject In Me.Selection
                selobj.Add(o)
            Next
        End If

        MyBase.Start()
    End Sub
    Public Overrides Sub DoMouseMove()
        MyBase.DoMouseMove()
        ' Runs after the base handler so objects selected before a Ctrl drag stay selected
        ' throughout it.
        If My.Computer.Keyboard.CtrlKeyDown Then
            For Each o As GoObject In selobj
                Me.Selection.Add(o)
            Next
        End If
    End Sub
    Public Overrides Sub DoMouseUp()
        Dim keepselobj As New List(Of GoObject)
        Dim remove As New List(Of GoObject)
        Dim col As IGoCollection
        Dim EndPoint As PointF = Me.View.LastInput.DocPoint

        ' With neither key held, col stays Nothing here and is filled at the next check without
        ' pipe filtering.
        If My.Computer.Keyboard.CtrlKeyDown Or My.Computer.Keyboard.ShiftKeyDown Then
            ' A left-to-right drag picks only wholly contained objects. A right-to-left drag, for
            ' example X 100 to 40, picks anything intersecting. At most 1000 objects are picked.
            If EndPoint.X >= StartPoint.X Then
                col = Me.View.PickObjectsInRectangle(True, True, Me.View.ConvertViewToDoc(MyBase.Box), GoPickInRectangleStyle.AnyContained, Nothing, 1000)
            Else
                col = Me.View.PickObjectsInRectangle(True, True, Me.View.ConvertViewToDoc(MyBase.Box), GoPickInRectangleStyle.AnyIntersects, Nothing, 1000)

                ' Pipes picked by intersection are kept only if their own intersection test
                ' passes. Rejects are collected and removed after the loop so col is not changed
                ' while it is being enumerated.
                For Each TempObj As GoObject In col
                    If TypeOf TempObj Is AFTView_Pipe Then
                        Dim TempPipe As AFTView_Pipe = TempObj

                        If TempPipe.PipeIntersectsRectangle(Me.View.ConvertViewToDoc(MyBase.Box)) Then

                        Else
                            remove.Add(TempObj)
                        End If
                    End If
                Next

                If remove.Count > 0 Then
                    For Each TempObj As GoObject In remove
                        col.Remove(TempObj)
                    Next
                End If
            End If

            ' Selection as it stands at release, before the band's objects are added below.
            For Each selected As GoObject In Me.Selection
                keepselobj.Add(selected)
            Next

        End If

        If col Is Nothing Then
            If EndPoint.X >= StartPoint.X Then
                col = Me.View.PickObjectsInRectangle(True, True, Me.View.ConvertViewToDoc(MyBase.Box), GoPickInRectangleStyle.AnyContained, Nothing, 1000)
            Else
                col = Me.View.PickObjectsInRectangle(True, True, Me.View.ConvertViewToDoc(MyBase.Box), GoPickInRectangleStyle.AnyIntersects, Nothing, 1000)
            End If
        End If

        Dim AnnotationAllowSelectList As New List(Of GoObject)
        Dim AnnotationAllowSelect As New List(Of Boolean)
        For Each TempObj As GoObject In col
            'Annotations are kept from moving here, because moved annotations in a closed project changed positions after reopening the project
            If TypeOf TempObj Is AFTView_Annotation Then
                ' A graph annotation picked while annotations are selected, or another annotation
                ' picked while graph annotations are selected, has WorkspaceAllowSelect set False
                ' for the base mouse up. Its old value is saved at the same index in the parallel
                ' lists.
                If TypeOf TempObj Is AFTView_GraphAnnotation And NumAnnotationsSelected() > 0 Then
                    'back up annotation
                    AnnotationAllowSelectList.Add(TempObj)
                    AnnotationAllowSelect.Add(DirectCast(TempObj, AFTView_Annotation).AFTAnnotation.WorkspaceAllowSelect)
                    'make annotation not moveable so it doesn't move
                    DirectCast(TempObj, AFTView_Annotation).AFTAnnotation.WorkspaceAllowSelect = False
                ElseIf NumGraphAnnotationsSelected() > 0 AndAlso Not TypeOf TempObj Is AFTView_GraphAnnotation Then
                    'back up annotation
                    AnnotationAllowSelectList.Add(TempObj)
                    AnnotationAllowSelect.Add(DirectCast(TempObj, AFTView_Annotation).AFTAnnotation.WorkspaceAllowSelect)
                    'make annotation not moveable so it doesn't move
                    DirectCast(TempObj, AFTView_Annotation).AFTAnnotation.WorkspaceAllowSelect = False
                Else
                    Me.Selection.Add(TempObj)
                End If

            Else
                ' GoRectangle objects are never added from the band.
                If TypeOf TempObj Is GoRectangle Then

                Else
                    Me.Selection.Add(TempObj)
                End If
            End If
        Next
        MyBase.DoMouseUp()

        'restore the annotations' moveable setting
        Dim count As Integer = 0
        For Each TempObj As GoObject In AnnotationAllowSelectList
            ' The two lists were appended together, so count pairs each annotation with its saved
            ' flag.
            DirectCast(TempObj, AFTView_Annotation).AFTAnnotation.WorkspaceAllowSelect = AnnotationAllowSelect(count)
            count += 1
        Next

        ' Ctrl: the selection is reset to keepselobj. Picked objects that were in the start
        ' snapshot are removed, along with a junction's Image if that was in the snapshot too.
        ' Other picked objects are added only while they still belong to a document.
        If My.Computer.Keyboard.CtrlKeyDown Then
            Me.Selection.Clear()

            For Each point As GoObject In keepselobj
                Try
                    Me.Selection.Add(point)
                Catch ex As Exception

                End Try
            Next

            For Each TempObj As GoObject In col
                If selobj.Contains(TempObj) Then
                    Me.Selection.Remove(TempObj)

                    If TypeOf TempObj Is AFTView_Junction Then
                        If selobj.Contains(CType(TempObj, AFTView_Junction).Image) Then
                            Me.Selection.Remove(CType(TempObj, AFTView_Junction).Image)
                        End If
                    End If
                Else
                    Try
                        If TempObj.Document Is Nothing Then

                        Else
                            Me.Selection.Add(TempObj)
                        End If
                    Catch ex As Exception

                    End Try
                End If
            Next
        End If

        ' Shift only adds picked objects that still belong to a document. If both keys are held,
        ' this block runs after the Ctrl block and replaces its result.
        If My.Computer.Keyboard.ShiftKeyDown Then
            Me.Selection.Clear()

            For Each point As GoObject In keepselobj
                Try
                    Me.Selection.Add(point)
                Catch ex As Exception

                End Try
            Next

            For Each TempObj As GoObject In col
                Try
                    If TempObj.Document Is Nothing Then

                    Else
                        Me.Selection.Add(TempObj)
                    End If
                Catch ex As Exception
                End Try
            Next
        End If
    End Sub
    Public Overrides Sub [Stop]()
        MyBase.Stop()
    End Sub
End Class
