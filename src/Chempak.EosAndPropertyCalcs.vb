Option Strict Off
Option Explicit On

Partial Module Chempak

    Private Sub FmxPropSave()

        Dim JPL1 As Short
        ' Pads the name with spaces to 40 characters; a name longer than 40 is cut to 40.
        A40 = (MXNAME & "".PadLeft(40)).Substring(0, 40)
        FMXNAME(IRFMX) = A40
        For JPL1 = 1 To JMIXMAX
            ' Adding 0.01 before storing as Single lets truncation of the stored value recover the
            ' IRS code even if the Single rounds slightly low.
            FMXPER(IRFMX, JPL1, 1) = CSng(IRS(JPL1) + 0.01)
            FMXPER(IRFMX, JPL1, 2) = PER(1, JPL1)
            FMXPER(IRFMX, JPL1, 3) = PER(2, JPL1)
        Next JPL1
        ' These module values are overwritten as a side effect, so after a save TF, DPM, DelH and
        ' DelG are 999 and JST is 1.
        TF = 999.0#
        DPM = 999.0#
        JST = 1
        DelH = 999.0#
        DelG = 999.0#
        JCT = 16
        JFMXIND(IRFMX, 1) = JCT
        JFMXIND(IRFMX, 2) = JPL
        JFMXIND(IRFMX, 3) = JPL2
        JFMXIND(IRFMX, 4) = JLST
        JFMXIND(IRFMX, 5) = JST
        FMXCON(IRFMX, 1) = MW
        FMXCON(IRFMX, 2) = TLO
        FMXCON(IRFMX, 3) = THI
        FMXCON(IRFMX, 4) = TF
        FMXCON(IRFMX, 5) = TB
        FMXCON(IRFMX, 6) = TC
        FMXCON(IRFMX, 7) = PC
        FMXCON(IRFMX, 8) = VC
        FMXCON(IRFMX, 9) = OM
        FMXCON(IRFMX, 10) = DPM
        FMXCON(IRFMX, 12) = Yfact
        FMXCRIT(IRFMX, 1) = TC
        FMXCRIT(IRFMX, 2) = PC
        FMXCRIT(IRFMX, 3) = VC
        FMXCRIT(IRFMX, 4) = ZC
        FMXCRIT(IRFMX, 5) = TCVMU
        FMXCRIT(IRFMX, 6) = PCVMU
        FMXCRIT(IRFMX, 7) = VCVMU
        FMXCRIT(IRFMX, 8) = ZCVMU
        FMXCRIT(IRFMX, 9) = TCVK
        FMXCRIT(IRFMX, 10) = PCVK
        FMXCRIT(IRFMX, 11) = VCVK
        FMXCRIT(IRFMX, 12) = ZCVK
        For JPL1 = 1 To 11
            FMXLK(IRFMX, JPL1) = MXLKF(JPL1)
        Next JPL1
        For JPL1 = 1 To 11
            FMXLCP(IRFMX, JPL1) = MXLCPF(JPL1)
        Next JPL1
        For JPL1 = 1 To 11
            FMXLMU(IRFMX, JPL1) = MXLMUF(JPL1)
        Next JPL1
        For JPL1 = 1 To 11
            FMXPVP(IRFMX, JPL1) = MXPVPF(JPL1)
        Next JPL1
        For JPL1 = 1 To 11
            FMXCP0(IRFMX, JPL1) = MXCP0F(JPL1)
        Next JPL1
        For JPL1 = 1 To 11
            FMXH0(IRFMX, JPL1) = MXH0F(JPL1)
        Next JPL1
        For JPL1 = 1 To 11
            FMXS0(IRFMX, JPL1) = MXS0F(JPL1)
        Next JPL1
        For JPL1 = 1 To 11
            FMXLRH(IRFMX, JPL1) = MXLRHF(JPL1)
        Next JPL1
        For JPL1 = 1 To 11
            FMXSG(IRFMX, JPL1) = MXSGF(JPL1)
        Next JPL1
        For JPL1 = 1 To 11
            FMXVMU(IRFMX, JPL1) = MXVMUF(JPL1)
        Next JPL1
        For JPL1 = 1 To 11
            FMXVK(IRFMX, JPL1) = MXVKF(JPL1)
        Next JPL1


    End Sub

    Private Sub CP0Calc()

        'Center Value for Interpolation Family

        If JCP0 <> 1 Then Exit Sub
        Ta = 50.0#
        ' Eleven points from 50 K to 1300 K give DTab = 125 K; at T = 300 K, Dum = 3, so IGG2 = 3
        ' and Del = 0.
        DTab = (1300.0# - Ta) / 10.0#
        Dum = 1.0# + (T - Ta) / DTab
        IGG2 = Int(Dum)
        Del = Dum - IGG2
        'Assure Proper Center Value for Guess
        If IGG2 > 9 Then IGG2 = 9
        ' Clamping IGG2 to 2..9 keeps IGG1 to IGG4 within 1..11, the eleven table points.
        If IGG2 < 2 Then IGG2 = 2
        ' Del is taken again from the clamped centre, so below 50 K or above 1300 K it falls
        ' outside 0..1 and the cubic extrapolates from the end four points instead of indexing
        ' past the table.
        Del = Dum - IGG2
        'Get IGi Bounds
        IGG1 = IGG2 - 1
        IGG3 = IGG2 + 1
        IGG4 = IGG3 + 1
        'Get Lagrangian Temp Interpolation Factors (GGi)
        Del2 = Del * Del
        Del3 = Del2 * Del
        ' These are cubic Lagrange weights for equally spaced nodes at offsets -1, 0, 1, 2 from
        ' IGG2; they sum to 1, Del = 0 gives GG2 = 1 and Del = 1 gives GG3 = 1.
        GG1 = (-2.0# * Del + 3.0# * Del2 - Del3) / 6.0#
        GG2 = (6.0# - 3.0# * Del - 6.0# * Del2 + 3.0# * Del3) / 6.0#
        GG3 = (6.0# * Del + 3.0# * Del2 - 3.0# * Del3) / 6.0#
        GG4 = (Del3 - Del) / 6.0#

        'Cp0


        Cp0 = CP0S(IGG1) * GG1 + CP0S(IGG2) * GG2 + CP0S(IGG3) * GG3 + CP0S(IGG4) * GG4
        H0 = H0S(IGG1) * GG1 + H0S(IGG2) * GG2 + H0S(IGG3) * GG3 + H0S(IGG4) * GG4
        S0 = S0S(IGG1) * GG1 + S0S(IGG2) * GG2 + S0S(IGG3) * GG3 + S0S(IGG4) * GG4

        ' Ideal-gas relations Cv0 = Cp0 - R and U0 = H0 - R*T; H0 and S0 are measured from H0ZERO
        ' and S0ZERO.
        Cv0 = Cp0 - R
        H0 = H0 - H0ZERO
        S0 = S0 - S0ZERO
        U0 = H0 - R * T
        ' Cp0 equal to R would make Cv0 zero and this ratio undefined.
        Ga = Cp0 / Cv0

    End Sub

    Private Sub CritCheck()
        'This routine identifies critical conditions for
        'pure substance or single set of state-variable conditions.

        IVCRIT = 0
        ILCRIT = 0
        TDel = System.Math.Abs(TR - 1.0#)
        PDel = System.Math.Abs(PR - 1.0#)
        ' Within 1% of the critical temperature counts as critical; a saturated state (JSAT = 2)
        ' needs only TR near 1, JSAT = 1 also needs PR near 1, and ILCRIT uses temperature alone.
        If JSAT = 2 And TDel < 1.0E-02 Then IVCRIT = 1
        If JSAT = 1 And TDel < 1.0E-02 And PDel < 1.0E-02 _
                                                  Then IVCRIT = 1
        If TDel < 1.0E-02 Then ILCRIT = 1

    End Sub

    Private Sub EosInterp(ByRef A As Single, ByRef YY(,) As Single)

        'Purpose: Implement Third Order Lagrangian Interpolation (JINT=1)
        '         or Linear Interpolation (Otherwise).
        'Calls Subroutine(s): None

        'Explanation of ARR Subscripts
        'First set of ARR subscripts on left designates
        'Temp interpolation.
        'Second set of ARR subscripts designates Press interpolation.

        'Interpolate between four values each of T and P in ARR(0:3, 0:3)
        'to get point for A at actual T and P on ARR surface.

        Dim JPL1, JPL2, I, J As Short

        ' Needs EosInterpSetUp to have run for the current TR, PR and JINT; A is the product of
        ' FTS and FPS weights over the 4 by 4 block starting at YY(IZERO, JZERO).
        If JINT = 1 Then
            For JPL1 = 0 To 3
                For JPL2 = 0 To 3
                    I = IZERO + JPL1
                    J = JZERO + JPL2
                    ARR(JPL1, JPL2) = YY(I, J)
                Next JPL2
            Next JPL1
            A = 0.0#
            For JPL1 = 0 To 3
                For JPL2 = 0 To 3
                    A = A + FTS(JPL1) * FPS(JPL2) * ARR(JPL1, JPL2)
                Next JPL2
            Next JPL1
            Exit Sub
        End If
        '      Interpolate between two values each of T and P in ARR(0:1, 0:1).
        '      Result in A at actual T and P.
        '      Note that FTS(JPL1) and FPS(JPL2) are derivatives of FT(JPL1) and FP(JPL2).
        '        Equivalent to Linear Interpolation.

        For JPL1 = 0 To 1
            For JPL2 = 0 To 1
                I = IZERO + JPL1
                J = JZERO + JPL2
                ARR(JPL1, JPL2) = YY(I, J)
            Next JPL2
        Next JPL1
        ' The two-point weights make A a bilinear blend of the four cell corners.
        A = 0.0#
        For JPL1 = 0 To 1
            For JPL2 = 0 To 1
                A = A + FTS(JPL1) * FPS(JPL2) * ARR(JPL1, JPL2)
            Next JPL2
        Next JPL1

    End Sub

    Private Sub EosInterpSetUp()
        'Purpose: Sets up Lagrangian Interpolation Coefficients FTS(n) and FPS(n)
        '         for Triangular, Linear, or Cubic Interpolation.

        'Start JINT = 1

        Dim JK, JL, I1, I2, I3 As Short
        Dim I4, J1, J2, J3, J4 As Short

        'Get Conditions ITab, JTab Such That:
        'ITab <= I <= (ITab + 1), JTab <= J <= (JTab + 1)
        'I defined with input values TTAB(I), PTAB(J).
        ITab = JNT - 1
        For JK = 1 To JNT
            ' TTAB must be ascending; ITab becomes the index just below the first entry greater
            ' than TR, or 0 when TR is below TTAB(1), or JNT - 1 when no such entry
            ' exists.
            If TR < TTAB(JK) Then
                ITab = JK - 1
                Exit For
            End If
        Next JK
        JTab = JNP - 1
        For JL = 1 To JNP
            If PR < PTAB(JL) Then
                JTab = JL - 1
                Exit For
            End If
        Next JL

        ' EosInterp reads the IZERO, JZERO, FTS and FPS set here, so JINT must not change between
        ' the two calls.
        If JINT <> 1 Then GoTo L140
        'Set up IZERO as temps I1, I2, I3, I4 lower than ITab
        IZERO = ITab - 1
        If IZERO < 1 Then IZERO = 1
        ' Clamping IZERO to 1..JNT-3 keeps the nodes IZERO..IZERO+3 inside the table, which needs
        ' at least four temperatures; near either edge the cubic extrapolates from the end nodes.
        If IZERO > JNT - 3 Then IZERO = JNT - 3
        'Set up JZERO as Press J1, J2, J3, J4 lower than JTab
        JZERO = JTab - 1
        If JZERO < 1 Then JZERO = 1
        If JZERO > JNP - 3 Then JZERO = JNP - 3
        'Start Lagrangian Interpolation Coefs for i-series
        I1 = IZERO
        I2 = I1 + 1
        I3 = I2 + 1
        I4 = I3 + 1
        D12 = TTAB(I1) - TTAB(I2)
        D13 = TTAB(I1) - TTAB(I3)
        D14 = TTAB(I1) - TTAB(I4)
        D23 = TTAB(I2) - TTAB(I3)
        D24 = TTAB(I2) - TTAB(I4)
        D34 = TTAB(I3) - TTAB(I4)
        ' D1..D4 are the Lagrange denominators, each node's product of differences to the other
        ' three nodes; two equal table values would make one zero.
        D1 = D12 * D13 * D14
        D2 = -D12 * D23 * D24
        D3 = D13 * D23 * D34
        D4 = -D14 * D24 * D34
        N01 = TR - TTAB(I1)
        N02 = TR - TTAB(I2)
        N03 = TR - TTAB(I3)
        N04 = TR - TTAB(I4)
        N1 = N02 * N03 * N04
        N2 = N01 * N03 * N04
        N3 = N01 * N02 * N04
        N4 = N01 * N02 * N03
        ' Each FTS(k) is 1 at its own node and 0 at the other three; with TTAB 1, 2, 3, 4 and TR =
        ' 2, FTS = 0, 1, 0, 0.
        FTS(0) = N1 / D1
        FTS(1) = N2 / D2
        FTS(2) = N3 / D3
        FTS(3) = N4 / D4
        'Start Lagrangian Interpolation Coefs for j-series
        J1 = JZERO
        J2 = J1 + 1
        J3 = J2 + 1
        J4 = J3 + 1
        D12 = PTAB(J1) - PTAB(J2)
        D13 = PTAB(J1) - PTAB(J3)
        D14 = PTAB(J1) - PTAB(J4)
        D23 = PTAB(J2) - PTAB(J3)
        D24 = PTAB(J2) - PTAB(J4)
        D34 = PTAB(J3) - PTAB(J4)
        D1 = D12 * D13 * D14
        D2 = -D12 * D23 * D24
        D3 = D13 * D23 * D34
        D4 = -D14 * D24 * D34
        N01 = PR - PTAB(J1)
        N02 = PR - PTAB(J2)
        N03 = PR - PTAB(J3)
        N04 = PR - PTAB(J4)
        N1 = N02 * N03 * N04
        N2 = N01 * N03 * N04
        N3 = N01 * N02 * N04
        N4 = N01 * N02 * N03
        FPS(0) = N1 / D1
        FPS(1) = N2 / D2
        FPS(2) = N3 / D3
        FPS(3) = N4 / D4

        Exit Sub
L140:
        'Define IZERO and JZERO for JINT <> 1.
        IZERO = ITab
        JZERO = JTab

        'Set FTS FPS for Triangular, Linear Interpolation Methods (JINT <> 1)
        '    IZERO, JZERO, I2, J2 defined for Lagrangian Method as ITab, JTab, I + 1, J + 1
        'I, J same as IZERO, JZERO, they go with TTAB, PTAB
        '    Use Linear interpolation scheme.
        '    FTS(0) and FPS(0) are interpolation derivative at I, J
        '    FTS(1), FPS(1) are interpolation derivative at I+1, J+1

        I1 = IZERO
        I2 = I1 + 1
        J1 = JZERO
        J2 = J1 + 1
        'New Linear Interpolation Consists of Rectangle Subdivided
        'into Two Triangles by Coincident Diagonals.  First deal with
        'FTS() FPS() for Position in a Triangle.
        FTS(1) = (TR - TTAB(I1)) / (TTAB(I2) - TTAB(I1))
        FTS(0) = 1.0# - FTS(1)
        FPS(1) = (PR - PTAB(J1)) / (PTAB(J2) - PTAB(J1))
        FPS(0) = 1.0# - FPS(1)

    End Sub

    Public Sub GrunbergNissan()
        'Purpose: Determines Binary Interaction Coefficients GnCorr
        '         for Liquid-Phase Viscosity by Prediction Based on
        '         Deviations from Ideal Solutions.  From
        '           A. K. Grunberg and A. H. Nissan, Nature 164,
        '           799 (1949)
        '         For Alcohols, Includes Somayajulu and Paluia
        '         Modification -- Chem. Eng. Sci. 23, 9 (1968)
        '           to Improve Predictions for tert-Alcohols.

        'Calls Subroutine(s): None

        'Local declarations
        Dim IA, IB, IC As Short

        For IGN = 1 To JMIXMAX - 1
            '      Initialize VG Array.
            For JGN = IGN + 1 To JMIXMAX
                ' Reset first so that every skipped pair contributes nothing to GnCorr.
                VG(IGN, JGN) = 0.0#
                'Skip prediction if molecular liquids not included in liquid phase.
                If (VPAR(IGN, 19) = 1.0#) Or (VPAR(JGN, 19) = 1.0#) Then GoTo 2000
                '        Skip prediction unless at least one component is specified as
                '        a molecular liquid.
                If (VPAR(IGN, 1) < 1.0#) Or (VPAR(JGN, 1) < 1.0#) Then GoTo 2000

                'Test for Class A Component.
                IA = 0
                IB = 0
                'Check for I is Class A Component (Non-Polar Aromatics, Naphthenes, or tert-Alcohols)
                X = VPAR(IGN, 17)
                Y = VPAR(JGN, 17)

                ' Order matters because VG adds DeltaII of IA and subtracts DeltaJJ of IB; class
                ' 2, then class 3, in VPAR column 17 becomes IA, otherwise the larger VPAR column
                ' 1, 2, then 3 does.
                If (X = 2.0#) And (Y <> 2.0#) Then
                    IA = IGN
                    IB = JGN
                Else
                    'check for J is a Class A component (Non-Polar Aromatics, naphthenes, or tert-Alcohol)
                    If (X <> 2.0#) And (Y = 2.0#) Then
                        IB = IGN
                        IA = JGN
                    Else
                        'Check for I is Class D Component (Sulphur-Containing Compounds)
                        If (X = 3.0#) And (Y <> 3.0#) Then
                            IA = IGN
                            IB = JGN
                        Else
                            'Check for J is a Class D Component (Sulphur-Containing Compounds)
                            If (X <> 3.0#) And (Y = 3.0#) Then
                                IA = JGN
                                IB = IGN
                            Else
                                'No Method I, Compare by Reduced Temp
                                X = VPAR(IGN, 1)
                                Y = VPAR(JGN, 1)
                                If X > Y Then
                                    IA = IGN
                                    IB = JGN
                                Else
                                    If X < Y Then
                                        IA = JGN
                                        IB = IGN
                                    Else
                                        X = VPAR(IGN, 2)
                                        Y = VPAR(JGN, 2)
                                        If X > Y Then
                                            IA = IGN
                                            IB = JGN
                                        Else
                                            If X < Y Then
                                                IA = JGN
                                                IB = IGN
                                            Else
                                                X = VPAR(IGN, 3)
                                                Y = VPAR(JGN, 3)
                                                If X > Y Then
                                                    IA = IGN
                                                    IB = JGN
                                                Else
                                                    If X < Y Then
                                                        IA = JGN
                                                        IB = IGN
                                                    Else
                                                        IA = 0
                                                        IB = 0
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                'Skip Prediction if Neither Component Classified as A
                If IA = 0 And IB = 0 Then GoTo 2000
                'Calculate General Difference Factor Collectively Depending on Specific
                'Characteristics of Component Types as Summarized by Reid, Prausnitz, and
                'Poling pp 677-679.
                '  Delta(i) Sign
                'Points Indicate Same Usage as by Reid, Prausnitz, and Poling
                'First Set Prediction Contributions for Class A Component.
                IC = IA
                IfMethanol = 0
                IfEthanol = 0
                IfAlcohol = 0

                ' IRS codes 78 and 134 set the methanol and ethanol flags; any other class 2
                ' component gets the general alcohol term on column 12.
                Select Case IRS(IC)
                    Case 78
                        IfMethanol = 1
                    Case 134
                        IfEthanol = 1
                    Case Else
                        If VPAR(IC, 17) = 2.0# Then IfAlcohol = 1
                End Select

                IfChlorine = 0
                If VPAR(IC, 14) > 0.0# Then IfChlorine = 1
                ' The same group sum is repeated for IB below; only the flags and the VPAR row
                ' differ.
                Delta = CSng((-0.1) * VPAR(IC, 3) + 0.096 * VPAR(IC, 4) + 0.204 * VPAR(IC, 5))
                Delta = CSng(Delta + 0.433 * VPAR(IC, 6) + 0.766 * VPAR(IC, 7))
                Delta = CSng(Delta + 0.174 * VPAR(IC, 8) + 0.154 * VPAR(IC, 10))
                Delta = CSng(Delta + 0.416 * VPAR(IC, 11) + 0.887 * IfMethanol)
                Delta = CSng(Delta - 0.023 * IfEthanol - 0.443 * IfAlcohol * VPAR(IC, 12))
                Delta = CSng(Delta + 1.046 * VPAR(IC, 13) + IfChlorine * (0.653 - 0.161 * VPAR(IC, 14)))
                Delta = CSng(Delta - 0.116 * VPAR(IC, 15))
                DeltaII = Delta
                'Now Set Prediction Contributions for Both Class A and Class B Components
                IC = IB
                IfMethanol = 0
                IfEthanol = 0
                IfAlcohol = 0

                Select Case IRS(IC)
                    Case 78
                        IfMethanol = 1
                    Case 134
                        IfEthanol = 1
                    Case Else
                        If VPAR(IC, 17) = 2.0# Then IfAlcohol = 1
                End Select

                IfChlorine = 0
                If VPAR(IC, 14) > 0 Then IfChlorine = 1
                Delta = CSng((-0.1) * VPAR(IC, 3) + 0.096 * VPAR(IC, 4) + 0.204 * VPAR(IC, 5))
                Delta = CSng(Delta + 0.433 * VPAR(IC, 6) + 0.766 * VPAR(IC, 7))
                Delta = CSng(Delta + 0.174 * VPAR(IC, 8) + 0.154 * VPAR(IC, 10))
                Delta = CSng(Delta + 0.416 * VPAR(IC, 11) + 0.887 * IfMethanol)
                Delta = CSng(Delta - 0.023 * IfEthanol - 0.443 * IfAlcohol * VPAR(IC, 12))
                Delta = CSng(Delta + 1.046 * VPAR(IC, 13) + IfChlorine * (0.653 - 0.161 * VPAR(IC, 14)))
                Delta = CSng(Delta - 0.116 * VPAR(IC, 15))
                DeltaJJ = Delta

                'Then Account for Hydrogen Bonding Among Like (A-A Like B-B) or Unlike (A-B) Class A Components
                DeltaAcid = 0.0#
                'Specific Classifications
                If (IRS(IA) = 70) And (VPAR(IB, 17) = 4.0#) Then
                    'First Consider Methanoic Acid-- Designated on PRED.BIN Record as 4 for Acid(A) and Acid(B)
                    DeltaAcid = 0.167
                Else
                    '        Next Handle Alcohol-Acid Or Alcohol-Alcohol (Water is Special Exception to Rule)
                    If (VPAR(IA, 17) = 3.0#) And (VPAR(IB, 17) < 2.0#) Then DeltaAcid = CSng(-0.411 + 0.06074 * (VPAR(IA, 1) + VPAR(IB, 1)))
                    ' Column 17 of IB cannot be both below 2 and equal to 4, so this never
                    ' overwrites the value set on the line above.
                    If (VPAR(IA, 17) = 3.0#) And (VPAR(IB, 17) = 4.0#) Then
                        DeltaAcid = 1.13
                    Else
                        'There Are Currently No Heuristic Predictions for Hydrogen
                        'Bonding During Acid-Acid or Base-Base Interactions
                    End If
                End If

                'Next Account for Activity Coefficient Variation between Like or Unlike
                'Hydrocarbon Molecules (Alkane-Alkene or Paraffin-Naphthene Similar)
                DeltaHC = 0
                If (VPAR(IA, 18) = 1.0#) And (VPAR(IB, 18) = 1.0#) Then
                    '  Account for Activity Coefficient Variation in Liquid Phase between Like or
                    '  Unlike Hydrocarbon Molecules (Alkane-Alkene or Paraffin-Naphthene Similar).
                    NP = VPAR(IA, 1)
                    NQ = VPAR(IB, 1)
                    ' Both VPAR column 1 values are at least 1 here, since smaller ones were
                    ' skipped above, so NP + NQ is never zero; NP = 6 and NQ = 4 give DeltaHC =
                    ' 0.12644 - 0.2376 = -0.11116.
                    DeltaHC = CSng(0.3161 * (NP - NQ) * (NP - NQ) / (NP + NQ))
                    DeltaHC = CSng(DeltaHC - 0.1188 * (NP - NQ))
                    'Between Class A and B Components (No Overlapping Classes like C).
                End If
                'Account for Temperature-Dependent Part of Prediction under Conditions of
                'Degree of Liquefaction, Either Supercritical, Subcritical, or Mixture.
                VG(IGN, JGN) = DeltaII + DeltaAcid - DeltaJJ + DeltaHC
                'Subcritical Temperature-Dependent Part of Prediction
                If VPAR(IA, 17) = 1.0 And VPAR(IB, 17) = 1.0# Then GoTo 200
                If (VPAR(IA, 17) < 2.0#) And (VPAR(IB, 17) < 2.0) Then
                    'For the Purposes of Predicting the Temp-Dependent Adjustment for
                    'Activity Coefficients in Subcritical Region (TC > 573 K), Must Account
                    'for Both Component Boiling Points.
                    VG(IGN, JGN) = 1.0# - (1.0# - VG(IGN, JGN)) * (573.0# - T) / 275.0#
                Else
                    '        Temperature-Dependent Part for Any Mixture of Supercritical Classes A and B
                    'Components (when Both IPar(17) ge 2 Classes or Only Class C)
                    If (VPAR(IA, 17) > 1.0#) And (VPAR(IB, 17) > 1.0#) Then
                        VG(IGN, JGN) = 1.0# - (1.0# - VG(IGN, JGN)) * (573.0# - T) / 275.0#
                    Else
                        'Currently no adjustment for temp-dependent part of prediction contribution for Classes
                        'A and B (or lower) liquefied gases above the critical temperature.
                    End If
                End If
200:
                'Modification for Polar Protic Substances When both Substances Are Polar
                If (VPAR(IA, 17) = 1.0#) And (VPAR(IB, 17) = 1.0#) Then VG(IGN, JGN) = VG(IGN, JGN) * (1.343 - 0.685 * PER(2, IA))
2000:       Next JGN
        Next IGN


        'Initialize GnCorr Binary Interaction Coefficient Parameter
        GnCorr = 0.0#

        ' Only pairs with IGN < JGN were filled, so each pair counts once, weighted by the product
        ' of its PER(2, ...) fractions.
        For IGN = 1 To JMIXMAX - 1
            For JGN = IGN + 1 To JMIXMAX
                GnCorr = GnCorr + PER(2, IGN) * PER(2, JGN) * VG(IGN, JGN)
            Next JGN
        Next IGN

    End Sub

    Private Sub LCPCalc()
        'Purpose: Calculates Critical Constant Corrected Liquid
        '         Heat Capacity LCP Using Values on Superheated Isothermal Line.

        'Replaces G1, G2, G3, G4 with IGi Values of 3, 4, 5, 6 to Assure Use
        'of Values at Same Location on both Superheated and Subcooled
        'Isothermals.

        'Cp based on data from a 1000-K superheated vapor to
        'points in the subcooled (liquid) region that include enthalpy
        'and specific volume values.

        'Assure Superheated Values at Fourth Lowest Temp

        'Skip Routine if ILCRIT = 1
        If ILCRIT = 1 Then Exit Sub
        ' Uses IG1..IG4 and G1..G4 from the last TLiqGrid call; ILCRIT, from CritCheck, guards the
        ' division below within 1% of TC, and T/TC = 0.8 multiplies the value by 5.
        LCP = LCPS(IG1) * G1 + LCPS(IG2) * G2 _
            + LCPS(IG3) * G3 + LCPS(IG4) * G4
        '    Correct for Reduced Temperature < 1
        LCP = LCP / (1.0# - T / TC)
    End Sub

    Private Sub LKCalc()
        'Purpose: Calculates Thermal Conductivity LK Using Interpolation
        '         Between Values on Saturated Liquid Isothermal Lines.
        LK = LKS(IG1) * G1 + LKS(IG2) * G2 _
            + LKS(IG3) * G3 + LKS(IG4) * G4
        'Correct for High Pressure between P = 1 and P = 10 Bar (Solid Line Segment)
        If JLPC <> 1 Then Exit Sub
        ' Overwrites the module TR and PR with the values for the current T and P.
        PRSAT = PSat / PC
        TR = T / TC
        PR = P / PC
        'Avoid Correction for Points on the LK, BP1 Line
        If System.Math.Abs(PR - PRSAT) < 0.1 Then Exit Sub
        ' The factor tends to 0.98 as PR goes to 0; at TR = 0.8 and PR = 1 it is about 0.9858 +
        ' 0.0155 = 1.001.
        Dum1 = CSng(0.98 + 0.0079 * PR * TR ^ 1.4)
        Dum2 = CSng(0.63 * TR ^ 1.2 * (PR / (30.0# + PR)))
        LK = LK * (Dum1 + Dum2)
    End Sub

    Private Sub LMUCalc()
        'Purpose: Calculates Liquid Viscosity LMU Using Interpolation Between
        '         Values set at a Reference Pressure (Currently 1 Bar).

        Dim I1, I2 As Short

        'Get Isothermal Points T1, T2 for Extrapolation
        Dum = 1.0# + (T - TLO) / DTREF
        I1 = Int(Dum)
        If I1 < 1 Then I1 = 1
        ' Clamping I1 to 1..10 keeps I2 within the eleven LMUS points; beyond TLO + 10*DTREF the
        ' line through the end pair extrapolates.
        If I1 > 10 Then I1 = 10
        I2 = I1 + 1
        'Calculate Linearly Interpolated Viscosity (Log, Temp Scales)
        T1 = TLO + (I1 - 1) * DTREF
        T2 = T1 + DTREF
        ' Fits ln(LMU) = A + B/T through both points, so LMUS values must be positive; 1.0 at 300
        ' K and 0.5 at 350 K give B about 1456 and A about -4.85.
        B = CSng(System.Math.Log(LMUS(I1) / LMUS(I2)) / (1.0# / T1 - 1.0# / T2))
        A = CSng(System.Math.Log(LMUS(I1)) - B / T1)
        LMU = CSng(System.Math.Exp(A + B / T))

        'Assume LMU Independent of Pressure if JLPC <> 1
        If JLPC <> 1 Then Exit Sub
        If ILCRIT = 1 Then Exit Sub
        If System.Math.Abs(P - PSat) < 0.1 * PC Then Exit Sub
        'Obtain Collection Variables P1, F, TRR, TR Saturated Liquid Viscosity
        'Monte, Viscosity of LNG
        TR = T / TC
        ' Moves TR off exactly 1 toward the side of the current phase before the LMA, LMB and LMC
        ' fits are evaluated.
        If TR = 1.0# And JPH = 1 Then TR = 0.99
        If TR = 1.0# And JPH = 2 Then TR = 1.01
        LMA = CSng(LMAS(1) + LMAS(2) / (LMAS(3) * TR ^ LMAS(4) + LMAS(5)))
        LMB = CSng(LMBS(1) / ((LMBS(2) - TR ^ LMBS(3)) ^ LMBS(4) + LMBS(5)))
        LMC = 0.0#
        For I1 = 1 To 8
            LMC = CSng(LMC + LMCS(I1) * TR ^ (I1 - 1))
        Next I1
        ' F is the pressure above saturation in units of PC; the correction was skipped above when
        ' its size is under 0.1.
        F = (P - PSat) / PC
        Dum1 = CSng(1 + LMB * (F / 2.118) ^ LMA)
        Dum2 = 1.0# + OM * LMC * F
        LMU = LMU * Dum1 / Dum2
    End Sub

    Private Sub LRHCalc()

        LRH = LRHS(IG1) * G1 + LRHS(IG2) * G2 + LRHS(IG3) * G3 + LRHS(IG4) * G4

    End Sub

    Private Sub P1SATCALC(ByRef P1SAT As Single)
        'Calculates from Enthalpy of Vaporization

        LPR = CSng(LKA0 + LKA1 / TR + LKA2 * System.Math.Log(TR) + LKA3 * TR ^ 6)
        ' ln(P/PC) is fitted in 1/TR, ln TR and TR^6, so TR must be positive.
        P1SAT = CSng(PC * System.Math.Exp(LPR))

    End Sub

    Private Sub P2SATCALC(ByRef P2SAT As Single)
        'Calculates from Surface Tension of Liquid

        LPR = CSng(LKC0 + LKC1 / TR + LKC2 * System.Math.Log(TR) + LKC3 * TR ^ 6)
        ' Same form as P1SATCALC with the LKC coefficients.
        P2SAT = CSng(PC * System.Math.Exp(LPR))

    End Sub

    Private Sub P3SATCALC(ByRef P3SAT As Single)
        'Calculates from Dielectric Const of Liquid

        Dim I1 As Short

        TW = TR * TQW
        D1 = CSng(0.65 - 0.01 * (TW - 273.15))
        DD = 1.0#
        SS = 0.0#
        ' Sums FFW(k)*D1^(k-1) for k = 1..8, DD holding the power; at TW = 338.15 K, D1 = 0 and
        ' only FFW(1) remains.
        For I1 = 1 To 8
            SS = SS + DD * FFW(I1)
            DD = DD * D1
        Next I1
        ' The factor (TQW - TW) makes SS zero at TR = 1, so P3SAT equals PCW there.
        SS = CSng(SS * (TQW - TW) / (100.0# * TW))
        P3SAT = CSng(PCW * System.Math.Exp(SS))

    End Sub

    Private Sub PropCalc()
        'Calculates Phase Deviation Properties

        'Skip CP0 Entropy and Heat Capacity Calculation if JCP0 Switch Set to OFF.
        If JCP0 = 1 Then CP0Calc()

        'Calculate at Same T and P -- Switch Between Phase and Saturation States
        If (JSAT = 1) And (JPH = 2) Then GoTo L130
        If (JSAT = 1) And (JPH = 1) Then GoTo L150
        If (JSAT <> 1) And (JPH = 1) Then GoTo L10
        If (JSAT <> 1) And (JPH = 2) Then GoTo L70

        Exit Sub

        'JSAT = 1 and JPH = 1.  First Calculate at T and P.
L150:
        If JLPC = 1 Then
            '        Calculate Linear Approximation for Liquid-Phase Leading Parameters
            '        used to partially correct for locus of bubblepoints at Pressure < Atm.

            '        Redefine Condition at Bubble Point, JSAT = 2 and JPH = 1
            '        Is Same as for JSAT = 1 and JPH = 1.

            TR = T / TC
            PR = PSat / PC
            JSAT = 2
            JPH = 1
            PRSAT = PR
            ' Eos overwrites V, Cp, Cv, H and S on every call, so the saturated values are copied
            ' out before the second call at P.
            Eos()
            'Store Saturated Leading Parameters.
            EsLvSat = V
            EsLcpSat = Cp
            EsLcvSat = Cv
            EsLhSat = H
            EsLsSat = S
        End If
        '    Obtain Only Leading Parameters at Super- or Subcooled Pressures
        '    (Greater than or Equal to Liquid Saturation Line).
        If JLPC = 1 Or JLTHRM = 1 Then
            '      Calculate Linear Approximation for Liquid-Phase Leading Parameters
            '      or Stratification Enthalpy below Atmospheric Pressure Range.
            TR = T / TC
            PR = P / PC
            JSAT = 1
            JPH = 1
            Eos()
            '      Save Leading Parameters
            EsLv = V
            EsLcp = Cp
            EsLcv = Cv
            EsLh = H
            EsLs = S
        End If
        'Calculate Grid Variables to Use as a Guide During Iteration
        TLiqGrid()
        If JLV = 1 Then
            LRHCalc()
            LV = 1.0# / LRH
        End If
        ' The volume shift needs both Eos blocks above to have run in this call.
        If JLPC = 1 Then
            '      Correct Volume for Difference between Saturated and liquid Leading
            '      Parameters Because Linear Approximation does not Consider Molecular
            '      Choking.
            Dum = EsLvSat - EsLv
            LV = LV - Dum
            LRH = 1.0# / LV
        End If
        If JLMU = 1 Then LMUCalc()
        If JLK = 1 Then LKCalc()
        ' LH and LS come from the Eos values, not from the tables.
        LH = EsLh
        LS = EsLs
        Exit Sub

L130:
        TR = T / TC
        PR = P / PC
        JSAT = 1
        JPH = 2
        'Define Critical Variables for Both Liquid and Vapor Single-State Properties.
        CritCheck()
        Eos()
        'Save Leading Parameters
        EsVv = V
        EsVcp = Cp
        ESVCv = Cv
        EsVh = H
        EsVs = S
        '    Make Vapor Properties Vary Continuously with Liquid Properties.
        VV = EsVv
        VCP = EsVcp
        VCV = ESVCv
        VH = EsVh
        VS = EsVs
        If JVMU = 1 Then VMUCalc()
        If JVK = 1 Then VKCalc()
        Exit Sub

L10:    'Saturated Liquid Properties
        TR = T / TC
        PR = P / PC
        ' Any JSAT other than 1 is normalized to 2 here.
        JSAT = 2
        JPH = 1
        CritCheck()
        Eos()
        'Save Leading Parameters
        EsLv = V
        EsLcp = Cp
        EsLcv = Cv
        EsLh = H
        EsLs = S
        'Calculate Grid Variables to Use as a Guide During Iteration
        TLiqGrid()
        If JLV = 1 Then
            LRHCalc()
            LV = 1.0# / LRH
        End If
        If JLMU = 1 Then LMUCalc()
        If JLK = 1 Then LKCalc()
        LH = EsLh
        LS = EsLs
        Exit Sub

L70:    'Saturated Vapor Properties
        TR = T / TC
        PR = P / PC
        JSAT = 2
        JPH = 2
        Eos()
        'Save Leading Parameters
        EsVv = V
        EsVcp = Cp
        ESVCv = Cv
        EsVh = H
        EsVs = S
        VV = EsVv
        VCP = EsVcp
        VCV = ESVCv
        VH = EsVh
        VS = EsVs
        If JVMU = 1 Then VMUCalc()
        If JVK = 1 Then VKCalc()

        Exit Sub

    End Sub

    Private Sub PropCalc2()
        'Purpose: Obtains Leading Parameters in Wet Steam Range (No Iteration Involved).
        'Calls Subroutine(s): TLiqGrid
        'Define Grid Variables Used to Locate Points for Interpolation
        Dim I1, I2 As Short

        ' Table interpolation only, with no Eos call and no pressure correction; LMU repeats the
        ' LMUCalc fit without its pressure term.
        TLiqGrid()
        If JLV = 1 Then
            LRH = LRHS(IG1) * G1 + LRHS(IG2) * G2 _
                + LRHS(IG3) * G3 + LRHS(IG4) * G4
            LV = 1.0# / LRH
        End If
        If JLH = 1 Then
            LH = LHS(IG1) * G1 + LHS(IG2) * G2 _
                + LHS(IG3) * G3 + LHS(IG4) * G4
        End If
        If JLS = 1 Then
            LS = LSS(IG1) * G1 + LSS(IG2) * G2 _
                + LSS(IG3) * G3 + LSS(IG4) * G4
        End If
        If JLMU = 1 Then
            'Get Isothermal Points T1, T2 for Extrapolation
            Dum = 1.0# + (T - TLO) / DTREF
            I1 = Int(Dum)
            If I1 < 1 Then I1 = 1
            If I1 > 10 Then I1 = 10
            I2 = I1 + 1
            'Calculate Linearly Interpolated Viscosity (Log, Temp Scales)
            T1 = TLO + (I1 - 1) * DTREF
            T2 = T1 + DTREF
            B = CSng(System.Math.Log(LMUS(I1) / LMUS(I2)) / (1.0# / T1 - 1.0# / T2))
            A = CSng(System.Math.Log(LMUS(I1)) - B / T1)
            LMU = CSng(System.Math.Exp(A + B / T))
        End If
        If JLK = 1 Then
            LK = LKS(IG1) * G1 + LKS(IG2) * G2 _
                + LKS(IG3) * G3 + LKS(IG4) * G4
        End If
    End Sub

End Module
