Partial Module Chempak

    ''' <summary>
    ''' Loads every stored property of species IR into the module fields. One file number N serves
    ''' every file, so each file must be closed before the next is opened.
    ''' </summary>
    Private Sub PropRead()

        Dim J As Int16, N As Integer, L0 As Int16
        N = FreeFile()
        '
        'open CP0.DTR and read an element of ICAT,JCT,JPL,JPL2,JLST,JST
        '
        FileOpen(N, "CP0.DTR", OpenMode.Random, , , 2)
        ' CP0.DTR holds six 2-byte records per species and record numbers start at 1. For IR = 3,
        ' L0 = 12 and ICAT is record 13.
        L0 = 6 * (IR - 1)
        FileGet(N, ICAT, L0 + 1)
        JCT = ICAT
        FileGet(N, JPL, L0 + 2)
        FileGet(N, JPL2, L0 + 3)
        FileGet(N, JLST, L0 + 4)
        FileGet(N, JST, L0 + 5)
        FileClose(N)

        '
        'open CP1.DTR and read an element of MW,TLO,THI,TF,TB,TC,PC
        'VC,DPM
        '
        If Not (JST = 1) Then Exit Sub
        ' Records here are 4 bytes, one Single each, thirteen per species. Record 9 is skipped.
        FileOpen(N, "CP1.DTR", OpenMode.Random, , , 4)

        ' L0 is Int16, so an offset above 32767 raises an overflow error. For this file that
        ' limits IR to 2521.
        L0 = 13 * (IR - 1)
        FileGet(N, A, L0 + 1)
        MW = A
        FileGet(N, A, L0 + 2)
        TLO = A
        FileGet(N, A, L0 + 3)
        THI = A
        FileGet(N, A, L0 + 4)
        TF = A
        FileGet(N, A, L0 + 5)
        TB = A
        FileGet(N, A, L0 + 6)
        TC = A
        FileGet(N, A, L0 + 7)
        PC = A
        FileGet(N, A, L0 + 8)
        VC = A
        FileGet(N, A, L0 + 10)
        DPM = A
        ' A dipole moment below 0.01 is treated as zero.
        If DPM < 0.01 Then DPM = 0
        FileClose(N)

        '
        'open CP2.DTR and read 11 elements of the array LRHS
        '
        FileOpen(N, "CP2.DTR", OpenMode.Random, , , 4)
        ' Each table file holds 11 Singles per species. For IR = 2 the values are records 12 to
        ' 22.
        L0 = 11 * (IR - 1)

        For J = 1 To 11
            FileGet(N, A, L0 + J)
            LRHS(J) = A
        Next J

        FileClose(N)

        '
        'open CP3.DTR and read 11 elements of the array LCPS
        '
        FileOpen(N, "CP3.DTR", OpenMode.Random, , , 4)
        L0 = 11 * (IR - 1)

        For J = 1 To 11
            FileGet(N, A, L0 + J)
            LCPS(J) = A
        Next J

        FileClose(N)

        '
        'open CP5.DTR and read 11 elements of the array LMUS
        '
        FileOpen(N, "CP5.DTR", OpenMode.Random, , , 4)
        L0 = 11 * (IR - 1)

        For J = 1 To 11
            FileGet(N, A, L0 + J)
            LMUS(J) = A
        Next J

        FileClose(N)

        '
        'open CP4.DTR and read 11 elements of the array LKS
        '
        FileOpen(N, "CP4.DTR", OpenMode.Random, , , 4)
        L0 = 11 * (IR - 1)

        For J = 1 To 11
            FileGet(N, A, L0 + J)
            LKS(J) = A
        Next J

        FileClose(N)

        '
        'open CP7.DTR and read 11 elements of the array PVPS
        '
        FileOpen(N, "CP7.DTR", OpenMode.Random, , , 4)
        L0 = 11 * (IR - 1)

        For J = 1 To 11
            FileGet(N, A, L0 + J)
            PVPS(J) = A
        Next J

        FileClose(N)

        '
        'open CP30.DTR and read 11 elements of the array VMUS
        '
        FileOpen(N, "CP30.DTR", OpenMode.Random, , , 4)
        L0 = 11 * (IR - 1)

        For J = 1 To 11
            FileGet(N, A, L0 + J)
            VMUS(J) = A
        Next J

        FileClose(N)

        '
        'open CP31.DTR and read 11 elements of the array VKS
        '
        FileOpen(N, "CP31.DTR", OpenMode.Random, , , 4)
        L0 = 11 * (IR - 1)

        For J = 1 To 11
            FileGet(N, A, L0 + J)
            VKS(J) = A
        Next J

        FileClose(N)

        '
        'open CP8A.DTR and read 11 elements of the array CP0S
        '
        FileOpen(N, "CP8A.DTR", OpenMode.Random, , , 4)
        L0 = 11 * (IR - 1)

        For J = 1 To 11
            FileGet(N, A, L0 + J)
            CP0S(J) = A
        Next J

        FileClose(N)

        '
        'open CP8B.DTR and read 11 elements of the array H0S
        '
        FileOpen(N, "CP8B.DTR", OpenMode.Random, , , 4)
        L0 = 11 * (IR - 1)

        For J = 1 To 11
            FileGet(N, A, L0 + J)
            H0S(J) = A
        Next J

        FileClose(N)

        '
        'open CP8C.DTR and read 11 elements of the array S0S
        '
        FileOpen(N, "CP8C.DTR", OpenMode.Random, , , 4)
        L0 = 11 * (IR - 1)

        For J = 1 To 11
            FileGet(N, A, L0 + J)
            S0S(J) = A
        Next J

        FileClose(N)

        '
        'open zero.dtr and read TZERO,PZERO,H0ZERO,S0ZERO,DHZERO,
        'and DSZERO
        '
        If ICAT <= 13 Then
            FileOpen(N, "ZERO.DTR", OpenMode.Random, , , 4)
            L0 = (6 * (IR - 1))

            FileGet(N, TZERO, L0 + 1)
            FileGet(N, PZERO, L0 + 2)
            FileGet(N, H0ZERO, L0 + 3)
            FileGet(N, S0ZERO, L0 + 4)
            FileGet(N, DHZERO, L0 + 5)
            FileGet(N, DSZERO, L0 + 6)
            FileClose(N)
        End If

        ' R0 is per kmol, so R is per unit mass. For MW = 28, R is about 296.9.
        R0 = 8314.39F
        R = R0 / MW
        ' The 11 table values span TLO to THI in 10 steps. For TLO = 200 and THI = 700, DTREF is
        ' 50.
        DTREF = (THI - TLO) / 10
        '
        'determine saturation pressure at 0.7tc
        'and compute the acentric factor om
        '
        T = 0.7 * TC
        ' PSatCalc works on the module-level T, so T must be set first.
        PSatCalc()

        ' The factor 0.434294 turns the natural log into a base-10 log. PSat is PC times exp(LPS),
        ' so the units of PC cancel out. A ratio of 0.1 gives OM = 0.
        OM = -0.434294 * Math.Log(PSat / PC) - 1
        '
        'determine the specific volume at 0.8tc
        '
        T = 0.8 * TC
        TLiqGrid()
        LRHCalc()
        ' If LRH is zero, Single division gives infinity and no error is raised.
        LV = 1.0F / LRH
        ' This has the same form as ZC, but uses the liquid volume at 0.8 TC.
        VR = PC * LV * MW / (R0 * TC)

        If Math.Abs(OM) > 0.344 Then
            'use eqn 3-8.9
            Yfact = 6.68 - 4.15 * OM + 2.8 * OM * OM - 50 * VR
        Else
            'compute yfact using eqn 3-8.8
            Yfact = 5.973 - 2.464 * OM - 45.05 * VR
        End If
        '
        'compute each of the three parameters
        '
        Select Case JPL2
            ' In both branches ES1 + ES2 + ES3 = 1.
            Case 0
                '
                'first for normal fluid
                '
                ES2 = OM / OMR
                ES1 = 1.0F - ES2
                ES3 = 0
            Case Else
                '
                'now, make calculations for modified omega method
                '
                ES3 = Yfact
                ES2 = OM / OMR - Yfact * OMW / OMR
                ES1 = 1.0F - ES2 - ES3
        End Select
        '
        'now, find zc and initialize all critical values
        '
        ZC = PC * VC * MW / (R0 * TC)

        ' These pure-species values stay in place except for category 16, where CP21.DTR replaces
        ' them further down.
        TCVMU = TC ' set mixing rule crit values = pure specie values
        PCVMU = PC
        VCVMU = VC
        ZCVMU = ZC

        TCVK = TC  ' set mixing rule crit values = pure specie values
        PCVK = PC
        VCVK = VC
        ZCVK = ZC

        ' ZEROPOINT runs before the limits below are set.
        If ICAT >= 16 Then
            ZEROPOINT()
        End If

        '  always merge base and subcritical range for all values except
        '  solids and after calling zeropoint

        If ICAT < 14 Or ICAT = 17 Then

            TVMAX = 1300
            TLMAX = TC
            ' TVMAX is at least TC.
            If TLMAX > TVMAX Then TVMAX = TLMAX
            PMAX = 20 * PC
            TMIN = TLO
            T = TLO
            PMIN = 100
            If T < TC Then
                PSatCalc()
                PMIN = PSat
            End If
            ' When TLO is at or above TC, PMIN stays at 100. Otherwise it is the saturation
            ' pressure at TLO, capped at 100.
            If PMIN > 100 Then PMIN = 100
        End If

        ' Categories 14 and 15 set only the temperature range. The pressure limits keep their
        ' earlier values.
        If ICAT = 14 Or ICAT = 15 Then
            TMAX = THI
            TMIN = TLO
        End If

        If ICAT = 16 Then

            TVMAX = 1300

            ' Unlike the branch above, the liquid limit here is THI rather than TC.
            TLMAX = THI
            If TVMAX < TLMAX Then TVMAX = TLMAX
            PMAX = 20 * PC
            TMIN = TLO
            T = TLO
            PMIN = 100
            If T < TC Then
                PSatCalc()
                PMIN = PSat
            End If
            If PMIN > 100 Then PMIN = 100
        End If
        '
        'set crit values for mixtures from CP21.DTR
        '
        If ICAT = 16 Then
            FileOpen(N, "CP21.DTR", OpenMode.Random, , , 4)

            ' CP21.DTR holds 20 records per mixture, numbered from IC16 + 1. For IR = IC16 + 1, L0
            ' = 0 and TCVMU is record 5.
            L0 = ((IR - IC16 - 1) * 20)
            FileGet(N, TCVMU, L0 + 5)
            FileGet(N, PCVMU, L0 + 6)
            FileGet(N, VCVMU, L0 + 7)
            FileGet(N, ZCVMU, L0 + 8)

            FileGet(N, TCVK, L0 + 9)
            FileGet(N, PCVK, L0 + 10)
            FileGet(N, VCVK, L0 + 11)
            FileGet(N, ZCVK, L0 + 12)
            FileClose(N)
        End If
    End Sub
    ''' <summary>
    ''' Reloads only the temperature range, TC and the liquid tables for species IR. Unlike PropRead
    ''' it does not check JST.
    ''' </summary>
    Private Sub PropRead2()
        Dim J As Int16, N As Integer, L0 As Int16
        N = FreeFile()
        '
        'open CP0.DTR and read elements of JLST,JST
        '
        FileOpen(N, "CP0.DTR", OpenMode.Random, , , 2)
        '
        L0 = 6 * (IR - 1)
        FileGet(N, JLST, L0 + 4)
        FileGet(N, JST, L0 + 5)
        FileClose(N)
        '
        'open CP1.DTR and read elements of TLO,THI,TC
        '
        FileOpen(N, "CP1.DTR", OpenMode.Random, , , 4)
        L0 = 13 * (IR - 1)
        FileGet(N, A, L0 + 2)
        TLO = A
        FileGet(N, A, L0 + 3)
        THI = A
        FileGet(N, A, L0 + 6)
        TC = A
        FileClose(N)
        '
        'open CP2.DTR and read J=1,11 elements of the array LRHS
        '
        FileOpen(N, "CP2.DTR", OpenMode.Random, , , 4)
        L0 = 11 * (IR - 1)
        For J = 1 To 11
            FileGet(N, A, L0 + J)
            LRHS(J) = A
        Next J
        FileClose(N)
        '
        'open CP3.DTR and read J=1,11 elements of the array LCPS
        '
        FileOpen(N, "CP3.DTR", OpenMode.Random, , , 4)
        L0 = 11 * (IR - 1)
        For J = 1 To 11
            FileGet(N, A, L0 + J)
            LCPS(J) = A
        Next J
        FileClose(N)
        '
        'open CP5.DTR and read J=1,11 elements of the array LMUS
        '
        FileOpen(N, "CP5.DTR", OpenMode.Random, , , 4)
        L0 = 11 * (IR - 1)
        For J = 1 To 11
            FileGet(N, A, L0 + J)
            LMUS(J) = A
        Next J
        FileClose(N)
        '
        'open CP4.DTR and read J=1,11 elements of the array LKS
        '
        FileOpen(N, "CP4.DTR", OpenMode.Random, , , 4)
        L0 = 11 * (IR - 1)
        For J = 1 To 11
            FileGet(N, A, L0 + J)
            LKS(J) = A
        Next J
        FileClose(N)
        '
        'open CP9.DTR and read J=1,11 elements of the array LHS
        '
        FileOpen(N, "CP9.DTR", OpenMode.Random, , , 4)
        L0 = 11 * (IR - 1)
        For J = 1 To 11
            FileGet(N, A, L0 + J)
            LHS(J) = A
        Next J
        ' The first table value is forced to zero whatever the file holds.
        LHS(1) = 0
        FileClose(N)
        '
        'open CP10.DTR and read J=1,11 elements of the array LSS
        '
        FileOpen(N, "CP10.DTR", OpenMode.Random, , , 4)
        L0 = 11 * (IR - 1)
        For J = 1 To 11
            FileGet(N, A, L0 + J)
            LSS(J) = A
        Next J
        LSS(1) = 0
        FileClose(N)

        R0 = 8314.39F
        DTREF = (THI - TLO) / 10
        TMAX = THI
        TMIN = TLO
        TLMAX = THI
    End Sub
    '=====================================================================

    Private Sub PSatCalc()
        ' Uses the indices IG1 to IG4 and weights G1 to G4 left by TLiqGrid for the current T.
        TLiqGrid()
        LPS = PVPS(IG1) * G1 + PVPS(IG2) * G2 + PVPS(IG3) * G3 + PVPS(IG4) * G4
        ' PSat comes out in the same units as PC.
        PSat = PC * Math.Exp(LPS)

    End Sub

    Private Sub Revisions()
        'REVISION LOG
        'entries in reverse sequence
        '
        'rev 2.1   3/26/01 (param rev to 1.5)
        'corrected psatcalc to account for pc<1!
        'this restores pc as divisor but, also returns psat in bar units
        'instead of pascals!
        '
        'rev 2    2/5/97
        'saved with version 4.0 compiler
        '
        'rev 1.0
        'original version (saved with version 3.0 compiler)

    End Sub
End Module
