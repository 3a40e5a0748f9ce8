' Builds the fixed list of root-finder cases that RootFinderTester works through. Each case pairs
' a scalar function with its first and second derivatives, a starting guess and offset, search
' bounds, and iteration and tolerance limits. It also records the error code and root value that a
' run is expected to produce. Functions mark the regions where they are undefined by returning
' Double.NaN, and the cases mostly differ in where those regions fall relative to the guess span
' and the bounds. BuildTests only appends to TestList, so the cases exist only after it has run,
' and calling it again would add every case a second time.
Option Explicit On
Option Strict On


Partial Module CommonRootFinders


	Partial Friend Class RootFinderTester
		''' <summary>
		''' Appends 37 cases in order, Test 1 through Test 37. All of them share MaximumIterations
		''' 100, Tolerance 0.00001 and BoundBackoff 0.1. DivisionCount is 5 except in Test 2 (10)
		''' and Tests 17 and 18 (30). Most cases use x^2 - 200, whose roots are ±14.1421
		''' (Math.Sqrt(200)). The NaN guards use strict comparisons, so each boundary value is
		''' itself defined; in Test 1, x = 7.5 gives 56.25 - 100 = -43.75.
		''' </summary>
		Private Sub BuildTests()

			'======================================================================================================================================================================================
			TestList.Add(New SingleTest With {
						 .TestTitle = "Test 1",
						 .TestDesciption = "Guess zone undefined at brackets, but contains root",
								.FunctionToTest = Function(ByVal x As Double) As Double
													  ' Defined only on 7.5..11.5, which keeps the root at
													  ' +10 and excludes -10. InitialGuess 9 with offset 3
													  ' gives the ends 6 and 12, both NaN, and the bounds
													  ' 0 and 20 are NaN too. The root still lies inside
													  ' 6..12, which matches ExpectedVariable 10 with no
													  ' error.
													  If x < 7.5 Or x > 11.5 Then Return Double.NaN
													  Return (x ^ 2 - 100)
												  End Function,
								.DerivativeToTest = Function(ByVal x As Double) As Double
														' The derivative and second derivative are the exact
														' ones for x^2 - 100. Unlike the function, they
														' return finite values on the whole line, so in this
														' case any NaN comes from FunctionToTest alone.
														Return 2 * x
													End Function,
								.SecondDerivativeToTest = Function(ByVal x As Double) As Double
															  ' The constant curvature of 2 makes the function
															  ' convex wherever it is defined.
															  Return 2
														  End Function,
								 .InitialGuess = 9,
								 .GuessOffsetAbsolute = 3,
								 .BoundLow = 0,
								 .BoundHigh = 20,
								 .MaximumIterations = 100,
								 .Tolerance = 0.00001,
								 .ExpectedError = RootFinderErrorEnum.None,
								 .ExpectedVariable = 10,
								 .DivisionCount = 5,
								 .BoundBackoff = 0.1,
								 .DebugLevel = RootFinderDebugEnum.None
								 })
			'======================================================================================================================================================================================
			TestList.Add(New SingleTest With {
						 .TestTitle = "Test 2",
						 .TestDesciption = "Guess zone undefined at brackets, Bounded zone undefined at brackets, root outside of guess zone",
								.FunctionToTest = Function(ByVal x As Double) As Double
													  ' Same function as Test 1, but InitialGuess 4 with
													  ' offset 3 spans 1..7, which lies entirely below the
													  ' defined region. The root at 10 is therefore
													  ' outside the guess span, and the bounds 0 and 20
													  ' are NaN as well.
													  If x < 7.5 Or x > 11.5 Then Return Double.NaN
													  Return (x ^ 2 - 100)
												  End Function,
								.DerivativeToTest = Function(ByVal x As Double) As Double
														Return 2 * x
													End Function,
								.SecondDerivativeToTest = Function(ByVal x As Double) As Double
															  Return 2
														  End Function,
								 .InitialGuess = 4,
								 .GuessOffsetAbsolute = 3,
								 .BoundLow = 0,
								 .BoundHigh = 20,
								 .MaximumIterations = 100,
								 .Tolerance = 0.00001,
								 .ExpectedError = RootFinderErrorEnum.None,
								 .ExpectedVariable = 10,
								 .DivisionCount = 10,
								 .BoundBackoff = 0.1,
								 .DebugLevel = RootFinderDebugEnum.None
								 })
			'======================================================================================================================================================================================
			TestList.Add(New SingleTest With {
						 .TestTitle = "Test 3",
						 .TestDesciption = "Guess zone undefined at brackets, Bounded zone undefined at brackets, no apparent roots",
								.FunctionToTest = Function(ByVal x As Double) As Double
													  ' Over the defined span 7.5..11.5, x^2 - 200 runs
													  ' from 56.25 - 200 = -143.75 to 132.25 - 200 =
													  ' -67.75, so it stays negative. Its root 14.142 lies
													  ' in the NaN region. Guess ends 1 and 7 and bounds 0
													  ' and 20 are all NaN, so no sign change exists,
													  ' hence NoApparentRootsUndefinedBounds.
													  If x < 7.5 Or x > 11.5 Then Return Double.NaN
													  Return (x ^ 2 - 200)
												  End Function,
								.DerivativeToTest = Function(ByVal x As Double) As Double
														Return 2 * x
													End Function,
								.SecondDerivativeToTest = Function(ByVal x As Double) As Double
															  Return 2
														  End Function,
								 .InitialGuess = 4,
								 .GuessOffsetAbsolute = 3,
								 .BoundLow = 0,
								 .BoundHigh = 20,
								 .MaximumIterations = 100,
								 .Tolerance = 0.00001,
								 .ExpectedError = RootFinderErrorEnum.NoApparentRootsUndefinedBounds,
								 .ExpectedVariable = -99999,
								 .DivisionCount = 5,
								 .BoundBackoff = 0.1,
								 .DebugLevel = RootFinderDebugEnum.None
								 })
			'======================================================================================================================================================================================
			TestList.Add(New SingleTest With {
						 .TestTitle = "Test 4",
						 .TestDesciption = "Guess zone undefined at brackets, Bounded zone single-defined at brackets, root outside of guess zone",
								.FunctionToTest = Function(ByVal x As Double) As Double
													  ' Only the lower side is cut off. Guess ends 1 and 7
													  ' and the low bound 0 are NaN, while the high bound
													  ' 20 gives 400 - 200 = 200. The root 14.142 is
													  ' defined and lies above the guess span, between the
													  ' start of the defined region and BoundHigh.
													  If x < 7.5 Then Return Double.NaN
													  Return (x ^ 2 - 200)
												  End Function,
								.DerivativeToTest = Function(ByVal x As Double) As Double
														Return 2 * x
													End Function,
								.SecondDerivativeToTest = Function(ByVal x As Double) As Double
															  Return 2
														  End Function,
								 .InitialGuess = 4,
								 .GuessOffsetAbsolute = 3,
								 .BoundLow = 0,
								 .BoundHigh = 20,
								 .MaximumIterations = 100,
								 .Tolerance = 0.00001,
								 .ExpectedError = RootFinderErrorEnum.None,
								 .ExpectedVariable = Math.Sqrt(200),
								 .DivisionCount = 5,
								 .BoundBackoff = 0.1,
								 .DebugLevel = RootFinderDebugEnum.None
								 })
			'======================================================================================================================================================================================
			TestList.Add(New SingleTest With {
						 .TestTitle = "Test 5",
						 .TestDesciption = "Guess zone undefined at brackets, Bounded zone single-defined at brackets, edge found outside of guess zone",
								.FunctionToTest = Function(ByVal x As Double) As Double
													  ' Defined only from 15 upward, where x^2 - 200 is at
													  ' least 225 - 200 = 25 and keeps rising, so the
													  ' defined part of 0..20 holds no root. The expected
													  ' outcome is EdgeOfDefinedRegionLocated at 15, the
													  ' smallest defined x. The guess span 1..7 and
													  ' BoundLow 0 are all NaN.
													  If x < 15 Then Return Double.NaN
													  Return (x ^ 2 - 200)
												  End Function,
								.DerivativeToTest = Function(ByVal x As Double) As Double
														Return 2 * x
													End Function,
								.SecondDerivativeToTest = Function(ByVal x As Double) As Double
															  Return 2
														  End Function,
								 .InitialGuess = 4,
								 .GuessOffsetAbsolute = 3,
								 .BoundLow = 0,
								 .BoundHigh = 20,
								 .MaximumIterations = 100,
								 .Tolerance = 0.00001,
								 .ExpectedError = RootFinderErrorEnum.EdgeOfDefinedRegionLocated,
								 .ExpectedVariable = 15,
								 .DivisionCount = 5,
								 .BoundBackoff = 0.1,
								 .DebugLevel = RootFinderDebugEnum.None
								 })
			'======================================================================================================================================================================================
			TestList.Add(New SingleTest With {
						 .TestTitle = "Test 6 - Contains Gap!",
						 .TestDesciption = "Guess zone undefined at brackets, Bounded zone defined at brackets, contains root",
								.FunctionToTest = Function(ByVal x As Double) As Double
													  ' NaN only inside the open gap 7..13, so x = 7 and x
													  ' = 13 are still defined. InitialGuess 10 with
													  ' offset 2 puts both ends, 8 and 12, in the gap. The
													  ' bounds give f(0) = -200 and f(20) = 200, a sign
													  ' change across the gap, and the defined root 14.142
													  ' lies above the gap and is expected together with
													  ' GapsInFunction.
													  If x < 13 And x > 7 Then Return Double.NaN
													  Return (x ^ 2 - 200)
												  End Function,
								.DerivativeToTest = Function(ByVal x As Double) As Double
														Return 2 * x
													End Function,
								.SecondDerivativeToTest = Function(ByVal x As Double) As Double
															  Return 2
														  End Function,
								 .InitialGuess = 10,
								 .GuessOffsetAbsolute = 2,
								 .BoundLow = 0,
								 .BoundHigh = 20,
								 .MaximumIterations = 100,
								 .Tolerance = 0.00001,
								 .ExpectedError = RootFinderErrorEnum.GapsInFunction,
								 .ExpectedVariable = Math.Sqrt(200),
								 .DivisionCount = 5,
								 .BoundBackoff = 0.1,
								 .DebugLevel = RootFinderDebugEnum.None
								 })
			'======================================================================================================================================================================================
			TestList.Add(New SingleTest With {
						 .TestTitle = "Test 7 - Contains Gap!",
						 .TestDesciption = "Guess zone undefined at brackets, Bounded zone defined at brackets, not bracketed",
								.FunctionToTest = Function(ByVal x As Double) As Double
													  ' The gap runs from -15 to 13, so the guess ends 8
													  ' and 12 are NaN and the negative root -14.142 falls
													  ' inside the gap. The bounds -20 and 20 both give
													  ' 200, the same sign, so they do not bracket a root.
													  ' The only defined root is +14.142, which the case
													  ' expects alongside GapsInFunction.
													  If x < 13 And x > -15 Then Return Double.NaN
													  Return (x ^ 2 - 200)
												  End Function,
								.DerivativeToTest = Function(ByVal x As Double) As Double
														Return 2 * x
													End Function,
								.SecondDerivativeToTest = Function(ByVal x As Double) As Double
															  Return 2
														  End Function,
								 .InitialGuess = 10,
								 .GuessOffsetAbsolute = 2,
								 .BoundLow = -20,
								 .BoundHigh = 20,
								 .MaximumIterations = 100,
								 .Tolerance = 0.00001,
								 .ExpectedError = RootFinderErrorEnum.GapsInFunction,
								 .ExpectedVariable = Math.Sqrt(200),
								 .DivisionCount = 5,
								 .BoundBackoff = 0.1,
								 .DebugLevel = RootFinderDebugEnum.None
								 })

			'======================================================================================================================================================================================
			TestList.Add(New SingleTest With {
						 .TestTitle = "Test 8",
						 .TestDesciption = "Guess zone single-defined at brackets, contains root",
								.FunctionToTest = Function(ByVal x As Double) As Double
													  ' Defined only on 12..18. InitialGuess 13 with
													  ' offset 2 gives ends 11 (NaN) and 15 (225 - 200 =
													  ' 25), so exactly one end is defined. The root
													  ' 14.142 lies between the ends, and the bounds 0 and
													  ' 20 are both NaN.
													  If x < 12 Or x > 18 Then Return Double.NaN
													  Return (x ^ 2 - 200)
												  End Function,
								.DerivativeToTest = Function(ByVal x As Double) As Double
														Return 2 * x
													End Function,
								.SecondDerivativeToTest = Function(ByVal x As Double) As Double
															  Return 2
														  End Function,
								 .InitialGuess = 13,
								 .GuessOffsetAbsolute = 2,
								 .BoundLow = 0,
								 .BoundHigh = 20,
								 .MaximumIterations = 100,
								 .Tolerance = 0.00001,
								 .ExpectedError = RootFinderErrorEnum.None,
								 .ExpectedVariable = Math.Sqrt(200),
								 .DivisionCount = 5,
								 .BoundBackoff = 0.1,
								 .DebugLevel = RootFinderDebugEnum.None
								 })
			'======================================================================================================================================================================================
			TestList.Add(New SingleTest With {
						 .TestTitle = "Test 9",
						 .TestDesciption = "Guess zone single-defined at brackets, Bounded zone undefined at brackets, root outside of guess zone",
								.FunctionToTest = Function(ByVal x As Double) As Double
													  ' Same function as Test 8, but InitialGuess 12 gives
													  ' ends 10 (NaN) and 14 (196 - 200 = -4). The root
													  ' 14.142 is only 0.142 above the guess span 10..14,
													  ' and the bounds 0 and 20 are both NaN.
													  If x < 12 Or x > 18 Then Return Double.NaN
													  Return (x ^ 2 - 200)
												  End Function,
								.DerivativeToTest = Function(ByVal x As Double) As Double
														Return 2 * x
													End Function,
								.SecondDerivativeToTest = Function(ByVal x As Double) As Double
															  Return 2
														  End Function,
								 .InitialGuess = 12,
								 .GuessOffsetAbsolute = 2,
								 .BoundLow = 0,
								 .BoundHigh = 20,
								 .MaximumIterations = 100,
								 .Tolerance = 0.00001,
								 .ExpectedError = RootFinderErrorEnum.None,
								 .ExpectedVariable = Math.Sqrt(200),
								 .DivisionCount = 5,
								 .BoundBackoff = 0.1,
								 .DebugLevel = RootFinderDebugEnum.None
								 })
			'======================================================================================================================================================================================
			TestList.Add(New SingleTest With {
						 .TestTitle = "Test 10",
						 .TestDesciption = "Guess zone single-defined at brackets, Bounded zone undefined at brackets, no apparent roots",
								.FunctionToTest = Function(ByVal x As Double) As Double
													  ' Defined only on 8..12, where x^2 - 200 ranges from
													  ' -136 at 8 to 144 - 200 = -56 at 12, so no root
													  ' exists. Guess ends 6 (NaN) and 10 (-100) and the
													  ' NaN bounds 0 and 20 leave nothing to bracket,
													  ' hence NoApparentRootsUndefinedBounds.
													  If x < 8 Or x > 12 Then Return Double.NaN
													  Return (x ^ 2 - 200)
												  End Function,
								.DerivativeToTest = Function(ByVal x As Double) As Double
														Return 2 * x
													End Function,
								.SecondDerivativeToTest = Function(ByVal x As Double) As Double
															  Return 2
														  End Function,
								 .InitialGuess = 8,
								 .GuessOffsetAbsolute = 2,
								 .BoundLow = 0,
								 .BoundHigh = 20,
								 .MaximumIterations = 100,
								 .Tolerance = 0.00001,
								 .ExpectedError = RootFinderErrorEnum.NoApparentRootsUndefinedBounds,
								 .ExpectedVariable = -99999,
								 .DivisionCount = 5,
								 .BoundBackoff = 0.1,
								 .DebugLevel = RootFinderDebugEnum.None
								 })
			'======================================================================================================================================================================================
			TestList.Add(New SingleTest With {
						 .TestTitle = "Test 11",
						 .TestDesciption = "Guess zone single-defined at brackets, Bounded zone single-defined at brackets, root outside of guess zone",
								.FunctionToTest = Function(ByVal x As Double) As Double
													  ' NaN below 8 only. Guess ends 6 (NaN) and 10
													  ' (-100), BoundLow 0 is NaN and BoundHigh 20 gives
													  ' 200, so only the high bound is defined. The root
													  ' 14.142 lies above the guess span 8 ± 2.
													  If x < 8 Then Return Double.NaN
													  Return (x ^ 2 - 200)
												  End Function,
								.DerivativeToTest = Function(ByVal x As Double) As Double
														Return 2 * x
													End Function,
								.SecondDerivativeToTest = Function(ByVal x As Double) As Double
															  Return 2
														  End Function,
								 .InitialGuess = 8,
								 .GuessOffsetAbsolute = 2,
								 .BoundLow = 0,
								 .BoundHigh = 20,
								 .MaximumIterations = 100,
								 .Tolerance = 0.00001,
								 .ExpectedError = RootFinderErrorEnum.None,
								 .ExpectedVariable = Math.Sqrt(200),
								 .DivisionCount = 5,
								 .BoundBackoff = 0.1,
								 .DebugLevel = RootFinderDebugEnum.None
								 })
			'======================================================================================================================================================================================
			TestList.Add(New SingleTest With {
						 .TestTitle = "Test 12",
						 .TestDesciption = "Guess zone single-defined at brackets, Bounded zone single-defined at brackets, edge outside of guess zone",
								.FunctionToTest = Function(ByVal x As Double) As Double
													  ' Defined from 15 upward, where the function is at
													  ' least 25. InitialGuess 15 with offset 2 gives ends
													  ' 13 (NaN) and 17 (289 - 200 = 89), and the bounds 0
													  ' (NaN) and 20 (200) also straddle the edge. No
													  ' defined point is negative, so the expected result
													  ' is the edge at 15.
													  If x < 15 Then Return Double.NaN
													  Return (x ^ 2 - 200)
												  End Function,
								.DerivativeToTest = Function(ByVal x As Double) As Double
														Return 2 * x
													End Function,
								.SecondDerivativeToTest = Function(ByVal x As Double) As Double
															  Return 2
														  End Function,
								 .InitialGuess = 15,
								 .GuessOffsetAbsolute = 2,
								 .BoundLow = 0,
								 .BoundHigh = 20,
								 .MaximumIterations = 100,
								 .Tolerance = 0.00001,
								 .ExpectedError = RootFinderErrorEnum.EdgeOfDefinedRegionLocated,
								 .ExpectedVariable = 15,
								 .DivisionCount = 5,
								 .BoundBackoff = 0.1,
								 .DebugLevel = RootFinderDebugEnum.None
								 })
			'======================================================================================================================================================================================
			TestList.Add(New SingleTest With {
						 .TestTitle = "Test 13 - Contains Gap!",
						 .TestDesciption = "Guess zone single-defined at brackets, Bounded zone defined at brackets, contains root",
								.FunctionToTest = Function(ByVal x As Double) As Double
													  ' AndAlso gives the same result here as And, since
													  ' both operands are plain comparisons. The gap is
													  ' 16..20 exclusive, so x = 20 is defined. Guess 17 ±
													  ' 2 gives 15 (25) and 19 (NaN), the bounds give f(5)
													  ' = -175 and f(25) = 425, and the root 14.142 lies
													  ' below the gap.
													  If x < 20 AndAlso x > 16 Then Return Double.NaN
													  Return (x ^ 2 - 200)
												  End Function,
								.DerivativeToTest = Function(ByVal x As Double) As Double
														Return 2 * x
													End Function,
								.SecondDerivativeToTest = Function(ByVal x As Double) As Double
															  Return 2
														  End Function,
								 .InitialGuess = 17,
								 .GuessOffsetAbsolute = 2,
								 .BoundLow = 5,
								 .BoundHigh = 25,
								 .MaximumIterations = 100,
								 .Tolerance = 0.00001,
								 .ExpectedError = RootFinderErrorEnum.GapsInFunction,
								 .ExpectedVariable = Math.Sqrt(200),
								 .DivisionCount = 5,
								 .BoundBackoff = 0.1,
								 .DebugLevel = RootFinderDebugEnum.None
								 })
			'======================================================================================================================================================================================
			TestList.Add(New SingleTest With {
						 .TestTitle = "Test 14 - Contains Gap!",
						 .TestDesciption = "Guess zone single-defined at brackets, Bounded zone defined at brackets, not bracketed",
								.FunctionToTest = Function(ByVal x As Double) As Double
													  ' The gap -15..0 swallows the negative root -14.142
													  ' and makes guess end -2 NaN, while the other end 2
													  ' gives -196. Bounds -20 and 20 both give 200, so
													  ' there is no sign change between them, and the
													  ' expected answer is the positive root +14.142.
													  If x < 0 AndAlso x > -15 Then Return Double.NaN
													  Return (x ^ 2 - 200)
												  End Function,
								.DerivativeToTest = Function(ByVal x As Double) As Double
														Return 2 * x
													End Function,
								.SecondDerivativeToTest = Function(ByVal x As Double) As Double
															  Return 2
														  End Function,
								 .InitialGuess = 0,
								 .GuessOffsetAbsolute = 2,
								 .BoundLow = -20,
								 .BoundHigh = 20,
								 .MaximumIterations = 100,
								 .Tolerance = 0.00001,
								 .ExpectedError = RootFinderErrorEnum.GapsInFunction,
								 .ExpectedVariable = Math.Sqrt(200),
								 .DivisionCount = 5,
								 .BoundBackoff = 0.1,
								 .DebugLevel = RootFinderDebugEnum.None
								 })
			'======================================================================================================================================================================================

			'======================================================================================================================================================================================
			TestList.Add(New SingleTest With {
						 .TestTitle = "Test 15",
						 .TestDesciption = "Guess zone defined, contains root",
								.FunctionToTest = Function(ByVal x As Double) As Double
													  ' Defined on 10..17. InitialGuess 14.14 with offset
													  ' 2 gives 12.14, where 147.3796 - 200 = -52.62, and
													  ' 16.14, where 260.4996 - 200 = 60.50. Both guess
													  ' ends are therefore defined and of opposite sign
													  ' around the root 14.142. This is the only case run
													  ' with Verbose debug output.
													  If x < 10 Or x > 17 Then Return Double.NaN
													  Return (x ^ 2 - 200)
												  End Function,
								.DerivativeToTest = Function(ByVal x As Double) As Double
														Return 2 * x
													End Function,
								.SecondDerivativeToTest = Function(ByVal x As Double) As Double
															  Return 2
														  End Function,
								 .InitialGuess = 14.14,
								 .GuessOffsetAbsolute = 2,
								 .BoundLow = 0,
								 .BoundHigh = 20,
								 .MaximumIterations = 100,
								 .Tolerance = 0.00001,
								 .ExpectedError = RootFinderErrorEnum.None,
								 .ExpectedVariable = Math.Sqrt(200),
								 .DivisionCount = 5,
								 .BoundBackoff = 0.1,
								 .DebugLevel = RootFinderDebugEnum.Verbose
								 })
			'======================================================================================================================================================================================
			TestList.Add(New SingleTest With {
						 .TestTitle = "Test 16 - Contains Gap! See Note",
						 .TestDesciption = "Guess zone defined, no root - try secant zone, Secant zone undefined, contains root. This is a unique case that can succeed with division in the Secant Zone.",
								.FunctionToTest = Function(ByVal x As Double) As Double
													  ' Three NaN regions: below 5, the slit 12.5..13, and
													  ' above 16. Guess ends 8 (-136) and 12 (-56) are
													  ' defined but both negative, so the guess span holds
													  ' no sign change. The root 14.142 lies in the
													  ' defined piece 13..16, past the slit, and both
													  ' bounds 0 and 20 are NaN.
													  If x < 5 Or (x > 12.5 And x < 13) Or x > 16 Then Return Double.NaN
													  Return (x ^ 2 - 200)
												  End Function,
								.DerivativeToTest = Function(ByVal x As Double) As Double
														Return 2 * x
													End Function,
								.SecondDerivativeToTest = Function(ByVal x As Double) As Double
															  Return 2
														  End Function,
								 .InitialGuess = 10,
								 .GuessOffsetAbsolute = 2,
								 .BoundLow = 0,
								 .BoundHigh = 20,
								 .MaximumIterations = 100,
								 .Tolerance = 0.00001,
								 .ExpectedError = RootFinderErrorEnum.None,
								 .ExpectedVariable = Math.Sqrt(200),
								 .DivisionCount = 5,
								 .BoundBackoff = 0.1,
								 .DebugLevel = RootFinderDebugEnum.None
								 })
			'======================================================================================================================================================================================
			TestList.Add(New SingleTest With {
						 .TestTitle = "Test 17",
						 .TestDesciption = "Guess zone defined, no root - try secant zone, Secant zone undefined, Bounded undefined, root outside of secant",
								.FunctionToTest = Function(ByVal x As Double) As Double
													  ' Defined on -15..10, which keeps -14.142 and drops
													  ' +14.142. Guess ends 5 (-175) and 9 (-119) are both
													  ' negative, bounds -20 and 20 are both NaN, and the
													  ' expected root is the negative one. DivisionCount
													  ' is 30 for this case and the next.
													  If x < -15 Or x > 10 Then Return Double.NaN
													  Return (x ^ 2 - 200)
												  End Function,
								.DerivativeToTest = Function(ByVal x As Double) As Double
														Return 2 * x
													End Function,
								.SecondDerivativeToTest = Function(ByVal x As Double) As Double
															  Return 2
														  End Function,
								 .InitialGuess = 7,
								 .GuessOffsetAbsolute = 2,
								 .BoundLow = -20,
								 .BoundHigh = 20,
								 .MaximumIterations = 100,
								 .Tolerance = 0.00001,
								 .ExpectedError = RootFinderErrorEnum.None,
								 .ExpectedVariable = -Math.Sqrt(200),
								 .DivisionCount = 30,
								 .BoundBackoff = 0.1,
								 .DebugLevel = RootFinderDebugEnum.None
								 })
			'======================================================================================================================================================================================
			TestList.Add(New SingleTest With {
						 .TestTitle = "Test 18",
						 .TestDesciption = "Guess zone defined, no root - try secant zone, Secant zone undefined, Bounded undefined, no apparent roots",
								.FunctionToTest = Function(ByVal x As Double) As Double
													  ' Defined on -10..10, where x^2 - 200 is at most 100
													  ' - 200 = -100 and at least -200, so it has no root.
													  ' Guess ends 5 and 9 are negative and both bounds
													  ' are NaN, so NoApparentRootsUndefinedBounds is
													  ' expected.
													  If x < -10 Or x > 10 Then Return Double.NaN
													  Return (x ^ 2 - 200)
												  End Function,
								.DerivativeToTest = Function(ByVal x As Double) As Double
														Return 2 * x
													End Function,
								.SecondDerivativeToTest = Function(ByVal x As Double) As Double
															  Return 2
														  End Function,
								 .InitialGuess = 7,
								 .GuessOffsetAbsolute = 2,
								 .BoundLow = -20,
								 .BoundHigh = 20,
								 .MaximumIterations = 100,
								 .Tolerance = 0.00001,
								 .ExpectedError = RootFinderErrorEnum.NoApparentRootsUndefinedBounds,
								 .ExpectedVariable = -99999,
								 .DivisionCount = 30,
								 .BoundBackoff = 0.1,
								 .DebugLevel = RootFinderDebugEnum.None
								 })
			'======================================================================================================================================================================================
			TestList.Add(New SingleTest With {
						 .TestTitle = "Test 19",
						 .TestDesciption = "Guess zone defined, no root - try secant zone, Secant zone undefined, Bounded single-defined, root outside of secant",
								.FunctionToTest = Function(ByVal x As Double) As Double
													  ' NaN above 10 only, so +14.142 is undefined and
													  ' -14.142 is defined. Guess ends 5 (-175) and 9
													  ' (-119) share a sign, BoundLow -20 gives 200 and
													  ' BoundHigh 20 is NaN. Only the low bound is
													  ' defined, and the expected root is -14.142.
													  If x > 10 Then Return Double.NaN
													  Return (x ^ 2 - 200)
												  End Function,
								.DerivativeToTest = Function(ByVal x As Double) As Double
														Return 2 * x
													End Function,
								.SecondDerivativeToTest = Function(ByVal x As Double) As Double
															  Return 2
														  End Function,
								 .InitialGuess = 7,
								 .GuessOffsetAbsolute = 2,
								 .BoundLow = -20,
								 .BoundHigh = 20,
								 .MaximumIterations = 100,
								 .Tolerance = 0.00001,
								 .ExpectedError = RootFinderErrorEnum.None,
								 .ExpectedVariable = -Math.Sqrt(200),
								 .DivisionCount = 5,
								 .BoundBackoff = 0.1,
								 .DebugLevel = RootFinderDebugEnum.None
								 })
			'======================================================================================================================================================================================
			TestList.Add(New SingleTest With {
						 .TestTitle = "Test 20",
						 .TestDesciption = "Guess zone defined, no root - try secant zone, Secant zone undefined, Bounded single-defined, edge outside of secant",
								.FunctionToTest = Function(ByVal x As Double) As Double
													  ' Same function as Test 19, but BoundLow -10 gives
													  ' -100 instead of 200. Across the defined part
													  ' -10..10 the function stays between -200 and -100,
													  ' so no root exists and the expected result is the
													  ' edge of the defined region at 10.
													  If x > 10 Then Return Double.NaN
													  Return (x ^ 2 - 200)
												  End Function,
								.DerivativeToTest = Function(ByVal x As Double) As Double
														Return 2 * x
													End Function,
								.SecondDerivativeToTest = Function(ByVal x As Double) As Double
															  Return 2
														  End Function,
								 .InitialGuess = 7,
								 .GuessOffsetAbsolute = 2,
								 .BoundLow = -10,
								 .BoundHigh = 20,
								 .MaximumIterations = 100,
								 .Tolerance = 0.00001,
								 .ExpectedError = RootFinderErrorEnum.EdgeOfDefinedRegionLocated,
								 .ExpectedVariable = 10,
								 .DivisionCount = 5,
								 .BoundBackoff = 0.1,
								 .DebugLevel = RootFinderDebugEnum.None
								 })
			'======================================================================================================================================================================================
			TestList.Add(New SingleTest With {
						 .TestTitle = "Test 21 - Contains Gap!",
						 .TestDesciption = "Guess zone defined, no root - try secant zone, Secant zone undefined, Bounded defined, root outside of secant",
								.FunctionToTest = Function(ByVal x As Double) As Double
													  ' The gap is the open interval 15..19.75, so 19.75
													  ' and 20 are defined. Guess ends 5 (-175) and 9
													  ' (-119) share a sign. The bounds give f(-10) = -100
													  ' and f(20) = 200, a sign change spanning the gap,
													  ' and the root 14.142 lies below the gap.
													  If x > 15 And x < 19.75 Then Return Double.NaN
													  Return (x ^ 2 - 200)
												  End Function,
								.DerivativeToTest = Function(ByVal x As Double) As Double
														Return 2 * x
													End Function,
								.SecondDerivativeToTest = Function(ByVal x As Double) As Double
															  Return 2
														  End Function,
								 .InitialGuess = 7,
								 .GuessOffsetAbsolute = 2,
								 .BoundLow = -10,
								 .BoundHigh = 20,
								 .MaximumIterations = 100,
								 .Tolerance = 0.00001,
								 .ExpectedError = RootFinderErrorEnum.GapsInFunction,
								 .ExpectedVariable = Math.Sqrt(200),
								 .DivisionCount = 5,
								 .BoundBackoff = 0.1,
								 .DebugLevel = RootFinderDebugEnum.None
								 })
			'======================================================================================================================================================================================
			TestList.Add(New SingleTest With {
						 .TestTitle = "Test 22 - Contains Gap!",
						 .TestDesciption = "Guess zone defined, no root - try secant zone, Secant zone undefined, Bounded defined, not bracketed",
								.FunctionToTest = Function(ByVal x As Double) As Double
													  ' Same gap as Test 21, but the bounds -20 and 22
													  ' give 200 and 484 - 200 = 284, the same sign, so
													  ' they do not bracket a root. Both roots are defined
													  ' here, and this case expects -14.142 rather than
													  ' +14.142.
													  If x > 15 And x < 19.75 Then Return Double.NaN
													  Return (x ^ 2 - 200)
												  End Function,
								.DerivativeToTest = Function(ByVal x As Double) As Double
														Return 2 * x
													End Function,
								.SecondDerivativeToTest = Function(ByVal x As Double) As Double
															  Return 2
														  End Function,
								 .InitialGuess = 7,
								 .GuessOffsetAbsolute = 2,
								 .BoundLow = -20,
								 .BoundHigh = 22,
								 .MaximumIterations = 100,
								 .Tolerance = 0.00001,
								 .ExpectedError = RootFinderErrorEnum.GapsInFunction,
								 .ExpectedVariable = -Math.Sqrt(200),
								 .DivisionCount = 5,
								 .BoundBackoff = 0.1,
								 .DebugLevel = RootFinderDebugEnum.None
								 })
			'======================================================================================================================================================================================
			TestList.Add(New SingleTest With {
						 .TestTitle = "Test 23",
						 .TestDesciption = "Guess zone defined, no root - try secant zone, Secant zone single-defined, contains root",
								.FunctionToTest = Function(ByVal x As Double) As Double
													  ' NaN above 15. InitialGuess 8.5 with offset 2 gives
													  ' 6.5 (42.25 - 200 = -157.75) and 10.5 (110.25 - 200
													  ' = -89.75), both negative. BoundLow 0 gives -200
													  ' and BoundHigh 20 is NaN, and the root 14.142 is
													  ' defined just below the cut at 15.
													  If x > 15 Then Return Double.NaN
													  Return (x ^ 2 - 200)
												  End Function,
								.DerivativeToTest = Function(ByVal x As Double) As Double
														Return 2 * x
													End Function,
								.SecondDerivativeToTest = Function(ByVal x As Double) As Double
															  Return 2
														  End Function,
								.InitialGuess = 8.5,
								 .GuessOffsetAbsolute = 2,
								 .BoundLow = 0,
								 .BoundHigh = 20,
								 .MaximumIterations = 100,
								 .Tolerance = 0.00001,
								 .ExpectedError = RootFinderErrorEnum.None,
								 .ExpectedVariable = Math.Sqrt(200),
								 .DivisionCount = 5,
								 .BoundBackoff = 0.1,
								 .DebugLevel = RootFinderDebugEnum.None
								 })
			'======================================================================================================================================================================================
			TestList.Add(New SingleTest With {
						 .TestTitle = "Test 24",
						 .TestDesciption = "Guess zone defined, no root - try secant zone, Secant zone single-defined, Bounded undefined, root outside of secant",
								.FunctionToTest = Function(ByVal x As Double) As Double
													  ' Defined on 5..16. Guess ends 5.5 (-169.75) and 9.5
													  ' (-109.75) are both negative and both bounds 0 and
													  ' 20 are NaN. The root 14.142 lies inside the
													  ' defined range but above the guess span.
													  If x > 16 Or x < 5 Then Return Double.NaN
													  Return (x ^ 2 - 200)
												  End Function,
								.DerivativeToTest = Function(ByVal x As Double) As Double
														Return 2 * x
													End Function,
								.SecondDerivativeToTest = Function(ByVal x As Double) As Double
															  Return 2
														  End Function,
								.InitialGuess = 7.5,
								 .GuessOffsetAbsolute = 2,
								 .BoundLow = 0,
								 .BoundHigh = 20,
								 .MaximumIterations = 100,
								 .Tolerance = 0.00001,
								 .ExpectedError = RootFinderErrorEnum.None,
								 .ExpectedVariable = Math.Sqrt(200),
								 .DivisionCount = 5,
								 .BoundBackoff = 0.1,
								 .DebugLevel = RootFinderDebugEnum.None
								 })
			'======================================================================================================================================================================================
			TestList.Add(New SingleTest With {
						 .TestTitle = "Test 25",
						 .TestDesciption = "Guess zone defined, no root - try secant zone, Secant zone single-defined, Bounded undefined, no apparent roots",
								.FunctionToTest = Function(ByVal x As Double) As Double
													  ' Defined on 5..14, where the largest value is f(14)
													  ' = -4, so no root exists. Guess ends 8 (-136) and
													  ' 12 (-56) and the NaN bounds 0 and 20 give no sign
													  ' change. ExpectedVariable here is 14, the upper end
													  ' of the defined range.
													  If x > 14 Or x < 5 Then Return Double.NaN
													  Return (x ^ 2 - 200)
												  End Function,
								.DerivativeToTest = Function(ByVal x As Double) As Double
														Return 2 * x
													End Function,
								.SecondDerivativeToTest = Function(ByVal x As Double) As Double
															  Return 2
														  End Function,
								.InitialGuess = 10,
								 .GuessOffsetAbsolute = 2,
								 .BoundLow = 0,
								 .BoundHigh = 20,
								 .MaximumIterations = 100,
								 .Tolerance = 0.00001,
								 .ExpectedError = RootFinderErrorEnum.NoApparentRootsUndefinedBounds,
								 .ExpectedVariable = 14,
								 .DivisionCount = 5,
								 .BoundBackoff = 0.1,
								 .DebugLevel = RootFinderDebugEnum.None
								 })
			'======================================================================================================================================================================================
			TestList.Add(New SingleTest With {
						 .TestTitle = "Test 26",
						 .TestDesciption = "Guess zone defined, no root - try secant zone, Secant zone single-defined, Bounded single-defined, root outside of secant",
								.FunctionToTest = Function(ByVal x As Double) As Double
													  ' NaN above 14, so +14.142 is undefined and only
													  ' -14.142 remains. Guess ends 8 and 12 are both
													  ' negative, BoundLow -20 gives 200 and BoundHigh 20
													  ' is NaN.
													  If x > 14 Then Return Double.NaN
													  Return (x ^ 2 - 200)
												  End Function,
								.DerivativeToTest = Function(ByVal x As Double) As Double
														Return 2 * x
													End Function,
								.SecondDerivativeToTest = Function(ByVal x As Double) As Double
															  Return 2
														  End Function,
								.InitialGuess = 10,
								 .GuessOffsetAbsolute = 2,
								 .BoundLow = -20,
								 .BoundHigh = 20,
								 .MaximumIterations = 100,
								 .Tolerance = 0.00001,
								 .ExpectedError = RootFinderErrorEnum.None,
								 .ExpectedVariable = -Math.Sqrt(200),
								 .DivisionCount = 5,
								 .BoundBackoff = 0.1,
								 .DebugLevel = RootFinderDebugEnum.None
								 })
			'======================================================================================================================================================================================
			TestList.Add(New SingleTest With {
						 .TestTitle = "Test 27",
						 .TestDesciption = "Guess zone defined, no root - try secant zone, Secant zone single-defined, Bounded single-defined, edge outside of secant",
								.FunctionToTest = Function(ByVal x As Double) As Double
													  ' Same function as Test 26, but BoundLow 0 gives
													  ' -200, and over 0..14 the function only climbs to
													  ' f(14) = -4. With no defined root inside the
													  ' bounds, the expected result is the edge at 14.
													  If x > 14 Then Return Double.NaN
													  Return (x ^ 2 - 200)
												  End Function,
								.DerivativeToTest = Function(ByVal x As Double) As Double
														Return 2 * x
													End Function,
								.SecondDerivativeToTest = Function(ByVal x As Double) As Double
															  Return 2
														  End Function,
								.InitialGuess = 10,
								 .GuessOffsetAbsolute = 2,
								 .BoundLow = 0,
								 .BoundHigh = 20,
								 .MaximumIterations = 100,
								 .Tolerance = 0.00001,
								 .ExpectedError = RootFinderErrorEnum.EdgeOfDefinedRegionLocated,
								 .ExpectedVariable = 14,
								 .DivisionCount = 5,
								 .BoundBackoff = 0.1,
								 .DebugLevel = RootFinderDebugEnum.None
								 })
			'======================================================================================================================================================================================
			TestList.Add(New SingleTest With {
						 .TestTitle = "Test 28 - Contains Gap!",
						 .TestDesciption = "Guess zone defined, no root - try secant zone, Secant zone single-defined, Bounded defined, root outside of secant",
								.FunctionToTest = Function(ByVal x As Double) As Double
													  ' The open gap 14..18 swallows +14.142, while f(14)
													  ' = -4 and f(18) = 124 are defined on either side.
													  ' The root -14.142 lies below BoundLow 0. The bounds
													  ' give f(0) = -200 and f(20) = 200, so they change
													  ' sign across the gap with no defined root between
													  ' them, and GapsInFunction is expected.
													  If x > 14 And x < 18 Then Return Double.NaN
													  Return (x ^ 2 - 200)
												  End Function,
								.DerivativeToTest = Function(ByVal x As Double) As Double
														Return 2 * x
													End Function,
								.SecondDerivativeToTest = Function(ByVal x As Double) As Double
															  Return 2
														  End Function,
								.InitialGuess = 10,
								 .GuessOffsetAbsolute = 2,
								 .BoundLow = 0,
								 .BoundHigh = 20,
								 .MaximumIterations = 100,
								 .Tolerance = 0.00001,
								 .ExpectedError = RootFinderErrorEnum.GapsInFunction,
								 .ExpectedVariable = -99999,
								 .DivisionCount = 5,
								 .BoundBackoff = 0.1,
								 .DebugLevel = RootFinderDebugEnum.None
								 })
			'======================================================================================================================================================================================
			TestList.Add(New SingleTest With {
						 .TestTitle = "Test 29 - Contains Gap!",
						 .TestDesciption = "Guess zone defined, no root - try secant zone, Secant zone single-defined, Bounded defined, not bracketed",
								.FunctionToTest = Function(ByVal x As Double) As Double
													  ' Same gap as Test 28, but BoundLow -20 gives 200,
													  ' matching f(20) = 200, so the bounds share a sign.
													  ' The defined root -14.142 inside the bounds is the
													  ' expected answer.
													  If x > 14 And x < 18 Then Return Double.NaN
													  Return (x ^ 2 - 200)
												  End Function,
								.DerivativeToTest = Function(ByVal x As Double) As Double
														Return 2 * x
													End Function,
								.SecondDerivativeToTest = Function(ByVal x As Double) As Double
															  Return 2
														  End Function,
								.InitialGuess = 10,
								 .GuessOffsetAbsolute = 2,
								 .BoundLow = -20,
								 .BoundHigh = 20,
								 .MaximumIterations = 100,
								 .Tolerance = 0.00001,
								 .ExpectedError = RootFinderErrorEnum.GapsInFunction,
								 .ExpectedVariable = -Math.Sqrt(200),
								 .DivisionCount = 5,
								 .BoundBackoff = 0.1,
								 .DebugLevel = RootFinderDebugEnum.None
								 })
			'======================================================================================================================================================================================
			TestList.Add(New SingleTest With {
						 .TestTitle = "Test 30",
						 .TestDesciption = "Guess zone defined, no root - try secant zone, Secant zone defined, contains root",
								.FunctionToTest = Function(ByVal x As Double) As Double
													  ' Defined on 5..18. Guess ends 8 and 12 are both
													  ' negative and bounds 0 and 20 are both NaN. The
													  ' root 14.142 sits in the defined range above the
													  ' guess span.
													  If x > 18 Or x < 5 Then Return Double.NaN
													  Return (x ^ 2 - 200)
												  End Function,
								.DerivativeToTest = Function(ByVal x As Double) As Double
														Return 2 * x
													End Function,
								.SecondDerivativeToTest = Function(ByVal x As Double) As Double
															  Return 2
														  End Function,
								.InitialGuess = 10,
								 .GuessOffsetAbsolute = 2,
								 .BoundLow = 0,
								 .BoundHigh = 20,
								 .MaximumIterations = 100,
								 .Tolerance = 0.00001,
								 .ExpectedError = RootFinderErrorEnum.None,
								 .ExpectedVariable = Math.Sqrt(200),
								 .DivisionCount = 5,
								 .BoundBackoff = 0.1,
								 .DebugLevel = RootFinderDebugEnum.None
								 })
			'======================================================================================================================================================================================
			TestList.Add(New SingleTest With {
						 .TestTitle = "Test 31",
						 .TestDesciption = "Guess zone defined, no root - try secant zone, Secant zone defined, Bounded undefined, root outside of secant",
								.FunctionToTest = Function(ByVal x As Double) As Double
													  ' Defined on 5..19, one unit wider at the top than
													  ' Test 30. InitialGuess 7.5 gives ends 5.5 (-169.75)
													  ' and 9.5 (-109.75). Bounds 0 and 20 are again NaN,
													  ' and the expected root is 14.142.
													  If x > 19 Or x < 5 Then Return Double.NaN
													  Return (x ^ 2 - 200)
												  End Function,
								.DerivativeToTest = Function(ByVal x As Double) As Double
														Return 2 * x
													End Function,
								.SecondDerivativeToTest = Function(ByVal x As Double) As Double
															  Return 2
														  End Function,
								.InitialGuess = 7.5,
								 .GuessOffsetAbsolute = 2,
								 .BoundLow = 0,
								 .BoundHigh = 20,
								 .MaximumIterations = 100,
								 .Tolerance = 0.00001,
								 .ExpectedError = RootFinderErrorEnum.None,
								 .ExpectedVariable = Math.Sqrt(200),
								 .DivisionCount = 5,
								 .BoundBackoff = 0.1,
								 .DebugLevel = RootFinderDebugEnum.None
								 })
			'======================================================================================================================================================================================
			TestList.Add(New SingleTest With {
						 .TestTitle = "Test 32",
						 .TestDesciption = "Guess zone defined, no root - try secant zone, Secant zone defined, Bounded undefined, no apparent roots",
								.FunctionToTest = Function(ByVal x As Double) As Double
													  ' x^2 + 10 is at least 10 for every x, so the
													  ' function has no real root at all. It is defined on
													  ' -15..15, guess ends 4 (26) and 8 (74) are
													  ' positive, and bounds -20 and 20 are NaN, so
													  ' NoApparentRootsUndefinedBounds is expected.
													  If x > 15 Or x < -15 Then Return Double.NaN
													  Return (x ^ 2 + 10)
												  End Function,
								.DerivativeToTest = Function(ByVal x As Double) As Double
														Return 2 * x
													End Function,
								.SecondDerivativeToTest = Function(ByVal x As Double) As Double
															  Return 2
														  End Function,
								 .InitialGuess = 6,
								 .GuessOffsetAbsolute = 2,
								 .BoundLow = -20,
								 .BoundHigh = 20,
								 .MaximumIterations = 100,
								 .Tolerance = 0.00001,
								 .ExpectedError = RootFinderErrorEnum.NoApparentRootsUndefinedBounds,
								 .ExpectedVariable = -99999,
								 .DivisionCount = 5,
								 .BoundBackoff = 0.1,
								 .DebugLevel = RootFinderDebugEnum.None
								 })
			'======================================================================================================================================================================================
			TestList.Add(New SingleTest With {
						 .TestTitle = "Test 33",
						 .TestDesciption = "Guess zone defined, no root - try secant zone, Secant zone defined, Bounded single-defined, root outside of secant",
								.FunctionToTest = Function(ByVal x As Double) As Double
													  ' x^3 - 200 has its single real root at the cube
													  ' root of 200, 5.848035476425731. NaN below -15
													  ' makes BoundLow -20 undefined, while BoundHigh 20
													  ' gives 8000 - 200 = 7800. InitialGuess -5 with
													  ' offset 2 gives -7 (-543) and -3 (-227), both
													  ' negative, so the root lies well above the guess
													  ' span.
													  If x < -15 Then Return Double.NaN
													  Return (x ^ 3 - 200)
												  End Function,
								.DerivativeToTest = Function(ByVal x As Double) As Double
														' The derivative 3x^2 is zero at x = 0, so the ratio
														' f/f' grows without limit near there. The second
														' derivative 6x changes sign at the same point.
														Return 3 * x ^ 2
													End Function,
								.SecondDerivativeToTest = Function(ByVal x As Double) As Double
															  Return 6 * x
														  End Function,
								.InitialGuess = -5,
								 .GuessOffsetAbsolute = 2,
								 .BoundLow = -20,
								 .BoundHigh = 20,
								 .MaximumIterations = 100,
								 .Tolerance = 0.00001,
								 .ExpectedError = RootFinderErrorEnum.None,
								 .ExpectedVariable = 5.848035476425731,
								 .DivisionCount = 5,
								 .BoundBackoff = 0.1,
								 .DebugLevel = RootFinderDebugEnum.None
								 })
			'======================================================================================================================================================================================
			TestList.Add(New SingleTest With {
						 .TestTitle = "Test 34",
						 .TestDesciption = "Guess zone defined, no root - try secant zone, Secant zone defined, Bounded single-defined, edge outside of secant",
								.FunctionToTest = Function(ByVal x As Double) As Double
													  ' Same function as Test 33, but BoundHigh 5 gives
													  ' 125 - 200 = -75. Over the defined part -15..5 the
													  ' cubic is negative throughout (f(-15) = -3575), so
													  ' the expected result is the edge at -15.
													  If x < -15 Then Return Double.NaN
													  Return (x ^ 3 - 200)
												  End Function,
								.DerivativeToTest = Function(ByVal x As Double) As Double
														Return 3 * x ^ 2
													End Function,
								.SecondDerivativeToTest = Function(ByVal x As Double) As Double
															  Return 6 * x
														  End Function,
								.InitialGuess = -5,
								 .GuessOffsetAbsolute = 2,
								 .BoundLow = -20,
								 .BoundHigh = 5,
								 .MaximumIterations = 100,
								 .Tolerance = 0.00001,
								 .ExpectedError = RootFinderErrorEnum.EdgeOfDefinedRegionLocated,
								 .ExpectedVariable = -15,
								 .DivisionCount = 5,
								 .BoundBackoff = 0.1,
								 .DebugLevel = RootFinderDebugEnum.None
								 })
			'======================================================================================================================================================================================
			TestList.Add(New SingleTest With {
						 .TestTitle = "Test 35",
						 .TestDesciption = "Guess zone defined, no root - try secant zone, Secant zone defined, Bounded defined, root outside of secant",
								.FunctionToTest = Function(ByVal x As Double) As Double
													  ' No NaN guard, so the cubic is defined on the whole
													  ' line. Bounds -10 and 10 give -1200 and 800, a sign
													  ' change around the root 5.848, while guess ends -7
													  ' and -3 are both negative.
													  Return (x ^ 3 - 200)
												  End Function,
								.DerivativeToTest = Function(ByVal x As Double) As Double
														Return 3 * x ^ 2
													End Function,
								.SecondDerivativeToTest = Function(ByVal x As Double) As Double
															  Return 6 * x
														  End Function,
								 .InitialGuess = -5,
								 .GuessOffsetAbsolute = 2,
								 .BoundLow = -10,
								 .BoundHigh = 10,
								 .MaximumIterations = 100,
								 .Tolerance = 0.00001,
								 .ExpectedError = RootFinderErrorEnum.None,
								 .ExpectedVariable = 5.848035476425731,
								 .DivisionCount = 5,
								 .BoundBackoff = 0.1,
								 .DebugLevel = RootFinderDebugEnum.None
								 })
			'======================================================================================================================================================================================
			TestList.Add(New SingleTest With {
						 .TestTitle = "Test 36",
						 .TestDesciption = "Guess zone defined, no root - try secant zone, Secant zone defined, Bounded defined, not bracketed",
								.FunctionToTest = Function(ByVal x As Double) As Double
													  ' Same cubic with BoundHigh 5: f(-10) = -1200 and
													  ' f(5) = -75 share a sign, and the only root 5.848
													  ' lies above the bounds, so
													  ' ZeroOrEvenCountRootsInBracket is expected.
													  Return (x ^ 3 - 200)
												  End Function,
								.DerivativeToTest = Function(ByVal x As Double) As Double
														Return 3 * x ^ 2
													End Function,
								.SecondDerivativeToTest = Function(ByVal x As Double) As Double
															  Return 6 * x
														  End Function,
								 .InitialGuess = -5,
								 .GuessOffsetAbsolute = 2,
								 .BoundLow = -10,
								 .BoundHigh = 5,
								 .MaximumIterations = 100,
								 .Tolerance = 0.00001,
								 .ExpectedError = RootFinderErrorEnum.ZeroOrEvenCountRootsInBracket,
								 .ExpectedVariable = -99999,
								 .DivisionCount = 5,
								 .BoundBackoff = 0.1,
								 .DebugLevel = RootFinderDebugEnum.None
								 })
			'======================================================================================================================================================================================
			'======================================================================================================================================================================================
			'======================================================================================================================================================================================

			'======================================================================================================================================================================================
			TestList.Add(New SingleTest With {
						 .TestTitle = "Test 37",
						 .TestDesciption = "Complex Function",
								.FunctionToTest = Function(ByVal x As Double) As Double
													  ' Defined from 2.5 upward, so BoundLow -10 is NaN
													  ' and the x in the denominator is never zero. Guess
													  ' 7 ± 2 spans 5..9. The expected root 9.424964 lies
													  ' just above 3π (about 9.424778), where sin x turns
													  ' slightly negative. Near x = 9.425, e^x is about
													  ' 12,400 and the cubic factor about 613, so the
													  ' product divided by x is about 806,000. It reaches
													  ' -150 once sin x is near -0.000186.
													  If x < 2.5 Then Return Double.NaN
													  Return ((2 * x ^ 3 - 12 * x ^ 2 + 1 * x - 5) * Math.E ^ x * Math.Sin(x) / x + 150)
												  End Function,
								.DerivativeToTest = Function(ByVal x As Double) As Double
														If x < 2.5 Then Return Double.NaN
														' Both derivative lambdas repeat the x < 2.5 guard,
														' so in this case, unlike the others, all three
														' functions agree on where they are undefined. The
														' division by x^2 follows from differentiating a
														' quotient by x.
														Return Math.E ^ x * (x * (2 * x ^ 3 - 12 * x ^ 2 + 1 * x - 5) * Math.Cos(x) + (2 * x ^ 4 - 8 * x ^ 3 - 11 * x ^ 2 - 5 * x + 5) * Math.Sin(x)) / x ^ 2
													End Function,
								.SecondDerivativeToTest = Function(ByVal x As Double) As Double
															  If x < 2.5 Then Return Double.NaN
															  ' Divides by x^3; the guard keeps x at 2.5 or more,
															  ' so this divisor is at least 15.625.
															  Return 2 * Math.E ^ x * ((4 * x ^ 4 - 10 * x ^ 3 + 5 * x - 5) * Math.Sin(x) + x * (2 * x ^ 4 - 8 * x ^ 3 - 11 * x ^ 2 - 5 * x + 5) * Math.Cos(x)) / x ^ 3
														  End Function,
								 .InitialGuess = 7,
								 .GuessOffsetAbsolute = 2,
								 .BoundLow = -10,
								 .BoundHigh = 10,
								 .MaximumIterations = 100,
								 .Tolerance = 0.00001,
								 .ExpectedError = RootFinderErrorEnum.None,
								 .ExpectedVariable = 9.424964070387366,
								 .DivisionCount = 5,
								 .BoundBackoff = 0.1,
								 .DebugLevel = RootFinderDebugEnum.None
								 })
		End Sub

	End Class


End Module
