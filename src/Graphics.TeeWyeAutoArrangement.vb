' Provides bitmap and control-decoration helpers, plus the automatic arrangement of three-pipe
' tee/wye junctions on the diagram. DarkenImage changes a bitmap's pixels in place. The icon
' routines mark a control with a small PictureBox that carries a fixed tag, and
' Show/Hide/ControlDefined find that icon again by the tag. The background worker runs
' SynchronizeAllTeePipeArrangement twice, one second apart, with SolvingTeeAutoArrange set. That
' method and DoesJctTeeWyeOrientationMatchWorkspace both call DetermineTeeWyeAutoArrangement: the
' first applies the computed rotation, flip and pipe order, and the second only compares the
' result with the current order.
Option Compare Text

Imports System.ComponentModel
Imports System.Threading
Imports Northwoods.Go

Partial Module Graphics

    ''' <summary>
    ''' Modifies the passed bitmap in place and returns the same instance. It locks the bitmap in
    ''' its own pixel format, copies the raw bytes into a managed array, subtracts DarkenAmount from
    ''' each channel byte with a floor of 0, and copies the bytes back. With the default of 50, a
    ''' byte of 200 becomes 150 and a byte of 30 becomes 0.
    ''' </summary>
    Friend Function DarkenImage(ByVal Image As Bitmap, Optional ByVal DarkenAmount As Integer = 50) As Bitmap
        Dim bitmapData As Imaging.BitmapData = Image.LockBits(New Rectangle(0, 0, Image.Width, Image.Height), Imaging.ImageLockMode.ReadWrite, Image.PixelFormat)
        Dim ptr As IntPtr = bitmapData.Scan0
        ' Stride is negative for bottom-up bitmaps, hence the Abs. The buffer also covers any row
        ' padding bytes, so those are darkened too.
        Dim numBytes As Integer = Math.Abs(bitmapData.Stride) * Image.Height
        Dim rgbValues(numBytes - 1) As Byte
        Runtime.InteropServices.Marshal.Copy(ptr, rgbValues, 0, numBytes)

        ' In 32bpp ARGB layouts each pixel is stored as B, G, R, A, so offset 3 of every 4 bytes
        ' is alpha. Skipping it keeps transparency unchanged; every other pixel format has all of
        ' its bytes darkened.
        Dim SkipAlphaBytes As Boolean = (Image.PixelFormat = Imaging.PixelFormat.Format32bppArgb OrElse Image.PixelFormat = Imaging.PixelFormat.Format32bppPArgb)
        For count As Integer = 0 To rgbValues.Length - 1
            If SkipAlphaBytes AndAlso count Mod 4 = 3 Then Continue For
            If rgbValues(count) >= DarkenAmount Then
                rgbValues(count) -= DarkenAmount
            Else
                rgbValues(count) = 0
            End If
        Next
        ' The write-back has to come before UnlockBits, because Scan0 only points at the pixels
        ' while the bitmap is locked.
        Runtime.InteropServices.Marshal.Copy(rgbValues, 0, ptr, numBytes)
        Image.UnlockBits(bitmapData)
        Return Image
    End Function


    ''' <summary>
    ''' Reuses an existing tagged icon if the control already has one, making it visible and
    ''' refreshing its tooltip, so repeated calls never stack icons. Otherwise it creates the icon
    ''' through DisplayIconOnControl.
    ''' </summary>
    Friend Sub ShowControlUndefinedIcon(ByVal Control As Control, Optional ByVal Direction As ArrowDirection = ArrowDirection.Right,
            Optional ByRef ToolTip As ToolTip = Nothing, Optional ByVal ToolTipMessage As String = "")

        If Control Is Nothing Then Exit Sub

        ' The same tag value is used by HideControlUndefinedIcon, ControlDefined and the default
        ' of DisplayIconOnControl; lookups only work while all of them agree.
        Dim IconTag As Integer = &H80000001
        For Each Child As Control In Control.Controls
            If Child.Tag = IconTag Then
                Child.Visible = True
                If ToolTip IsNot Nothing Then ToolTip.SetToolTip(Child, ToolTipMessage)
                Exit Sub
            End If
        Next

        DisplayIconOnControl(Control, Direction, My.Resources.aft16_AnalysisSetup_Undefined, &H80000001, ToolTip, ToolTipMessage)

    End Sub

    ''' <summary>
    ''' Only hides the icon and does not remove it, so ShowControlUndefinedIcon can make it visible
    ''' again. Only the first child with the tag is affected.
    ''' </summary>
    Friend Sub HideControlUndefinedIcon(ByVal Control As Control)

        If Control Is Nothing Then Exit Sub

        Dim IconTag As Integer = &H80000001
        For Each Child As Control In Control.Controls
            If Child.Tag = IconTag Then
                Child.Visible = False
                Exit Sub
            End If
        Next


    End Sub

    ''' <summary>
    ''' Returns True unless a visible child carries the icon tag. A control that never received an
    ''' icon counts as defined, while Nothing counts as not defined.
    ''' </summary>
    Friend Function ControlDefined(ByVal Control As Control) As Boolean

        If Control Is Nothing Then Return False

        Dim IconTag As Integer = &H80000001
        For Each Child As Control In Control.Controls
            If Child.Tag = IconTag Then
                If Child.Visible = True Then Return False
            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' Adds the icon as a sibling in the control's parent rather than inside the control. ToolTip
    ''' must not be Nothing, because SetToolTip is called on it directly. Left, Up and Down leave a
    ''' 3-pixel gap; Right places the icon flush against the control's right edge.
    ''' </summary>
    Friend Sub DisplayIconNearControl(ByVal Control As Control, ByVal Direction As ArrowDirection, ByVal Icon As Bitmap, ByRef ToolTip As ToolTip, ByVal ToolTipMessage As String, Optional ByVal IconTag As Integer = &H80000001)

        If Control.Parent Is Nothing Then Exit Sub

        Dim ic As New PictureBox
        ic.Image = Icon
        ic.Tag = IconTag
        ToolTip.SetToolTip(ic, ToolTipMessage)
        Control.Parent.Controls.Add(ic)
        ic.BackColor = Control.Parent.BackColor
        ic.Size = Icon.Size
        ic.BringToFront()

        Select Case Direction
            Case ArrowDirection.Left
                ' Int floors the Double halves to centre the icon vertically. For a control with
                ' Top 10 and Height 20 and an icon of Height 16, y = 10 + 10 - 8 = 12.
                ic.Location = New Point(Control.Left - ic.Width - 3, Control.Top + Int(Control.Height / 2) - Int(ic.Height / 2))
            Case ArrowDirection.Right
                ic.Location = New Point(Control.Right, Control.Top + Int(Control.Height / 2) - Int(ic.Height / 2))
            Case ArrowDirection.Up
                ic.Location = New Point(Control.Left, Control.Top - ic.Height - 3)
            Case ArrowDirection.Down
                ic.Location = New Point(Control.Left, Control.Bottom + 3)
        End Select

    End Sub


    ''' <summary>
    ''' Places the icon inside the control itself, as a child, and clicking it moves focus to that
    ''' control through UndefinedIconClick. The Parent check only requires the control to be sited;
    ''' the icon still goes into Control.Controls.
    ''' </summary>
    Friend Sub DisplayIconOnControl(ByVal Control As Control, ByVal Direction As ArrowDirection, ByVal Icon As Bitmap, Optional ByVal IconTag As Integer = &H80000001, Optional ByRef Tooltip As ToolTip = Nothing, Optional ByVal ToolTipMessage As String = "")

        If Control.Parent Is Nothing Then Exit Sub

        Dim ic As New PictureBox
        ic.Image = Icon
        ic.Tag = IconTag
        AddHandler ic.Click, AddressOf UndefinedIconClick
        Control.Controls.Add(ic)
        ic.Size = Icon.Size
        ic.BringToFront()

        ' The offset depends on the control type. For any type not listed, the method returns
        ' after the icon has already been added, so the icon stays at its default location and
        ' gets no tooltip.
        Dim Offset As New Size(0, 0)
        If TypeOf Control Is TextBox Then
            Offset = New Size(4, 4)
        ElseIf TypeOf Control Is DevExpress.XtraEditors.TextEdit Then
            Offset = New Size(4, 0)
        ElseIf TypeOf Control Is Label Then
            Offset = New Size(Control.Width - 4, 0)
        ElseIf TypeOf Control Is UnitComboBox Then
            Offset = New Size(20, 0)
            ic.BackColor = Color.Transparent
        Else
            Exit Sub
        End If

        Select Case Direction
            Case ArrowDirection.Left, ArrowDirection.Up
                ' Left and Up put the icon near the left edge, centred vertically and shifted up
                ' by half the offset height. For a TextBox of height 20 with a 16-pixel icon, the
                ' location is x = 2 and y = 10 - 8 - 2 = 0.
                ic.Location = New Point(Int(Offset.Width / 2), Int(Control.Height / 2) - Int(Icon.Height / 2) - Int(Offset.Height / 2))
            Case ArrowDirection.Right, ArrowDirection.Down
                ' Right and Down put the icon against the right edge. For a TextBox 100 wide with
                ' a 16-pixel icon, x = 100 - 16 - 4 = 80.
                ic.Location = New Point(Control.Width - Icon.Width - Offset.Width, Int(Control.Height / 2) - Int(Icon.Height / 2) - Int(Offset.Height / 2))
        End Select

        If Tooltip IsNot Nothing Then Tooltip.SetToolTip(ic, ToolTipMessage)

    End Sub

    ''' <summary>
    ''' The sender is the icon, so its Parent is the decorated control that receives focus.
    ''' </summary>
    Private Sub UndefinedIconClick(ByVal s As Object, ByVal e As EventArgs)
        If Not (TypeOf s Is PictureBox) Then Exit Sub
        Dim o As PictureBox = CType(s, PictureBox)
        If o.Parent Is Nothing Then Exit Sub
        o.Parent.Focus()
    End Sub

    ''' <summary>
    ''' Skips the work when there are no junctions or while the user is dragging in the workspace
    ''' diagram. The arrangement only runs when no output exists, and the flag stays set across both
    ''' passes.
    ''' </summary>
    Private Sub TeeWyeAutoOrientBackgroundWorker_RunWorkerAsync() Handles TeeWyeAutoOrientBackgroundWorker.DoWork
        If JctObj Is Nothing OrElse MaxJctIndex < 1 Then Exit Sub
        If TypeOf FORMWorkspace.DiagramWS.Tool Is GoToolDragging Then Exit Sub


        If Not OutputData.IsThereOutput Then

            SolvingTeeAutoArrange = True


            SynchronizeAllTeePipeArrangement()

            'Wait a second and see if the arrangement sticks
            Thread.Sleep(1000)

            ' The second pass, after the pause on the worker thread, re-applies the arrangement to
            ' anything that changed in the meantime.
            SynchronizeAllTeePipeArrangement()
            SolvingTeeAutoArrange = False

        End If


    End Sub


    ''' <summary>
    ''' Runs whenever the worker finishes, including when DoWork exited early without arranging
    ''' anything.
    ''' </summary>
    Private Sub TeeWyeAutoOrientBackgroundWorker_RunWorkerCompleted() Handles TeeWyeAutoOrientBackgroundWorker.RunWorkerCompleted

        SetModelDefinedStatus(0, True)

    End Sub
    Friend Sub SynchronizeAllTeePipeArrangement()

        Try
            ' VB evaluates the For upper bound only once, at loop start, so the check inside the
            ' loop is what notices junctions removed during the pass.
            For jctIndex As Integer = 1 To MaxJctIndex
                'Do not run auto arrangement on a connect job that is being deleted
                If jctIndex > MaxJctIndex Then Exit Sub


                If JctObj(jctIndex).JctType = Junction.jcttype.TeeWye AndAlso
                    (JctObj(jctIndex).JTeeWye.DiagramArrangementMode = TeeWye.arrangementMode.AutoArrange Or
                    JctObj(jctIndex).JTeeWye.DiagramArrangementMode = TeeWye.arrangementMode.SyncArrange) Then

                    Dim errorFlag As Integer = 0
                    ' A fresh list is passed, which DetermineTeeWyeAutoArrangement pads to four
                    ' slots. The literal Rotation and Flip arguments go through temporaries, so
                    ' the results come back only through the applied junction state. Any exception
                    ' stops the whole pass and is logged.
                    DetermineTeeWyeAutoArrangement(jctIndex, New List(Of Integer), -1, False, errorFlag, True)

                End If
            Next
        Catch ex As Exception
            WriteLog(ex)
        End Try


    End Sub

    ''' <summary>
    ''' Returns True without checking when the diagram was isometric or JctTeeWye is Nothing; those
    ''' early returns also leave SolvingTeeAutoArrange untouched. Junctions whose mode is neither
    ''' auto nor sync, or whose loss type is TeeWyeOnly, also return True and keep their stored
    ''' congruence flag.
    ''' </summary>
    Friend Function DoesJctTeeWyeOrientationMatchWorkspace(ByVal JctIndex As Integer, ByVal WasIsometric As Boolean) As Boolean

        'This function only checks that the arrangement is in concert with autoarrangement

        Dim congruent As Boolean = True

        'If the diagram is isometric - do not run
        If WasIsometric Then
            Return congruent

            'If JctTeeWye is nothing - do not run
        ElseIf JctTeeWye Is Nothing Then
            Return congruent
        End If

        SolvingTeeAutoArrange = True

        'If the mode is auto-arrange
        If (JctObj(JctIndex).JTeeWye.DiagramArrangementMode = TeeWye.arrangementMode.AutoArrange Or
            JctObj(JctIndex).JTeeWye.DiagramArrangementMode = TeeWye.arrangementMode.SyncArrange) And
                        Not JctObj(JctIndex).JTeeWye.LossType = TeeWye.loss.TeeWyeOnly Then

            ' Slot 0 is unused. Slots 1 to 3 are seeded with the current signed pipe numbers, so a
            ' tee with no two-stub quadrant, which leaves the slots untouched, compares as
            ' congruent.
            Dim ExpectedPipeOrder As New List(Of Integer)({-1, -1, -1, -1})
            For PipeNum As Integer = 1 To 3
                ExpectedPipeOrder(PipeNum) = JctObj(JctIndex).PipeNumber(PipeNum)
            Next PipeNum
            Dim ErrorFlag As Integer = 0
            DetermineTeeWyeAutoArrangement(JctIndex, ExpectedPipeOrder, -1, False, ErrorFlag, False)

            ' DetermineTeeWyeAutoArrangement sets ErrorFlag to 1 only when it reaches the end of
            ' its computation. A value of 0 therefore means it exited early or threw, which counts
            ' as not congruent.
            If ErrorFlag <> 0 Then
                'Compare each part to the JctTeeWye Part
                For PipeNum As Integer = 1 To 3
                    ' The comparison includes the sign, because DetermineTeeWyeAutoArrangement
                    ' restores each pipe's signed number before returning.
                    If JctObj(JctIndex).PipeNumber(PipeNum) = ExpectedPipeOrder(PipeNum) Then
                    Else
                        congruent = False
                        Exit For
                    End If
                Next PipeNum
            Else
                congruent = False
            End If

            ' Overwrites any congruence value DetermineTeeWyeAutoArrangement set, because it was
            ' called with apply set to False.
            JctObj(JctIndex).JTeeWye.AutoArrangementCongruent = congruent

        End If


        SolvingTeeAutoArrange = False

        Return congruent

    End Function
    ''' <summary>
    ''' Classifies the three pipe stubs by their angle into four quadrants and derives from them the
    ''' rotation, the flip and the slot order of the pipes. For a tee, the two stubs sharing a
    ''' quadrant fill slots 1 and 2. For a wye, the inbound pipe goes first. ExpectedPipeOrder is
    ''' filled in place. The junction is changed only when SetJctToDeterminedArrangement is True,
    ''' except that failures mark it not congruent.
    ''' </summary>
    Friend Sub DetermineTeeWyeAutoArrangement(ByVal jctIndex As Integer, ByRef ExpectedPipeOrder As List(Of Integer), ByRef Rotation As Integer, ByRef Flip As Boolean,
                                                              ByRef ErrorFlag As Integer, ByVal SetJctToDeterminedArrangement As Boolean)


        Dim RENVEVIAAngles As String = JctObj(jctIndex).GoJunction.AFTPipeAnglesStringWithPipeTags


        Dim RENVEVIAAnglesSorted As New SortedList(Of Integer, Integer)
        ' Element 0 of the split is skipped. Each later element holds a pipe tag and an angle
        ' separated by ";". This parse runs before the Try, so a duplicate tag or a non-numeric
        ' part throws to the caller.
        Dim StringParts As String() = RENVEVIAAngles.Split(":")

        Rotation = -1
        ' Pads the list to indices 0 to 3, so slots 1 to 3 can be indexed below.
        Do Until ExpectedPipeOrder.Count > 3
            ExpectedPipeOrder.Add(-1)
        Loop

        'This algorithm only works for three-pipe TeeWyes - setting the tee pipes along X
        For i = 1 To StringParts.Length - 1
            RENVEVIAAnglesSorted.Add(CInt(StringParts(i).Split(";")(0)), CInt(StringParts(i).Split(";")(1)))
        Next

        'Do not run auto arrangements when collapsed or when a connected pipe is undefined
        If RENVEVIAAnglesSorted.Count <> 3 Then
            ' Guards against a junction removed while the arrangement was running.
            If jctIndex > MaxJctIndex Then Exit Sub
            JctObj(jctIndex).JTeeWye.AutoArrangementCongruent = False
            Exit Sub
        End If

        Dim RightUpStubs As New List(Of Integer)
        Dim RightDownStubs As New List(Of Integer)
        Dim LeftUpStubs As New List(Of Integer)
        Dim LeftDownStubs As New List(Of Integer)
        Dim StubAt45Tag As Integer = -1
        Dim StubAt135Tag As Integer = -1
        Dim StubAt225Tag As Integer = -1
        Dim StubAt315Tag As Integer = -1

        Try
            Dim FoundPipeNumbers(3) As Integer
            Dim FoundPipeNumbersActualIndex As Integer = 1
            For Each key As Integer In RENVEVIAAnglesSorted.Keys
                Dim value As Integer = RENVEVIAAnglesSorted.Item(key)

                'Find the pipe number in the JctObj() - NOT the GoJunc object
                'The GoJunc object connected pipe numbers are always recorded with reference to the to junction
                For j = 1 To 3
                    ' FoundPipeNumbers collects the signed pipe numbers in ascending tag order.
                    ' The final loop uses them to restore signs.
                    If Math.Abs(JctObj(jctIndex).PipeNumber(j)) = key Then
                        FoundPipeNumbers(FoundPipeNumbersActualIndex) = JctObj(jctIndex).PipeNumber(j)
                        FoundPipeNumbersActualIndex += 1
                        Exit For
                    End If
                Next

                ' Quadrant indices follow SummedStubs: RightUp holds angles 0 to 45 and above 315,
                ' LeftUp 45 to 135, LeftDown 135 to 225, and RightDown 225 to 315. Negative angles
                ' fall into no quadrant. Exact 45, 135, 225 and 315 are held aside below.
                If (value >= 0 And value < 45) Or value > 315 Then
                    RightUpStubs.Add(key)
                ElseIf value > 45 And value < 135 Then
                    LeftUpStubs.Add(key)
                ElseIf value > 135 And value < 225 Then
                    LeftDownStubs.Add(key)
                ElseIf value > 225 And value < 315 Then
                    RightDownStubs.Add(key)
                End If

                If value = 45 Then
                    StubAt45Tag = key
                ElseIf value = 135 Then
                    StubAt135Tag = key
                ElseIf value = 225 Then
                    StubAt225Tag = key
                ElseIf value = 315 Then
                    StubAt315Tag = key
                End If

            Next

            ' An adjacent pair of boundary stubs goes to the quadrant between them; a single
            ' boundary stub goes to the quadrant that starts at its angle. With stubs at 45, 135
            ' and 225, the pair 45 and 135 goes to LeftUp and 225 is dropped, so the total becomes
            ' 2 and the arrangement is refused.
            If StubAt45Tag > 0 And StubAt315Tag > 0 Then
                RightUpStubs.Add(StubAt45Tag)
                RightUpStubs.Add(StubAt315Tag)
            ElseIf StubAt45Tag > 0 And StubAt135Tag > 0 Then
                LeftUpStubs.Add(StubAt45Tag)
                LeftUpStubs.Add(StubAt135Tag)
            ElseIf StubAt135Tag > 0 And StubAt225Tag > 0 Then
                LeftDownStubs.Add(StubAt135Tag)
                LeftDownStubs.Add(StubAt225Tag)
            ElseIf StubAt225Tag > 0 And StubAt315Tag > 0 Then
                RightDownStubs.Add(StubAt225Tag)
                RightDownStubs.Add(StubAt315Tag)
            ElseIf StubAt45Tag > 0 Then
                RightUpStubs.Add(StubAt45Tag)
            ElseIf StubAt135Tag > 0 Then
                LeftUpStubs.Add(StubAt135Tag)
            ElseIf StubAt225Tag > 0 Then
                LeftDownStubs.Add(StubAt225Tag)
            ElseIf StubAt315Tag > 0 Then
                RightDownStubs.Add(StubAt315Tag)
            End If

            Dim SummedStubs As Integer() = {RightUpStubs.Count, LeftUpStubs.Count, LeftDownStubs.Count, RightDownStubs.Count}
            ' Any type other than typeWye is handled as a tee.
            Dim IsTee As Boolean = (JctObj(jctIndex).JTeeWye.TYType <> TeeWye.TeeWyeTypeIntEnum.typeWye)

            Dim CannotCorrect As Boolean = False
            Dim totalPipes As Integer = 0
            For i = 0 To SummedStubs.Length - 1
                totalPipes += SummedStubs(i)
                If SummedStubs(i) = 2 Then
                ElseIf SummedStubs(i) = 3 Then
                    CannotCorrect = True
                End If
            Next i
            ' The total differs from 3 when a stub fell outside every quadrant, for example a
            ' negative angle or a dropped boundary stub.
            If Not totalPipes = 3 Then CannotCorrect = True

            'Do not run auto arrangements on tees that have three pipes in one quadrant or if connected pipes are undefined
            If CannotCorrect Then
                JctObj(jctIndex).JTeeWye.AutoArrangementCongruent = False
                Exit Sub
            End If

            Dim SubCase As Integer

            'Case 1: TeeWye - Tee
            If IsTee = True Then

                ' The quadrant holding two stubs selects the subcase: 1 for RightUp, 2 for LeftUp,
                ' 3 for LeftDown and 4 for RightDown. With one stub in each of three quadrants, no
                ' case matches, the order is left as passed and Rotation stays -1.
                Dim tyRotation As Integer = -1
                For i = 0 To SummedStubs.Length - 1
                    If SummedStubs(i) = 2 Then tyRotation = i + 1
                Next

                SubCase = tyRotation
                Select Case SubCase

                    'X at 0 along tee
                    Case 1

                        Rotation = 1
                        Flip = False
                        ' This quadrant straddles 0/360 and can include boundary stubs at 45 or
                        ' 315, hence the 46 and 314 limits. Angles 10 and 30 put 10 first, 320 and
                        ' 350 put 320 first, and 340 and 20 put 340 first.
                        If RENVEVIAAnglesSorted(RightUpStubs(0)) < 46 And RENVEVIAAnglesSorted(RightUpStubs(1)) < 46 Then
                            If RENVEVIAAnglesSorted(RightUpStubs(0)) < RENVEVIAAnglesSorted(RightUpStubs(1)) Then
                                ExpectedPipeOrder(1) = RightUpStubs(0)
                                ExpectedPipeOrder(2) = RightUpStubs(1)
                            Else
                                ExpectedPipeOrder(1) = RightUpStubs(1)
                                ExpectedPipeOrder(2) = RightUpStubs(0)
                            End If
                        ElseIf RENVEVIAAnglesSorted(RightUpStubs(0)) > 314 And RENVEVIAAnglesSorted(RightUpStubs(1)) > 314 Then
                            If RENVEVIAAnglesSorted(RightUpStubs(0)) < RENVEVIAAnglesSorted(RightUpStubs(1)) Then
                                ExpectedPipeOrder(1) = RightUpStubs(0)
                                ExpectedPipeOrder(2) = RightUpStubs(1)
                            Else
                                ExpectedPipeOrder(1) = RightUpStubs(1)
                                ExpectedPipeOrder(2) = RightUpStubs(0)
                            End If
                        Else
                            If RENVEVIAAnglesSorted(RightUpStubs(0)) > 314 Then
                                ExpectedPipeOrder(1) = RightUpStubs(0)
                                ExpectedPipeOrder(2) = RightUpStubs(1)
                            Else
                                ExpectedPipeOrder(1) = RightUpStubs(1)
                                ExpectedPipeOrder(2) = RightUpStubs(0)
                            End If
                        End If
                        ' Each tee case expects the single stub in the opposite quadrant.
                        ' Otherwise indexing the empty list throws, and the Catch marks the
                        ' junction not congruent.
                        ExpectedPipeOrder(3) = LeftDownStubs(0)

                        'X at 90 along tee
                    Case 2

                        Rotation = 2
                        Flip = False
                        If RENVEVIAAnglesSorted(LeftUpStubs(0)) < RENVEVIAAnglesSorted(LeftUpStubs(1)) Then
                            ExpectedPipeOrder(1) = LeftUpStubs(0)
                            ExpectedPipeOrder(2) = LeftUpStubs(1)
                        Else
                            ExpectedPipeOrder(1) = LeftUpStubs(1)
                            ExpectedPipeOrder(2) = LeftUpStubs(0)
                        End If
                        ExpectedPipeOrder(3) = RightDownStubs(0)
                        'X at 180 along tee
                    Case 3

                        Rotation = 3
                        Flip = False
                        If RENVEVIAAnglesSorted(LeftDownStubs(0)) < RENVEVIAAnglesSorted(LeftDownStubs(1)) Then
                            ExpectedPipeOrder(1) = LeftDownStubs(0)
                            ExpectedPipeOrder(2) = LeftDownStubs(1)
                        Else
                            ExpectedPipeOrder(1) = LeftDownStubs(1)
                            ExpectedPipeOrder(2) = LeftDownStubs(0)
                        End If
                        ExpectedPipeOrder(3) = RightUpStubs(0)

                        'X at 270 along tee
                    Case 4

                        Rotation = 0
                        Flip = False
                        If RENVEVIAAnglesSorted(RightDownStubs(0)) < RENVEVIAAnglesSorted(RightDownStubs(1)) Then
                            ExpectedPipeOrder(1) = RightDownStubs(0)
                            ExpectedPipeOrder(2) = RightDownStubs(1)
                        Else
                            ExpectedPipeOrder(1) = RightDownStubs(1)
                            ExpectedPipeOrder(2) = RightDownStubs(0)
                        End If
                        ExpectedPipeOrder(3) = LeftUpStubs(0)

                End Select

                'Case 2: TeeWye - Wye
            Else

                ' Picks the last empty quadrant, so with a 2-1-0-0 distribution the later of the
                ' two empty quadrants wins.
                Dim tyRotation As Integer = -1
                For i = 0 To SummedStubs.Length - 1
                    If SummedStubs(i) = 0 Then tyRotation = i + 1
                Next

                Dim DownstreamPipeNumber As Integer = -1


                For i As Integer = 1 To 3
                    ' A pipe whose downstream junction is this one is treated as inbound. The
                    ' first inbound pipe is taken. If a second inbound pipe belongs to the pair
                    ' lying across the empty quadrant and both of that pair flow in, the smaller
                    ' number of the two is used.
                    If PipeObj(JctObj(jctIndex).PipeIndex(i)).DownstreamJctIndex = jctIndex Then
                        If DownstreamPipeNumber > -1 Then
                            Select Case tyRotation
                                Case 1, 3
                                    If LeftUpStubs(0) = PipeObj(JctObj(jctIndex).PipeIndex(i)).Number Then
                                        If PipeObj(PipeIndexFromTag(RightDownStubs(0))).DownstreamJctIndex = jctIndex Then
                                            DownstreamPipeNumber = Minimum(LeftUpStubs(0), RightDownStubs(0))
                                        Else
                                            DownstreamPipeNumber = PipeObj(JctObj(jctIndex).PipeIndex(i)).Number
                                        End If
                                    ElseIf RightDownStubs(0) = PipeObj(JctObj(jctIndex).PipeIndex(i)).Number Then
                                        If PipeObj(PipeIndexFromTag(LeftUpStubs(0))).DownstreamJctIndex = jctIndex Then
                                            DownstreamPipeNumber = Minimum(LeftUpStubs(0), RightDownStubs(0))
                                        Else
                                            DownstreamPipeNumber = PipeObj(JctObj(jctIndex).PipeIndex(i)).Number
                                        End If
                                    End If
                                Case 2, 4
                                    If RightUpStubs(0) = PipeObj(JctObj(jctIndex).PipeIndex(i)).Number Then
                                        If PipeObj(PipeIndexFromTag(LeftDownStubs(0))).DownstreamJctIndex = jctIndex Then
                                            DownstreamPipeNumber = Minimum(RightUpStubs(0), LeftDownStubs(0))
                                        Else
                                            DownstreamPipeNumber = PipeObj(JctObj(jctIndex).PipeIndex(i)).Number
                                        End If
                                    ElseIf LeftDownStubs(0) = PipeObj(JctObj(jctIndex).PipeIndex(i)).Number Then
                                        If PipeObj(PipeIndexFromTag(RightUpStubs(0))).DownstreamJctIndex = jctIndex Then
                                            DownstreamPipeNumber = Minimum(RightUpStubs(0), LeftDownStubs(0))
                                        Else
                                            DownstreamPipeNumber = PipeObj(JctObj(jctIndex).PipeIndex(i)).Number
                                        End If
                                    End If
                            End Select
                        Else
                            DownstreamPipeNumber = PipeObj(JctObj(jctIndex).PipeIndex(i)).Number
                        End If
                    End If
                Next i

                ' With no inbound pipe, no orientation can be chosen.
                If DownstreamPipeNumber = -1 Then
                    JctObj(jctIndex).JTeeWye.AutoArrangementCongruent = False
                    Exit Sub
                End If

                SubCase = tyRotation
                Select Case SubCase

                    'Rotation = 1
                    Case 1

                        ' Slot 3 is the stub opposite the empty quadrant, and slots 1 and 2 are
                        ' the two side stubs with the inbound one first. Flip marks which side
                        ' that was. When the inbound pipe is the branch itself, the default side
                        ' order is used without a flip.
                        If RightDownStubs(0) = DownstreamPipeNumber Then
                            ExpectedPipeOrder(1) = DownstreamPipeNumber
                            ExpectedPipeOrder(2) = LeftUpStubs(0)
                            Flip = False
                        ElseIf LeftUpStubs(0) = DownstreamPipeNumber Then
                            ExpectedPipeOrder(1) = DownstreamPipeNumber
                            ExpectedPipeOrder(2) = RightDownStubs(0)
                            Flip = True
                        Else
                            ExpectedPipeOrder(1) = RightDownStubs(0)
                            ExpectedPipeOrder(2) = LeftUpStubs(0)
                            Flip = False
                        End If
                        ExpectedPipeOrder(3) = LeftDownStubs(0)
                        Rotation = 1

                        'Rotation = 2
                    Case 2

                        If LeftDownStubs(0) = DownstreamPipeNumber Then
                            ExpectedPipeOrder(1) = DownstreamPipeNumber
                            ExpectedPipeOrder(2) = RightUpStubs(0)
                            Flip = True
                        ElseIf RightUpStubs(0) = DownstreamPipeNumber Then
                            ExpectedPipeOrder(1) = DownstreamPipeNumber
                            ExpectedPipeOrder(2) = LeftDownStubs(0)
                            Flip = False
                        Else
                            ExpectedPipeOrder(1) = RightUpStubs(0)
                            ExpectedPipeOrder(2) = LeftDownStubs(0)
                            Flip = False
                        End If
                        ExpectedPipeOrder(3) = RightDownStubs(0)
                        Rotation = 2

                        'Rotation = 3
                    Case 3

                        If RightDownStubs(0) = DownstreamPipeNumber Then
                            ExpectedPipeOrder(1) = DownstreamPipeNumber
                            ExpectedPipeOrder(2) = LeftUpStubs(0)
                            Flip = True
                        ElseIf LeftUpStubs(0) = DownstreamPipeNumber Then
                            ExpectedPipeOrder(1) = DownstreamPipeNumber
                            ExpectedPipeOrder(2) = RightDownStubs(0)
                            Flip = False
                        Else
                            ExpectedPipeOrder(1) = LeftUpStubs(0)
                            ExpectedPipeOrder(2) = RightDownStubs(0)
                            Flip = False
                        End If

                        ExpectedPipeOrder(3) = RightUpStubs(0)
                        Rotation = 3

                        'Rotation = 0
                    Case 4

                        If LeftDownStubs(0) = DownstreamPipeNumber Then
                            ExpectedPipeOrder(1) = DownstreamPipeNumber
                            ExpectedPipeOrder(2) = RightUpStubs(0)
                            Flip = False
                        ElseIf RightUpStubs(0) = DownstreamPipeNumber Then
                            ExpectedPipeOrder(1) = DownstreamPipeNumber
                            ExpectedPipeOrder(2) = LeftDownStubs(0)
                            Flip = True
                        Else
                            ExpectedPipeOrder(1) = LeftDownStubs(0)
                            ExpectedPipeOrder(2) = RightUpStubs(0)
                            Flip = False
                        End If
                        ExpectedPipeOrder(3) = LeftUpStubs(0)
                        Rotation = 0

                End Select

            End If


            'Order the expectedPipeOrder
            For r = 1 To 3
                ' Restores each pipe's sign. If PipeNumber holds -7, tag 7 was placed in a slot
                ' and is replaced here by -7.
                For k = 1 To 3
                    If ExpectedPipeOrder(k) = Math.Abs(FoundPipeNumbers(r)) Then
                        ExpectedPipeOrder(k) = FoundPipeNumbers(r)
                        Exit For
                    End If
                Next k
            Next r

            ' Marks that the computation completed, whether or not the result is applied.
            ErrorFlag = 1

            If SetJctToDeterminedArrangement Then
                ' All three slots are -1 only when nothing filled them, for example a tee without
                ' a two-stub quadrant started from a fresh list.
                If ExpectedPipeOrder(1) = -1 And ExpectedPipeOrder(2) = -1 And ExpectedPipeOrder(3) = -1 Then
                    JctObj(jctIndex).JTeeWye.AutoArrangementCongruent = False
                    Exit Sub
                End If

                JctObj(jctIndex).JTeeWye.Rotation = Rotation
                JctObj(jctIndex).JTeeWye.DiagramFlipped = Flip

                ' The rotation and flip are stored before the new pipe order is set.
                JctObj(jctIndex).JTeeWye.SetPipeOrder(JctObj(jctIndex), ExpectedPipeOrder(1), ExpectedPipeOrder(2), ExpectedPipeOrder(3))
                JctObj(jctIndex).JTeeWye.AutoArrangementCongruent = True
            End If

        Catch ex As Exception
            'If this portion of code fails the do nothing.  That's ok, the analyst would just have to
            'manually move the backgrounds
            JctObj(jctIndex).JTeeWye.AutoArrangementCongruent = False
        End Try


    End Sub


End Module
