Module PolynomialRoot_Mod

#Region "Polynomial Roots"

    'This code is based on equations and computer code presented by Press, et al
     '"Numerical Recipes in FORTRAN,  
     'The Art of Scientific Computing 2nd Edition", Cambridge University Press, 1992.

    ''' <summary>Finds all roots of the polynomial with the given coefficients.</summary>
    ''' <param name="Coef">The coefficients of the polynomial. Coef(k + 1) holds the coefficient
    ''' of x**k, for k = 0 to NPoly. The array is used as work space while the routine runs.</param>
    ''' <param name="NPoly">Input parameter that specifies the degree of the polynomial (i.e. Npoly=2 for a quadratic,
    ''' NPoly=3 for a cubic, NPoly=4 for a quartic, etc.)</param>
    ''' <param name="RootR">Output variable which returns the real parts of the polynomial roots. The size of the
    ''' array is dictated by referencing code and set to the possible number of roots for the class
    ''' of polynomial being solved (quadratic = 2 roots, cubic = 3 roots, quartic = 4 roots).</param>
    ''' <param name="RootI">Output variable which returns the imaginary parts of the polynomial roots. The size of the
    ''' array is dictated by referencing code and set to the possible number of roots for the class
    ''' of polynomial being solved (quadratic = 2 roots, cubic = 3 roots, quartic = 4 roots).</param>
    ''' <param name="NFLG">An integer flag returns:<br/>
    ''' 0 if all the roots were found, or<br/>
    ''' 1 if some of the roots were not found. In the case where NFLG is returned equal
    ''' to 1, then some of the elements of RootR() and RootI() will still be set to 0.</param>
    ''' <remarks></remarks>
    Friend Sub POLYROOT(ByRef Coef() As Object, ByRef NPoly As Integer, ByRef RootR() As Object, ByRef RootI() As Object, ByRef NFLG As Integer)

        Dim I, J As Integer

        ' * locally defined variable
        Dim N As Integer

        Dim DABS As Double

        ' * locally defined variables
        Dim A, B, C, D, E, F, G, FF, EF, Z As Double

        'variable to hold the coefficients because the FORTRAN code dumps the
        'numeric coefficients into this array
        'size of coefficient array
        Dim Coeffs(NPoly + 1) As Object

        Dim DELR, DELI, R, S As Double

        'Dimension variables
        Dim R1, R2 As Double

        'temporary used while exchanging the degrees
        Dim NSwap As Integer

        DABS = 1.0E-12
        NFLG = 0
        Dim Q_PARAM_FLAG As Integer = 0

        Dim NN, NQ As Integer
        NN = NPoly
        NQ = NN
        Dim M, K1, K2 As Integer
        M = 1
        K1 = NN + 1
        K2 = NN + 1
        ' Coeffs holds the coefficients in descending order: Coeffs(1) is the x^NN term and
        ' Coeffs(NN+1) the constant.
        For I = 1 To K2
            Coeffs(K2 - I + 1) = Coef(I)
        Next I

100:
        DELR = 0.00500101
        DELI = 0.01000101
        J = 0

200:
        ' Each restart rotates the starting point and scales it by 10: the first start is
        ' (-0.1000101, -0.0500101), the second (0.500101, 1.000101). After five starts without
        ' convergence the routine gives up.
        R = DELR
        DELR = -10.0 * DELI
        DELI = -10.0 * R
300:

        R = DELR
        S = DELI
        J = J + 1
        I = 0

400:
        B = 0.0
        A = 0.0
        C = 0.0
        D = 0.0
        E = 1.0
        F = Coeffs(NN + 1)
        ' A zero constant term means x = 0 is a root. Dividing by x only drops that term, so the
        ' polishing copy (NQ, K1) shrinks too.
        If (F = 0.0) Then
            'C ROOT R+I*0 FOUND ************************************************
            R = 0.0
            NQ = NQ - 1
            K1 = K1 - 1
            GoTo 4100
        End If

600:
        ' Evaluates p at z = R + iS: E + iD carries z^N, F + iC accumulates p(z) and B - iA
        ' accumulates p'(z), so one pass yields both values for the Newton step.
        For N = 1 To NN
            G = Coeffs(NN - N + 1)
            FF = R * E - S * D
            EF = R * D + S * E
            F = F + G * FF
            C = C + G * EF
            B = B + N * E * G
            A = A - N * D * G
            E = FF
            D = EF
        Next N

800:
        If (System.Math.Abs(B) < 1.0E-20) Then
            B = 0.0
            '/* SET NEAR ZERO (<10**-20) EQUAL TO ZER0  */
        End If
900:
        If (System.Math.Abs(A) < 1.0E-20) Then
            A = 0.0
        End If
1000:
        Z = (A ^ 2 + B ^ 2)
        If (Z = 0.0) Then GoTo 1700
1200:
        ' The Newton step is -p(z)/p'(z). Its real part goes into DELI and is added to R, and its
        ' imaginary part goes into DELR and is added to S.
        DELI = (C * A - F * B) / Z
        R = R + DELI
        DELR = -(F * A + C * B) / Z
        S = S + DELR
1300:

        If (System.Math.Abs(DELR) + System.Math.Abs(DELI) >= DABS) Then GoTo 1500
        'C ROOT R+I*S FOUND************************************************
        GoTo 1800
1500:
        I = I + 1
        If (I >= 500) Then
            ' During polishing, reaching 500 iterations counts as converged.
            If (Q_PARAM_FLAG <> 0) Then GoTo 1800
            If (J >= 5) Then GoTo 4800
            GoTo 200
        End If
        GoTo 400
1700:
        ' A vanishing derivative forces a new starting point; during polishing the unpolished root
        ' is kept instead.
        If (Q_PARAM_FLAG = 0) Then GoTo 200
        R = R1
        S = R2
        GoTo 4000
1800:
        ' The first swap puts the undeflated polynomial into Coeffs, so the root is polished
        ' against it with Q_PARAM_FLAG = 1, starting from the saved R1, R2. The second swap
        ' restores the deflated one, so Coef holds the deflated coefficients in between.
        For I = 1 To K1
            G = Coef(K2 - I + 1)
            Coef(K2 - I + 1) = Coeffs(I)
            Coeffs(I) = G
        Next I
        NSwap = NN
        NN = NQ
        NQ = NSwap
2000:
        If (Q_PARAM_FLAG <> 0) Then GoTo 4000
        Q_PARAM_FLAG = 1
        R1 = R
        R2 = S
        I = 0
        GoTo 400
4000:
        Q_PARAM_FLAG = 0
        ' The root is treated as real when the imaginary part is below 1e-12 of the real part;
        ' otherwise the conjugate pair is removed together.
        If (System.Math.Abs(S) < DABS * System.Math.Abs(R)) Then GoTo 4100
4010:
        A = R + R
        B = R ^ 2 + S ^ 2
        NN = NN - 2
        GoTo 4500
4100:
        'REAL ROOT**********************************************************
        S = 0.0
        B = 0.0
        A = R
        NN = NN - 1
4500:
        ' Synthetic division by x^2 - A*x + B (B = 0 for a real root) leaves the deflated quotient
        ' in Coeffs(1..NN+1). Example: x^2 - 3x + 2 with root 1 gives Coeffs(2) = -3 + 1 = -2, the
        ' quotient x - 2.
        Coeffs(2) = Coeffs(2) + A * Coeffs(1)
4600:
        For J = 2 To NN
            Coeffs(J + 1) = Coeffs(J + 1) + A * Coeffs(J) - B * Coeffs(J - 1)
            'and return to begin another root
        Next J
4700:
        ' RootR and RootI are filled from index 1, so they need an upper bound of at least NPoly.
        RootI(M) = S
        RootR(M) = R
        M = M + 1
        If (B = 0.0) Then
            If (NN > 0) Then GoTo 100
            GoTo 5100
        End If
        ' Stores the conjugate next; setting B = 0 makes this loop run only once.
        S = -S
        B = 0.0
        GoTo 4700
        'flag the error: computation didn't converge within 500 iterations when Q_PARAM_FLAG=0
4800:
        ' Roots found before giving up stay in RootR and RootI.
        NFLG = 1
5100:
        'Erase the Coeffs array
        Array.Clear(Coeffs, 0, Coeffs.Length)

    End Sub

    ''' <summary>Minor driver program for the polynomial solver of quartic polynomials</summary>
    ''' <param name="A1">x**4 coefficient</param>
    ''' <param name="A2">x**3 coefficient</param>
    ''' <param name="A3">x**2 coefficient</param>
    ''' <param name="A4">x**1 coefficient</param>
    ''' <param name="A5">x**0 coefficient</param>
    ''' <param name="Q1">First root</param>
    ''' <param name="Q2">Second root</param>
    ''' <param name="Q3">Third root</param>
    ''' <param name="Q4">Fourth root</param>
    ''' <param name="nroot">computed number of roots from the function</param>
    ''' <remarks></remarks>
    Friend Sub QUARTIC(ByRef A1 As Double, ByRef A2 As Double, ByRef A3 As Double, ByRef A4 As Double, ByRef A5 As Double, ByRef Q1 As Double, ByRef Q2 As Double, ByRef Q3 As Double, ByRef Q4 As Double, ByRef nroot As Integer)

        Dim a, b, c, d As Double
        Dim RootA, RootB, RootC As Double
        Dim nroot1, nroot2, nroot3 As Integer
        Dim y1, y2, y3, RR, F, G, H As Double
        Dim o, p, q, r, s, t, v, w, x, y, z As Double

        nroot = 0
        Q1 = 0.0
        Q2 = 0.0
        Q3 = 0.0
        Q4 = 0.0
        a = A2 / A1
        b = A3 / A1
        c = A4 / A1
        d = A5 / A1
        ' Substituting x = y + o with o = -a/4 removes the cubic term, leaving y^4 + s*y^2 + t*y +
        ' v; o is added back to every root.
        o = -a / 4.0
        p = o * o
        q = p * o
        r = q * o
        s = 6.0 * p + 3.0 * a * o + b
        t = 4.0 * q + 3.0 * a * p + 2.0 * b * o + c
        v = r + a * q + b * p + c * o + d
        w = 1.0
        x = 2.0 * s
        y = s * s - 4.0 * v
        z = -t * t

        ' A root H = F^2 of this resolvent cubic splits the reduced quartic into (y^2 + F*y +
        ' G)(y^2 - F*y + H), which matches s and t for the G and H computed below.
        CUBIC(w, x, y, z, RootA, RootB, RootC, nroot3)

        If (nroot3 = 0) Then
            Exit Sub
        End If

        Select Case nroot3

            Case 1
                H = RootA

            Case 2
                H = RootA
                If (RootB > H) Then
                    H = RootB
                End If

            Case 3
                H = RootA
                If (RootB > H) Then
                    H = RootB
                End If
                If (RootC > H) Then
                    H = RootC
                End If

        End Select

        ' The largest resolvent root is used; the square root and t/F need it positive. When it
        ' is not positive, t is zero and the reduced quartic is a quadratic in y^2.
        If (H <= 0.0) Then
            F = 0.0
            G = (s - System.Math.Sqrt(s * s - 4.0 * v)) / 2.0
            H = (s + System.Math.Sqrt(s * s - 4.0 * v)) / 2.0
        Else
            F = System.Math.Sqrt(H)
            G = (s + H - t / F) / 2.0
            H = (s + H + t / F) / 2.0
        End If
        QUADRATIC(1.0, F, G, y1, y2, nroot1)
        QUADRATIC(1.0, -F, H, y3, RR, nroot2)

        ' Each QUADRATIC call reports 0 or 2 roots, so the sum is 0, 2 or 4. With nroot = 2 the
        ' real pair of whichever factor has one is returned.
        Select Case nroot1 + nroot2
            Case 0

            Case 4
                'All the roots are real !
                Q1 = y1 + o
                Q2 = y2 + o
                Q3 = y3 + o
                Q4 = RR + o
                nroot = 4
            Case Else
                If (nroot1 = 0) Then
                    'nroot2 is not equal zero in this branch
                    Q1 = y3 + o
                    Q2 = RR + o
                    nroot = 2
                Else
                    'nroot1 is not equal zero in this branch
                    'nroot2 can be zero in this branch
                    Q1 = y1 + o
                    Q2 = y2 + o
                    nroot = 2
                End If

        End Select


    End Sub
    ''' <summary>cubic polynomial solver; returns three real roots, or one real root when
    ''' the other two solutions are complex</summary>
    ''' <param name="B1">coefficient of x to the 3rd power</param>
    ''' <param name="B2">coefficient of x to the 2nd power</param>
    ''' <param name="B3">coefficient of x</param>
    ''' <param name="B4">coefficient to x to the 0 power (i.e. the constant)</param>
    ''' <param name="X1">first variable's value</param>
    ''' <param name="X2">second variable's value</param>
    ''' <param name="X3">third variable's value</param>
    ''' <param name="nroot">computed number of roots from the function</param>
    ''' <remarks></remarks>
    Friend Sub CUBIC(ByRef B1 As Double, ByRef B2 As Double, ByRef B3 As Double, ByRef B4 As Double, ByRef X1 As Double, ByRef X2 As Double, ByRef X3 As Double, ByRef nroot As Integer)

        Try

            Dim d, g, a, e, C, S, r, t As Double

            a = B2 / B1
            e = B3 / B1
            C = B4 / B1
            d = (a ^ 2 - 3.0 * e) / 9.0
            r = (2.0 * a ^ 3.0 - 9.0 * a * e + 27.0 * C) / 54.0
            ' With d^3 > r^2, d^3 is positive, so Sqrt(d^3) is real and r/Sqrt(d^3) stays inside
            ' the range of Acos. Example: x^3 - 6x^2 + 11x - 6 gives d = 1/3, r = 0, t = pi/2 and
            ' X1 = 1.
            If (r ^ 2 < d ^ 3.0) Then
                'three real roots
                t = System.Math.Acos(r / Sqrt(d ^ 3.0))
                X1 = -2.0 * Sqrt(d) * System.Math.Cos(t / 3.0) - (a / 3.0)
                ' 6.2831854 is 2*pi to eight digits; the three angles give the three roots.
                X2 = -2.0 * Sqrt(d) * System.Math.Cos((t + 6.2831854) / 3.0) - (a / 3.0)
                X3 = -2.0 * Sqrt(d) * System.Math.Cos((t - 6.2831854) / 3.0) - (a / 3.0)
                nroot = 3
                Exit Sub

            End If
            S = -1.0 * Sign(r, True)
            ' Math.Pow returns NaN for a negative base with exponent 1/3, so the cube root is
            ' taken of a nonnegative value and the sign is applied through S.
            g = (S * System.Math.Pow(Math.Abs(r) + Sqrt(r ^ 2 - d ^ 3.0), (1.0 / 3.0)))
            Dim tempx As Object = Math.Abs(g)
            t = If(NearRealNumbers(tempx, 0.000001, 0.99999), 0.0, d / g)
            X1 = g + t - a / 3.0
            X2 = 0.0
            X3 = 0.0
            nroot = 1
        Catch ex As Exception
            X1 = 0.0
            X2 = 0.0
            X3 = 0.0
            nroot = 0
        End Try

    End Sub
    ''' <summary>quadratic polynomial solver</summary>
    ''' <param name="C1">coefficient of x**2</param>
    ''' <param name="C2">coefficient of x**1</param>
    ''' <param name="C3">coefficient of x**0</param>
    ''' <param name="X1">first variable's value</param>
    ''' <param name="X2">second variable's value</param>
    ''' <param name="nroot">computed number of roots from the function</param>
    ''' <remarks></remarks>
    Friend Sub QUADRATIC(ByRef C1 As Double, ByRef C2 As Double, ByRef C3 As Double, ByRef X1 As Double, ByRef X2 As Double, ByRef nroot As Integer)

        'locals
        Dim q, Rad As Double
        nroot = 0 'make sure to zero out these values in the main routine here
        X1 = 0.0
        X2 = 0.0
        Rad = C2 * C2 - 4.0 * C1 * C3
        ' Only Rad >= 0 yields roots; otherwise nroot, X1 and X2 stay 0.
        If (Rad >= 0.0) Then
            'two real roots
            q = -0.5 * (C2 + If(C2 >= 0.0, 1.0, -1.0) * System.Math.Sqrt(Rad))
            X1 = q / C1
            X2 = If(q = 0.0, X1, C3 / q)
            nroot = 2
            Exit Sub
        End If

    End Sub

#End Region


End Module
