Partial Module CommonRootFinders

    ''' <summary>
    ''' Secant method for locating a root.  
    ''' </summary>
    ''' <remarks></remarks>
    Partial Friend Class Secant
        Inherits RootFinderBaseClass

        ''' <summary>
        ''' Outputs to the debug window $Debug.Print the root finding algorithm iteration count, input to the function, and output from the function.  
        ''' Different levels of debugging information are output depending on the settings of IterativeMethodBaseClass.DebugLevel
        ''' </summary>        
        Protected Overrides Sub ShowDebugInfo()

            ' Debug.Print is compiled only in builds that define DEBUG. E16 prints 16 decimals in
            ' a field 24 wide. A negative value such as -1.2345678901234567E+003 fills every
            ' column, and a positive one gets a single leading space, so the columns line up.
            If Me.DebugLevel = RootFinderDebugEnum.Minimal Then

                'iteration count should have four place
                'large objective scores, so as assume
                'xE+XXX as the norm.  The sign will always
                'be in th first column however
                Debug.Print("Iteration #" & Me.IterationCount.ToString("D4") & vbTab _
                            & "Variable: " & String.Format("{0,24:E16}", Me.VarAt(Me.CurrentEval_Index)) & vbTab _
                            & "Objective: " & String.Format("{0,24:E16}", Me.ObjAt(Me.CurrentEval_Index)))

            ElseIf Me.DebugLevel = RootFinderDebugEnum.Verbose Then

                Debug.Print("Iteration #" & Me.IterationCount.ToString("D4") & vbTab _
                            & "Variable: " & String.Format("{0,24:E16}", Me.VarAt(Me.CurrentEval_Index)) & vbTab _
                            & "Objective: " & String.Format("{0,24:E16}", Me.ObjAt(Me.CurrentEval_Index)) & vbTab _
                            & "Best Root: " & String.Format("{0,24:E16}", Me.SmallestRoot) & vbTab _
                            & "State: " & Me.State.ToString)

            End If

        End Sub

    End Class

    ''' <summary>
    ''' Implementation of Ridders 1979 method of finding roots.
    ''' </summary>
    ''' <remarks>
    ''' Ridders, C.F.J. 1979. "A New Algorithm for Computing a Single Root of a Real Continuous Function," 
    ''' IEEE Transactions on Circuits and Systems, Vol. CAS-26, no. 11 pp. 979-980. 
    ''' http://ieeexplore.ieee.org/Xplore/login.jsp?url=http://ieeexplore.ieee.org/iel1/81/20935/01084771.pdf?arnumber=1084771 (retrieved 5/9/07)
    ''' </remarks>
    Friend Class Ridder
        Inherits RootFinderBaseClass

        Dim _MidPoint_Index As Integer
        Dim _MidPointIterationFlag As Boolean

        Friend Sub New(ByVal BoundLow As Double, ByVal BoundHigh As Double, ByVal MaximumIterations As Integer, ByVal Tolerance As Double)

            MyBase.New(MaximumIterations, Tolerance, BoundLow, BoundHigh, 30, 5, 0)
            Me.AddEvaluationToQueue(Me.BoundLow)
            Me.AddEvaluationToQueue(Me.BoundHigh)
            ' Indices 0 and 1 follow the order of the two queue calls above.
            Me.BracketLow_Index = 0
            Me.BracketHigh_Index = 1

            'the first iteration is to mid points: the second
            'iteration is not mid point, but the value that
            'results from the first iteration expression            
            Me._MidPoint_Index = Me.BracketHigh_Index
            ' With the flag off and the midpoint on the high bound, the first call goes into the
            ' narrowing branch. That branch queues the midpoint of the starting bracket before any
            ' Ridders step is taken.
            Me._MidPointIterationFlag = False

        End Sub

        ''' <remarks>
        ''' Ridders, C.F.J. 1979. "A New Algorithm for Computing a Single Root of a Real Continuous Function," 
        ''' IEEE Transactions on Circuits and Systems, Vol. CAS-26, no. 11 pp. 979-980. 
        ''' http://ieeexplore.ieee.org/Xplore/login.jsp?url=http://ieeexplore.ieee.org/iel1/81/20935/01084771.pdf?arnumber=1084771 (retrieved 5/9/07)
        ''' </remarks>
        Protected Overrides Sub CalcNextIteration()

            Dim NewStep As Double
            Dim s As Double
            Dim Sign As Integer

            ' Calls alternate. With the flag off, the bracket is narrowed and its midpoint is
            ' queued. With the flag on, the Ridders point is computed from that midpoint once it
            ' has been evaluated. Each Ridders step therefore costs two function evaluations.
            If Me._MidPointIterationFlag Then

                'perform the true first iteration
                Sign = Math.Sign(Me.ObjAt(Me.BracketLow_Index) - Me.ObjAt(Me.BracketHigh_Index))
                ' Inside a valid bracket the low and high objectives have opposite signs, so their
                ' product is negative and the square root argument is at least f(mid) squared. s
                ' is then positive and no smaller than |f(mid)|, which keeps the step below within
                ' half the bracket width of the midpoint.
                s = Math.Sqrt(Math.Pow(Me.ObjAt(Me._MidPoint_Index), 2) - Me.ObjAt(Me.BracketLow_Index) * Me.ObjAt(Me.BracketHigh_Index))
                ' Worked example for f(x) = x - 1 on [0, 3]: mid 1.5, f(mid) 0.5, s = sqrt(0.25 +
                ' 2) = 1.5, Sign = sign(-1 - 2) = -1, so NewStep = 1.5 + 1.5 * (-0.5 / 1.5) = 1.0,
                ' the exact root.
                NewStep = Me.VarAt(Me._MidPoint_Index) + (Me.VarAt(Me._MidPoint_Index) - Me.VarAt(Me.BracketLow_Index)) * (Sign * Me.ObjAt(Me._MidPoint_Index) / s)
                Me.AddEvaluationToQueue(NewStep)

                'don't want to do this again: all midpoints
                'are now calculated directly from the first expression
                Me._MidPointIterationFlag = False

            Else

                ' Four points are known here: low, current, midpoint and high. Comparing the
                ' Ridders point with the midpoint orders them, and the tests below keep the
                ' narrowest of the three sub-intervals that still changes sign.
                If Me.VarAt(Me.CurrentEval_Index) < Me.VarAt(Me._MidPoint_Index) Then
                    'too low
                    If Me.IsBracketedBy(Me.BracketLow_Index, Me.CurrentEval_Index) Then
                        'root in low half (obvious)
                        Me.BracketHigh_Index = Me.CurrentEval_Index
                    ElseIf Me.IsBracketedBy(Me.CurrentEval_Index, Me._MidPoint_Index) Then
                        'root in upper low half
                        Me.BracketLow_Index = Me.CurrentEval_Index
                        Me.BracketHigh_Index = Me._MidPoint_Index
                    Else
                        'root in upper half
                        Me.BracketLow_Index = Me._MidPoint_Index
                    End If

                Else
                    'too high
                    If Me.IsBracketedBy(Me.BracketLow_Index, Me._MidPoint_Index) Then
                        'root in lower half
                        Me.BracketHigh_Index = Me._MidPoint_Index
                    ElseIf Me.IsBracketedBy(Me._MidPoint_Index, Me.CurrentEval_Index) Then
                        'root in high low half
                        Me.BracketLow_Index = Me._MidPoint_Index
                        Me.BracketHigh_Index = Me.CurrentEval_Index
                    Else
                        'root in high half (obvious)
                        Me.BracketLow_Index = Me.CurrentEval_Index
                    End If

                End If

                Me.AddEvaluationToQueue((Me.VarAt(Me.BracketLow_Index) + Me.VarAt(Me.BracketHigh_Index)) / 2)
                ' This is read straight after the queue call, so it names the midpoint just added.
                ' The next call's Ridders step reads that point's objective.
                Me._MidPoint_Index = Me.NextEval_Index
                Me._MidPointIterationFlag = True

            End If

        End Sub

        ''' <summary>
        ''' Adds the objective resulting from a particular variable input into the root finder.  Root will continue
        ''' to search for its next required variable until all of the requirements for convergence are satisfied.
        ''' </summary>
        ''' <param name="Variable">Input to the objective function</param>
        ''' <param name="Objective">Output from the objective function, given the variable input</param>
        ''' <remarks>Convergence is dependent upon self-defined tolerance conditions.</remarks>
        Friend Sub AddEvaluation(ByVal Variable As Double, ByVal Objective As Double)

            ' Non-finite objectives are flagged only while Running. The record is stored either
            ' way, so list indices keep matching the order in which evaluations were queued.
            If Me.State = RootFinderStateEnum.Running Then
                If Double.IsNaN(Objective) OrElse Double.IsInfinity(Objective) Then
                    Me.IterationError = RootFinderErrorEnum.UndefinedFunction
                End If
            End If

            Me.AddRecordToEvaluationList(New Double() {Variable, Objective})

        End Sub

        ''' <remarks>
        ''' Ridders, C.F.J. 1979. "A New Algorithm for Computing a Single Root of a Real Continuous Function," 
        ''' IEEE Transactions on Circuits and Systems, Vol. CAS-26, no. 11 pp. 979-980. 
        ''' http://ieeexplore.ieee.org/Xplore/login.jsp?url=http://ieeexplore.ieee.org/iel1/81/20935/01084771.pdf?arnumber=1084771 (retrieved 5/9/07)
        ''' </remarks>
        Protected Overrides Function IsSetupValid() As Boolean
            ' Ridders needs a sign change between the bounds; without one the square root argument
            ' in the step can go negative.
            If Me.BracketCheck Then
                'can't even check for ridders, it is not valid unless bracketed
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Used when attempting to evaluate a bad value
        ''' </summary>
        ''' <param name="ErrorVariable"></param>
        ''' <remarks></remarks>
        Friend Overrides Sub AddErroredEvaluation(ByVal ErrorVariable As Double)
            ' A NaN record keeps the evaluation list in step with the queue and, while Running,
            ' sets UndefinedFunction.
            Me.AddEvaluation(ErrorVariable, Double.NaN)
        End Sub

        Protected Overrides Function IsConverged() As Boolean

            ' Converges on an exact zero or when half the bracket is within the tolerance taken at
            ' the current variable. For example, a bracket [0.998, 1.002] has a half width of
            ' 0.002.
            If Math.Abs(Me.ObjAt(Me.CurrentEval_Index)) = 0 _
                OrElse (Math.Abs(Me.VarAt(Me.BracketHigh_Index) - Me.VarAt(Me.BracketLow_Index)) / 2 <= Me.BracketTolerance(Me.VarAt(Me.CurrentEval_Index))) Then

                Return True

            Else
                Return False
            End If

        End Function


        ''' <summary>
        ''' Outputs to the debug window $Debug.Print the root finding algorithm iteration count, input to the function, and output from the function.  
        ''' Different levels of debugging information are output depending on the settings of IterativeMethodBaseClass.DebugLevel
        ''' </summary>        
        Protected Overrides Sub ShowDebugInfo()

            If Me.DebugLevel = RootFinderDebugEnum.Minimal Then

                'iteration count should have four place
                'large objective scores, so as assume
                'xE+XXX as the norm.  The sign will always
                'be in th first column however
                Debug.Print("Iteration #" & Me.IterationCount.ToString("D4") & vbTab _
                & "Variable: " & String.Format("{0,24:E16}", Me.VarAt(Me.CurrentEval_Index)) & vbTab _
                & "Objective: " & String.Format("{0,24:E16}", Me.ObjAt(Me.CurrentEval_Index)))

            ElseIf Me.DebugLevel = RootFinderDebugEnum.Verbose Then

                Debug.Print("Iteration #" & Me.IterationCount.ToString("D4") & vbTab _
                & "Variable: " & String.Format("{0,24:E16}", Me.VarAt(Me.CurrentEval_Index)) & vbTab _
                & "Objective: " & String.Format("{0,24:E16}", Me.ObjAt(Me.CurrentEval_Index)) & vbTab _
                & "Bracket Low: " & String.Format("{0,24:E16}", Me.VarAt(Me.BracketLow_Index)) & vbTab _
                & "Bracket High: " & String.Format("{0,24:E16}", Me.VarAt(Me.BracketHigh_Index)) & vbTab _
                & "Best Root: " & String.Format("{0,24:E16}", Me.SmallestRoot) & vbTab _
                & "State: " & Me.State.ToString)

            End If

        End Sub

    End Class

    ''' <summary>
    ''' Implementation of Brent's method of root finding for a function of a single variable.
    ''' </summary>
    ''' <remarks>
    ''' Brent, Richard P. 1973. "Chapter 4: An Algorithm with Guaranteed Convergence for Finding a Zero
    ''' of a Function," in Algorithms for Minimization Without Derivatives. Englewood Cliffs,
    ''' NJ: Prentice-Hall, pp. 58-59. 
    ''' 
    ''' Garrity, Nathan J., Lasdon, Leon L. and Allan D.Waren. 1990. "A Robust and Efficient Implementation of 
    ''' Brent's Method", Microcomputers in Civil Engineering, 5, pp. 127-132.
    ''' </remarks>
    Friend Class Brent
        Inherits RootFinderBaseClass

        'this function is a combination of Newton's method and 
        'the secant method
        'instead of having just an upper bound and a lower bound
        'it has an upper bound, a lower bound, and a best bound
        'which is the best guess at the root.  The best guess
        'is iterated from both sides, until it lands on the root
        'as brent's method converges, the upper and lower bounds
        'get closer and closer to the root as well

        'http://en.wikipedia.org/wiki/Brent%27s_method
        'this algorithm is a reflection of the article found on the
        'above wikipedia entry outlined by Brent 73, with adjustments
        'outlined by Forsythe, Malcom and Moler 77

        'http://www.netlib.org/fmm/fzero.f
        'this algorithm is also a reflection of FZERO.f outlined in
        'Forsythe, Malcom and Moler 1977

        Private _ContraPoint_Index As Integer
        ''' <summary>
        ''' These are indices into the evaluation list. While a step is computed, best has the
        ''' smaller |objective| of the pair, contra has the opposite sign, and prevbest is the point
        ''' best replaced.
        ''' </summary>
        Private _BestPoint_Index As Integer
        Private _PrevBest_Index As Integer
        Private _EvaluateGuess As Boolean
        Private _AllowSmallObjConvergence As Boolean
        Private _BisectWidth As Double                                              'current bisection width, distance from contrapoint to bestpoint
        Private _NextStepDistance As Double                                         'width of current step, not neccessarily a bisection
        Private _InterpDist As Double                                               'historical step width, previous step distance stored here
        Private _IQI_P As Double
        Private _IQI_Q As Double
        Private _IQI_R As Double
        Private _IQI_S As Double
        ''' <summary>
        ''' Set by IsConverged from the best point's variable and read by CalcNextIteration with
        ''' whatever value the last IsConverged call left. It is 0 before any such call.
        ''' </summary>
        Private _BracketTolerance As Double

