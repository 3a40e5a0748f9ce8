''' <summary>
''' Solves dense linear systems A·x = b held in 1-based arrays, where index 0 is never read.
''' GaussElimStandard works fully in place, turning Mtrx into the identity and Vctr into x.
''' GaussElimWithPivoting and LUD both start by storing each row's largest absolute entry as a scale
''' factor and setting up an identity row order. They then choose pivots by scaled size, swapping
''' entries of Order instead of moving rows, and write x into a scratch vector that is copied into
''' Vctr at the end. Every solver overwrites Mtrx, so a caller that needs the original must pass a
''' copy.
''' </summary>
Module GaussElim_Mod
    '***********************************************************************
    '* GAUSSELIM_MOD.BAS - Solution Methods for System of Linear Equations *
    '*                                                                     *
    '* Gauss Elimination                                                   *
    '* Gauss Elimination with Partial Pivoting                             *
    '* LU Decomposition                                                    *
    '* Matrix Inversion                                                    *
    '***********************************************************************

    '********************************
    '* Gauss Elimination with Pivoting
    '********************************
    Friend Function GetMatrixMethodText(ByRef Index As Integer) As String

        ' Maps 0, 1 and 2 to the names of the three direct solvers. Any other index reaches End
        ' Function without a Return and so yields Nothing.
        Select Case Index
            Case 0
                Return "Gaussian Elimination"
            Case 1
                Return "Gaussian Elimination With Pivoting"
            Case 2
                Return "LU Decomposition"
        End Select

    End Function

    ''' <summary>
    ''' Gauss–Jordan elimination without row exchanges: for each column J it clears column J in
    ''' every other row, above and below, then divides row J by its diagonal. Example: [[2,1],[4,3]]
    ''' with b = (3,7). At J = 1, C = 2, row 2 becomes (0,1) with b2 = 1, and row 1 becomes (1,0.5)
    ''' with b1 = 1.5. At J = 2, C = 0.5 and b1 = 1, so x = (1,1). A zero diagonal at any step gives
    ''' Infinity or NaN, not an exception.
    ''' </summary>
    Friend Sub GaussElimStandard(ByRef Mtrx(,) As Double, ByRef Vctr() As Double, ByVal NEQNS As Integer)

        'Gauss Elimination

        Dim C As Double
        Dim I As Integer, J As Integer, nL As Integer
        Dim ZERO As Double = 1.0E-14

        For J = 1 To NEQNS
            For I = 1 To NEQNS
                If I <> J Then
                    ' Entries no larger than 1e-14 in size are treated as zero and skipped; they
                    ' are left in place rather than set to 0.
                    If Math.Abs(Mtrx(I, J)) > ZERO Then
                        C = Mtrx(I, J) / Mtrx(J, J)
                        Vctr(I) = Vctr(I) - Vctr(J) * C
                        ' Only columns right of J change. Columns left of J are already zero in
                        ' row J, so subtracting row J would change nothing there, and column J is
                        ' set to 0 just below.
                        For nL = J + 1 To NEQNS
                            Mtrx(I, nL) = Mtrx(I, nL) - Mtrx(J, nL) * C
                        Next

                        Mtrx(I, J) = 0.0
                    End If
                End If
            Next
            ' After the last column, Mtrx is the identity apart from any skipped tiny entries, and
            ' Vctr holds x.
            Vctr(J) = Vctr(J) / Mtrx(J, J)

            For nL = J + 1 To NEQNS
                Mtrx(J, nL) = Mtrx(J, nL) / Mtrx(J, J)
            Next
            Mtrx(J, J) = 1.0
        Next
    End Sub

    ''' <summary>
    ''' Runs three stages in order. OrderGE fills the scale factors B and an identity Order, Elim
    ''' reduces the matrix to upper triangular form in the row order it picks, and SubstGE
    ''' back-substitutes into vctr2. Each stage relies on the Order left by the one before it. NEQNS
    ''' is passed ByRef but never changed.
    ''' </summary>
    Friend Sub GaussElimWithPivoting(ByRef Mtrx(,) As Double, ByRef Vctr() As Double, ByRef NEQNS As Integer)
        Dim B(NEQNS) As Double
        Dim Order() As Integer
        Dim vctr2(NEQNS) As Double

        ReDim Order(NEQNS)
        OrderGE(B, Order, Mtrx, NEQNS)
        Elim(B, Vctr, Mtrx, Order, NEQNS)
        SubstGE(Vctr, vctr2, Mtrx, Order, NEQNS)
        Dim i As Integer
        ' vctr2 is indexed by unknown rather than by row, so copying it replaces the reduced,
        ' row-ordered right-hand side with x in plain order.
        For i = 1 To NEQNS
            Vctr(i) = vctr2(i)
        Next
    End Sub

    ''' <summary>
    ''' S(j) becomes the largest absolute entry in row j and later serves as that row's pivot scale.
    ''' An all-zero row gives S = 0, which makes its pivot ratios NaN, and NaN never wins a
    ''' greater-than test.
    ''' </summary>
    Private Sub OrderGE(ByRef S() As Double, ByRef Order() As Integer, ByRef Mtrx(,) As Double, ByRef NEQNS As Integer)
        Dim j, k As Integer

        For j = 1 To NEQNS
            Order(j) = j
            S(j) = Math.Abs(Mtrx(j, 1))
            For k = 2 To NEQNS
                If Math.Abs(Mtrx(j, k)) > S(j) Then S(j) = Math.Abs(Mtrx(j, k))
            Next
        Next
    End Sub

    ''' <summary>
    ''' Scaled partial pivoting for column j: among rows Order(j) to Order(NEQNS) it picks the
    ''' largest |a(row, j)| / S(row) and swaps that Order entry into position j. Example: a row with
    ''' 2 in column j and scale 10 (ratio 0.2) loses to a row with 1 and scale 1 (ratio 1). Only
    ''' Order changes.
    ''' </summary>
    Private Sub pivotGE(ByRef S() As Double, ByRef Mtrx(,) As Double, ByRef Order() As Integer, ByRef NEQNS As Integer, ByRef j As Integer)
        ' Gauss Elimination with Partial Pivoting

        Dim p As Integer
        Dim dummy As Integer
        Dim big As Double

        Dim k As Integer
        Dim ratio As Double
        p = j
        big = Math.Abs(Mtrx(Order(j), j) / S(Order(j)))
        For k = j + 1 To NEQNS
            ratio = Math.Abs(Mtrx(Order(k), j) / S(Order(k)))
            If ratio > big Then
                big = ratio
                p = k
            End If
        Next
        dummy = Order(p)
        Order(p) = Order(j)
        Order(j) = dummy

    End Sub

    ''' <summary>
    ''' Row Order(i) supplies equation i, and only columns i and higher are read. The entries Elim
    ''' leaves below the diagonal are therefore never used. x(i) is written to vctr2(i).
    ''' </summary>
    Private Sub SubstGE(ByRef Vctr() As Double, ByRef vctr2() As Double, ByRef Mtrx(,) As Double, ByRef Order() As Integer, ByRef NEQNS As Integer)

        Dim lsum As Double
        Dim j, i As Integer

        vctr2(NEQNS) = Vctr(Order(NEQNS)) / Mtrx(Order(NEQNS), NEQNS)
        For i = NEQNS - 1 To 1 Step -1
            lsum = 0.0
            For j = i + 1 To NEQNS
                lsum += Mtrx(Order(i), j) * vctr2(j)
            Next
            vctr2(i) = (Vctr(Order(i)) - lsum) / Mtrx(Order(i), i)
        Next
    End Sub

    ''' <summary>
    ''' For each k up to NEQNS − 1 it pivots first, then subtracts ratio times row Order(k) from
    ''' each later row. It applies the same step to Vctr through Order, so each right-hand entry
    ''' stays with its row. Column k below the pivot is not zeroed, and rows whose entry there is at
    ''' most 1e-14 are skipped. With NEQNS = 1 nothing happens here.
    ''' </summary>
    Private Sub Elim(ByRef S() As Double, ByRef Vctr() As Double, ByRef Mtrx(,) As Double, ByRef Order() As Integer, ByRef NEQNS As Integer)

        Dim k, i, j As Integer
        Dim ratio As Double
        Const ZERO As Double = 0.00000000000001

        For k = 1 To NEQNS - 1
            pivotGE(S, Mtrx, Order, NEQNS, k)
            For i = k + 1 To NEQNS
                If Math.Abs((Mtrx(Order(i), k))) > ZERO Then
                    ratio = Mtrx(Order(i), k) / Mtrx(Order(k), k)
                    For j = k + 1 To NEQNS
                        Mtrx(Order(i), j) = Mtrx(Order(i), j) - ratio * Mtrx(Order(k), j)
                    Next
                    Vctr(Order(i)) = Vctr(Order(i)) - ratio * Vctr(Order(k))
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Divides each off-diagonal entry and each right-hand entry by the row's diagonal, then sweeps
    ''' with Vctr as the running solution. Vctr holds b on entry, so b is the starting guess, and
    ''' new values feed later rows in the same sweep. Each update is blended by GSRelax: with relax
    ''' = 0.5, old value 1 and new value 2, the stored value is 1.5.
    ''' </summary>
    Private Sub GaussSeidel(ByRef Mtrx(,) As Double, ByRef Vctr() As Double, ByRef NEQNS As Integer)
        Dim alt As Double
        Dim MaxIt As Integer = 10000, i As Integer, j As Integer, k As Integer, change As Integer
        Dim tol, relax, aii, ai, delta As Double
        Dim B(NEQNS) As Double
        tol = 0.00001 ' relative tolerance
        relax = ComponentData.SolutionData.GSRelax

        For i = 1 To NEQNS '  diagonal elements
            aii = Mtrx(i, i)
            For j = 1 To NEQNS
                If Not i = j Then
                    Mtrx(i, j) = Mtrx(i, j) / aii
                End If
            Next
            B(i) = Vctr(i) / aii
        Next

        k = 0
        change = 0
        ' Stops after a sweep in which no component changes by more than the 1e-5 relative
        ' tolerance, or after 10000 sweeps. In the second case the last iterate is returned with
        ' no separate signal.
        Do While change = 0 And k < MaxIt
            change = 1
            k = k + 1
            For i = 1 To NEQNS
                ai = B(i) ' Xi-new
                alt = Vctr(i)
                For j = 1 To NEQNS
                    If Not j = i Then ai = ai - (Mtrx(i, j) * Vctr(j))
                Next
                Vctr(i) = relax * ai + (1.0 - relax) * alt
                If change = 1 Then
                    ' A new value of exactly 0 is left out of the test, since the relative change
                    ' would divide by it. Once one component exceeds the tolerance, the rest of
                    ' that sweep is not checked.
                    If Not Vctr(i) = 0 Then
                        delta = Math.Abs((Vctr(i) - alt) / Vctr(i))
                        If delta > tol Then change = 0
                    End If
                End If
            Next
        Loop
    End Sub

    ''' <summary>
    ''' Scales only the right-hand side and sets each diagonal to 1 without touching off-diagonal
    ''' entries. Vctr becomes x only if those entries are already zero.
    ''' </summary>
    Private Sub MakeIdentity(ByRef A(,) As Double, ByRef B() As Double, ByRef NEQNS As Integer)
        Dim aa As Double
        Dim j As Integer
        For j = 1 To NEQNS
            aa = A(j, j)
            B(j) = B(j) / aa
            A(j, j) = 1.0
        Next
    End Sub

    '***********************
    '* LU Decomposition
    '***********************
    Friend Sub LUD(ByRef Mtrx(,) As Double, ByRef Vctr() As Double, ByRef NEQNS As Integer)

        ' Crout LU decomposition with scaled pivoting. OrderLUD sets the scales and Order, and
        ' DeCompLUD overwrites Mtrx with L (lower triangle including the diagonal) and a
        ' unit-diagonal U (above the diagonal). SolveLUD then solves L·y = b and U·x = y into
        ' vctr2, which is copied back into Vctr.
        Dim S(NEQNS) As Double
        Dim Order() As Integer, i As Integer, vctr2(NEQNS) As Double
        ReDim Order(NEQNS)

        OrderLUD(S, Mtrx, Order, NEQNS)
        DeCompLUD(S, Mtrx, Order, NEQNS)
        SolveLUD(Mtrx, Vctr, vctr2, Order, NEQNS)
        For i = 1 To NEQNS
            Vctr(i) = vctr2(i)
        Next

    End Sub

    ''' <summary>
    ''' Produces the same S and Order that OrderGE would for the same matrix.
    ''' </summary>
    Private Sub OrderLUD(ByRef S() As Double, ByRef Mtrx(,) As Double, ByRef Order() As Integer, ByRef NEQNS As Integer)
        Dim j, k As Integer
        For j = 1 To NEQNS
            Order(j) = j
            S(j) = Math.Abs(Mtrx(j, 1))

            For k = 2 To NEQNS
                If Math.Abs(Mtrx(j, k)) > S(j) Then S(j) = Math.Abs(Mtrx(j, k))
            Next
        Next

    End Sub

    ''' <summary>
    ''' Builds L and U in Mtrx, reading rows through Order. For column j it first finishes L's
    ''' column on rows j and below, then pivots on those values, then finishes U's row j by dividing
    ''' by the chosen diagonal. The pivot must come between those two steps so that the divisor is
    ''' the selected row. With NEQNS = 1 only the first pivot and the final step run.
    ''' </summary>
    Private Sub DeCompLUD(ByRef S() As Double, ByRef Mtrx(,) As Double, ByRef Order() As Integer, ByRef NEQNS As Integer)
        Dim j, k, i As Integer
        Dim sum As Double

        ' pivot and Pivot name the same Sub, because Visual Basic identifiers are not
        ' case-sensitive.
        pivot(S, Mtrx, Order, NEQNS, 1)
        For j = 2 To NEQNS
            Mtrx(Order(1), j) = Mtrx(Order(1), j) / Mtrx(Order(1), 1)
        Next

        For j = 2 To NEQNS - 1
            For i = j To NEQNS

                sum = 0.0
                For k = 1 To j - 1
                    sum = sum + Mtrx(Order(i), k) * Mtrx(Order(k), j)
                Next
                Mtrx(Order(i), j) = Mtrx(Order(i), j) - sum
            Next

            pivot(S, Mtrx, Order, NEQNS, j)

            For k = j + 1 To NEQNS
                sum = 0.0
                For i = 1 To j - 1
                    sum = sum + Mtrx(Order(j), i) * Mtrx(Order(i), k)
                Next
                Mtrx(Order(j), k) = (Mtrx(Order(j), k) - sum) / Mtrx(Order(j), j)
            Next

        Next
        sum = 0.0
        For k = 1 To NEQNS - 1
            sum = sum + Mtrx(Order(NEQNS), k) * Mtrx(Order(k), NEQNS)
        Next
        Mtrx(Order(NEQNS), NEQNS) = Mtrx(Order(NEQNS), NEQNS) - sum
    End Sub

    ''' <summary>
    ''' Forward substitution divides by L's diagonal. Back substitution skips that division because
    ''' U's diagonal is 1, and it turns y into x in place in vctr2, working upward. y(NEQNS) already
    ''' equals x(NEQNS).
    ''' </summary>
    Private Sub SolveLUD(ByRef Mtrx(,) As Double, ByRef Vctr() As Double, ByRef vctr2() As Double, ByRef Order() As Integer, ByRef NEQNS As Integer)
        Dim sum As Double
        Dim j, i As Integer

        vctr2(1) = Vctr(Order(1)) / Mtrx(Order(1), 1)
        For i = 2 To NEQNS
            sum = 0.0
            For j = 1 To i - 1
                sum += Mtrx(Order(i), j) * vctr2(j)
            Next
            vctr2(i) = (Vctr(Order(i)) - sum) / Mtrx(Order(i), i)
        Next

        For i = NEQNS - 1 To 1 Step -1
            sum = 0.0
            For j = i + 1 To NEQNS
                sum = sum + Mtrx(Order(i), j) * vctr2(j)
            Next
            vctr2(i) = (vctr2(i) - sum)
        Next

    End Sub

    ''' <summary>
    ''' Uses the same selection rule as pivotGE, but DeCompLUD calls it on a partly built L column.
    ''' It therefore compares current L entries, not the original matrix values, against the
    ''' original row scales.
    ''' </summary>
    Private Sub Pivot(ByRef S() As Double, ByRef Mtrx(,) As Double, ByRef Order() As Integer, ByRef NEQNS As Integer, ByRef j As Integer)
        Dim i, p, dummy As Integer
        Dim big, ratio As Double

        p = j
        big = Math.Abs(Mtrx(Order(j), j) / S(Order(j)))

        For i = j + 1 To NEQNS
            ratio = Math.Abs(Mtrx(Order(i), j) / S(Order(i)))
            If ratio > big Then

                big = ratio
                p = i
            End If
        Next
        dummy = Order(p)
        Order(p) = Order(j)
        Order(j) = dummy

    End Sub

End Module
