' Provides the bracket-search state machine and evaluation bookkeeping shared by one-dimensional
' root finders, plus bisection, false-position and secant finders built on it. Points to try are
' queued with AddEvaluationToQueue and handed out by GetNextEvaluation. Results are recorded into
' Evaluations, and bracket indexes such as BracketLow_Index point into that list, often at slots
' that queued points have yet to fill. AdvancedBracketSearch reads the newest record and moves
' through its states, widening from the guess zone to the secant zone to the full bounds, until a
' sign change is bracketed or an outcome state is set. Each finder then supplies CalcNextIteration
' to queue its next point and IsConverged to stop, and setting any error through IterationError
' finishes the run, which IterationComplete reports.
Option Explicit On
Imports CodeBase.CommonRootFinders.RootFinderBaseClass
Imports System.Math
Partial Module CommonRootFinders
    Partial Friend MustInherit Class RootFinderBaseClass

#Region "Properties for States of the Iterator"

#Region "Bracket Search"

        ''' <summary>
        ''' Steps of the bracket search run by AdvancedBracketSearch. InitialCheck, Bisection and
        ''' Division are the working states it handles. OKToSearch, Edge, ZeroOrEven,
        ''' NoApparentRootsUndefinedBounds and GapsInFunction are outcomes it sets but does not
        ''' handle: entering with any of them reaches Case Else and throws, so the caller must act
        ''' on them first.
        ''' </summary>
        Protected Enum BracketSearchStateEnum
            InitialCheck
            Bisection
            Division
            OKToSearch
            Edge
            ZeroOrEven
            NoApparentRootsUndefinedBounds
            GapsInFunction
        End Enum

        ''' <summary>
        ''' How wide the current bracket attempt is. On a failed check AdvancedBracketSearch moves
        ''' Guess to Secant, and Guess or Secant to Bounded, the BoundLow to BoundHigh range. In
        ''' Bounded a failure becomes an outcome state instead.
        ''' </summary>
        Protected Enum CurrentSearchZoneEnum
            Guess
            Secant
            Bounded
        End Enum

#End Region

#End Region