#If DEBUG Then
        Private _ThisIterType As BrentIterType
#End If            'if debug else (not debug)

        ''' <summary>
        ''' Chooses in IsSetupValid between AdvancedBracketSearch, used by the guess constructors,
        ''' and the plain bracket check, used by the bounds-only constructor.
        ''' </summary>
        Private ReadOnly _UseAdvBracket As Boolean
        
        Friend Sub New(ByVal BoundLow As Double, ByVal BoundHigh As Double, ByVal MaximumIterations As Integer, ByVal Tolerance As Double)

            MyBase.New(MaximumIterations, Tolerance, BoundLow, BoundHigh, 30, 5, 0)
            Me._UseAdvBracket = False
            Me.AddEvaluationToQueue(Me.BoundLow)
            Me.AddEvaluationToQueue(Me.BoundHigh)
            Me.BracketLow_Index = 0
            Me.BracketHigh_Index = 1
            ' Positive infinity keeps the bracket-width convergence test from passing until
            ' CalcNextIteration has computed a real width.
            Me._BisectWidth = Double.PositiveInfinity            

        End Sub

        Friend Sub New(ByVal Guess As Double, ByVal GuessOffset As Double, ByVal BoundLow As Double, ByVal BoundHigh As Double, ByVal MaximumIterations As Integer, ByVal Tolerance As Double, _
                       Optional ByVal DivisionCount As Integer = 5, Optional ByVal BoundBackoff As Double = 0)

            'an initial guess is offered as to an estimate of where the root will be
            'with this information in hand, the root finder will backoff on the boundaries
            'unless the intial guess is really large, to try and determine what a reasonable
            'boundspace might look like.
            'if the initial guess is too close to the bounds,
            'it is assumed to be narrower than the absolute minimum tolerance, or the
            'narrower than a certain percentage of the backed off boundaries in which case
            'we wish to bound it within that min level not the original level

            MyBase.New(MaximumIterations, Tolerance, BoundLow, BoundHigh, 30, DivisionCount, BoundBackoff)

            GuessOffset = Math.Abs(GuessOffset)
            Me._UseAdvBracket = True

            'this is unadjusted on purpose
            Me.GuessOffsetAbsolute = GuessOffset

            Dim LowerBound As Double
            Dim UpperBound As Double
            Dim InitBracketSpread As Double
            Dim InitLowerBound As Double
            Dim InitUpperBound As Double
            Dim BoundSpread As Double
            Dim BoundLimitedSpread As Double
            Dim LowerBoundIntersection As Double

            LowerBound = Guess - GuessOffset
            UpperBound = Guess + GuessOffset
            InitBracketSpread = 2 * GuessOffset

            ' Example: Guess 10, GuessOffset 0.2 and AbsoluteTolerance 0.5 give a spread of 0.4,
            ' which is under 1, so the bracket widens to [9.5, 10.5].
            If InitBracketSpread < (2 * Me.AbsoluteTolerance) Then

                'squeeze the bounds to fit, causing it to overlap the guess slightly
                'and keep the spread just tall enough to cover the tolerance level
                'top and bottom are equally skew from the guess
                LowerBound = Guess - Me.AbsoluteTolerance
                UpperBound = Guess + Me.AbsoluteTolerance
                InitBracketSpread = 2 * Me.AbsoluteTolerance

            End If

            ' Example: bounds [0, 100] with BoundBackoff 0.1 give BoundSpread 100,
            ' BoundLimitedSpread 90 and LowerBoundIntersection 5, so the bracket must lie within
            ' [5, 95].
            BoundSpread = Me.BoundHigh - Me.BoundLow
            BoundLimitedSpread = BoundSpread * (1 - Me.BoundBackoff)
            LowerBoundIntersection = (BoundSpread - BoundLimitedSpread) / 2

            InitLowerBound = Me.BoundLow + LowerBoundIntersection
            InitUpperBound = Me.BoundHigh - LowerBoundIntersection

            ' A bracket wider than the backed-off range is replaced by that whole range.
            If InitBracketSpread > BoundLimitedSpread Then
                LowerBound = InitLowerBound
                UpperBound = InitUpperBound
            Else
                'move the lowerbound and upperbound inward
                'this brings the bounds inside of their normally imposed limits
                'by the Function Logic subroutine, which pushes them out about
                'half a percent.  inward by this percentage could potentially
                'create a bound space twice as large as the tolerance level
                'without the inward push it may squeek right over the tolerance level
                'because quite often, BoundHigh and BoundLow are really close together
                'as Objective values get right next to y-int
                'in the case of RetirementZeroObj, which is a logistic function in this
                'case the range would be between +1 and -1 and pretty far apart
                If LowerBound < InitLowerBound Then
                    ' Shifting keeps the bracket width, so the guess itself can end up outside it.
                    ' With the [5, 95] range above, guess 3 and offset 0.5 give [5, 6].
                    LowerBound = InitLowerBound
                    UpperBound = InitLowerBound + InitBracketSpread
                ElseIf UpperBound > InitUpperBound Then
                    LowerBound = InitUpperBound - InitBracketSpread
                    UpperBound = InitUpperBound
                End If
            End If

            'make sure bounds are within their low and high
            Me.AddEvaluationToQueue(LowerBound)
            Me.AddEvaluationToQueue(UpperBound)

            Me.BracketLow_Index = 0
            Me.BracketHigh_Index = 1
            Me._BisectWidth = Double.PositiveInfinity

        End Sub

        Friend Sub New(ByVal InitialGuess As Double, ByVal RelativeInitialBandwidth As Double, ByVal AbsoluteInitialBandwidth As Double, ByVal BoundLow As Double, ByVal BoundHigh As Double, ByVal MaximumIterations As Integer, ByVal Tolerance As Double, _
                       Optional ByVal AllowSmallObjConvergence As Boolean = False, Optional ByVal DivisionCount As Integer = 5, Optional ByVal BoundBackoff As Double = 0)

            'an initial guess is offered as to an estimate of where the root will be
            'with this information in hand, the root finder will backoff on the boundaries
            'unless the intial guess is really large, to try and determine what a reasonable
            'boundspace might look like.
            'if the initial guess is too close to the bounds,
            'it is assumed to be narrower than the absolute minimum tolerance, or the
            'narrower than a certain percentage of the backed off boundaries in which case
            'we wish to bound it within that min level not the original level
            MyBase.New(MaximumIterations, Tolerance, BoundLow, BoundHigh, 30, DivisionCount, BoundBackoff)

            Me._UseAdvBracket = True
            Me._AllowSmallObjConvergence = AllowSmallObjConvergence
            Me.InitialGuess = InitialGuess

            'this is unadjusted on purpose
            Me.GuessOffsetAbsolute = Math.Abs(AbsoluteInitialBandwidth)
            Me.GuessOffsetRelative = Math.Abs(RelativeInitialBandwidth)

            Dim LowerBound As Double
            Dim UpperBound As Double

            ' LowerBound and UpperBound start at 0 and are changed only by this call.
            GetInBoundZone(LowerBound, UpperBound)

            ' Only a guess strictly inside the zone is evaluated. It is queued first, so it
            ' becomes record 0 and the bounds shift to indices 1 and 2, which IsSetupValid relies
            ' on when it reads ObjAt(0).
            If Me.InitialGuess > LowerBound AndAlso Me.InitialGuess < UpperBound Then
                Me.AddEvaluationToQueue(Me.InitialGuess)
                Me._EvaluateGuess = True
                Me.BracketLow_Index = 1
                Me.BracketHigh_Index = 2
            Else
                Me._EvaluateGuess = False
                Me.BracketLow_Index = 0
                Me.BracketHigh_Index = 1
            End If

            'make sure bounds are within their low and high
            Me.AddEvaluationToQueue(LowerBound)
            Me.AddEvaluationToQueue(UpperBound)


            Me._BisectWidth = Double.PositiveInfinity

        End Sub

