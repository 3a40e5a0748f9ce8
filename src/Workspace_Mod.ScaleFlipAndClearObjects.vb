' Selects, transforms and tears down model objects on the diagram workspace. FillJctArray and
' FillAnnotArray build 1-based index lists (element 0 unused) of junctions and annotations.
' ScaleFlipWorkspace and MoveWorkspace take those lists, plus a pipe index list, and reposition
' each pipe vertex, junction centre and annotation through the Go diagram objects. The Clear
' routines release global model, scenario and application state in a fixed order, with
' ClearModelObjects calling ClearScenarioObjects partway through. Option Compare Text makes every
' string comparison in this file case-insensitive.
Option Compare Text

Imports Northwoods.Go
Imports EGIS.ShapeFileLib
Imports System.Math
Imports DevExpress.XtraTreeList.Nodes
Imports System.Web

Partial Module Workspace_Mod
    ''' <summary>
    ''' Collects the indices of junctions that match TypeFlag into JctArray(1..NumJcts). For
    ''' example, with MaxJctIndex = 5 and only junctions 2 and 4 selected,
    ''' ObjSelectWorkspaceSelected gives JctArray(1) = 2, JctArray(2) = 4 and NumJcts = 2. JctType =
    ''' 0 accepts every junction type; any other value keeps only junctions of that type. JctVal is
    ''' a drawing ID, a Kbase component type or a group name, depending on TypeFlag.
    ''' </summary>
    Friend Sub FillJctArray(ByRef TypeFlag As GlobalDeclarations.ObjSelectEnum, ByRef JctArray() As Integer, ByRef NumJcts As Integer, Optional ByRef SortByTag As Boolean = False, Optional ByRef JctVal As Object = -1, Optional ByRef JctType As Integer = 0)
        Dim Index As Integer
        Dim sortindex As Integer

        ' NumJcts is reset first, so an early exit reports zero junctions and leaves JctArray as
        ' it came in.
        NumJcts = 0
        If (GlobalDeclarations.MaxJctIndex = 0) Then
            Exit Sub
        End If
        sortindex = 0

        If (GlobalDeclarations.MaxJctIndex > 0) Then
            ' Sized for the worst case, where every junction matches. The list is trimmed to
            ' NumJcts further down.
            ReDim JctArray(GlobalDeclarations.MaxJctIndex)
            'First, select the list of valid junctions given the type of object to get
            For Index = 1 To GlobalDeclarations.MaxJctIndex
                ' Junction slots are scanned from 1 to MaxJctIndex, and the JctType filter is
                ' applied before the selection rule.
                If (JctType = 0 Or JctType = GlobalDeclarations.JctObj(Index).JctType) Then
                    Select Case (TypeFlag)
                        Case (GlobalDeclarations.ObjSelectEnum.ObjSelectAll)
                            'doing them all
                            sortindex = sortindex + 1
                            JctArray(sortindex) = Index
                        Case (GlobalDeclarations.ObjSelectEnum.ObjSelectWorkspaceSelected)
                            If (GlobalDeclarations.JctObj(Index).Selected) Then
                                sortindex = sortindex + 1
                                JctArray(sortindex) = Index
                            End If
                        Case (GlobalDeclarations.ObjSelectEnum.ObjSelectWorkspaceVisible)
                            If (GlobalDeclarations.JctObj(Index).ShowOnWorkspace > 0) Then
                                sortindex = sortindex + 1
                                JctArray(sortindex) = Index
                            End If
                        Case (GlobalDeclarations.ObjSelectEnum.ObjSelectVisualReportVisible)
                            If (GlobalDeclarations.JctObj(Index).ShowOnVR > 0) Then
                                sortindex = sortindex + 1
                                JctArray(sortindex) = Index
                            End If
                        Case (GlobalDeclarations.ObjSelectEnum.ObjSelectCost)
                            If (GlobalDeclarations.JctObj(Index).SpecificJunctionType.OptimizeFlag > GlobalDeclarations.optlevelEnum.optlevelNone) Then
                                sortindex = sortindex + 1
                                JctArray(sortindex) = Index
                            End If
                        Case (GlobalDeclarations.ObjSelectEnum.ObjSelectSPDrawing)
                            ' JctVal is an Object, so this comparison is late-bound. With Option
                            ' Compare Text, string values compare without regard to case.
                            If (GlobalDeclarations.JctObj(Index).SPDrawingID = JctVal) Then
                                sortindex = sortindex + 1
                                JctArray(sortindex) = Index
                            End If
                        ' Only pumps, valves, heat exchangers, tanks, regulators and check valves
                        ' can match. ObjSelectKbase needs KbaseComponentType to equal JctVal,
                        ' while ObjSelectKbaseRange accepts any value at or above JctVal.
                        Case GlobalDeclarations.ObjSelectEnum.ObjSelectKbase, GlobalDeclarations.ObjSelectEnum.ObjSelectKbaseRange
                            Select Case GlobalDeclarations.JctObj(Index).JctType
                                Case GlobalDeclarations.JctEnumeration.junctionPump, GlobalDeclarations.JctEnumeration.junctionValve, GlobalDeclarations.JctEnumeration.junctionHeatExchanger, GlobalDeclarations.JctEnumeration.junctionTank, GlobalDeclarations.JctEnumeration.junctionRegulator, GlobalDeclarations.JctEnumeration.junctionCheckValve
                                    If ((GlobalDeclarations.JctObj(Index).KbaseComponentType = JctVal And TypeFlag = GlobalDeclarations.ObjSelectEnum.ObjSelectKbase) Or (GlobalDeclarations.JctObj(Index).KbaseComponentType >= JctVal And TypeFlag = GlobalDeclarations.ObjSelectEnum.ObjSelectKbaseRange)) Then
                                        sortindex = sortindex + 1
                                        JctArray(sortindex) = Index
                                    End If
                            End Select
                    End Select
                End If
            Next index


            ' ObjSelectGroup matches no case in the loop above, so sortindex is still 0 here and
            ' the group's own junction list replaces the scan.
            Select Case (TypeFlag)
                Case (GlobalDeclarations.ObjSelectEnum.ObjSelectGroup)
                    Dim GroupIndex As Integer
                    Dim GroupPtr As Group_Cls
                    ' An index of 0 means no general group has this name. In that case the routine
                    ' exits with JctArray cleared and NumJcts still 0.
                    GroupIndex = ComponentData.WkspGroups.GetGroupNameIndex(CommonStrings.ToSTR(JctVal), Group_Cls.grouptypeEnum.grouptypeGeneral)

                    If (GroupIndex = 0) Then
                        JctArray = Nothing
                        Exit Sub
                    End If
                    sortindex = 0
                    GroupPtr = ComponentData.WkspGroups(GroupIndex)
                    NumJcts = GroupPtr.NumJcts()

                    If (NumJcts = 0) Then
                        JctArray = Nothing
                        Exit Sub
                    End If
                    ReDim JctArray(NumJcts)

                    ' The JctType filter is applied to the group members as well, so sortindex can
                    ' end up smaller than the group's junction count.
                    For Index = 1 To GroupPtr.NumJcts()
                        If (JctType = 0 Or JctType = GlobalDeclarations.JctObj(GroupPtr.JctIndex(Index)).JctType) Then
                            sortindex = sortindex + 1
                            JctArray(sortindex) = GroupPtr.JctIndex(Index)
                        End If
                    Next index
                    GroupPtr = Nothing
                    NumJcts = sortindex
                    If (NumJcts > 0) Then
                        ReDim Preserve JctArray(NumJcts)
                    Else
                        JctArray = Nothing
                    End If

            End Select
            'Now, if necessary, sort that list based on tag
        End If
        ' This applies to every TypeFlag. For the group case it repeats the trim already done, and
        ' when nothing matched, the array is set to Nothing.
        NumJcts = sortindex
        If (NumJcts > 0) Then
            ReDim Preserve JctArray(NumJcts)
        Else
            JctArray = Nothing
        End If
        ' Sorting by tag only runs when at least two junctions are in the list.
        If (SortByTag And NumJcts > 1) Then
            Dim JctTag(NumJcts) As Integer
            For Index = 1 To NumJcts
                JctTag(Index) = GlobalDeclarations.JctObj(JctArray(Index)).Number
            Next Index
            ' Each listed junction's Number is gathered into a parallel array. That array is
            ' passed to the sort routine together with the index list and the count.
            Sort_Integer_Array_With_IntegerData(JctTag, JctArray, NumJcts, False)
        End If

    End Sub

    ''' <summary>
    ''' Scales (ActionFlag 0) or mirrors (ActionFlag 1) the listed pipes, junctions and annotations
    ''' along the axes whose flags are True. The function returns True once it reaches the end. An
    ''' ActionFlag other than 0 or 1 moves nothing but still returns True.
    ''' </summary>
    Friend Function ScaleFlipWorkspace(ByVal Selected As Boolean, ByRef ActionFlag As Integer, ByRef ScaleFlipHorizontal As Boolean, ByRef ScaleFlipVertical As Boolean, ByRef PipeArray() As Integer, ByRef NPipes As Integer, ByRef JctArray() As Integer, ByRef NJcts As Integer, ByRef AnnotArray() As Integer, ByRef NAnnot As Integer, ByRef SuppressWarnings As Boolean, ByRef ScaleFactor As Single) As Boolean
        'Input Parameters:
        '   Selected: Indicates the scope of this function should be the current selected items when selected is true
        '   ActionFlag: 0 scales the objects, 1 flips them
        '   ScaleFlipHorizontal: indicates whether the objects should be scaled or flipped in the x direction
        '   ScaleFlipVertical: indicates whether the objects should be scaled or flipped in the y direction
        Dim DeltaY As Single
        Dim DeltaX As Single
        Dim MidY As Single
        Dim YTop As Single
        Dim MidX As Single
        Dim XBot As Single
        Dim ConfirmMessage As String
        Dim OriginalCursor As Cursor
        Dim P1 As PointF
        Dim PipeIndex As Integer
        Dim JctIndex As Integer
        Dim I As Integer
        Dim PIndex As Integer
        Dim AIndex As Integer
        Dim AnnotIndex As Integer

        ' The wait cursor stays on until the close-out, where the caller's cursor is restored.
        OriginalCursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor
        ScaleFlipWorkspace = False
        ' The bounds of either the selection or the whole diagram are computed first. They are
        ' then read back from AFTBoundsSelectedAllAlign, and only the flip branch uses them.
        If (Selected) Then
            GlobalDeclarations.FORMWorkspace.DiagramWS.AFTBoundsCompute(True)
        Else
            GlobalDeclarations.FORMWorkspace.DiagramWS.AFTBoundsCompute(False)
        End If
        ' P1 starts at the bottom-left corner of those bounds. The flip branch reads it back as
        ' the left edge and the bottom.
        P1.Y = GlobalDeclarations.FORMWorkspace.DiagramWS.AFTBoundsSelectedAllAlign.bottom
        P1.X = GlobalDeclarations.FORMWorkspace.DiagramWS.AFTBoundsSelectedAllAlign.Left
        XBot = GlobalDeclarations.FORMWorkspace.DiagramWS.AFTBoundsSelectedAllAlign.Right
        YTop = GlobalDeclarations.FORMWorkspace.DiagramWS.AFTBoundsSelectedAllAlign.Top
        If ScaleFactor > 1 And ActionFlag = 0 And SuppressWarnings = False Then
            ConfirmMessage = ""
            If Not (String.IsNullOrEmpty(ConfirmMessage)) Then
                Cursor.Current = Cursors.Default
                ShowMessage(ConfirmMessage, MessageBoxButtons.OK, MessageBoxIcon.Warning, Nothing, HelpSource.HelpEnum.NoHelp, MessageBoxDefaultButton.Button1, Nothing, 0)
                Exit Function
            End If
        End If
        ' Scaling multiplies raw coordinates, so objects are scaled about the workspace origin
        ' rather than about their bounds. For example, X = 100 with ScaleFactor 1.5 becomes 150.
        If (ActionFlag = 0) Then
            'Scale objects
            For PIndex = 1 To NPipes
                PipeIndex = PipeArray(PIndex)
                ' Pipe vertices are stored 1-based in Xwksp/Ywksp, but GoStroke.SetPoint is
                ' 0-based, which is why I - 1 is passed.
                For I = 1 To GlobalDeclarations.PipeObj(PipeIndex).NumVerticies
                    If ScaleFlipVertical Then
                        P1.Y = GlobalDeclarations.PipeObj(PipeIndex).Ywksp(I) * ScaleFactor
                    Else
                        P1.Y = GlobalDeclarations.PipeObj(PipeIndex).Ywksp(I)
                    End If
                    If ScaleFlipHorizontal Then
                        P1.X = GlobalDeclarations.PipeObj(PipeIndex).Xwksp(I) * ScaleFactor
                    Else
                        P1.X = GlobalDeclarations.PipeObj(PipeIndex).Xwksp(I)
                    End If
                    ' The stroke is updated one point at a time, and the pipe label is refreshed
                    ' only after every vertex has moved.
                    DirectCast(GlobalDeclarations.PipeObj(PipeIndex).GoPipe.RealLink, GoStroke).SetPoint((I - 1), P1)
                Next I
                GlobalDeclarations.PipeObj(PipeIndex).UpdateLabel(True)
            Next PIndex
            For JctIndex = 1 To NJcts
                I = JctArray(JctIndex)
                If ScaleFlipVertical Then
                    ' A junction is placed by the centre of its image, and the moved point is
                    ' handed to MoveJunction rather than assigned directly.
                    P1.Y = (CType(GlobalDeclarations.JctObj(I).GoJunction.Image, GoObject).Center.Y * ScaleFactor)
                Else
                    P1.Y = (CType(GlobalDeclarations.JctObj(I).GoJunction.Image, GoObject).Center.Y)
                End If
                If ScaleFlipHorizontal Then
                    P1.X = CType(GlobalDeclarations.JctObj(I).GoJunction.Image, GoObject).Center.X * ScaleFactor
                Else
                    P1.X = CType(GlobalDeclarations.JctObj(I).GoJunction.Image, GoObject).Center.X
                End If
                GlobalDeclarations.JctObj(I).GoJunction.MoveJunction(P1, GlobalDeclarations.FORMWorkspace.DiagramWS)
            Next JctIndex
            For AnnotIndex = 1 To NAnnot
                AIndex = AnnotArray(AnnotIndex)
                If ScaleFlipVertical Then
                    P1.Y = (CType(ComponentData.AnnotationMgr(AIndex).GoAnnotation, GoObject).Center.Y) * ScaleFactor
                Else
                    P1.Y = (CType(ComponentData.AnnotationMgr(AIndex).GoAnnotation, GoObject).Center.Y)
                End If
                If ScaleFlipHorizontal Then
                    P1.X = (CType(ComponentData.AnnotationMgr(AIndex).GoAnnotation, GoObject).Center.X) * ScaleFactor
                Else
                    P1.X = (CType(ComponentData.AnnotationMgr(AIndex).GoAnnotation, GoObject).Center.X)
                End If
                ' An annotation is repositioned by assigning its Go object's Center.
                CType(ComponentData.AnnotationMgr(AIndex).GoAnnotation, GoObject).Center = P1
            Next AnnotIndex
        ElseIf (ActionFlag = 1) Then
            'Flip objects
            DeltaX = XBot - P1.X
            DeltaY = P1.Y - YTop
            ' The flip axis runs through the centre of the bounds, snapped to the diagram grid.
            ' For example, a left edge of 100 and a right edge of 300 give MidX = 200 before
            ' snapping.
            P1 = GlobalDeclarations.FORMWorkspace.DiagramWS.SnapPoint(New PointF(P1.X + DeltaX / 2, YTop + DeltaY / 2), Nothing)
            MidX = P1.X
            MidY = P1.Y
            'first convert pipes
            Dim Pix As Integer
            For Pix = 1 To NPipes
                PipeIndex = PipeArray(Pix)
                For I = 1 To GlobalDeclarations.PipeObj(PipeIndex).NumVerticies
                    If ScaleFlipVertical Then
                        ' This equals 2 * MidY - Y, a reflection across the horizontal midline.
                        ' For example, MidY = 200 and Y = 150 give 250.
                        P1.Y = GlobalDeclarations.PipeObj(PipeIndex).Ywksp(I) + (2 * (MidY - GlobalDeclarations.PipeObj(PipeIndex).Ywksp(I)))
                    Else
                        P1.Y = GlobalDeclarations.PipeObj(PipeIndex).Ywksp(I)
                    End If
                    If ScaleFlipHorizontal Then
                        P1.X = GlobalDeclarations.PipeObj(PipeIndex).Xwksp(I) + (2 * (MidX - GlobalDeclarations.PipeObj(PipeIndex).Xwksp(I)))
                    Else
                        P1.X = GlobalDeclarations.PipeObj(PipeIndex).Xwksp(I)
                    End If
                    DirectCast(GlobalDeclarations.PipeObj(PipeIndex).GoPipe.RealLink, GoStroke).SetPoint((I - 1), P1)
                Next I
                GlobalDeclarations.PipeObj(PipeIndex).UpdateLabel(True)
            Next Pix
            'now convert junctions
            For Pix = 1 To NJcts
                JctIndex = JctArray(Pix)
                If ScaleFlipVertical Then
                    P1.Y = CType(GlobalDeclarations.JctObj(JctIndex).GoJunction.Image, GoObject).Center.Y + (2 * (MidY - (CType(GlobalDeclarations.JctObj(JctIndex).GoJunction.Image, GoObject).Center.Y)))
                Else
                    P1.Y = (CType(GlobalDeclarations.JctObj(JctIndex).GoJunction.Image, GoObject).Center.Y)
                End If
                If ScaleFlipHorizontal Then
                    P1.X = (CType(GlobalDeclarations.JctObj(JctIndex).GoJunction.Image, GoObject).Center.X) + (2 * (MidX - (CType(GlobalDeclarations.JctObj(JctIndex).GoJunction.Image, GoObject).Center.X)))
                Else
                    P1.X = CType(GlobalDeclarations.JctObj(JctIndex).GoJunction.Image, GoObject).Center.X
                End If
                ' Junction centres are mirrored with the same reflection formula as pipe vertices,
                ' so pipes and junctions stay aligned about the same snapped axis.
                GlobalDeclarations.JctObj(JctIndex).GoJunction.MoveJunction(P1, GlobalDeclarations.FORMWorkspace.DiagramWS)
            Next Pix
            For Pix = 1 To NAnnot
                AnnotIndex = AnnotArray(Pix)
                If ScaleFlipVertical Then
                    P1.Y = (CType(ComponentData.AnnotationMgr(AnnotIndex).GoAnnotation, GoObject).Center.Y) + (2 * (MidY - (CType(ComponentData.AnnotationMgr(AnnotIndex).GoAnnotation, GoObject).Center.Y)))
                Else
                    P1.Y = (CType(ComponentData.AnnotationMgr(AnnotIndex).GoAnnotation, GoObject).Center.Y)
                End If
                If ScaleFlipHorizontal Then
                    P1.X = (CType(ComponentData.AnnotationMgr(AnnotIndex).GoAnnotation, GoObject).Center.X) + (2 * (MidX - (CType(ComponentData.AnnotationMgr(AnnotIndex).GoAnnotation, GoObject).Center.X)))
                Else
                    P1.X = (CType(ComponentData.AnnotationMgr(AnnotIndex).GoAnnotation, GoObject).Center.X)
                End If
                CType(ComponentData.AnnotationMgr(AnnotIndex).GoAnnotation, GoObject).Center = P1
            Next Pix
        End If
        'close out
        Cursor.Current = OriginalCursor
        ' This is reached in every branch except the early warning exit, which leaves the result
        ' False.
        ScaleFlipWorkspace = True
    End Function

    ''' <summary>
    ''' Shifts the listed pipes, junctions and annotations by the same horizontal and vertical
    ''' amounts in workspace units. It returns True when all of them have been processed.
    ''' </summary>
    Friend Function MoveWorkspace(ByRef MoveHorizontalAmount As Single, ByRef MoveVerticalAmount As Single, ByRef PipeArray() As Integer, ByRef NPipes As Integer, ByRef JctArray() As Integer, ByRef NJcts As Integer, ByRef AnnotArray() As Integer, ByRef NAnnot As Integer, Optional ByRef SuppressWarnings As Boolean = False) As Boolean
        Dim ConfirmMessage As String
        Dim PipeIndex As Integer
        Dim JctIndex As Integer
        Dim I As Integer
        Dim DeltaY As Single
        Dim OriginalCursor As Cursor
        Dim P1 As PointF
        Dim V As Integer
        OriginalCursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor
        MoveWorkspace = False
        ' If this step exits, the function returns False and nothing has moved.
        If SuppressWarnings = False Then
            ConfirmMessage = ""
            If Not (String.IsNullOrEmpty(ConfirmMessage)) Then
                Cursor.Current = Cursors.Default
                ShowMessage(ConfirmMessage, MessageBoxButtons.OK, MessageBoxIcon.Warning, Nothing, HelpSource.HelpEnum.NoHelp, MessageBoxDefaultButton.Button1, Nothing, 0)
                Exit Function
            End If
        End If
        ' Each pipe vertex is offset in turn. SetPoint takes a 0-based index, so vertex V is
        ' written to point V - 1.
        For I = 1 To NPipes
            PipeIndex = PipeArray(I)
            For V = 1 To GlobalDeclarations.PipeObj(PipeIndex).NumVerticies
                P1.X = GlobalDeclarations.PipeObj(PipeIndex).Xwksp(V) + MoveHorizontalAmount
                P1.Y = GlobalDeclarations.PipeObj(PipeIndex).Ywksp(V) + MoveVerticalAmount
                DirectCast(GlobalDeclarations.PipeObj(PipeIndex).GoPipe.RealLink, GoStroke).SetPoint((V - 1), P1)
            Next V
            GlobalDeclarations.PipeObj(PipeIndex).UpdateLabel(True)
        Next I
        For I = 1 To NJcts
            JctIndex = JctArray(I)
            DeltaY = 32
            ' The current image centre is read, offset and handed to MoveJunction, and the
            ' junction label is then refreshed at its new place.
            P1 = CType(GlobalDeclarations.JctObj(JctIndex).GoJunction.Image, GoObject).Center
            P1.X = P1.X + MoveHorizontalAmount
            P1.Y = P1.Y + MoveVerticalAmount
            GlobalDeclarations.JctObj(JctIndex).GoJunction.MoveJunction(P1, GlobalDeclarations.FORMWorkspace.DiagramWS)
            GlobalDeclarations.JctObj(JctIndex).UpdateJctLabel(True)
        Next I
        For I = 1 To NAnnot
            ' Annotations are not moved here directly; the annotation manager is called once per
            ' listed index, with the move amounts as its last two arguments.
            ComponentData.AnnotationMgr.ScaleFlipAnotation(1, AnnotArray(I), 2, True, True, 0.0F, 0.0F, MoveHorizontalAmount, MoveVerticalAmount)
        Next I

        'close out
        Cursor.Current = OriginalCursor
        MoveWorkspace = True
    End Function

    ''' <summary>
    ''' Fills AnnotArray(1..NumAnnots) with annotation indices for TypeFlag. Any TypeFlag without a
    ''' case leaves NumAnnots at 0 and AnnotArray unchanged.
    ''' </summary>
    Friend Sub FillAnnotArray(ByRef TypeFlag As GlobalDeclarations.ObjSelectEnum, ByRef AnnotArray() As Integer, ByRef NumAnnots As Integer)
        Dim Index As Integer
        Dim TotalIndex As Integer
        'fills the ordered array of annotations based on typeflag

        NumAnnots = 0
        ' With no annotations, the routine exits with NumAnnots = 0 and does not touch AnnotArray.
        If (ComponentData.AnnotationMgr.NumAnnotations = 0) Then
            Exit Sub
        End If
        Select Case (TypeFlag)
            ' The list is the identity sequence 1..N. For example, three annotations give
            ' AnnotArray(1..3) = 1, 2, 3.
            Case (GlobalDeclarations.ObjSelectEnum.ObjSelectAll)
                NumAnnots = ComponentData.AnnotationMgr.NumAnnotations
                If (NumAnnots > 0) Then
                    ReDim AnnotArray(NumAnnots)
                    For Index = 1 To NumAnnots
                        AnnotArray(Index) = Index
                    Next Index
                Else
                    AnnotArray = Nothing
                End If
            Case (GlobalDeclarations.ObjSelectEnum.ObjSelectWorkspaceSelected)
                ' Here the selection object supplies both the count and each selected annotation's
                ' index, in its own order.
                NumAnnots = GlobalDeclarations.SelectedObjs.NumSelectedAnnotations
                If (NumAnnots > 0) Then
                    ReDim AnnotArray(NumAnnots)
                    For Index = 1 To NumAnnots
                        AnnotArray(Index) = GlobalDeclarations.SelectedObjs.GetSelectedAnnotation(Index)
                    Next Index
                Else
                    AnnotArray = Nothing
                End If
            ' Like ObjSelectAll, this case adds every annotation index in order, with no
            ' per-annotation test. TotalIndex therefore ends equal to the count.
            Case (GlobalDeclarations.ObjSelectEnum.ObjSelectWorkspaceVisible)
                TotalIndex = 0
                NumAnnots = ComponentData.AnnotationMgr.NumAnnotations
                If (NumAnnots > 0) Then
                    ReDim AnnotArray(NumAnnots)
                    For Index = 1 To NumAnnots
                        TotalIndex = TotalIndex + 1
                        AnnotArray(TotalIndex) = Index
                    Next Index
                Else
                    AnnotArray = Nothing
                End If
                ' This trims the array to the number of entries written, which here is the full
                ' count.
                NumAnnots = TotalIndex
                If (NumAnnots > 0) Then
                    ReDim Preserve AnnotArray(NumAnnots)
                Else
                    AnnotArray = Nothing
                End If
            Case (GlobalDeclarations.ObjSelectEnum.ObjSelectVisualReportVisible)
                TotalIndex = 0
                NumAnnots = ComponentData.AnnotationMgr.NumAnnotations
                If (NumAnnots > 0) Then
                    ReDim AnnotArray(NumAnnots)
                    For Index = 1 To NumAnnots
                        TotalIndex = TotalIndex + 1
                        AnnotArray(TotalIndex) = Index
                    Next Index
                Else
                    AnnotArray = Nothing
                End If
                NumAnnots = TotalIndex
                If (NumAnnots > 0) Then
                    ReDim Preserve AnnotArray(NumAnnots)
                Else
                    AnnotArray = Nothing
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Resets all model-level state, including graphs, scenarios, transient events, custom
    ''' junctions, annotations, groups and optimisation data, and ends with no selections.
    ''' </summary>
    Friend Sub ClearModelObjects()
        ' In EXE mode a failing step is skipped and the remaining steps still run. In other modes
        ' the first error leaves this routine.
        If (GlobalDeclarations.EXE_Mode) Then On Error Resume Next
        Dim Index As Integer
        GlobalDeclarations.FORMWorkspace.DiagramWS.AFTClear()
        'to clear the highlighting, we need to first make the graph enabled
        GlobalDeclarations.FORMGraph.GRA_Data.Enabled = True

        ' Graphs are cleared only after the graph control has been enabled, as the comment above
        ' requires.
        GlobalDeclarations.FormGraphTabber.ClearGraphs(True, False)
        GlobalDeclarations.FORMMDI.GraphList.lst_Current.Nodes.Clear()

        Graph.CurrentGraphGroups.Clear()
        ' After clearing, one default graph group is put back under the empty key. Code that
        ' expects at least one group therefore still finds it.
        Dim NewGroup As CGraphGroup = New CGraphGroup("")
        NewGroup.DisplayName = "My Graphs"
        Graph.CurrentGraphGroups.Add("", NewGroup)

        GlobalDeclarations.CurrentGraphSets.Clear()
        GlobalDeclarations.FORMMDI.GraphList.GraphStateLoadList(-1)

        ComponentData.Lock.Clear()

        GlobalDeclarations.FORMMDI.SetActiveForm(GlobalDeclarations.FORMWorkspace)
        GlobalDeclarations.FORMMDI.ShowMainForms()

        GlobalDeclarations.FORMMDI.ScenarioMgrControl1.TVW_Scenarios.Nodes.Clear()
        ' Scenario objects, which include every pipe and junction, are released here, before the
        ' managers below are set to Nothing.
        ClearScenarioObjects()
        TransientEventMod.TransientEventSimpleList.Clear()
        TransientEventMod.TransientEventMultiConditionList.Clear()

        ' Each custom junction is released before the array is dropped and the count is set to
        ' zero.
        For Index = 1 To ComponentData.NumCustomJcts
            ComponentData.CustomJctObj(Index) = Nothing
        Next Index
        ComponentData.CustomJctObj = Nothing
        ComponentData.NumCustomJcts = 0
        ' Annotations are cleared through the manager while it still exists; the manager itself is
        ' released a few lines below.
        If ComponentData.AnnotationMgr IsNot Nothing Then ComponentData.AnnotationMgr.ClearAllAnnotations() 'clear the annotations
        GlobalDeclarations.FORMMDIControls.tbGraphList.PageVisible = False
        ComponentData.ScenarioMgr = Nothing
        ComponentData.RawDataManager = Nothing
        ComponentData.AnnotationMgr = Nothing
        ComponentData.Bookmarks = Nothing
        ComponentData.WkspGroups = Nothing
        ComponentData.GroupMasterRegistry = Nothing
        GlobalDeclarations.GraphSetObj = Nothing
        ComponentData.AddLossMgr = Nothing
        GlobalDeclarations.GSCManager = Nothing
        ClearOptimizationData()
        GlobalDeclarations.ExcelExportMgr = Nothing
        ' The sizing summary form is closed before its reference is dropped, so no open window is
        ' left pointing at released data.
        If FormSizingSummary IsNot Nothing Then
            FormSizingSummary.Close()
            FormSizingSummary = Nothing
        End If
        LayerClearSettingsObjects()
        ' Selections are cleared as the final step, after all the objects they could refer to have
        ' been released.
        GlobalDeclarations.SelectedObjs.ClearAllSelections()
    End Sub

    ''' <summary>
    ''' Releases application-wide objects loaded at start-up, such as junction types, pipe
    ''' materials, databases, output parameter lists, unit families, paths and language data.
    ''' </summary>
    Friend Sub ClearAppObjects()
        Dim IX As Integer
        ' When the junction type data was never loaded, only the PathObj entries (indices 19 down
        ' to 0) are released and the routine stops.
        If GlobalDeclarations.AllJctTypeObj Is Nothing Then
            For IX = 19 To 0 Step -1
                GlobalDeclarations.PathObj(IX) = Nothing
            Next IX
            GlobalDeclarations.PathObj = Nothing
            Exit Sub
        End If
        ' This runs before the USB key logout and before any object below is released.
        elEnd()
        ' The key logout is called at most once, when the main protection mode or any one of the
        ' listed module modes uses a USB key.
        If (GlobalDeclarations.ProtectionMode = GlobalDeclarations.protectmodeEnum.protectmodeUSBKey) Then
            LogOutFromUSBKey()
        ElseIf (GlobalDeclarations.ProtectionModeGSC = GlobalDeclarations.protectmodeEnum.protectmodeUSBKey Or GlobalDeclarations.ProtectionModeSSL = GlobalDeclarations.protectmodeEnum.protectmodeUSBKey Or GlobalDeclarations.ProtectionModeXTS = GlobalDeclarations.protectmodeEnum.protectmodeUSBKey Or GlobalDeclarations.ProtectionModeAPS = GlobalDeclarations.protectmodeEnum.protectmodeUSBKey Or GlobalDeclarations.ProtectionModeANS = GlobalDeclarations.protectmodeEnum.protectmodeUSBKey) Then
            LogOutFromUSBKey()
        ElseIf (GlobalDeclarations.ChempakProtectionMode = GlobalDeclarations.protectmodeEnum.protectmodeUSBKey) Then
            LogOutFromUSBKey()
        End If
        GlobalDeclarations.AllJctTypeObj = Nothing
        GlobalDeclarations.GeneralPipeDataObj = Nothing
        ' Entries are released from the highest index down to 1, and then the array itself is
        ' dropped.
        For IX = ComponentData.NumberOfPipeMaterials To 1 Step -1
            ComponentData.PipeMaterialList(IX) = Nothing
        Next IX
        ComponentData.PipeMaterialList = Nothing
        For IX = ComponentData.NumDatabases To 1 Step -1
            ComponentData.DatabaseObj(IX) = Nothing
        Next IX
        ComponentData.DatabaseObj = Nothing

        Optimization_Mod.PipeConstraints = Nothing
        Optimization_Mod.PumpConstraints = Nothing
        Optimization_Mod.CVConstraints = Nothing
        Optimization_Mod.JctConstraints = Nothing

        ComponentData.PipeCostDatabase = Nothing
        ComponentData.JctCostDatabase = Nothing
        ComponentData.AddLossCostDatabase = Nothing
        ComponentData.EnergyCostDatabase = Nothing
        ComponentData.CostScaleDatabase = Nothing
        ComponentData.UniquePipeSet = Nothing

        ' Each output parameter array is walked over a fixed index range down to 1, so it must
        ' hold at least that many entries. This routine has no error handler, so an index error
        ' here reaches the caller.
        For IX = 198 To 1 Step -1
            ComponentData.PipeOutputParams(IX) = Nothing
        Next IX
        ComponentData.PipeOutputParams = Nothing

        For IX = 70 To 1 Step -1
            ComponentData.JctOutputParams(IX) = Nothing
        Next IX
        ComponentData.JctOutputParams = Nothing


        For IX = 55 To 1 Step -1
            ComponentData.PumpSumOutputParams(IX) = Nothing
        Next IX
        ComponentData.PumpSumOutputParams = Nothing

        For IX = 31 To 1 Step -1
            ComponentData.ValveSumOutputParams(IX) = Nothing
        Next IX
        ComponentData.ValveSumOutputParams = Nothing

        For IX = 25 To 1 Step -1
            ComponentData.HexSumOutputParams(IX) = Nothing
        Next IX
        ComponentData.HexSumOutputParams = Nothing

        For IX = 16 To 1 Step -1
            ComponentData.TankSumOutputParams(IX) = Nothing
        Next IX
        ComponentData.TankSumOutputParams = Nothing

        For IX = 19 To 1 Step -1
            ComponentData.PipeOptOutputParams(IX) = Nothing
        Next IX
        ComponentData.PipeOptOutputParams = Nothing

        For IX = 23 To 1 Step -1
            ComponentData.CostReportOutputParams(IX) = Nothing
        Next IX
        ComponentData.CostReportOutputParams = Nothing

        For IX = 30 To 1 Step -1
            ComponentData.PipeHTOutputParams(IX) = Nothing
        Next IX
        ComponentData.PipeHTOutputParams = Nothing

        For IX = 90 To 1 Step -1
            ComponentData.SlurryOutputParams(IX) = Nothing
        Next IX
        ComponentData.SlurryOutputParams = Nothing

        For IX = 90 To 1 Step -1
            ComponentData.SlurryTransOutputParams(IX) = Nothing
        Next IX
        ComponentData.SlurryTransOutputParams = Nothing

        ' Unit families and paths are also indexed from 0, so index 0 is released too.
        For IX = 44 To 0 Step -1
            UnitFamily(IX) = Nothing
        Next
        UnitFamily = Nothing
        For IX = 19 To 0 Step -1
            GlobalDeclarations.PathObj(IX) = Nothing
        Next IX
        GlobalDeclarations.PathObj = Nothing
        GlobalDeclarations.LanguageObj = Nothing
        GlobalDeclarations.AutoSaveObj = Nothing


        SolveMod.ConductivityObj = Nothing
        GlobalDeclarations.TransOutFile = Nothing
    End Sub

    ''' <summary>
    ''' Empties the current scenario's pipes, junctions, tag maps, solver legs, annotation images
    ''' and background picture, and starts a fresh undo history.
    ''' </summary>
    Friend Sub ClearScenarioObjects()
        ' In EXE mode a failing step is skipped and the remaining steps still run. In other modes
        ' the first error leaves this routine.
        If (GlobalDeclarations.EXE_Mode) Then On Error Resume Next
        Dim Index As Integer
        ' The undo state and manager are reset before any object is released, so no undo entry can
        ' refer to a released object.
        GlobalDeclarations.FORMWorkspace.UndoFlag = GlobalDeclarations.editEnum.EditNone
        GlobalDeclarations.UndoRedoManager = New UndoRedoMgr
        NoItemsSelected(True)
        ' The selection is cleared and the workspace is unloaded before the pipe and junction
        ' objects behind it are set to Nothing.
        UnloadWrkspc()

        For Index = 1 To GlobalDeclarations.MaxPipeIndex
            GlobalDeclarations.PipeObj(Index) = Nothing
        Next Index
        ' The pipe array is kept small rather than set to Nothing, with MaxPipeIndex = 0 marking
        ' it empty. Loops that run from 1 to MaxPipeIndex then do nothing.
        ReDim GlobalDeclarations.PipeObj(1)
        GlobalDeclarations.MaxPipeIndex = 0
        ' All junction objects are released in one call.
        ComponentData.DestroyAllJctObjs()
        ' Fresh elements for every type number the counts are read with, as at start-up.
        ReDim ComponentData.NumberOfComponentTypes(CInt(NumComponentsEnum.NumComponentTypes) - 1)
        ' The tag registers are emptied only if they exist, since this routine can run before they
        ' have been created.
        If Not ComponentData.PipeTagRegister Is Nothing Then ComponentData.PipeTagRegister.ClearTagIndexMap()
        If Not ComponentData.JctTagRegister Is Nothing Then ComponentData.JctTagRegister.ClearTagIndexMap()
        ClearSolverLegObjs()
        If ComponentData.AnnotationMgr IsNot Nothing Then ComponentData.AnnotationMgr.ClearImages(1)
        ' The background picture path is set to an empty string.
        GlobalDeclarations.FORMWorkspace.BackgroundPicturePath = ""
    End Sub

    ''' <summary>
    ''' Handles a double click on an annotation by switching the annotation mode of the workspace
    ''' (ActiveFormIndex 1) or of the visual report (ActiveFormIndex 2) to annotateSelected.
    ''' </summary>
    Friend Sub EditAnnotation(ByRef ActiveFormIndex As Integer, ByRef AnnotationIndex As Integer)
        If (GlobalDeclarations.EXE_Mode) Then On Error Resume Next
        'this routine is called when the user double clicks on an annotation

        If AnnotationIndex > 0 Then
            ' Only an AnnotationIndex above 0 leads to any change. The index itself is not stored
            ' here.
            Cursor.Current = Cursors.Default
            ' An ActiveFormIndex other than 1 or 2 resets the cursor and changes nothing else.
            Select Case ActiveFormIndex
                Case 1
                    GlobalDeclarations.AnnotationMode = GlobalDeclarations.annotateEnums.annotateSelected
                Case 2
                    GlobalDeclarations.VRAnnotationMode = GlobalDeclarations.annotateEnums.annotateSelected
            End Select
        End If
    End Sub

End Module
