Partial Module CommonRootFinders

  ''' <summary>Code to test any of the root finders in this module</summary>
  Partial Friend Class RootFinderTester

    ''' <summary>A delegate for the function to be tested</summary>
    Friend Delegate Function FunctionToTest(ByVal x As Double) As Double

    ''' <summary>A delegate for the derivative of the function to be tested</summary>
    Friend Delegate Function DerivativeToTest(ByVal x As Double) As Double

    ''' <summary>A delegate for the second derivative of the function to be tested</summary>
    Friend Delegate Function SecondDerivativeToTest(ByVal x As Double) As Double

    ''' <summary>Holds info for one test of the root finder</summary>
    Private Class SingleTest

      ''' <summary>A title for this test</summary>
      Friend TestTitle As String

      ''' <summary>A description of this test</summary>
      Friend TestDesciption As String

      ' All of the following are inputs for the root finder method and ''''''''''''''''''''''''''''''''''''''''''
      ' same as inputs to the root finder class:

      ''' <summary>The function to be tested</summary>
      Friend FunctionToTest As FunctionToTest = Nothing

      ''' <summary>The derivative function (optional)</summary>
      Friend DerivativeToTest As DerivativeToTest = Nothing

      ''' <summary>The second derivative function (optional)</summary>
      Friend SecondDerivativeToTest As SecondDerivativeToTest = Nothing

      ''' <summary>The first guess for a root</summary>
      Friend InitialGuess As Double

      ''' <summary>How far away an offset initial guess should be moved (if allowed)</summary>
      Friend GuessOffsetAbsolute As Double

      ''' <summary>Gets or sets the lowest allowed value of the root (may be set to
      ''' Double.NegativeInfinity)</summary>
      Friend BoundLow As Double

      ''' <summary>Gets or sets the highest allowed value of the root (may be set to
      ''' Double.PositiveInfinity)</summary>
      Friend BoundHigh As Double

      ''' <summary>Gets or sets the maximum allowed tries at finding the root (may be a temporary
      ''' value assigned prior to entering iterations) (will usually be changed to a constant prior
      ''' to beginning iterations)</summary>
      Friend MaximumIterations As Integer

      ''' <summary>Gets or sets the desired tolerance in the variable, when solution is close
      ''' enough, or negative to force the class to iterate or abort</summary>
      Friend Tolerance As Double

      ' Here are the extra inputs that the tester will use to check whether the tests (above) pass: ''''''''''

      ''' <summary>The expected error (solution not found) returned by the test</summary>
      Friend ExpectedError As RootFinderErrorEnum

      ''' <summary>The variable (root) value that is expected</summary>
      Friend ExpectedVariable As Double

      ' Here are some extra constructor values added (beyond those in the root finder itself) ''''''''''''''''

      ''' <summary>Used in bisection methods; the number of divisions to be made if extremely low
      ''' slope is encountered (default is 10)</summary>
      Friend DivisionCount As Integer

      ''' <summary>Used in bisection methods; determines percent of bracketed range near bounds
      ''' that will always back off a little bit, to keep the function from forging unlikely outer
      ''' gaps (range from 0.0 to 1.0; default is 0.6827 which is 1 sigma for normal
      ''' distribution)</summary>
      Friend BoundBackoff As Double

      ' Here are the debug level and outputs (actual values) returned by the root finder

      ''' <summary>Debug level to use when running this test</summary>
      Friend DebugLevel As RootFinderDebugEnum

      ''' <summary>The actual variable (root) value returned by the test</summary>
      Friend ActualVariable As Double

      ''' <summary>The actual error (solution not found) returned by the test</summary>
      Friend ActualError As RootFinderErrorEnum

      ''' <summary>The deviation between the expected and actual variable solution</summary>
      Friend Deviation As Double

      ' Testing variables:

      ''' <summary>True if we should run this test in type 1 mode (no derivative available)</summary>
      Friend OK_Type1 As Boolean

      ''' <summary>True if we should run this test in type 2 mode (derivative available)</summary>
      Friend OK_Type2 As Boolean

      ''' <summary>True if we should run this test in type 3 mode (guess only, derivative func
      ''' available)</summary>
      Friend OK_Type3 As Boolean

      ''' <summary>True if we should run this test in type 4 mode (guess only, derivative /
      ''' second derivative funcs available)</summary>
      Friend OK_Type4 As Boolean

      ''' <summary>Total execution time for all cycles</summary>
      Friend TotalTime As TimeSpan

      ''' <summary>True if this test appears to pass (error was as expected and root was within
      ''' the expected tolerance); false if it did not appear to pass</summary>
      Friend AppearsToPass As Boolean

      ''' <summary>True if the test ran, false if it didn't (maybe bad OK data)</summary>
      Friend TestWasRun As Boolean

      ''' <summary>Sets up for the appropriate runs (inputs have already been set above), based
      ''' on which outputs have been assigned</summary>
      Friend Sub SetupToRun()

        ' Get which types are OK, based on which items are present ''''''''''''''''''''''''''''''''''''''''''

        Dim HasGuess As Boolean = If(Double.IsNaN(InitialGuess), False, True)
        ' Either bound being NaN means no bracket; infinite bounds still count as present, since
        ' only NaN marks an absent value.
        Dim HasBounds As Boolean = If(Double.IsNaN(BoundLow) Or Double.IsNaN(BoundHigh), False, True)
        ' 0 = no derivative, 1 = first only, 2 = first and second. A second derivative without a
        ' first still gives 0.
        Dim HasDeriv As Integer =
              If _
              (DerivativeToTest Is Nothing, 0, If(SecondDerivativeToTest Is Nothing, 1, 2))

        ' Type 1 needs only a bracket, type 2 a bracket plus first derivative, type 3 a guess plus
        ' first derivative, type 4 a guess plus both derivatives.
        If HasBounds Then OK_Type1 = True Else OK_Type1 = False
        If HasBounds And HasDeriv >= 1 Then OK_Type2 = True Else OK_Type2 = False
        If HasGuess And HasDeriv >= 1 Then OK_Type3 = True Else OK_Type3 = False
        If HasGuess And HasDeriv = 2 Then OK_Type4 = True Else OK_Type4 = False

      End Sub  ' SetupToRun

      ''' <summary>Run the specified root finder the requested number of cycles, for timing</summary>
      ''' <param name="RootFinderType">Type of root finder to test</param>
      ''' <param name="Cycles">A number of cycles to run the same test multiple times so a time
      ''' delta could be obtained</param>
      Friend Sub RunTest(ByVal RootFinderType As Type, ByVal Cycles As Integer)

        ' The flags are recomputed on every run, so input changes made between runs take effect.
        Call SetupToRun()

        ' Run the root finder the requested number of cycles due to timing ''''''''''''''''''''''''''''''''''

        Dim Start As Date = Now
        ' With Cycles of zero or less nothing runs, TotalTime is near zero and the actual fields
        ' keep their previous values.
        For Item As Integer = 1 To Cycles

          ' Instantiate and run the root finder:

          Select Case RootFinderType
            ' Matching is on the exact type; any other type, including a subclass, reaches the
            ' Else branch.
            Case GetType(Brent)
              Call RunBrent()
            Case GetType(NewtonBracketed)
              Call RunNewtonBracketed()
            Case Else
              ' This throws during the first cycle, so no timing or result is stored.
              Throw New NotImplementedException
          End Select

        Next
        ' TotalTime covers construction and solving for every cycle; per-run time is TotalTime /
        ' Cycles, e.g. 50 ms over 100 cycles is 0.5 ms each.
        TotalTime = Now - Start

        ' Finished with the root finder, deviation should appear to be within errors ''''''''''''''''''''''''

        Deviation = Me.ExpectedVariable - Me.ActualVariable
        ' Sign convention is expected minus actual, e.g. expected 2.0 and actual 1.9999 gives
        ' 0.0001; only its magnitude is used.
        If ExpectedError = ActualError Then
          If ExpectedError = RootFinderErrorEnum.None Then
            ' Strict comparison, so a deviation exactly equal to Tolerance fails.
            If System.Math.Abs(Deviation) < Tolerance Then
              AppearsToPass = True
            Else
              AppearsToPass = False
            End If
          Else
            ' When a matching error was expected, the root value is not checked at all.
            AppearsToPass = True
          End If
        Else
          AppearsToPass = False
        End If

      End Sub  ' RunTest

      ''' <summary>Run the Brent's method root finder (if OK to run)</summary>
      Friend Sub RunBrent()

        ' When skipped, the actual fields keep earlier values and RunTest still grades them, so
        ' TestWasRun must be read alongside AppearsToPass.
        If OK_Type1 Then
          TestWasRun = True

          Dim RootFinder As New Brent _
          ( _
          InitialGuess, _
          0, _
          GuessOffsetAbsolute, _
          BoundLow, _
          BoundHigh, _
          MaximumIterations, _
          Tolerance, _
          True, _
          DivisionCount, _
          BoundBackoff _
          )

          RootFinder.SetDebugLevel(DebugLevel)
          ' Declared outside the loop so the last point requested survives it and becomes the
          ' reported root.
          Dim TryVariable As Double

          ' The loop body runs at least once, so one evaluation is always requested before
          ' completion is checked.
          Do

            ' Cycle through bounds bracket adjustment until done:

            TryVariable = RootFinder.GetNextEvaluation(False)  ' No offset applied on reversals

            ' Any exception marks the point as errored instead of ending the test, which lets the
            ' finder map where the function is undefined.
            Try

              ' OK, the funtion works; add it to the object:

              Dim FunctionSolution As Double
              FunctionSolution = FunctionToTest.Invoke(TryVariable)
              ' Reached only if the function returned a value.
              RootFinder.AddEvaluation(TryVariable, FunctionSolution)

            Catch Exc As Exception

              ' Function blew up, place it in the object so it can span the domain:

              RootFinder.AddErroredEvaluation(TryVariable)

            End Try

          Loop Until RootFinder.IterationComplete(ActualError)

          ' Save the result in the object: 

          ActualVariable = TryVariable

        Else
          TestWasRun = False
        End If

      End Sub  ' RunBrent

      ''' <summary>Run the Newton's method root finder (if OK to run)</summary>
      Friend Sub RunNewtonBracketed()

        ' Needs a bracket and a first derivative; InitialGuess may be NaN here.
        If OK_Type2 Then
          TestWasRun = True

          ' Same constructor arguments as the Brent run, so timings compare only the algorithms.
          Dim RootFinder As New NewtonBracketed _
          ( _
          InitialGuess, _
          0, _
          GuessOffsetAbsolute, _
          BoundLow, _
          BoundHigh, _
          MaximumIterations, _
          Tolerance, _
          True, _
          DivisionCount, _
          BoundBackoff _
          )

          RootFinder.SetDebugLevel(DebugLevel)
          Dim TryVariable As Double

          Do

            ' Cycle through bounds bracket adjustment until done:

            TryVariable = RootFinder.GetNextEvaluation(False)  ' No offset applied on reversals

            Try

              ' OK, the funtion works; add it to the object:

              Dim FunctionSolution As Double = FunctionToTest.Invoke(TryVariable)
              ' A throwing derivative also marks the whole point as errored, even when the
              ' function value itself was computed.
              Dim FunctionDerivative As Double = DerivativeToTest.Invoke(TryVariable)
              RootFinder.AddEvaluation(TryVariable, FunctionSolution, FunctionDerivative)

            Catch Exc As Exception

              ' Function blew up, place it in the object so it can span the domain:

              RootFinder.AddErroredEvaluation(TryVariable)

            End Try

          Loop Until RootFinder.IterationComplete(ActualError)

          ' Save the result in the object: 

          ActualVariable = TryVariable

        Else
          TestWasRun = False
        End If

      End Sub  ' RunNewtonBracketed

    End Class  ' SingleTest

  End Class  ' RootFinderTester

  ''' <summary>What the root finder class is currently doing (for debugging)</summary>
  Friend Enum RootFinderStateEnum As Integer

    ''' <summary>Root finder just created (first evaluation not yet requested)</summary>
    Initialized = 0

    ''' <summary>Root finder is checking sign of return on initial evaluation (early debug
    ''' stages)</summary>
    Checking

    ''' <summary>Root finder has checked sign of return on initial evaluation (early debug
    ''' stages)</summary>
    SetupComplete

    ''' <summary>Root finder is running</summary>
    Running

    ''' <summary>Root finder is finished running</summary>
    Finished

  End Enum

  ''' <summary>Level of debug output to print</summary>
  Friend Enum RootFinderDebugEnum As Integer

    ''' <summary>No debug output</summary>
    None = 0

    ''' <summary>Minimal debug output</summary>
    Minimal = 1

    ''' <summary>Verbose debug output</summary>
    Verbose = 2

  End Enum

  ''' <summary>Root finder error codes</summary>
  Friend Enum RootFinderErrorEnum As Integer

    ''' <summary>No error</summary>
    None = 0

    ''' <summary>Edge of defined region lcoated</summary>
    EdgeOfDefinedRegionLocated

    ''' <summary>Function undefined at bracket bounds</summary>
    FunctionUndefinedAtBrackets

    ''' <summary>Zero or even count of roots in bracket</summary>
    ZeroOrEvenCountRootsInBracket

    ''' <summary>Maximum number of allowed iterations exceeded (may indicate tiny but deadly gap
    ''' skipped between last two distinct evaluation points OR algorithm stuck in local minimum
    ''' which does not cross root OR (NewtonBracketed) root mashed by NR but stuck in a one or
    ''' both bounds due to lack of bracket movement on sign (very unusual)</summary>
    MaximumIterationsExceeded

    ''' <summary>Function returns undefined value in defined region</summary>
    UndefinedFunction

    ''' <summary>No root found but a minimum was located instead</summary>
    NoRootMinimumLocated

    ''' <summary>Insufficient progress detected (should be a very rare fault)</summary>
    NoProgressDetected

    ''' <summary>An unhandled gaps in the data occured, suggesting an unusual function</summary>
    GapsInFunction

    ''' <summary>No apparent roots found (function does not cross or touch X axis) within
    ''' whole bounds</summary>
    NoApparentRootsUndefinedBounds

      ' Names the code uses for which no stored value is known: numbered after the last
      ' member, so they match no value stored or compared elsewhere.
      NOERROR = 10
  End Enum

End Module
