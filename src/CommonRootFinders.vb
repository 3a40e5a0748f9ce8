Partial Module CommonRootFinders

    Friend Sub RunRootFinderTester(ByVal RootFinderType As System.Type, ByVal Cycles As Integer, ByVal DebugLevel As RootFinderDebugEnum)
        Dim Tester As New RootFinderTester

        ' Any debug level forces a single cycle.
        If DebugLevel <> RootFinderDebugEnum.None Then Cycles = 1

        Tester.DebugLevel = DebugLevel
        Tester.SetCycles(Cycles)
        Tester.SetRootFinderType(RootFinderType)

        Tester.RunTests()
        Tester.PrintResults()
    End Sub

    Friend Sub ExampleRootFinderImplementation()

        'This code snippet shows how to implement a root finder class - Brent in this case.
        'Use this code as a starting point when implementing any of the root finders.

        'Cast and run the root finder is a loop.
        'Until iteration is complete do the following:
        '   Use GetNextEvaluation to get the next variable to evaluate.  The root finder will ensure that the variable is within the defined bounds and that is has not already been evaluated recently.
        '   Evaluate the next variable and add the values to the root finder using AddEvaluation
        '   If you get a trap add the trapped variable to the 'Failed Evaluations' collection using AddErroredEvaluation
        'After iteration is complete
        '   Check for errors
        '   Access the root as needed


        'New up the root finder.
        Dim FuncAndDerivLimit As Double = 3.0#
        Dim CriticalTemp As Double = 0.1
        Dim Excess As Double = 1.0
        Dim Deriv As Double = 0.0 'derivative of cost
        Dim Fidelity As Double = 10.0
        Dim MaximumIterations As Integer = 1000
        Dim Tolerance As Double = 0.000001
        Dim ExitOnNoProgress As Boolean = False
        Dim BoundBackoff As Integer = 5
        Dim BracketSearchOffset As Double = 0

        Dim RootFinder As New Brent(FuncAndDerivLimit, CriticalTemp, Excess, Deriv, Fidelity, MaximumIterations, Tolerance, ExitOnNoProgress, BoundBackoff, BracketSearchOffset)
        Dim ErrorObj As Double
        Dim IterationError As RootFinderErrorEnum
        Dim RealTemp As Double
        'Loop the root finder until finished.
        Do
            'Get the next evaluation.
            RealTemp = RootFinder.GetNextEvaluation(False)

            ' A thrown objective is recorded through AddErroredEvaluation instead of
            ' AddEvaluation, so the loop keeps going.
            Try
                'Calculate the error objective for the evaluation variable.
                ErrorObj = 2 * RealTemp ^ 3 - 12 * RealTemp ^ 2 + RealTemp - 5

                'Add the results of the error objective to the root finder.
                RootFinder.AddEvaluation(RealTemp, ErrorObj)

                'If an error is trapped record it in the root finder.
            Catch ex As Exception
                RootFinder.AddErroredEvaluation(RealTemp)
            End Try

            'Run through the entire loop until the root finder maintains that it is done.
        Loop Until RootFinder.IterationComplete(IterationError)

        'After the root finder is done, check for errors.
        If IterationError <> RootFinderErrorEnum.None Then
            Debug.Print("Root was not found!")
        End If

        'Pick up the root.
        Debug.Print("Root is " & RealTemp)

    End Sub

    Friend MustInherit Partial Class RootFinderBaseClass

        Private ReadOnly _EvalutationQueue As Queue(Of Double)
        Private ReadOnly _MaximumIterations As Integer
        ''' <summary>
        ''' This is the spacing of doubles at 1.0 (2^-52).
        ''' </summary>
        Private ReadOnly _MachineEpsilon As Double = System.Math.Pow(2, -52)
        Private ReadOnly _NoProgressIterationCount As Integer

#Region "Variables"

        Private _Error As RootFinderErrorEnum
        Private _SmallestObjVariable As Double
        Private _SmallestObjective As Double
        ''' <summary>
        ''' Counts consecutive evaluations that showed no progress.
        ''' </summary>
        Private _NoProgressCounter As Integer

