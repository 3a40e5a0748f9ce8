Partial Module Chempak

    Friend Sub AFTSetPipeConcentrations(ByVal C_Local(,) As Double, ByVal NPureFluids As Integer, _
                                        ByVal Index As Integer, ByVal CBalance As Boolean, Optional ByVal FluidIndex As Integer = 1)

        ' IR is module-wide and is overwritten by FmxCalcSingle and FmxCalcLmuCalc.
        If (IR > 600 And IR <= 755) Then
            Exit Sub            ' Don't use ChemPak if heat transfer fluid is being used.
        End If

        Select Case (ComponentData.SystemData.ProjectFluid(FluidIndex).FluidType)
            Case 2, 3      'Single Component fluid or pure component
            Case Else : Exit Sub
        End Select

        If CBalance Then
            Dim Counter As Integer

            For Counter = 1 To NPureFluids
                ' Row Index of C_Local holds the concentrations for columns 1 to NPureFluids.
                PERMIX(Counter) = C_Local(Index, Counter)
            Next Counter

            FmxControl()
            CpExRecallProps()
        End If

    End Sub

    Friend Sub AFTSetupChempak(ByVal CPDataPath As String, ByVal PureFluidIR() As Long, ByVal NumPureFluids As Integer)
        '   This subroutine saves DECHEM's current directory and sets DECHEM's directory
        '   to the one specified for the fluid property files.  It then sets up 
        '   DECHEM's PERMIX() array and calculates the dilute gas transport
        '   properties for each pure fluid.

        Dim Tempstring As String
        Dim Counter As Integer
        Dim tn1 As Long = 0

        Tempstring = CurDir()        'Gets the current directory for the main program.
        ' SETUP and FmxCompPropReadDisk run with CPDataPath as the working directory. The caller's
        ' directory is restored afterwards.
        Environment.CurrentDirectory = CPDataPath

        SETUP()                     ' Chempak call.

        IRFMXMAX = 1

        ' For example, 12 fluids give 50 and 80 fluids give 80.
        If NumPureFluids < 50 Then
            JMIXDSKMAX = 50           ' This sets the pure fluid array for property calculations
        Else
            JMIXDSKMAX = NumPureFluids
        End If

        JINT = ComponentData.SystemData.InterpolationAccuracy       ' Uggh!  Chempak defined datatypes!!!

        JDBM = 2
        JMIXUNIT = 1
        IRFMX = 1
        JMIXMAX = NumPureFluids

        CpExFmxDefine()
        AFTDimArrays()
        FmxMixArrayDef()

        For Counter = 1 To JMIXMAX
            IRS(Counter) = PureFluidIR(Counter)
            ' Equal starting fractions, for example 0.25 each for 4 fluids. PureFluidIR is read
            ' from index 1.
            PERMIX(Counter) = 1 / JMIXMAX
        Next Counter

        FmxCompPropReadDisk()           ' Chempak call - map2calc and others are defined here.

        tn1 = 0                            'Reset the temporary variable.
        Environment.CurrentDirectory = Tempstring

    End Sub

    Private Sub FmxCalcBrock()

        '   Calculates coefficients for the Brock-Bird correlation.

        Dim itb As Short

        ' Eleven points from TLO to THI. For example, 300 to 600 gives steps of 30.
        DT = (THI - TLO) / 10.0#
        For itb = 1 To 11
            T = TLO + DT * (itb - 1)
            TR = T / TC                  ' Reduced temperature

            ' Without this clamp, TR above 1 would give (1 - TR) a negative base, and raising that
            ' to 11/9 returns NaN. At TR = 1 the surface tension is zero.
            If TR > 1.0# Then TR = 1.0#
            AC = 4.83 * OM + 5.824
            Dum1 = 0.0004642            ' Constant B from Brock-Bird paper
            Dum2 = PC ^ 0.66667         ' Critical pressure term
            Dum3 = TC ^ 0.33333         ' Critical temperature term
            Dum4 = 0.132 * AC - 0.279
            Dum5 = (1.0 - TR) ^ (11.0 / 9.0) ' Temperature correction factor
            Sg = Dum1 * Dum2 * Dum3 * Dum4 * Dum5 / 1000.0#
            MXSGF(itb) = Sg
        Next itb

    End Sub

    Private Sub FmxCalcHakim()

        '   Calculates the Hakim-Steinberg-Stiel functions and coefficients

        Dim itb As Short

        T = 0.6 * TC
        TR = 0.6
        PSatCalc()
        ' 0.4343 converts the natural log to log10. XF is evaluated at TR = 0.6, which is why T
        ' and TR are set before PSatCalc.
        XF = 0.4343 * Math.Log(PSat / PC) + 1.7 * OM + 1.552
        DT = (THI - TLO) / 10.0#
        ' Only points 1 to 10 are computed here, so point 11 keeps the Brock-Bird value from
        ' FmxCalcBrock.
        For itb = 1 To 10
            T = TLO + (itb - 1) * DT
            TR = T / TC
            QP = 0.156 + 0.365 * OM - 1.754 * XF - 13.57 * XF * XF
            QP = QP - 0.506 * OM * OM + 1.287 * OM * XF
            M = 1.21 + 0.5385 * OM - 14.61 * XF - 32.07 * XF * XF
            M = M - 1.656 * OM * OM + 22.03 * OM * XF
            Dum1 = 0.0004642
            Dum2 = PC ^ 0.66667
            Dum3 = TC ^ 0.33333

            If Math.Abs(M) < 10 Then
                Dum4 = (2.5 * (1.0 - TR)) ^ M
            Else
                Dum4 = 0.0
            End If

            Sg = Dum1 * Dum2 * Dum3 * QP * Dum4 / 1000.0#
            ' A zero or NaN result, from |M| >= 10 or from TR > 1 giving a negative base, fails
            ' this test and leaves the Brock-Bird value in place.
            If Sg > 0.0 Then MXSGF(itb) = Sg
        Next itb

    End Sub

    Private Sub FmxCalcJPL()

        '   Determines the pure fluid master array information, then uses that
        '   information to determine the extent of polymeric/associative behavior

        Dim ig As Short

        Sum = 0.0#

        For ig = 1 To JMIXMAX
            Dum1 = JPL2MIX(ig)
            Dum2 = PER(2, ig)
            Sum = Sum + Dum1 * Dum2
        Next ig

        ' Mole-fraction-weighted JPL2MIX. For example, one flagged component (JPL2MIX = 1) at
        ' fraction 0.2 gives Sum = 0.2, so the polymeric branch is taken.
        If Sum > 0.1 Then         ' Polymeric behavior assumed
            JPL2 = 1
            JPL = 2
        Else
            JPL2 = 0
            JPL = 1
        End If

    End Sub

    Private Sub FmxCalcLcpCalc()

        '   Calculates the liquid heat capacity

        Dim itb As Short, ig As Short

        For itb = 1 To 11                            ' Liquid heat capacity calculated at ITB temperatures
            T = DTACT * (itb - 1) + TLACT
            Sum = 0.0#

            For ig = 1 To JMIXMAX                       ' Suck the Value from the temperature element g 
                If PER(2, ig) > 0.0# Then               ' Valid Composition
                    If (T <= TMXMIN) Or (T >= TMXMAX) Then
                        Dum = MXLCPRED(ig, itb)
                    Else
                        Dum = MXLCPACT(ig, itb)
                    End If

                    Sum = Sum + PER(2, ig) * Dum * MWMIX(ig)         ' LPC calculations
                End If
            Next ig

            ' The weights are x*MWi/MW, which is a mass-fraction average when MW is the
            ' mole-weighted MWMIX. For example, x = 0.5 each with MW 18 and 46 gives weights 9/32
            ' and 23/32.
            MXLCPF(itb) = Sum / MW
        Next itb

    End Sub

    Private Sub FmxCalcLimits()

        '   Calculates the critical temperature of the mixture, then uses
        '   reduced temperature to calculate the normal boiling point.

        Dim ig As Short

        THI = TC                       ' Set the critical temperature

        Dum = 0.0#                     ' Reset the normal boiling point

        For ig = 1 To JMIXMAX
            Dum = Dum + PER(2, ig) * TLOMIX(ig)
        Next ig

        TLO = Dum                   ' Linear approximation

        ' The cap keeps TLO below TC. For example, TC = 500 limits TLO to 340.
        If TLO > 0.68 * TC Then TLO = 0.68 * TC

        TLOR = TLO / TC      '   Reduced normal boiling point

        If THI < TLO Then            ' Invalid Entry.
            JLST = 0
        Else
            JLST = 1
        End If

        TMXMIN = 0.0
        TMXMAX = 1000000       ' Set unrealistic high and low extremes to start with

        ' The window runs from the highest TLOMIX to the lowest TCMIX among components with PER(2)
        ' > 0. With no such component it stays at 0 to 1000000.
        For ig = 1 To JMIXMAX
            If PER(2, ig) > 0.0# Then   ' Find greatest lower bound, lesser upper bound
                If TLOMIX(ig) > TMXMIN Then TMXMIN = TLOMIX(ig)
                If TCMIX(ig) < TMXMAX Then TMXMAX = TCMIX(ig)
            End If
        Next ig

    End Sub

    Private Sub FmxCalcLiqPropCalc()

        '   Calculates the liquid phase properties for single component streams

        FmxCalcLkCalc()    ' Begin with thermal cond and G thermal cond
        FmxCalcLcpCalc()   ' Then liq cp and extrapolations using G cp
        FmxCalcLmuCalc()   ' Then mu and extrapolations using G mu
        FmxCalcBrock()     ' Then Brock sigma and G sigma

        ' JPL2 comes from FmxCalcJPL or the pure-component branch of FmxCalcLkCrit. Brock must run
        ' first, so Hakim only overwrites its own positive points.
        If JPL2 > 0 Then   ' Then Hakim sigma and extrapolations using G sigma
            FmxCalcHakim()
        End If

        FmxCalcLrhCalc()   ' Then rho and G rho
        FmxCalcYfactCalc() ' Then the YFACT factor used for Tb calculation
        FmxCalcTbCalc()    ' Then the normal boiling temperature

    End Sub

    Private Sub FmxCalcLkCalc()

        '   Calculates the liquid-phase thermal conductivity

        Dim itb As Short, ig As Short, jg As Short, ijk As Short

        For itb = 1 To 11                           ' Liquid conductivity calculated at ITB temperatures
            T = DTACT * (itb - 1) + TLACT

            ' This uses the same strict test that FmxCalcTabSetup uses to fill the ACT tables.
            ' Without that match, the divisions below would hit the zeros written outside the
            ' window.
            If ((T < TMXMAX) And (T > TMXMIN)) Then ' Determine whether extrapolations are to be used
                '                         Yes. Calculate mole fractions of reduced temp. points
                For ig = 1 To JMIXMAX
                    Sum = 0.0#

                    For ijk = 1 To JMIXMAX
                        If PER(2, ijk) > 0.0# Then
                            Sum = Sum + PER(2, ijk) * MWMIX(ijk) / MXLRHACT(ijk, itb)
                        End If
                    Next ijk
                    If PER(2, ig) > 0.0# Then
                        ' FI is a volume fraction: x*MW/rho normalized by the total. Inside the
                        ' window every present component has a nonzero MXLRHACT.
                        FI(ig) = PER(2, ig) * MWMIX(ig) / (MXLRHACT(ig, itb) * Sum)
                    Else
                        FI(ig) = 0.0#
                    End If
                Next ig

                '               Now calculate reduced temp. liquid thermal cond
                Sum = 0.0#
                For ig = 1 To JMIXMAX                    ' Sum over the critical pts
                    For jg = 1 To JMIXMAX                 '   .... for both pts ig, jg 
                        If ((PER(2, ig) > 0.0#) And (PER(2, jg) > 0.0#)) Then

                            ' Harmonic mean of each pair, weighted by FI(ig)*FI(jg). For example,
                            ' FI = 0.5 each with k = 0.6 and 0.2 gives 0.15 + 0.05 + 2*0.25*0.3 =
                            ' 0.35.
                            Sum = Sum + 2.0# * FI(ig) * FI(jg) / (1.0# / _
                            MXLKACT(ig, itb) + 1.0# / MXLKACT(jg, itb))
                        End If
                    Next jg
                Next ig

                MXLKF(itb) = Sum

            Else
                Sum = 0.0#                         ' No. Mix properties equal reduced props
                For ig = 1 To JMIXMAX
                    If PER(2, ig) > 0.0# Then
                        Sum = Sum + PER(2, ig) * MXLKRED(ig, itb) * MWMIX(ig)
                    End If
                Next ig

                MXLKF(itb) = Sum / MW                              ' LPC calculations

            End If
        Next itb

    End Sub

    Private Sub FmxCalcLkCrit()

        '   Find the pseudo-critical properties of the mixture

        Dim ig As Short, jg As Short

        For ig = 1 To JMIXMAX
            ' Only an exact 1.0 in PERMIX takes the pure-component shortcut, while the mixing sums
            ' below read PER(2). A fraction like 0.9999999 goes through the mixing rule.
            If PERMIX(ig) = 1.0# Then
                ZC = ZCMIX(ig)
                VC = VCMIX(ig)
                PC = PCMIX(ig)
                TC = TCMIX(ig)
                OM = OMMIX(ig)
                MW = MWMIX(ig)
                JPL = JPLMIX(ig)
                JPL2 = JPL2MIX(ig)
                Yfact = YFACTMIX(ig)
                Exit Sub
            End If
        Next ig

        For ig = 1 To JMIXMAX
            ZCLK(ig) = 0.2905 - 0.085 * OMMIX(ig)
            VCLK(ig) = ZCLK(ig) * R0 * TCMIX(ig) / PCMIX(ig)
        Next ig

        Sum1 = 0.0#
        Sum2 = 0.0#

        For ig = 1 To JMIXMAX
            For jg = 1 To JMIXMAX
                ' Pair volume is ((Vi^1/3 + Vj^1/3)^3)/8, so a component paired with itself gives
                ' Vi. TC is then the pair-volume-weighted mean of sqrt(TCi*TCj).
                Dum = VCLK(ig) ^ 0.3333 + VCLK(jg) ^ 0.3333
                Dum1 = Dum ^ 3.0#
                Sum1 = Sum1 + PER(2, ig) * PER(2, jg) * Dum1
                Dum2 = Sqrt(TCMIX(ig) * TCMIX(jg))
                Sum2 = Sum2 + PER(2, ig) * PER(2, jg) * Dum1 * Dum2
            Next jg
        Next ig


        VC = Sum1 / 8.0#
        TC = Sum2 / Sum1
        Sum1 = 0.0#
        Sum2 = 0.0#

        For ig = 1 To JMIXMAX                  ' Sum over all the composition points
            Sum1 = Sum1 + PER(2, ig) * OMMIX(ig)
            Sum2 = Sum2 + PER(2, ig) * MWMIX(ig)
        Next ig

        OM = Sum1
        MW = Sum2

        ' Visual Basic names are case-insensitive, so Zc, Pc and Vc are the same variables as ZC,
        ' PC and VC. PC must be computed from the molar VC before VC is divided by MW.
        Zc = 0.2905 - 0.085 * OM
        Pc = R0 * ZC * TC / VC
        ' Dividing by MW puts VC on the same basis as VCMIX, which FmxCalcVapPropCalc multiplies
        ' by MWMIX to get a molar volume.
        Vc = Vc / MW

    End Sub

    Private Sub FmxCalcLmuCalc()

        '   Calculates the liquid-phase viscosity

        Dim itb As Integer, ijk As Integer
        Dim IUnit As Integer
        Dim FilePath As String
        Dim Index As Integer

        For itb = 1 To 11                           ' Liquid viscosity calculated at ITB temperatures
            T = DTACT * (itb - 1) + TLACT
            Sum = 0.0#

            For ijk = 1 To JMIXMAX

                If (T < TMXMAX And T > TMXMIN) Then        ' Verify that liquid mixing rule is valid 
                    Dum = MXLMUACT(ijk, itb)
                Else
                    Dum = MXLMURED(ijk, itb)
                End If

                ' ln(mu) is the mole-fraction-weighted sum of ln(mu_i). For example, x = 0.5 each
                ' with mu = 1 and 4 gives exp(0.5*ln 4) = 2. Non-positive values are dropped
                ' rather than passed to Log.
                If Dum > 0.0 Then Sum = Sum + PER(2, ijk) * Math.Log(Dum)

            Next ijk

            MXLMUF(itb) = Math.Exp(Sum)
        Next itb

        'Now the part of the routine which deals with the component mu calculations
        'Reads the VPAR array from the Cp32.dtr file
        IUnit = FreeFile()
        FilePath = CommonFiles.BuildFilePath("Cp32.dtr", 99, 9)
        FileOpen(IUnit, FilePath, OpenMode.Random, , , 4)

        For IGN = 1 To JMIXMAX
            For JGN = 1 To 20
                ' IR is module-wide. After this loop it holds the last component's number, which
                ' is what the heat-transfer-fluid test in AFTSetPipeConcentrations then sees.
                IR = IRS(IGN)
                ' Each IR owns 20 consecutive 4-byte records, and FileGet record numbers start at
                ' 1. For example, IR = 3 and JGN = 1 read record 41.
                Index = 20 * (IR - 1) + JGN
                FileGet(IUnit, VPAR(IGN, JGN), Index)
            Next JGN
        Next IGN

        FileClose(IUnit)

        For itb = 1 To 11                           ' Liquid viscosity calculated at ITB temperatures
            T = DTACT * (itb - 1) + TLACT

            GrunbergNissan()

            ' Equivalent to multiplying by exp(GnCorr). MXLMUF came from Exp, so it is always
            ' positive and Log is defined.
            MXLMUF(itb) = Math.Exp(Math.Log(MXLMUF(itb)) + GnCorr)
        Next itb

    End Sub

    Private Sub FmxCalcLrhCalc()

        '   Calculates the liquid-phase density

        Dim itb As Short, ig As Short

        For itb = 1 To 11                           ' Liquid density calculated at ITB temperatures
            T = DTACT * (itb - 1) + TLACT
            Sum = 0.0#

            For ig = 1 To JMIXMAX                       ' Suck the Value from the temperature element g 
                If PER(2, ig) > 0.0# Then
                    If (T < TMXMAX) And (T > TMXMIN) Then        ' Verify that liquid mixing rule is valid 
                        Dum = MXLRHACT(ig, itb)
                    Else
                        Dum = MXLRHRED(ig, itb)
                    End If
                    Sum = Sum + PER(2, ig) * MWMIX(ig) / Dum
                End If
            Next ig

            ' Molar volumes are added. For example, x = 0.5 each, MW 18 and 46, rho 1000 and 800
            ' give Sum = 0.03775, and with MW = 32 the density is about 847.7.
            MXLRHF(itb) = MW / Sum

        Next itb

    End Sub

    Private Sub FmxCalcSetup()

        '   Resets all relevant arrays to zero

        Dim ig As Short, kg As Short, g As Short

        For ig = 1 To 11               ' Reset the MX and M arrays
            MXLKF(ig) = 0.0#
            MXLRHF(ig) = 0.0#
            MXLCPF(ig) = 0.0#
            MXLMUF(ig) = 0.0#

            For kg = 1 To JMIXMAX
                MLK(kg, ig) = 0.0#
                MLRH(kg, ig) = 0.0#
                MLCP(kg, ig) = 0.0#
                MLMU(kg, ig) = 0.0#
            Next kg

        Next ig

        For g = 1 To JMIXMAX
            IRS(g) = 0
            PER(1, g) = 0.0#
            PER(2, g) = 0.0#
        Next g

    End Sub

    Private Sub FmxCalcSingle()

        '   Converts the single component variables to mixture variables

        Dim itb As Short, ig As Short

        ' IR is saved before the loop below clears IRS(1), then written back afterwards.
        IR = IRS(1)                         ' Set IR value to component value

        For itb = 1 To 11                 'LPC Conversion
            MXLRHF(itb) = LRHS(itb)          '     for liquid density
            MXLCPF(itb) = LCPS(itb)          '     for liquid heat capacity
            MXLKF(itb) = LKS(itb)           '     for liquid thermal conductivity
            MXLMUF(itb) = LMUS(itb)         '     for liquid dynamic viscosity
            ' A single component gets no surface tension table. All 11 points are zero.
            MXSGF(itb) = 0.0                 '     for surface tension
            MXPVPF(itb) = PVPS(itb)          '     for vapor pressure
            MXCP0F(itb) = CP0S(itb)          '     for ideal gas heat capacity
            MXH0F(itb) = H0S(itb)            '     for ideal gas enthalpy
            MXS0F(itb) = S0S(itb)            '     for ideal gas entropy
        Next itb

        MXNAME = "temporary mixture"         'Temporary mixture name

        For ig = 1 To JMIXMAX               ' Composition array cleanup
            IRS(ig) = 0
            PER(1, ig) = 0.0#
            PER(2, ig) = 0.0#
        Next ig

        IRS(1) = IR
        PER(1, 1) = 1.0
        PER(2, 1) = 1.0

    End Sub

    Private Sub FmxCalcTabSetup()

        '   Sets up the CPMIXF data table

        Dim ig As Short, IGT As Short, IGT1 As Short, itb As Short

        For itb = 1 To 11               ' Reset the mixing arrays
            MXLCPF(itb) = 0.0#
            MXLKF(itb) = 0.0#
            MXLRHF(itb) = 0.0#
            MXLMUF(itb) = 0.0#
        Next itb


        For ig = 1 To JMIXMAX                ' Look for nonzero composition elements 
            If PER(2, ig) > 0.0# Then

                '   Find spacing between reference temperatures for each pure fluid
                DTREF = (TCMIX(ig) - TLOMIX(ig)) / 10.0#
                '   Reduced temp value of Reduced temperature where conductivity's calculated
                TLRED = TLOR * TCMIX(ig)
                '   Find the spacing between reduced temperature values.
                DTRED = (TCMIX(ig) - TLRED) / 10.0#

                '   Calculate reduced conductivities
                For itb = 1 To 11
                    ' Each component is sampled from TLOR*TCMIX up to its own TCMIX. For example,
                    ' TLOR = 0.6 and TCMIX = 500 give 300 to 500 in steps of 20.
                    T = DTRED * (itb - 1) + TLRED
                    FmxCalcTProps(TLOMIX(ig))      ' Sets up G factors
                    LK = MLK(ig, IG1) * G1 + MLK(ig, IG2) * G2
                    LK = LK + MLK(ig, IG3) * G3 + MLK(ig, IG4) * G4
                    MXLKRED(ig, itb) = LK
                    LRH = MLRH(ig, IG1) * G1 + MLRH(ig, IG2) * G2
                    LRH = LRH + MLRH(ig, IG3) * G3 + MLRH(ig, IG4) * G4
                    MXLRHRED(ig, itb) = LRH
                    LCP = MLCP(ig, IG1) * G1 + MLCP(ig, IG2) * G2
                    LCP = LCP + MLCP(ig, IG3) * G3 + MLCP(ig, IG4) * G4
                    MXLCPRED(ig, itb) = LCP

                    '       Calculate the viscosities
                    Dum = 1.0# + (T - TLOMIX(ig)) / DTREF      ' Conversion of temps.
                    ' Clamping IGT to 1..10 keeps IGT1 <= 11. Outside the table, the end segment's
                    ' fit extrapolates.
                    IGT = CShort(Int(Dum))
                    If IGT < 1 Then IGT = 1            ' Low temp check
                    If IGT > 10 Then IGT = 10           ' High temp check
                    IGT1 = IGT + 1
                    T1 = TLOMIX(ig) + (IGT - 1) * DTREF
                    T2 = T1 + DTREF
                    ' Fits ln(mu) = A + B/T through the two bracketing table points.
                    B = Math.Log(MLMU(ig, IGT) / MLMU(ig, IGT1)) / _
                    (1.0# / T1 - 1.0# / T2)
                    A = Math.Log(MLMU(ig, IGT)) - B / T1
                    LMU = Math.Exp(A + B / T)
                    MXLMURED(ig, itb) = LMU
                Next itb

            End If
        Next ig

        For ig = 1 To JMIXMAX
            If PER(2, ig) > 0.0# Then
                DTREF = (TCMIX(ig) - TLOMIX(ig)) / 10.0#
                '   Actual reduced temp. for conductivity calculation

                TLACT = TLO
                ' TLACT and DTACT depend only on TLO and TC. They are assigned only when at least
                ' one component has PER(2) > 0.
                DTACT = (TC - TLACT) / 10.0#

                '   Calculate actual conductivities

                For itb = 1 To 11
                    T = DTACT * (itb - 1) + TLACT

                    If ((T > TMXMIN) And (T < TMXMAX)) Then        'Use extrapolations?
                        FmxCalcTProps(TLOMIX(ig))      ' Sets up G factors
                        LK = MLK(ig, IG1) * G1 + MLK(ig, IG2) * G2
                        LK = LK + MLK(ig, IG3) * G3 + MLK(ig, IG4) * G4
                        MXLKACT(ig, itb) = LK
                        LRH = MLRH(ig, IG1) * G1 + MLRH(ig, IG2) * G2
                        LRH = LRH + MLRH(ig, IG3) * G3 + MLRH(ig, IG4) * G4
                        MXLRHACT(ig, itb) = LRH


                        LCP = MLCP(ig, IG1) * G1 + MLCP(ig, IG2) * G2
                        LCP = LCP + MLCP(ig, IG3) * G3 + MLCP(ig, IG4) * G4
                        MXLCPACT(ig, itb) = LCP

                        '   Calculate the actual viscosities
                        Dum = 1.0# + (T - TLOMIX(ig)) / DTREF         ' Conversion of temps.
                        IGT = CShort(Int(Dum))
                        If IGT < 1 Then IGT = 1               ' Low temp check
                        If IGT > 10 Then IGT = 10               ' High temp check
                        IGT1 = IGT + 1
                        T1 = TLOMIX(ig) + (IGT - 1) * DTREF
                        T2 = T1 + DTREF
                        B = Math.Log(MLMU(ig, IGT) / MLMU(ig, IGT1)) / _
                           (1.0# / T1 - 1.0# / T2)
                        A = Math.Log(MLMU(ig, IGT)) - B / T1
                        LMU = Math.Exp(A + B / T)
                        MXLMUACT(ig, itb) = LMU
                    Else
                        MXLKACT(ig, itb) = 0.0#
                        MXLRHACT(ig, itb) = 0.0#
                        MXLCPACT(ig, itb) = 0.0#
                        ' A viscosity of 1 has a log of 0, so outside the window it adds nothing
                        ' to the sum in FmxCalcLmuCalc.
                        MXLMUACT(ig, itb) = 1.0#
                    End If

                Next itb


            End If
        Next ig

    End Sub

    Private Sub FmxCalcTbCalc()

        '   Calculates the normal boiling temperature at 101325 Pa

        Dim itb As Short, IGT As Short

        ' 101325 Pa is one standard atmosphere.
        PB = 101325.0#      'Set pressure at which boiling temp. is found.
        LP = Math.Log(PB / PC)
        Select Case LP
            Case Is < MXPVPF(1) : TB = 999.0#
            Case Else

                For itb = 1 To 10    ' Temp. boiling pt. is found.
                    Select Case LP
                        ' A Case range only matches when MXPVPF(itb) <= LP <= MXPVPF(itb + 1).
                        ' MXPVPF must therefore rise with itb, on the same ln(P/PC) scale as LP,
                        ' or no bracket is found.
                        Case MXPVPF(itb) To MXPVPF(itb + 1)
                            IGT = itb
                            FRAC = (LP - MXPVPF(itb)) / (MXPVPF(itb + 1) - MXPVPF(itb))
                            Exit For
                    End Select
                Next itb

                Select Case IGT
                    Case 1
                        T2 = TLO + DTREF
                        ' Linear interpolation on ln(P/PC). For example, MXPVPF(3) = -3, MXPVPF(4)
                        ' = -2 and LP = -2.5 give FRAC = 0.5, so TB = TLO + 2.5*DTREF.
                        TB = T2 + (FRAC - 1.0) * DTREF
                        IG1 = 1 : IG2 = 2 : IG3 = 3 : IG4 = 4
                    Case 10
                        T2 = THI - 2.0 * DTREF
                        TB = T2 + (FRAC + 1.0) * DTREF
                        IG1 = 8 : IG2 = 9 : IG3 = 10 : IG4 = 11
                    Case Else
                        T2 = TLO + (IGT - 1) * DTREF
                        TB = T2 + FRAC * DTREF
                        IG1 = IGT - 1 : IG2 = IGT : IG3 = IGT + 1 : IG4 = IGT + 2
                End Select
                TB2 = TLO + (IG2 - 1) * DTREF
                ' When LP is above every table point, IGT stays 0 and the Case Else branch gives
                ' IG2 = 0. This check then turns that into the 999 flag, the same one used for LP
                ' below the table.
                If (IG2 < 2) Or (IG2 > 9) Then
                    TB = 999.0#
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Builds four-point cubic Lagrange weights for table points IG1 to IG4, which sit at offsets
    ''' -1, 0, 1 and 2 from IG2, with Del as the offset of T. The weights always sum to 1, and at
    ''' Del = 0 G2 is 1 and the rest are 0. For example, Dum = 4.3 gives IG2 = 4 and Del = 0.3,
    ''' using points 3 to 6.
    ''' </summary>
    Private Sub FmxCalcTProps(ByVal LocalTLOMIX As Single)

        '   This subroutine sets up the interpolation factors, G(1,4), for calculating intermediate transport 
        '     of param for the mixture (I.E. LK at interm. Temperatures TK)
        '   Assumes values of TM at TK=TC (LKS(IG)), MLK(IG,2) at TLO(IG) and H are equal at all 4 pts.

        Dum = 1.0# + (T - LocalTLOMIX) / DTREF          ' Calculates T converted to pts.
        IG2 = CShort(Int(Dum))
        ' Clamping IG2 to 2..9 keeps IG1 >= 1 and IG4 <= 11 inside the 11-point tables. Near
        ' either end Del then falls outside 0..1, so the cubic extrapolates instead of failing.
        If IG2 > 9 Then IG2 = 9       ' Reject temps that are too high
        If IG2 < 2 Then IG2 = 2      ' or too low.
        Del = Dum - IG2          ' Calculates fractional distance beyond pt. ig2
        IG1 = IG2 - 1             ' Sets up 3 other pts with valid values
        IG3 = IG2 + 1              ' for the interpolation process
        IG4 = IG3 + 1
        Del2 = Del * Del    ' Calculation of G values for the reduced temp
        Del3 = Del2 * Del    ' at the point(s) under consideration
        G1 = (-2.0# * Del + 3.0# * Del2 - Del3) / 6.0#
        G2 = (6.0# - 3.0# * Del - 6.0# * Del2 + 3.0# * Del3) / 6.0#
        G3 = (6.0# * Del + 3.0# * Del2 - 3.0# * Del3) / 6.0#
        G4 = (Del3 - Del) / 6.0#

    End Sub

    Private Sub FmxCalcVapPropCalc()

        '   Calculates the vapor phase properties for mixtures

        Dim itb As Short, ig As Short, jg As Short

        Sum1 = 0.0#
        Sum2 = 0.0#
        Sum3 = 0.0#

        For ig = 1 To JMIXMAX                  ' Calculate mixing rule critical properties and 
            Sum1 = Sum1 + PER(2, ig) * TCMIX(ig)
            Sum2 = Sum2 + PER(2, ig) * ZCMIX(ig)
            Sum3 = Sum3 + PER(2, ig) * VCMIX(ig) * MWMIX(ig)
        Next ig

        TCVMU = Sum1       'Assign critical properties to their
        ZCVMU = Sum2       '    proper mixing rule variables.
        VCVMU = Sum3

        ' PCVMU is taken from the molar VCVMU before the division by MW.
        PCVMU = R0 * ZCVMU * TCVMU / VCVMU
        VCVMU = VCVMU / MW

        For itb = 1 To 11                ' Calculate the vapor viscosities

            '    Find the Chapman-Enskog parameter 'PHI'

            For ig = 0 To 11
                For jg = 0 To 11
                    Phi(ig, jg) = 0.0#
                Next jg
            Next ig

            For ig = 1 To JMIXMAX               'Compute the Chapman-Enskog parameter.
                For jg = 1 To JMIXMAX
                    Dum1 = 1.0# + Sqrt(MVMU(ig, itb) / MVMU(jg, itb)) * _
                    (MWMIX(jg) / MWMIX(ig)) ^ 0.25
                    Dum2 = 8.0# * (1.0# + MWMIX(ig) / MWMIX(jg))
                    ' Wilke-form weights. For ig = jg, Dum1 = 2 and Dum2 = 16, so Phi = 1.
                    Phi(ig, jg) = Dum1 * Dum1 / Sqrt(Dum2)
                Next jg
            Next ig

            MXVMUF(itb) = 0.0#
            For ig = 1 To JMIXMAX
                Sum = 0.0#
                For jg = 1 To JMIXMAX
                    Sum = Sum + PER(2, jg) * Phi(ig, jg)
                Next jg

                '       Calculate a portion of the vapor viscosity

                MXVMUF(itb) = MXVMUF(itb) + PER(2, ig) * MVMU(ig, itb) / Sum

            Next ig
        Next itb

        'Do the same as above using the Viscosity-Konicek technique
        Sum1 = 0.0
        Sum2 = 0.0

        For ig = 1 To JMIXMAX
            For jg = 1 To JMIXMAX
                Dum1 = Sqrt(TCMIX(ig) * TCMIX(jg))

                Dum2 = (VCMIX(ig) * MWMIX(ig)) ^ 0.3333 + _
                (VCMIX(jg) * MWMIX(jg)) ^ 0.3333

                Dum3 = Dum2 ^ 3

                Dum4 = PER(2, ig) * PER(2, jg)

                Sum1 = Sum1 + Dum1 * Dum3 * Dum4
                Sum2 = Sum2 + Dum4 * Dum3
            Next
        Next

        VCVK = Sum2 / 8.0#
        TCVK = Sum1 / Sum2
        ' OM and MW are assigned in FmxCalcLkCrit, so that routine has to run before this one.
        ZCVK = 0.2905 - 0.085 * OM
        PCVK = R0 * ZCVK * TCVK / VCVK
        VCVK = VCVK / MW

        For itb = 1 To 11                ' Calculate the vapor viscosities

            '    Find the Chapman-Enskog parameter 'PHI'

            For ig = 0 To 11
                For jg = 0 To 11
                    Phi(ig, jg) = 0.0#
                Next jg
            Next ig

            For ig = 1 To JMIXMAX               'Compute the Chapman-Enskog parameter.
                For jg = 1 To JMIXMAX

                    Dum1 = 1.0# + Sqrt(MVMU(ig, itb) / MVMU(jg, itb)) * _
                    (MWMIX(jg) / MWMIX(ig)) ^ 0.25
                    Dum2 = 8.0# * (1.0# + MWMIX(ig) / MWMIX(jg))

                    Phi(ig, jg) = Dum1 * Dum1 / Sqrt(Dum2)

                Next jg
            Next ig

            ' Phi is rebuilt from the vapour viscosities MVMU, and those same weights are applied
            ' to MVK.
            MXVKF(itb) = 0.0#
            For ig = 1 To JMIXMAX
                Sum = 0.0#
                For jg = 1 To JMIXMAX
                    Sum = Sum + PER(2, jg) * Phi(ig, jg)
                Next jg

                '       Calculate a portion of the vapor viscosity

                MXVKF(itb) = MXVKF(itb) + PER(2, ig) * MVK(ig, itb) / Sum

            Next ig
        Next itb

        '   Calculate the VaPor Pressures

        For itb = 1 To 11
            Sum = 0.0#
            For ig = 1 To JMIXMAX  '   Sum over the composition elements
                Sum = Sum + PER(2, ig) * MPVP(ig, itb)

            Next ig
            MXPVPF(itb) = Sum
        Next itb            '   This is at all the reduced T points

        '       Calculate the idealgas Cp25, H25, and S25

        For itb = 1 To 11
            Sum = 0.0#
            For ig = 1 To JMIXMAX
                Sum = Sum + MCP0(ig, itb) * PER(2, ig) * MWMIX(ig)
            Next ig
            MXCP0F(itb) = Sum / MW
        Next itb

        For itb = 1 To 11
            Sum = 0.0#
            For ig = 1 To JMIXMAX
                Sum = Sum + MH0(ig, itb) * PER(2, ig) * MWMIX(ig)
            Next ig
            MXH0F(itb) = Sum / MW
        Next itb

        For itb = 1 To 11
            Sum = 0.0#
            For ig = 1 To JMIXMAX
                Sum = Sum + MS0(ig, itb) * PER(2, ig) * MWMIX(ig)
            Next ig
            MXS0F(itb) = Sum / MW
        Next itb

    End Sub

End Module