#If DEBUG Then
        Private Enum BrentIterType
            None
            Bisection
            Secant
            IQI
            DirectTolAdj
        End Enum
#End If            'debug

        ''' <summary>
        ''' Math.Sign throws ArithmeticException for NaN, so the best and contra objectives must be
        ''' finite when this runs. The sign test restores the rule that best and contra lie on
        ''' opposite sides of the root.
        ''' </summary>
        Protected Overrides Sub CalcNextIteration()
            'note boundlow and boundhigh actually change
            'in Brent's method, the naming here is just                    

            If Math.Sign(Me.ObjAt(Me._ContraPoint_Index)) = Math.Sign(Me.ObjAt(Me._BestPoint_Index)) Then
                'if ContraPoint and beastpoint have the same sign, they can't be
                'on the same side of the root so we reset upper and lower bound
                Me._ContraPoint_Index = Me._PrevBest_Index
                ' After the reset the contra point is the previous best, and both step histories
                ' restart at the distance between it and the new best.
                Me._NextStepDistance = Me.VarAt(Me._BestPoint_Index) - Me.VarAt(Me._PrevBest_Index)
                'so they don't have the same sign, but, the smaller series intially made the
                'same interval of shift between iterations (the initial shift being decified by
                'the secant method (prevbest to bestpoint) which led to the same cancelled out 
                'interval expressed in interpdist as expressed by the bisection method
                'eventually when it converges, it will get down to within the tolerance range
                Me._InterpDist = Me._NextStepDistance
            End If

            ' This comes after the sign reset, so contra is already on the far side of the root;
            ' the swap only decides which of the two is best.
            If Math.Abs(Me.ObjAt(Me._ContraPoint_Index)) < Math.Abs(Me.ObjAt(Me._BestPoint_Index)) Then
                'if beastpoint resides on the same side as previous best, there is a problem
                'only the very first time should previous and best be on the same side.  in
                'the first iteration the "prevbest" point is the lower bound and the "best" point
                'is the midpoint between the upper bound and the prevbest.  
                'but then later on in the series we eventually see them on the same side again
                'in this case we reassign them.  this gets a little confusing but its not
                'a big deal.

                'we basically reorder the best and prev best and set them to contrapoint and best point
                'respectively.  but best point can not be on the same side as previous best due to the condition
                'set out above
                Me._PrevBest_Index = Me._BestPoint_Index
                Me._BestPoint_Index = Me._ContraPoint_Index
                Me._ContraPoint_Index = Me._PrevBest_Index
            End If

            'bisect width is the entire width of the bisection branch
            'assumes that contrapoint is '2*symmetrically away from bestpoint
            'on the opposite side of the root.  actually this is not necessarily true
            'but is a good initial estimate.  assuming equality essentially assumes
            'the entire bisection region space is about twice the symmetric distance
            'from the root... which on average is mathematically true
            Me._BisectWidth = (Me.VarAt(Me._ContraPoint_Index) - Me.VarAt(Me._BestPoint_Index)) / 2

            ' Bisects when the step before was shorter than the tolerance. It also bisects when
            ' the newest point did not bring |objective| below that of the previous best, because
            ' the secant or quadratic step would then point nowhere useful.
            If Math.Abs(Me._InterpDist) < Me._BracketTolerance OrElse Math.Abs(Me.ObjAt(Me._PrevBest_Index)) <= Math.Abs(Me.ObjAt(Me._BestPoint_Index)) Then
                'else: note that ThisInterp is the solution value that
                'resulted in the previous step.
                'if this is less than the tolerance, we can assume
                'the step would have resulted in a function evaluation
                'that will basically be the same and be fruitless
                'it would be like repeating the same point twice
                'in a row in a calculation, avoid that by bisecting instead

                'if the function evaluation for the previous
                'best point is less than the function evaluation
                'for the best point, then the secant step would result
                'nowhere useful, so we bisect instead
                'which will over time take it towards the root
                '(i.e. new base point)

                'if no steps have been taken before, set the value
                'of the interpolation step to the previous bisection value
                'which is the half width of the bound zone

                'if the next step is going to be less than the tolerance width
                'then do a bisection step instead, which will actually step
                'outside the value of the tolerance width and get the algorithm
                'back on track.  
                'Likewise, if the next interpolation based step results in a progress step
                'that can't even go past the best point (i.e. it comes up short) then
                'do a bisection step.

                Me._NextStepDistance = Me._BisectWidth
                ' Bisection sets both the step and the step history to the signed half width, so
                ' the next acceptance test measures an interpolated step against it.
                Me._InterpDist = Me._BisectWidth

#If DEBUG Then
                Me._ThisIterType = BrentIterType.Bisection
#End If               'DEBUG

            Else
                ' This is the ratio f(best) / f(prevbest). The same field is later reused to hold
                ' the step before last, so the ratio is only valid until then.
                Me._IQI_S = Me.ObjAt(Me._BestPoint_Index) / Me.ObjAt(Me._PrevBest_Index)

                ' Here prevbest and contra share a variable, so only two distinct points exist and
                ' 2 * _BisectWidth equals contra minus best. Example for f(x) = x - 1 with best 2
                ' and prevbest = contra 3: S = 0.5, P = 0.5, Q = 0.5. After the sign fix below, Q
                ' = -0.5 and the step P/Q = -1 lands on 1.
                If Me.VarAt(Me._PrevBest_Index) = Me.VarAt(Me._ContraPoint_Index) Then
                    'previous contrapoint and previous best point are the same
                    'do linear interpolation (secant method)
                    Me._IQI_P = 2 * Me._BisectWidth * Me._IQI_S
                    Me._IQI_Q = 1 - Me._IQI_S

#If DEBUG Then
                    Me._ThisIterType = BrentIterType.Secant
#End If               'DEBUG

                Else
                    'three unique previous points
                    'do inverse quadratic interpolation (IQI)
                    Me._IQI_Q = Me.ObjAt(Me._PrevBest_Index) / Me.ObjAt(Me._ContraPoint_Index)
                    Me._IQI_R = Me.ObjAt(Me._BestPoint_Index) / Me.ObjAt(Me._ContraPoint_Index)
                    Me._IQI_P = Me._IQI_S * (2 * Me._BisectWidth * Me._IQI_Q * (Me._IQI_Q - Me._IQI_R) - (Me.VarAt(Me._BestPoint_Index) - Me.VarAt(Me._PrevBest_Index)) * (Me._IQI_R - 1))
                    ' Q held f(prevbest) / f(contra) for the P line above and only now becomes the
                    ' denominator, so these two lines must stay in this order.
                    Me._IQI_Q = (Me._IQI_Q - 1) * (Me._IQI_R - 1) * (Me._IQI_S - 1)

#If DEBUG Then
                    Me._ThisIterType = BrentIterType.IQI
#End If               'DEBUG

                End If

                'adjust sign of numerator and denominator (Q) for following test
                If Me._IQI_P > 0 Then
                    Me._IQI_Q = -1 * Me._IQI_Q                                  ' flip sign to negative for numerator being positive
                Else
                    Me._IQI_P = -1 * Me._IQI_P                                  'flip sign to positive for denominator being negative
                End If

                'at this point the original value of interpdist is being replaced
                'with the value of what the old nextstepdistance was, just to store it
                Me._IQI_S = Me._InterpDist
                ' _IQI_S now holds the step before last and _InterpDist the last step. The
                ' acceptance test below reads both, so this shift must come after the
                ' interpolation arithmetic.
                Me._InterpDist = Me._NextStepDistance

                'if (step width <1/2 of the size of the last last step (interpdist)
                'then we can interpret that as heading for the final answer (which is a history variable unchanged
                '    but if the step is more than 1/2 the size of the last step we can take an average of the two
                'then we can take that value as the next step which is power
                'and still be assured that the value is close enough to the result we want
                If 2 * Me._IQI_P < 3 * Me._BisectWidth * Me._IQI_Q - Math.Abs(Me._BracketTolerance * Me._IQI_Q) _
                    AndAlso Me._IQI_P < Math.Abs(0.5 * Me._IQI_S * Me._IQI_Q) Then           'abs() & tolerance are actually Matlab fixes to orginal algorithm
                    ' This is reached only when the interpolated point lies less than three
                    ' quarters of the way from best toward contra, less a tolerance, and the step
                    ' is under half the step before last. P is non-negative and the test can only
                    ' pass when Q has the sign of _BisectWidth, so P/Q points toward contra.
                    Me._NextStepDistance = Me._IQI_P / Me._IQI_Q
                Else
                    'else nextstep value is >=1/2 the size of the last step value
                    'means 1/3*bisectwidth > 2/3*interp*q which means
                    'the step width was greater than 2/3 the width of the playspace (between contrapoint true-root and prevbest true root)
                    'which is poor because two out of three times it will fall inside of it
                    'if this happens, we should just take the bisection step anyway 
                    'which can improve by up to 2/3 the width - but in practice only
                    'for the initial iteration since it will likely make an interpolate
                    'step each time after that

                    'this is a small step width from the last time step, so just take half of that as the next distance
                    'i.e. already have a good clip on it going to the root
                    'and if we are close, bisect anyway to get folks off the edge
                    'which will later fall back out the edge to get to the root

                    'interpolation isn't working for this one
                    'according to the algorithm, doing a bisection
                    'here and making it at most the shortest of both the interpolated
                    'value and the bisectvalue will move the bounds as much as possible
                    Me._NextStepDistance = Me._BisectWidth
                    Me._InterpDist = Me._BisectWidth

#If DEBUG Then
                    Me._ThisIterType = BrentIterType.Bisection
#End If               'DEBUG

                End If
            End If

            'the new step wont be small enough so create a new variable
            'also check to make sure the new step wont push it out of the bounds
            'set that code up in some comparison short circuit evaluation
            If Math.Abs(Me._NextStepDistance) > Me._BracketTolerance Then
                Me.AddEvaluationToQueue((Me.VarAt(Me._BestPoint_Index) + Me._NextStepDistance))
            Else
                'the new step is smaller than the tolerance
                'the step is too small to actually even change the input
                'tolerance by enough precision to mater, so adjust it by the minimum only
                'which is the bracket tolerance

#If DEBUG Then
                Me._ThisIterType = BrentIterType.DirectTolAdj
#End If               'DEBUG
                ' A step no larger than the tolerance is replaced by exactly one tolerance toward
                ' the contra point, so the new point always differs from best. A zero width steps
                ' downward.
                If Me._BisectWidth > 0 Then
                    Me.AddEvaluationToQueue((Me.VarAt(Me._BestPoint_Index) + Me._BracketTolerance))
                Else
                    Me.AddEvaluationToQueue((Me.VarAt(Me._BestPoint_Index) - Me._BracketTolerance))
                End If
            End If

            'make sure that best and prev best are
            'different points
            Me._PrevBest_Index = Me._BestPoint_Index
            ' Best now names the queued point, which has not yet been evaluated, and prevbest the
            ' old best. The next call's sign test reads the new point's objective once it has been
            ' evaluated.
            Me._BestPoint_Index = Me.NextEval_Index

        End Sub

        ''' <summary>
        ''' Adds the objective resulting from a particular variable input into the root finder.  Root will continue
        ''' to search for its next required variable until all of the requirements for convergence are satisfied.
        ''' </summary>
        ''' <param name="Variable">Input to the objective function</param>
        ''' <param name="Objective">Output from the objective function, given the variable input</param>
        ''' <remarks>Convergence is dependent upon self-defined tolerance conditions.</remarks>
        Friend Sub AddEvaluation(ByVal Variable As Double, ByVal Objective As Double)

            If Me.State = RootFinderStateEnum.Running Then
                If Double.IsNaN(Objective) OrElse Double.IsInfinity(Objective) Then
                    Me.IterationError = RootFinderErrorEnum.UndefinedFunction
                End If
            End If

            Me.AddRecordToEvaluationList(New Double() {Variable, Objective})

        End Sub

        Protected Overrides Function IsSetupValid() As Boolean

            Dim SetupValid As Boolean

            If Me._UseAdvBracket Then

                Me.AdvancedBracketSearch()

                If Me.BracketSearchState = BracketSearchStateEnum.OKToSearch Then
                    'can't even check for brent, it is not valid unless bracketed
                    'note that the advanced bracket search splits whatever bracket it finds
                    'into even subdivisions and then recursively checks all i's and i+1's to
                    'confirm that they bracket the zero point.  this ensures that any bracket
                    'passed the check will be bracketed
                    SetupValid = True
                Else
                    'evaluate error state
                    Select Case Me.BracketSearchState
                        Case BracketSearchStateEnum.Edge
                            'edge of defined region located
                            Me.IterationError = RootFinderErrorEnum.EdgeOfDefinedRegionLocated
                        Case BracketSearchStateEnum.NoApparentRootsUndefinedBounds
                            'cant determine if root in defined region or not until manual bounds entered
                            Me.IterationError = RootFinderErrorEnum.NoApparentRootsUndefinedBounds
                        Case BracketSearchStateEnum.ZeroOrEven
                            'possibly causing an error, bracket check found no bracket but
                            'that the bounds touch, apparent root causes no error, but
                            'even button are touching so, root and contact
                            Me.IterationError = RootFinderErrorEnum.ZeroOrEvenCountRootsInBracket
                        Case BracketSearchStateEnum.GapsInFunction
                            'advanced bracket search cant function properly
                            'with gaps in the function around its lower bound
                            'or between its inner bounds.  lockout this condition
                            'with an error state
                            Me.IterationError = RootFinderErrorEnum.GapsInFunction
                    End Select
                    ' Any state not matched above leaves IterationError as it was, but setup still
                    ' fails.
                    SetupValid = False
                End If

            Else

                If Me.BracketCheck Then
                    'can't even check for brent, it is not valid unless bracketed
                    SetupValid = True
                Else
                    SetupValid = False
                End If

            End If

            If SetupValid Then
                ' ObjAt(0) is the guess only when _EvaluateGuess is set, since the constructor
                ' queued the guess first. The guess must also still lie strictly inside the
                ' bracket left by AdvancedBracketSearch.
                If Me._EvaluateGuess AndAlso Me.InitialGuess > Me.VarAt(Me.BracketLow_Index) AndAlso Me.InitialGuess < Me.VarAt(Me.BracketHigh_Index) Then

                    'intial guess is within bounds, check for edge condition
                    'logic check this condition in the root finding process
                    If Double.IsNaN(Me.ObjAt(0)) Then
                        Me.IterationError = RootFinderErrorEnum.GapsInFunction
                        Return False
                    End If

                    ' Whichever of guess, low and high has the smallest |objective| becomes the
                    ' best point, and the other two fill contra and prevbest.
                    If Math.Abs(Me.ObjAt(0)) < Math.Abs(Me.ObjAt(Me.BracketLow_Index)) Then
                        If Math.Abs(Me.ObjAt(0)) < Math.Abs(Me.ObjAt(Me.BracketHigh_Index)) Then
                            'evaluate point zero (the guess) is closest to the best point
                            Me._BestPoint_Index = 0

                            If Math.Abs(Me.ObjAt(Me.BracketLow_Index)) < Math.Abs(Me.ObjAt(Me.BracketHigh_Index)) Then
                                'evaluation point zero is closest to the low bound
                                If Math.Sign(0) = Math.Sign(Me.ObjAt(Me.BracketLow_Index)) Then
                                    'eval point zero is on the same side as low bound
                                    Me._ContraPoint_Index = Me.BracketHigh_Index
                                    Me._PrevBest_Index = Me.BracketLow_Index
                                Else
                                    'eval point zero is on the same side as high bound
                                    Me._ContraPoint_Index = Me.BracketLow_Index
                                    Me._PrevBest_Index = Me.BracketHigh_Index
                                End If
                            Else
                                'evaluation point zero is closer to the high bound
                                If Math.Sign(0) = Math.Sign(Me.ObjAt(Me.BracketHigh_Index)) Then
                                    'eval point zero is on the same side as high bound (obviously not low bound)
                                    'thus eval zero is closer to the root
                                    Me._ContraPoint_Index = Me.BracketLow_Index
                                    Me._PrevBest_Index = Me.BracketHigh_Index
                                Else
                                    'eval point zero is on the same side as high bound (obviously not low bound)
                                    'set the guess as the best point
                                    Me._ContraPoint_Index = Me.BracketHigh_Index
                                    Me._PrevBest_Index = Me.BracketLow_Index
                                End If
                            End If
                        Else
                            'guess is closest to the high bound, and the high bound
                            'is closer to the root
                            Me._BestPoint_Index = Me.BracketHigh_Index

                            If Math.Sign(0) = Math.Sign(Me.ObjAt(Me.BracketHigh_Index)) Then
                                'eval point is closest to the upper boundary and is on the same side as the lower boundary
                                Me._ContraPoint_Index = Me.BracketLow_Index
                                Me._PrevBest_Index = 0
                            Else
                                Me._ContraPoint_Index = 0
                                Me._PrevBest_Index = Me.BracketLow_Index
                            End If
                        End If
                    Else
                        'guess is closer to the root than either boundary
                        If Math.Abs(Me.ObjAt(Me.BracketLow_Index)) < Math.Abs(Me.ObjAt(Me.BracketHigh_Index)) Then
                            'low bracket is still closer to root than high bracket
                            Me._BestPoint_Index = Me.BracketLow_Index
                            If Math.Abs(Me.ObjAt(0)) < Math.Abs(Me.ObjAt(Me.BracketHigh_Index)) Then
                                'guess point is still closer to root than high bracket
                                'thus it resides between low and high brackets somewhere
                                If Math.Sign(0) = Math.Sign(Me.ObjAt(Me.BracketLow_Index)) Then
                                    'guess is on the smae side as the bracket
                                    Me._ContraPoint_Index = Me.BracketHigh_Index
                                    Me._PrevBest_Index = 0
                                Else
                                    Me._ContraPoint_Index = 0
                                    Me._PrevBest_Index = Me.BracketHigh_Index
                                End If

                            Else
                                'guess is closer to the high bracket than the low bracket
                                'but the low bracket is still closer to the root than the
                                'low bracket
                                'thus the root is between the guess and high bracket
                                If Math.Sign(0) = Math.Sign(Me.ObjAt(Me.BracketHigh_Index)) Then
                                    Me._ContraPoint_Index = 0
                                    Me._PrevBest_Index = Me.BracketHigh_Index
                                Else
                                    Me._ContraPoint_Index = Me.BracketHigh_Index
                                    Me._PrevBest_Index = 0
                                End If
                            End If

                        Else
                            'high bracket is still closer to root than low bracket
                            Me._BestPoint_Index = Me.BracketHigh_Index
                            If Math.Sign(Me.ObjAt(Me.BracketLow_Index)) = Math.Sign(Me.ObjAt(Me.BracketHigh_Index)) Then
                                Me._ContraPoint_Index = 0
                                Me._PrevBest_Index = Me.BracketLow_Index
                            Else
                                Me._ContraPoint_Index = Me.BracketLow_Index
                                Me._PrevBest_Index = 0
                            End If
                        End If
                    End If


                    ' Seeds both step histories with the distance from prevbest to best, so the
                    ' first step's tolerance and acceptance tests have a prior step to compare
                    ' against.
                    Me._NextStepDistance = Me.VarAt(Me._BestPoint_Index) - Me.VarAt(Me._PrevBest_Index)
                    Me._InterpDist = Me._NextStepDistance

                Else
                    'no initial guess acceptance, establish a conventional starting point
                    '[set in the constructor]
                    Me._ContraPoint_Index = Me.BracketHigh_Index
                    ' With contra and best on the same index, the first CalcNextIteration sees
                    ' matching signs. It then moves contra to the low bracket and seeds both step
                    ' distances with the full bracket width.
                    Me._PrevBest_Index = Me.BracketLow_Index
                    Me._BestPoint_Index = Me.BracketHigh_Index
                End If
                Return True
            Else
                Return False
            End If

        End Function

        ''' <summary>
        ''' Used when attempting to evaluate a bad value
        ''' </summary>
        ''' <param name="ErrorVariable"></param>
        ''' <remarks></remarks>
        Friend Overrides Sub AddErroredEvaluation(ByVal ErrorVariable As Double)
            Me.AddEvaluation(ErrorVariable, Double.NaN)
        End Sub

        Protected Overrides Function IsConverged() As Boolean

            ' Refreshes the tolerance that CalcNextIteration reads. _BisectWidth is already half
            ' the bracket, so the width test below compares half of the bracket with the
            ' tolerance: best 1 and contra 3 give a tested value of 1.
            Me._BracketTolerance = Me.BracketTolerance(Me.VarAt(Me._BestPoint_Index))

            If Me.ObjAt(Me.CurrentEval_Index) = 0 Then
                Return True

            ElseIf Me._AllowSmallObjConvergence AndAlso Math.Abs(Me.ObjAt(Me.CurrentEval_Index)) < Me.AbsoluteTolerance Then
                Return True

            ElseIf Math.Abs(Me.ObjAt(Me._BestPoint_Index)) = 0 OrElse Math.Abs(Me._BisectWidth) <= Me._BracketTolerance Then
                'this condition is satisfied when the bisection bounds are sufficiently close to the root
                'not when the root alone is close enough
                Return True
            Else
                Return False
            End If

        End Function

        ''' <summary>
        ''' Verbose output also shows the step type chosen by CalcNextIteration, which is recorded
        ''' only in DEBUG builds.
        ''' </summary>
        Protected Overrides Sub ShowDebugInfo()

            If Me.DebugLevel = RootFinderDebugEnum.Minimal Then

                'iteration count should have four place
                'large objective scores, so as assume
                'xE+XXX as the norm.  The sign will always
                'be in th first column however
                Debug.Print("Iteration #" & Me.IterationCount.ToString("D4") & vbTab _
                            & "Variable: " & String.Format("{0,24:E16}", Me.VarAt(Me.CurrentEval_Index)) & vbTab _
                            & "Objective: " & String.Format("{0,24:E16}", Me.ObjAt(Me.CurrentEval_Index)))

            ElseIf Me.DebugLevel = RootFinderDebugEnum.Verbose Then

#If DEBUG Then
                Debug.Print("Iteration #" & Me.IterationCount.ToString("D4") & vbTab _
                            & "Variable: " & String.Format("{0,24:E16}", Me.VarAt(Me.CurrentEval_Index)) & vbTab _
                            & "Objective: " & String.Format("{0,24:E16}", Me.ObjAt(Me.CurrentEval_Index)) & vbTab _
                            & "Next: " & String.Format("{0,24:E16}", Me.GetNextEvaluation(True)) & vbTab _
                            & "Type: " & String.Format("{0,15}", Me._ThisIterType) & vbTab _
                            & "Best Root: " & String.Format("{0,24:E16}", Me.SmallestRoot) & vbTab _
                            & "State: " & Me.State.ToString & vbTab _
                            & "Bracket Low: " & String.Format("{0,24:E16}", Me.VarAt(Me.BracketLow_Index)) & vbTab _
                            & "Bracket High: " & String.Format("{0,24:E16}", Me.VarAt(Me.BracketHigh_Index)))
#End If               'DEBUG

            End If

        End Sub

    End Class

    ''' <summary>
    ''' Newton Bracketed Class.
    ''' </summary>
    ''' <remarks>
    ''' This algorithm is a combination of Newton's method and the bisection method.
    ''' Safety checks, based on the Gear Algorithm, fall back on the bisection method when
    ''' a sufficiently large step in the Newton's method acspect of the algorithm.
    ''' 
    ''' An ideal ratio of one root solution every three iterations, i.e. two bisection steps
    ''' per Newton solution, is promised by the method.
    ''' </remarks>
    Friend Class NewtonBracketed
        Inherits RootFinderBaseClass

        Private _Delta As Double
        Private _DeltaOld As Double
        Private ReadOnly _InitialGuess As Double
        Private ReadOnly _UseAdvBracket As Boolean
        Private _EvaluateGuess As Boolean
        Private _AllowSmallObjConvergence As Boolean
        Private _FirstNewtonIter As Boolean
        
        Friend Sub New(ByVal BoundLow As Double, ByVal BoundHigh As Double, ByVal InitialGuess As Double, ByVal MaximumIterations As Integer, ByVal Tolerance As Double)

            MyBase.New(MaximumIterations, Tolerance, BoundLow, BoundHigh, 100, 5, 0)
            Me._UseAdvBracket = False
            Me.AddEvaluationToQueue(Me.BoundLow)
            Me.AddEvaluationToQueue(Me.BoundHigh)
            Me.BracketLow_Index = 0
            Me.BracketHigh_Index = 1
            Me._InitialGuess = InitialGuess

        End Sub

        Friend Sub New(ByVal Guess As Double, ByVal GuessOffset As Double, ByVal BoundLow As Double, ByVal BoundHigh As Double, ByVal MaximumIterations As Integer, ByVal Tolerance As Double, _
                       Optional ByVal DivisionCount As Integer = 5, Optional ByVal BoundBackoff As Double = 0)

            'an initial guess is offered as to an estimate of where the root will be
            'with this information in hand, the root finder will backoff on the boundaries
            'unless the intial guess is really large, to try and determine what a reasonable
            'boundspace might look like.
            'if the initial guess is too close to the bounds,
            'it is assumed to be narrower than the absolute minimum tolerance, or the
            'narrower than a certain percentage of the backed off boundaries in which case
            'we wish to bound it within that min level not the original level

            MyBase.New(MaximumIterations, Tolerance, BoundLow, BoundHigh, 30, DivisionCount, BoundBackoff)

            GuessOffset = Math.Abs(GuessOffset)
            Me._UseAdvBracket = True

            'this is unadjusted on purpose
            Me.GuessOffsetAbsolute = GuessOffset

            Dim LowerBound As Double
            Dim UpperBound As Double
            Dim InitBracketSpread As Double
            Dim InitLowerBound As Double
            Dim InitUpperBound As Double
            Dim BoundSpread As Double
            Dim BoundLimitedSpread As Double
            Dim LowerBoundIntersection As Double

            LowerBound = Guess - GuessOffset
            UpperBound = Guess + GuessOffset
            InitBracketSpread = 2 * GuessOffset

            If InitBracketSpread < (2 * Me.AbsoluteTolerance) Then

                'squeeze the bounds to fit, causing it to overlap the guess slightly
                'and keep the spread just tall enough to cover the tolerance level
                'top and bottom are equally skew from the guess
                LowerBound = Guess - Me.AbsoluteTolerance
                UpperBound = Guess + Me.AbsoluteTolerance
                InitBracketSpread = 2 * Me.AbsoluteTolerance

            End If

            ' Same backoff arithmetic as the Brent guess constructor: bounds [0, 100] with backoff
            ' 0.1 confine the bracket to [5, 95].
            BoundSpread = Me.BoundHigh - Me.BoundLow
            BoundLimitedSpread = BoundSpread * (1 - Me.BoundBackoff)
            LowerBoundIntersection = (BoundSpread - BoundLimitedSpread) / 2

            InitLowerBound = Me.BoundLow + LowerBoundIntersection
            InitUpperBound = Me.BoundHigh - LowerBoundIntersection

            If InitBracketSpread > BoundLimitedSpread Then
                LowerBound = InitLowerBound
                UpperBound = InitUpperBound
            Else
                'move the lowerbound and upperbound inward
                'this brings the bounds inside of their normally imposed limits
                'by the Function Logic subroutine, which pushes them out about
                'half a percent.  inward by this percentage could potentially
                'create a bound space twice as large as the tolerance level
                'without the inward push it may squeek right over the tolerance level
                'because quite often, BoundHigh and BoundLow are really close together
                'as Objective values get right next to y-int
                'in the case of RetirementZeroObj, which is a logistic function in this
                'case the range would be between +1 and -1 and pretty far apart
                If LowerBound < InitLowerBound Then
                    LowerBound = InitLowerBound
                    UpperBound = InitLowerBound + InitBracketSpread
                ElseIf UpperBound > InitUpperBound Then
                    LowerBound = InitUpperBound - InitBracketSpread
                    UpperBound = InitUpperBound
                End If
            End If

            'assume the initial guess for the root is the midpoint
            'between the two bounds.  if this is not in fact true, it is
            'really of no consequence how much the root finder shifts
            'to start iterating to the found boundaries, for all intents and
            'purposes, the initial guess is here used to represent how inaccurate
            'the first guess is

            'make sure bounds are within their low and high
            Me.AddEvaluationToQueue(LowerBound)
            Me.AddEvaluationToQueue(UpperBound)

            Me.BracketLow_Index = 0
            Me.BracketHigh_Index = 1
            ' _InitialGuess becomes the final bracket's midpoint, not the Guess argument; for [5,
            ' 6] it is 5.5.
            Me._InitialGuess = (LowerBound + UpperBound) / 2

        End Sub

        Friend Sub New(ByVal InitialGuess As Double, ByVal RelativeInitialBandwidth As Double, ByVal AbsoluteInitialBandwidth As Double, ByVal BoundLow As Double, ByVal BoundHigh As Double, ByVal MaximumIterations As Integer, ByVal Tolerance As Double, _
                       Optional ByVal AllowSmallObjConvergence As Boolean = False, Optional ByVal DivisionCount As Integer = 5, Optional ByVal BoundBackoff As Double = 0)

            'an initial guess is offered as to an estimate of where the root will be
            'with this information in hand, the root finder will backoff on the boundaries
            'unless the intial guess is really large, to try and determine what a reasonable
            'boundspace might look like.
            'if the initial guess is too close to the bounds,
            'it is assumed to be narrower than the absolute minimum tolerance, or the
            'narrower than a certain percentage of the backed off boundaries in which case
            'we wish to bound it within that min level not the original level
            MyBase.New(MaximumIterations, Tolerance, BoundLow, BoundHigh, 30, DivisionCount, BoundBackoff)

            Me._UseAdvBracket = True
            Me._AllowSmallObjConvergence = AllowSmallObjConvergence
            Me._FirstNewtonIter = True
            Me.InitialGuess = InitialGuess

            'this is unadjusted on purpose
            Me.GuessOffsetAbsolute = Math.Abs(AbsoluteInitialBandwidth)
            Me.GuessOffsetRelative = Math.Abs(RelativeInitialBandwidth)

            Dim LowerBound As Double
            Dim UpperBound As Double

            GetInBoundZone(LowerBound, UpperBound)

            ' As in Brent, an evaluated guess is record 0, which IsSetupValid and the first
            ' CalcNextIteration read.
            If Me.InitialGuess > LowerBound AndAlso Me.InitialGuess < UpperBound Then
                Me.AddEvaluationToQueue(Me.InitialGuess)
                Me._EvaluateGuess = True
                Me.BracketLow_Index = 1
                Me.BracketHigh_Index = 2
            Else
                Me._EvaluateGuess = False
                Me.BracketLow_Index = 0
                Me.BracketHigh_Index = 1
            End If

            'make sure bounds are within their low and high
            Me.AddEvaluationToQueue(LowerBound)
            Me.AddEvaluationToQueue(UpperBound)

        End Sub

        ''' <remarks>
        ''' This algorithm is a combination of Newton's method and the bisection method.
        ''' Safety checks, based on the Gear Algorithm, fall back on the bisection method when
        ''' a sufficiently large step in the Newton's method acspect of the algorithm.
        ''' 
        ''' An ideal ratio of one root solution every three iterations, i.e. two bisection steps
        ''' per Newton solution, is promised by the method.
        ''' </remarks>
        Protected Overrides Sub CalcNextIteration()

            'using a figure 9.4 shaped bracket, calculate the derivative slope for three cases:
            'A) the midpoint, B) the upper bound, and C) the lower bound.

            'if |Case A| > |Case B + Case C|, the tangent is greater than a bisector step, so do Newton's method
            'if |Case A| <= |Case B + Case C|, the tangent is less than the bisector step, so do Bisection method instread
            'Determine which of these two methods are used, and calculate a newton step distance variable "Delta" for
            'the Newton's method option.  This is not neccessary for the bisector method, as the correction factor
            'is nothing more than the exact width of the bounded region, which can be calculated from the real independent
            'variables stored in memory

            Dim nextVar As Double
            Dim iCaseA As Integer
            Dim BisectCorrected As Boolean
            Dim CaseAandCGoForNewton As Boolean           'both Case A and C go for the same square root calculation, true if these cases match
            Dim LargeTangentStep As Boolean

            ' On the first call the reference point is the evaluated guess, record 0, if one was
            ' used, and otherwise the low bracket. Later calls use the newest evaluation.
            If Me._FirstNewtonIter Then
                If Me._EvaluateGuess Then
                    'always use the guess point as the reference point
                    'if the newton iteration is supposed to be using the bracket low point
                    iCaseA = 0
                Else
                    iCaseA = Me.BracketLow_Index
                End If
            Else
                iCaseA = Me.CurrentEval_Index
                ' Low and high are told apart by objective sign, not by variable. The new point
                ' replaces the end whose sign it shares, with zero counted as high, so the sign
                ' change is kept.
                If Me.ObjAt(iCaseA) < 0 Then
                    Me.BracketLow_Index = iCaseA
                Else
                    Me.BracketHigh_Index = iCaseA
                End If
            End If

            'calculate the slope of the tangent line from iCaseA to the lower and upper bounds 
            Dim iCaseB As Double = (Me.VarAt(iCaseA) - Me.VarAt(Me.BracketHigh_Index)) * Me.DerivAt(iCaseA) - Me.ObjAt(iCaseA)
            Dim iCaseC As Double = (Me.VarAt(iCaseA) - Me.VarAt(Me.BracketLow_Index)) * Me.DerivAt(iCaseA) - Me.ObjAt(iCaseA)

            ' Newton's point x - f/f' lies between the brackets only when these two values have
            ' opposite signs; a positive product means it would leave the bracket. Example for
            ' f(x) = x - 1, f' = 1, x = 2 on [0, 3]: CaseB = -2 and CaseC = 1, so the product is
            ' -2 and the Newton step goes to 1.
            CaseAandCGoForNewton = (iCaseB * iCaseC > 0)

            'go to conventional Newton unless the bound is not
            'converging quickly enough
            LargeTangentStep = (Math.Abs(2 * Me.ObjAt(iCaseA)) > Math.Abs(Me._DeltaOld * Me.DerivAt(iCaseA)) AndAlso Not Me._FirstNewtonIter)
            ' The test above reads the step before last, so the history shifts only after it. The
            ' condition |2f| > |DeltaOld * f'| means the Newton step would exceed half that step
            ' and convergence is too slow, so bisection is chosen; the first iteration skips this
            ' test.
            Me._DeltaOld = Me._Delta

            'delta old stays the same here if the default = default delta
            'this only might change delta condition if some other condition overtakes it
            'in which case delta here would represent the distance

            'here the tangent line slope is checked to make sure that the Newton step is taking the
            'function closer to the root.  If it is not, too large, the Bisection method is used,

            If Math.Abs(Me._DeltaOld) < Me.BracketTolerance(Me.VarAt(iCaseA)) Then LargeTangentStep = True

            ' A step before last shorter than the tolerance also forces bisection, through
            ' LargeTangentStep.
            BisectCorrected = (CaseAandCGoForNewton Or LargeTangentStep)

            If BisectCorrected Then

                'set delta
                'delta set here with no lower bound limit
                'force it to be half step into the zone
                'and a newt variable set halfway into the zone
                Me._Delta = (Me.VarAt(Me.BracketHigh_Index) - Me.VarAt(Me.BracketLow_Index)) / 2
                ' Since low and high are ordered by objective sign, high's variable may be below
                ' low's. Delta is then negative and low + Delta is still the midpoint.
                nextVar = Me.VarAt(Me.BracketLow_Index) + Me._Delta

            Else

                'if bisection method is not used, delta is calculated directly from the first derivative
                'of the function at the point.  this allows the newton step to only consider values that improve upon
                'the objective value
                'calculate delta with no lowerbound limit
                'set new delta to be a newton step using the current function

                'x1 - x0 = -1* f(x)/f'(x)                    
                Me._Delta = -Me.ObjAt(iCaseA) / Me.DerivAt(iCaseA)
                ' With a zero derivative both case values equal -f, whose product is positive for
                ' any non-zero f, so bisection is taken instead. Example for f(x) = x^2 - 2 at x =
                ' 1: f = -1, f' = 2, Delta = 0.5, and the next point is 1.5.
                nextVar = Me.VarAt(iCaseA) + Me._Delta

            End If

            Me.AddEvaluationToQueue(nextVar)
            If Me._FirstNewtonIter Then
                Me._FirstNewtonIter = False
            End If

        End Sub

        ''' <summary>
        ''' Adds the objective resulting from a particular variable input into the root finder.  Root will continue
        ''' to search for its next required variable until all of the requirements for convergence are satisfied.
        ''' </summary>
        ''' <param name="Variable">Input to the objective function</param>
        ''' <param name="Objective">Output from the objective function, given the variable input</param>
        ''' <param name="Derivative">Derivative of the objective function, given the input (commonly deonte as f'(x))</param>
        ''' <remarks>Convergence is dependent upon self-defined tolerance conditions.</remarks>
        Friend Sub AddEvaluation(ByVal Variable As Double, ByVal Objective As Double, ByVal Derivative As Double)

            ' Both objective and derivative are checked because the Newton step divides by the
            ' derivative. The checks apply only while Running, but the record is always stored so
            ' indices keep matching the queue order.
            If Me.State = RootFinderStateEnum.Running Then
                If Double.IsNaN(Objective) OrElse Double.IsInfinity(Objective) OrElse _
                    Double.IsNaN(Derivative) OrElse Double.IsInfinity(Derivative) Then
                    Me.IterationError = RootFinderErrorEnum.UndefinedFunction
                End If
            End If

            Me.AddRecordToEvaluationList(New Double() {Variable, Objective, Derivative})

        End Sub

        ''' <remarks>
        ''' This algorithm is a combination of Newton's method and the bisection method.
        ''' Safety checks, based on the Gear Algorithm, fall back on the bisection method when
        ''' a sufficiently large step in the Newton's method acspect of the algorithm.
        ''' 
        ''' An ideal ratio of one root solution every three iterations, i.e. two bisection steps
        ''' per Newton solution, is promised by the method.
        ''' </remarks>
        Protected Overrides Function IsSetupValid() As Boolean

            Dim SetupValid As Boolean

            If Me._UseAdvBracket Then

                Me.AdvancedBracketSearch()

                If Me.BracketSearchState = BracketSearchStateEnum.OKToSearch Then
                    'can't even check for brent, it is not valid unless bracketed
                    'note that the advanced bracket search splits whatever bracket it finds
                    'into even subdivisions and then recursively checks all i's and i+1's to
                    'confirm that they bracket the zero point.  this ensures that any bracket
                    'passed the check will be bracketed                    
                    SetupValid = True
                Else
                    'evaluate error state
                    Select Case Me.BracketSearchState
                        Case BracketSearchStateEnum.Edge
                            'edge of defined region located
                            Me.IterationError = RootFinderErrorEnum.EdgeOfDefinedRegionLocated
                        Case BracketSearchStateEnum.NoApparentRootsUndefinedBounds
                            'cant determine if root in defined region or not until manual bounds entered
                            Me.IterationError = RootFinderErrorEnum.NoApparentRootsUndefinedBounds
                        Case BracketSearchStateEnum.ZeroOrEven
                            'possibly causing an error, bracket check found no bracket but
                            'that the bounds touch, apparent root causes no error, but
                            'even button are touching so, root and contact
                            Me.IterationError = RootFinderErrorEnum.ZeroOrEvenCountRootsInBracket
                        Case BracketSearchStateEnum.GapsInFunction
                            'advanced bracket search cant function properly
                            'with gaps in the function around its lower bound
                            'or between its inner bounds.  lockout this condition
                            'with an error state
                            Me.IterationError = RootFinderErrorEnum.GapsInFunction
                    End Select
                    SetupValid = False
                End If

            Else

                If Me.BracketCheck Then
                    'can't even check for brent, it is not valid unless bracketed
                    SetupValid = True
                Else
                    SetupValid = False
                End If

            End If

            If SetupValid Then
                ' The guess replaces whichever bracket end keeps the sign change, which narrows
                ' the starting bracket.
                If Me._EvaluateGuess AndAlso Me.InitialGuess > Me.VarAt(Me.BracketLow_Index) AndAlso Me.InitialGuess < Me.VarAt(Me.BracketHigh_Index) Then
                    'intial guess is within bounds
                    'if it goes false, it needs to "lock and load"
                    If Me.IsBracketedBy(0, Me.BracketLow_Index) Then
                        'if the guess point and the low bracket enclose the root
                        'replace the high bracket with the guess point
                        Me.BracketHigh_Index = 0
                    Else
                        'overwrite the low bracket
                        Me.BracketLow_Index = 0
                    End If
                Else
                    'the inital guess is not used to create a bracket
                    Me._EvaluateGuess = False
                End If

                'assume that the initial evaluation, the low bound, always
                'resides to the left of the high boundaryn i.e. lower
                'once the brackets are set in place, make sure that 
                'lowbracket is really on the left side of the x-axis
                If Me.ObjAt(Me.BracketLow_Index) > 0 Then
                    ' After this swap the low bracket does not hold a positive objective.
                    ' CalcNextIteration keeps that rule when it replaces a bracket end.
                    Dim swap As Integer = Me.BracketLow_Index
                    Me.BracketLow_Index = Me.BracketHigh_Index
                    Me.BracketHigh_Index = swap
                End If

                ' Both step histories start at the full bracket width, so the tolerance test in
                ' the first CalcNextIteration forces bisection only when the bracket is already
                ' narrower than the tolerance.
                Me._DeltaOld = Math.Abs(Me.VarAt(Me.BracketHigh_Index) - Me.VarAt(Me.BracketLow_Index))
                Me._Delta = Me._DeltaOld
                Return True
            Else
                Return False
            End If

        End Function

        ''' <summary>
        ''' Used when attempting to evaluate a bad value
        ''' </summary>
        ''' <param name="ErrorVariable"></param>
        ''' <remarks></remarks>
        Friend Overrides Sub AddErroredEvaluation(ByVal ErrorVariable As Double)
            Me.AddEvaluation(ErrorVariable, Double.NaN, Double.NaN)
        End Sub

        ''' <remarks>
        ''' This algorithm is a combination of Newton's method and the bisection method.
        ''' Safety checks, based on the Gear Algorithm, fall back on the bisection method when
        ''' a sufficiently large step in the Newton's method acspect of the algorithm.
        ''' 
        ''' An ideal ratio of one root solution every three iterations, i.e. two bisection steps
        ''' per Newton solution, is promised by the method.
        ''' </remarks>
        Protected Overrides Function IsConverged() As Boolean

            'when dealing with root finder algorithms, a smaller function value can be very deceiving
            'if the function is flat relativeable to its boundaries.  this is because root finder also tend
            'to converge relative to the function boundaries with respect to its tolerance.
            'if the function is steep within its boundary, a smaller Objective value yields a 
            'disproportionately small "Variable" value.  
            'If on the other hand, the objective function value does not tend to follow a stiff path
            'between its boundaries i.e. it is very flat or highly irregular, a smaller objective may or may not
            'translate into a smaller Variable value.  Attaining an excessively small objective value
            'in this erratic situation requires a disproportionately significant change in variable value
            'For this reason, a flag is provided allowing convergence on a sufficiently small
            'objective value alone.
            'otherwise the criterion for convergence is that either the bisection bracket or the function evaluation itself
            'shrinks below the tolerance level

            If Me._AllowSmallObjConvergence AndAlso Math.Abs(Me.ObjAt(Me.CurrentEval_Index)) < Me.AbsoluteTolerance Then
                Return True
            End If

            ' Abs makes the half-width test work even though low and high are ordered by sign
            ' rather than by variable.
            If Math.Abs(Me.ObjAt(Me.CurrentEval_Index)) = 0 OrElse _
                (Math.Abs(Me.VarAt(Me.BracketHigh_Index) - Me.VarAt(Me.BracketLow_Index)) / 2 <= Me.BracketTolerance(Me.VarAt(Me.CurrentEval_Index))) Then
                Return True

            Else

                Return False
            End If

        End Function

        Protected Overrides Sub ShowDebugInfo()

            If Me.DebugLevel = RootFinderDebugEnum.Minimal Then

                'iteration count should have four place
                'large objective scores, so as assume
                'xE+XXX as the norm.  The sign will always
                'be in th first column however
                Debug.Print("Iteration #" & Me.IterationCount.ToString("D4") & vbTab _
                & "Variable: " & String.Format("{0,24:E16}", Me.VarAt(Me.CurrentEval_Index)) & vbTab _
                & "Objective: " & String.Format("{0,24:E16}", Me.ObjAt(Me.CurrentEval_Index)))

            ElseIf Me.DebugLevel = RootFinderDebugEnum.Verbose Then

                Debug.Print("Iteration #" & Me.IterationCount.ToString("D4") & vbTab _
                & "Variable: " & String.Format("{0,24:E16}", Me.VarAt(Me.CurrentEval_Index)) & vbTab _
                & "Objective: " & String.Format("{0,24:E16}", Me.ObjAt(Me.CurrentEval_Index)) & vbTab _
                & "Bracket Low: " & String.Format("{0,24:E16}", Me.VarAt(Me.BracketLow_Index)) & vbTab _
                & "Bracket High: " & String.Format("{0,24:E16}", Me.VarAt(Me.BracketHigh_Index)) & vbTab _
                & "Best Root: " & String.Format("{0,24:E16}", Me.SmallestRoot) & vbTab _
                & "State: " & Me.State.ToString)

            End If

        End Sub

    End Class

    ''' <summary>
    ''' Newton's Method for locating a root of a function, given an initial starting estimate guess of the root.  
    ''' The algorithm does NOT provide underlying protection from introducing excessively large or undefined 
    ''' derivatives and is subject to failure when these situations are preent, and no solution can be identified.
    ''' </summary>
    ''' <remarks></remarks>
    Partial Friend Class NewtonUnbracketed
        Inherits RootFinderBaseClass

        ''' <summary>
        ''' Overload constructor for setting a Bracketless instance of a root finder using Newton's method,
        ''' given an initial variable (not objective value) guess.
        ''' </summary>
        ''' <param name="InitialGuess">Initial Guess of the Variable (x in f'(x))</param>
        ''' <param name="MaximumIterations">Maximum number of iterations allowed to pass before error condition invoked</param>
        ''' <param name="Tolerance">Specified tolerance between evaluation points that determine when two points are 
        ''' close enough together in order to consider it converged</param>
        ''' <remarks></remarks>
        Friend Sub New(ByVal InitialGuess As Double, ByVal MaximumIterations As Integer, ByVal Tolerance As Double)
            ' NaN bounds mean no bracket is kept, and the search starts from the single queued
            ' guess.
            MyBase.New(MaximumIterations, Tolerance, Double.NaN, Double.NaN, 30, 5, 0)
            Me.AddEvaluationToQueue(InitialGuess)
        End Sub

        Protected Overrides Sub CalcNextIteration()
            'get next value of x along the newton path as
            'current variable - function value / derivative
            'according to the newton formula of
            'z = x - f(x)/f'(x)
            Dim NextX As Double = Me.VarAt(Me.CurrentEval_Index) - Me.ObjAt(Me.CurrentEval_Index) / Me.DerivAt(Me.CurrentEval_Index)
            ' Example for f(x) = x^2 - 4 at x = 3: f = 5, f' = 6, and the next x is 3 - 5/6, about
            ' 2.1667. No bracket limits this step.
            Me.AddEvaluationToQueue(NextX)
        End Sub

        ''' <summary>
        ''' Adds the objective resulting from a particular variable input into the root finder.  Root will continue
        ''' to search for its next required variable until all of the requirements for convergence are satisfied.
        ''' </summary>
        ''' <param name="Variable">Input to the objective function</param>
        ''' <param name="Objective">Output from the objective function, given the variable input</param>
        ''' <param name="Derivative">Derivative of the objective function, given the input (commonly deonte as f'(x))</param>
        ''' <remarks>Convergence is dependent upon self-defined tolerance conditions.</remarks>
        Friend Sub AddEvaluation(ByVal Variable As Double, ByVal Objective As Double, ByVal Derivative As Double)

            ' Unlike the bracketed classes, these checks run in every state, not only while
            ' Running.
            If Double.IsNaN(Objective) OrElse Double.IsInfinity(Objective) OrElse _
                Double.IsNaN(Derivative) OrElse Double.IsInfinity(Derivative) Then
                Me.IterationError = RootFinderErrorEnum.UndefinedFunction
            End If

            ' A zero derivative is flagged because the next step divides by it.
            If Derivative = 0 Then
                Me.IterationError = RootFinderErrorEnum.UndefinedFunction
            End If

            Me.AddRecordToEvaluationList(New Double() {Variable, Objective, Derivative})

        End Sub

        ''' <remarks>
        ''' Automatically returns true for Newton's method as long as the first guess is provided
        ''' and the user has not called for an error condition to be activated
        ''' </remarks>
        Protected Overrides Function IsSetupValid() As Boolean
            'if we made it to the IterationProcedure, the setup is alwasy valid
            'for Newtons methodn, but we need to let the gui know it
            'failed during the calcuation
            Return True
        End Function

        ''' <summary>
        ''' Used when attempting to evaluate a bad value
        ''' </summary>
        ''' <param name="ErrorVariable"></param>
        ''' <remarks></remarks>
        Friend Overrides Sub AddErroredEvaluation(ByVal ErrorVariable As Double)
            Me.AddEvaluation(ErrorVariable, Double.NaN, Double.NaN)
        End Sub
    End Class

End Module
