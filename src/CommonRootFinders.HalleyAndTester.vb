' Provides two root finders, Newton and Halley, that start from a single guess with no bracket,
' plus a tester that runs a list of tests against a chosen finder type and prints a results table.
' Both finders plug into RootFinderBaseClass by overriding its hooks. Halley's CalcNextIteration
' reads the current evaluation and queues the next guess, AddEvaluation stores each evaluated
' point and flags unusable ones, and IsConverged ends the run. The tester needs its finder type
' and cycle count set before RunTests and PrintResults are called.
Partial Module CommonRootFinders


#Region " Derived Root Finders - COMMON ROOT FINDERS NOT SHOWING CONVERGENCE OR NOT WITH ROSENBROCK BISECTION "

    Partial Friend Class NewtonUnbracketed
        Inherits RootFinderBaseClass

        ''' <summary>
        ''' Converged when the objective's magnitude at the current evaluation is at or below the
        ''' absolute tolerance. With a tolerance of 1E-10, an objective of -5E-11 passes, and the
        ''' step size is never checked.
        ''' </summary>
        Protected Overrides Function IsConverged() As Boolean

            If Math.Abs(ObjAt(Me.CurrentEval_Index)) <= Me.AbsoluteTolerance Then
                Return True
            Else
                Return False
            End If

        End Function

        ''' <summary>
        ''' Minimal prints the iteration, variable and objective, and Verbose adds the bracket
        ''' values, the smallest root and the state. Any other level prints nothing, and each number
        ''' is right-aligned in 24 characters with 16 decimals in exponent form.
        ''' </summary>
        Protected Overrides Sub ShowDebugInfo()
            Select Case Me.DebugLevel
            Case RootFinderDebugEnum.Minimal
                Debug.Print("Iteration #" & Me.IterationCount.ToString("D4") & vbTab & _
                 "Variable: " & String.Format("{0,24:E16}", VarAt(Me.CurrentEval_Index)) & vbTab & _
                 "Objective: " & String.Format("{0,24:E16}", ObjAt(Me.CurrentEval_Index)) _
                 )
            Case RootFinderDebugEnum.Verbose
                Debug.Print("Iteration #" & Me.IterationCount.ToString("D4") & vbTab & _
                 "Variable: " & String.Format("{0,24:E16}", VarAt(Me.CurrentEval_Index)) & vbTab & _
                 "Objective: " & String.Format("{0,24:E16}", ObjAt(Me.CurrentEval_Index)) & vbTab & _
                 "Bracket Low: " & String.Format("{0,24:E16}", VarAt(Me.BracketLow_Index)) & vbTab & _
                 "Bracket High: " & String.Format("{0,24:E16}", VarAt(Me.BracketHigh_Index)) & vbTab & _
                 "Best Root: " & String.Format("{0,24:E16}", Me.SmallestRoot) & vbTab & _
                 "State: " & Me.State.ToString _
                 )
            End Select
        End Sub

    End Class

    ''' <summary>
    ''' Halley's method from one starting point, so each evaluation must supply the objective and
    ''' its first and second derivatives through AddEvaluation.
    ''' </summary>
    Friend Class HalleyUnbracketed
        Inherits RootFinderBaseClass

        ''' <summary>
        ''' Both bounds are passed as NaN, so the base starts without a bracket, and the initial
        ''' guess is queued as the first point to evaluate.
        ''' </summary>
        Sub New(ByVal InitialGuess As Double, ByVal MaximumIterations As Integer, _
         ByVal Tolerance As Double)
            ' pass tolerance only, without bounds
            MyBase.New(MaximumIterations, Tolerance, Double.NaN, Double.NaN, 30, 5, _
             0)

            ' Add the initial guess to the evaluation queue
            Me.AddEvaluationToQueue(InitialGuess)

        End Sub

        ''' <summary>
        ''' Computes one Halley step from the current evaluation and queues it unchecked; bad points
        ''' are caught later by AddEvaluation and IsConverged.
        ''' </summary>
        Protected Overrides Sub CalcNextIteration()
            Dim NextGuess As Double
            ' The factor 1 - f*f''/(2*f'^2) bends the Newton step by the curvature. For f(x)=x^2-2
            ' at x=1: f=-1, f'=2, f''=2, so the factor is 1.25 and the next guess is
            ' 1-(-1)/(2*1.25)=1.4, where plain Newton would give 1.5.
            Dim HalleyFactor As Double = 1 - ObjAt(Me.CurrentEval_Index) * SecondDerivAt(Me.CurrentEval_Index) / (2 * DerivAt(Me.CurrentEval_Index) ^ 2)

            ' Calc the new guess
            NextGuess = VarAt(Me.CurrentEval_Index) - ObjAt(Me.CurrentEval_Index) / (DerivAt(Me.CurrentEval_Index) * HalleyFactor)


            ' Queue the next guess

            Me.AddEvaluationToQueue(NextGuess)

        End Sub

        ''' <summary>
        ''' Stores the record as {Variable, Objective, Derivative, SecondDeriv} in that order. A
        ''' flagged point is still added, so the error is set alongside the point rather than in
        ''' place of it.
        ''' </summary>
        Friend Sub AddEvaluation(ByVal Variable As Double, ByVal Objective As Double, _
         ByVal Derivative As Double, ByVal SecondDeriv As Double)

            ' Check for errors
            If (Double.IsNaN(Objective) OrElse Double.IsInfinity(Objective) _
             OrElse Double.IsNaN(Derivative) OrElse Double.IsInfinity(Derivative) _
             OrElse Double.IsNaN(SecondDeriv)) OrElse Double.IsInfinity(SecondDeriv) Then
                ' A NaN or infinite objective or derivative makes the point unusable, because the
                ' Halley step divides by and multiplies with all three values.
                Me.IterationError = RootFinderErrorEnum.UndefinedFunction
            End If

            ' A zero first derivative is also marked UndefinedFunction.
            If Derivative = 0 Then Me.IterationError = RootFinderErrorEnum.UndefinedFunction

            ' Add to evaluation list
            Me.AddRecordToEvaluationList(New Double() {Variable, Objective, Derivative, SecondDeriv})

        End Sub

        ''' <summary>
        ''' Always accepts the setup, since with NaN bounds there is no bracket to validate.
        ''' </summary>
        Protected Overrides Function IsSetupValid() As Boolean
            Return True
        End Function

        ''' <summary>
        ''' Passing NaN for all three values trips the check in AddEvaluation, so the errored point
        ''' is both flagged UndefinedFunction and kept in the evaluation list.
        ''' </summary>
        Friend Overrides Sub AddErroredEvaluation(ByVal ErrorVariable As Double)
            ' Add an evaluation with undefined value
            AddEvaluation(ErrorVariable, Double.NaN, Double.NaN, Double.NaN)
        End Sub

        ''' <summary>
        ''' Uses the same test as the Newton finder, so a point exactly at the tolerance counts as
        ''' converged.
        ''' </summary>
        Protected Overrides Function IsConverged() As Boolean

            ' Check if the objective is within tolerance
            If Math.Abs(ObjAt(Me.CurrentEval_Index)) <= Me.AbsoluteTolerance Then
                Return True
            Else
                Return False
            End If

        End Function

        Protected Overrides Sub ShowDebugInfo()

            Select Case Me.DebugLevel
            Case RootFinderDebugEnum.Minimal
                Debug.Print("Iteration #" & Me.IterationCount.ToString("D4") & vbTab & _
                 "Variable: " & String.Format("{0,24:E16}", VarAt(Me.CurrentEval_Index)) & vbTab & _
                 "Objective: " & String.Format("{0,24:E16}", ObjAt(Me.CurrentEval_Index)) _
                 )
            Case RootFinderDebugEnum.Verbose
                Debug.Print("Iteration #" & Me.IterationCount.ToString("D4") & vbTab & _
                 "Variable: " & String.Format("{0,24:E16}", VarAt(Me.CurrentEval_Index)) & vbTab & _
                 "Objective: " & String.Format("{0,24:E16}", ObjAt(Me.CurrentEval_Index)) & vbTab & _
                 "Bracket Low: " & String.Format("{0,24:E16}", VarAt(Me.BracketLow_Index)) & vbTab & _
                 "Bracket High: " & String.Format("{0,24:E16}", VarAt(Me.BracketHigh_Index)) & vbTab & _
                 "Best Root: " & String.Format("{0,24:E16}", Me.SmallestRoot) & vbTab & _
                 "State: " & Me.State.ToString _
                 )
            End Select

        End Sub

    End Class