#End Region

#Region "Properties"

        Protected Property BoundLow As Double
        Protected Property BoundHigh As Double
        Protected Property Evaluations As List(Of Double())
        Protected Property AbsoluteTolerance As Double
        Protected Property State As RootFinderStateEnum
        Protected Property BracketSearchState As BracketSearchStateEnum
        Protected Property CurrentSearchZone As CurrentSearchZoneEnum
        Protected Property DivisionCount As Integer
        Protected Property DivisionWidth As Double
        Protected Property DivisionCurrentCount As Integer
        Protected Property GuessOffsetAbsolute As Double
        Protected Property GuessOffsetRelative As Double
        Protected Property InitialGuess As Double
        Protected Property BoundBackoff As Double
        Protected Property IsNarrowerZonePartial As Boolean ' denotes if the narrowest bounded is partial if false it is the smallest guess zone
        Protected Property DebugLevel As RootFinderDebugEnum
        Friend Property IterationCount As Integer

#End Region

#Region "Bracket Indexes"

        Protected Property BracketLow_Index As Integer
        Protected Property BracketHigh_Index As Integer
        Protected Property BracketMid_Index As Integer
        Protected Property BracketValid_Index As Integer
        Protected Property CheckingMidBracket As Boolean
#End Region

        Protected Sub New(ByVal MaximumIterations As Integer, ByVal Tolerance As Double, Optional ByVal Bound1 As Double = Double.NaN, Optional ByVal Bound2 As Double = Double.NaN, Optional ByVal NoProgressIterations As Integer = 30, Optional ByVal DivisionCount As Integer = 5, Optional ByVal BoundBackoff As Double = 0)

            Dim I As Integer

            Me.IterationCount = 0
            Me._MaximumIterations = MaximumIterations
            Me.Evaluations = New List(Of Double())
            Me.State = RootFinderStateEnum.Initialized
            Me.DebugLevel = RootFinderDebugEnum.None
            Me._EvalutationQueue = New Queue(Of Double)
            Me.AbsoluteTolerance = Tolerance
            Me.IterationError = RootFinderErrorEnum.None
            Me.CheckingMidBracket = False
            Me._NoProgressIterationCount = NoProgressIterations
            Me.BracketSearchState = BracketSearchStateEnum.InitialCheck
            Me.CurrentSearchZone = CurrentSearchZoneEnum.Guess
            Me.DivisionCount = DivisionCount
            Me.BoundBackoff = BoundBackoff
            Me.IsNarrowerZonePartial = False ' set to true if this bounded search zone is partial

            'try to maintain low first, high second.  this helps coveraging in certain spots.
            If Not Double.IsNaN(Bound1) Then I += 1
            If Not Double.IsNaN(Bound2) Then I += 1

            Select Case I
                Case 0
                Case 1
                    If Double.IsNaN(Bound1) Then
                        Me.BoundLow = Bound2
                    Else
                        Me.BoundLow = Bound1
                    End If
                Case 2
                    ' The bounds are stored in order whatever the argument order. Bound1 = 10 and
                    ' Bound2 = 2 give low 2 and high 10.
                    If Bound1 > Bound2 Then
                        Me.BoundHigh = Bound1
                        Me.BoundLow = Bound2
                    Else
                        Me.BoundHigh = Bound2
                        Me.BoundLow = Bound1
                    End If
            End Select
        End Sub

