' Loads pure-component and mixture-library property data into shared module variables, normalizes
' composition fractions, derives a size parameter from interpolated liquid density, and writes or
' clears a mixture's records in fixed-length random-access data files. The procedures pass nothing
' as arguments and exchange everything through module-level globals, so each one depends on others
' having set those globals first. FmxMixArrayDef sizes the arrays. FmxControl validates and
' normalizes the inputs before it calls FmxCalc. FmxCompPropReadDisk copies each component's data
' out of the single-component globals, and FmxPropFileSave stores the results under slot IRMIX, in
' a fixed block of records whose position each file computes from IRMIX.
Partial Module Chempak
    'procedures---------------------------------------------------------------------

    Private Sub FmxCalcYfactCalc()
        '-----------------------------------------------------------------------
        'THIS SUBROUTINE CALCULATES LIQUID VOLUME AT NORMAL BOILING POINT AND USES
        'IT TO ESTIMATE YFACT, A MACROMOLECULE SIZE PARAMETER.
        '-----------------------------------------------------------------------

        'normal boiling point
        T = 0.8 * TC

        'interpolation to find LRH
        'grid selection
        DTREF = (THI - TLO) / 10.0!
        ' Dum is the fractional position of T on an 11-point grid spaced DTREF apart from TLO to
        ' THI, counted from 1; for TLO=200, THI=700 and T=450, DTREF=50 and Dum=6.
        Dum = 1.0! + (T - TLO) / DTREF
        IG2 = CShort(Int(Dum))
        ' IG2 is clamped to 2..9 so the four points IG2-1..IG2+2 always lie within 1..11; outside
        ' that range Del leaves 0..1 and the cubic extrapolates, e.g. Dum=10.8 gives IG2=9 and
        ' Del=1.8.
        If IG2 > 9 Then IG2 = 9
        If IG2 < 2 Then IG2 = 2
        Del = Dum - IG2
        IG1 = IG2 - 1
        IG3 = IG2 + 1
        IG4 = IG3 + 1
        ' G1..G4 are cubic Lagrange weights for points at offsets -1, 0, 1 and 2; they sum to 1
        ' for any Del, equal 0,1,0,0 at Del=0 and 0,0,1,0 at Del=1, so the curve passes through
        ' the tabulated values.
        Del2 = Del * Del
        Del3 = Del2 * Del
        G1 = (-2.0! * Del + 3.0! * Del2 - Del3) / 6.0!
        G2 = (6.0! - 3.0! * Del - 6.0! * Del2 + 3.0! * Del3) / 6.0!
        G3 = (6.0! * Del + 3.0! * Del2 - 3.0! * Del3) / 6.0!
        G4 = (Del3 - Del) / 6.0!
        LRH = MXLRHF(IG1) * G1 + MXLRHF(IG2) * G2
        LRH = LRH + MXLRHF(IG3) * G3 + MXLRHF(IG4) * G4
        ' LV is the reciprocal of the interpolated LRH, a volume per unit mass that VR below turns
        ' into a molar volume by multiplying by MW.
        LV = 1.0! / LRH

        'normal boiling point liquid molar volume
        VR = PC * MW * LV / (R0 * TC)

        ' VR is made dimensionless by the factor PC/(R0*TC); the branch picks one of two
        ' correlations in OM and VR according to whether OM exceeds OMW.
        If OM > OMW Then
            Yfact = CSng(6.68 - 4.15 * OM + 2.8 * OM * OM - 50.0! * VR)
        Else
            Yfact = CSng(5.973 - 2.464 * OM - 45.05 * VR)
        End If

    End Sub

    ''' <summary>
    ''' Blanks slot IRMIX: the name becomes "not in use" and the five status flags become zero,
    ''' while the property records are left untouched.
    ''' </summary>
    Private Sub FmxClearData()
        'CALLED FROM:  CommandExit_Click

        '-----------------------------------------------------------------------
        'THIS SUBROUTINE DESTROYS A GIVEN RECORD IN AUXILIARY FILES.
        '-----------------------------------------------------------------------

        Dim I, D As Short
        Dim FileNumber As Integer
        'auxillary file selection:
        FileNumber = FreeFile()
        ' CP18 uses 40-byte records in blocks of five per mixture, with the name at the second
        ' record; for IRMIX=3, D=10 and the name goes to record 12.
        FileOpen(FileNumber, "CP18.DTR", OpenMode.Random, , , 40)
        D = 5 * (IRMIX - 1)
        MXNAME = "not in use"
        A40 = MXNAME & "".PadLeft(40 - MXNAME.Length)
        FilePut(FileNumber, A40, D + 2)
        FileClose(FileNumber)

        ' The same file number can be reused because the previous file was closed. CP0 holds
        ' 2-byte flags in blocks of six per mixture, of which records 1 to 5 are written.
        FileOpen(FileNumber, "CP0.DTR", OpenMode.Random, , , 2)
        I = 6 * (IRMIX - 1)
        JCT = 0
        JPL = 0
        JPL2 = 0
        JLST = 0
        JST = 0
        FilePut(FileNumber, JCT, I + 1)
        FilePut(FileNumber, JPL, I + 2)
        FilePut(FileNumber, JPL2, I + 3)
        FilePut(FileNumber, JLST, I + 4)
        FilePut(FileNumber, JST, I + 5)
        FileClose(FileNumber)

    End Sub

    ''' <summary>
    ''' For each component K, PropRead loads record IRS(K) into the shared single-component
    ''' variables, which must be copied into row K of the mixture arrays before the next iteration's
    ''' read overwrites them.
    ''' </summary>
    Private Sub FmxCompPropReadDisk()

        'CALLED FROM:  CommandCompute_Click

        '--------------------------------------------------------------------
        'THIS SUBROUTINE READS A MIXTURE OF COMPONENTS FROM THE DISK
        'FILE.
        '--------------------------------------------------------------------

        Dim K, J As Short
        For K = 1 To JMIXMAX
            'read dip file:
            IR = IRS(K)
            Call PropRead()
            MWMIX(K) = MW
            TLOMIX(K) = TLO
            THIMIX(K) = THI
            TCMIX(K) = TC
            PCMIX(K) = PC
            VCMIX(K) = VC
            OMMIX(K) = OM
            ZCMIX(K) = ZC
            JCTMIX(K) = JCT
            JPLMIX(K) = JPL
            JPL2MIX(K) = JPL2
            YFACTMIX(K) = Yfact
            ' Copies the 11 grid values of each property, so the second dimension set to
            ' MaxMixComponents in FmxMixArrayDef must be at least 11.
            For J = 1 To 11
                MLCP(K, J) = LCPS(J)
                MLMU(K, J) = LMUS(J)
                MLRH(K, J) = LRHS(J)
                MLK(K, J) = LKS(J)
                MVK(K, J) = VKS(J)
                MVMU(K, J) = VMUS(J)
                MPVP(K, J) = PVPS(J)
                MCP0(K, J) = CP0S(J)
                MH0(K, J) = H0S(J)
                MS0(K, J) = S0S(J)
            Next J
        Next K

        ' TB and TF are set after the loop, so whatever the last PropRead left in them is
        ' discarded.
        TB = 999.0!
        TF = 999.0!

    End Sub
    ''' <summary>
    ''' On invalid input this sets JMIXERR to a nonzero code and returns without computing; because
    ''' the checks run in sequence, the code reported is that of the last failing check.
    ''' </summary>
    Private Sub FmxControl()
        'CALLED FROM:  CommandCompute_Click and FmxRunSoFar

        '--------------------------------------------------------------------
        'SIMPLE ERROR AND INPUT CHECKS.
        '--------------------------------------------------------------------

        Dim K As Short

        JMIXERR = 0
        If JMIXMAX < 1 Then JMIXERR = 1
        For K = 1 To JMIXMAX
            ' Accepted component numbers are 1 to 1500, excluding 601 to 799.
            If IRS(K) < 1 Or IRS(K) > 1500 Then JMIXERR = 2
            If IRS(K) > 600 And IRS(K) < 800 Then JMIXERR = 2
        Next K
        For K = 1 To JMIXMAX
            If PERMIX(K) < 0.0! Then JMIXERR = 4
        Next K
        If JMIXUNIT < 1 Or JMIXUNIT > 2 Then JMIXERR = 5
        ' With JDBM=1, IRMIX must fall in the disk slot range IC161..IC162; otherwise IRFMX must
        ' index the in-memory library within 1..IRFMXMAX.
        If JDBM = 1 Then
            If IRMIX < IC161 Or IRMIX > IC162 Then JMIXERR = 6
        Else
            If IRFMX < 1 Or IRFMX > IRFMXMAX Then JMIXERR = 6
        End If
        If JMIXERR > 0 Then
            Exit Sub
        End If

        'mixture input from the commands
        Sum = 0.0!
        For K = 1 To JMIXMAX
            Sum = Sum + PERMIX(K)
        Next K
        ' A zero total, as when every fraction is zero, would make the division below divide by
        ' zero, so it is reported as error 4.
        If Sum = 0.0! Then
            JMIXERR = 4
            Exit Sub
        End If
        ' Scales the fractions to sum to 1, e.g. 2 and 6 become 0.25 and 0.75, then stores them in
        ' row JMIXUNIT of PER, which the checks above restrict to 1 or 2.
        For K = 1 To JMIXMAX
            PERMIX(K) = PERMIX(K) / Sum
        Next K
        For K = 1 To JMIXMAX
            PER(JMIXUNIT, K) = PERMIX(K)
        Next K

        'mixture calculations:
        MXNAME = "temporary mixture"
        Call FmxCalc()

    End Sub
    ''' <summary>
    ''' ReDim without Preserve discards existing contents, so this must run before IRS, PER and
    ''' PERMIX are filled; the arrays are 0-based while the code uses indices 1 to JMIXMAX.
    ''' </summary>
    Private Sub FmxMixArrayDef()
        'CALLED FROM:  FmxRunSoFar

        '-------------------------------------------------------------------
        'MIXTURE DIMENSIONING FOR JMIXMAX COMPONENTS
        '-------------------------------------------------------------------

        ReDim IRS(JMIXMAX), PER(2, JMIXMAX), PERMIX(JMIXMAX)
        ReDim MWMIX(JMIXMAX), TLOMIX(JMIXMAX)
        ReDim THIMIX(JMIXMAX), TCMIX(JMIXMAX), PCMIX(JMIXMAX)
        ReDim VCMIX(JMIXMAX), OMMIX(JMIXMAX), ZCMIX(JMIXMAX)
        ReDim JCTMIX(JMIXMAX), JPLMIX(JMIXMAX), JPL2MIX(JMIXMAX)
        ReDim YFACTMIX(JMIXMAX)
        ReDim MLCP(JMIXMAX, MaxMixComponents), MLMU(JMIXMAX, MaxMixComponents)
        ReDim MLTH(JMIXMAX, MaxMixComponents), MLK(JMIXMAX, MaxMixComponents)
        ReDim MPVP(JMIXMAX, MaxMixComponents), MCP0(JMIXMAX, MaxMixComponents)
        ReDim MH0(JMIXMAX, MaxMixComponents), MS0(JMIXMAX, MaxMixComponents)
        ReDim MLRH(JMIXMAX, MaxMixComponents)
        ReDim THMIX(JMIXMAX), MVK(JMIXMAX, MaxMixComponents), MVMU(JMIXMAX, MaxMixComponents)
    End Sub
    ''' <summary>
    ''' Normalizes the row of PER selected by JMIXUNIT and derives the other row from it through
    ''' each component's molecular weight, leaving both rows summing to 1 and both PERTOT entries at
    ''' 1.
    ''' </summary>
    Private Sub FmxPerTotalize()
        'CALLED FROM:  FmxCalc, CommandCompute_Click

        '----------------------------------------------------------------------
        'mole and weight fraction totalization
        '----------------------------------------------------------------------

        Dim K As Short
        Select Case JMIXUNIT

            Case 1
                PERTOT(1) = 0.0!
                For K = 1 To JMIXMAX
                    PERTOT(1) = PERTOT(1) + PER(1, K)
                Next K
                ' An all-zero row makes the routine return early, leaving the other row and its
                ' total unchanged.
                If PERTOT(1) = 0.0! Then Exit Sub
                For K = 1 To JMIXMAX
                    PER(1, K) = PER(1, K) / PERTOT(1)
                Next K
                PERTOT(1) = 1.0!

                ' Dividing row 1 by molecular weight and renormalizing gives row 2; for 0.5 and
                ' 0.5 with MW 10 and 40, this yields 0.05 and 0.0125, total 0.0625, hence 0.8 and
                ' 0.2. A component with zero MW keeps its previous row-2 value.
                For K = 1 To JMIXMAX
                    If MWMIX(K) <> 0.0! Then PER(2, K) = PER(1, K) / MWMIX(K)
                Next K
                PERTOT(2) = 0.0!
                For K = 1 To JMIXMAX
                    PERTOT(2) = PERTOT(2) + PER(2, K)
                Next K
                For K = 1 To JMIXMAX
                    PER(2, K) = PER(2, K) / PERTOT(2)
                Next K
                PERTOT(2) = 1.0!

            Case 2
                PERTOT(2) = 0.0!
                For K = 1 To JMIXMAX
                    PERTOT(2) = PERTOT(2) + PER(2, K)
                Next K
                If PERTOT(2) = 0.0! Then Exit Sub
                For K = 1 To JMIXMAX
                    PER(2, K) = PER(2, K) / PERTOT(2)
                Next K
                PERTOT(2) = 1.0!
                ' The reverse conversion multiplies by molecular weight, so 0.8 and 0.2 with MW 10
                ' and 40 give 8 and 8, which normalize back to 0.5 and 0.5.
                For K = 1 To JMIXMAX
                    PER(1, K) = PER(2, K) * MWMIX(K)
                Next K
                PERTOT(1) = 0.0!
                For K = 1 To JMIXMAX
                    PERTOT(1) = PERTOT(1) + PER(1, K)
                Next K
                For K = 1 To JMIXMAX
                    PER(1, K) = PER(1, K) / PERTOT(1)
                Next K
                PERTOT(1) = 1.0!

        End Select

    End Sub

    ''' <summary>
    ''' Writes the mixture held in the shared variables to slot IRMIX across the data files, each
    ''' file keeping a fixed-size block of records per slot.
    ''' </summary>
    Private Sub FmxPropFileSave()
        'COMMANDS:  DIXPERFMX, FMXSAVEFAST, FMXSAVE, FMXREP

        '--------------------------------------------------------------------
        'THIS SUBROUTINE WRITES THE PROPERTY FILE ONTO DISK BY RECORDS.
        '--------------------------------------------------------------------

        Dim FileNumber As Integer
        Dim I, J, K As Short
        FileNumber = FreeFile()

        ' These fixed values replace whatever the last read left in the shared variables; JST=1 is
        ' the status under which FmxPropRead goes on to load constants.
        TF = 999.0!
        DPM = 999.0!
        JST = 1
        DelH = 999.0!
        DelG = 999.0!
        JCT = 16

        'auxillary file selection:
        FileOpen(FileNumber, "CP0.DTR", OpenMode.Random, , , 2)
        K = 6 * (IRMIX - 1)
        FilePut(FileNumber, JCT, K + 1)
        FilePut(FileNumber, JPL, K + 2)
        FilePut(FileNumber, JPL2, K + 3)
        FilePut(FileNumber, JLST, K + 4)
        FilePut(FileNumber, JST, K + 5)
        FileClose(FileNumber)

        FileOpen(FileNumber, "CP1.DTR", OpenMode.Random, , , 4)
        ' Blocks are 13 records long, but records 11 and 13 of the block are not written here and
        ' keep their previous contents.
        K = 13 * (IRMIX - 1)
        FilePut(FileNumber, MW, K + 1)
        FilePut(FileNumber, TLO, K + 2)
        FilePut(FileNumber, THI, K + 3)
        FilePut(FileNumber, TF, K + 4)
        FilePut(FileNumber, TB, K + 5)
        FilePut(FileNumber, TC, K + 6)
        FilePut(FileNumber, PC, K + 7)
        FilePut(FileNumber, VC, K + 8)
        FilePut(FileNumber, OM, K + 9)
        FilePut(FileNumber, DPM, K + 10)
        FilePut(FileNumber, Yfact, K + 12)
        FileClose(FileNumber)

        FileOpen(FileNumber, "CP2.DTR", OpenMode.Random, , , 4)
        K = 11 * (IRMIX - 1)
        ' Each of the files CP2 through CP8C holds the 11 grid values of one property as 4-byte
        ' records, 11 per slot.
        For J = 1 To 11
            A = MXLRHF(J)
            FilePut(FileNumber, A, K + J)
        Next J
        FileClose(FileNumber)

        FileOpen(FileNumber, "CP3.DTR", OpenMode.Random, , , 4)
        K = 11 * (IRMIX - 1)
        For J = 1 To 11
            A = MXLCPF(J)
            FilePut(FileNumber, A, K + J)
        Next J
        FileClose(FileNumber)

        FileOpen(FileNumber, "CP4.DTR", OpenMode.Random, , , 4)
        K = 11 * (IRMIX - 1)
        For J = 1 To 11
            A = MXLKF(J)
            FilePut(FileNumber, A, K + J)
        Next J
        FileClose(FileNumber)

        FileOpen(FileNumber, "CP5.DTR", OpenMode.Random, , , 4)
        K = 11 * (IRMIX - 1)
        For J = 1 To 11
            A = MXLMUF(J)
            FilePut(FileNumber, A, K + J)
        Next J
        FileClose(FileNumber)

        FileOpen(FileNumber, "CP6.DTR", OpenMode.Random, , , 4)
        K = 11 * (IRMIX - 1)
        For J = 1 To 11
            A = MXSGF(J)
            FilePut(FileNumber, A, K + J)
        Next J
        FileClose(FileNumber)

        FileOpen(FileNumber, "CP7.DTR", OpenMode.Random, , , 4)
        K = 11 * (IRMIX - 1)
        For J = 1 To 11
            A = MXPVPF(J)
            FilePut(FileNumber, A, K + J)
        Next J
        FileClose(FileNumber)

        FileOpen(FileNumber, "CP30.DTR", OpenMode.Random, , , 4)
        K = 11 * (IRMIX - 1)
        For J = 1 To 11
            A = MXVMUF(J)
            FilePut(FileNumber, A, K + J)
        Next J
        FileClose(FileNumber)

        FileOpen(FileNumber, "CP31.DTR", OpenMode.Random, , , 4)
        K = 11 * (IRMIX - 1)
        For J = 1 To 11
            A = MXVKF(J)
            FilePut(FileNumber, A, K + J)
        Next J
        FileClose(FileNumber)

        FileOpen(FileNumber, "CP8A.DTR", OpenMode.Random, , , 4)
        K = 11 * (IRMIX - 1)
        For J = 1 To 11
            A = MXCP0F(J)
            FilePut(FileNumber, A, K + J)
        Next J
        FileClose(FileNumber)

        FileOpen(FileNumber, "CP8B.DTR", OpenMode.Random, , , 4)
        K = 11 * (IRMIX - 1)
        For J = 1 To 11
            A = MXH0F(J)
            FilePut(FileNumber, A, K + J)
        Next J
        FileClose(FileNumber)

        FileOpen(FileNumber, "CP8C.DTR", OpenMode.Random, , , 4)
        K = 11 * (IRMIX - 1)
        For J = 1 To 11
            A = MXS0F(J)
            FilePut(FileNumber, A, K + J)
        Next J
        FileClose(FileNumber)

        FileOpen(FileNumber, "CP18.DTR", OpenMode.Random, , , 40)
        I = 5 * (IRMIX - 1)
        ' MXNAME is right-padded with spaces to exactly 40 characters; a name longer than 40 gives
        ' PadLeft a negative width, which throws.
        A40 = MXNAME & "".PadLeft(40 - MXNAME.Length)
        FilePut(FileNumber, A40, I + 2)
        FileClose(FileNumber)

        FileOpen(FileNumber, "CP21.DTR", OpenMode.Random, , , 4)
        ' CP21 and CP23 are indexed from IC161, the first slot of the range checked in FmxControl,
        ' so they hold records only for slots in that range; each CP21 block is 20 records, of
        ' which 12 are written.
        K = 20 * (IRMIX - IC161)
        FilePut(FileNumber, TC, K + 1)
        FilePut(FileNumber, PC, K + 2)
        FilePut(FileNumber, VC, K + 3)
        FilePut(FileNumber, ZC, K + 4)
        FilePut(FileNumber, TCVMU, K + 5)
        FilePut(FileNumber, PCVMU, K + 6)
        FilePut(FileNumber, VCVMU, K + 7)
        FilePut(FileNumber, ZCVMU, K + 8)
        FilePut(FileNumber, TCVK, K + 9)
        FilePut(FileNumber, PCVK, K + 10)
        FilePut(FileNumber, VCVK, K + 11)
        FilePut(FileNumber, ZCVK, K + 12)
        FileClose(FileNumber)

        'record mixture properties
        '21-23 24-26 27-29.......to save as needed could go up to 11 mixed
        'with each mixture occupying 3 records and fmxdskmax still = 8
        'here pairs refer to index values which are to become integer values
        FileOpen(FileNumber, "CP23.DTR", OpenMode.Random, , , 4)
        ' Each component takes three records (its number and its two fractions), so 3*JMIXMAX must
        ' not exceed JMIXDSKMAX or the block runs into the next slot's.
        K = (IRMIX - IC161) * JMIXDSKMAX
        For J = 1 To JMIXMAX
            I = 3 * (J - 1)
            ' The component number is stored as a Single with 0.01 added, keeping the stored value
            ' just above the integer so that truncation returns IRS(J).
            Dum = IRS(J) + 0.01
            FilePut(FileNumber, Dum, K + I + 1)
            FilePutObject(FileNumber, PER(1, J), K + I + 2)
            FilePutObject(FileNumber, PER(2, J), K + I + 3)
        Next J
        FileClose(FileNumber)

    End Sub
    ''' <summary>
    ''' Loads library entry IRFMX from in-memory tables into the shared single-component variables
    ''' and derives the acentric factor, size parameter, critical compressibility and range limits;
    ''' if JST is not 1, it stops after the name and flags, leaving the other variables as they
    ''' were.
    ''' </summary>
    Private Sub FmxPropRead()
        'CALLED FROM:  FmxCalc, CommandCompute_Click
        '-------------------------------------------------------------------
        'THIS SUBROUTINE READS A MIXTURE LIBRARY COMPONENT FROM HARD MEMORY.
        '-------------------------------------------------------------------

        Dim J As Short

        MXNAME = FMXNAME(IRFMX)

        ICAT = CShort(JFMXIND(IRFMX, 1))
        JPL = CShort(JFMXIND(IRFMX, 2))
        JPL2 = CShort(JFMXIND(IRFMX, 3))
        JLST = CShort(JFMXIND(IRFMX, 4))
        JST = CShort(JFMXIND(IRFMX, 5))
        If JST <> 1 Then Exit Sub

        MW = FMXCON(IRFMX, 1)
        TLO = FMXCON(IRFMX, 2)
        THI = FMXCON(IRFMX, 3)
        TF = FMXCON(IRFMX, 4)
        TB = FMXCON(IRFMX, 5)
        TC = FMXCON(IRFMX, 6)
        PC = FMXCON(IRFMX, 7)
        VC = FMXCON(IRFMX, 8)
        DPM = FMXCON(IRFMX, 10)
        ' Values under 0.01 are treated as zero.
        If DPM < 0.01 Then DPM = 0.0!

        For J = 1 To 11
            LRHS(J) = FMXLRH(IRFMX, J)
        Next J
        For J = 1 To 11
            LCPS(J) = FMXLCP(IRFMX, J)
        Next J
        For J = 1 To 11
            LMUS(J) = FMXLMU(IRFMX, J)
        Next J
        For J = 1 To 11
            LKS(J) = FMXLK(IRFMX, J)
        Next J
        For J = 1 To 11
            VMUS(J) = FMXVMU(IRFMX, J)
        Next J
        For J = 1 To 11
            VKS(J) = FMXVK(IRFMX, J)
        Next J
        For J = 1 To 11
            PVPS(J) = FMXPVP(IRFMX, J)
        Next J
        For J = 1 To 11
            CP0S(J) = FMXCP0(IRFMX, J)
        Next J
        For J = 1 To 11
            H0S(J) = FMXH0(IRFMX, J)
        Next J
        For J = 1 To 11
            S0S(J) = FMXS0(IRFMX, J)
        Next J

        R0 = 8314.39!
        ' R is the gas constant per unit mass, used by routines that work in mass units.
        R = R0 / MW

        'calculate the acentric factor and related information
        DTREF = (THI - TLO) / 10.0!
        T = 0.7 * TC
        Call PSatCalc()
        ' The acentric factor comes from the reduced saturation pressure at 0.7 TC as
        ' -log10(PSat/PC)-1, with 0.434294 converting the natural log to base 10; PSatCalc must
        ' run first with T already set.
        OM = (-0.434294 * Math.Log(PSat / PC)) - 1
        ' T is reset to 0.8 TC because the liquid grid and density routines that follow work at
        ' the current T.
        T = 0.8 * TC
        Call TLiqGrid()


        'calculate the macromolecule size parameter
        Call LRHCalc()
        LV = 1.0! / LRH

        'normal boiling point liquid molar volume
        VR = PC * LV * MW / (R0 * TC)
        If System.Math.Abs(OM) > 0.344 Then
            Yfact = CSng(6.68 - 4.15 * OM + 2.8 * OM * OM - 50.0! * VR)
        Else
            Yfact = CSng(5.973 - 2.464 * OM - 45.05 * VR)
        End If

        ' With JPL2=0, two weights split OM/OMR and sum to 1; otherwise a third weight equal to
        ' Yfact is added, and the three still sum to 1.
        Select Case JPL2
            Case 0
                ES2 = OM / OMR
                ES1 = 1.0! - ES2
                ES3 = 0.0!
            Case Else
                ES3 = Yfact
                ES2 = (OM / OMR) - (Yfact * OMW / OMR)
                ES1 = 1.0! - ES2 - ES3
        End Select

        ' ZC is the critical compressibility PC*VC/(R*TC), written with molar quantities through
        ' MW.
        ZC = PC * VC * MW / (R0 * TC)
        TCVMU = FMXCRIT(IRFMX, 5)
        PCVMU = FMXCRIT(IRFMX, 6)
        VCVMU = FMXCRIT(IRFMX, 7)
        ZCVMU = FMXCRIT(IRFMX, 8)
        TCVK = FMXCRIT(IRFMX, 9)
        PCVK = FMXCRIT(IRFMX, 10)
        VCVK = FMXCRIT(IRFMX, 11)
        ZCVK = FMXCRIT(IRFMX, 12)
        TVMAX = 1300.0!
        TLMAX = THI
        If TVMAX < TLMAX Then TVMAX = TLMAX
        PMAX = 20.0! * PC
        TMIN = TLO
        T = TLO
        PMIN = 100.0!
        ' In a single-line If, the statement after the colon belongs to the Then clause, so PMIN
        ' takes PSat at TLO only when TLO is below TC and otherwise stays 100; the next line caps
        ' it at 100 either way.
        If T < TC Then Call PSatCalc() : PMIN = PSat
        If PMIN > 100.0! Then PMIN = 100.0!

        ' ZEROPOINT runs last, once all the constants, limits and critical values above are in
        ' place.
        Call ZEROPOINT()

    End Sub

End Module
