' Pastes a clip string into the workspace diagram by reading it in a fixed section order: a pipe
' count and that many pipe lines, then junctions, then annotations, then an optional raw data set
' section. Each line ends with vbCrLf, and every object goes into the next free slot after
' MaxPipeIndex, MaxJctIndex or the annotation manager's count. Each object is shifted by one
' DeltaX/DeltaY pair chosen from the offset mode, added to the Go document and selected.
' GetNumClipstringComponents reads only the count headers of such a string. Option Compare Text
' makes the "=" header checks below case-insensitive.
Option Compare Text

Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports Northwoods.Go

Imports C1.C1Excel
Imports C1.Win.C1FlexGrid

Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Grid

Imports <xmlns:ns="AFT_Internal_Settings.xsd">

Partial Module Workspace_Mod

#Region "Json Methods to Merge Selected Objects"

    ''' <summary>
    ''' Paste/Merge the clipstring components into the workspace (correctly positioned).
    ''' </summary>
    ''' <param name="ClipString"></param>
    ''' <param name="ErrorFlag"></param>
    ''' <param name="Diagram"></param>
    ''' <param name="offset"></param>
    ''' <param name="FromUndoAction"></param>
    ''' <remarks>The offset is for the position to paste/merge the new components. I.e. everything will keep it spacial relationship and be over by the amount of the offset</remarks>
    Friend Sub ProcessClipStr(ByRef ClipString As String, ByRef ErrorFlag As Integer, ByVal Diagram As AFTDiagram, ByVal offset As ProcessClipStrOffsetEnum, Optional ByVal FromUndoAction As Boolean = False, Optional ByVal OriginalActionSetType As UndoRedoMgr.ActionSetTypeEnum = UndoRedoMgr.ActionSetTypeEnum.actionSetWkspcAdd)

        Dim tempstr As String
        Dim tempstr2 As String
        Dim i As Integer
        Dim j As Integer
        Dim js As Integer
        Dim JctIndex As Integer
        Dim TempJctIndex As Integer
        Dim TempPipeIndex As Integer
        Dim NumJctsAdded As Integer
        Dim NumPipesAdded As Integer
        Dim NextToPipeIndex As Integer
        Dim newObj As Annotation

        Dim ops As Integer
        Dim SepType As Integer
        Dim NumFilesInGroup As Integer
        Dim ReplaceFileName As String
        Dim ReplaceIndex As Integer
        Dim NewRawDataFile() As String
        Dim NewRawDataFileNames() As String
        Dim RawDataFileToReplaceNames() As String
        Dim RawDataFileInUse() As Boolean
        Dim k As Integer

        ' Captured before any annotation is created, so AnnotationIndex + js later serves as the
        ' undo index of the js-th pasted annotation.
        Dim AnnotationIndex As Integer = ComponentData.AnnotationMgr.NumAnnotations
        ErrorFlag = 0

        ' Cleared first so that, once pasting is done, the selection holds only the pasted pipes,
        ' junction images and annotations.
        Diagram.Selection.Clear()

        NumJctsAdded = 0
        NumPipesAdded = 0

        ' NextToPipeIndex and JctIndex keep the highest indexes from before the paste; the raw
        ' data pass uses JctIndex + 1 to MaxJctIndex to visit only new junctions.
        NextToPipeIndex = MaxPipeIndex

        JctIndex = MaxJctIndex

        ' BoundsAll is taken before anything is added, so the end-of-paste placement uses the old
        ' extent of the diagram.
        Dim BoundsAll As RectangleF = Diagram.AFTBoundsAll
        Dim BoundsSelectedAll As AFTBounds = Diagram.AFTBoundsSelectedAll

        ' The default shift is the gap between the current selection's top-left corner and the
        ' free rectangle the diagram finds for it.
        Dim availableRect As RectangleF = Diagram.AFTGetAvailableRectangle(BoundsSelectedAll, New PointF(BoundsSelectedAll.Right, BoundsSelectedAll.bottom))
        Dim DeltaX As Single = availableRect.X - BoundsSelectedAll.Left
        Dim DeltaY As Single = availableRect.Y - BoundsSelectedAll.Top

        If offset = ProcessClipStrOffsetEnum.AvailableSpace Then
            Try
                ' A shift that is not a whole number of cells is rounded up to the next multiple,
                ' e.g. DeltaX 70 with width 20 gives 70 Mod 20 = 10, so (70 \ 20 + 1) * 20 = 80.
                If (DeltaX Mod Diagram.GridCellSize.Width) = 0 Then
                    'OK
                Else
                    ' If the cell width is 0, Mod gives NaN, the test fails and the Long division
                    ' by zero throws; the empty Catch then leaves this shift and any later one
                    ' unsnapped.
                    DeltaX = (CLng(DeltaX) \ CLng(Diagram.GridCellSize.Width) + 1) * Diagram.GridCellSize.Width
                End If
                ' The vertical shift is snapped using the cell height.
                If (DeltaY Mod Diagram.GridCellSize.Height) = 0 Then
                    'OK
                Else
                    DeltaY = (CLng(DeltaY) \ CLng(Diagram.GridCellSize.Height) + 1) * Diagram.GridCellSize.Height
                End If
            Catch ex As Exception

            End Try
        ElseIf offset = ProcessClipStrOffsetEnum.MousePosition Then
            Dim docPt As PointF
            ' MousePosition mode puts the pasted group's top-left corner on the grid-snapped point
            ' of the last mouse input.
            docPt = Diagram.SnapPoint(Diagram.LastInput.DocPoint)
            DeltaX = docPt.X - BoundsSelectedAll.Left
            DeltaY = docPt.Y - BoundsSelectedAll.Top
        ElseIf offset = ProcessClipStrOffsetEnum.PrePasteLocation Then
            ' PrePasteLocation mode moves the group to the stored pre-paste position, plus that
            ' object's own extra DeltaX/DeltaY.
            DeltaX = WorkspacePrePasteObject.Left - BoundsSelectedAll.Left + WorkspacePrePasteObject.DeltaX
            DeltaY = WorkspacePrePasteObject.Top - BoundsSelectedAll.Top + WorkspacePrePasteObject.DeltaY
        ElseIf offset = ProcessClipStrOffsetEnum.GridSize Then
            ' GridSize mode shifts by exactly one cell in each direction, reading the cell size
            ' from FORMWorkspace.DiagramWS rather than from Diagram.
            DeltaX = FORMWorkspace.DiagramWS.GridCellSize.Width
            DeltaY = FORMWorkspace.DiagramWS.GridCellSize.Height
        Else
            DeltaX = 0
            DeltaY = 0
        End If

        ' The offsets are worked out before this check, so an empty string changes nothing except
        ' clearing the selection.
        If String.IsNullOrEmpty(ClipString) Then Exit Sub
        ' Every line, including the last one read, must end with vbCrLf, because each read takes
        ' the text up to the next IndexOf(vbCrLf).
        tempstr = ClipString.Substring(0, ClipString.IndexOf(vbCrLf))
        ' The first header must be "NumberOfPipes" followed by one separator character;
        ' Substring(14) skips both, and any other first header makes the whole paste a no-op.
        If tempstr.Substring(0, 13) = "NumberOfPipes" Then
            'This is a pipe.
            tempstr = tempstr.Substring(14) 'just the # of pipes
            NumPipesAdded = CInteger(tempstr)
            ' Capacity is checked before any pipe is created, so a rejected paste leaves PipeObj
            ' and MaxPipeIndex untouched.
            If NumPipesAdded + MaxPipeIndex > MaxAllowedPipes Then
                tempstr = "This process cannot be performed because it will result in more than the maximum pipes on the Workspace (Max = " + ToSTR(MaxAllowedPipes) + ")."
                ShowMessage(tempstr, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            If NumPipesAdded > 0 Then
                ' i is only a counter; each pass bumps MaxPipeIndex and fills that slot, e.g.
                ' MaxPipeIndex 10 with 3 pipes fills 11, 12 and 13.
                For i = NextToPipeIndex + 1 To NumPipesAdded + NextToPipeIndex
                    MaxPipeIndex += 1
                    ' Skips past the CRLF (+2 characters) so the next line becomes the start of
                    ' ClipString.
                    ClipString = ClipString.Substring(ClipString.IndexOf(vbCrLf) + 2)
                    tempstr = ClipString.Substring(0, ClipString.IndexOf(vbCrLf))
                    ReDim Preserve PipeObj(MaxPipeIndex)
                    PipeObj(MaxPipeIndex) = New Pipe_Cls
                    PipeObj(MaxPipeIndex).PipeIndex = MaxPipeIndex
                    PipeObj(MaxPipeIndex).ScenarioName = ScenarioMgr.CurrentPathName
                    PipeObj(MaxPipeIndex).ParseData(tempstr, appNumbers.appNumberCurrent)
                    PipeObj(MaxPipeIndex).Number = PipeObj(MaxPipeIndex).Number
                    ' In an undo replay, a number that already exists in the current scenario gets
                    ' the register's next free tag; otherwise the pasted number is kept. Outside
                    ' undo, the number is re-registered with UnDeleteTag.
                    If FromUndoAction Then
                        If PipeTagRegister.IsTagInCurrentScenario(PipeObj(MaxPipeIndex).Number) Then
                            PipeObj(MaxPipeIndex).UpdateTagOnly(PipeTagRegister.FindNextTag)
                        Else
                            PipeObj(MaxPipeIndex).UpdateTagOnly(PipeObj(MaxPipeIndex).Number)
                        End If
                    Else
                        PipeTagRegister.UnDeleteTag(PipeObj(MaxPipeIndex).Number, ScenarioMgr.CurrentPathName)
                    End If
                    WkspGroups.UnDeleteObj(objtypesEnum.objtypePipe, PipeObj(MaxPipeIndex).Number)
                    PipeObj(MaxPipeIndex).GoPipe.AFTPipe = PipeObj(MaxPipeIndex)
                    ' The stroke's points are copied, each is shifted by the same delta, and all
                    ' are written back with one SetPoints call before grid snapping.
                    Dim sPts(CType(PipeObj(MaxPipeIndex).GoPipe.RealLink, GoStroke).PointsCount - 1) As PointF
                    For js = 0 To CType(PipeObj(MaxPipeIndex).GoPipe.RealLink, GoStroke).PointsCount - 1
                        sPts(js) = CType(PipeObj(MaxPipeIndex).GoPipe.RealLink, GoStroke).GetPoint(js)
                        sPts(js).X = sPts(js).X + DeltaX
                        sPts(js).Y = sPts(js).Y + DeltaY
                    Next js
                    CType(PipeObj(MaxPipeIndex).GoPipe.RealLink, GoStroke).SetPoints(sPts)
                    PipeObj(MaxPipeIndex).GoPipe.AFTSnapToGrid(FORMWorkspace.DiagramWS)
                    Diagram.Document.Add(PipeObj(MaxPipeIndex).GoPipe)
                    Diagram.Document.LinksLayer.MoveBefore(Nothing, PipeObj(MaxPipeIndex).GoPipe)

                    ' The label is rebuilt first and its stored position is then moved by the same
                    ' delta as the pipe.
                    PipeObj(MaxPipeIndex).UpdateLabel()
                    PipeObj(MaxPipeIndex).VRLabelX += DeltaX
                    PipeObj(MaxPipeIndex).VRLabelY += DeltaY

                    Diagram.Selection.Add(PipeObj(MaxPipeIndex).GoPipe)
                    ' An undo action is recorded only when FromUndoAction is True, tagged with the
                    ' caller's OriginalActionSetType.
                    If FromUndoAction Then
                        UndoRedoManager.AddAction_WorkspaceAdd(UndoRedoMgr.actionObjTypeEnum.actionObjTypePipe, PipeObj(MaxPipeIndex).Number, OriginalActionSetType)
                    End If

                Next i

            End If

            ' The line after the pipes must be the "NumberOfJunctions" header; otherwise the sub
            ' exits and the pasted pipes stay in place.
            ClipString = ClipString.Substring(ClipString.IndexOf(vbCrLf) + 2)
            tempstr = ClipString.Substring(0, ClipString.IndexOf(vbCrLf))
            If tempstr.Substring(0, 17) = "NumberOfJunctions" Then
                'This is for Junctions
                tempstr = tempstr.Substring(18)
                NumJctsAdded = CInteger(tempstr)
                If NumJctsAdded + MaxJctIndex > MaxAllowedJcts Then
                    ' The cursor is reset before the modal message so it does not stay busy while
                    ' the user reads it.
                    Cursor.Current = Cursors.Default
                    tempstr = "This process cannot be performed because it will result in more than the maximum junctions on the Workspace (Max = " + ToSTR(MaxAllowedJcts) + ")."
                    ShowMessage(tempstr, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
            ' DoingProcessClipStr is True only while the junction lines are being created and
            ' parsed.
            DoingProcessClipStr = True
            If NumJctsAdded > 0 Then
                For i = JctIndex + 1 To NumJctsAdded + JctIndex
                    MaxJctIndex += 1
                    ClipString = ClipString.Substring(ClipString.IndexOf(vbCrLf) + 2)
                    tempstr = ClipString.Substring(0, ClipString.IndexOf(vbCrLf))
                    ' A junction line is comma-separated; fields 0, 2 and 3 hold the junction
                    ' type, sub-version and version used for the format conversion below.
                    Dim VersionStrings() As String = tempstr.Split(",")
                    Dim JctTypeBeingParsed As Integer = CInt(VersionStrings(0))
                    Dim JctSubVersionNumber As Integer = CInt(VersionStrings(2))
                    Dim JctVersionNumber As Integer = CInt(VersionStrings(3))

                    ' A junction type this application does not accept is mapped to a local type.
                    ' A scratch junction in slot 0 parses the line with its original version
                    ' numbers and rebuilds it in the current format. Slot 0 is set back to Nothing
                    ' afterwards.
                    If Not Version.IsJctTypeValidForApp(JctTypeBeingParsed) Then
                        Dim NewJctType As Integer = ComponentData.GetJctTypeFromOtherApp(JctSubVersionNumber, JctVersionNumber, JctTypeBeingParsed)
                        If JctObj Is Nothing Then ReDim JctObj(0)
                        JctObj(0) = New JunctionCommon
                        With JctObj(0)
                            .ThisIsATempObj = True
                            .InitializeJctType(NewJctType)
                            .SpecificJunctionType.ParentJctIndex = 0
                            ' Lines with sub-version 9 and version 4 or lower go through a
                            ' separate common-data parser instead of the scratch object's own
                            ' ParseData.
                            If JctSubVersionNumber = 9 And JctVersionNumber <= 4 Then
                                ParseDataJctCommonFromImpulse(JctObj(0), tempstr, False, JctSubVersionNumber, JctVersionNumber, JctTypeBeingParsed)
                            Else
                                .ParseData(tempstr, False, JctSubVersionNumber, JctVersionNumber, JctTypeBeingParsed)
                            End If
                            tempstr = CStr(.BuildData(False))
                        End With
                        JctObj(0) = Nothing
                    End If

                    ' The junction object is created in slot MaxJctIndex and then parsed with the
                    ' current format's numbers, because the line may have just been rebuilt.
                    CreateJctObject(tempstr, MaxJctIndex, TempJctIndex, False, TempPipeIndex)

                    JctObj(MaxJctIndex).ParseData(tempstr, False, appNumbers.appNumberCurrent)
                    If FromUndoAction Then
                        If JctTagRegister.IsTagInCurrentScenario(JctObj(MaxJctIndex).Number) Then
                            JctObj(MaxJctIndex).UpdateTagOnly(JctTagRegister.FindNextTag)
                        Else
                            JctObj(MaxJctIndex).UpdateTagOnly(JctObj(MaxJctIndex).Number)
                        End If
                    Else
                        JctTagRegister.UnDeleteTag(JctObj(MaxJctIndex).Number, ScenarioMgr.CurrentPathName)
                    End If
                    WkspGroups.UnDeleteObj(objtypesEnum.objtypeJct, JctObj(MaxJctIndex).Number)

                    ' Centre and label are shifted before LoadAndSetupJctIcon runs, so the icon is
                    ' set up from the moved position.
                    JctObj(MaxJctIndex).CenterX += DeltaX
                    JctObj(MaxJctIndex).CenterY += DeltaY

                    JctObj(MaxJctIndex).VRLabelX += DeltaX
                    JctObj(MaxJctIndex).VRLabelY += DeltaY
                    LoadAndSetupJctIcon(MaxJctIndex, Diagram, False)

                    JctObj(MaxJctIndex).UpdateJctLabel()
                    ' For a junction, the selected diagram object is its image.
                    Diagram.Selection.Add(JctObj(MaxJctIndex).GoJunction.Image)

                    If FromUndoAction Then
                        UndoRedoManager.AddAction_WorkspaceAdd(UndoRedoMgr.actionObjTypeEnum.actionObjTypeJct, JctObj(MaxJctIndex).Number, OriginalActionSetType)
                    End If

                Next i

            End If
            DoingProcessClipStr = False

            ClipString = ClipString.Substring(ClipString.IndexOf(vbCrLf) + 2)
            tempstr = ClipString.Substring(0, ClipString.IndexOf(vbCrLf))
            ' The annotation header is checked the same way; Substring(20) skips
            ' "NumberOfAnnotations" and its separator. A missing header ends the paste here, after
            ' pipes and junctions are in.
            If tempstr.Substring(0, 19) = "NumberOfAnnotations" Then
                tempstr2 = tempstr.Substring(20)
                i = CInteger(tempstr2)
                If i > 0 Then
                    For js = 1 To i
                        'annotations are next
                        ClipString = ClipString.Substring(ClipString.IndexOf(vbCrLf) + 2)
                        tempstr = ClipString.Substring(0, ClipString.IndexOf(vbCrLf))
                        ' Lines starting with "G" become graph annotations with a graph view; all
                        ' other lines become plain annotations.
                        If tempstr.StartsWith("G") Then
                            'this is a graph
                            Dim GraphAnno As GraphAnnotation = CType(ComponentData.AnnotationMgr.CreateNew(New Graphics.AFTView_GraphAnnotation), GraphAnnotation)
                            GraphAnno.ParseData(tempstr, appNumbers.appNumberCurrent)
                            newObj = GraphAnno
                        Else
                            newObj = ComponentData.AnnotationMgr.CreateNew(New AFTView_Annotation)
                            newObj.ParseData(tempstr, appNumbers.appNumberCurrent)
                        End If
                        With newObj
                            .ID = 0  'so that it is not seen as an old object while loading.
                            .Selected = True
                            ' The annotation box moves through Left/Top, but its leader line's
                            ' first point is shifted separately, and the second point only for
                            ' Line-shaped annotations.
                            .GoAnnotation.Left += DeltaX
                            .GoAnnotation.Top += DeltaY
                            Dim pnt As PointF = CType(.GoAnnotation.Line, GoStroke).GetPoint(0)
                            .GoAnnotation.Line.SetPoint(0, New PointF(pnt.X + DeltaX, pnt.Y + DeltaY))
                            If .Shape = Annotation.AnnotationShapeEnum.Line Then
                                pnt = CType(.GoAnnotation.Line, GoStroke).GetPoint(1)
                                .GoAnnotation.Line.SetPoint(1, New PointF(pnt.X + DeltaX, pnt.Y + DeltaY))
                            End If
                            ' The line is added to the document before the annotation, and both
                            ' are added to the selection.
                            Diagram.Document.Add(.GoAnnotation.Line)
                            Diagram.Document.Add(.GoAnnotation)
                            Diagram.Selection.Add(.GoAnnotation)
                            Diagram.Selection.Add(.GoAnnotation.Line)
                            .ShowInAllScenarios = TriState.True
                            .Selected = True
                            If FromUndoAction Then
                                UndoRedoManager.AddAction_WorkspaceAdd(UndoRedoMgr.actionObjTypeEnum.actionObjTypeAnnotation, AnnotationIndex + js, OriginalActionSetType)
                            End If

                            If TypeOf newObj Is GraphAnnotation Then
                                Dim Graph As GraphAnnotation = CType(newObj, GraphAnnotation)
                                ' The graph is rebuilt from its class data and generated. When
                                ' RefreshGraph returns False, best-fit formatting and the stored
                                ' properties are applied.
                                Graph.GraphAnnotationUI.CreateGraphInstructionFromGraphCls()
                                Graph.GraphAnnotationUI.GenerateGraph()
                                If Not Graph.GraphAnnotationUI.RefreshGraph Then
                                    'Nope generate the graph
                                    With Graph.GraphAnnotationUI
                                        CommonControls.FormatGraphVisualsBestFit(.Chart, True)
                                    End With
                                    Graph.GraphAnnotationUI.ApplyProperties()
                                End If
                                Graph = Nothing
                            End If
                        End With
                    Next
                End If
            Else
                Exit Sub
            End If

            ' The raw data section is optional. If nothing follows the annotations, the sub exits
            ' here and also skips SelectionArraysUpdate and the rescale at the end.
            ClipString = ClipString.Substring(ClipString.IndexOf(vbCrLf) + 2)
            If String.IsNullOrEmpty(ClipString) Then
                'Do nothing there are no raw data sets to be copied.
                Exit Sub
            End If

            tempstr = ClipString.Substring(0, ClipString.IndexOf(vbCrLf))
            If tempstr.Substring(0, 19) = "NumberOfRawDataSets" Then
                tempstr2 = tempstr.Substring(20)
                j = CInteger(tempstr2)

                If j > 0 Then
                    ' The arrays are sized j + 1 and used from index 1 to j; slot 0 stays empty.
                    ReDim RawDataFileToReplaceNames(j)
                    ReDim NewRawDataFile(j)
                    ReDim NewRawDataFileNames(j)
                    ReDim RawDataFileInUse(j)
                    For i = 1 To j
                        ClipString = ClipString.Substring(ClipString.IndexOf(vbCrLf) + 2)
                        tempstr = ClipString.Substring(0, ClipString.IndexOf(vbCrLf))
                        NewRawDataFile(i) = tempstr
                        ops = 1
                        ' GetStringData fills RawDataFileToReplaceNames(i) from the stored line.
                        ' ChangeRawDataOnMerge later matches junction file names against these
                        ' names.
                        ModelFileRead_Mod.GetStringData(NewRawDataFile(i), ops, SepType, RawDataFileToReplaceNames(i), TempPipeIndex, True)
                        RawDataFileInUse(i) = False
                    Next i
                    ' Only junctions created by this paste, JctIndex + 1 to MaxJctIndex, have
                    ' their raw data file references remapped.
                    For RawJctIndex As Integer = JctIndex + 1 To MaxJctIndex
                        With JctObj(RawJctIndex)
                            If .JctType = GlobalDeclarations.JunctionTypeEnum.PUMP Then
                                With .JPump
                                    ' Pump junctions hold one raw data file name for each
                                    ' configuration from 1 to NumConfigs; empty names are left as
                                    ' they are.
                                    NumFilesInGroup = .NumConfigs
                                    For k = 1 To NumFilesInGroup
                                        If CommonStrings.EmptyString(.PumpConfig(k).RawDataFileName) Then

                                        Else
                                            ReplaceFileName = .PumpConfig(k).RawDataFileName
                                            ' ChangeRawDataOnMerge returns ReplaceIndex; a
                                            ' positive value selects the new name from
                                            ' NewRawDataFileNames, and 0 or less sets the name to
                                            ' "None". RawDataFileInUse is shared across all these
                                            ' calls.
                                            ChangeRawDataOnMerge(objtypesEnum.objtypeJct, RawJctIndex, ReplaceFileName, j, NewRawDataFile, RawDataFileToReplaceNames, NewRawDataFileNames, RawDataFileInUse, ReplaceIndex)
                                            If ReplaceIndex > 0 Then
                                                .PumpConfig(k).RawDataFileName = NewRawDataFileNames(ReplaceIndex)
                                            Else
                                                .PumpConfig(k).RawDataFileName = "None"
                                            End If
                                        End If
                                    Next k
                                End With
                            Else    'Junction type is not a group pump
                                If CommonStrings.EmptyString(.RawDataFileName) Then
                                Else
                                    ChangeRawDataOnMerge(objtypesEnum.objtypeJct, RawJctIndex, .RawDataFileName, j, NewRawDataFile, RawDataFileToReplaceNames, NewRawDataFileNames, RawDataFileInUse, ReplaceIndex)
                                    If ReplaceIndex > 0 Then
                                        .RawDataFileName = NewRawDataFileNames(ReplaceIndex)
                                    Else
                                        .RawDataFileName = "None"
                                    End If
                                End If
                            End If
                        End With
                    Next RawJctIndex
                End If


            Else
                Exit Sub
            End If

            ' The workspace selection arrays are rebuilt from the diagram selection, which now
            ' holds only the pasted objects.
            FORMWorkspace.SelectionArraysUpdate(Diagram)

            Dim newPoint As New PointF(0, 0)
            ' In AvailableSpace mode, the view is also rescaled with RescaleToFit once everything
            ' is placed.
            If offset = ProcessClipStrOffsetEnum.AvailableSpace Then
                newPoint.X = BoundsAll.Right + 32 + (Diagram.AFTBoundsSelectedAll.Right - Diagram.AFTBoundsSelectedAll.Left) / 2
                newPoint.Y = (Diagram.AFTBoundsSelectedAll.bottom - Diagram.AFTBoundsSelectedAll.Top) / 2
                Diagram.RescaleToFit()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Returns the junction, pipe and annotation counts, in that order, which differs from the
    ''' header order in the clip string. A header that is missing leaves its count at 0, and a
    ''' repeated header keeps the last value.
    ''' </summary>
    Private Function GetNumClipstringComponents(ByVal clipstring As String) As List(Of Integer)

        ' New Integer(2) {} is three zeros, so empty input gives the same three-item shape as a
        ' parsed string.
        If String.IsNullOrEmpty(clipstring) Then Return New List(Of Integer)(New Integer(2) {})

        Dim numJcts As Integer = 0
        Dim numPipes As Integer = 0
        Dim NumAnnotations As Integer = 0

        ' Splitting on CR alone leaves the LF at the start of each following line; Trim removes it
        ' before the header test, and the count is the trimmed text after "=".
        Dim lines() As String = clipstring.Split(ControlChars.Cr)

        For i As Integer = 0 To lines.Length - 1

            If lines(i).Trim.StartsWith("NumberOfJunctions") Then
                numJcts = CType(lines(i).Split("=")(1).Trim, Integer)
            ElseIf lines(i).Trim.StartsWith("NumberOfPipes") Then
                numPipes = CType(lines(i).Split("=")(1).Trim, Integer)
            ElseIf lines(i).Trim.StartsWith("NumberOfAnnotations") Then
                NumAnnotations = CType(lines(i).Split("=")(1).Trim, Integer)
            Else
            End If

        Next

        Return New List(Of Integer)(New Integer() {numJcts, numPipes, NumAnnotations})

    End Function

#End Region 'Merge Selected Objects Json Methods

#Region "Shared Code Used by Import and Merge Functions"

#End Region

End Module
