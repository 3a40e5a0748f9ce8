Partial Friend Class TeeWye_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sorts the three pipes into west, north, east and south by angle and picks pipes a, b and c,
    ''' Rotation and Flip. On success it checks OPT_AutoArrange. Every failure leaves a message in
    ''' LBL_ArrangeWarning and sets no rotation.
    ''' </summary>
    Private Sub DetermineAutoArrangement()
        'Identifies the arrangement of the tee/wye
        AutoArranging = True

        ' Checked before the pipe count, so Global Edit never auto-arranges, even when three pipes
        ' are connected.
        If FormUsage = specwinUsageEnum.specwinUsageGlobalEdit Then
            'The concept of Workspace Pipe Arrangement is not supported in Global Edit as there would be a failure point when one of the tees has no pipes connected.
            LBL_ArrangeWarning.Visible = True
            LBL_ArrangeWarning.Text = "Arrangement cannot be specified in Global Edit. Tees will each be evaluated individually once the setting is applied."
            AutoArranging = False
        ElseIf PipeAngles.Count <> 3 Then
            'All three pipes must be connected to determine the arrangement
            LBL_ArrangeWarning.Visible = True
            LBL_ArrangeWarning.Text = "Can not automatically determine arrangement. Tee/Wye junction must have all 3 pipes connected. Please connect pipes and return or configure arrangement appropriately and connect pipes later."
            AutoArranging = False
        Else
            Dim c_west As New List(Of Integer)
            Dim c_north As New List(Of Integer)
            Dim c_east As New List(Of Integer)
            Dim c_south As New List(Of Integer)
            ' -1 means no pipe sits at that exact diagonal angle.
            Dim c_northeast As Integer = -1
            Dim c_northwest As Integer = -1
            Dim c_southeast As Integer = -1
            Dim c_southwest As Integer = -1
            Try
                'There is a known data issue where a pipe is inappropriately ascribed a downstream junction that is NOT
                'the desired juction (theJunction.PipeList gives one set of info, but pipeObject.DownstreamJunction shows another
                'so going with (a) which junction is more reliable and (2) which junction is more likely dependent upon which tab).

                'Part 1: Identify 1 pipes (1 key) on each side
                For Each jct_pipe As Integer In PipeAngles.Keys
                    Dim jct_angle As Integer = PipeAngles.Item(jct_pipe)
                    ' And binds tighter than Or, so this reads (0 <= angle < 45) Or angle > 315.
                    ' For example, 30 and 340 are west and 90 is north. An angle of exactly 45,
                    ' 135, 225 or 315 falls in no side here and is handled by the Select below. A
                    ' negative angle lands nowhere, so c_total later falls short of 3.
                    If jct_angle >= 0 And jct_angle < 45 Or jct_angle > 315 Then
                        c_west.Add(jct_pipe)
                    ElseIf jct_angle > 45 And jct_angle < 135 Then
                        c_north.Add(jct_pipe)
                    ElseIf jct_angle > 135 And jct_angle < 225 Then
                        c_east.Add(jct_pipe)
                    ElseIf jct_angle > 225 And jct_angle < 315 Then
                        c_south.Add(jct_pipe)
                    End If

                    'make tagging presence aware to support Junction mod
                    Select Case jct_angle
                        Case 45
                            c_northeast = jct_pipe
                        Case 135
                            c_northwest = jct_pipe
                        Case 225
                            c_southeast = jct_pipe
                        Case 315
                            c_southwest = jct_pipe
                    End Select
                Next

                'Part 2: Add the duplicate pipes to the list if necessary
                If c_northeast > 0 And c_southwest > 0 Then
                    c_west.Add(c_northeast)
                    c_west.Add(c_southwest)
                ElseIf c_northeast > 0 And c_northwest > 0 Then
                    c_north.Add(c_northeast)
                    c_north.Add(c_northwest)
                ElseIf c_northwest > 0 And c_southeast > 0 Then
                    c_east.Add(c_northwest)
                    c_east.Add(c_southeast)
                ElseIf c_southeast > 0 And c_southwest > 0 Then
                    c_south.Add(c_southeast)
                    c_south.Add(c_southwest)
                ElseIf c_northeast > 0 Then
                    c_west.Add(c_northeast)
                ElseIf c_northwest > 0 Then
                    c_north.Add(c_northwest)
                ElseIf c_southeast > 0 Then
                    c_east.Add(c_southeast)
                ElseIf c_southwest > 0 Then
                    c_south.Add(c_southwest)
                End If

                'Part 3: Do logic to figure out appropriate arrangement for c_number
                'They are half open intervals...so if the are all together (0, 45, 90, 135, 180, 225, 270, 315) is NOT open and mathematically impossible
                'There are within a two segments of one another (arrange so that the constraints work)
                Dim c_array As Integer() = {c_west.Count, c_north.Count, c_east.Count, c_south.Count}
                Dim ThisIsTheTeeForm As Boolean = Not OPT_Type_Wye.Checked
                Dim c_lateral As Integer = -1
                Dim b_ambiguous As Boolean = False
                Dim c_total As Integer = 0
                'First, check that there are three locations
                For i_location As Integer = 0 To c_array.Length - 1
                    c_total += c_array(i_location)
                    'Second determine if there is a case
                    Select Case c_array(i_location)
                        Case 2
                            'means that there are two values in close proximity.
                            'do nothing
                        Case 3
                            'can not determine arrangement
                            b_ambiguous = True
                    End Select
                Next
                ' Each pipe lands in at most one list, so the total can only fall short of 3. That
                ' happens when an angle fell in no side or a diagonal was dropped in Part 2.
                If c_total <> 3 Then
                    b_ambiguous = True
                End If

                ' With all three pipes counted and no side holding three, the layout is either two
                ' pipes on one side plus one elsewhere, or one pipe on each of three sides.
                If b_ambiguous = True Then
                    'means that it had to disqualify the last option, then the last part is that there is a case where one 
                    'of the values is ambiguous.
                    LBL_ArrangeWarning.Visible = True
                    LBL_ArrangeWarning.Visible = True
                    LBL_ArrangeWarning.Text = "Can not automatically determine arrangement. Pipe angles are too close together. Change to User arrangement or modify the Workspace Pipe arrangement."
                    AutoArranging = False
                    Return
                End If
                'arrangement cant be determined

                If ThisIsTheTeeForm = True Then
                    'Tee
                    'Need to determine which number is the lateral
                    c_lateral = -1
                    ' A side with two pipes is the lateral. With one pipe on each of three sides
                    ' no side has two, so c_lateral stays -1.
                    For i_location As Integer = 0 To c_array.Length - 1
                        Select Case c_array(i_location)
                            Case Is = 2
                                'means that there are two values in close proximity.

                                c_lateral = i_location + 1
                        End Select
                    Next
                    ' This throw lands in the Catch below, which shows the general warning.
                    If c_lateral = -1 Then
                        Throw New Exception               'arrangement can't be determined.
                    End If
                    ' The single pipe must sit on the side opposite the lateral. Otherwise
                    ' indexing the empty opposite list throws, and the Catch shows the general
                    ' warning.
                    Select Case c_lateral
                        Case 1
                            Rotation = 1
                            Flip = False
                            ' West spans 315 through 0 to 45, so raw angles cannot be compared
                            ' across 0. The limits 46 and 314 keep pipes at exactly 45 or 315,
                            ' added from the diagonals, inside these tests. Both below 46: the
                            ' lower angle goes to a, so 10 and 30 give a = 10. Both above 314: the
                            ' higher goes to a, so 320 and 350 give a = 350. Mixed: the one above
                            ' 314 goes to a, so 340 and 20 give a = 340.
                            If PipeAngles.Item(c_west(0)) < 46 And PipeAngles.Item(c_west(1)) < 46 Then
                                If PipeAngles.Item(c_west(0)) < PipeAngles.Item(c_west(1)) Then
                                    Change_ComboBox_ListIndex(CMB_Pipes_a, "P" & c_west(0), False, False, False)
                                    Change_ComboBox_ListIndex(CMB_Pipes_b, "P" & c_west(1), False, False, False)
                                Else
                                    Change_ComboBox_ListIndex(CMB_Pipes_a, "P" & c_west(1), False, False, False)
                                    Change_ComboBox_ListIndex(CMB_Pipes_b, "P" & c_west(0), False, False, False)
                                End If
                            ElseIf PipeAngles.Item(c_west(0)) > 314 And PipeAngles.Item(c_west(1)) > 314 Then
                                If PipeAngles.Item(c_west(0)) > PipeAngles.Item(c_west(1)) Then
                                    Change_ComboBox_ListIndex(CMB_Pipes_a, "P" & c_west(0), False, False, False)
                                    Change_ComboBox_ListIndex(CMB_Pipes_b, "P" & c_west(1), False, False, False)
                                Else
                                    Change_ComboBox_ListIndex(CMB_Pipes_a, "P" & c_west(1), False, False, False)
                                    Change_ComboBox_ListIndex(CMB_Pipes_b, "P" & c_west(0), False, False, False)
                                End If
                            Else
                                If PipeAngles.Item(c_west(0)) > 314 Then
                                    Change_ComboBox_ListIndex(CMB_Pipes_a, "P" & c_west(0), False, False, False)
                                    Change_ComboBox_ListIndex(CMB_Pipes_b, "P" & c_west(1), False, False, False)
                                Else
                                    Change_ComboBox_ListIndex(CMB_Pipes_a, "P" & c_west(1), False, False, False)
                                    Change_ComboBox_ListIndex(CMB_Pipes_b, "P" & c_west(0), False, False, False)
                                End If
                            End If
                            Change_ComboBox_ListIndex(CMB_Pipes_c, "P" & c_east(0), False, False, False)
                        Case 2
                            Rotation = 2
                            Flip = False
                            ' North, east and south do not wrap past 0, so the lower angle goes to
                            ' a. For example, 60 and 120 give a = 60.
                            If PipeAngles.Item(c_north(0)) < PipeAngles.Item(c_north(1)) Then
                                Change_ComboBox_ListIndex(CMB_Pipes_a, "P" & c_north(0), False, False, False)
                                Change_ComboBox_ListIndex(CMB_Pipes_b, "P" & c_north(1), False, False, False)
                            Else
                                Change_ComboBox_ListIndex(CMB_Pipes_a, "P" & c_north(1), False, False, False)
                                Change_ComboBox_ListIndex(CMB_Pipes_b, "P" & c_north(0), False, False, False)
                            End If
                            Change_ComboBox_ListIndex(CMB_Pipes_c, "P" & c_south(0), False, False, False)
                        Case 3
                            Rotation = 3
                            Flip = False
                            If PipeAngles.Item(c_east(0)) < PipeAngles.Item(c_east(1)) Then
                                Change_ComboBox_ListIndex(CMB_Pipes_a, "P" & c_east(0), False, False, False)
                                Change_ComboBox_ListIndex(CMB_Pipes_b, "P" & c_east(1), False, False, False)
                            Else
                                Change_ComboBox_ListIndex(CMB_Pipes_a, "P" & c_east(1), False, False, False)
                                Change_ComboBox_ListIndex(CMB_Pipes_b, "P" & c_east(0), False, False, False)
                            End If
                            Change_ComboBox_ListIndex(CMB_Pipes_c, "P" & c_west(0), False, False, False)
                        Case 4
                            Rotation = 0
                            Flip = False
                            If PipeAngles.Item(c_south(0)) < PipeAngles.Item(c_south(1)) Then
                                Change_ComboBox_ListIndex(CMB_Pipes_a, "P" & c_south(0), False, False, False)
                                Change_ComboBox_ListIndex(CMB_Pipes_b, "P" & c_south(1), False, False, False)
                            Else
                                Change_ComboBox_ListIndex(CMB_Pipes_a, "P" & c_south(1), False, False, False)
                                Change_ComboBox_ListIndex(CMB_Pipes_b, "P" & c_south(0), False, False, False)
                            End If
                            Change_ComboBox_ListIndex(CMB_Pipes_c, "P" & c_north(0), False, False, False)
                    End Select
                Else
                    'Wye
                    'Figure out which way c is
                    Dim c_root As Integer = -1
                    ' c_root is a side with no pipes. With two pipes on one side there are two
                    ' empty sides, and the later one in c_array order wins.
                    For i_location As Integer = 0 To c_array.Length - 1
                        Select Case c_array(i_location)
                            Case Is = 0
                                'means that there are no pipes on this side.

                                c_root = i_location + 1
                        End Select
                    Next
                    Dim PipeUpstream As Integer = -1
                    ' A pipe whose downstream junction is this junction flows into it. That pipe
                    ' is taken as a.
                    For i_pipe As Integer = 1 To 3
                        If PipeObj(FormJctObj.PipeIndex(i_pipe)).DownstreamJctIndex = FormJctObj.JctIndex Then
                            'This means this pipe is upstream of the junction of interest and we have our a pipe
                            If PipeUpstream > -1 Then
                                'This means that there is some sort of issue - a value has already bee populated
                                Select Case c_root
                                    ' West or east is empty here, so the competing pipes lie north
                                    ' and south. If the repeat is neither of them, the earlier
                                    ' PipeUpstream value is kept.
                                    Case 1, 3
                                        'the issue is with the north and south 
                                        If c_north(0) = PipeObj(FormJctObj.PipeIndex(i_pipe)).Number Then
                                            'There should not be two "north" pipes with the same down stream juction
                                            'Use the southern pipe IF it has the correct down stream juction
                                            If PipeObj(PipeIndexFromTag(c_south(0))).DownstreamJctIndex = FormJctObj.JctIndex Then
                                                ' When both the north and south pipes point
                                                ' downstream to this junction, the lower pipe number
                                                ' wins. For example, north 12 and south 7 give 7.
                                                PipeUpstream = CType(CommonNumbers.Minimum(c_north(0), c_south(0)), Integer)
                                            Else
                                                'Use the northern pipe
                                                PipeUpstream = PipeObj(FormJctObj.PipeIndex(i_pipe)).Number
                                            End If
                                        ElseIf c_south(0) = PipeObj(FormJctObj.PipeIndex(i_pipe)).Number Then
                                            'There should not be two "south" pipes with the same down stream juction.
                                            'Use the northern pipe IF it has the correct down stream juction
                                            If PipeObj(PipeIndexFromTag(c_north(0))).DownstreamJctIndex = FormJctObj.JctIndex Then
                                                PipeUpstream = CType(CommonNumbers.Minimum(c_north(0), c_south(0)), Integer)
                                            Else
                                                'Use the southern pipe
                                                PipeUpstream = PipeObj(FormJctObj.PipeIndex(i_pipe)).Number
                                            End If
                                        End If
                                    ' North or south is empty here, so the competing pipes lie
                                    ' east and west.
                                    Case 2, 4
                                        'the issue is with the east and west 
                                        If c_west(0) = PipeObj(FormJctObj.PipeIndex(i_pipe)).Number Then
                                            'There should not be two "west" pipes with the same down stream juction. Something is wrong
                                            'because the Wye is meant to be the node between the pipe and the rest of epanet network
                                            'Use the eastern pipe IF it has the correct down stream juction
                                            If PipeObj(PipeIndexFromTag(c_east(0))).DownstreamJctIndex = FormJctObj.JctIndex Then
                                                PipeUpstream = CType(CommonNumbers.Minimum(c_west(0), c_east(0)), Integer)
                                            Else
                                                'Use the western pipe
                                                PipeUpstream = PipeObj(FormJctObj.PipeIndex(i_pipe)).Number
                                            End If
                                        ElseIf c_east(0) = PipeObj(FormJctObj.PipeIndex(i_pipe)).Number Then
                                            'There should not be two "east" pipes with the same down stream juction.
                                            'Use the western pipe IF it has the correct down stream juction
                                            If PipeObj(PipeIndexFromTag(c_west(0))).DownstreamJctIndex = FormJctObj.JctIndex Then
                                                PipeUpstream = CType(CommonNumbers.Minimum(c_west(0), c_east(0)), Integer)
                                            Else
                                                'Use the east pipe
                                                PipeUpstream = PipeObj(FormJctObj.PipeIndex(i_pipe)).Number
                                            End If
                                        End If
                                End Select

                            Else
                                'This means that this is the first pipe found that is upstream of the juction of interest
                                PipeUpstream = PipeObj(FormJctObj.PipeIndex(i_pipe)).Number
                            End If
                        End If
                    Next

                    ' No connected pipe names this junction as its downstream one.
                    If PipeUpstream = -1 Then
                        'Determining which pipe is peUpstream failed!
                        LBL_ArrangeWarning.Visible = True

                        AutoArranging = False
                        LBL_ArrangeWarning.Visible = True
                        LBL_ArrangeWarning.Text = "Can not automatically determine arrangement. Could not find upstream pipe to determine 'a'. Change to User arrangement or modify the Workspace Pipe arrangement."
                        Return
                    Else
                        'Find position of pipe a and if it is flipped (node1 in epanet = node2 in access = node a)
                        Select Case c_root
                            ' West is empty, so a and b come from south and north and c from east.
                            ' Rotation is 1, the same as a tee whose lateral is west.
                            Case 1
                                'c_root needs to be on the north or south
                                If c_south(0) = PipeUpstream Then
                                    Flip = False
                                    Change_ComboBox_ListIndex(CMB_Pipes_a, "P" & PipeUpstream, False, False, False)
                                    Change_ComboBox_ListIndex(CMB_Pipes_b, "P" & c_north(0), False, False, False)
                                ElseIf c_north(0) = PipeUpstream Then
                                    'Need to flip it!
                                    Flip = True
                                    Change_ComboBox_ListIndex(CMB_Pipes_a, "P" & PipeUpstream, False, False, False)
                                    Change_ComboBox_ListIndex(CMB_Pipes_b, "P" & c_south(0), False, False, False)
                                Else
                                    Flip = False
                                    Change_ComboBox_ListIndex(CMB_Pipes_a, "P" & c_south(0), False, False, False)
                                    Change_ComboBox_ListIndex(CMB_Pipes_b, "P" & c_north(0), False, False, False)
                                End If
                                Change_ComboBox_ListIndex(CMB_Pipes_c, "P" & c_east(0), False, False, False)
                                Rotation = 1
                            ' North is empty, so a and b come from west and east and c from south.
                            Case 2
                                'c_root needs to be on the north or south
                                If c_east(0) = PipeUpstream Then
                                    Flip = True
                                    Change_ComboBox_ListIndex(CMB_Pipes_a, "P" & PipeUpstream, False, False, False)
                                    Change_ComboBox_ListIndex(CMB_Pipes_b, "P" & c_west(0), False, False, False)
                                ElseIf c_west(0) = PipeUpstream Then
                                    Flip = False
                                    Change_ComboBox_ListIndex(CMB_Pipes_a, "P" & PipeUpstream, False, False, False)
                                    Change_ComboBox_ListIndex(CMB_Pipes_b, "P" & c_east(0), False, False, False)
                                Else
                                    Flip = False
                                    Change_ComboBox_ListIndex(CMB_Pipes_a, "P" & c_west(0), False, False, False)
                                    Change_ComboBox_ListIndex(CMB_Pipes_b, "P" & c_east(0), False, False, False)
                                End If
                                Change_ComboBox_ListIndex(CMB_Pipes_c, "P" & c_south(0), False, False, False)
                                Rotation = 2
                            ' East is empty, so a and b come from south and north and c from west.
                            Case 3
                                'c_root needs to be on the north or south
                                If c_south(0) = PipeUpstream Then
                                    Flip = True
                                    Change_ComboBox_ListIndex(CMB_Pipes_a, "P" & PipeUpstream, False, False, False)
                                    Change_ComboBox_ListIndex(CMB_Pipes_b, "P" & c_north(0), False, False, False)
                                ElseIf c_north(0) = PipeUpstream Then
                                    Flip = False
                                    Change_ComboBox_ListIndex(CMB_Pipes_a, "P" & PipeUpstream, False, False, False)
                                    Change_ComboBox_ListIndex(CMB_Pipes_b, "P" & c_south(0), False, False, False)
                                Else
                                    Flip = False
                                    Change_ComboBox_ListIndex(CMB_Pipes_a, "P" & c_north(0), False, False, False)
                                    Change_ComboBox_ListIndex(CMB_Pipes_b, "P" & c_south(0), False, False, False)
                                End If
                                Change_ComboBox_ListIndex(CMB_Pipes_c, "P" & c_west(0), False, False, False)
                                Rotation = 3
                            ' South is empty, so a and b come from east and west and c from north.
                            Case 4
                                'c_root needs to be on the north or south
                                If c_east(0) = PipeUpstream Then
                                    Flip = False
                                    Change_ComboBox_ListIndex(CMB_Pipes_a, "P" & PipeUpstream, False, False, False)
                                    Change_ComboBox_ListIndex(CMB_Pipes_b, "P" & c_west(0), False, False, False)
                                ElseIf c_west(0) = PipeUpstream Then
                                    Flip = True
                                    Change_ComboBox_ListIndex(CMB_Pipes_a, "P" & PipeUpstream, False, False, False)
                                    Change_ComboBox_ListIndex(CMB_Pipes_b, "P" & c_east(0), False, False, False)
                                Else
                                    Flip = False
                                    Change_ComboBox_ListIndex(CMB_Pipes_a, "P" & c_east(0), False, False, False)
                                    Change_ComboBox_ListIndex(CMB_Pipes_b, "P" & c_west(0), False, False, False)
                                End If
                                Change_ComboBox_ListIndex(CMB_Pipes_c, "P" & c_north(0), False, False, False)
                                Rotation = 0
                        End Select
                    End If
                End If


                ' Rotations 0 and 2 lay the a/b axis horizontal, and 1 and 3 vertical.
                Select Case Rotation
                    Case 0, 2
                        BTN_Flip.Text = "Flip X"
                    Case 1, 3
                        BTN_Flip.Text = "Flip Y"
                End Select

                LBL_ArrangeWarning.Visible = True
                LBL_ArrangeWarning.Text = "Automatic arrangement based on workspace layout was successful. Please confirm that the diagram below is configured to accurately match the design of the system."

                ChangeGraphics(False)
                OPT_AutoArrange.Checked = True

            Catch ex As Exception
                'There is a known data issue where a pipe is inappropriately ascribed a downstream junction that is NOT
                'the desired juction (theJunction.PipeList gives one set of info, but pipeObject.DownstreamJunction shows another
                'so going with (a) which junction is more reliable and (2) which junction is more likely dependent upon which tab).

                LBL_ArrangeWarning.Visible = True

                LBL_ArrangeWarning.Text = "Automatic arrangement could not be determined. Change to User arrangement or modify the Workspace Pipe arrangement. Note that the chosen geometry (Tee or Wye) affects the algorithm."
                AutoArranging = False
                Return
            End Try
            ' Reached only on success. Every failure inside the Try returns early.
            AutoArranging = False

        End If
    End Sub

End Class
