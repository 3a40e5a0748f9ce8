''' <summary>
''' Estimates how long a run of TotalOperations will still take, using the rate seen over a recent
''' sliding time window. The caller starts the stopwatches with RestartTimers or ResumeTimers, then
''' reports the cumulative operation count through Update or the throttled PeriodicUpdate. Each
''' report appends a time and count pair to two parallel lists seeded with (0, 0). Rate, remaining
''' and total estimates are recomputed on each update and read back through the properties. Pausing
''' stops both stopwatches, so paused time is not counted.
''' </summary>
Public Class TimeRemainingEstimator

    Dim Timer_SinceStart As New Stopwatch

    Dim Timer_SinceLastUpdate As New Stopwatch

    Dim TotalOperations As Integer
    Dim UpdatedPeriodSeconds As Double
    Dim SecondsInSlidingWindow As Double
    Dim InitialEstimateMadeAtTimeSeconds As Double

    ''' <summary>
    ''' Parallel lists: Times(k) is the elapsed seconds at which Operations(k) was reported.
    ''' </summary>
    Dim Times As New List(Of Double)
    Dim Operations As New List(Of Integer)

    ''' <summary>
    ''' Rate captured when the estimate first became ready; 0 until then.
    ''' </summary>
    Dim InitialRate As Double

    Friend ReadOnly Property LastUpdateTime As Double
        Get
            Return _LastUpdateTime
        End Get
    End Property
    Dim _LastUpdateTime As Double

    Friend ReadOnly Property CurrentRateOpsPerSecond As Double
        Get
            Return _CurrentRateOpsPerSecond
        End Get
    End Property
    Dim _CurrentRateOpsPerSecond As Double

    Friend ReadOnly Property ElapsedSeconds As Double
        Get
            Return Timer_SinceStart.Elapsed.TotalSeconds
        End Get
    End Property
    Friend ReadOnly Property EstimatedRemainingSeconds As Double
        Get
            Return _EstimatedRemainingSeconds
        End Get
    End Property
    Dim _EstimatedRemainingSeconds As Double
    Friend ReadOnly Property EstimatedTotalSeconds As Double
        Get
            Return _EstimatedTotalSeconds
        End Get
    End Property
    Dim _EstimatedTotalSeconds As Double

    Friend ReadOnly Property EstimatedTimeRemainingFormatted As String
        Get
            ' Shows Calculating... until the estimate is ready. A zero rate makes the estimate
            ' infinite, which is shown as the infinity string instead of a formatted time.
            If EstimateIsReady = False Then
                Return "Calculating..."
            Else
                If Double.IsInfinity(EstimatedRemainingSeconds) = False Then
                    Return TimeDisplay(EstimatedRemainingSeconds, False, False, 1, -1)
                Else
                    Return Single.PositiveInfinity.ToString
                End If
            End If
        End Get
    End Property
    Dim _EstimateIsReady As Boolean
    Friend ReadOnly Property EstimateIsReady As Boolean
        Get
            Return _EstimateIsReady
        End Get
    End Property


    Friend ReadOnly Property CurrentOverInitialRate As Double
        Get
            ' Meaningful only once EstimateIsReady is True, since InitialRate is 0 before then.
            Return Me.CurrentRateOpsPerSecond / Me.InitialRate
        End Get
    End Property

    Friend Sub New(ByVal TotalOperations As Integer, ByVal UpdatePeriodSeconds As Double, ByVal SecondsInSlidingWindow As Double, ByVal InitialEstimateMadeAtTimeSeconds As Double)
        MyBase.New()
        Times.Add(0)
        Operations.Add(0)
        If UpdatePeriodSeconds <= 0 Then Throw New ArgumentException("Update Period cannot be zero or negative")
        If SecondsInSlidingWindow < UpdatePeriodSeconds Then Throw New ArgumentException("Sliding window cannot be smaller than update period")
        If InitialEstimateMadeAtTimeSeconds < 0 Then Throw New ArgumentException("Initial estimate time cannot be negative")
        Me.TotalOperations = TotalOperations
        Me.UpdatedPeriodSeconds = UpdatePeriodSeconds
        Me.SecondsInSlidingWindow = SecondsInSlidingWindow
        Me.InitialEstimateMadeAtTimeSeconds = InitialEstimateMadeAtTimeSeconds
    End Sub

    Friend Function PeriodicUpdate(ByVal OperationsCompleted As Integer) As Boolean
        ' Needs strictly more than one period since the last Update, which restarts this
        ' stopwatch, so it returns True at most once per period while running.
        Dim IsTimeToUpdate As Boolean = Timer_SinceLastUpdate.Elapsed.TotalSeconds > UpdatedPeriodSeconds
        If IsTimeToUpdate Then Call Update(OperationsCompleted)
        Return IsTimeToUpdate
    End Function

    Friend Sub Update(ByVal CurrentOperationCount As Integer)
        ' Counts are cumulative, so a count lower than the last one reported throws.
        If CurrentOperationCount < Operations.Last Then Throw New ArgumentException
        Timer_SinceLastUpdate.Restart()
        _LastUpdateTime = ElapsedSeconds
        Times.Add(LastUpdateTime)
        Operations.Add(CurrentOperationCount)
        ' Drops the oldest pair while the second-oldest is still older than the window, so the
        ' first kept pair is the last one at or before the window edge. The newest pair is never
        ' removed. With a 10 s window and samples at 0, 4, 8, 12 and 16 s, only 0 is dropped and
        ' the rate spans 4 to 16 s.
        While (LastUpdateTime - Times(1) > SecondsInSlidingWindow)   'remove all data outside of sliding time window, that's starting by a pair older than sliding window size
            Times.RemoveAt(0)
            Operations.RemoveAt(0)
        End While
        _CurrentRateOpsPerSecond = (CurrentOperationCount - Operations.First) / (LastUpdateTime - Times.First)
        ' When operations remain but none were completed inside the window, the rate is 0 and this
        ' Double division yields infinity instead of throwing.
        _EstimatedRemainingSeconds = (TotalOperations - CurrentOperationCount) / _CurrentRateOpsPerSecond

        _EstimatedTotalSeconds = Timer_SinceStart.Elapsed.TotalSeconds + EstimatedRemainingSeconds

        ' The first update after InitialEstimateMadeAtTimeSeconds marks the estimate ready and
        ' fixes InitialRate; later updates never change either.
        If (_EstimateIsReady = False) AndAlso (ElapsedSeconds > InitialEstimateMadeAtTimeSeconds) Then
            _EstimateIsReady = True
            InitialRate = _CurrentRateOpsPerSecond
        End If

    End Sub

    ''' <summary>
    ''' Restart resets elapsed time to zero, whereas ResumeTimers continues from the paused value.
    ''' </summary>
    Friend Sub RestartTimers()
        Timer_SinceStart.Restart()
        Timer_SinceLastUpdate.Restart()
    End Sub

    Friend Sub ResumeTimers()
        Timer_SinceStart.Start()
        Timer_SinceLastUpdate.Start()
    End Sub

    Friend Sub PauseTimers()
        Timer_SinceStart.Stop()
        Timer_SinceLastUpdate.Stop()
    End Sub

End Class