#Region "Calculations"

        ''' <summary>
        ''' Runs once per recorded evaluation. Convergence is tested before anything else, so a
        ''' Finished state skips the Running block below and CalcNextIteration is not called again.
        ''' </summary>
        Private Sub Iterate()
            'sets the exit flag when exit criteria are met.

            Me.IterationCount += 1

            'check for finished Condition.
            If IsConverged() Then
                State = RootFinderStateEnum.Finished
            End If

            'Update best guess
            If Evaluations.Count = 1 Then
                'first evaluation is best guess by deafult
                _SmallestObjVariable = Me.VarAt(CurrentEval_Index)
                _SmallestObjective = Me.ObjAt(CurrentEval_Index)
            ElseIf Evaluations.Count > 1 Then
                'check if current object is an actual performance improvement
                If (Not (Math.Abs(Me.ObjAt(CurrentEval_Index)) < Math.Abs(_SmallestObjective)) AndAlso
                        Not Double.IsNaN(_SmallestObjective)) AndAlso Not Double.IsInfinity(_SmallestObjective) Then
                    'Do not update smallest, its not an improvement
                Else
                    'Update smallest objective
                    _SmallestObjVariable = Me.VarAt(CurrentEval_Index)
                    _SmallestObjective = Me.ObjAt(CurrentEval_Index)
                End If
            End If

            'Check for exceeding iterations 
            If IterationCount > _MaximumIterations - 1 Then
                IterationError = RootFinderErrorEnum.MaximumIterationsExceeded
            End If

            'Update state
            If State = RootFinderStateEnum.Initialized Then
                ' Initialized moves to Checking only once the queued evaluations are used up.
                If _EvalutationQueue.Count = 0 Then
                    State = RootFinderStateEnum.Checking
                End If
            End If

            If State = RootFinderStateEnum.Checking Then
                ' While IsSetupValid returns False, the state stays Checking and the check repeats
                ' on the next evaluation.
                If IsSetupValid() Then
                    State = RootFinderStateEnum.Running
                End If
            End If

            If State = RootFinderStateEnum.Running Then
                CalcNextIteration()

                'Check for no progress being observed
                If IterationCount > 1 Then
                    ' A step counts as no progress when half the distance between the last two
                    ' variables is within Tol of the current variable.
                    If Math.Abs((Me.VarAt(PreviousEval_Index) - Me.VarAt(CurrentEval_Index)) / 2) <= Me.BracketTolerance(Me.VarAt(CurrentEval_Index)) Then
                        'No progress observed
                        _NoProgressCounter += 1
                    Else
                        'Reset no progress counter
                        _NoProgressCounter = 0
                    End If

                    ' The counter resets on any larger step, and the test is strict. With the
                    ' default of 30, the error is set on the 31st consecutive small step.
                    If _NoProgressCounter > _NoProgressIterationCount Then
                        IterationError = RootFinderErrorEnum.NoProgressDetected
                    End If
                End If
            End If

            ShowDebugInfo()

        End Sub

        ''' <summary>
        ''' The record must be in Evaluations before Iterate runs, because Iterate branches on
        ''' Evaluations.Count and reads the current record from it.
        ''' </summary>
        Protected Sub AddRecordToEvaluationList(ByVal Record() As Double)
            'adds a variable set to the solver
            ' checks exit criteria
            ' increases interation count
            ' updates best guess

            Me.Evaluations.Add(Record)

            Iterate()

        End Sub

        ''' <summary>
        ''' Returns True only when BracketLow_Index and BracketHigh_Index hold a confirmed bracket.
        ''' False means either a new midpoint was queued for evaluation or IterationError was set.
        ''' </summary>
        Protected Function BracketCheck() As Boolean
            'If loop entered to full rangle

            If CheckingMidBracket Then
                'checks for undefined at mid location
                If Double.IsNaN(Me.ObjAt(BracketMid_Index)) OrElse
                            Double.IsInfinity(Me.ObjAt(BracketMid_Index)) Then
                    'midbracket is undefined
                    'attempt to replace mid bracket with a variable between the defined bracket and the  undefined edge of the input domain of function, do not give up until the undefined location is less then 10*epsilon from defined.

                    If BracketValid_Index = BracketLow_Index Then
                        ' An undefined mid replaces the edge opposite the valid one, so the search
                        ' narrows toward the defined side.
                        Me.BracketHigh_Index = Me.BracketMid_Index
                    Else
                        Me.BracketLow_Index = Me.BracketMid_Index
                    End If

                    ' Add new mid index by averaging valid and mid.  
                    Me.AddEvaluationToQueue((Me.VarAt(BracketMid_Index) + Me.VarAt(BracketValid_Index)) / 2)

                    ' The midpoint is queued first, so NextEval_Index points at the entry this mid
                    ' will occupy once evaluated.
                    Me.BracketMid_Index = NextEval_Index

                    Return False
                Else
                    'midbracket is defined
                    If Me.IsBracketedBy(BracketMid_Index, BracketValid_Index) Then
                        'Mid bracket and smallest bracket are a bracket so save it
                        'Modify bracket value
                        If BracketValid_Index = BracketLow_Index Then
                            Me.BracketHigh_Index = Me.BracketMid_Index
                        Else
                            Me.BracketLow_Index = Me.BracketMid_Index
                        End If

                        Return True
                    Else
                        'found edge of defined region
                        If (Math.Abs(Me.VarAt(BracketMid_Index) - Me.VarAt(BracketValid_Index)) / 2) <= Me.BracketTolerance(Me.VarAt(BracketMid_Index)) Then
                            'Variables are about the same
                            Me.IterationError = RootFinderErrorEnum.EdgeOfDefinedRegionLocated
                            Return False 'This will cause a failure in the bracketing search since the edge of the defined function has been reached.
                        End If

                        'Don't give up, bisect the bad side and try again.
                        If BracketValid_Index = BracketLow_Index Then
                            ' A defined mid with no sign change against the valid edge becomes the
                            ' new valid edge, moving it toward the undefined side.
                            Me.BracketLow_Index = Me.BracketMid_Index
                            Me.BracketValid_Index = Me.BracketMid_Index

                            ' Determine new mid location and add to queue.
                            Me.AddEvaluationToQueue((Me.VarAt(BracketMid_Index) + Me.VarAt(BracketHigh_Index)) / 2)
                        Else
                            Me.BracketHigh_Index = Me.BracketMid_Index
                            Me.BracketValid_Index = Me.BracketMid_Index

                            ' Determine new mid location and add to queue.
                            Me.AddEvaluationToQueue((Me.VarAt(BracketMid_Index) + Me.VarAt(BracketLow_Index)) / 2)
                        End If

                        ' Determine new mid bracket index to check for continuity.
                        Me.BracketMid_Index = NextEval_Index

                        Return False
                    End If
                End If
            Else
                'checks if starts start edges are defined, very important
                If Double.IsNaN(Me.ObjAt(Me.BracketLow_Index)) OrElse
                            Double.IsInfinity(Me.ObjAt(Me.BracketLow_Index)) Then
                    'LOW bracket edge of defined region identifed
                    If Double.IsNaN(Me.ObjAt(Me.BracketHigh_Index)) OrElse
                            Double.IsInfinity(Me.ObjAt(Me.BracketHigh_Index)) Then

                        'high bracket is undefined
                        'bracket is not worth hardcore pursuit.
                        IterationError = RootFinderErrorEnum.FunctionUndefinedAtBrackets
                        Return False
                    Else
                        'low is undefined, high is defined

                        'Bisect from high low to find valid edge and enter full loop, 

                        Me.BracketValid_Index = Me.BracketHigh_Index
                        ' The first probe is the midpoint of the original bracket. With an
                        ' undefined low at 0 and a defined high at 4, 2 is queued.
                        Me.AddEvaluationToQueue((Me.VarAt(BracketLow_Index) + Me.VarAt(BracketHigh_Index)) / 2)
                        Me.BracketMid_Index = NextEval_Index
                        Me.CheckingMidBracket = True

                        Return False
                    End If
                Else
                    'LOW is defined, HIGH bracket is not confirmed 
                    If Double.IsNaN(Me.ObjAt(Me.BracketHigh_Index)) OrElse
                        Double.IsInfinity(Me.ObjAt(Me.BracketHigh_Index)) Then
                        'low is bounded case, biset this side.

                        Me.BracketValid_Index = Me.BracketLow_Index
                        Me.AddEvaluationToQueue((Me.VarAt(BracketLow_Index) + Me.VarAt(BracketHigh_Index)) / 2)
                        Me.BracketMid_Index = NextEval_Index

                        'Bisect from high side down to find the new defined area
                        Me.CheckingMidBracket = True

                        Return False
                    ElseIf Me.IsBracketedBy(Me.BracketLow_Index, Me.BracketHigh_Index) Then
                        ' VERIFIED Low bracket edge!
                        'perfection 

                        Return True
                    Else
                        'Both ends are bounded and bracketed but have the same error. Confirm an even number of roots in chosen bracket
                        'This situation should be checked in the input definition not during execution of the main loop.
                        IterationError = RootFinderErrorEnum.ZeroOrEvenCountRootsInBracket
                        Return False
                    End If
                End If
            End If

        End Function

        ''' <summary>
        ''' Returns through ByRef a search zone around InitialGuess, clipped to the bounds after
        ''' backoff.
        ''' </summary>
        Protected Sub GetInBoundZone(ByRef BracketLow As Double, ByRef BracketHigh As Double)
            Dim GuessOffset As Double

            'set the guess offset as the larger of the guess offset relative and absolute
            GuessOffset = GuessOffsetRelative * Math.Abs(InitialGuess)
            ' This writes the property itself, so GuessOffsetAbsolute keeps the larger value for
            ' later calls. With guess 50, relative 0.1 and absolute 2, it becomes 5 and the zone
            ' is 45 to 55.
            If GuessOffsetAbsolute < GuessOffset Then GuessOffsetAbsolute = GuessOffset

            Dim GuessLowDefault As Double = Me.InitialGuess - Me.GuessOffsetAbsolute 'default
            Dim GuessHighDefault As Double = Me.InitialGuess + Me.GuessOffsetAbsolute 'default
            Dim GuessRangeDefault As Double = GuessHighDefault - GuessLowDefault
            ' The zone is never narrower than 2 * AbsoluteTolerance around the guess.
            If GuessRangeDefault < 2 * AbsoluteTolerance Then
                GuessLowDefault = InitialGuess - Me.AbsoluteTolerance
                GuessHighDefault = InitialGuess + Me.AbsoluteTolerance
                GuessRangeDefault = 2 * AbsoluteTolerance
            End If

            Dim BoundRangeDefault As Double = Me.BoundHigh - Me.BoundLow 'default
            ' BoundBackoff is a fraction of the bound range removed equally from both ends. With
            ' bounds 0 to 100 and backoff 0.1, the range is 90 and the bounds become 5 to 95.
            Dim BoundRangeBackoff As Double = BoundRangeDefault * (1 - BoundBackoff) 'actual range 
            Dim BoundRangeReduction As Double = (BoundRangeDefault - BoundRangeBackoff) / 2
            Dim BoundLow As Double = Me.BoundLow + BoundRangeReduction 'bounded Minimum
            Dim BoundHigh As Double = Me.BoundHigh - BoundRangeReduction 'bounded maximum

            'check if the bounded range is smaller than the guess range, that means the entire bound is valid
            If GuessRangeDefault >= BoundRangeBackoff Then 'then we want the entire backup zone 
                BracketLow = BoundLow
                BracketHigh = BoundHigh
                Exit Sub
            End If

            'check if the guess is below the bounded range.  If so chose a zone at the beginning of the guess zone
            If GuessLowDefault < BoundLow Then
                BracketLow = BoundLow
                BracketHigh = BoundLow + GuessRangeDefault
                Exit Sub
            ElseIf GuessHighDefault > BoundHigh Then
                'check if the guess is above the bounded range.  If so chose a zone at the end of the guess zone
                BracketLow = BoundHigh - GuessRangeDefault
                BracketHigh = BoundHigh
                Exit Sub
            Else
                'regular case, get the zone in the guess range
                BracketLow = GuessLowDefault
                BracketHigh = GuessHighDefault
                Exit Sub
            End If

        End Sub

#End Region '--------------------------------------------------------------------------------------------

#Region "Iteration Control"

        Friend MustOverride Sub AddErroredEvaluation(ByVal ErrorVariable As Double)
        Protected MustOverride Function IsSetupValid() As Boolean
        Protected MustOverride Function IsConverged() As Boolean
        Protected MustOverride Sub CalcNextIteration()
        Protected MustOverride Sub ShowDebugInfo()

#End Region

    End Class


End Module
