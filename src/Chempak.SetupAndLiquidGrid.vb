' Loads the fixed property-model data and offers a cubic interpolation helper for a temperature
' grid. SETUP first sets module-wide constants. It then reads scalar and vector coefficients in a
' fixed order from the text file CPUC.DTR and derives a few more from them. Last, it fills 24
' two-dimensional tables from binary random-access files, each holding JNT by JNP records.
' TLiqGrid reads the shared T, TLO and DTREF and turns them into four grid node indices (IG1 to
' IG4) and four weights (G1 to G4), also module-level, for other routines to combine with
' tabulated values.
Partial Module Chempak
    Public Sub SETUP()
        Dim i As Short
        Dim J As Short

        ' One free file number is reused for every file opened in SETUP, so each file must be
        ' closed before the next FileOpen on I2.
        Dim I2 As Integer = FreeFile()


        PI = 3.1415927
        G = 9.80665
        Num = 800.0
        JNUM = 665
        IC16 = 1000
        ' With IC16 at 1000, IC161 becomes 1001 and IC162 becomes 1500.
        IC161 = IC16 + 1
        IC162 = IC16 + 500
        JSAT2 = 1
        JSAT = 1
        JPH = 1

        MaxMixComponents = 100

        'Arrays Dimensioning--------------------------------------------------------------
        JNP = 35
        JNT = 50
        '--------------------------------------------------------------------------------

        OMR = 0.3978 : OMW = 0.344

        'model constants begin 
        FileOpen(I2, "CPUC.DTR", OpenMode.Input, , OpenShare.Shared)
        Input(I2, XZ)
        Input(I2, B1(1))
        Input(I2, B1(2))
        Input(I2, B2(1))
        Input(I2, B2(2))
        Input(I2, B3(1))
        Input(I2, B3(2))
        Input(I2, B4(1))
        Input(I2, B4(2))
        Input(I2, C1S(1))
        Input(I2, C1S(2))
        Input(I2, C2S(1))
        Input(I2, C2S(2))
        Input(I2, C3S(1))
        Input(I2, C3S(2))
        Input(I2, C4S(1))
        Input(I2, C4S(2))
        Input(I2, D1S(1))
        Input(I2, D1S(2))
        Input(I2, D2S(1))
        Input(I2, D2S(2))
        Input(I2, BETA(1))
        Input(I2, BETA(2))
        Input(I2, GAMMA(1))
        Input(I2, GAMMA(2))
        Input(I2, XZ)

        Input(I2, RRW)
        Input(I2, EW)
        Input(I2, PCW)
        Input(I2, RCW)
        Input(I2, TDW)
        Input(I2, RDW)
        Input(I2, TQW)
        Input(I2, XZ)

        For i = 1 To 8
            Input(I2, CW(i))
        Next
        Input(I2, XZ)

        ' AW is filled row by row: 10 rows of 7 values, with the second index changing fastest.
        For i = 1 To 10
            For J = 1 To 7
                Input(I2, AW(i, J))
            Next
        Next
        Input(I2, XZ)

        For i = 1 To 8
            Input(I2, FFW(i))
        Next


        Input(I2, XZ)
        For i = 1 To 50
            Input(I2, TTAB(i))
        Next


        Input(I2, XZ)
        For i = 1 To 35
            Input(I2, PTAB(i))
        Next


        Input(I2, XZ)
        For i = 1 To 22
            Input(I2, TRSAT(i))
        Next

        ' There are three blocks, each led by a skipped field, of 22 interleaved pairs. Within a
        ' pair the VLSATS value comes first, then the ZVSATS value, both at the same position as
        ' the 22 TRSAT entries read above.
        For J = 1 To 3
            Input(I2, XZ)
            For i = 1 To 22
                Input(I2, VLSATS(J, i))
                Input(I2, ZVSATS(J, i))
            Next i
        Next

        Input(I2, XZ)
        Input(I2, LKA0)
        Input(I2, LKA1)
        Input(I2, LKA2)
        Input(I2, LKA3)
        Input(I2, LKB0)
        Input(I2, LKB1)
        Input(I2, LKB2)
        Input(I2, LKB3)

        Input(I2, XZ)
        For i = 1 To 5
            Input(I2, LMAS(i))
        Next
        For i = 1 To 5
            Input(I2, LMBS(i))
        Next
        For i = 1 To 8
            Input(I2, LMCS(i))
        Next


        Input(I2, XZ)
        For i = 1 To 4
            Input(I2, LRBS(i))
        Next
        For i = 1 To 3
            Input(I2, LRB5S(i))
        Next
        For i = 1 To 2
            Input(I2, LRCS(i))
        Next


        Input(I2, XZ)
        For i = 1 To 4
            Input(I2, EHTHS(i))
        Next
        For i = 1 To 4
            Input(I2, EHPHS(i))
        Next
        For i = 1 To 9
            Input(I2, EHC(i))
        Next
        For i = 1 To 7
            Input(I2, EHA(i))
        Next
        For i = 1 To 4
            Input(I2, EHB(i))
        Next

        Input(I2, XZ)
        For i = 1 To 7
            Input(I2, ALP(i))
        Next
        ' NLP, NHP, MHP, PHP and QHP are single values that sit between the coefficient vectors,
        ' so they must be read at exactly these points.
        Input(I2, NLP)

        For i = 1 To 2
            Input(I2, AHPS(i))
        Next
        Input(I2, NHP)

        For i = 1 To 2
            Input(I2, BHPS(i))
        Next
        For i = 1 To 2
            Input(I2, CHPS(i))
        Next
        Input(I2, MHP)

        For i = 1 To 2
            Input(I2, DHPS(i))
        Next
        Input(I2, PHP)

        For i = 1 To 2
            Input(I2, FHPS(i))
        Next
        Input(I2, QHP)

        ' These first entries are set in code and not read from the file, so they hold the same
        ' values whatever CPUC.DTR contains.
        RQW(1) = 1 : RPW(1, 1) = 1 : RPW(1, 2) = 1 : TPW(1) = 1
        YW(1) = 1 : YW1(1) = 0 : YW1(2) = 1
        YW2(1) = 0 : YW2(2) = 0 : YW2(3) = 2
        ' D7W(J,i) = (J-1)*AW(J,i) and D8W(J,i) = (J-1)*(J-2)*AW(J,i), the factors from taking the
        ' first and second derivative of a power of order J-1. For example, at J=3 both are
        ' 2*AW(3,i). Only rows 3 to 8 are filled here, although AW has 10 rows.
        For J = 3 To 8
            For i = 1 To 7
                D7W(J, i) = (J - 1) * AW(J, i)
                D8W(J, i) = (J - 2) * D7W(J, i)
            Next
        Next

        TCW = 1000.0 / TQW

        ' Each LKC coefficient mixes the matching LKA and LKB terms using OMR. For example, LKA0=1
        ' and LKB0=2 give 1 + 0.3978*2 = 1.7956.
        LKC0 = LKA0 + OMR * LKB0
        LKC1 = LKA1 + OMR * LKB1
        LKC2 = LKA2 + OMR * LKB2
        LKC3 = LKA3 + OMR * LKB3
        'model constants end 

        FileClose(I2)

        'VM data begin 'Arrays Dimensioning-------------------------------------------------------
        JNP = 35
        JNT = 50
        '--------------------------------------------------------------------------------------------
        FileOpen(I2, "VZ1.DTR", OpenMode.Random, , , 4)

        For i = 1 To JNT
            For J = 1 To JNP
                ILC = JNP * (i - 1) + J
                FileGet(I2, A, ILC)
                VZ1(i, J) = A
            Next
        Next


        FileClose(I2)

        ' The remaining tables use the same layout and loop; only the file name and the target
        ' array change.
        FileOpen(I2, "VZ2.DTR", OpenMode.Random, , , 4)
        For i = 1 To JNT
            For J = 1 To JNP
                ILC = JNP * (i - 1) + J
                FileGet(I2, A, ILC)
                VZ2(i, J) = A
            Next
        Next

        FileClose(I2)

        FileOpen(I2, "VZ3.DTR", OpenMode.Random, , , 4)
        For i = 1 To JNT
            For J = 1 To JNP
                ILC = JNP * (i - 1) + J
                FileGet(I2, A, ILC)
                VZ3(i, J) = A
            Next
        Next


        FileClose(I2)

        FileOpen(I2, "LV1.DTR", OpenMode.Random, , , 4)
        For i = 1 To JNT
            For J = 1 To JNP
                ILC = JNP * (i - 1) + J
                FileGet(I2, A, ILC)
                LV1(i, J) = A
            Next
        Next


        FileClose(I2)

        FileOpen(I2, "LV2.DTR", OpenMode.Random, , , 4)
        For i = 1 To JNT
            For J = 1 To JNP
                ILC = JNP * (i - 1) + J
                FileGet(I2, A, ILC)
                LV2(i, J) = A
            Next
        Next


        FileClose(I2)

        FileOpen(I2, "LV3.DTR", OpenMode.Random, , , 4)
        For i = 1 To JNT
            For J = 1 To JNP
                ILC = JNP * (i - 1) + J
                FileGet(I2, A, ILC)
                LV3(i, J) = A
            Next
        Next


        FileClose(I2)

        FileOpen(I2, "LDH1.DTR", OpenMode.Random, , , 4)
        For i = 1 To JNT
            For J = 1 To JNP
                ILC = JNP * (i - 1) + J
                FileGet(I2, A, ILC)
                LDH1(i, J) = A
            Next
        Next


        FileClose(I2)

        FileOpen(I2, "LDH2.DTR", OpenMode.Random, , , 4)
        For i = 1 To JNT
            For J = 1 To JNP
                ILC = JNP * (i - 1) + J
                FileGet(I2, A, ILC)
                LDH2(i, J) = A
            Next
        Next


        FileClose(I2)


        FileOpen(I2, "LDH3.DTR", OpenMode.Random, , , 4)
        For i = 1 To JNT
            For J = 1 To JNP
                ILC = JNP * (i - 1) + J
                FileGet(I2, A, ILC)
                LDH3(i, J) = A
            Next
        Next


        FileClose(I2)

        FileOpen(I2, "LDS1.DTR", OpenMode.Random, , , 4)
        For i = 1 To JNT
            For J = 1 To JNP
                ILC = JNP * (i - 1) + J
                FileGet(I2, A, ILC)
                LDS1(i, J) = A
            Next
        Next


        FileClose(I2)

        FileOpen(I2, "LDS2.DTR", OpenMode.Random, , , 4)
        For i = 1 To JNT
            For J = 1 To JNP
                ILC = JNP * (i - 1) + J
                FileGet(I2, A, ILC)
                LDS2(i, J) = A
            Next
        Next


        FileClose(I2)

        FileOpen(I2, "LDS3.DTR", OpenMode.Random, , , 4)
        For i = 1 To JNT
            For J = 1 To JNP
                ILC = JNP * (i - 1) + J
                FileGet(I2, A, ILC)
                LDS3(i, J) = A
            Next
        Next


        FileClose(I2)

        FileOpen(I2, "VDH1.DTR", OpenMode.Random, , , 4)
        For i = 1 To JNT
            For J = 1 To JNP
                ILC = JNP * (i - 1) + J
                FileGet(I2, A, ILC)
                VDH1(i, J) = A
            Next
        Next


        FileClose(I2)

        FileOpen(I2, "VDH2.DTR", OpenMode.Random, , , 4)
        For i = 1 To JNT
            For J = 1 To JNP
                ILC = JNP * (i - 1) + J
                FileGet(I2, A, ILC)
                VDH2(i, J) = A
            Next
        Next


        FileClose(I2)

        FileOpen(I2, "VDH3.DTR", OpenMode.Random, , , 4)
        For i = 1 To JNT
            For J = 1 To JNP
                ILC = JNP * (i - 1) + J
                FileGet(I2, A, ILC)
                VDH3(i, J) = A
            Next
        Next


        FileClose(I2)

        FileOpen(I2, "VDS1.DTR", OpenMode.Random, , , 4)
        For i = 1 To JNT
            For J = 1 To JNP
                ILC = JNP * (i - 1) + J
                FileGet(I2, A, ILC)
                VDS1(i, J) = A
            Next
        Next


        FileClose(I2)

        FileOpen(I2, "VDS2.DTR", OpenMode.Random, , , 4)
        For i = 1 To JNT
            For J = 1 To JNP
                ILC = JNP * (i - 1) + J
                FileGet(I2, A, ILC)
                VDS2(i, J) = A
            Next
        Next


        FileClose(I2)

        FileOpen(I2, "VDS3.DTR", OpenMode.Random, , , 4)
        For i = 1 To JNT
            For J = 1 To JNP
                ILC = JNP * (i - 1) + J
                FileGet(I2, A, ILC)
                VDS3(i, J) = A
            Next
        Next


        FileClose(I2)

        FileOpen(I2, "VDCP1.DTR", OpenMode.Random, , , 4)
        For i = 1 To JNT
            For J = 1 To JNP
                ILC = JNP * (i - 1) + J
                FileGet(I2, A, ILC)
                VDCP1(i, J) = A
            Next
        Next


        FileClose(I2)

        FileOpen(I2, "VDCP2.DTR", OpenMode.Random, , , 4)
        For i = 1 To JNT
            For J = 1 To JNP
                ILC = JNP * (i - 1) + J
                FileGet(I2, A, ILC)
                VDCP2(i, J) = A
            Next
        Next


        FileClose(I2)

        FileOpen(I2, "VDCP3.DTR", OpenMode.Random, , , 4)
        For i = 1 To JNT
            For J = 1 To JNP
                ILC = JNP * (i - 1) + J
                FileGet(I2, A, ILC)
                VDCP3(i, J) = A
            Next
        Next


        FileClose(I2)

        FileOpen(I2, "VDCV1.DTR", OpenMode.Random, , , 4)
        For i = 1 To JNT
            For J = 1 To JNP
                ILC = JNP * (i - 1) + J
                FileGet(I2, A, ILC)
                VDCV1(i, J) = A
            Next
        Next


        FileClose(I2)

        FileOpen(I2, "VDCV2.DTR", OpenMode.Random, , , 4)
        For i = 1 To JNT
            For J = 1 To JNP
                ILC = JNP * (i - 1) + J
                FileGet(I2, A, ILC)
                VDCV2(i, J) = A
            Next
        Next

        FileClose(I2)

        FileOpen(I2, "VDCV3.DTR", OpenMode.Random, , , 4)
        For i = 1 To JNT
            For J = 1 To JNP
                ILC = JNP * (i - 1) + J
                FileGet(I2, A, ILC)
                VDCV3(i, J) = A
            Next
        Next

        FileClose(I2)


    End Sub

    ''' <summary>
    ''' Sets up a four-point cubic Lagrange interpolation on a grid that starts at TLO with spacing
    ''' DTREF. Dum is the 1-based fractional grid position of T. IG2 is clamped to 2..9 so that the
    ''' stencil IG2-1..IG2+2 stays within nodes 1 to 11. After the clamp, Del is measured from the
    ''' clamped IG2, so it can fall outside [0,1). In that case the same polynomial extrapolates
    ''' past the end nodes.
    ''' </summary>
    Private Sub TLiqGrid()
        Dum = 1.0 + (T - TLO) / DTREF
        ' Int rounds toward negative infinity, so a T below TLO gives a node below 1 here, which
        ' the clamp below then raises to 2.
        IG2 = CShort(Int(Dum))
        Del = Dum - IG2
        If IG2 > 9 Then
            IG2 = 9
        End If
        If IG2 < 2 Then
            IG2 = 2
        End If
        ' Example: if T = TLO + 3.4*DTREF, then Dum is 4.4, IG2 is 4, Del is 0.4 and the nodes are
        ' 3 to 6.
        Del = Dum - IG2
        IG1 = IG2 - 1
        IG3 = IG2 + 1
        IG4 = IG3 + 1
        Del2 = Del * Del
        Del3 = Del2 * Del
        ' The weights are the Lagrange basis polynomials for nodes at offsets -1, 0, 1 and 2, and
        ' they always sum to 1. At Del=0 they give exactly the IG2 value; at Del=1 they give
        ' exactly the IG3 value. At Del=0.4, G1 to G4 are -0.064, 0.672, 0.448 and -0.056.
        G1 = (-2 * Del + 3 * Del2 - Del3) / 6.0
        G2 = (6 - 3 * Del - 6 * Del2 + 3 * Del3) / 6.0
        G3 = (6 * Del + 3 * Del2 - 3 * Del3) / 6.0
        G4 = (Del3 - Del) / 6.0

    End Sub


End Module
