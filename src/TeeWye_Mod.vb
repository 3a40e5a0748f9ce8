''' <summary>
''' Looks up loss coefficients and related factors for tee junctions. The constant tables are built
''' inside each function on every call, and no state is shared, so the functions can be called in
''' any order. Public entry points take flow, area or velocity ratios and a branch angle. They pick
''' the bracketing grid cell with Select Case ranges or a short forward search, then pass the corner
''' values to Interpolate_Y for one dimension or InterpolateY_2D for two. The round-tee entry points
''' work in two stages: private per-angle functions interpolate over flow and area ratio at 45, 60
''' or 90 degrees, and the public wrapper then interpolates those results over angle. A few
''' functions return piecewise formulas with no table at all.
''' </summary>
Module TeeWye_Mod
    ''' <summary>
    ''' Returns the TeeType table value at QRatio, where the 11 entries of X sit at QRatio steps of
    ''' 0.1 from 0 to 1. QRatio is passed ByRef and clamped in place, so a caller's out-of-range
    ''' variable comes back set to 0 or 1.
    ''' </summary>
    Public Function MillerTeeBranchFlow(ByVal TeeType As Integer, ByRef QRatio As Double) As Single
        ' Magnitude of coefficient depends on junction configuration

        Dim X(10) As Single

        ' Each case fills all 11 entries. A TeeType outside 1 to 4 matches no case, so X keeps its
        ' default zeros and the function returns 0.
        Select Case TeeType
            Case 1
                ' Square cut tee
                X(0) = 0.6
                X(1) = 0.65
                X(2) = 0.7
                X(3) = 0.8
                X(4) = 0.95
                X(5) = 1.1
                X(6) = 1.15
                X(7) = 1.15
                X(8) = 1.15
                X(9) = 1.15
                X(10) = 1.2
            Case 2
                ' Spur
                X(0) = 0.6
                X(1) = 1.0
                X(2) = 0.77
                X(3) = 0.77
                X(4) = 0.81
                X(5) = 0.84
                X(6) = 0.86
                X(7) = 0.88
                X(8) = 0.93
                X(9) = 1.3
                X(10) = 0.9
            Case 3
                ' 3 inch streamlined
                X(0) = 0.8
                X(1) = 0.7
                X(2) = 0.65
                X(3) = 0.61
                X(4) = 0.62
                X(5) = 0.65
                X(6) = 0.725
                X(7) = 0.81
                X(8) = 0.92
                X(9) = 1.04
                X(10) = 1.2
            Case 4
                ' 7 inch streamlined
                X(0) = 0.525
                X(1) = 0.45
                X(2) = 0.375
                X(3) = 0.36
                X(4) = 0.375
                X(5) = 0.4
                X(6) = 0.46
                X(7) = 0.54
                X(8) = 0.63
                X(9) = 0.73
                X(10) = 0.85
        End Select

        ' Clamping keeps Index within 0 to 10, so the X(Index) and X(Index + 1) reads below stay
        ' inside the array once the top end is handled separately.
        If QRatio < 0.0 Then
            QRatio = 0.0
        ElseIf QRatio > 1.0 Then
            QRatio = 1.0
        End If

        ' Int floors the scaled ratio to the lower grid point, while IndexPrecise keeps the
        ' fractional position. For QRatio 0.35 they are 3 and 3.5.
        Dim Index As Integer = Int(10.0 * QRatio)
        ' IndexPrecise is a Single, so the product is rounded to single precision before the >= 10
        ' test and the interpolation use it.
        Dim IndexPrecise As Single = 10.0 * QRatio

        ' At QRatio 1 the index is 10, and X(Index + 1) would be X(11), past the upper bound, so
        ' the last entry is returned directly.
        If IndexPrecise >= 10.0 Then
            MillerTeeBranchFlow = X(10)
        Else
            ' With TeeType 3 and QRatio 0.35, this interpolates at position 3.5 between X(3) =
            ' 0.61 and X(4) = 0.62.
            MillerTeeBranchFlow = Interpolate_Y(IndexPrecise, CSng(Index), CSng(Index + 1), X(Index), X(Index + 1))
        End If

    End Function
    ''' <summary>
    ''' The result is piecewise. An AreaRatio of 0.35 or less gives 1.0 whatever the flow. Larger
    ''' area ratios fall linearly with FlowRatio up to 0.4 and then hold at 0.55. For example,
    ''' AreaRatio 0.5 with FlowRatio 0.2 gives 0.9 × 0.8 = 0.72, and at FlowRatio 0.4 the formula
    ''' gives 0.54, just below the constant used past 0.4.
    ''' </summary>
    Public Function A_Tee(ByRef FlowRatio As Single, ByRef AreaRatio As Single) As Single
        ' Side flow coeffeicent for tees

        If AreaRatio <= 0.35 Then
            A_Tee = 1.0
        ElseIf AreaRatio > 0.35 And FlowRatio <= 0.4 Then
            A_Tee = 0.9 * (1 - FlowRatio)
        Else
            A_Tee = 0.55
        End If

    End Function
    ''' <summary>
    ''' There are four regions, set by AreaRatio split at 0.35 and by FlowRatio split at 0.4 for
    ''' small areas or 0.6 for larger ones. For small areas the value falls from 1.1 at zero flow to
    ''' 0.82 at FlowRatio 0.4 and is 0.85 beyond. For larger areas it falls from 1.0 to 0.64 at
    ''' FlowRatio 0.6 and is 0.6 beyond.
    ''' </summary>
    Public Function APrime(ByRef FlowRatio As Single, ByRef AreaRatio As Single, ByRef Angle As Single) As Single

        If AreaRatio <= 0.35 And FlowRatio <= 0.4 Then
            APrime = 1.1 - 0.7 * FlowRatio
        ElseIf AreaRatio <= 0.35 And FlowRatio > 0.4 Then
            APrime = 0.85
        ElseIf AreaRatio > 0.35 And FlowRatio <= 0.6 Then
            APrime = 1.0 - 0.6 * FlowRatio
        Else
            APrime = 0.6
        End If

    End Function
    ''' <summary>
    ''' Builds a 5 by 3 grid. Rows are FlowRatio at X(1..5) = 0, 0.1, 0.3, 0.6, 1.0; columns are
    ''' AreaRatio at A(1..3) = 0.122, 0.34, 1.0; Table(row, column) holds the value at each node.
    ''' Element 0 of every array stays unused because the grid starts at index 1.
    ''' </summary>
    Private Function GetConvTeeRoundBranchLoss_45(ByRef FlowRatio As Single, ByRef AreaRatio As Single) As Single
        ' For an angle of 45 degrees
        '   Returns Kb for a convergent, round tee

        Dim X(5) As Single
        Dim A(3) As Single
        Dim Table(5, 3) As Single

        X(1) = 0
        X(2) = 0.1
        X(3) = 0.3
        X(4) = 0.6
        X(5) = 1.0
        A(1) = 0.122
        A(2) = 0.34
        A(3) = 1.0
        Table(1, 1) = -1.1
        Table(1, 2) = -0.9
        Table(1, 3) = -1.0
        Table(2, 1) = 0.0
        Table(2, 2) = -0.47
        Table(2, 3) = -0.62
        Table(3, 1) = 4.3
        Table(3, 2) = 0.3
        Table(3, 3) = -0.17
        Table(4, 1) = 19.5
        Table(4, 2) = 2.1
        Table(4, 3) = 0.22
        Table(5, 1) = 53.7
        Table(5, 2) = 5.4
        Table(5, 3) = 0.3

        ' The outer Select picks the flow band and the inner one the area band. Each call passes
        ' the band ends and then the corners in the order (low flow, low area), (low flow, high
        ' area), (high flow, low area), (high flow, high area). The tests use strict less-than, so
        ' a value exactly on a grid line, such as FlowRatio 0.1, goes to the band above it.
        Select Case FlowRatio
            Case Is < X(2)
                Select Case AreaRatio
                    ' AreaRatio below 0.122 still uses the 0.122–0.34 column pair, and any
                    ' AreaRatio of 0.34 or more, including above 1.0, uses the 0.34–1.0 pair, so
                    ' such values lie outside the span passed.
                    Case Is < A(2)
                        ' For FlowRatio 0.05 and AreaRatio 0.2, the cell is flow 0–0.1 by area
                        ' 0.122–0.34, with corners −1.1, −0.9, 0.0 and −0.47.
                        GetConvTeeRoundBranchLoss_45 = InterpolateY_2D(FlowRatio, AreaRatio, X(1), X(2), A(1), A(2), Table(1, 1), Table(1, 2), Table(2, 1), Table(2, 2))
                    Case Else
                        GetConvTeeRoundBranchLoss_45 = InterpolateY_2D(FlowRatio, AreaRatio, X(1), X(2), A(2), A(3), Table(1, 2), Table(1, 3), Table(2, 2), Table(2, 3))
                End Select
            Case Is < X(3)
                Select Case AreaRatio
                    Case Is < A(2)
                        GetConvTeeRoundBranchLoss_45 = InterpolateY_2D(FlowRatio, AreaRatio, X(2), X(3), A(1), A(2), Table(2, 1), Table(2, 2), Table(3, 1), Table(3, 2))
                    Case Else
                        GetConvTeeRoundBranchLoss_45 = InterpolateY_2D(FlowRatio, AreaRatio, X(2), X(3), A(2), A(3), Table(2, 2), Table(2, 3), Table(3, 2), Table(3, 3))
                End Select
            Case Is < X(4)
                Select Case AreaRatio
                    Case Is < A(2)
                        GetConvTeeRoundBranchLoss_45 = InterpolateY_2D(FlowRatio, AreaRatio, X(3), X(4), A(1), A(2), Table(3, 1), Table(3, 2), Table(4, 1), Table(4, 2))
                    Case Else
                        GetConvTeeRoundBranchLoss_45 = InterpolateY_2D(FlowRatio, AreaRatio, X(3), X(4), A(2), A(3), Table(3, 2), Table(3, 3), Table(4, 2), Table(4, 3))
                End Select
            ' FlowRatio at or above 0.6 always uses the 0.6–1.0 band, so values above 1.0 are
            ' passed beyond the band's upper end. Likewise, a negative FlowRatio lands in the
            ' first band.
            Case Else
                Select Case AreaRatio
                    Case Is < A(2)
                        GetConvTeeRoundBranchLoss_45 = InterpolateY_2D(FlowRatio, AreaRatio, X(4), X(5), A(1), A(2), Table(4, 1), Table(4, 2), Table(5, 1), Table(5, 2))
                    Case Else
                        GetConvTeeRoundBranchLoss_45 = InterpolateY_2D(FlowRatio, AreaRatio, X(4), X(5), A(2), A(3), Table(4, 2), Table(4, 3), Table(5, 2), Table(5, 3))
                End Select
        End Select

    End Function
    ''' <summary>
    ''' Uses the same grid and cell selection as the 45-degree version; only the Table values
    ''' differ. TeeConvergeBranchRoundData uses it as the upper end of the 45–60 span and the lower
    ''' end of the 60–90 span.
    ''' </summary>
    Private Function GetConvTeeRoundBranchLoss_60(ByRef FlowRatio As Single, ByRef AreaRatio As Single) As Single
        ' For an angle of 60 degrees
        '   Returns Kb for a convergent, round tee

        Dim X(5) As Single
        Dim A(3) As Single
        Dim Table(5, 3) As Single

        ' X and A must stay identical to the other per-angle functions, because the wrapper
        ' interpolates between their results at the same flow and area point.
        X(1) = 0
        X(2) = 0.1
        X(3) = 0.3
        X(4) = 0.6
        X(5) = 1.0
        A(1) = 0.122
        A(2) = 0.34
        A(3) = 1.0
        Table(1, 1) = -0.9
        Table(1, 2) = -0.9
        Table(1, 3) = -0.9
        Table(2, 1) = 0.0
        Table(2, 2) = -0.43
        Table(2, 3) = -0.6
        Table(3, 1) = 5.5
        Table(3, 2) = 0.42
        Table(3, 3) = -0.14
        Table(4, 1) = 21.9
        Table(4, 2) = 2.3
        Table(4, 3) = 0.3
        Table(5, 1) = 60.0
        Table(5, 2) = 6.18
        Table(5, 3) = 0.53

        Select Case FlowRatio
            Case Is < X(2)
                Select Case AreaRatio
                    Case Is < A(2)
                        GetConvTeeRoundBranchLoss_60 = InterpolateY_2D(FlowRatio, AreaRatio, X(1), X(2), A(1), A(2), Table(1, 1), Table(1, 2), Table(2, 1), Table(2, 2))
                    Case Else
                        GetConvTeeRoundBranchLoss_60 = InterpolateY_2D(FlowRatio, AreaRatio, X(1), X(2), A(2), A(3), Table(1, 2), Table(1, 3), Table(2, 2), Table(2, 3))
                End Select
            Case Is < X(3)
                Select Case AreaRatio
                    Case Is < A(2)
                        GetConvTeeRoundBranchLoss_60 = InterpolateY_2D(FlowRatio, AreaRatio, X(2), X(3), A(1), A(2), Table(2, 1), Table(2, 2), Table(3, 1), Table(3, 2))
                    Case Else
                        GetConvTeeRoundBranchLoss_60 = InterpolateY_2D(FlowRatio, AreaRatio, X(2), X(3), A(2), A(3), Table(2, 2), Table(2, 3), Table(3, 2), Table(3, 3))
                End Select
            Case Is < X(4)
                Select Case AreaRatio
                    Case Is < A(2)
                        GetConvTeeRoundBranchLoss_60 = InterpolateY_2D(FlowRatio, AreaRatio, X(3), X(4), A(1), A(2), Table(3, 1), Table(3, 2), Table(4, 1), Table(4, 2))
                    Case Else
                        GetConvTeeRoundBranchLoss_60 = InterpolateY_2D(FlowRatio, AreaRatio, X(3), X(4), A(2), A(3), Table(3, 2), Table(3, 3), Table(4, 2), Table(4, 3))
                End Select
            Case Else
                Select Case AreaRatio
                    Case Is < A(2)
                        GetConvTeeRoundBranchLoss_60 = InterpolateY_2D(FlowRatio, AreaRatio, X(4), X(5), A(1), A(2), Table(4, 1), Table(4, 2), Table(5, 1), Table(5, 2))
                    Case Else
                        GetConvTeeRoundBranchLoss_60 = InterpolateY_2D(FlowRatio, AreaRatio, X(4), X(5), A(2), A(3), Table(4, 2), Table(4, 3), Table(5, 2), Table(5, 3))
                End Select
        End Select

    End Function
    ''' <summary>
    ''' Uses the same grid and cell selection as the 45-degree version. It supplies the 90-degree
    ''' end of the 60–90 span in TeeConvergeBranchRoundData.
    ''' </summary>
    Private Function GetConvTeeRoundBranchLoss_90(ByRef FlowRatio As Single, ByRef AreaRatio As Single) As Single
        ' For an angle of 90 degrees
        '   Returns Kb for a convergent, round tee

        Dim X(5) As Single
        Dim A(3) As Single
        Dim Table(5, 3) As Single

        X(1) = 0
        X(2) = 0.1
        X(3) = 0.3
        X(4) = 0.6
        X(5) = 1.0
        A(1) = 0.122
        A(2) = 0.34
        A(3) = 1.0
        ' The first row is −0.9 in all three area columns, so at zero flow this table does not
        ' vary with area ratio.
        Table(1, 1) = -0.9
        Table(1, 2) = -0.9
        Table(1, 3) = -0.9
        Table(2, 1) = -0.5
        Table(2, 2) = -0.36
        Table(2, 3) = -0.6
        Table(3, 1) = 4.6
        Table(3, 2) = 0.54
        Table(3, 3) = -0.1
        Table(4, 1) = 23.6
        Table(4, 2) = 2.62
        Table(4, 3) = 0.43
        Table(5, 1) = 29.0
        Table(5, 2) = 7.11
        Table(5, 3) = 0.87

        Select Case FlowRatio
            Case Is < X(2)
                Select Case AreaRatio
                    Case Is < A(2)
                        GetConvTeeRoundBranchLoss_90 = InterpolateY_2D(FlowRatio, AreaRatio, X(1), X(2), A(1), A(2), Table(1, 1), Table(1, 2), Table(2, 1), Table(2, 2))
                    Case Else
                        GetConvTeeRoundBranchLoss_90 = InterpolateY_2D(FlowRatio, AreaRatio, X(1), X(2), A(2), A(3), Table(1, 2), Table(1, 3), Table(2, 2), Table(2, 3))
                End Select
            Case Is < X(3)
                Select Case AreaRatio
                    Case Is < A(2)
                        GetConvTeeRoundBranchLoss_90 = InterpolateY_2D(FlowRatio, AreaRatio, X(2), X(3), A(1), A(2), Table(2, 1), Table(2, 2), Table(3, 1), Table(3, 2))
                    Case Else
                        GetConvTeeRoundBranchLoss_90 = InterpolateY_2D(FlowRatio, AreaRatio, X(2), X(3), A(2), A(3), Table(2, 2), Table(2, 3), Table(3, 2), Table(3, 3))
                End Select
            Case Is < X(4)
                Select Case AreaRatio
                    Case Is < A(2)
                        GetConvTeeRoundBranchLoss_90 = InterpolateY_2D(FlowRatio, AreaRatio, X(3), X(4), A(1), A(2), Table(3, 1), Table(3, 2), Table(4, 1), Table(4, 2))
                    Case Else
                        GetConvTeeRoundBranchLoss_90 = InterpolateY_2D(FlowRatio, AreaRatio, X(3), X(4), A(2), A(3), Table(3, 2), Table(3, 3), Table(4, 2), Table(4, 3))
                End Select
            Case Else
                Select Case AreaRatio
                    Case Is < A(2)
                        GetConvTeeRoundBranchLoss_90 = InterpolateY_2D(FlowRatio, AreaRatio, X(4), X(5), A(1), A(2), Table(4, 1), Table(4, 2), Table(5, 1), Table(5, 2))
                    Case Else
                        GetConvTeeRoundBranchLoss_90 = InterpolateY_2D(FlowRatio, AreaRatio, X(4), X(5), A(2), A(3), Table(4, 2), Table(4, 3), Table(5, 2), Table(5, 3))
                End Select
        End Select

    End Function
    ''' <summary>
    ''' Uses the same flow-by-area grid and cell selection as the branch tables, with values for the
    ''' straight run. TeeConvergeStraightRoundData combines it with the 60-degree version for angles
    ''' below 60.
    ''' </summary>
    Private Function GetConvTeeRoundStraitLoss_45(ByRef FlowRatio As Single, ByRef AreaRatio As Single) As Single
        ' For an angle of 45 degrees
        '   Returns Kc for a convergent, round tee

        Dim X(5) As Single
        Dim A(3) As Single
        Dim Table(5, 3) As Single

        X(1) = 0
        X(2) = 0.1
        X(3) = 0.3
        X(4) = 0.6
        X(5) = 1.0
        A(1) = 0.122
        A(2) = 0.34
        A(3) = 1.0
        Table(1, 1) = 0.3
        Table(1, 2) = 0.1
        Table(1, 3) = 0.1
        Table(2, 1) = 0.1
        Table(2, 2) = 0.1
        Table(2, 3) = 0.14
        Table(3, 1) = -0.5
        Table(3, 2) = 0.0
        Table(3, 3) = 0.19
        Table(4, 1) = -3.2
        Table(4, 2) = 0.0
        Table(4, 3) = 0.19
        Table(5, 1) = -9.7
        Table(5, 2) = -2.9
        Table(5, 3) = -0.58

        ' For FlowRatio 0.8 and AreaRatio 0.2, the cell is flow 0.6–1.0 by area 0.122–0.34, with
        ' corners −3.2, 0.0, −9.7 and −2.9.
        Select Case FlowRatio
            Case Is < X(2)
                Select Case AreaRatio
                    Case Is < A(2)
                        GetConvTeeRoundStraitLoss_45 = InterpolateY_2D(FlowRatio, AreaRatio, X(1), X(2), A(1), A(2), Table(1, 1), Table(1, 2), Table(2, 1), Table(2, 2))
                    Case Else
                        GetConvTeeRoundStraitLoss_45 = InterpolateY_2D(FlowRatio, AreaRatio, X(1), X(2), A(2), A(3), Table(1, 2), Table(1, 3), Table(2, 2), Table(2, 3))
                End Select
            Case Is < X(3)
                Select Case AreaRatio
                    Case Is < A(2)
                        GetConvTeeRoundStraitLoss_45 = InterpolateY_2D(FlowRatio, AreaRatio, X(2), X(3), A(1), A(2), Table(2, 1), Table(2, 2), Table(3, 1), Table(3, 2))
                    Case Else
                        GetConvTeeRoundStraitLoss_45 = InterpolateY_2D(FlowRatio, AreaRatio, X(2), X(3), A(2), A(3), Table(2, 2), Table(2, 3), Table(3, 2), Table(3, 3))
                End Select
            Case Is < X(4)
                Select Case AreaRatio
                    Case Is < A(2)
                        GetConvTeeRoundStraitLoss_45 = InterpolateY_2D(FlowRatio, AreaRatio, X(3), X(4), A(1), A(2), Table(3, 1), Table(3, 2), Table(4, 1), Table(4, 2))
                    Case Else
                        GetConvTeeRoundStraitLoss_45 = InterpolateY_2D(FlowRatio, AreaRatio, X(3), X(4), A(2), A(3), Table(3, 2), Table(3, 3), Table(4, 2), Table(4, 3))
                End Select
            Case Else
                Select Case AreaRatio
                    Case Is < A(2)
                        GetConvTeeRoundStraitLoss_45 = InterpolateY_2D(FlowRatio, AreaRatio, X(4), X(5), A(1), A(2), Table(4, 1), Table(4, 2), Table(5, 1), Table(5, 2))
                    Case Else
                        GetConvTeeRoundStraitLoss_45 = InterpolateY_2D(FlowRatio, AreaRatio, X(4), X(5), A(2), A(3), Table(4, 2), Table(4, 3), Table(5, 2), Table(5, 3))
                End Select
        End Select

    End Function
    ''' <summary>
    ''' Uses the same grid and cell selection as the 45-degree straight-run table. It is the shared
    ''' 60-degree end of both angle spans in TeeConvergeStraightRoundData.
    ''' </summary>
    Private Function GetConvTeeRoundStraitLoss_60(ByRef FlowRatio As Single, ByRef AreaRatio As Single) As Single
        ' For an angle of 60 degrees
        '   Returns Kc for a convergent, round tee

        Dim X(5) As Single
        Dim A(3) As Single
        Dim Table(5, 3) As Single

        X(1) = 0
        X(2) = 0.1
        X(3) = 0.3
        X(4) = 0.6
        X(5) = 1.0
        A(1) = 0.122
        A(2) = 0.34
        A(3) = 1.0
        Table(1, 1) = 0.12
        Table(1, 2) = 0.05
        Table(1, 3) = 0.05
        Table(2, 1) = 0.1
        Table(2, 2) = 0.15
        Table(2, 3) = 0.13
        Table(3, 1) = -0.1
        Table(3, 2) = 0.19
        Table(3, 3) = 0.23
        Table(4, 1) = -1.45
        Table(4, 2) = -0.26
        Table(4, 3) = 0.14
        Table(5, 1) = -6.14
        Table(5, 2) = -1.65
        Table(5, 3) = 0.3

        Select Case FlowRatio
            Case Is < X(2)
                Select Case AreaRatio
                    Case Is < A(2)
                        GetConvTeeRoundStraitLoss_60 = InterpolateY_2D(FlowRatio, AreaRatio, X(1), X(2), A(1), A(2), Table(1, 1), Table(1, 2), Table(2, 1), Table(2, 2))
                    Case Else
                        GetConvTeeRoundStraitLoss_60 = InterpolateY_2D(FlowRatio, AreaRatio, X(1), X(2), A(2), A(3), Table(1, 2), Table(1, 3), Table(2, 2), Table(2, 3))
                End Select
            Case Is < X(3)
                Select Case AreaRatio
                    Case Is < A(2)
                        GetConvTeeRoundStraitLoss_60 = InterpolateY_2D(FlowRatio, AreaRatio, X(2), X(3), A(1), A(2), Table(2, 1), Table(2, 2), Table(3, 1), Table(3, 2))
                    Case Else
                        GetConvTeeRoundStraitLoss_60 = InterpolateY_2D(FlowRatio, AreaRatio, X(2), X(3), A(2), A(3), Table(2, 2), Table(2, 3), Table(3, 2), Table(3, 3))
                End Select
            Case Is < X(4)
                Select Case AreaRatio
                    Case Is < A(2)
                        GetConvTeeRoundStraitLoss_60 = InterpolateY_2D(FlowRatio, AreaRatio, X(3), X(4), A(1), A(2), Table(3, 1), Table(3, 2), Table(4, 1), Table(4, 2))
                    Case Else
                        GetConvTeeRoundStraitLoss_60 = InterpolateY_2D(FlowRatio, AreaRatio, X(3), X(4), A(2), A(3), Table(3, 2), Table(3, 3), Table(4, 2), Table(4, 3))
                End Select
            Case Else
                Select Case AreaRatio
                    Case Is < A(2)
                        GetConvTeeRoundStraitLoss_60 = InterpolateY_2D(FlowRatio, AreaRatio, X(4), X(5), A(1), A(2), Table(4, 1), Table(4, 2), Table(5, 1), Table(5, 2))
                    Case Else
                        GetConvTeeRoundStraitLoss_60 = InterpolateY_2D(FlowRatio, AreaRatio, X(4), X(5), A(2), A(3), Table(4, 2), Table(4, 3), Table(5, 2), Table(5, 3))
                End Select
        End Select

    End Function
    ''' <summary>
    ''' Uses the same grid and cell selection as the other straight-run tables. It is the 90-degree
    ''' end of the 60–90 span.
    ''' </summary>
    Private Function GetConvTeeRoundStraitLoss_90(ByRef FlowRatio As Single, ByRef AreaRatio As Single) As Single
        ' For an angle of 90 degrees
        '   Returns Kc for a convergent, round tee

        Dim X(5) As Single
        Dim A(3) As Single
        Dim Table(5, 3) As Single

        X(1) = 0
        X(2) = 0.1
        X(3) = 0.3
        X(4) = 0.6
        X(5) = 1.0
        A(1) = 0.122
        A(2) = 0.34
        A(3) = 1.0
        ' Every row holds one value in all three area columns, so the data vary with FlowRatio
        ' alone. For example, FlowRatio 0.45 lies between 0.29 at 0.3 and 0.36 at 0.6.
        Table(1, 1) = 0.0
        Table(1, 2) = 0.0
        Table(1, 3) = 0.0
        Table(2, 1) = 0.12
        Table(2, 2) = 0.12
        Table(2, 3) = 0.12
        Table(3, 1) = 0.29
        Table(3, 2) = 0.29
        Table(3, 3) = 0.29
        Table(4, 1) = 0.36
        Table(4, 2) = 0.36
        Table(4, 3) = 0.36
        Table(5, 1) = 0.35
        Table(5, 2) = 0.35
        Table(5, 3) = 0.35

        Select Case FlowRatio
            Case Is < X(2)
                Select Case AreaRatio
                    Case Is < A(2)
                        GetConvTeeRoundStraitLoss_90 = InterpolateY_2D(FlowRatio, AreaRatio, X(1), X(2), A(1), A(2), Table(1, 1), Table(1, 2), Table(2, 1), Table(2, 2))
                    Case Else
                        GetConvTeeRoundStraitLoss_90 = InterpolateY_2D(FlowRatio, AreaRatio, X(1), X(2), A(2), A(3), Table(1, 2), Table(1, 3), Table(2, 2), Table(2, 3))
                End Select
            Case Is < X(3)
                Select Case AreaRatio
                    Case Is < A(2)
                        GetConvTeeRoundStraitLoss_90 = InterpolateY_2D(FlowRatio, AreaRatio, X(2), X(3), A(1), A(2), Table(2, 1), Table(2, 2), Table(3, 1), Table(3, 2))
                    Case Else
                        GetConvTeeRoundStraitLoss_90 = InterpolateY_2D(FlowRatio, AreaRatio, X(2), X(3), A(2), A(3), Table(2, 2), Table(2, 3), Table(3, 2), Table(3, 3))
                End Select
            Case Is < X(4)
                Select Case AreaRatio
                    Case Is < A(2)
                        GetConvTeeRoundStraitLoss_90 = InterpolateY_2D(FlowRatio, AreaRatio, X(3), X(4), A(1), A(2), Table(3, 1), Table(3, 2), Table(4, 1), Table(4, 2))
                    Case Else
                        GetConvTeeRoundStraitLoss_90 = InterpolateY_2D(FlowRatio, AreaRatio, X(3), X(4), A(2), A(3), Table(3, 2), Table(3, 3), Table(4, 2), Table(4, 3))
                End Select
            Case Else
                Select Case AreaRatio
                    Case Is < A(2)
                        GetConvTeeRoundStraitLoss_90 = InterpolateY_2D(FlowRatio, AreaRatio, X(4), X(5), A(1), A(2), Table(4, 1), Table(4, 2), Table(5, 1), Table(5, 2))
                    Case Else
                        GetConvTeeRoundStraitLoss_90 = InterpolateY_2D(FlowRatio, AreaRatio, X(4), X(5), A(2), A(3), Table(4, 2), Table(4, 3), Table(5, 2), Table(5, 3))
                End Select
        End Select

    End Function
    ''' <summary>
    ''' Uses the same flow-by-area grid and cell selection as the convergent tables, with values for
    ''' a divergent tee. TeeDivergeRoundData pairs it with the 60-degree table for angles below 60.
    ''' </summary>
    Private Function GetDivergingTeeRoundLoss_45(ByRef FlowRatio As Single, ByRef AreaRatio As Single) As Single
        ' For an angle of 45 degrees
        '   Returns Kc for a divergent, round tee

        Dim X(5) As Single
        Dim A(3) As Single
        Dim Table(5, 3) As Single

        X(1) = 0
        X(2) = 0.1
        X(3) = 0.3
        X(4) = 0.6
        X(5) = 1.0
        A(1) = 0.122
        A(2) = 0.34
        A(3) = 1.0
        Table(1, 1) = 0.9
        Table(1, 2) = 0.9
        Table(1, 3) = 0.9
        Table(2, 1) = 0.4
        Table(2, 2) = 0.62
        Table(2, 3) = 0.77
        Table(3, 1) = 1.9
        Table(3, 2) = 0.35
        Table(3, 3) = 0.56
        Table(4, 1) = 9.6
        Table(4, 2) = 0.9
        Table(4, 3) = 0.32
        Table(5, 1) = 30.6
        Table(5, 2) = 3.55
        Table(5, 3) = 0.32

        ' For FlowRatio 0.45 and AreaRatio 0.5, the cell is flow 0.3–0.6 by area 0.34–1.0, with
        ' corners 0.35, 0.56, 0.9 and 0.32.
        Select Case FlowRatio
            Case Is < X(2)
                Select Case AreaRatio
                    Case Is < A(2)
                        GetDivergingTeeRoundLoss_45 = InterpolateY_2D(FlowRatio, AreaRatio, X(1), X(2), A(1), A(2), Table(1, 1), Table(1, 2), Table(2, 1), Table(2, 2))
                    Case Else
                        GetDivergingTeeRoundLoss_45 = InterpolateY_2D(FlowRatio, AreaRatio, X(1), X(2), A(2), A(3), Table(1, 2), Table(1, 3), Table(2, 2), Table(2, 3))
                End Select
            Case Is < X(3)
                Select Case AreaRatio
                    Case Is < A(2)
                        GetDivergingTeeRoundLoss_45 = InterpolateY_2D(FlowRatio, AreaRatio, X(2), X(3), A(1), A(2), Table(2, 1), Table(2, 2), Table(3, 1), Table(3, 2))
                    Case Else
                        GetDivergingTeeRoundLoss_45 = InterpolateY_2D(FlowRatio, AreaRatio, X(2), X(3), A(2), A(3), Table(2, 2), Table(2, 3), Table(3, 2), Table(3, 3))
                End Select
            Case Is < X(4)
                Select Case AreaRatio
                    Case Is < A(2)
                        GetDivergingTeeRoundLoss_45 = InterpolateY_2D(FlowRatio, AreaRatio, X(3), X(4), A(1), A(2), Table(3, 1), Table(3, 2), Table(4, 1), Table(4, 2))
                    Case Else
                        GetDivergingTeeRoundLoss_45 = InterpolateY_2D(FlowRatio, AreaRatio, X(3), X(4), A(2), A(3), Table(3, 2), Table(3, 3), Table(4, 2), Table(4, 3))
                End Select
            Case Else
                Select Case AreaRatio
                    Case Is < A(2)
                        GetDivergingTeeRoundLoss_45 = InterpolateY_2D(FlowRatio, AreaRatio, X(4), X(5), A(1), A(2), Table(4, 1), Table(4, 2), Table(5, 1), Table(5, 2))
                    Case Else
                        GetDivergingTeeRoundLoss_45 = InterpolateY_2D(FlowRatio, AreaRatio, X(4), X(5), A(2), A(3), Table(4, 2), Table(4, 3), Table(5, 2), Table(5, 3))
                End Select
        End Select

    End Function
    ''' <summary>
    ''' Uses the same grid and cell selection as the 45-degree divergent table. It is the shared
    ''' 60-degree end of both angle spans in TeeDivergeRoundData.
    ''' </summary>
    Private Function GetDivergingTeeRoundLoss_60(ByRef FlowRatio As Single, ByRef AreaRatio As Single) As Single
        ' For an angle of 60 degrees
        '   Returns Kc for a divergent, round tee

        Dim X(5) As Single
        Dim A(3) As Single
        Dim Table(5, 3) As Single

        X(1) = 0
        X(2) = 0.1
        X(3) = 0.3
        X(4) = 0.6
        X(5) = 1.0
        A(1) = 0.122
        A(2) = 0.34
        A(3) = 1.0
        Table(1, 1) = 1.0
        Table(1, 2) = 1.0
        Table(1, 3) = 1.0
        Table(2, 1) = 0.9
        Table(2, 2) = 0.77
        Table(2, 3) = 0.84
        Table(3, 1) = 2.7
        Table(3, 2) = 0.6
        Table(3, 3) = 0.67
        Table(4, 1) = 12.0
        Table(4, 2) = 1.1
        Table(4, 3) = 0.53
        Table(5, 1) = 36.7
        Table(5, 2) = 3.16
        Table(5, 3) = 0.62

        Select Case FlowRatio
            Case Is < X(2)
                Select Case AreaRatio
                    Case Is < A(2)
                        GetDivergingTeeRoundLoss_60 = InterpolateY_2D(FlowRatio, AreaRatio, X(1), X(2), A(1), A(2), Table(1, 1), Table(1, 2), Table(2, 1), Table(2, 2))
                    Case Else
                        GetDivergingTeeRoundLoss_60 = InterpolateY_2D(FlowRatio, AreaRatio, X(1), X(2), A(2), A(3), Table(1, 2), Table(1, 3), Table(2, 2), Table(2, 3))
                End Select
            Case Is < X(3)
                Select Case AreaRatio
                    Case Is < A(2)
                        GetDivergingTeeRoundLoss_60 = InterpolateY_2D(FlowRatio, AreaRatio, X(2), X(3), A(1), A(2), Table(2, 1), Table(2, 2), Table(3, 1), Table(3, 2))
                    Case Else
                        GetDivergingTeeRoundLoss_60 = InterpolateY_2D(FlowRatio, AreaRatio, X(2), X(3), A(2), A(3), Table(2, 2), Table(2, 3), Table(3, 2), Table(3, 3))
                End Select
            Case Is < X(4)
                Select Case AreaRatio
                    Case Is < A(2)
                        GetDivergingTeeRoundLoss_60 = InterpolateY_2D(FlowRatio, AreaRatio, X(3), X(4), A(1), A(2), Table(3, 1), Table(3, 2), Table(4, 1), Table(4, 2))
                    Case Else
                        GetDivergingTeeRoundLoss_60 = InterpolateY_2D(FlowRatio, AreaRatio, X(3), X(4), A(2), A(3), Table(3, 2), Table(3, 3), Table(4, 2), Table(4, 3))
                End Select
            Case Else
                Select Case AreaRatio
                    Case Is < A(2)
                        GetDivergingTeeRoundLoss_60 = InterpolateY_2D(FlowRatio, AreaRatio, X(4), X(5), A(1), A(2), Table(4, 1), Table(4, 2), Table(5, 1), Table(5, 2))
                    Case Else
                        GetDivergingTeeRoundLoss_60 = InterpolateY_2D(FlowRatio, AreaRatio, X(4), X(5), A(2), A(3), Table(4, 2), Table(4, 3), Table(5, 2), Table(5, 3))
                End Select
        End Select


    End Function
    ''' <summary>
    ''' Uses the same grid and cell selection as the other divergent tables. It supplies the
    ''' 90-degree end of the 60–90 span.
    ''' </summary>
    Private Function GetDivergingTeeRoundLoss_90(ByRef FlowRatio As Single, ByRef AreaRatio As Single) As Single
        ' For an angle of 90 degrees
        '   Returns Kc for a divergent, round tee

        Dim X(5) As Single
        Dim A(3) As Single
        Dim Table(5, 3) As Single

        X(1) = 0
        X(2) = 0.1
        X(3) = 0.3
        X(4) = 0.6
        X(5) = 1.0
        A(1) = 0.122
        A(2) = 0.34
        A(3) = 1.0
        Table(1, 1) = 1.0
        Table(1, 2) = 1.1
        Table(1, 3) = 1.0
        Table(2, 1) = 1.2
        Table(2, 2) = 1.15
        Table(2, 3) = 0.85
        Table(3, 1) = 4.0
        Table(3, 2) = 1.42
        Table(3, 3) = 0.77
        Table(4, 1) = 17.8
        Table(4, 2) = 2.65
        Table(4, 3) = 0.78
        Table(5, 1) = 53.0
        Table(5, 2) = 6.3
        Table(5, 3) = 1.0

        Select Case FlowRatio
            Case Is < X(2)
                Select Case AreaRatio
                    Case Is < A(2)
                        GetDivergingTeeRoundLoss_90 = InterpolateY_2D(FlowRatio, AreaRatio, X(1), X(2), A(1), A(2), Table(1, 1), Table(1, 2), Table(2, 1), Table(2, 2))
                    Case Else
                        GetDivergingTeeRoundLoss_90 = InterpolateY_2D(FlowRatio, AreaRatio, X(1), X(2), A(2), A(3), Table(1, 2), Table(1, 3), Table(2, 2), Table(2, 3))
                End Select
            Case Is < X(3)
                Select Case AreaRatio
                    Case Is < A(2)
                        GetDivergingTeeRoundLoss_90 = InterpolateY_2D(FlowRatio, AreaRatio, X(2), X(3), A(1), A(2), Table(2, 1), Table(2, 2), Table(3, 1), Table(3, 2))
                    Case Else
                        GetDivergingTeeRoundLoss_90 = InterpolateY_2D(FlowRatio, AreaRatio, X(2), X(3), A(2), A(3), Table(2, 2), Table(2, 3), Table(3, 2), Table(3, 3))
                End Select
            Case Is < X(4)
                Select Case AreaRatio
                    Case Is < A(2)
                        GetDivergingTeeRoundLoss_90 = InterpolateY_2D(FlowRatio, AreaRatio, X(3), X(4), A(1), A(2), Table(3, 1), Table(3, 2), Table(4, 1), Table(4, 2))
                    Case Else
                        GetDivergingTeeRoundLoss_90 = InterpolateY_2D(FlowRatio, AreaRatio, X(3), X(4), A(2), A(3), Table(3, 2), Table(3, 3), Table(4, 2), Table(4, 3))
                End Select
            Case Else
                Select Case AreaRatio
                    Case Is < A(2)
                        GetDivergingTeeRoundLoss_90 = InterpolateY_2D(FlowRatio, AreaRatio, X(4), X(5), A(1), A(2), Table(4, 1), Table(4, 2), Table(5, 1), Table(5, 2))
                    Case Else
                        GetDivergingTeeRoundLoss_90 = InterpolateY_2D(FlowRatio, AreaRatio, X(4), X(5), A(2), A(3), Table(4, 2), Table(4, 3), Table(5, 2), Table(5, 3))
                End Select
        End Select

    End Function
    ''' <summary>
    ''' Looks values up by the quotient FlowRatio / AreaRatio, gridded in X(1..14) from 0 to 2.0,
    ''' and by AreaRatio at A(1..5) = 0.4 to 0.8. Table(area row, quotient column) holds the nodes.
    ''' AreaRatio must be non-zero, because it divides FlowRatio in every lookup below.
    ''' </summary>
    Public Function K_DivergingAreaChange(ByRef FlowRatio As Single, ByRef AreaRatio As Single, ByRef Angle As Single) As Single
        ' Returns the diverging area change loss for both the 60 and 90 degree data
        ' Interpolates for intermediate angles


        Dim J As Integer
        Dim X(14) As Single
        Dim A(5) As Single
        Dim Table(5, 14) As Single
        Dim K_Value60, K_Value90 As Single

        X(1) = 0
        X(2) = 0.1
        X(3) = 0.2
        X(4) = 0.3
        X(5) = 0.4
        X(6) = 0.5
        X(7) = 0.6
        X(8) = 0.8
        X(9) = 1.0
        X(10) = 1.2
        X(11) = 1.4
        X(12) = 1.6
        X(13) = 1.8
        X(14) = 2.0
        A(1) = 0.4
        A(2) = 0.5
        A(3) = 0.6
        A(4) = 0.7
        A(5) = 0.8
        ' The first three quotient columns (0, 0.1 and 0.2) hold the same value in every area row,
        ' so below a quotient of 0.2 the area ratio makes no difference to the data.
        Table(1, 1) = 1.0
        Table(2, 1) = 1.0
        Table(3, 1) = 1.0
        Table(4, 1) = 1.0
        Table(5, 1) = 1.0
        Table(1, 2) = 0.81
        Table(2, 2) = 0.81
        Table(3, 2) = 0.81
        Table(4, 2) = 0.81
        Table(5, 2) = 0.81
        Table(1, 3) = 0.64
        Table(2, 3) = 0.64
        Table(3, 3) = 0.64
        Table(4, 3) = 0.64
        Table(5, 3) = 0.64
        Table(1, 4) = 0.5
        Table(2, 4) = 0.52
        Table(3, 4) = 0.52
        Table(4, 4) = 0.5
        Table(5, 4) = 0.5
        Table(1, 5) = 0.36
        Table(2, 5) = 0.4
        Table(3, 5) = 0.38
        Table(4, 5) = 0.37
        Table(5, 5) = 0.36
        Table(1, 6) = 0.25
        Table(2, 6) = 0.3
        Table(3, 6) = 0.28
        Table(4, 6) = 0.27
        Table(5, 6) = 0.25
        Table(1, 7) = 0.16
        Table(2, 7) = 0.23
        Table(3, 7) = 0.2
        Table(4, 7) = 0.18
        Table(5, 7) = 0.16
        Table(1, 8) = 0.04
        Table(2, 8) = 0.17
        Table(3, 8) = 0.1
        Table(4, 8) = 0.07
        Table(5, 8) = 0.04
        Table(1, 9) = 0.0
        Table(2, 9) = 0.2
        Table(3, 9) = 0.1
        Table(4, 9) = 0.05
        Table(5, 9) = 0.0
        Table(1, 10) = 0.07
        Table(2, 10) = 0.36
        Table(3, 10) = 0.21
        Table(4, 10) = 0.14
        Table(5, 10) = 0.07
        Table(1, 11) = 0.39
        Table(2, 11) = 0.79
        Table(3, 11) = 0.59
        Table(4, 11) = 0.39
        Table(5, 11) = 0.14
        Table(1, 12) = 0.9
        Table(2, 12) = 1.4
        Table(3, 12) = 1.16
        Table(4, 12) = 0.64
        Table(5, 12) = 0.21
        Table(1, 13) = 1.78
        Table(2, 13) = 2.44
        Table(3, 13) = 1.73
        Table(4, 13) = 0.89
        Table(5, 13) = 0.28
        Table(1, 14) = 3.2
        Table(2, 14) = 4.0
        Table(3, 14) = 2.3
        Table(4, 14) = 1.14
        Table(5, 14) = 0.35

        ' Starts at J = 2 so that X(J - 1) always exists, then advances while the quotient is at
        ' or above X(J), ending at the first node above it; the cap at 14 keeps J inside X. For
        ' FlowRatio 0.5 and AreaRatio 0.8 the quotient is 0.625, J stops at 8, and the bracket is
        ' X(7) = 0.6 to X(8) = 0.8. A quotient of 1.8 or more ends with J = 14, so values past 2.0
        ' are passed beyond the 1.8–2.0 bracket.
        J = 2
        Do While FlowRatio / AreaRatio >= X(J)
            J = J + 1
            If J = 14 Then Exit Do
        Loop

        ' The 60-degree value reads area row 1 (0.4) only, so AreaRatio affects it solely through
        ' the quotient.
        K_Value60 = Interpolate_Y(FlowRatio / AreaRatio, X(J - 1), X(J), Table(1, J - 1), Table(1, J))

        ' The area bands use <=, so a node value such as 0.5 falls in the band below it. Between
        ' two rows the quotient and AreaRatio are interpolated together. Outside 0.4–0.8 only the
        ' nearest row is used, with one-dimensional interpolation, and an AreaRatio of exactly 0.8
        ' reaches Case Else and uses row 5 alone.
        Select Case AreaRatio
            Case Is <= 0.4
                K_Value90 = Interpolate_Y(FlowRatio / AreaRatio, X(J - 1), X(J), Table(1, J - 1), Table(1, J))
            Case Is <= 0.5
                ' For AreaRatio 0.45 with a quotient of 1.5, J is 12 and the corners are
                ' Table(1,11) = 0.39, Table(2,11) = 0.79, Table(1,12) = 0.9 and Table(2,12) = 1.4.
                K_Value90 = InterpolateY_2D(FlowRatio / AreaRatio, AreaRatio, X(J - 1), X(J), A(1), A(2), Table(1, J - 1), Table(2, J - 1), Table(1, J), Table(2, J))
            Case Is <= 0.6
                K_Value90 = InterpolateY_2D(FlowRatio / AreaRatio, AreaRatio, X(J - 1), X(J), A(2), A(3), Table(2, J - 1), Table(3, J - 1), Table(2, J), Table(3, J))
            Case Is <= 0.7
                K_Value90 = InterpolateY_2D(FlowRatio / AreaRatio, AreaRatio, X(J - 1), X(J), A(3), A(4), Table(3, J - 1), Table(4, J - 1), Table(3, J), Table(4, J))
            Case Is < 0.8
                K_Value90 = InterpolateY_2D(FlowRatio / AreaRatio, AreaRatio, X(J - 1), X(J), A(4), A(5), Table(4, J - 1), Table(5, J - 1), Table(4, J), Table(5, J))
            Case Else
                K_Value90 = Interpolate_Y(FlowRatio / AreaRatio, X(J - 1), X(J), Table(5, J - 1), Table(5, J))
        End Select

        ' Angles up to 60 take the 60-degree result, and exactly 90 takes the 90-degree one. Every
        ' other angle, including those above 90, is interpolated between the two over the 60–90
        ' span.
        If Angle <= 60 Then
            K_DivergingAreaChange = K_Value60
        ElseIf Angle = 90 Then
            K_DivergingAreaChange = K_Value90
        Else
            K_DivergingAreaChange = Interpolate_Y(Angle, 60.0!, 90.0!, K_Value60, K_Value90)
        End If


    End Function
    ''' <summary>
    ''' X(1..5) holds angles 15, 30, 45, 60 and 90, and A(1..4) holds area ratios 0.1, 0.2, 0.33 and
    ''' 0.5; Table(angle row, area column) holds the nodes. Each call passes AreaRatio as the first
    ''' coordinate and Angle as the second. The corners are ordered (low area, low angle), (low
    ''' area, high angle), (high area, low angle), (high area, high angle).
    ''' </summary>
    Public Function KsDPrime(ByRef AreaRatio As Single, ByRef Angle As Single) As Single
        ' Returns the superelevation for a tee with a diverging side branch

        Dim X(5) As Single
        Dim A(4) As Single
        Dim Table(5, 4) As Single

        X(1) = 15
        X(2) = 30
        X(3) = 45
        X(4) = 60
        X(5) = 90
        A(1) = 0.1
        A(2) = 0.2
        A(3) = 0.33
        A(4) = 0.5
        Table(1, 1) = 0.0
        Table(1, 2) = 0.0
        Table(1, 3) = 0.14
        Table(1, 4) = 0.4
        Table(2, 1) = 0.0
        Table(2, 2) = 0.0
        Table(2, 3) = 0.14
        Table(2, 4) = 0.4
        Table(3, 1) = 0.05
        Table(3, 2) = 0.14
        Table(3, 3) = 0.14
        Table(3, 4) = 0.3
        Table(4, 1) = 0.0
        Table(4, 2) = 0.0
        Table(4, 3) = 0.1
        Table(4, 4) = 0.25
        Table(5, 1) = 0.0
        Table(5, 2) = 0.1
        Table(5, 3) = 0.2
        Table(5, 4) = 0.25

        ' The area bands split at 0.2 and 0.33 with strict less-than, so a node value goes to the
        ' band above it. AreaRatio below 0.1 still uses the 0.1–0.2 pair, and above 0.5 it uses
        ' the 0.33–0.5 pair, outside their spans.
        Select Case AreaRatio
            Case Is < A(2)
                Select Case Angle
                    ' In the lowest area band, an angle under 30 returns 0 directly instead of
                    ' using the 15-degree row. The 15- and 30-degree rows are zero in both area
                    ' columns of this band, so the two agree.
                    Case Is < X(2)
                        KsDPrime = 0.0
                    Case Is < X(3)
                        KsDPrime = InterpolateY_2D(AreaRatio, Angle, A(1), A(2), X(2), X(3), Table(2, 1), Table(3, 1), Table(2, 2), Table(3, 2))
                    Case Is < X(4)
                        KsDPrime = InterpolateY_2D(AreaRatio, Angle, A(1), A(2), X(3), X(4), Table(3, 1), Table(4, 1), Table(3, 2), Table(4, 2))
                    ' Angles of 60 and above, including any beyond 90, use the 60–90 rows, as they
                    ' do in the other two area bands.
                    Case Else
                        KsDPrime = InterpolateY_2D(AreaRatio, Angle, A(1), A(2), X(4), X(5), Table(4, 1), Table(5, 1), Table(4, 2), Table(5, 2))
                End Select
            Case Is < A(3)
                Select Case Angle
                    Case Is < X(2)
                        KsDPrime = InterpolateY_2D(AreaRatio, Angle, A(2), A(3), X(1), X(2), Table(1, 2), Table(2, 2), Table(1, 3), Table(2, 3))
                    Case Is < X(3)
                        KsDPrime = InterpolateY_2D(AreaRatio, Angle, A(2), A(3), X(2), X(3), Table(2, 2), Table(3, 2), Table(2, 3), Table(3, 3))
                    Case Is < X(4)
                        ' AreaRatio 0.25 with Angle 50 lands here, between angles 45 and 60, with
                        ' corners 0.14, 0.0, 0.14 and 0.1.
                        KsDPrime = InterpolateY_2D(AreaRatio, Angle, A(2), A(3), X(3), X(4), Table(3, 2), Table(4, 2), Table(3, 3), Table(4, 3))
                    Case Else
                        KsDPrime = InterpolateY_2D(AreaRatio, Angle, A(2), A(3), X(4), X(5), Table(4, 2), Table(5, 2), Table(4, 3), Table(5, 3))
                End Select
            Case Else
                Select Case Angle
                    Case Is < X(2)
                        KsDPrime = InterpolateY_2D(AreaRatio, Angle, A(3), A(4), X(1), X(2), Table(1, 3), Table(2, 3), Table(1, 4), Table(2, 4))
                    Case Is < X(3)
                        KsDPrime = InterpolateY_2D(AreaRatio, Angle, A(3), A(4), X(2), X(3), Table(2, 3), Table(3, 3), Table(2, 4), Table(3, 4))
                    Case Is < X(4)
                        KsDPrime = InterpolateY_2D(AreaRatio, Angle, A(3), A(4), X(3), X(4), Table(3, 3), Table(4, 3), Table(3, 4), Table(4, 4))
                    Case Else
                        KsDPrime = InterpolateY_2D(AreaRatio, Angle, A(3), A(4), X(4), X(5), Table(4, 3), Table(5, 3), Table(4, 4), Table(5, 4))
                End Select
        End Select

    End Function
    ''' <summary>
    ''' Angle has no declared type, so it arrives as Object and is converted with CSng for each
    ''' call. The result runs piecewise between the values 0.04, 0.16, 0.36, 0.64 and 1.0 at 15, 30,
    ''' 45, 60 and 90 degrees. For example, Angle 40 falls between 0.16 at 30 and 0.36 at 45. Angles
    ''' under 15 use the first segment and angles over 90 the last, both outside the segment's span.
    ''' </summary>
    Public Function KsPrime(ByRef Angle) As Single
        ' Returns interpolated value for KsPrime as a function of the angle

        Select Case Angle
            Case Is < 30
                KsPrime = Interpolate_Y(CSng(Angle), 15.0!, 30.0!, 0.04, 0.16)
            Case Is < 45
                KsPrime = Interpolate_Y(CSng(Angle), 30.0!, 45.0!, 0.16, 0.36)
            Case Is < 60
                KsPrime = Interpolate_Y(CSng(Angle), 45.0!, 60.0!, 0.36, 0.64)
            Case Else
                KsPrime = Interpolate_Y(CSng(Angle), 60.0!, 90.0!, 0.64, 1.0)
        End Select

    End Function
    ''' <summary>
    ''' Returns zero for AreaRatio under 0.2, for area ratios under 0.33 at angles under 60, and for
    ''' larger area ratios at angles under 45; elsewhere it interpolates over area and angle using
    ''' corner values written inline. The corners agree along shared edges. Area 0.33 gives 0 at 60
    ''' and 0.2 at 90 in both the middle and upper bands, and area 0.5 at 60 gives 0.1 from both
    ''' upper-band calls.
    ''' </summary>
    Public Function Kss(ByRef AreaRatio As Single, ByRef Angle As Single) As Single
        ' Returns the superelevation of a tee with a straight branch

        Select Case AreaRatio
            Case Is < 0.2
                Kss = 0.0
            Case Is < 0.33
                Select Case Angle
                    Case Is < 60.0
                        Kss = 0.0
                    Case Else
                        Kss = InterpolateY_2D(AreaRatio, Angle, 0.2, 0.33, 60.0, 90.0, 0.0, 0.1, 0.0, 0.2)
                End Select
            Case Else
                Select Case Angle
                    Case Is < 45.0
                        Kss = 0.0
                    Case Is < 60.0
                        Kss = InterpolateY_2D(AreaRatio, Angle, 0.33, 0.5, 45.0, 60.0, 0.0, 0.0, 0.0, 0.1)
                    Case Else
                        ' AreaRatio 0.4 with Angle 75 takes this cell, with corners 0 and 0.2 at
                        ' area 0.33 and 0.1 and 0.25 at area 0.5. Angles above 90 are passed
                        ' beyond the cell's 90 end.
                        Kss = InterpolateY_2D(AreaRatio, Angle, 0.33, 0.5, 60.0, 90.0, 0.0, 0.2, 0.1, 0.25)
                End Select
        End Select

    End Function
    ''' <summary>
    ''' The value is a constant 0.4 for AreaRatio up to 0.4. For larger area ratios it is linear in
    ''' FlowRatio, with slope 4 up to 0.5 and slope 0.6 after. Both pieces are 0 at FlowRatio 0.5,
    ''' so the value is continuous there. FlowRatio 0.25 gives −1.0 and FlowRatio 1.0 gives 0.3.
    ''' </summary>
    Public Function TAU(ByRef FlowRatio As Single, ByRef AreaRatio As Single) As Single
        ' Tee side/branch flow relationship constant

        If AreaRatio <= 0.4 Then
            TAU = 0.4
        ElseIf AreaRatio > 0.4 And FlowRatio <= 0.5 Then
            TAU = 2 * (2 * FlowRatio - 1)
        Else
            TAU = 0.3 * (2 * FlowRatio - 1)
        End If

    End Function
    ''' <summary>
    ''' Gets the coefficient at the two tabulated angles around Angle, each already interpolated
    ''' over flow and area, and interpolates between them by angle. Angle 50 uses the 45- and
    ''' 60-degree tables over the 45–60 span, and Angle 75 uses the 60- and 90-degree tables over
    ''' the 60–90 span. Angles below 45 or above 90 also go to these spans, beyond their ends.
    ''' </summary>
    Public Function TeeConvergeBranchRoundData(ByRef FlowRatio As Single, ByRef AreaRatio As Single, ByRef Angle As Single) As Single
        ' Returns Kb for a convergent, round tee

        Dim Kb1, Kb2 As Single

        ' Exactly 60 takes the Case Else path, where the 60-degree table is the lower span end.
        ' The 60-degree table is an end of both spans, so each branch uses the same data there.
        Select Case Angle
            Case Is < 60
                Kb1 = GetConvTeeRoundBranchLoss_45(FlowRatio, AreaRatio)
                Kb2 = GetConvTeeRoundBranchLoss_60(FlowRatio, AreaRatio)
                TeeConvergeBranchRoundData = Interpolate_Y(Angle, 45.0, 60.0, Kb1, Kb2)
            Case Else
                Kb1 = GetConvTeeRoundBranchLoss_60(FlowRatio, AreaRatio)
                Kb2 = GetConvTeeRoundBranchLoss_90(FlowRatio, AreaRatio)
                TeeConvergeBranchRoundData = Interpolate_Y(Angle, 60.0, 90.0, Kb1, Kb2)
        End Select


    End Function
    ''' <summary>
    ''' Follows the same two-stage pattern as TeeConvergeBranchRoundData, but with the straight-run
    ''' tables. An angle below 60 pairs the 45- and 60-degree results; any other angle pairs the 60-
    ''' and 90-degree results.
    ''' </summary>
    Public Function TeeConvergeStraightRoundData(ByRef FlowRatio As Single, ByRef AreaRatio As Single, ByRef Angle As Single) As Single
        ' Returns Kc for a convergent, round tee

        Dim Kc1, Kc2 As Single

        Select Case Angle
            Case Is < 60
                Kc1 = GetConvTeeRoundStraitLoss_45(FlowRatio, AreaRatio)
                Kc2 = GetConvTeeRoundStraitLoss_60(FlowRatio, AreaRatio)
                TeeConvergeStraightRoundData = Interpolate_Y(Angle, 45.0, 60.0, Kc1, Kc2)
            Case Else
                Kc1 = GetConvTeeRoundStraitLoss_60(FlowRatio, AreaRatio)
                Kc2 = GetConvTeeRoundStraitLoss_90(FlowRatio, AreaRatio)
                TeeConvergeStraightRoundData = Interpolate_Y(Angle, 60.0, 90.0, Kc1, Kc2)
        End Select

    End Function
    ''' <summary>
    ''' Follows the same two-stage pattern, using the divergent tables. Angles under 45 or over 90
    ''' are passed beyond the ends of the chosen span.
    ''' </summary>
    Public Function TeeDivergeRoundData(ByRef FlowRatio As Single, ByRef AreaRatio As Single, ByRef Angle As Single) As Single
        ' Returns Kc for a divergent, round tee
        '   Interpolates for intermediate angles


        Dim K1, K2 As Single

        Select Case Angle
            Case Is < 60
                K1 = GetDivergingTeeRoundLoss_45(FlowRatio, AreaRatio)
                K2 = GetDivergingTeeRoundLoss_60(FlowRatio, AreaRatio)
                TeeDivergeRoundData = Interpolate_Y(Angle, 45.0, 60.0, K1, K2)
            Case Else
                K1 = GetDivergingTeeRoundLoss_60(FlowRatio, AreaRatio)
                K2 = GetDivergingTeeRoundLoss_90(FlowRatio, AreaRatio)
                TeeDivergeRoundData = Interpolate_Y(Angle, 60.0, 90.0, K1, K2)
        End Select


    End Function
    ''' <summary>
    ''' Row 0 of X holds velocity ratios from 0 to 2.0 and row 1 the matching factors. The result is
    ''' interpolated between the row-1 values at the two row-0 nodes that bracket VelRatio.
    ''' </summary>
    Private Function ZetaPrime(ByVal VelRatio As Single) As Single
        ' Returns the velocity correction factor

        Dim X(1, 10) As Single
        Dim J As Integer

        X(0, 0) = 0.0
        X(0, 1) = 0.1
        X(0, 2) = 0.2
        X(0, 3) = 0.4
        X(0, 4) = 0.6
        X(0, 5) = 0.8
        X(0, 6) = 1.0
        X(0, 7) = 1.2
        X(0, 8) = 1.4
        X(0, 9) = 1.6
        X(0, 10) = 2.0
        X(1, 0) = 1.0
        X(1, 1) = 1.0
        X(1, 2) = 1.01
        X(1, 3) = 1.05
        X(1, 4) = 1.11
        X(1, 5) = 1.19
        X(1, 6) = 1.3
        X(1, 7) = 1.43
        X(1, 8) = 1.59
        X(1, 9) = 1.77
        X(1, 10) = 2.2

        ' Advances J while VelRatio exceeds X(0, J), stopping at the first node at or above it,
        ' capped at 10. Because the test is strict, a ratio equal to a node stops on that node as
        ' the upper bracket end. VelRatio 0.5 stops at J = 4, giving the bracket 0.4–0.6 with
        ' factors 1.05–1.11, and ratios above 2.0 stop at J = 10 and use the 1.6–2.0 bracket.
        J = 0 : Do While VelRatio > X(0, J) : J = J + 1 : If J = 10 Then Exit Do
        Loop

        ' J stays 0 only when VelRatio is 0 or below, where X(0, J - 1) would not exist, so the
        ' first factor is returned directly.
        If J = 0 Then
            ZetaPrime = X(1, 0)
        Else
            ZetaPrime = Interpolate_Y(VelRatio, X(0, J - 1), X(0, J), X(1, J - 1), X(1, J))
        End If

    End Function

End Module
