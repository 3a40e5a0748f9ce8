''' <summary>
''' Drives the progress window for a parametric study. When the form loads it starts two stopwatches
''' and a timer, then passes itself and a new AFTAPIService to ParametricStudyManager.RunForm, with
''' BatchMode set to True for the length of that call. The runner reports back through the public
''' methods: run counts, log text, per-run stopwatch restarts, the result path, and Complete when it
''' finishes. Each timer tick turns runs completed divided by runs required into the progress bar
''' and feeds the time-remaining estimator that SetRunsRequired creates. Cancel stops both clocks
''' and asks the API to cancel the current run.
''' </summary>
Public Class ParametricProgress_Form

    ''' <summary>
    ''' Times the whole study, while _currentTime is restarted for each run through
    ''' RestartCurrentRunStopwatch. Complete and the Cancel button both stop the two stopwatches.
    ''' </summary>
    Private ReadOnly _overallTime As New Stopwatch()
    Private ReadOnly _currentTime As New Stopwatch()
    Private _timeRemainingEstimator As TimeRemainingEstimator
    Private _runsRequired As Integer
    Private _runsCompleted As Integer
    Private _progressFraction As Single

    Private _resultFilePath As String
    Private _localAPI As AFTAPI.AFTAPIService
    Private _cancelled As Boolean

    Public Property Cancelled As Boolean
        Get
            Return _cancelled
        End Get
        Private Set(value As Boolean)
            _cancelled = value
        End Set
    End Property

    Friend Sub New()
        InitializeComponent()
        Me.Icon = My.Forms.MDI_Form.Icon
    End Sub

    Private Sub OnFirstShow() _
        Handles Me.Load

        ' RunForm is called synchronously inside this Load handler. The UI only stays responsive
        ' through the DoEvents calls in AppendToLog and TimerTick.
        _overallTime.Restart()
        _currentTime.Restart()
        TIM_Timer.Start()

        BTN_Close.Enabled = False
        BTN_OpenResults.Enabled = False

        ' turn off word wrap for the log
        RTB_Log.WordWrap = False

        ' start Parametric study loop
        _localAPI = New AFTAPI.AFTAPIService

        BatchMode = True
        ComponentData.SolutionUtilitiesData.ParametricStudyManager.RunForm(Me, _localAPI)
        BatchMode = False

    End Sub

    '----- Overall progress -----

    Public Sub SetRunsRequired(ByVal runsRequired As Integer)
        ' Sets up the estimator that TimerTick and SetEstimatedTimeRemainingText read. Restarting
        ' its timers here makes the estimate begin when the run count is known.
        Me._timeRemainingEstimator = New TimeRemainingEstimator(runsRequired, 1, 60, 10)
        Me._timeRemainingEstimator.RestartTimers()
        Me._runsRequired = runsRequired
        Me.LBL_RunsRequired.Text = $"Runs Required: {runsRequired}"
    End Sub

    Public Sub SetRunsCompleted(ByVal runsCompleted As Integer)
        Me._runsCompleted = runsCompleted
        Me.LBL_RunsCompleted.Text = $"Runs Completed: {runsCompleted}"
    End Sub

    Public Sub UpdateProgress(ByVal fraction As Single)
        Me._progressFraction = fraction
        ' Only values above 1 are clamped. For example, 0.456 gives a bar value of CInt(45.6) = 46
        ' and a label of "46%".
        If Me._progressFraction > 1 Then Me._progressFraction = CSng(1)
        Me.PRG_OverallProgress.Value = CInt(Me._progressFraction * 100)
        Me.LBL_PercentDone.Text = (Math.Round(Me._progressFraction * 100)).ToString + "%"
    End Sub

    Private Sub SetTotalElapsedTimeText(ByVal elapsedTime As TimeSpan)
        Me.LBL_TimeElapsed.Text = $"Total Elapsed Time: {TimeDisplay(elapsedTime.TotalSeconds, False, False, 1, -1)}"
    End Sub

    Private Sub SetEstimatedTimeRemainingText(Optional ByVal setZero As Boolean = False)
        ' After a cancel, the label keeps whatever value it last showed.
        If Me._cancelled Then Return
        Me.LBL_EstimatedTimeRemaining.Text = "Estimated Time Remaining: " & If(setZero, "0", Me._timeRemainingEstimator.EstimatedTimeRemainingFormatted)
    End Sub

    '----- Per-run progress -----

    Private Sub SetCurrentRunElapsedTimeText(ByVal currentElapsed As TimeSpan)
        Me.LBL_CurrentRunElapsedTime.Text = $"Current Run Elapsed Time: {TimeDisplay(currentElapsed.TotalSeconds, False, False, 1, -1)}"
    End Sub

    Public Property Log As Generic.List(Of String)

    Public Sub SetRunTimeLimitText(ByVal runTimeLimit As Single, ByVal runTimeLimitUnits As String)
        ' Multiplies the limit by the factor Convert_To_seconds returns for the unit string, so
        ' TimeDisplay always receives seconds.
        runTimeLimit *= Convert_To_seconds(runTimeLimitUnits)
        Me.LBL_RunTimeLimit.Text = $"Individual Run Time Limit: {TimeDisplay(runTimeLimit, False, False, 1, -1)}"
    End Sub

    '----- Log -----

    Private Sub AppendToLog(ByVal text As String, Optional ByVal color As Color = Nothing, Optional ByVal newLine As Boolean = False, Optional ByVal suppressInternalLogWrite As Boolean = False)

        ' write to internal log, if exists
        If Not IsNothing(Me.Log) AndAlso Not suppressInternalLogWrite Then Me.Log.Add(text)

        ' display text in color
        If color <> Nothing Then
            ' Puts an empty selection at the end of the text so that the colour set next applies
            ' to the text appended after it.
            RTB_Log.SelectionStart = RTB_Log.TextLength
            RTB_Log.SelectionLength = 0
            RTB_Log.SelectionColor = color
        End If

        ' A newline is added only when the box already has lines, so the log never starts with a
        ' blank line. The colour is set again after the newline is appended.
        If newLine AndAlso Me.RTB_Log.Lines.Length <> 0 Then
            RTB_Log.AppendText(vbNewLine)
            RTB_Log.SelectionColor = color
        End If
        RTB_Log.AppendText(text)
        ' Restores the default colour so later uncoloured text is not tinted.
        If color <> Nothing Then
            RTB_Log.SelectionColor = RTB_Log.ForeColor
        End If

        RTB_Log.ScrollToCaret()
        ' Pumps pending messages, because the study runs on the UI thread.
        Application.DoEvents()

    End Sub

    Public Sub AppendLineToLog(ByVal text As String, Optional ByVal color As Color = Nothing, Optional ByVal suppressInternalLogWrite As Boolean = False)

        AppendToLog(text, color, True, suppressInternalLogWrite)

    End Sub

    ''' <summary>
    ''' When True, the next OverwriteLogLine call starts a fresh line. That call then resets the
    ''' flag, so the calls after it replace that line in place.
    ''' </summary>
    Public Property StartOverwrite As Boolean
    Public Sub OverwriteLogLine(ByVal text As String, Optional ByVal color As Color = Nothing)
        'delete the last line and reset
        'make this true once to move to the next line and then start overriting
        If StartOverwrite Then
            Me.AppendLineToLog(text, color, True)
        Else
            If RTB_Log.Lines.Length > 0 Then
                Dim lastLineNumber As Integer = Me.RTB_Log.Lines.Length - 1
                ' Selects the text of the last line only, without its line break. Read-only mode
                ' is lifted briefly so the selection can be deleted.
                Me.RTB_Log.Select(Me.RTB_Log.GetFirstCharIndexFromLine(lastLineNumber), Me.RTB_Log.Lines(lastLineNumber).Length)
                Me.RTB_Log.ReadOnly = False
                Me.RTB_Log.SelectedText = String.Empty
                Me.RTB_Log.ReadOnly = True
            End If
            ' Appended without a newline, so the new text takes the place of the deleted line.
            Me.AppendToLog(text, color, False, True)
        End If
        StartOverwrite = False
    End Sub

    Public Sub RestartCurrentRunStopwatch()
        Me._currentTime.Restart()
    End Sub

    Private Sub TIM_Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles TIM_Timer.Tick

        TimerTick()

    End Sub

    Public Sub Complete()
        UpdateProgress(1)
        Me._currentTime.Stop()
        Me._overallTime.Stop()
        BTN_Cancel.Enabled = False
        BTN_Close.Enabled = True
        BTN_OpenResults.Enabled = True
        SetEstimatedTimeRemainingText(True)
    End Sub

    Private Sub TimerTick()
        Me.SetTotalElapsedTimeText(Me._overallTime.Elapsed)
        Me.SetCurrentRunElapsedTimeText(Me._currentTime.Elapsed)
        ' VB's / operator returns a Double here. For example, 3 of 8 runs gives 0.375, which shows
        ' as 38%.
        Me.UpdateProgress(CSng(Me._runsCompleted / Me._runsRequired))
        ' Stops feeding the estimator once the study is cancelled or reaches 100%.
        If Not Me._cancelled AndAlso Me._progressFraction < 1 Then Me._timeRemainingEstimator.PeriodicUpdate(Me._runsCompleted)
        ' Shows 0 remaining once progress reaches 1.
        Me.SetEstimatedTimeRemainingText(Me._progressFraction = 1)
        System.Windows.Forms.Application.DoEvents()
    End Sub

    '----- Canceling -----

    Private Sub BTN_Cancel_Click(sender As Object, e As EventArgs) _
        Handles BTN_Cancel.Click

        BTN_Cancel.Enabled = False
        ' Setting this flag freezes the estimate label and stops estimator updates on later ticks.
        Me._cancelled = True
        Me._currentTime.Stop()
        Me._overallTime.Stop()

        AppendLineToLog("Cancelling run...", Color.Red, False)
        ' Close is enabled after a cancel, but Open Results is not.
        Me._localAPI.AFTAPICancelRun()
        BTN_Close.Enabled = True
    End Sub

    '----- Closing -----

    Private Sub BTN_Close_Click(sender As Object, e As EventArgs) _
        Handles BTN_Close.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The runner supplies this path, and the Open Results button reads it.
    ''' </summary>
    Public Sub SetFilePath(ByVal path As String)
        Me._resultFilePath = path
    End Sub

    Private Sub BTN_OpenResults_Click(sender As Object, e As EventArgs) _
        Handles BTN_OpenResults.Click

        ' The viewer is launched only when the path is set and the file exists. The path is
        ' wrapped in quotes so that spaces in it stay within a single argument.
        If String.IsNullOrWhiteSpace(Me._resultFilePath) Then Return
        If Not IO.File.Exists(Me._resultFilePath) Then Return
        Process.Start(CommonFiles.BuildFilePath("ParametricDataViewer.exe", 1, 0), $"""{Me._resultFilePath}""")
    End Sub


End Class