#End Region

#Region " Root Finder Test Suite "

    Partial Friend Class RootFinderTester

        ''' <summary>
        ''' RunTests fills this list through BuildTests, and PrintResults walks it in the same
        ''' order, so table rows follow run order.
        ''' </summary>
        Private ReadOnly TestList As New List(Of SingleTest)
        Private RootFinderType As Type
        Private Cycles As Integer
        ''' <summary>
        ''' A tester-wide switch: None silences every test, and any other level lets each test keep
        ''' its own level.
        ''' </summary>
        Friend DebugLevel As RootFinderDebugEnum

        ''' <summary>
        ''' RootFinderType must already be set, since its name is written into the header.
        ''' </summary>
        Friend Sub PrintResults()

            ' Iterate through tests and print
            Dim TotalTime As Double = 0

            ' Header

            Console.WriteLine("")
            Console.WriteLine("_________________________________________________________________________________________________________________________________________________________________________________")
            Console.WriteLine("Test log for Root Finder of Type = " & Me.RootFinderType.ToString)
            Console.WriteLine(String.Format("Each Test ran for {0} cycles", Me.Cycles))
            Console.WriteLine("")
            Console.WriteLine(String.Format("{0,-8} {1,-35} {2,16} {3,16} {4,16}    {5,-32} {6,-32} {7,12:F2}", _
             "Pass", "Desciption", "Expected Var", "Actual Var", "Deviation", "Expected Error", "Actual Error", "Total Time"))
            Console.WriteLine("_________________________________________________________________________________________________________________________________________________________________________________")

            For Each Test As SingleTest In TestList

                If Test.TestWasRun Then

                    ' Each row shows the pass flag, title, expected and actual variable and their
                    ' deviation in six-decimal exponent form, both errors, and the time in
                    ' milliseconds to two decimals.
                    Console.WriteLine(String.Format("{0,-8} {1,-35} {2,16:E6} {3,16:E6} {4,16:E6}    {5,-32} {6,-32} {7,12:F2}", _
                     Test.AppearsToPass, Test.TestTitle, Test.ExpectedVariable, Test.ActualVariable, Test.Deviation, _
                     Test.ExpectedError, Test.ActualError, Test.TotalTime.TotalMilliseconds))
                    ' Only tests that ran are added, so skipped tests add nothing to the final
                    ' total.
                    TotalTime += Test.TotalTime.TotalMilliseconds
                Else
                    ' A test that did not run gets only its title and a note, with no figures.
                    Console.WriteLine(String.Format("{0,-8} {1,-30} {2}", _
                     "", Test.TestTitle, "Test Was Not Run (Invalid for root finder type)"))

                End If

            Next

            Console.WriteLine(String.Format("Total Test Time: {0,12:F2}", TotalTime))

            Console.WriteLine("_________________________________________________________________________________________________________________________________________________________________________________")
            Console.WriteLine("")

        End Sub

        Friend Sub SetRootFinderType(ByVal RootFinderType As Type)
            Me.RootFinderType = RootFinderType
        End Sub

        Friend Sub SetCycles(ByVal Cycles As Integer)
            Me.Cycles = Cycles
        End Sub

        ''' <summary>
        ''' Runs each test for Cycles passes with the set finder type. Debug banners wrap a test
        ''' only when both the tester and the test have a level other than None.
        ''' </summary>
        Friend Sub RunTests()

            ' first set up all the tests
            BuildTests()

            ' run the tests 
            For Each Test As SingleTest In TestList
                ' set up the test debug level
                If Me.DebugLevel = RootFinderDebugEnum.None Then
                    ' Forcing the test's level to None keeps its finder quiet and also makes the
                    ' closing-banner check below fail.
                    Test.DebugLevel = RootFinderDebugEnum.None
                ElseIf Test.DebugLevel <> RootFinderDebugEnum.None Then
                    Console.WriteLine("######")
                    Console.WriteLine("######")
                    Console.WriteLine("######")
                    Console.WriteLine("Debug for " & Test.TestTitle)
                    Console.WriteLine("")
                End If

                ' Run a single pass of the test
                Test.RunTest(Me.RootFinderType, Me.Cycles)

                ' close the debug output of the test
                If Me.DebugLevel <> RootFinderDebugEnum.None AndAlso Test.DebugLevel <> RootFinderDebugEnum.None Then
                    ' Closes the banner under the same condition that opened it, so the two lines
                    ' of hashes pair up.
                    Console.WriteLine("")
                    Console.WriteLine("######")
                    Console.WriteLine("######")
                    Console.WriteLine("######")
                End If

            Next

        End Sub

    End Class

#End Region


End Module
