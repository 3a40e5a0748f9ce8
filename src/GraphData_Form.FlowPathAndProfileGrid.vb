' Orders a set of selected pipes into one flow path and fills the profile grid with one row for
' each pipe group that forms such a path. FindFlowPath first checks the layout: no junction may be
' shared by more than two selected pipes, and there must be two open ends or a closed loop. It
' then reads pipe flows from output to decide which end the flow enters, and walks from junction
' to junction to order the pipes and junctions. SetupProfileGrid calls it for each general group.
' When the message comes back empty, it copies the ordered pipes and junctions into a new profile
' flow path on the graph form's GraphGrTransObj. The ordered lists are 1-based, and index 0 is an
' unused zero.
Imports System.Math
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports System.Windows.Forms.DataVisualization
Imports System.Windows.Forms.DataVisualization.Charting
Imports DevExpress.XtraCharts
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports ParametricDataDotNetStandard

Partial Friend Class GraphData_Form
    Inherits System.Windows.Forms.Form
#Region "Form Level Variables and Event Declarations"

#End Region

    ''' <summary>
    ''' Success is signalled only by ReturnMessage being empty. On any early exit the output lists
    ''' are still allocated but hold zeros or part of a path, so callers must check the message
    ''' before using them. Pipe slots run 1..Count and junction slots run 1..Count+1, so junction i
    ''' is the one entering pipe i and the last junction closes the path.
    ''' </summary>
    Friend Sub FindFlowPath(
    ByRef SelectedPipeTags As System.Collections.Generic.List(Of Integer),
    ByRef PipePathTagsOrdered As System.Collections.Generic.List(Of Integer),
    ByRef JctPathTagsOrdered As System.Collections.Generic.List(Of Integer),
    ByRef ReturnMessage As String,
    Optional ByRef AllTransientDataRequired As Boolean = False,
    Optional ByRef PipeFlowDirections As System.Collections.Generic.List(Of Integer) = Nothing,
    Optional IsXTS As Boolean = False)

        '------------------------------------------------------------------------------------------
        'if pipes in selected list do no form a continuous path, ReturnMessage will contain some info
        '   to that effect
        'If all goes smoothly, then PipePathTagsOrdered lists pipe tags ordered from begin of path to
        '   end in terms of flow direction. JctPathTagsOrdered has has same # elements and lists
        '   junction numbers that lead up to the pipe with same index in PipePathTagsOrdered.
        'PipeFlowDirections says 1 for positive and -1 for negative if flow < 0

        Dim i As Integer = 0, p As Integer, j As Integer
        Dim k As Integer
        Dim SelectedPipeIndex As Integer, PipeIndex1 As Integer, PipeIndex2 As Integer
        Dim qj As Single, qk As Single
        Dim JctNumber As Integer, PipeTag1 As Integer
        Dim PipeTag2 As Integer
        ' Indexed by pipe index rather than by tag; it is filled by GetPipeOutputVars further down
        ' and read only for the two end pipes.
        Dim SelectedPipeFlow(GlobalDeclarations.MaxPipeIndex) As Double
        Dim DblList As New List(Of Integer)
        ' Holds pipe tags, not junctions: each pipe that has an end no other selected pipe
        ' touches. In the loop case it is reused as two fixed slots.
        Dim EndJctList As New List(Of Integer)
        ' Junction labels kept in step with EndJctList, so entry n is the open junction of pipe
        ' EndJctList(n).
        Dim JctAtEndList As New List(Of Integer)
        PipePathTagsOrdered = New List(Of Integer)
        ' Count+1 entries so that slots 1..Count can be used directly; slot 0 stays 0.
        For k = 0 To SelectedPipeTags.Count
            PipePathTagsOrdered.Add(0)
        Next k

        JctPathTagsOrdered = New List(Of Integer)
        ' Count+2 entries, giving slots 1..Count+1, because a path of n pipes passes n+1
        ' junctions.
        For k = 0 To SelectedPipeTags.Count + 1
            JctPathTagsOrdered.Add(0)
        Next k

        ' A new list replaces the argument even when the caller left the Nothing default.
        PipeFlowDirections = New List(Of Integer)
        For k = 0 To SelectedPipeTags.Count
            PipeFlowDirections.Add(0)
        Next k


        ReturnMessage = ""
        ' Checked after allocation so that even an empty selection returns sized lists with the
        ' message.
        If SelectedPipeTags.Count = 0 Then
            ReturnMessage = "No pipes in path."
            Exit Sub
        End If

        'Check if # pipes connect to each junction are unique and below 3
        'and make a list of pipes teh end or begin path. All pipes should be connected
        'to at most 2 other pipes through 2 shared Junctions,
        'except 2 pipes that may be connected to one junction only.
        For Each SlctTag As Integer In SelectedPipeTags
            SelectedPipeIndex = PipeIndexFromTag(SlctTag)
            JctNumber = PipeObj(SelectedPipeIndex).UpstreamJctLabel
            ' DblList gathers every other selected pipe touching this pipe's upstream junction at
            ' either of its ends.
            DblList.Clear()
            For Each Tag1 As Integer In SelectedPipeTags
                If SlctTag <> Tag1 Then
                    PipeIndex1 = PipeIndexFromTag(Tag1)
                    If JctNumber = PipeObj(PipeIndex1).UpstreamJctLabel Then _
                        DblList.Add(Tag1)
                    If JctNumber = PipeObj(PipeIndex1).DownstreamJctLabel Then _
                        DblList.Add(Tag1)
                End If
            Next
            ' Two or more other pipes at one junction means three or more selected pipes meet
            ' there, which is a branch and not a single path.
            If DblList.Count > 1 Then
                ReturnMessage = "The selected pipes do not form a continuous path. Pipes "
                ReturnMessage &= ToSTR(SlctTag)
                For Each PipeTag1 In DblList
                    ReturnMessage &= ", " & ToSTR(PipeTag1)
                Next PipeTag1
                ReturnMessage &= " all have " & ToSTR(JctNumber) _
                    & " as a connecting junction."
                ReturnMessage &= " To be continuous, at most 2 pipes should be connected to a junction."
                Exit Sub
            Else
                ' No other pipe at this junction makes it an open end of the path. A lone selected
                ' pipe records itself twice here, once for each end, which gives the count of 2
                ' expected below.
                If DblList.Count = 0 Then
                    JctAtEndList.Add(JctNumber)
                    EndJctList.Add(SlctTag)
                End If
            End If

            ' The same sharing test is repeated for the downstream junction of the pipe.
            JctNumber = PipeObj(SelectedPipeIndex).DownstreamJctLabel
            DblList.Clear()
            For Each Tag2 As Integer In SelectedPipeTags
                If SlctTag <> Tag2 Then
                    PipeIndex1 = PipeIndexFromTag(Tag2)
                    If JctNumber = PipeObj(PipeIndex1).UpstreamJctLabel Then _
                        DblList.Add(Tag2)
                    If JctNumber = PipeObj(PipeIndex1).DownstreamJctLabel Then _
                        DblList.Add(Tag2)
                End If
            Next Tag2
            If DblList.Count > 1 Then
                ReturnMessage = "The selected pipes do not form a continuous path. Pipes "
                ReturnMessage &= ToSTR(SlctTag)
                For Each PipeTag2 In DblList
                    ReturnMessage &= ", " & ToSTR(PipeTag2)
                Next PipeTag2
                ReturnMessage &= " all have " & ToSTR(JctNumber) _
                    & " as a connecting junction."
                ReturnMessage &= " To be continuous, at most 2 pipes should be connected to a junction."
                Exit Sub
            Else
                If DblList.Count = 0 Then
                    JctAtEndList.Add(JctNumber)
                    EndJctList.Add(SlctTag)
                End If
            End If
        Next

        ' More than two open-end records means separate pieces. Duplicates are removed for the
        ' message, so two unconnected single pipes 10 and 20 (four records) are reported as "10,
        ' 20".
        If EndJctList.Count > 2 Then
            EndJctList = GetIntegerListDupesRemoved(EndJctList)
            ReturnMessage = "The selected pipes do not form a continuous path. Pipes "
            For Each Tag1 In EndJctList
                ReturnMessage &= ToSTR(Tag1)
                If Not (Tag1 = EndJctList(EndJctList.Count - 1)) Then ReturnMessage &= ", "
            Next

            ReturnMessage &= " all are connected to junctions that end a path."
            ReturnMessage &= " To be continuous, only 2 pipes should be connected"
            ReturnMessage &= " junctions that end paths."
            Exit Sub
        ElseIf EndJctList.Count = 1 Then
            ' A single open-end record cannot be paired with a second end, so no direction can be
            ' chosen.
            ReturnMessage = "The selected pipes do not form a continuous path. Only pipe "
            ReturnMessage &= ToSTR(EndJctList(0)) & " connected to " & ToSTR(JctAtEndList(0))
            ReturnMessage &= " is an end point to the path."
            ReturnMessage &= " To be continuous, 2 pipes should be connected"
            ReturnMessage &= " to end point junctions."
            Exit Sub
        ElseIf EndJctList.Count = 0 Then
            'All pipes and junctions are connected. Find any pipe, and get the sub path with that pipe. Connected pipes
            'to ends of that sub path will start the continuous path. Flow direction to resolve 2 continuous pipes to become
            'the starting points for the path
            For Each JID As Integer In SelectedPipeTags
                SelectedPipeIndex = PipeIndexFromTag(JID)
                With PipeObj(SelectedPipeIndex)
                    If JctObj(.JctIndexAtPipeEnd(1)).JctType = JctType.MeasuredHGL Then
                        JctAtEndList.Add(JctObj(.JctIndexAtPipeEnd(1)).Number)
                    ElseIf JctObj(.JctIndexAtPipeEnd(2)).JctType = JctType.MeasuredHGL Then
                        JctAtEndList.Add(JctObj(.JctIndexAtPipeEnd(2)).Number)
                    ElseIf JctObj(.JctIndexAtPipeEnd(1)).JctType = JctType.WaterSurf Then
                        JctAtEndList.Add(JctObj(.JctIndexAtPipeEnd(1)).Number)
                    ElseIf JctObj(.JctIndexAtPipeEnd(2)).JctType = JctType.WaterSurf Then
                        JctAtEndList.Add(JctObj(.JctIndexAtPipeEnd(2)).Number)
                    End If
                    If JctAtEndList.Count > 0 Then Exit For
                End With
            Next JID
            ' With no such junction in the loop, end 1 of the first selected pipe becomes the
            ' start.
            If JctAtEndList.Count = 0 Then
                SelectedPipeIndex = PipeIndexFromTag(SelectedPipeTags(0))
                JctAtEndList.Add(JctObj(PipeObj(SelectedPipeIndex).JctIndexAtPipeEnd(1)).Number)
            End If
            ' The loop starts and ends at the same junction, so its label fills both end
            ' positions.
            JctAtEndList.Add(JctAtEndList(0))
            ' JctNumber briefly holds a junction index, not a label, because it is compared with
            ' JctIndexAtPipeEnd below; it holds labels again after the start is chosen.
            JctNumber = JctIndexFromTag(JctAtEndList(0))
            EndJctList.Clear()
            EndJctList.Add(0)
            EndJctList.Add(0)
            ' Finds the two selected pipes touching the start junction. The end that touches it
            ' and the sign of OutputFlowPipe decide whether a pipe goes into slot 0 or slot 1.
            For Each JID As Integer In SelectedPipeTags
                SelectedPipeIndex = PipeIndexFromTag(JID)
                With PipeObj(SelectedPipeIndex)
                    If .JctIndexAtPipeEnd(1) = JctNumber Then
                        If .OutputFlowPipe >= 0 Then
                            EndJctList(0) = .Number
                        Else
                            EndJctList(1) = .Number
                        End If
                    End If
                    If .JctIndexAtPipeEnd(2) = JctNumber Then
                        If .OutputFlowPipe >= 0 Then
                            EndJctList(1) = .Number
                        Else
                            EndJctList(0) = .Number
                        End If
                    End If

                End With
                ' A value of 0 marks an unfilled slot, so both slots are positive once both pipes
                ' are found.
                If EndJctList(0) > 0 And EndJctList(1) > 0 Then Exit For
            Next JID
            ' If either slot is still empty, the loop could not be anchored at that junction.
            If EndJctList(0) = 0 Or EndJctList(1) = 0 Then
                WriteLog()
                ReturnMessage = "There was an error finding the flow path"
                Exit Sub
            End If


        End If

        ' For IsXTS the transient output file for the current scenario is opened around the read
        ' and closed again; otherwise the read uses -1 in place of 0 for that argument.
        If IsXTS Then
            GlobalDeclarations.TransOutFile.OpenFile(False, ComponentData.ScenarioMgr.CurrentNumber, False, False)
            GetPipeOutputVars(SelectedPipeFlow, 4, ComponentData.ParameterData.PreferredUnits(5), 0, True, True, 0, False)
            GlobalDeclarations.TransOutFile.CloseFile(False)
        Else
            GetPipeOutputVars(SelectedPipeFlow, 4, ComponentData.ParameterData.PreferredUnits(5), 0, True, True, -1, False)

        End If

        '       EndJctList(0) and EndJctList(1) give pipes at end.Get the flow in those pipes at time = 0
        qj = SelectedPipeFlow(PipeIndexFromTag(EndJctList(0)))
        ' qj and qk are the flows in the end pipes of slots 0 and 1. A positive value runs from
        ' the pipe's upstream junction to its downstream junction.
        qk = SelectedPipeFlow(PipeIndexFromTag(EndJctList(1)))
        PipeIndex1 = PipeIndexFromTag(EndJctList(0))
        PipeIndex2 = PipeIndexFromTag(EndJctList(1))

        ' Both end pipes start at their open junction with positive flow, so flow enters at both
        ' ends and no single direction exists.
        If (PipeObj(PipeIndex1).UpstreamJctLabel = JctAtEndList(0) And qj > 0 _
            And PipeObj(PipeIndex2).UpstreamJctLabel = JctAtEndList(1) And qk > 0) Then

            ReturnMessage = "The selected pipes form a continuous path, but"
            ReturnMessage &= " the flow apparently is inward at both ends (Pipes "
            ReturnMessage &= ToSTR(EndJctList(0)) & " and " & ToSTR(EndJctList(1)) & ")."
            ReturnMessage &= " The proper flow direction cannot be resolved so the"
            ReturnMessage &= " graph cannot be created."
            Exit Sub
        ElseIf (PipeObj(PipeIndex1).DownstreamJctLabel = JctAtEndList(0) And qj > 0 _
            And PipeObj(PipeIndex2).DownstreamJctLabel = JctAtEndList(1) And qk > 0) Then

            ' Both end pipes end at their open junction with positive flow, so flow leaves at both
            ' ends.
            ReturnMessage = "The selected pipes form a continuous path, but"
            ReturnMessage &= " the flow apparently is outward at both ends (Pipes "
            ReturnMessage &= ToSTR(EndJctList(0)) & " and " & ToSTR(EndJctList(1)) & ")."
            ReturnMessage &= " The proper flow direction cannot be resolved so the"
            ReturnMessage &= " graph cannot be created."
            Exit Sub
        ElseIf (PipeObj(PipeIndex1).UpstreamJctLabel = JctAtEndList(0) And qj < 0 _
            And PipeObj(PipeIndex2).DownstreamJctLabel = JctAtEndList(1) And qk > 0) Then

            ' The slot 0 pipe starts at its open end but flows backward, so flow leaves there; the
            ' slot 1 pipe ends at its open end with positive flow, so flow also leaves there.
            ReturnMessage = "The selected pipes form a continuous path, but"
            ReturnMessage &= " the flow apparently is outward at both ends (Pipes "
            ReturnMessage &= ToSTR(EndJctList(0)) & " and " & ToSTR(EndJctList(1)) & ")."
            ReturnMessage &= " The proper flow direction cannot be resolved so the"
            ReturnMessage &= " graph cannot be created."
            Exit Sub
        ElseIf (PipeObj(PipeIndex1).DownstreamJctLabel = JctAtEndList(0) And qj < 0 _
            And PipeObj(PipeIndex2).UpstreamJctLabel = JctAtEndList(1) And qk > 0) Then

            ' The slot 0 pipe ends at its open end with negative flow, so flow enters there; the
            ' slot 1 pipe starts at its open end with positive flow, so flow also enters there.
            ReturnMessage = "The selected pipes form a continuous path, but"
            ReturnMessage &= " the flow apparently is inward at both ends (Pipes "
            ReturnMessage &= ToSTR(EndJctList(0)) & " and " & ToSTR(EndJctList(1)) & ")."
            ReturnMessage &= " The proper flow direction cannot be resolved so the"
            ReturnMessage &= " graph cannot be created."
            Exit Sub
        ElseIf Not ((PipeObj(PipeIndex1).UpstreamJctLabel = JctAtEndList(0) And qj >= 0) _
    OrElse (PipeObj(PipeIndex1).DownstreamJctLabel = JctAtEndList(0) And qj < 0) _
    OrElse (PipeObj(PipeIndex2).UpstreamJctLabel = JctAtEndList(1) And qk >= 0) _
    OrElse (PipeObj(PipeIndex2).DownstreamJctLabel = JctAtEndList(1) And qk < 0)) Then
            ' Neither end shows flow entering the path, so both flows are zeroed. The next block
            ' then orients the path by pipe layout alone.
            qj = 0
            qk = 0
        End If
        If qj = 0 And qk = 0 Then
            ' Zero-flow fallback: start from whichever end pipe has its upstream junction at its
            ' open end. Otherwise start at slot 0 and walk against that pipe's orientation, with
            ' direction -1.
            If PipeObj(PipeIndex1).UpstreamJctLabel = JctAtEndList(0) Then
                PipePathTagsOrdered(1) = EndJctList(0)
                JctPathTagsOrdered(1) = JctAtEndList(0)
                PipePathTagsOrdered(SelectedPipeTags.Count) = EndJctList(1)
                JctPathTagsOrdered(SelectedPipeTags.Count + 1) = JctAtEndList(1)
                PipeFlowDirections(1) = 1
                JctNumber = PipeObj(PipeIndex1).DownstreamJctLabel
            ElseIf PipeObj(PipeIndex2).UpstreamJctLabel = JctAtEndList(1) Then
                PipePathTagsOrdered(1) = EndJctList(1)
                JctPathTagsOrdered(1) = JctAtEndList(1)
                PipePathTagsOrdered(SelectedPipeTags.Count) = EndJctList(0)
                JctPathTagsOrdered(SelectedPipeTags.Count + 1) = JctAtEndList(0)
                PipeFlowDirections(1) = 1
                JctNumber = PipeObj(PipeIndex2).DownstreamJctLabel
            Else 'keep this as last option
                PipePathTagsOrdered(1) = EndJctList(0)
                JctPathTagsOrdered(1) = JctAtEndList(0)
                PipePathTagsOrdered(SelectedPipeTags.Count) = EndJctList(1)
                JctPathTagsOrdered(SelectedPipeTags.Count + 1) = JctAtEndList(1)
                PipeFlowDirections(1) = -1
                JctNumber = PipeObj(PipeIndex1).UpstreamJctLabel
            End If
        ElseIf (PipeObj(PipeIndex1).UpstreamJctLabel = JctAtEndList(0) And qj > 0) Then
            ' Flow enters at end 0. Example: pipes 10 (J1 to J2), 11 (J2 to J3) and 12 (J3 to J4)
            ' with positive flow give end pipes {10, 12} and ends {J1, J4}. Pipe 10 takes slot 1,
            ' J1 takes junction 1, pipe 12 is placed in slot 3, J4 takes junction 4, and the walk
            ' continues from J2.
            PipePathTagsOrdered(1) = EndJctList(0)
            JctPathTagsOrdered(1) = JctAtEndList(0)
            PipePathTagsOrdered(SelectedPipeTags.Count) = EndJctList(1)
            JctPathTagsOrdered(SelectedPipeTags.Count + 1) = JctAtEndList(1)
            PipeFlowDirections(1) = 1
            JctNumber = PipeObj(PipeIndex1).DownstreamJctLabel
        ElseIf (PipeObj(PipeIndex1).DownstreamJctLabel = JctAtEndList(0) And qj < 0) Then
            ' Flow enters at end 0 against the orientation of the slot 0 pipe, so direction is -1
            ' and the walk continues from that pipe's upstream junction.
            PipePathTagsOrdered(1) = EndJctList(0)
            JctPathTagsOrdered(1) = JctAtEndList(0)
            PipePathTagsOrdered(SelectedPipeTags.Count) = EndJctList(1)
            JctPathTagsOrdered(SelectedPipeTags.Count + 1) = JctAtEndList(1)
            PipeFlowDirections(1) = -1
            JctNumber = PipeObj(PipeIndex1).UpstreamJctLabel
        ElseIf (PipeObj(PipeIndex2).UpstreamJctLabel = JctAtEndList(1) And qk > 0) Then
            ' End 0 showed no inflow, so the path is reversed: the slot 1 pipe becomes the first
            ' pipe.
            PipePathTagsOrdered(1) = EndJctList(1)
            JctPathTagsOrdered(1) = JctAtEndList(1)
            PipePathTagsOrdered(SelectedPipeTags.Count) = EndJctList(0)
            JctPathTagsOrdered(SelectedPipeTags.Count + 1) = JctAtEndList(0)
            PipeFlowDirections(1) = 1
            JctNumber = PipeObj(PipeIndex2).DownstreamJctLabel
        ElseIf (PipeObj(PipeIndex2).DownstreamJctLabel = JctAtEndList(1) And qk < 0) Then
            ' Example: if pipes 10, 11 and 12 all carry negative flow, this branch starts at pipe
            ' 12 with junction 1 = J4. The walk then picks 11 and then 10, each with direction -1,
            ' giving junctions J4, J3, J2, J1.
            PipePathTagsOrdered(1) = EndJctList(1)
            JctPathTagsOrdered(1) = JctAtEndList(1)
            PipePathTagsOrdered(SelectedPipeTags.Count) = EndJctList(0)
            JctPathTagsOrdered(SelectedPipeTags.Count + 1) = JctAtEndList(0)
            PipeFlowDirections(1) = -1
            JctNumber = PipeObj(PipeIndex2).UpstreamJctLabel

        ElseIf (qj = 0 And (PipeObj(PipeIndex2).DownstreamJctLabel = JctAtEndList(1) And qk > 0) _
            Or (PipeObj(PipeIndex2).UpstreamJctLabel = JctAtEndList(1) And qk < 0)) Then
            'NOTE: If this problem arises again in future, look into arranging the last 2 tests so that whereever the arrangement is done, it is possible to test first that
            'the flow direction seems proper, to catch any earlier error that was not reported or caught and is showing up after a change into inconsistent program behaviour.
            ' Handle the way a case like this showed up earlier when TransOutFile.GetFlows reported a zero flow for the pipe with an end connected to the last junction 
            ' with one 0 flow pipe and the rest pipes with >0 flow. The identified flow path proceeded from pipe with a zero flow first to be reported. Check if some problem like this
            ' occurs again. This problem showed up after exophs were switched to synthetic on the way to change how flow direction is resolved.
            PipePathTagsOrdered(1) = EndJctList(0)
            ' Because And binds tighter than Or, this branch is taken when qj is zero and the slot
            ' 1 pipe ends at its open end with positive flow, or whenever the slot 1 pipe starts
            ' at its open end with negative flow.
            JctPathTagsOrdered(1) = JctAtEndList(0)
            PipePathTagsOrdered(SelectedPipeTags.Count) = EndJctList(1)
            JctPathTagsOrdered(SelectedPipeTags.Count + 1) = JctAtEndList(1)
            PipeFlowDirections(1) = 1
            JctNumber = PipeObj(PipeIndex1).DownstreamJctLabel
        ElseIf (qk = 0 And (PipeObj(PipeIndex1).DownstreamJctLabel = JctAtEndList(0) And qj > 0) _
                    Or (PipeObj(PipeIndex1).UpstreamJctLabel = JctAtEndList(0) And qj < 0)) Then
            ' The same mixed And/Or grouping applies here, with the slot 0 pipe as the far end,
            ' and the path starts from the slot 1 pipe.
            PipePathTagsOrdered(1) = EndJctList(1)
            JctPathTagsOrdered(1) = JctAtEndList(1)
            PipePathTagsOrdered(SelectedPipeTags.Count) = EndJctList(0)
            JctPathTagsOrdered(SelectedPipeTags.Count + 1) = JctAtEndList(0)
            PipeFlowDirections(1) = 1
            JctNumber = PipeObj(PipeIndex2).DownstreamJctLabel

        Else
            ' No orientation rule matched the end flows.
            ReturnMessage = "Could not form a well defined continuous path for selected pipes."
            ReturnMessage &= " Graph cannot be created."
            Exit Sub
        End If
        ' Slot 1 and the label of the junction after it (JctNumber) are set. The walk fills slots
        ' 2..Count and overwrites the slot Count pipe placed above; junction Count+1 is set only
        ' by that earlier placement.
        i = 2

        'Arrange the rest of the pipes starting with pipes connected
        'to the 2nd JCT. Then to 3rd and so on until the last pipe
        Do While Not i = SelectedPipeTags.Count + 1
            ' Each step takes the first pipe, in selection order, that touches JctNumber and is
            ' not the previous pipe. If nothing matches, the slot stays 0 and JctNumber is
            ' unchanged, which the checks below report. In the 10/11/12 example, step 2 finds 11
            ' at J2 and step 3 skips 11 and finds 12 at J3.
            For j = 0 To SelectedPipeTags.Count - 1
                If PipeObj(PipeIndexFromTag(SelectedPipeTags(j))).UpstreamJctLabel = JctNumber _
                    And PipePathTagsOrdered(i - 1) <> SelectedPipeTags(j) Then
                    ' Entering at its upstream junction means the pipe is walked with its
                    ' orientation, so the exit is its downstream junction.
                    PipePathTagsOrdered(i) = SelectedPipeTags(j)
                    JctPathTagsOrdered(i) = PipeObj(PipeIndexFromTag(SelectedPipeTags(j))).UpstreamJctLabel
                    PipeFlowDirections(i) = 1
                    JctNumber = PipeObj(PipeIndexFromTag(SelectedPipeTags(j))).DownstreamJctLabel
                    Exit For
                ElseIf PipeObj(PipeIndexFromTag(SelectedPipeTags(j))).DownstreamJctLabel = JctNumber _
                    And PipePathTagsOrdered(i - 1) <> SelectedPipeTags(j) Then
                    ' Entering at its downstream junction means the pipe is walked against its
                    ' orientation (direction -1), so the exit is its upstream junction.
                    PipePathTagsOrdered(i) = SelectedPipeTags(j)
                    JctPathTagsOrdered(i) = PipeObj(PipeIndexFromTag(SelectedPipeTags(j))).DownstreamJctLabel
                    PipeFlowDirections(i) = -1
                    JctNumber = PipeObj(PipeIndexFromTag(SelectedPipeTags(j))).UpstreamJctLabel
                    Exit For
                End If
            Next j
            i += 1
        Loop

        For i = 1 To SelectedPipeTags.Count
            ' A zero pipe slot means the walk found no next pipe at some junction.
            If PipePathTagsOrdered(i) = 0 Then
                ReturnMessage = "The selected pipes and junctions do not form a single continuous path."
                Exit Sub
            End If
        Next i

        For i = 1 To SelectedPipeTags.Count + 1
            ' Junction slots must also be non-zero, including the end junction Count+1.
            If JctPathTagsOrdered(i) = 0 Then
                ReturnMessage = "The selected pipes and junctions do not form a single continuous path."
                Exit Sub
            End If
        Next i

        'Check that no pipes ID is repeated
        For i = 1 To SelectedPipeTags.Count

            ' The walk excludes only the previous pipe, so an earlier pipe can be picked again;
            ' any repeated tag rejects the path.
            For p = 1 To SelectedPipeTags.Count
                If Not p = i Then
                    If PipePathTagsOrdered(i) = PipePathTagsOrdered(p) Then
                        ReturnMessage = "The selected pipes and junctions do not form a single continuous path."
                        Exit Sub
                    End If
                End If
            Next p
        Next i

    End Sub

    ''' <summary>
    ''' Rebuilds the grid and the graph's profile flow paths from scratch, adding one row and one
    ''' path together for each group that forms a valid path. This keeps grid row r and profile path
    ''' r in step.
    ''' </summary>
    Private Sub SetupProfileGrid()
        ' Without output or workspace groups there is nothing to order, and the grid is left as it
        ' was.
        If ComponentData.OutputData.IsThereOutput = 0 Then Exit Sub
        If ComponentData.WkspGroups Is Nothing Then Exit Sub
        Dim col As Integer, row As Integer, Grp As Integer
        Dim ReturnMessage As String
        Dim SelectedPipeTags As New List(Of Integer)
        Dim PipePathTagsOrdered As New List(Of Integer)
        Dim JctPathTagsOrdered As New List(Of Integer)


        With GRD_ProfilePipes
            row = 0
            ' Resets to the header row and clears the stored paths so that new path numbers start
            ' again in step with the rows.
            .Rows = 1
            .Cols = 4
            GlobalDeclarations.FORMGraph.GraphGrTransObj.ClearProfileFlowPaths(False)
            .ShowButtons = ShowButtonsEnum.Always
            .TextMatrix(row, 0) = ""
            .TextMatrix(row, 1) = "Pipe Group"
            .TextMatrix(row, 2) = "Start Pipe"
            .TextMatrix(row, 3) = "Common"
            'save some info in rowdata (store group idx here)
            .ColumnCollection(0).AllowEditing() = True
            .ColumnCollection(1).AllowEditing() = False
            .ColumnCollection(2).AllowEditing() = True
            .ColumnCollection(3).AllowEditing() = True
            ' Groups are numbered from 1; only general groups with at least one pipe are tried.
            For Grp = 1 To ComponentData.WkspGroups.NumGroups
                If ComponentData.WkspGroups(Grp).NumPipes > 0 _
                    And ComponentData.WkspGroups(Grp).GroupType = Group_Cls.grouptypeEnum.grouptypeGeneral Then
                    Dim AllTransientDataRequired As Boolean
                    ' SelectedPipeTags is refilled for each group before the path search.
                    GetPipeTagsListFromGroup(ComponentData.WkspGroups(Grp), SelectedPipeTags)
                    Try
                        ' For transient water-hammer analysis the animation option is passed
                        ' through as AllTransientDataRequired. IsXTS is never passed here, so
                        ' flows are read without opening the transient file.
                        If GlobalDeclarations.FORMMDI.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeTransientWH Then
                            'It is possible that I could make a multistep profile with fixed times if user checked lock animation output
                            ' unless it is the current time, at which time by default, animation control is ON
                            If Opt_ProfileAnimateOutput.Checked Then AllTransientDataRequired = True
                            FindFlowPath(SelectedPipeTags, PipePathTagsOrdered, JctPathTagsOrdered, ReturnMessage,
                             AllTransientDataRequired)
                        Else
                            FindFlowPath(SelectedPipeTags, PipePathTagsOrdered, JctPathTagsOrdered, ReturnMessage)
                        End If
                    Catch ex As Exception
                        ' An exception becomes the message, so only that group is skipped and the
                        ' other groups still load.
                        ReturnMessage = ex.Message
                    End Try
                    ' An empty message is the only success signal from FindFlowPath.
                    If String.IsNullOrEmpty(ReturnMessage) Then
                        .Rows += 1
                        row = .Rows - 1
                        .TextMatrix(row, 1) = ComponentData.WkspGroups(Grp).GroupName
                        .Cell(CellPropertySettings.flexcpChecked, row, 0, row, 0) = CellCheckedSettings.flexUnchecked
                        ' RowData keeps the group number so later code can find the group from the
                        ' row.
                        .RowData(row) = Grp
                        ' The new path becomes number NumProfileFlowPaths, which equals this row's
                        ' index because rows and paths are added together.
                        GlobalDeclarations.FORMGraph.GraphGrTransObj.AddProfileFlowPath()
                        ' Pipes are added in flow order from slot 1 through slot Count.
                        For col = 1 To SelectedPipeTags.Count
                            GlobalDeclarations.FORMGraph.GraphGrTransObj(GlobalDeclarations.FORMGraph.GraphGrTransObj.NumProfileFlowPaths).AddPipe(PipePathTagsOrdered(col))
                        Next
                        ' A PipeIndexFirst above 0 lets the cell show the pipe's number and name;
                        ' otherwise the raw tag of the first pipe is shown.
                        If GlobalDeclarations.FORMGraph.GraphGrTransObj(GlobalDeclarations.FORMGraph.GraphGrTransObj.NumProfileFlowPaths).PipeIndexFirst > 0 Then
                            .TextMatrix(row, 2) = GlobalDeclarations.PipeObj(GlobalDeclarations.FORMGraph.GraphGrTransObj(GlobalDeclarations.FORMGraph.GraphGrTransObj.NumProfileFlowPaths).PipeIndexFirst).NumberAndName(False, 1, True)
                            .TextMatrix(row, 3) = .TextMatrix(row, 2)
                        Else
                            .TextMatrix(row, 2) = CStr(PipePathTagsOrdered(1))
                            .TextMatrix(row, 3) = .TextMatrix(row, 2)
                        End If
                        ' The common pipe starts as the first pipe of the path, matching the text
                        ' in column 3.
                        GlobalDeclarations.FORMGraph.GraphGrTransObj(GlobalDeclarations.FORMGraph.GraphGrTransObj.NumProfileFlowPaths).PipeTagCommon = PipePathTagsOrdered(1)
                        ' Count+1 junctions are added, one more than the number of pipes.
                        For col = 1 To SelectedPipeTags.Count + 1
                            GlobalDeclarations.FORMGraph.GraphGrTransObj(GlobalDeclarations.FORMGraph.GraphGrTransObj.NumProfileFlowPaths).AddJct(JctPathTagsOrdered(col))
                        Next
                        GlobalDeclarations.FORMGraph.GraphGrTransObj(GlobalDeclarations.FORMGraph.GraphGrTransObj.NumProfileFlowPaths).GroupName = .TextMatrix(row, 1)
                        If SelectedPipeTags.Count > 1 Then
                            ' Cell data is 1 for paths with more than one pipe and 0 for a single
                            ' pipe.
                            .Cell(CellPropertySettings.flexcpData, row, 2, row, 2) = 1
                            .Cell(CellPropertySettings.flexcpData, row, 3, row, 3) = 1
                        Else
                            .Cell(CellPropertySettings.flexcpData, row, 2, row, 2) = 0
                            .Cell(CellPropertySettings.flexcpData, row, 3, row, 3) = 0
                        End If
                    End If
                End If
            Next
            ' Column formatting is applied only when at least one path was built; column 0 is
            ' centred for the checkbox.
            If GlobalDeclarations.FORMGraph.GraphGrTransObj.NumProfileFlowPaths > 0 Then
                col = 0
                .ColAlignment(col) = AlignmentSettings.flexAlignCenterCenter
                .Cell(CellPropertySettings.flexcpPictureAlignment, 1, col, .Rows - 1, col) = PictureAlignmentSettings.flexPicAlignCenterCenter
                .FixedAlignment(col) = AlignmentSettings.flexAlignCenterCenter
                .AutoSize(col)
                col = 1
                .ColAlignment(col) = AlignmentSettings.flexAlignLeftCenter
                .FixedAlignment(col) = AlignmentSettings.flexAlignCenterCenter
                col = 2
                .ColAlignment(col) = AlignmentSettings.flexAlignLeftCenter
                .FixedAlignment(col) = AlignmentSettings.flexAlignCenterCenter
                col = 3
                .ColAlignment(col) = AlignmentSettings.flexAlignLeftCenter
                .FixedAlignment(col) = AlignmentSettings.flexAlignCenterCenter
            Else
                ' With no valid paths, a path-type selection of index 1 falls back to index 0.
                If cmb_ProfilePathType.SelectedIndex = 1 Then
                    cmb_ProfilePathType.SelectedIndex = 0
                End If
            End If
            .AutoSizeCols()
        End With
        ' The groups' change flag is cleared once the grid reflects the current groups.
        ComponentData.WkspGroups.ClearChangeFlag()
    End Sub

End Class
