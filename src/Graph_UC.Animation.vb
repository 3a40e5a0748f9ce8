' Runs the graph's time animation. The buttons and speed slider change AnimationMode, whose setter
' enables or disables controls, opens or closes the transient output file and switches
' TimerAnimation. Setting TimerAnimation to True runs a blocking loop that calls StepAnimation to
' move sld_AnimateTime, and the slider's ValueChanged handler turns the position into a time step,
' builds or reuses cached series for it and replots, pushing the same position to overlay graphs.
' CancelAnimation, PauseAnimation, FinishedAnimation and LastStep are the state shared between
' these steps, and the end of a run is always Stop followed by Pause.
Option Explicit On

Imports CodeBase.GlobalDeclarations
Imports DevExpress.XtraCharts

Partial Friend Class Graph_UC
    Inherits System.Windows.Forms.UserControl



    ''' <summary>
    ''' Maps the visible range corners to control pixels: (min X, max Y) gives the top-left point
    ''' and (max X, min Y) the bottom-right, so width and height are their differences. Any
    ''' exception, such as a diagram that is not a SwiftPlotDiagram, returns the empty rectangle at
    ''' 0,0.
    ''' </summary>
    Public Function GetPaneRectangle() As System.Drawing.Rectangle
        Dim rec As New Rectangle(0, 0, 0, 0)
        Try
            Dim dgrm As SwiftPlotDiagram = CType(GRA_Data.Diagram, SwiftPlotDiagram)
            Dim RangeMaxScreen As ControlCoordinates = dgrm.DiagramToPoint(GraphAxisX.VisualRange.MinValue, GraphAxisY.VisualRange.MaxValue)
            Dim RangeMinScreen As ControlCoordinates = dgrm.DiagramToPoint(GraphAxisX.VisualRange.MaxValue, GraphAxisY.VisualRange.MinValue)
            rec = New Rectangle(RangeMaxScreen.Point.X, RangeMaxScreen.Point.Y, RangeMinScreen.Point.X - RangeMaxScreen.Point.X, RangeMinScreen.Point.Y - RangeMaxScreen.Point.Y)
        Catch ex As Exception

        End Try
        Return rec
    End Function

    Private Sub BTN_DefaultSpeed_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles BTN_DefaultSpeed.Click
        ' Position 10 falls in the Case Else of SLD_AnimateSpeed_Change, giving DelaySpeed -1 (no
        ' delay), and CalcSkipSteps gives 0 there, so every step is shown with no delay and none
        ' skipped.
        Me.sld_AnimateSpeed.Value = 10
    End Sub
    Private Sub BTN_Pause_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles BTN_Pause.Click
        ' In EXE_Mode errors are ignored; otherwise they propagate to the caller.
        If EXE_Mode Then On Error Resume Next
        Me.AnimationMode = AnimationModeEnum.AnimationModePause
    End Sub

    Private Sub BTN_Play_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles BTN_Play.Click
        If EXE_Mode Then On Error Resume Next
        Me.AnimationMode = AnimationModeEnum.AnimationModePlay
    End Sub

    ''' <summary>
    ''' Clears the capture folder, creates the recorder on first use, fits the capture area to the
    ''' graph, starts recording and then starts playback. The call to BTN_Play_Click sits after the
    ''' Try, so playback starts even when recording setup fails.
    ''' </summary>
    Friend Sub BTN_Record_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles BTN_Record.Click
        Try
            Me.RecordAnimation = True
            'clean temp folder
            If Not System.IO.Directory.Exists(My.Computer.FileSystem.SpecialDirectories.Temp & "\RENVEVIAMovie") Then
                System.IO.Directory.CreateDirectory(My.Computer.FileSystem.SpecialDirectories.Temp & "\RENVEVIAMovie")
            End If

            ' Every file left from an earlier recording is deleted so the new movie starts from an
            ' empty folder.
            If System.IO.Directory.Exists(My.Computer.FileSystem.SpecialDirectories.Temp & "\RENVEVIAMovie") Then
                For Each file In System.IO.Directory.GetFiles(My.Computer.FileSystem.SpecialDirectories.Temp & "\RENVEVIAMovie", "*.*")
                    System.IO.File.Delete(file)
                Next
            End If
            If (recorder Is Nothing) Then
                recorder = New RENVEVIAScreenRecorder()
            End If
            ' The capture area is the tiler's client area minus everything above the main graph
            ' control, and minus a further 24 pixels when the results toolbar is shown. Example:
            ' client height 600, Top 40 and the toolbar visible give height 536, starting 64
            ' pixels down in tiler coordinates, converted to screen coordinates.
            Dim rec = Me.docGraphTiler.ClientRectangle
            Dim loc As Point
            rec.Height -= Me.docGraphTiler.GraphTilerMainUC1.Top
            If Me.docGraphTiler.GraphTilerMainUC1.Graph.tsb_Graph_Results.Visible Then
                rec.Height -= 24
                loc = Me.docGraphTiler.PointToScreen(New Point(0, Me.docGraphTiler.GraphTilerMainUC1.Top + 24))
            Else
                loc = Me.docGraphTiler.PointToScreen(New Point(0, Me.docGraphTiler.GraphTilerMainUC1.Top))
            End If

            rec.Location = loc
            ' If the recorder cannot start, RecordStop is called so it is left stopped.
            ' RecordAnimation is still True.
            If Not recorder.RecordStart(rec, False) Then
                recorder.RecordStop()
            End If

        Catch ex As Exception
            ' Any failure while setting up turns recording off, so SLD_AnimateTime_Change writes
            ' no movie frames.
            Me.RecordAnimation = False
        End Try
        Me.BTN_Play_Click(eventSender, eventArgs)

    End Sub
    Private Sub btn_Stop_Click(sender As System.Object, e As System.EventArgs) Handles btn_Stop.Click
        If EXE_Mode Then On Error Resume Next
        ' Stop cancels the run, rewinds the slider for output-file animation and resets LastStep.
        ' Pause then closes the file, shows data point values and re-enables Play, leaving a
        ' rewound, paused graph.
        Me.AnimationMode = AnimationModeEnum.AnimationModeStop
        Me.AnimationMode = AnimationModeEnum.AnimationModePause
    End Sub
    ''' <summary>
    ''' While playing, only Stop, Pause and the time/speed panel stay enabled. The user can reach
    ''' them through the DoEvents call in the TimerAnimation loop.
    ''' </summary>
    Public Sub AnimationStart()
        For Each ctrl As Control In Me.FRM_Animation.Controls
            ctrl.Enabled = False
        Next ctrl

        Me.btn_Stop.Enabled = True
        Me.BTN_Pause.Enabled = True
        Me.pnl_TimeSpeed.Enabled = True

    End Sub
    Public Sub AnimationStop()

        For Each ctrl As Control In Me.FRM_Animation.Controls
            ctrl.Enabled = True
        Next ctrl
    End Sub
    ''' <summary>
    ''' Changing the mode updates the controls and the file state, then raises AnimationStepped and
    ''' passes every mode except Play on to the overlay graphs. Overlays follow a playing graph
    ''' through slider sync in SLD_AnimateTime_Change instead.
    ''' </summary>
    Friend Property AnimationMode As AnimationModeEnum
        Get

            AnimationMode = mvarAnimationMode
        End Get
        Set(value As AnimationModeEnum)
            ' Setting the current mode again does nothing: no controls change and no event is
            ' raised. This is why Stop and Pause can each be assigned once in a row.
            If mvarAnimationMode = value Then Exit Property
            mvarAnimationMode = value
            ' A TimeFactor of zero or less would scale every displayed time to zero or flip its
            ' sign, so it falls back to 1.
            If TimeFactor <= 0 Then TimeFactor = 1
            Select Case mvarAnimationMode
                Case AnimationModeEnum.AnimationModeNotUsed
                    Me.FRM_Animation.Visible = False
                    Me.TimerAnimation = False
                    AnimationStop()
                Case AnimationModeEnum.AnimationModeInitialize
                    Me.FRM_Animation.Visible = False
                    Me.GRA_Data.BringToFront()
                    SetupSpeedSlider()
                    SetupTimeSlider()
                    TimeFactor = Convert_From_seconds(FORMGraph.AnimtaionTimeUnits)
                    SetupTimeSlider()
                    ' The file is opened with -1 only so the axis min/max scale can be read, and
                    ' it is closed straight away.
                    TransOutFile.OpenFile(False, -1, False, False) 'open file to get min and max values
                    GraphGrTransObj.SetupMaxMinScale(Me.GRA_Data, Me.PlotType)
                    TransOutFile.CloseFile(False)
                    Me.TimerAnimation = False
                    LastStep = 0
                    AnimationStop()
                Case AnimationModeEnum.AnimationModePlay
                    Me.BTN_PreviousStep.Enabled = False
                    Me.BTN_NextStep.Enabled = False
                    Me.sld_AnimateTime.Enabled = False

                    ' For output-file animation the file stays open for the whole run and is
                    ' closed again by Pause, Stop or Terminate.
                    If AnimationType = paramValEnum.paramValAnimateOutfile Then TransOutFile.OpenFile(False, -1, False, False)
                    FinishedAnimation = False
                    CancelAnimation = False
                    PauseAnimation = False
                    AnimationStart()
                    ' This assignment runs the playback loop synchronously. The AnimationStepped
                    ' event and overlay code below run only after the loop ends.
                    Me.TimerAnimation = True
                Case AnimationModeEnum.AnimationModePause
                    PauseAnimation = True
                    Me.TimerAnimation = False
                    If AnimationType = paramValEnum.paramValAnimateOutfile Then
                        Me.BTN_PreviousStep.Enabled = True
                        Me.sld_AnimateTime.Enabled = True
                    Else
                        Me.BTN_NextStep.Enabled = False
                        Me.sld_AnimateTime.Enabled = False
                    End If
                    Me.BTN_NextStep.Enabled = True
                    If AnimationType = paramValEnum.paramValAnimateOutfile Then
                        If Not TransOutFile Is Nothing Then TransOutFile.CloseFile(False)
                    End If
                    ShowDataPointData(True)
                    Me.BTN_Play.Enabled = True

                Case AnimationModeEnum.AnimationModeStop
                    Me.CancelAnimation = True
                    Me.TimerAnimation = False
                    Me.BTN_PreviousStep.Enabled = True
                    Me.BTN_NextStep.Enabled = True
                    Me.sld_AnimateTime.Enabled = True
                    If AnimationType = paramValEnum.paramValAnimateOutfile Then
                        Me.sld_AnimateTime.Value = Me.sld_AnimateTime.Minimum
                        If Not TransOutFile Is Nothing Then TransOutFile.CloseFile(False)
                    End If
                    LastStep = 0
                    AnimationStop()
                Case AnimationModeEnum.AnimationModeTerminate
                    If AnimationType = paramValEnum.paramValAnimateOutfile Then
                        If Not TransOutFile Is Nothing Then TransOutFile.CloseFile(False)
                    End If
                    Me.FRM_Animation.Visible = False
                    AnimationStop()
            End Select

            ' The comparison uses the Play member reached through the property, so only Play is
            ' held back from the overlays.
            RaiseEvent AnimationStepped(Me, value)
            If value <> AnimationMode.AnimationModePlay Then
                For Each overlay In GraphsToAnimate
                    overlay.AnimationMode = value
                Next
            End If
        End Set
    End Property

    ''' <summary>
    ''' Turning this on blocks inside the setter, stepping until Cancel, Pause or Finished is set.
    ''' Turning it off only records the value, and the loop sees the pause or cancel flags the mode
    ''' setter sets.
    ''' </summary>
    Friend Property TimerAnimation As Boolean
        Get

            TimerAnimation = mvarTimerAnimation
        End Get
        Set(value As Boolean)
            If mvarTimerAnimation = value Then Exit Property
            mvarTimerAnimation = value

            If mvarTimerAnimation Then
                Me.btn_Stop.Focus()
                ' DoEvents inside the loop lets Pause and Stop clicks run and set the flags that
                ' end it.
                Do While Not (Me.CancelAnimation Or Me.PauseAnimation Or Me.FinishedAnimation)
                    Call Me.StepAnimation()
                    RaiseEvent AnimationStepped(Me, AnimationMode)
                    ' DelaySpeed is -1 for slider positions 10 and above, so those positions add
                    ' no delay.
                    If DelaySpeed > 0 Then Call Delay(DelaySpeed)
                    System.Windows.Forms.Application.DoEvents()
                Loop
                ' A run that reached the end is rewound and left paused, the same as pressing
                ' Stop.
                If Me.FinishedAnimation Then
                    Me.AnimationMode = AnimationModeEnum.AnimationModeStop
                    Me.AnimationMode = AnimationModeEnum.AnimationModePause
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' The 0 to 20 range matches the cases handled in SLD_AnimateSpeed_Change and CalcSkipSteps.
    ''' </summary>
    Friend Sub SetupSpeedSlider()
        With Me.sld_AnimateSpeed
            .SmallChange = 2
            .Minimum = 0
            .Maximum = 20
        End With
    End Sub
    ''' <summary>
    ''' Each slider unit stands for freq file time steps, so the maximum is the step count divided
    ''' by the frequency. Example: 1000 steps with frequency 10 gives Maximum 100 and SmallChange 5.
    ''' </summary>
    Friend Sub SetupTimeSlider()
        With Me.sld_AnimateTime
            ' The Integer.MinValue sentinel shows that no key matched the current scenario. In
            ' that case 0 steps and frequency 1 are used, and Maximum falls back to 1.
            Dim timesteps As Integer = Integer.MinValue
            Dim freq As Single
            For Each scen In CType(AnimationGraph.GraphInstruction, AFTGraphFunctions.AFTGraphInstruction_Standard).TimeStepRangeByScenario.Keys
                If scen = ComponentData.ScenarioMgr.CurrentNumber Then
                    TransOutFile.OpenFile(False, scen, False, False)
                    If timesteps < TransOutFile.GetNumberOfTimeSteps Then
                        timesteps = TransOutFile.GetNumberOfTimeSteps
                        freq = TransOutFile.GetFrequencyForData
                    End If
                    TransOutFile.CloseFile(False)
                End If
            Next
            If timesteps = Integer.MinValue Then
                timesteps = 0
                freq = 1
            End If


            .SmallChange = CUInt(timesteps / 20 / freq)
            .Minimum = 0
            Dim maxValue As Integer = CommonNumbers.NearLong(timesteps / freq, False)
            If maxValue > 0 Then .Maximum = maxValue Else .Maximum = 1
            .Value = 0
        End With

    End Sub
    ''' <summary>
    ''' Walks the slider from LastStep to Maximum. Cancel resets LastStep to 0, and Pause keeps the
    ''' current index so a later run resumes from it.
    ''' </summary>
    Private Sub RunAnimation()
        Dim i As Integer
        With sld_AnimateTime
            For i = LastStep To .Maximum
                If i < .Maximum Then .Value = i
                If DelaySpeed > 0 Then
                    Call Delay(DelaySpeed)
                Else
                    System.Windows.Forms.Application.DoEvents()
                End If

                If CancelAnimation Then
                    LastStep = 0
                    Exit Sub
                ElseIf PauseAnimation Then
                    LastStep = i
                    Exit Sub

                End If
            Next i
        End With
        ' Only a run that was neither cancelled nor paused is rewound and left paused.
        If CancelAnimation = False And PauseAnimation = False Then
            Me.AnimationMode = AnimationModeEnum.AnimationModeStop
            Me.AnimationMode = AnimationModeEnum.AnimationModePause
        End If

    End Sub
    ''' <summary>
    ''' Moves the slider by one unit in solver animation, or by SkipSteps + 1 otherwise. A forward
    ''' move past Maximum during Play sets FinishedAnimation and ends the TimerAnimation loop.
    ''' Example: value 98, Maximum 100, step 5 gives 103, so the run finishes and the slider stays
    ''' at 98.
    ''' </summary>
    Friend Sub StepAnimation(Optional ByRef Forward As Boolean = True)
        With sld_AnimateTime
            Dim stepnum As Integer 'overload this variable with steps and period
            If Me.AnimationType = paramValEnum.paramValAnimateSolver Then
                stepnum = 1
            Else
                stepnum = Me.SkipSteps + 1
            End If
            'Now the speed doesn't change with Frequenc smaller values run at slower speed
            Dim newval As Integer
            If Forward Then
                newval = .Value + stepnum
            Else
                newval = .Value - stepnum
            End If

            ' A backward move below Minimum, or a forward move past Maximum outside Play, is
            ' ignored.
            If newval <= .Maximum And newval >= .Minimum Then
                .Value = newval
                LastStep = newval
            ElseIf newval > .Maximum And AnimationMode = AnimationMode.AnimationModePlay Then
                FinishedAnimation = True
                LastStep = 0
            End If

        End With
    End Sub
    ''' <summary>
    ''' Slow positions 0 to 9 shorten the delay between steps, and faster positions use no delay.
    ''' Speed above 10 comes from skipping steps, which is recalculated each time the slider moves.
    ''' </summary>
    Friend Sub SLD_AnimateSpeed_Change(eventSender As System.Object, eventArgs As System.EventArgs) Handles sld_AnimateSpeed.ValueChanged
        If EXE_Mode Then On Error Resume Next
        Dim sld = CType(eventSender, AFTTrackBar)
        Select Case sld.Value
            Case 0
                DelaySpeed = 3.0
            Case 1
                DelaySpeed = 2.0
            Case 2
                DelaySpeed = 1
            Case 3
                DelaySpeed = 0.4
            Case 4
                DelaySpeed = 0.1
            Case 5
                DelaySpeed = 0.04
            Case 6
                DelaySpeed = 0.02
            Case 7
                DelaySpeed = 0.01
            Case 8
                DelaySpeed = 0.005
            Case 9
                DelaySpeed = 0.002
            Case Else
                DelaySpeed = -1
        End Select
        SkipSteps = CalcSkipSteps()


    End Sub
    ''' <summary>
    ''' With num fixed at 1 the result equals nSteps. Example: position 15 skips 19 slider units, so
    ''' StepAnimation moves 20 per step. Positions 0 to 10 skip nothing.
    ''' </summary>
    Private Function CalcSkipSteps() As Integer
        Dim num As Integer = 1
        Dim nSteps As Integer
        Select Case sld_AnimateSpeed.Value
            Case 0 To 10
                nSteps = 0
            Case 11
                nSteps = 1
            Case 12
                nSteps = 2
            Case 13
                nSteps = 4
            Case 14
                nSteps = 9
            Case 15
                nSteps = 19
            Case 16
                nSteps = 39
            Case 17
                nSteps = 99
            Case 18
                nSteps = 199
            Case 19
                nSteps = 399
            Case 20
                nSteps = 999
        End Select
        Return num * (nSteps + 1) - 1
    End Function

    ''' <summary>
    ''' When this list holds more than one scenario, SLD_AnimateTime_Change reopens the output file
    ''' for each one.
    ''' </summary>
    Friend Property ScenarioIDXsExisting As List(Of Integer)
    Friend Property SeriesScenarioIDX As Dictionary(Of Integer, Integer)
    ''' <summary>
    ''' Turns the slider position into a time step and a displayed time, then either replots series
    ''' cached for that step or builds them for each scenario and plots. Either way, overlay sliders
    ''' are moved to the same position.
    ''' </summary>
    Friend Sub SLD_AnimateTime_Change(eventSender As System.Object, eventArgs As System.EventArgs) Handles sld_AnimateTime.ValueChanged
        If GraphAxisY.VisualRange.MinValue = 0 Then
            GraphAxisY.WholeRange.MinValue = 0
        End If
        Dim loopnum = 0

        If EXE_Mode Then On Error Resume Next
        With Me.sld_AnimateTime
            ' Example: slider value 5 with Frequency 10 gives time step 50. With a 0.01 s step and
            ' a 0 s start that is 0.5 s, which TimeFactor then converts to display units.
            Me.CurrentStep = .Value * ComponentData.TransientControl.Frequency
        End With
        Dim intTimeStep As Integer
        Dim sngTimeGUI As Single
        sngTimeGUI = CurrentStep * ComponentData.TransientControl.TimeStepSeconds + ComponentData.TransientControl.StartTimeSeconds
        ' The last step is set to the exact stop time so accumulated step arithmetic cannot show a
        ' slightly different final time.
        If CurrentStep = ComponentData.TransientControl.TotalTimeSteps Then
            sngTimeGUI = ComponentData.TransientControl.StopTimeSeconds
        End If
        CurrentTime = sngTimeGUI * TimeFactor
        If Math.Abs(CurrentTime) < 0.001 Then
            If CurrentTime = 0 Then
                LBL_Time.Text = Format(CurrentTime, "0.0000") 'avoid numbers like 0.00E+00 which is daunting to users
            Else
                LBL_Time.Text = Format(CurrentTime, "0.00000E+00") 'shows number in time vs. putting 0.0000 in time, if reverse transients used
            End If
        Else
            LBL_Time.Text = Format(CurrentTime, "0.0000")
        End If
        LBL_TimeStep.Text = CommonStrings.ToSTR(CurrentStep)
        Me.UpdateTime()
        ' SeriesByTimestep caches series per time step. A cached step is replotted and the method
        ' returns; otherwise an empty list is added here for the loop below to fill. During
        ' Initialize no entry is added, and none of the Select branches runs for that mode.
        If Not AnimationGraph.SeriesByTimestep.ContainsKey(CurrentStep) Then
            If Not AnimationMode = AnimationModeEnum.AnimationModeInitialize Then
                AnimationGraph.SeriesByTimestep.Add(CurrentStep, New List(Of AFTGraphFunctions.AFTSeries))
            End If
        Else
            AnimationGraph.Plot(Me, CurrentStep, True)

            For Each overlay In GraphsToAnimate
                If overlay.sld_AnimateTime.Value <> Me.sld_AnimateTime.Value Then
                    overlay.sld_AnimateTime.Value = Me.sld_AnimateTime.Value
                End If
            Next
            If Me.AnimationMode = AnimationModeEnum.AnimationModeStop And Me.RecordAnimation Then
                Me.WriteMovie()
            End If
            Exit Sub
        End If
        TransOutFile.OpenFile(False, ComponentData.ScenarioMgr.CurrentNumber, False, False)
        For Each scen In Me.ScenarioIDXsExisting
            Dim Numsteps As Integer
            If Me.AnimationType = paramValEnum.paramValAnimateOutfile Then

                If Me.ScenarioIDXsExisting.Count > 1 Then
                    TransOutFile.CloseFile(False)
                    TransOutFile.OpenFile(False, scen, False, False)
                End If
                Dim Start As Single = TransOutFile.GetStartTimeSecondsForData()
                Dim Stop2 As Single = TransOutFile.GetStopTimeSecondsForData()
                Numsteps = TransOutFile.GetNumberOfTimeSteps()

                ' Times outside this scenario's data range are marked -999 rather than matched to
                ' the nearest stored step.
                If sngTimeGUI >= Start And sngTimeGUI <= Stop2 Then
                    intTimeStep = TransOutFile.GetNearestTimeStepInFile(sngTimeGUI)
                Else
                    intTimeStep = -999
                End If
                If Me.ScenarioIDXsExisting.Count > 1 Then TransOutFile.CloseFile(False)

            Else
                intTimeStep = CurrentStep
                Numsteps = ComponentData.TransientControl.TotalTimeSteps
            End If
            Select Case AnimationMode
                Case AnimationModeEnum.AnimationModePlay, AnimationModeEnum.AnimationModePause

                    ' Series are built only for Profile plots while the step lies within the
                    ' scenario's step count.
                    If intTimeStep >= 0 And intTimeStep <= Numsteps Then
                        If Me.PlotType = CodeBase.GlobalDeclarations.GraphTypeEnum.Profile Then
                            AnimationGraph?.SeriesByTimestep(CurrentStep).AddRange(AFTGraphFunctions.BuildProfileSeriesForScenarioAtTimeStep(AnimationGraph, scen, intTimeStep, Me.ScenarioIDXsExisting.Count > 1))
                        End If
                    ElseIf intTimeStep = -999 Then ' case of averaging and we are after the start time
                        AnimationGraph?.SeriesByTimestep(CurrentStep).AddRange(AFTGraphFunctions.BuildProfileSeriesForScenarioAtTimeStep(AnimationGraph, scen, intTimeStep, Me.ScenarioIDXsExisting.Count > 1))
                    End If
                    If Me.docGraphTiler.ControllerGraphAnimationMode = AnimationModeEnum.AnimationModePause Then
                        ShowDataPointData(True)
                    End If
                Case AnimationModeEnum.AnimationModeStop

                    ' When stopped, the file is opened for this step only. A frame is written to
                    ' the movie if recording is on.
                    If CurrentStep >= 0 And CurrentStep <= ComponentData.TransientControl.TotalTimeSteps Then
                        TransOutFile.OpenFile(False, -1, False, False)
                        If Me.PlotType = CodeBase.GlobalDeclarations.GraphTypeEnum.Profile Then
                            AnimationGraph?.SeriesByTimestep(CurrentStep).AddRange(AFTGraphFunctions.BuildProfileSeriesForScenarioAtTimeStep(AnimationGraph, scen, intTimeStep, Me.ScenarioIDXsExisting.Count > 1))
                        End If
                        TransOutFile.CloseFile(False) ' do this to get the profile
                        If Me.RecordAnimation Then Me.WriteMovie()
                        ShowDataPointData(True)
                    End If
            End Select
            For Each overlay In GraphsToAnimate
                If overlay.sld_AnimateTime.Value <> Me.sld_AnimateTime.Value Then
                    overlay.sld_AnimateTime.Value = Me.sld_AnimateTime.Value
                End If
            Next
            loopnum += 1
        Next
        ' Plot is given False here after building, while the cached path passes True.
        TransOutFile.CloseFile(False)
        If Not Me.AnimationMode = AnimationModeEnum.AnimationModeInitialize Then
            AnimationGraph.Plot(Me, Me.CurrentStep, False)
        End If

    End Sub

    Friend Property ShowTime As Boolean
    Friend Property ShowTimeValue As Double
    Friend Property ShowCrosshairOther As Boolean
    Friend Property ShowCrosshairOtherValue As Double

    ''' <summary>
    ''' Reads the unit name from the X axis Tag with its first and last characters removed. If that
    ''' unit belongs to the "Time Units" family, the given seconds are converted into it for the
    ''' time marker. A missing Tag or a string shorter than two characters throws, and the catch
    ''' hides the marker.
    ''' </summary>
    Public Sub AddTimeLabel(seconds As Double)
        Try
            Dim sval = Me.GraphAxisX.Tag.ToString()
            sval = sval.Substring(1, sval.Length - 2)

            Dim i = GetUnitFamilyIndexFromUnitName(sval)
            If GetUnitFamilyName(i) = "Time Units" Then
                Me.ShowTimeValue = Convert_From_seconds(sval) * seconds
                Me.ShowTime = True
            Else
                Me.ShowTimeValue = 0
                Me.ShowTime = False
            End If
        Catch ex As Exception
            Me.ShowTime = False
        End Try


    End Sub
End Class