#Region "Wrappers and Accessors for Bracket Searching"


        ''' <summary>
        ''' Returns Evaluations count for Returns Array Information at the index
        ''' </summary>
        Protected ReadOnly Property PreviousEval_Index() As Integer
            Get
                ' Second-to-last record, or -1 when only one exists; Division and the secant
                ' convergence test use it to pair the two newest evaluations.
                Return Evaluations.Count - 2
            End Get
        End Property

        ''' <summary>
        ''' Returns Evaluations count for Returns Array Information at the index
        ''' </summary>
        Protected ReadOnly Property CurrentEval_Index() As Integer
            Get
                Return Evaluations.Count - 1
            End Get
        End Property

        ''' <summary>
        ''' Returns Evaluations count for the next evaluation index to be added
        ''' </summary>
        Protected ReadOnly Property NextEval_Index() As Integer
            Get
                ' This is the index the next recorded evaluation will take, not a position in the
                ' queue. Setting a bracket index to it right after queueing a point makes it refer
                ' to that point once it is evaluated. That holds only if queued points are
                ' recorded in queue order with nothing recorded in between.
                Return Evaluations.Count
            End Get
        End Property

        ''' <summary>
        ''' Distance under which two points count as the same location: an epsilon term scaled by
        ''' the magnitude of GivenValue plus half of AbsoluteTolerance. Example: at GivenValue 0
        ''' with AbsoluteTolerance 1e-6 the result is 5e-7, and larger magnitudes add the epsilon
        ''' term. Declared Default, so it also answers Me(x).
        ''' </summary>
        Protected Default ReadOnly Property BracketTolerance(GivenValue As Double) As Double
            Get
                Return 2 * _MachineEpsilon * Abs(GivenValue) + 0.5 * AbsoluteTolerance
            End Get
        End Property

        ''' <summary>
        ''' Returns the variable of the evaluation with the smallest objective
        ''' </summary>
        Friend ReadOnly Property SmallestRoot() As Double
            Get
                Return _SmallestObjVariable
            End Get
        End Property

        ''' <summary>
        ''' Returns the smallest objective evaluated
        ''' </summary>
        Friend ReadOnly Property SmallesetObjective() As Double
            Get
                ' Paired with SmallestRoot in the finish messages of IterationComplete.
                Return _SmallestObjective
            End Get
        End Property

        ''' <summary>
        ''' Error state of the iterator. Setting any error finishes the iteration.
        ''' </summary>
        Protected Property IterationError() As RootFinderErrorEnum
            Get
                Return _Error
            End Get
            Set(value As RootFinderErrorEnum)
                _Error = value
                ' Any value other than None ends the run at once by setting State to Finished;
                ' assigning None leaves State unchanged, so clearing an error does not resume a
                ' finished run.
                If _Error <> RootFinderErrorEnum.None Then State = RootFinderStateEnum.Finished
            End Set
        End Property

        ''' <summary>
        ''' Returns the variable of the evaluation at the index
        ''' </summary>
        Protected ReadOnly Property VarAt(Index As Integer) As Double
            Get
                ' Indexes at or past the end of Evaluations yield NaN. This lets callers read a
                ' slot reserved for a queued point before it is evaluated; the NaN then fails the
                ' defined checks and IsBracketedBy.
                If Evaluations.Count > Index Then
                    ' Each record holds the variable at position 0, the objective at 1, the first
                    ' derivative at 2 and the second derivative at 3, as read by these four
                    ' accessors.
                    Return Evaluations(Index)(0)
                Else
                    Return Double.NaN
                End If
            End Get
        End Property

        ''' <summary>
        ''' Returns the objective of the evaluation at the index
        ''' </summary>
        Protected ReadOnly Property ObjAt(Index As Integer) As Double
            Get
                If Evaluations.Count > Index Then
                    Return Evaluations(Index)(1)
                Else
                    Return Double.NaN
                End If
            End Get
        End Property

        ''' <summary>
        ''' Returns the derivative of the evaluation at the index
        ''' </summary>
        Protected ReadOnly Property DerivAt(Index As Integer) As Double
            Get
                If Evaluations.Count > Index Then
                    Return Evaluations(Index)(2)
                Else
                    Return Double.NaN
                End If
            End Get
        End Property

        ''' <summary>
        ''' Returns the second derivative of the evaluation at the index
        ''' </summary>
        Protected ReadOnly Property SecondDerivAt(Index As Integer) As Double
            Get
                If Evaluations.Count > Index Then
                    Return Evaluations(Index)(3)
                Else
                    Return Double.NaN
                End If
            End Get
        End Property

        ''' <summary>
        ''' Returns true if the objectives at the two indexes have opposite signs
        ''' </summary>
        Protected ReadOnly Property IsBracketedBy(Index1 As Integer, Index2 As Integer) As Boolean
            Get
                ' A product below zero means strictly opposite signs. A zero or NaN objective at
                ' either end makes the product zero or NaN, so the result is False. Example:
                ' objectives -2 and 3 give -6, so True.
                Return ObjAt(Index1) * ObjAt(Index2) < 0
            End Get
        End Property

#End Region

#Region "Function to Adavance Bracket Search State"

        ''' <summary>
        ''' Advances the bracket search one step using the newest evaluation, either queueing more
        ''' points or setting an outcome in BracketSearchState. Points it queues must be evaluated
        ''' and recorded before the next call, because that call reads them through
        ''' CurrentEval_Index and the bracket indexes.
        ''' </summary>
        Protected Sub AdvancedBracketSearch()

            If DebugLevel = RootFinderDebugEnum.Verbose Then Debug.Print("Entering Bracket Search...")
            If DebugLevel = RootFinderDebugEnum.Verbose Then Debug.Print("---Bracket Search: Current Zone = " & CurrentSearchZone.ToString)
            Dim NewVariable As Double
            Dim RandomVariable As Double

            ' An exact zero at the newest point ends the whole run at once, whichever bracket
            ' state is active.
            If ObjAt(CurrentEval_Index) = 0 Then
                If DebugLevel = RootFinderDebugEnum.Verbose Then Debug.Print("---Bracket Search: Current Objective is exactly zero - stop with result.")
                State = RootFinderStateEnum.Finished
                Exit Sub
            End If
            Select Case BracketSearchState
                Case BracketSearchStateEnum.InitialCheck
                    If DebugLevel = RootFinderDebugEnum.Verbose Then Debug.Print("---Bracket Search: Initial Checks")
                    ' A bracket end counts as defined only if its objective is finite; NaN also
                    ' arises when the index points past the recorded evaluations.
                    Dim LowIsDefined As Boolean = Not Double.IsNaN(ObjAt(BracketLow_Index)) AndAlso Not Double.IsInfinity(ObjAt(BracketLow_Index))
                    Dim HighIsDefined As Boolean = Not Double.IsNaN(ObjAt(BracketHigh_Index)) AndAlso Not Double.IsInfinity(ObjAt(BracketHigh_Index))
                    If LowIsDefined AndAlso HighIsDefined Then
                        If DebugLevel = RootFinderDebugEnum.Verbose Then Debug.Print("---Bracket Search: Both Brackets are defined")
                        ' Reached when an earlier, narrower attempt found an undefined end and
                        ' this wider pair is fully defined. The flag is set in the two other
                        ' InitialCheck branches and is not cleared in this method.
                        If IsNarrowerZonePartial Then
                            If DebugLevel = RootFinderDebugEnum.Verbose Then Debug.Print("---Bracket Search: A previous, narrower bracket was only partially defined")
                            BracketSearchState = BracketSearchStateEnum.GapsInFunction
                        ElseIf IsBracketedBy(BracketLow_Index, BracketHigh_Index) Then 'Do they bracket a root?
                            If DebugLevel = RootFinderDebugEnum.Verbose Then Debug.Print("---Bracket Search: Root is Bracketed, OK TO SEARCH")
                            BracketSearchState = BracketSearchStateEnum.OKToSearch
                        Else
                            If DebugLevel = RootFinderDebugEnum.Verbose Then Debug.Print("---Bracket Search: Root is NOT Bracketed")
                            Select Case CurrentSearchZone
                                Case CurrentSearchZoneEnum.Guess
                                    If DebugLevel = RootFinderDebugEnum.Verbose Then Debug.Print("---Bracket Search: Currently in Guess Zone, transition to Secant Zone, reset to initial state")
                                    ' This is the false-position line through the two same-signed
                                    ' ends, extended to where it crosses zero. Example: (1, 2) and
                                    ' (2, 1) give 1 - 2*(1)/(-1) = 3. The result is stored as
                                    ' InitialGuess before GetInBoundZone supplies the new pair.
                                    InitialGuess = VarAt(BracketLow_Index) - ObjAt(BracketLow_Index) * (VarAt(BracketHigh_Index) - VarAt(BracketLow_Index)) / (ObjAt(BracketHigh_Index) - ObjAt(BracketLow_Index))
                                    GetInBoundZone(RandomVariable, NewVariable)
                                    AddEvaluationToQueue(RandomVariable)
                                    ' The first queued point will be recorded at NextEval_Index,
                                    ' so the low end refers to it.
                                    BracketLow_Index = NextEval_Index
                                    AddEvaluationToQueue(NewVariable)
                                    ' Queueing does not change Evaluations.Count, so the second
                                    ' queued point's slot is NextEval_Index plus one.
                                    BracketHigh_Index = NextEval_Index + 1
                                    CurrentSearchZone = CurrentSearchZoneEnum.Secant
                                    BracketSearchState = BracketSearchStateEnum.InitialCheck
                                    ' Zone, bracket state and outer state are all reset so the new
                                    ' pair goes through InitialCheck once both points are
                                    ' evaluated.
                                    State = RootFinderStateEnum.Initialized
                                Case CurrentSearchZoneEnum.Secant
                                    If DebugLevel = RootFinderDebugEnum.Verbose Then Debug.Print("---Bracket Search: Currently in Secant Zone, fall back to Bounded Zone, reset to initial state")
                                    ' Falls back to the full bounds, with the same slot mapping as
                                    ' the Guess case.
                                    AddEvaluationToQueue(BoundLow)
                                    BracketLow_Index = NextEval_Index
                                    AddEvaluationToQueue(BoundHigh)
                                    BracketHigh_Index = NextEval_Index + 1
                                    CurrentSearchZone = CurrentSearchZoneEnum.Bounded
                                    BracketSearchState = BracketSearchStateEnum.InitialCheck
                                    State = RootFinderStateEnum.Initialized
                                Case CurrentSearchZoneEnum.Bounded
                                    If DebugLevel = RootFinderDebugEnum.Verbose Then Debug.Print("---Bracket Search: Currently in Bounded Zone, NO ROOTS IN SEARCH SPACE")
                                    ' Both ends are defined with the same sign across the full
                                    ' bounds, so the search ends with ZeroOrEven instead of
                                    ' queueing more points.
                                    BracketSearchState = BracketSearchStateEnum.ZeroOrEven
                            End Select

                        End If

                    ElseIf Not LowIsDefined AndAlso Not HighIsDefined Then
                        If DebugLevel = RootFinderDebugEnum.Verbose Then Debug.Print("---Bracket Search: Neither Bracket defined")
                        ' Records that this zone had an undefined end, so a later, wider zone that
                        ' is fully defined is sent to GapsInFunction.
                        IsNarrowerZonePartial = True
                        ' The Secant zone widens to the bounds instead of searching by division;
                        ' the Guess and Bounded zones fall through to division.
                        If CurrentSearchZone = CurrentSearchZoneEnum.Secant Then
                            If DebugLevel = RootFinderDebugEnum.Verbose Then Debug.Print("---Bracket Search: In secant zone, fall back to bounded zone")
                            AddEvaluationToQueue(BoundLow)
                            BracketLow_Index = NextEval_Index
                            AddEvaluationToQueue(BoundHigh)
                            BracketHigh_Index = NextEval_Index + 1
                            CurrentSearchZone = CurrentSearchZoneEnum.Bounded
                            BracketSearchState = BracketSearchStateEnum.InitialCheck
                            State = RootFinderStateEnum.Initialized
                        Else
                            If DebugLevel = RootFinderDebugEnum.Verbose Then Debug.Print("---Bracket Search: Attempt search by division")
                            DivisionCurrentCount = 0
                            ' The range is split into DivisionCount equal steps, searched upward
                            ' from the lower end. Example: ends 0 and 10 with DivisionCount 5
                            ' give a width of 2 and a first probe at 2.
                            DivisionWidth = Abs((VarAt(BracketHigh_Index) - VarAt(BracketLow_Index)) / DivisionCount)
                            ' The probe is queued without moving the bracket indexes; Division
                            ' compares the two newest evaluations instead.
                            AddEvaluationToQueue(Min(VarAt(BracketLow_Index), VarAt(BracketHigh_Index)) + DivisionWidth)
                            BracketSearchState = BracketSearchStateEnum.Division
                        End If
                    Else
                        If DebugLevel = RootFinderDebugEnum.Verbose Then Debug.Print("---Bracket Search: One bracket is defined")
                        IsNarrowerZonePartial = True
                        If CurrentSearchZone = CurrentSearchZoneEnum.Secant Then
                            If DebugLevel = RootFinderDebugEnum.Verbose Then Debug.Print("---Bracket Search: In secant zone, fall back to bounded zone")
                            AddEvaluationToQueue(BoundLow)
                            BracketLow_Index = NextEval_Index
                            AddEvaluationToQueue(BoundHigh)
                            BracketHigh_Index = NextEval_Index + 1
                            CurrentSearchZone = CurrentSearchZoneEnum.Bounded
                            BracketSearchState = BracketSearchStateEnum.InitialCheck
                            State = RootFinderStateEnum.Initialized
                        Else
                            If DebugLevel = RootFinderDebugEnum.Verbose Then Debug.Print("---Bracket Search: attempt bisection")
                            ' BracketValid_Index marks the defined end. Within the Bisection state
                            ' it stays equal to one of the bracket indexes, and comparing them
                            ' tells which end to move.
                            If LowIsDefined Then BracketValid_Index = BracketLow_Index Else BracketValid_Index = BracketHigh_Index
                            ' Midpoint between the defined and undefined ends. Example: low 0
                            ' defined, high 10 undefined gives 5.
                            AddEvaluationToQueue((VarAt(BracketLow_Index) + VarAt(BracketHigh_Index)) / 2)
                            BracketSearchState = BracketSearchStateEnum.Bisection
                        End If
                    End If
                Case BracketSearchStateEnum.Bisection
                    If DebugLevel = RootFinderDebugEnum.Verbose Then Debug.Print("---Bracket Search: Running Bisection...")
                    ' Converged when the newest point lies within tolerance of the defined end
                    ' with no sign change between them, meaning the edge of the defined region has
                    ' been reached.
                    If Abs(VarAt(CurrentEval_Index) - VarAt(BracketValid_Index)) / 2 <= BracketTolerance(VarAt(CurrentEval_Index)) AndAlso _
                       Not IsBracketedBy(BracketValid_Index, CurrentEval_Index) Then 'Check for convergence test: Are we confident there are no roots
                        If DebugLevel = RootFinderDebugEnum.Verbose Then Debug.Print("---Bracket Search: The valid and midpoint locations have converged")
                        ' Narrower zones widen to the bounds; the Bounded zone reports Edge.
                        Select Case CurrentSearchZone
                            Case CurrentSearchZoneEnum.Guess, CurrentSearchZoneEnum.Secant 'if first, no brackets, or first bracket bad then revert to 
                                If DebugLevel = RootFinderDebugEnum.Verbose Then Debug.Print("---Bracket Search: Currently in Guess or Secant Zones, fall back to Bounded Zone")
                                AddEvaluationToQueue(BoundLow)
                                BracketLow_Index = NextEval_Index
                                AddEvaluationToQueue(BoundHigh)
                                BracketHigh_Index = NextEval_Index + 1
                                CurrentSearchZone = CurrentSearchZoneEnum.Bounded
                                BracketSearchState = BracketSearchStateEnum.InitialCheck
                                State = RootFinderStateEnum.Initialized
                            Case CurrentSearchZoneEnum.Bounded
                                If DebugLevel = RootFinderDebugEnum.Verbose Then Debug.Print("---Bracket Search: Currently in Bounded Zone, EDGE DETECTED")
                                BracketSearchState = BracketSearchStateEnum.Edge
                        End Select
                        ' Leaving here keeps the newest point from also being processed by the
                        ' steps below.
                        Exit Sub
                    End If
                    'The evaluation is not at valid bracket yet
                    If Not Double.IsNaN(ObjAt(CurrentEval_Index)) AndAlso Not Double.IsInfinity(ObjAt(CurrentEval_Index)) Then
                        If DebugLevel = RootFinderDebugEnum.Verbose Then Debug.Print("---Bracket Search: Midpoint guess is defined")
                        If IsBracketedBy(BracketValid_Index, CurrentEval_Index) Then 'Test for bractcet of roots by valid and midpooint
                            If DebugLevel = RootFinderDebugEnum.Verbose Then Debug.Print("---Bracket Search: Valid and midpoint bracket the solution, OK TO SEARCH")
                            ' The sign change lies between the defined end and the midpoint, so
                            ' the undefined end is replaced by the midpoint and the bracket is
                            ' ready.
                            If BracketValid_Index = BracketLow_Index Then BracketHigh_Index = CurrentEval_Index Else BracketLow_Index = CurrentEval_Index
                            BracketSearchState = BracketSearchStateEnum.OKToSearch
                        Else 'There is a valid root somewhere outside the valid and midpoint range
                            If DebugLevel = RootFinderDebugEnum.Verbose Then Debug.Print("---Bracket Search: Valid and midpoint do not bracket the solution")
                            If DebugLevel = RootFinderDebugEnum.Verbose Then Debug.Print("---Bracket Search: Search other side of range from midpoint")
                            ' With no sign change yet, the defined end moves up to the midpoint
                            ' and becomes the new defined end. The next midpoint probes the part
                            ' nearer the undefined end. Example: 0 defined, 10 undefined, and 5
                            ' defined with the same sign give bracket 5 to 10 and a probe at 7.5.
                            If BracketValid_Index = BracketLow_Index Then BracketLow_Index = CurrentEval_Index Else BracketHigh_Index = CurrentEval_Index
                            BracketValid_Index = CurrentEval_Index
                            AddEvaluationToQueue((VarAt(BracketLow_Index) + VarAt(BracketHigh_Index)) / 2)
                        End If
                    Else 'The midpoint is undefined, try again closer to the valid bracket
                        If DebugLevel = RootFinderDebugEnum.Verbose Then Debug.Print("---Bracket Search: Midpoint is not defined, try again closer to the valid bracket")
                        ' The undefined end moves in to the undefined midpoint, so probes close in
                        ' on the edge from the defined side. Example: 0 defined, 10 undefined and
                        ' 5 undefined give bracket 0 to 5 and a probe at 2.5.
                        If BracketValid_Index = BracketLow_Index Then BracketHigh_Index = CurrentEval_Index Else BracketLow_Index = CurrentEval_Index
                        AddEvaluationToQueue((VarAt(BracketLow_Index) + VarAt(BracketHigh_Index)) / 2)
                    End If


                Case BracketSearchStateEnum.Division
                    If DebugLevel = RootFinderDebugEnum.Verbose Then Debug.Print("---Bracket Search: Running division...")
                    ' A root is accepted only between two consecutive records that are both finite
                    ' and of opposite signs. On the first call the previous record is whichever
                    ' evaluation preceded the first probe.
                    If Not Double.IsNaN(ObjAt(PreviousEval_Index)) AndAlso Not Double.IsInfinity(ObjAt(PreviousEval_Index)) AndAlso _
                       Not Double.IsNaN(ObjAt(CurrentEval_Index)) AndAlso Not Double.IsInfinity(ObjAt(CurrentEval_Index)) Then
                        If IsBracketedBy(CurrentEval_Index, PreviousEval_Index) Then
                            If DebugLevel = RootFinderDebugEnum.Verbose Then Debug.Print("---Bracket Search: Last two guesses are defined and bracket a root, OK TO SEARCH")
                            BracketLow_Index = PreviousEval_Index
                            BracketHigh_Index = CurrentEval_Index
                            BracketSearchState = BracketSearchStateEnum.OKToSearch
                            Exit Sub
                        End If
                    End If
                    If DebugLevel = RootFinderDebugEnum.Verbose Then Debug.Print("---Bracket Search: Undefined point or non-bracket, move search up")
                    ' Counts probes after the first. With the example ends 0 and 10 and
                    ' DivisionCount 5, probes fall at 2, 4, 6, 8 and 10; after the probe at 10 the
                    ' count reaches 5 and the range counts as searched.
                    DivisionCurrentCount += 1
                    If DivisionCurrentCount < DivisionCount Then
                        AddEvaluationToQueue(VarAt(CurrentEval_Index) + DivisionWidth)
                    Else
                        If DebugLevel = RootFinderDebugEnum.Verbose Then Debug.Print("---Bracket Search: Entire range searched without root")
                        Select Case CurrentSearchZone
                            Case CurrentSearchZoneEnum.Guess, CurrentSearchZoneEnum.Secant 'if first, no brackets, or first bracket bad then revert to 
                                If DebugLevel = RootFinderDebugEnum.Verbose Then Debug.Print("---Bracket Search: Currently in Guess or Secant Zones, fall back to Bounded Zone")
                                AddEvaluationToQueue(BoundLow)
                                BracketLow_Index = NextEval_Index
                                AddEvaluationToQueue(BoundHigh)
                                BracketHigh_Index = NextEval_Index + 1
                                CurrentSearchZone = CurrentSearchZoneEnum.Bounded
                                BracketSearchState = BracketSearchStateEnum.InitialCheck
                                State = RootFinderStateEnum.Initialized
                            Case CurrentSearchZoneEnum.Bounded
                                If DebugLevel = RootFinderDebugEnum.Verbose Then Debug.Print("---Bracket Search: Currently in Bounded Zone, UNDEFINED FUNCTION")
                                ' In the Bounded zone no pair of consecutive probes gave a usable
                                ' sign change, so the search ends here.
                                BracketSearchState = BracketSearchStateEnum.NoApparentRootsUndefinedBounds
                        End Select
                    End If
                Case Else
                    ' OKToSearch and the outcome states all land here, so calling this method
                    ' again after an outcome throws.
                    Throw New Exception("The bracket search was entered with an invalid state.")

            End Select

        End Sub

#End Region

#Region "Subrooutines for Higher Level Control"

        Friend Sub ShowChart()
            ' Shows the recorded evaluations in a modal chart; Using disposes the form after the
            ' dialog closes.
            Using TestForm As New EvaluationChart(Evaluations)
                TestForm.ShowDialog()
            End Using
        End Sub

        ''' <summary>
        ''' Sets the debugging level for the code to print progress to the immiediate window.
        ''' </summary>
        ''' <param name="DebugLevel"></param>
        Friend Sub SetDebugLevel(DebugLevel As RootFinderDebugEnum)

            ' Me is needed because the parameter has the same name as the field.
            Me.DebugLevel = DebugLevel

        End Sub


#End Region


#Region "Internal use subroutines and functions"

        ''' <summary>
        ''' Private function to add an evaluation point to the evaluation queue
        ''' </summary>
        ''' <param name="EvaluationToAdd"></param>
        Protected Sub AddEvaluationToQueue(EvaluationToAdd As Double)

            ' GetNextEvaluation hands queued points out first-in, first-out, which is the order
            ' the slot arithmetic with NextEval_Index depends on.
            _EvalutationQueue.Enqueue(EvaluationToAdd)

        End Sub


        ''' <summary>
        ''' Adds a specified number of evenly spaced points in the bounded range to the evaluation list.
        ''' WARNING: This command will add the queue of evaluation points to include variable points
        ''' before possibly causing your root finder to exceed maximum iterations.
        ''' </summary>
        ''' <param name="Count"></param>
        Friend Sub AddTracePointsToQueue(Count As Integer)

            Dim TotalDif As Double = Abs(BoundHigh - BoundLow)
            ' Points start at BoundLow and step by the absolute bound span over Count - 1, so both
            ' bounds are included when BoundHigh is above BoundLow. Example: bounds 0 and 10 with
            ' Count 5 give 0, 2.5, 5, 7.5 and 10. A Count of zero or less adds nothing.
            Dim EvalSpacing As Double = TotalDif / (Count - 1)

            For i As Integer = 0 To Count - 1
                _EvalutationQueue.Enqueue(BoundLow + i * EvalSpacing)
            Next

        End Sub

        ''' <summary>
        ''' Returns the next evalutation in the queue from the root finder
        ''' </summary>
        ''' <returns></returns>
        Friend Function GetNextEvaluation(Optional DoNotDequeue As Boolean = False) As Double
            ' Peeking leaves the point queued so a caller can inspect it and take it later with a
            ' plain call; an empty queue gives NaN on this path.
            If DoNotDequeue Then
                If _EvalutationQueue.Count > 0 Then Return _EvalutationQueue.Peek()
                Return Double.NaN
            End If

            Return _EvalutationQueue.Dequeue()

        End Function

        ''' <summary>
        ''' Returns True and updates the root finder status if the root finder has converged.
        ''' </summary>
        ''' <returns></returns>
        Friend Function IterationComplete(ByRef IterError As RootFinderErrorEnum) As Boolean

            ' The ByRef error is filled on every call, finished or not.
            IterError = IterationError

            If State = RootFinderStateEnum.Finished Then

                'The following command block will give some information that may be helpful when
                'studying the behavior of the GUI and possible error.
                Select Case DebugLevel
                    ' Messages print only at Minimal or Verbose; GapsInFunction has a case but
                    ' prints nothing.
                    Case RootFinderDebugEnum.Minimal, RootFinderDebugEnum.Verbose
                        Select Case IterationError

                            Case RootFinderErrorEnum.None
                                Debug.Print("Iteration finished with no errors. Best (smallest objective) Root Found: " & SmallestRoot.ToString & vbTab & " Best Objective: " & SmallesetObjective.ToString)
                            Case RootFinderErrorEnum.EdgeOfDefinedRegionLocated
                                Debug.Print("Original Bounding region is partially undefined, no valid root in range.")
                            Case RootFinderErrorEnum.FunctionUndefinedAtBrackets
                                Debug.Print("Function is undefined at both brackets, cannot continue")
                            Case RootFinderErrorEnum.UndefinedFunction
                                Debug.Print("The function was undefined. Best (smallest objective) Root Found: " & SmallestRoot.ToString & vbTab & " Best Objective: " & SmallesetObjective.ToString)
                            Case RootFinderErrorEnum.MaximumIterationsExceeded
                                Debug.Print("Iteration limit exceeded. Best (smallest objective) Root Found: " & SmallestRoot.ToString & vbTab & " Best Objective: " & SmallesetObjective.ToString)
                            Case RootFinderErrorEnum.ZeroOrEvenCountRootsInBracket
                                Debug.Print("Bracket has no or multiple roots. Best (smallest objective) Root Found: " & SmallestRoot.ToString & vbTab & " Best Objective: " & SmallesetObjective.ToString)
                            Case RootFinderErrorEnum.NoProgressDetected
                                Debug.Print("No progess toward a root detected. Best (smallest objective) Root Found: " & SmallestRoot.ToString & vbTab & " Best Objective: " & SmallesetObjective.ToString)
                            Case RootFinderErrorEnum.NoRootMinimumLocated
                                Debug.Print("Minimum away from root located. Best (smallest objective) Root Found: " & SmallestRoot.ToString & vbTab & " Best Objective: " & SmallesetObjective.ToString)
                            Case RootFinderErrorEnum.GapsInFunction
                        End Select
                End Select
                Return True

            Else
                Return False
            End If
        End Function

#End Region

    End Class

#Region "The Bisection Iterator"
    ''' <summary>
    ''' This class uses bisection to find a valid root. It is the slowest, most certain of the root finders.
    ''' </summary>
    Friend Class Bisection
        Inherits RootFinderBaseClass

        Friend Sub New(BoundLow As Double, BoundHigh As Double, MaximumIterations As Integer, Tolerance As Double)

            MyBase.New(MaximumIterations, Tolerance, BoundLow, BoundHigh, 30, 5, 0)

            ' Queues the two bounds as stored by the base constructor; indexes 0 and 1 are the
            ' slots those first two evaluations will take.
            AddEvaluationToQueue(Me.BoundLow)
            AddEvaluationToQueue(Me.BoundHigh)
            BracketLow_Index = 0
            BracketHigh_Index = 1

        End Sub

        Protected Overrides Sub CalcNextIteration()

            ' Keeps the sign change inside the bracket: a new point differing in sign from the low
            ' end replaces the high end, otherwise it replaces the low end. Example: low 0
            ' (objective -1), high 4 (objective 3) and new point 2 (objective 1) give bracket 0 to
            ' 2 and a next point at 1. A zero or undefined objective fails the sign test and
            ' replaces the low end.
            If IsBracketedBy(CurrentEval_Index, BracketLow_Index) Then
                BracketHigh_Index = CurrentEval_Index
            Else
                BracketLow_Index = CurrentEval_Index
            End If
            AddEvaluationToQueue((VarAt(BracketLow_Index) + VarAt(BracketHigh_Index)) / 2)

        End Sub

        Friend Sub AddEvaluation(Variable As Double, Objective As Double)

            'Only set errors from a function.
            If State = RootFinderStateEnum.Running Then
                ' Undefined objectives end the run only in the Running state. Before that they are
                ' simply recorded, and the bracket-search checks treat them as undefined ends.
                If Double.IsNaN(Objective) OrElse Double.IsInfinity(Objective) Then _
                    IterationError = RootFinderErrorEnum.UndefinedFunction
            End If

            ' Records hold only the variable and objective; this finder reads no derivatives.
            AddRecordToEvaluationList({Variable, Objective})

        End Sub

        Protected Overrides Function IsSetupValid() As Boolean

            If BracketCheck() Then Return True Else Return False

        End Function

        Friend Overrides Sub AddErroredEvaluation(ErrorVariable As Double)

            ' A failed evaluation is recorded as a NaN objective, following the same path as an
            ' undefined result.
            AddEvaluation(ErrorVariable, Double.NaN)

        End Sub

        Protected Overrides Function IsConverged() As Boolean
            ' Stops on an exactly zero objective or when half the bracket width is within
            ' BracketTolerance at the newest point. Example: ends 1 and 1.000002 give a half-width
            ' of 1e-6. With AbsoluteTolerance 4e-6 the tolerance is at least 2e-6, so the run
            ' stops.
            If Abs(ObjAt(CurrentEval_Index)) = 0 OrElse Abs(VarAt(BracketHigh_Index) - VarAt(BracketLow_Index)) / 2 <= BracketTolerance(VarAt(CurrentEval_Index)) Then
                Return True
            Else
                Return False
            End If
        End Function

        Protected Overrides Sub ShowDebugInfo()
            ' D4 pads the iteration number to four digits, and {0,24:E16} right-aligns each value
            ' in 24 characters in scientific form with 16 decimals.
            Select Case DebugLevel
                Case RootFinderDebugEnum.Minimal
                    'Show nothing more than the smallest root and the smallest objective
                    Debug.Print("Iteration #" & IterationCount.ToString("D4") & vbTab & "Variable: " & String.Format("{0,24:E16}", VarAt(CurrentEval_Index)) & vbTab & "Objective: " & String.Format("{0,24:E16}", ObjAt(CurrentEval_Index)))
                Case RootFinderDebugEnum.Verbose
                    Debug.Print("Iteration #" & IterationCount.ToString("D4") & vbTab & "Variable: " & String.Format("{0,24:E16}", VarAt(CurrentEval_Index)) & vbTab & "Objective: " & String.Format("{0,24:E16}", ObjAt(CurrentEval_Index)) & vbTab & "Bracket Low: " & String.Format("{0,24:E16}", VarAt(BracketLow_Index)) & vbTab & "Bracket High: " & String.Format("{0,24:E16}", VarAt(BracketHigh_Index)) & vbTab & "Best Root: " & String.Format("{0,24:E16}", SmallestRoot) & vbTab & "State: " & State.ToString)
            End Select
        End Sub

    End Class

#End Region

#Region "The False Position (Regula Falsi) Iterator"
    ''' <summary>
    ''' This class uses the false position method to find the root. It is faster than bisection. Our code is a bit non-standard: we first feel out the root with bisection.
    ''' If the bracket is small we feel it should have exactly one root and that false position is both faster than bisection but will converge. If the linear interpolation 
    ''' ever misses we recompute the bracket and try false position again. This way we avoid the issue of false position converging on discontinuous vertical asymptote.
    ''' </summary>
    Friend Class FalsePosition
        Inherits RootFinderBaseClass

        Friend Sub New(BoundLow As Double, BoundHigh As Double, MaximumIterations As Integer, Tolerance As Double)

            MyBase.New(MaximumIterations, Tolerance, BoundLow, BoundHigh, 50, 5, 0)

            ' Same start as Bisection: the bounds are queued, and indexes 0 and 1 reserve their
            ' slots.
            AddEvaluationToQueue(Me.BoundLow)
            AddEvaluationToQueue(Me.BoundHigh)
            BracketLow_Index = 0
            BracketHigh_Index = 1

        End Sub

        Protected Overrides Sub CalcNextIteration()

            ' Bracket update matches Bisection; only the choice of next point differs.
            If IsBracketedBy(CurrentEval_Index, BracketLow_Index) Then
                BracketHigh_Index = CurrentEval_Index
            Else
                BracketLow_Index = CurrentEval_Index
            End If
            ' Next point is where the line through the two bracket ends crosses zero. Example: low
            ' (0, -1) and high (4, 3) give 0 - (-1)*4/4 = 1.
            AddEvaluationToQueue(VarAt(BracketLow_Index) - ObjAt(BracketLow_Index) * (VarAt(BracketHigh_Index) - VarAt(BracketLow_Index)) / (ObjAt(BracketHigh_Index) - ObjAt(BracketLow_Index)))

        End Sub

        Friend Sub AddEvaluation(Variable As Double, Objective As Double)

            'Only set errors from a function.
            If State = RootFinderStateEnum.Running Then
                If Double.IsNaN(Objective) OrElse Double.IsInfinity(Objective) Then _
                    IterationError = RootFinderErrorEnum.UndefinedFunction
            End If

            AddRecordToEvaluationList({Variable, Objective})

        End Sub

        Protected Overrides Function IsSetupValid() As Boolean
            If BracketCheck() Then Return True Else Return False
        End Function

        Friend Overrides Sub AddErroredEvaluation(ErrorVariable As Double)

            AddEvaluation(ErrorVariable, Double.NaN)

        End Sub

        Protected Overrides Function IsConverged() As Boolean
            ' Unlike Bisection, an objective within AbsoluteTolerance also stops the run. With
            ' false position one bracket end can stay fixed, so the half-width test alone may not
            ' be met.
            If Abs(ObjAt(CurrentEval_Index)) <= AbsoluteTolerance OrElse Abs(VarAt(BracketHigh_Index) - VarAt(BracketLow_Index)) / 2 <= BracketTolerance(VarAt(CurrentEval_Index)) Then
                Return True
            Else
                Return False
            End If
        End Function

        Protected Overrides Sub ShowDebugInfo()
            ' Same output layout as Bisection: Minimal shows the newest point, and Verbose adds
            ' the bracket ends, best root and state.
            Select Case DebugLevel
                Case RootFinderDebugEnum.Minimal
                    'Show nothing more than the smallest root and the smallest objective
                    Debug.Print("Iteration #" & IterationCount.ToString("D4") & vbTab & "Variable: " & String.Format("{0,24:E16}", VarAt(CurrentEval_Index)) & vbTab & "Objective: " & String.Format("{0,24:E16}", ObjAt(CurrentEval_Index)))
                Case RootFinderDebugEnum.Verbose
                    Debug.Print("Iteration #" & IterationCount.ToString("D4") & vbTab & "Variable: " & String.Format("{0,24:E16}", VarAt(CurrentEval_Index)) & vbTab & "Objective: " & String.Format("{0,24:E16}", ObjAt(CurrentEval_Index)) & vbTab & "Bracket Low: " & String.Format("{0,24:E16}", VarAt(BracketLow_Index)) & vbTab & "Bracket High: " & String.Format("{0,24:E16}", VarAt(BracketHigh_Index)) & vbTab & "Best Root: " & String.Format("{0,24:E16}", SmallestRoot) & vbTab & "State: " & State.ToString)
            End Select
        End Sub

    End Class

#End Region

#Region "The True Secant Iterator"
    ''' <summary>
    ''' This iterator uses the true secant method. It is faster than false position since it doesn't keep any bounds and no absolute quarantee that it will converge.
    ''' For this implementation we first use bisection to see if we find a bracketted root within an initial guess. If we do secant is attempted. If the secant goes
    ''' way outside of the region that didn't work either we tried. If it does work, great. If not we dropback to the entire region and keep moving up until we find a
    ''' secant that works.
    ''' </summary>
    Partial Friend Class Secant
        Inherits RootFinderBaseClass

        ''' <summary>
        ''' Newer point of the pair used by the secant step; after each step it is set to the slot
        ''' the queued point will take.
        ''' </summary>
        Private CurrentGuess_Index As Integer
        ''' <summary>
        ''' Older point of the pair, set to the newest recorded evaluation when a step is queued.
        ''' </summary>
        Private PreviousGuess_Index As Integer

        Friend Sub New(Guess1 As Double, Guess2 As Double, MaximumIterations As Integer, Tolerance As Double)

            ' No bounds are given (NaN for both); the two guesses are queued, and indexes 0 and 1
            ' reserve their slots.
            MyBase.New(MaximumIterations, Tolerance, Double.NaN, Double.NaN, 30, 5, 0)

            AddEvaluationToQueue(Guess1)
            AddEvaluationToQueue(Guess2)

            BracketLow_Index = 0
            BracketHigh_Index = 1

        End Sub

        Protected Overrides Sub CalcNextIteration()
            ' Secant step through the previous and current guesses, which need not bracket a root.
            ' Example: previous (3, 3) and current (1, -1) give 3 - 3*(-2)/(-4) = 1.5. The pair
            ' then slides: the queued point becomes the current guess and the newest evaluation
            ' becomes the previous one.
            AddEvaluationToQueue(VarAt(PreviousGuess_Index) - ObjAt(PreviousGuess_Index) * (VarAt(CurrentGuess_Index) - VarAt(PreviousGuess_Index)) / (ObjAt(CurrentGuess_Index) - ObjAt(PreviousGuess_Index)))
            CurrentGuess_Index = NextEval_Index
            PreviousGuess_Index = CurrentEval_Index

        End Sub

        Friend Sub AddEvaluation(Variable As Double, Objective As Double)

            'Only set errors from a function.
            If State = RootFinderStateEnum.Running Then
                If Double.IsNaN(Objective) OrElse Double.IsInfinity(Objective) Then _
                    IterationError = RootFinderErrorEnum.UndefinedFunction
            End If

            AddRecordToEvaluationList({Variable, Objective})

        End Sub

        Protected Overrides Function IsSetupValid() As Boolean

            If BracketCheck() Then
                ' The low end becomes the current guess and the high end the previous guess for
                ' the first secant step.
                CurrentGuess_Index = BracketLow_Index
                PreviousGuess_Index = BracketHigh_Index
                Return True
            Else
                Return False
            End If

        End Function

        Friend Overrides Sub AddErroredEvaluation(ErrorVariable As Double)
            AddEvaluation(ErrorVariable, Double.NaN)
        End Sub

        Protected Overrides Function IsConverged() As Boolean
            ' At least two records are needed so the previous index is valid. The run converges on
            ' an exact zero objective or when half the last step is within BracketTolerance.
            If Evaluations.Count > 1 Then
                If Abs(ObjAt(CurrentEval_Index)) = 0 OrElse Abs(VarAt(CurrentEval_Index) - VarAt(PreviousEval_Index)) / 2 <= BracketTolerance(VarAt(CurrentEval_Index)) Then
                    Return True
                Else
                    Return False
                End If
            End If
            Return False
        End Function

    End Class
#End Region

End Module
