Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Numerics

Partial Module Chempak

#Region "Structured Programming"
#Region "Main Chempak Code"
    '------------------------------------------------------------------
    '------------------------------------------------------------------
    'CHEMPAK Thermophysical Properties Package - 
    '    v.4 (Pure Component Property Desktop Program)
    '            (# of Fluids is 419)
    '------------------------------------------------------------------
    '------------------------------------------------------------------
#End Region

#Region "Temporary Housing Point for Code Transferred From Other Modules"
    ' Temp Solution to avoid the crash which happens when the 
    ' modules are Option Strict On.
    ' Will make the Module Option Strict Off
    ' Every such transfer will introduce another Partial File called "Chempak.vb" which will hold the 
    ' Transferred Code from other Modules.



#End Region

#Region "Code Transferred from ChempakCalcs.VB"

#End Region

#Region "TSatCalc Module"


    Private Sub TSatCalc()
        '------------------------------------------------------------------------
        '--- SUBROUTINE TO CALCULATE SATURATION TEMPERATURE BY POLYNOMIALS ------
        '------------------------------------------------------------------------
        '   PURPOSE-CALCULATE SATURATION TEMPERATURE BY POLYNOMIALS
        '   INPUT -COMMON/ PRESSI/ PR,T,  COMMON/TREFI/ TLP,TC
        '         COMMON/PVPI/PVPS(11)
        '   OUTPUT-COMMON/TSATI/TSAT,TR
        '
        '-----------------------------------------------------------------------
        'The  test  for  iteration  on  TsatSAT  is LPVR=Log(Pr) < PVP(3)
        '-----------------------------------------------------------------------
        'TrSAT is calculated from PrSAT by looking in the PvP table and doing
        ' an inverse Lagrange interpolation. This produces a good initial guess.
        'This function is called by many property routines.
        '-------------------------------------------------------------------------

        'PR is the reduced saturation pressure , Pr(K)=PrSAT
        LPVR = CSng(System.Math.Log(CDbl(PR)))
        'DTref = 5K. Therefore Vapor Pressure Slope is defined in 5K increments.
        '5K over approximately 1000K is about 100 changes in Pr therefore there are
        'roughly 10 Pr data points for each major interval. IG2 is the index into
        'PVPS for the low side of these 10 intervals.
        'Choose the closest IG2 for the reduced pressure input. Look for the closest
        'LPVR value from the PVPS table. Look for low side of the grid.
        'Starting with the low end (Pr ~ 0;  LPVR ~ -Inf)
        If LPVR <= PVPS(1) Then
            ' Below the first table entry the result is clamped to TLO, and TR is left unchanged.
            ' A PR of zero gives a log of minus infinity and lands here.
            TSAT = TLO : Exit Sub
            'Look for the high side of the grid
        ElseIf LPVR >= PVPS(11) Then
            ' At or above the last table entry TSAT is clamped to TC, again without updating TR.
            TSAT = TC : Exit Sub
        Else
            'PvP(1) to PvP(11) are designed for points above the triple point
            For IG2 = CType(1, Int16) To CType(10, Int16)
                'Look for the nearest point
                If LPVR >= PVPS(IG2) And LPVR < PVPS(IG2 + 1) Then Exit For
            Next IG2
            'Set the bounds for the search to find Tr
            If IG2 > 9 Then IG2 = 9
            ' Clamping IG2 to 2..9 keeps IG2 - 1 >= 1 and IG2 + 2 <= 11 inside PVPS. In the outer
            ' intervals X lies between -1 and 0 or between 1 and 2, which is still inside the four
            ' nodes.
            If IG2 < 2 Then IG2 = 2
            L2 = PVPS(IG2)  'i-1 point for cubic
            L1 = PVPS(IG2 - 1)  'i-2 point for cubic
            L3 = PVPS(IG2 + 1)  'i point for cubic (base index)
            L4 = PVPS(IG2 + 2)  'i+1 point for cubic
            'General polynomial format  F(X)=AA + BB*X + CC*X*X + DD*X*X*X
            'Use Lagrange polynomial interpolation to calculate Vapor Pressure
            L = LPVR
            ' The cubic passes through L1..L4 at X = -1, 0, 1, 2, shifted down by L so that its
            ' root is where the interpolated log pressure equals LPVR. As a check, at X = 1 the
            ' four terms sum to L3 - L.
            AA = L2 - L
            BB = -L1 / 3.0F - L2 / 2.0F + L3 - L4 / 6.0F
            CC = L1 / 2.0F - L2 + L3 / 2.0F
            DD = -L1 / 6.0F + L2 / 2.0F - L3 / 2.0F + L4 / 6.0F
            ' X is the position of L in table steps from PVPS(IG2): 0 at PVPS(IG2) and 1 at
            ' PVPS(IG2 + 1). This linear estimate seeds the Newton loop.
            X = (L - L2) / (L3 - L2)
            'Calculate Tr for Lnr value defined by  Pr
            'Newton Iteration to find Lnr value when F(L)=LPVR-F(Lnr)=0;
            'General polynomial set for F(X)=AA + BB*X + CC*X*X + DD*X*X*X
            For I As Int16 = CType(1, Int16) To CType(10, Int16)
                F = AA + BB * X + CC * X * X + DD * X * X * X
                FD = BB + 2.0F * CC * X + 3.0F * DD * X * X
                X = X - F / FD
            Next
            'Calculate Tsat from the lowest table temperature and the table step
            TSAT = TLO + Chempak.DTREF * (X + IG2 - 1.0F)
            ' TSAT treats PVPS(1) as lying at TLO and each step as DTREF. With IG2 = 4, X = 0.5
            ' and DTREF = 5, TSAT = TLO + 5 * 3.5 = TLO + 17.5. TR is set only on this path.
            TR = TSAT / TC
        End If
    End Sub

#End Region

#Region "VKCalc Module"
    ''' <summary>
    ''' Thermal conductivity is a cubic table lookup in T for the base value plus a dense-fluid
    ''' increment VkStar from reduced temperature and volume. T, P, V, MW, Cv0 and the critical
    ''' constants must be loaded before the call.
    ''' </summary>
    Private Sub VKCalc()
        '------------------------------------------------------------------------
        '--- VKCalc is the Subroutine to CALCULATE THERMAL CONDUCTIVITY      ----
        '------------------------------------------------------------------------
        '-----------------------------------------------------------------------
        '    PURPOSE -METHODS RECOMMENDED IN THE API DATA BOOK
        ' 1.LIQUIDS-ABOVE POINT A-METHOD 12A1.1 (Incorporates 12A1.4 as well)
        ' 2.LIQUIDS-ABOVE POINT B  Incorporates 12A1.2, 12A1.3, 12A1.4
        ' 3.HELIUM-SUPERCRITICAL THIS METHOD IS NOT INCLUDED
        ' 4.GASES-ATMOSPHERIC PRESSURE-METHOD 12A3.2
        ' 5.GASES & VAPORS-HIGH PRESSURE-METHOD 12A3.1-PART 1
        '  INPUT-COMMON/PRESSI/PR,T COMMON/DENSI/P RH
        '		COMMON /FLUID/D(20)COMMON/EOSCONI/ JPH
        '		COMMON/SATFI/JSAT
        '		COMMON/VKINPI/ VK(19)COMMON/VKPRI/VKVK(30)COMMON/CBASEI/CB(3)
        '		COMMON/VKZEROI/VK0(19)
        '  OUTPUT-COMMON/VKOUTI/VK,JEOSTAR
        '------------------------------------------------------------------------
        'THE FOLLOWING STATEMENTS ASSUME THAT ALL PHYSICAL CONSTANTS HAVE BEEN
        'READ IN FROM THE PROPERTY FILE
        'API Data book, Chapter 12
        'ORIGINALLY THIS CORRELATION WAS DEVELOPED FOR LIQUIDS ABOVE THE
        'NORMAL BOILING POINT AND UP TO 1000K (1300F). SINCE THAT TIME IT
        'HAS BEEN APPLIED TO LIQUIDS AT LOWER TEMPERATURES AND SOME GASES
        'OVER AN EXTENDED PRESSURE AND TEMPERATURE RANGE. THE PROCEDURE
        'IS APPLICABLE FOR TR = T/TC < 1
        '-----------------------------------------------------------------------
        '                COMPUTE THE THERMAL CONDUCTIVITY-ABOVE NBP
        '------------------------------------------------------------------------
        Ta = 50.0F  'Set Temp to correct range
        DTab = (1300.0F - Ta) / 10.0F  'DTab = 125.0F is the original setting Delta Temp between Vk values
        ' Dum is a 1-based position in VKS, with index 1 at T = 50 and one step per 125 of T. For
        ' example, T = 300 gives Dum = 3, IGG2 = 3 and Del = 0, so VK is exactly VKS(3).
        Dum = 1.0F + (T - Ta) / DTab  'Dum is the clever normalized subscript
        IGG2 = CType(Microsoft.VisualBasic.Int(Dum), Int16)
        Del = Dum - IGG2  'Del is the fractional distance within the interval
        ' The clamp keeps IGG1 >= 1 and IGG4 <= 11, so VKS needs 11 entries. Del is recomputed
        ' after the clamp, so outside the table it leaves 0..1 and the cubic extrapolates. T = 20
        ' gives Dum = 0.76, IGG2 = 2 and Del = -1.24.
        If IGG2 > CType(9, Int16) Then IGG2 = CType(9, Int16)
        If IGG2 < CType(2, Int16) Then IGG2 = CType(2, Int16)
        Del = Dum - IGG2

        'THE FOLLOWING DIFFERENCE FORMULA USES A LAGRANGE POLYNOMIAL
        'USE FOUR EQUALLY SPACED TEMPERATURE INTERVALS TO INTERPOLATE BETWEEN THE
        'ENTRIES IN TABLE
        IGG1 = CType(IGG2 - 1, Int16)
        IGG3 = CType(IGG2 + 1, Int16)
        IGG4 = CType(IGG3 + 1, Int16)
        Del2 = Del * Del
        Del3 = Del2 * Del
        ' These are Lagrange weights for nodes at Del = -1, 0, 1, 2. They sum to 1, and at Del = 0
        ' they are 0, 1, 0, 0.
        GG1 = CSng((-2.0F * Del + 3.0F * Del2 - Del3) / 6.0F)
        GG2 = (6.0F - 3.0F * Del - 6.0F * Del2 + 3.0F * Del3) / 6.0F
        GG3 = (6.0F * Del + 3.0F * Del2 - 3.0F * Del3) / 6.0F
        GG4 = (Del3 - Del) / 6.0F

        '-----------------------------------------------------------------------
        'NOTE:
        'VKS ARE NOT ONLY FUNCTIONS OF FLUID COMPOUNDS THEY
        'ARE ALSO FUNCTION OF THE TEMPERATURE
        '-----------------------------------------------------------------------
        VK = GG1 * VKS(IGG1) + GG2 * VKS(IGG2) + GG3 * VKS(IGG3) + GG4 * VKS(IGG4)
        '-----------------------------------------------------------------------
        'REDUCED PROPERTIES: TRK=T/TC,PRK=P/PC
        TrK = T / TCVK
        PrK = P / PCVK
        EhV = 1000.0F * MW * V  '  MOLAR VOLUME
        EhVc = 1000.0F * MW * VCVK  ' MOLAR CRITICAL VOLUME
        EhCv0 = (MW / 1000.0F) * Cv0  'ZERO PRESSURE HEAT CAPACITY
        Vred = EhV / EhVc 'REDUCED VOLUME (reduced density = 1/Vred)REDUCED VOLUME VRED=V/VC
        '-----------------------------------------------------------------------
        'Limit the range of Tred
        If TrK > 2.0 Then
            Tplus = 2.0F
        Else
            Tplus = TrK
        End If
        'Modify the range of Vred
        Vplus = Vred
        If Vred < 0.5 Then Vplus = 0.5F
        If Vred > 2.0 Then Vplus = 2.0F
        'EhTh DEFINED AS E(Eh) (Eq 12A1.6-8--12A1.6-10)
        '-----------------------------------------------------------------------
        Dum1 = CSng((EHTHS(3) + EHTHS(4) / Tplus) * (Vplus - 0.5))
        ' Log(Tplus) needs TrK > 0. Because Tplus is capped at 2 and Vplus is held in 0.5..2,
        ' these fits are never evaluated outside that box.
        Dum2 = EHTHS(1) + EHTHS(2) * Math.Log(CDbl(Tplus))
        EhTh = CSng(1.0 + (OM - 0.011) * (Dum1 + Dum2))
        '-----------------------------------------------------------------------
        'EhPh DEFINED AS (C1/C1ref)*L(Eh) (Eq 12A1.6-11--12A1.6-14)
        '-----------------------------------------------------------------------
        Dum1 = CSng(0.288 / ZC)  '0.288 is the normalization value
        'CompZc=0.288 for the Reference Fluid as Zc(Ref)
        'New Eq 12A1.6-14 for ln(Lh(Tplus,Vplus) function
        Dum2 = EHPHS(3) * (Vplus + EHPHS(4)) * Math.Log(CDbl(Tplus))
        Dum3 = EHPHS(1) * (Vplus + EHPHS(2))
        Dum4 = CSng(OM - 0.011)
        EhPh = (1.0F + Dum4 * (Dum2 + Dum3)) * Dum1
        '-----------------------------------------------------------------------
        'NOMOGRAPH EQUATIONS 12A1.6-1A AND 12A1.6-1B
        EhF = TCVK * EhTh / 190.4
        EhH = EhVc * EhPh / 99.2
        '-----------------------------------------------------------------------
        '                GASES AT LOW PRESSURES
        '-----------------------------------------------------------------------
        T0 = T / EhF
        ' EhV must be nonzero.
        Rh0 = CSng(16.04 * EhH / EhV)
        'EQ 12A1.8-6 SOLVE FOR ETA0
        Eta0 = 0.0F
        '-----------------------------------------------------------------------
        '   THE LOW DENSITY LIMITING VISCOSITY, ETA0 IS CALCULATED
        '   EHC(9) IS SIZE OF EHC ARRAY
        For i As Int16 = CType(1, Int16) To CType(9, Int16)
            ' The exponents (i - 4) / 3 run from -1 at i = 1 to 5/3 at i = 9, so T0 must be
            ' positive. At T0 = 1, Eta0 is the plain sum of EHC.
            Eta0 = CSng(Eta0 + EHC(i) * Math.Pow(CDbl(T0), (CType(i, Int16) - 4) / 3.0))
        Next
        '-----------------------------------------------------------------------
        'NEXT ENHANCE THE VALUE AT A CONSTANT T TO THE VALUE AT GAS DENSITY

        Dum1 = CSng(EHB(3) - Math.Log(CDbl(T0 / EHB(4))))
        VK2 = (EHB(1) + EHB(2) * Dum1 * Dum1) * Rh0
        L1 = EHA(1) + EHA(2) / T0
        L2 = CSng(EHA(3) + EHA(4) / Math.Pow(CDbl(T0), 1.5))
        L3 = CSng(6.1843 * Rh0 - 1.0)
        L4 = EHA(5) + EHA(6) / T0 + EHA(7) / (T0 * T0)
        '-----------------------------------------------------------------------
        'EQ 12A8.16-3, 16-4, 16-5
        Dum1 = CSng(L2 * (Rh0 ^ 0.1) + L3 * L4 * CommonNumbers.Sqrt(Rh0))
        ' Rh0 ^ 0.1 and the square root need Rh0 >= 0. VK3 is zero when Dum1 is zero.
        VK3 = CSng(Math.Exp(CDbl(L1)) * (Math.Exp(CDbl(Dum1)) - 1.0) / 1000.0)
        '-----------------------------------------------------------------------
        'EQ 12A1.12-1 and 12A1.12-2  Define the high pressure branch
        EhHh = CSng(EhH ^ (-0.66667) * CommonNumbers.Sqrt(16.04 * EhF / MW))
        EtaStar = CSng(Eta0 * EhHh * MW / 16.04)
        VkStar = (VK2 + VK3) * EhHh
        '-----------------------------------------------------------------------
        'COMPUTE THE VK AT HIGH PRESSURE, VK
        VK = VK + VkStar
    End Sub

#End Region

#Region "VLSatCalc Module"

    ''' <summary>
    ''' This finds the saturated liquid volume at TR from row ILIQ of VLSATS, using a four-point
    ''' Lagrange fit on the TRSAT grid, which need not be evenly spaced. TR must be set first. The
    ''' routine also overwrites the shared ITR, IG1..IG4 and difference variables.
    ''' </summary>
    Private Sub VLSatCalc(ByRef ILIQ As Int16, ByRef VLSAT As Single)
        '---------------------------------------------------------------------
        'PURPOSE-CALCULATE SATURATION LIQUID VOLUME
        'INPUT-COMMON/ TSATI/ TSAT,TR COMMON/CBASEI/ CB(3)
        'COMMON/VLSATSI/VLSATS(4,22), COMMON/VLSATRI/TRSAT(22)
        '        COMMON/POINTSI/ IG1,IG2,IG3,IG4
        'OUTPUT-COMMON/ VLSATI/VLSAT
        'ERROR-NO ERROR MESSAGES ARE GIVEN
        'REMARKS-FOLLOWING PROPERTIES MUST BE ALREADY CALCULATED
        '        TSAT-CALLED BY T OR P
        '-----------------------------------------------------------------------
        '----------DETERMINE VOLUMES AT FOUR TEMPERATURES---------------
        '  IN TERMS OF REDUCED TEMPERATURES
        '--------------------------------------------------------------
        '   N01=TR-TR1,N02=TR-TR2,N03=TR-TR3,N04=TR-TR4
        '   NOMIN1=N2*N3*N4,NOMIN2=N1*N3*N4
        '   NOMIN3=N1*N2*N4,NOMIN4=N1*N2*N3
        '   D12=TR1-TR2,D13=TR1-TR3,D14=TR1-TR4,D23=TR2-TR3
        '   D24=TR2-TR4,D34=TR3-TR4
        '   DENOM1=D12*D13*D14,DENOM2=-D12*D23*D24
        '   DENOM3=D13*D23*D34,DENOM4=-D14*D24*D34
        '-----------------------------------------------------------------------
        'FIND THE NEAREST INTERVAL TO LEFT OF CRITICAL POINT
        '-----------------------------------------------------------------------
        For IG2 = CType(1, Int16) To CType(22, Int16)
            ' The first node with TRSAT(IG2) >= TR marks the interval, and ITR is the node just
            ' below it. TR between TRSAT(5) and TRSAT(6) gives ITR = 5 and nodes 4..7.
            If TR <= TRSAT(IG2) Then
                Dim SETITR = CType(IG2 - 1, Int16)
                ITR = SETITR : Exit For
            End If
        Next IG2
        '-----------------------------------------------------------------------
        'SET THE UPPER AND THE LOWER BOUND INDICES
        '-----------------------------------------------------------------------
        If ITR < 2 Then ITR = CType(2, Int16)
        ' Clamping to 2..20 keeps IG1 >= 1 and IG4 <= 22. A TR below TRSAT(1) uses nodes 1..4 and
        ' extrapolates.
        If ITR > 20 Then ITR = CType(20, Int16)
        '-----------------------------------------------------------------------
        'SET INDICES FOR FOUR TEMPERATURE VALUES

        IG2 = ITR
        IG1 = CType(IG2 - 1, Int16)
        IG3 = CType(IG2 + 1, Int16)
        IG4 = CType(IG3 + 1, Int16)
        '-----------------------------------------------------------------------
        'DENOTE THE REDUCED TEMPERATURES, SATURATED LIQUID VOLUME
        '-----------------------------------------------------------------------
        TR1 = TRSAT(IG1)
        TR2 = TRSAT(IG2)
        TR3 = TRSAT(IG3)
        TR4 = TRSAT(IG4)
        VL1 = VLSATS(ILIQ, IG1)
        VL2 = VLSATS(ILIQ, IG2)
        VL3 = VLSATS(ILIQ, IG3)
        VL4 = VLSATS(ILIQ, IG4)
        '-----------------------------------------------------------------------
        'THE DIFFERENCES
        '-----------------------------------------------------------------------
        N01 = TR - TR1 : N02 = TR - TR2 : N03 = TR - TR3 : N04 = TR - TR4
        N1 = N02 * N03 * N04 : N2 = N01 * N03 * N04
        N3 = N01 * N02 * N04 : N4 = N01 * N02 * N03
        D12 = TR1 - TR2 : D13 = TR1 - TR3 : D14 = TR1 - TR4
        D23 = TR2 - TR3 : D24 = TR2 - TR4 : D34 = TR3 - TR4
        D1 = D12 * D13 * D14 : D2 = -D12 * D23 * D24
        ' Each Dk is the Lagrange denominator for node k, so the TRSAT entries must be distinct.
        D3 = D13 * D23 * D34 : D4 = -D14 * D24 * D34
        '-----------------------------------------------------------------------
        'DENOTE THE LAGRANGE POLYNOMIAL MULTIPLIERS & VL
        '-----------------------------------------------------------------------
        P1 = N1 / D1 : P2 = N2 / D2 : P3 = N3 / D3 : P4 = N4 / D4
        ' The Pk are the Lagrange basis values at TR and sum to 1, so a constant VL column returns
        ' that constant.
        VLSAT = P1 * VL1 + P2 * VL2 + P3 * VL3 + P4 * VL4

    End Sub

#End Region

#Region "VMUCalc Module"
    ''' <summary>
    ''' Viscosity uses the same 125-step cubic table lookup as VKCalc, this time over VMUS. A
    ''' dense-fluid correction follows only at P &gt;= 200000. TCVMU, PCVMU, ZCVMU, ALP and the HP
    ''' constants must be loaded first.
    ''' </summary>
    Private Sub VMUCalc()
        '-----------------------------------------------------------------------
        'PURPOSE-METHODS RECOMMENDED IN THE API DATA BOOK
        'INPUT-COMMON/PROPNI/TCP,PCP,VCP,ZCP,TMP,MW,OM,R,DX,DP,DV,RHC,VMUS(10)
        '	COMMON/PRESSI/PR,T COMMON/DENSI/RH,P
        '	COMMON/ TSATI/ TSTSAT,TR
        '	COMMON/CRMUI/TRMU,PRMU,ALP(9),AHPS(2),BHPS(2),CHPS(2),DHPS(2),
        '				EHPS(2),FHPS(2),NHP,MHP,PHP,QHP,JPL,PC,ZC
        'OUTPUT-COMMON/VMUI/VMU
        '-----------------------------------------------------------------------
        'THE CONDITIONS FOR THE SUCCESSFUL OPERATION OF PROGRAM ARE THAT ALL
        'CRITICAL PHYSICAL CONSTANTS ARE ALREADY CALCULATED IN THE COMMON
        'JPL=1-CORRECTION BLOCK FOR POLAR POLYATOMIC GASES
        'JPL=2-SAME AS ABOVE BUT WHEN ADDITIONAL POLARIZATION EFFECTS ARE
        'INTRODUCED AS IN THE CASE OF AMMONIA
        '-----------------------------------------------------------------------
        Ta = 50.0F  'Set Temp to correct range
        DTab = (1300.0F - Ta) / 10.0F  'DTab = 125.0F is the original setting Delta Temp between Vk values
        Dum = 1.0F + (T - Ta) / DTab  'Dum is the clever normalized subscript
        ' The grid and clamp match VKCalc, so VMUS needs 11 entries.
        IGG2 = CType(Microsoft.VisualBasic.Int(Dum), Int16)
        Del = Dum - IGG2  'Del is the fractional distance within the interval
        If IGG2 > CType(9, Int16) Then IGG2 = CType(9, Int16)
        If IGG2 < CType(2, Int16) Then IGG2 = CType(2, Int16)
        Del = Dum - IGG2

        'THE FOLLOWING DIFFERENCE FORMULA USES A LAGRANGE POLYNOMIAL
        'USE FOUR EQUALLY SPACED TEMPERATURE INTERVALS TO INTERPOLATE BETWEEN THE
        'ENTRIES IN TABLE
        IGG1 = CType(IGG2 - 1, Int16)
        IGG3 = CType(IGG2 + 1, Int16)
        IGG4 = CType(IGG3 + 1, Int16)
        Del2 = Del * Del
        Del3 = Del2 * Del
        GG1 = CSng((-2.0F * Del + 3.0F * Del2 - Del3) / 6.0F)
        GG2 = (6.0F - 3.0F * Del - 6.0F * Del2 + 3.0F * Del3) / 6.0F
        GG3 = (6.0F * Del + 3.0F * Del2 - 3.0F * Del3) / 6.0F
        GG4 = (Del3 - Del) / 6.0F
        VMU = GG1 * VMUS(IGG1) + GG2 * VMUS(IGG2) + GG3 * VMUS(IGG3) + GG4 * VMUS(IGG4)
        ' Below this pressure the table value is returned unchanged. Everything after this point
        ' scales it by YHP * FP * FQ.
        If P < 200000.0F Then Exit Sub
        '-----------------------------------------------------------------------
        'CALCULATE TRMU AND PRMU, AT THIS STAGE VMU IS THE NORMAL VISCOSITY
        TRMU = T / TCVMU
        PRMU = P / PCVMU
        '-----------------------------------------------------------------------
        'SPECIAL CONSTANTS
        ' K0 is the parameter of shape and polarity
        '-----------------------------------------------------------------------
        K0 = CSng(CommonNumbers.Sqrt(MW) * PCVMU ^ 0.6667 / TCVMU ^ 0.166667)
        Dum = CSng(ALP(2) + ALP(3) * Math.Pow(CDbl(TRMU), CDbl(NLP)) + ALP(4) * Math.Exp(CDbl(ALP(5) * TRMU)))
        Dum = CSng(Dum + ALP(6) * Math.Exp(CDbl(ALP(7) * TRMU)))
        'Equation 12A8.2-5
        '-----------------------------------------------------------------------
        'NONASSOCIATING GASES
        FP0 = 1.0F
        ' A JPL other than 1 or 2 leaves FP0 = 1, so no polarity correction is applied.
        Dum1 = CSng(Math.Abs(0.292 - ZCVMU))
        'Note:the ZCVMU value is only used in Routine VMU
        If JPL = 1 Then FP0 = CSng(1.0 + 30.55 * Math.Pow(CDbl(Dum1), 1.72))
        'ASSOCIATING GASES
        If JPL = 2 Then FP0 = CSng(1.0 + 30.55 * Math.Pow(CDbl(Dum1), 1.72) * (0.96 + 0.1 * (TRMU - 0.7)))
        '-----------------------------------------------------------------------
        'QUANTUM EFFECT
        FQ0 = 1.0F
        ' FQ0 differs from 1 only for IR 17 and 37 with TRMU < 12.
        If IR = 17 And TRMU < 12.0F Then FQ0 = CSng(1.28 * (1.0 - 0.00385 * Math.Pow(CDbl(12.0F - TRMU), CDbl(2.0F / MW))))
        If IR = 37 And TRMU < 12.0F Then FQ0 = CSng(1.17 * (1.0 - 0.00385 * Math.Pow(CDbl(12.0F - TRMU), CDbl(2.0F / MW))))
        'Equation 12A8.2-8.2
        Z1 = Dum * FP0 * FQ0
        'Equation 12A8.2-3
        '-----------------------------------------------------------------------
        'SUPERCRITICAL TEMPERATURES
        If TRMU > 1.0F Then
            ' This branch needs TRMU > 1 strictly. AHP, CHP and DHP divide by TRMU.
            AHP = CSng(AHPS(1) / TRMU * Math.Exp(AHPS(2) * (Math.Pow(CDbl(TRMU), NHP))))
            BHP = AHP * (BHPS(1) * TRMU - BHPS(2))
            CHP = CSng(CHPS(1) / TRMU * Math.Exp(CHPS(2) * (Math.Pow(CDbl(TRMU), MHP))))
            DHP = CSng(DHPS(1) / TRMU * Math.Exp(DHPS(2) * (Math.Pow(CDbl(TRMU), PHP))))
            EHP = 1.3088F
            FHP = CSng(FHPS(1) * (Math.Exp(FHPS(2) * (Math.Pow(CDbl(TRMU), QHP)))))
            Dum1 = CSng(AHP * Math.Pow(CDbl(PRMU), CDbl(EHP)))
            Dum2 = CSng(BHP * (Math.Pow(CDbl(PRMU), CDbl(FHP))))
            Dum3 = CSng(CHP * (Math.Pow(CDbl(PRMU), CDbl(DHP))))
            Z2 = Z1 * (1.0F + Dum1 / (Dum2 + 1.0F / (1.0F + Dum3)))
            'Equation 12A8.2-2.1
            '-----------------------------------------------------------------------
            'YHP is the ratio Z2/Z1
            YHP = Z2 / Z1
            'Equation 15C
            FP = (1.0F + (FP0 - 1.0F) / (YHP * YHP * YHP)) / FP0
            'Equation 21
            FQ = CSng((1.0 + (FQ0 - 1.0F) * (1.0F / YHP - 0.007 * (Math.Pow(Math.Log(CDbl(YHP)), 4.0)))) / FQ0)
            ' FP divides by YHP cubed and FQ takes Log(YHP), so YHP must be positive. YHP = 1
            ' gives FP = FQ = 1 and leaves VMU unchanged.
            VMU = VMU * YHP * FP * FQ
            'Equation 16 correct viscosity to given Tr,Pr value
            '-----------------------------------------------------------------------
        Else
            'CALCULATION OF DENSE FLUID AT SUBCRITICAL TEMPERATURES
            M = CSng(3.262 + 14.98 * (Math.Pow(CDbl(PRMU), 5.508)))
            N = 1.39 + 5.746 * PRMU
            ' This branch also covers TRMU = 1 exactly, where the (1 - TRMU) term drops out.
            Z2 = CSng(0.6 + 0.76 * Math.Pow(CDbl(PRMU), M) + (1.0F - TRMU) * (6.99 * (Math.Pow(CDbl(PRMU), N)) - 0.6))
            'Equation 12A8.2-10
            '-----------------------------------------------------------------------
            YHP = Z2 / Z1
            'Equation 15C
            FP = (1.0F + (FP0 - 1.0F) / (YHP * YHP * YHP)) / FP0
            'Equation 21
            FQ = CSng((1.0F + (FQ0 - 1.0F) * (1.0F / YHP - 0.007 * (Math.Pow(Math.Log(CDbl(YHP)), 4.0)))) / FQ0)
            VMU = VMU * YHP * FP * FQ
            'Equation 16 correct viscosity to given Tr,Pr value
            '-----------------------------------------------------------------------
        End If

    End Sub

#End Region

#Region "ZEROPOINT Module"
    ''' <summary>
    ''' This sets the reference state for enthalpy and entropy and fills the pressure correction
    ''' table. T, P, TR, PR, JSAT and JPH are left at the reference values, so callers must set them
    ''' again.
    ''' </summary>
    Private Sub ZEROPOINT()
        '------------------------------------------------------------------
        '   COMPUTE THE HO,SO FOR ZERO POINT TO FOR ALL INPUT POINTS
        'DEFINE DEFAULT VALUES FOR SWITCH INDICATORS
        JINT = 1 : JLPC = 1 : JLV = 1 : JLH = 1 : JLS = 1 : JLMU = 1 : JLK = 1
        JVV = 1 : JVH = 1 : JVS = 1 : JVCP = 1 : JVMU = 1 : JVK = 1
        JLTHRM = 1 : JCP0 = 1
        'SET ZERO POINT TEMPERATURE
        If TLO > 273.15 Then
            ' TZERO is the larger of TLO and 273.15: TLO = 200 gives 273.15, and TLO = 300 gives
            ' 300.
            TZERO = TLO
        Else
            TZERO = 273.15F
        End If
        'TZERO=273.15 IS DEFAULT ZERO POINT TEMPERATURE IN K, THE MELTING
        'POINT OF WATER AT ATMOSPHERIC PRESSURE, OTHERWISE TZERO=TLOW
        T = TZERO
        If T < TC Then TLiqGrid()
        '-----------------------------------------------------------------------
        'SET H0,S0 TO ZERO BEFORE STARTING THE ROUTINE
        H0ZERO = 0.0F : S0ZERO = 0.0F : Call CP0Calc() : H0ZERO = H0 : S0ZERO = S0
        ' H0ZERO and S0ZERO are zero during the CP0Calc call and hold its H0 and S0 afterwards.
        ' H0, S0 and U0 are then reset.
        H0 = 0.0F : S0 = 0.0F : U0 = 0.0F
        'If Tc < 273.15 then set T=Tzero, P=1atm as Pzero
        If TC < 273.15 Then
            ' TZERO is above TC here, so the reference is taken single-phase at 101325.
            T = TZERO : P = 101325.0F : PZERO = P
            TR = TZERO / TC : PR = PZERO / PC
            JSAT = 1 : JPH = 2
            Call EOS()
            ' DHZERO and DSZERO are the negated EOS residual terms at the reference point, scaled
            ' by R * TC and by R.
            DHZERO = CSng(-R * TC * DH) : DSZERO = -R * DS
        Else
            ' PZERO = 100 stands only when TZERO is at or above TC. Below TC it is replaced by the
            ' saturation pressure.
            T = TZERO : PZERO = 100.0F
            'Saturation pressure only below the critical temperature
            If T < TC Then PSatCalc() : P = PSat : PZERO = PSat
            TR = TZERO / TC : PR = PZERO / PC
            JSAT = 2 : JPH = 1 : Call EOS()
            DHZERO = CSng(-R * TC * DH)
            DSZERO = -R * DS 'Derived from the critical residual formulation
            If IR = 38 Then
                DSZERO = DSZERO + 1644.0F 'Only used for ammonia
            End If
        End If
        '-----------------------------------------------------------------------
        'PRESSURE CORRECTION TABLE FOR ENTROPY RELATIVE TO THE ZERO POINT PRESSURE
        Dim PTabVal As Single, TTabVal As Single
        For iTemp As Integer = 0 To JNT - 1
            TTabVal = TTAB(iTemp)
            For iPres As Integer = 0 To JNP - 1
                PTabVal = PTAB(iPres)
                If iPres = 1 Then PTabVal = PTAB(iPres + 1)
                ' This is the R ln(P / PZERO) term with P = PC * PTAB, so PTAB holds reduced
                ' pressures and must be positive. The term is zero where PC * PTAB equals PZERO.
                AFT_PS_CORRECTION_TABLE(iTemp, iPres) = CSng(R * Math.Log(CDbl(PC * PTabVal / PZERO)))
            Next
        Next

    End Sub

#End Region

#Region "ZvSatCalc Module"
    ''' <summary>
    ''' This finds saturated vapor compressibility from row ILIQ of ZVSATS. It uses the same
    ''' bracketing, clamp and four-point fit as VLSatCalc and overwrites the same shared variables.
    ''' </summary>
    Private Sub ZvSatCalc(ByRef ILIQ As Int16, ByRef ZVSAT As Single)
        '----------------------------------------------------------
        'PURPOSE- CALCULATE THE COMPRESSIBILITY FACTOR
        'ERROR- NO ERROR MESSAGES
        'REMARKS- SATURATED VAPOR Z IS CALCULATED THROUGH THE CALL STATEMENT
        '-----------------------------------------------------------------------
        'CALCULATE SATURATED VAPOR Z AT TR
        'FIND THE NEAREST INTERVAL TO LEFT OF CRITICAL POINT
        '-----------------------------------------------------------------------
        For IG2 = CType(1, Int16) To CType(22, Int16)
            If TR <= TRSAT(IG2) Then
                Dim SETITR = CType(IG2 - 1, Int16)
                ITR = SETITR : Exit For
            End If
        Next IG2
        '-----------------------------------------------------------------------
        'SET THE UPPER AND LOWER BOUND INDICES
        '-----------------------------------------------------------------------
        If ITR < 2 Then ITR = CType(2, Int16)
        ' The clamp keeps IG1 >= 1 and IG4 <= 22.
        If ITR > 20 Then ITR = CType(20, Int16)
        '-----------------------------------------------------------------------
        'SET INDICES FOR FOUR TEMPERATURE VALUES
        IG2 = ITR : IG1 = CType(IG2 - 1, Int16)
        IG3 = CType(IG2 + 1, Int16) : IG4 = CType(IG3 + 1, Int16)
        '-----------------------------------------------------------------------
        'DENOTE THE REDUCED TEMPERATURES, SATURATED VAPOR Z
        '-----------------------------------------------------------------------
        TR1 = TRSAT(IG1) : TR2 = TRSAT(IG2) : TR3 = TRSAT(IG3) : TR4 = TRSAT(IG4)
        ZV1 = ZVSATS(ILIQ, IG1) : ZV2 = ZVSATS(ILIQ, IG2) : ZV3 = ZVSATS(ILIQ, IG3) : ZV4 = ZVSATS(ILIQ, IG4)
        '-----------------------------------------------------------------------
        'THE DIFFERENCES
        '-----------------------------------------------------------------------
        N01 = TR - TR1 : N02 = TR - TR2 : N03 = TR - TR3 : N04 = TR - TR4
        N1 = N02 * N03 * N04 : N2 = N01 * N03 * N04
        N3 = N01 * N02 * N04 : N4 = N01 * N02 * N03
        D12 = TR1 - TR2 : D13 = TR1 - TR3 : D14 = TR1 - TR4
        D23 = TR2 - TR3 : D24 = TR2 - TR4 : D34 = TR3 - TR4
        D1 = D12 * D13 * D14 : D2 = -D12 * D23 * D24
        D3 = D13 * D23 * D34 : D4 = -D14 * D24 * D34
        '-----------------------------------------------------------------------
        'DENOTE THE LAGRANGE POLYNOMIAL MULTIPLIERS & ZV
        '-----------------------------------------------------------------------
        P1 = N1 / D1 : P2 = N2 / D2 : P3 = N3 / D3 : P4 = N4 / D4
        ZVSAT = P1 * ZV1 + P2 * ZV2 + P3 * ZV3 + P4 * ZV4
    End Sub

#End Region

    Private Sub CpExControl()
        '----------------------------------------------------------------
        '   PURPOSE-CONTROL ROUTINE FOR STANDARD CHEMPAK CALCULATIONS
        '----------------------------------------------------------------
        Dim IAA2 As Int16            '  DUM FOR IAA2=JEOS(22)
        Dim UnableToCalcAtPress As Boolean
        Dim TSatError As Boolean
        Dim TSatAbove2QError As Boolean
        Dim TSatBelow2QError As Boolean

    End Sub

    ''' <summary>
    ''' ReDim without Preserve discards existing contents. This must therefore run before any FMX
    ''' data is loaded, and a later call clears every mixture record. The first dimension of each
    ''' array runs from 0 to IRFMXMAX.
    ''' </summary>
    Private Sub CpExFmxDefine()
        '-----------------------------------------------------------------------
        '    Subroutine to Dimension All FMX Variables
        '
        '     IRFMXMAX     =  Maximum Number of extended mixture records
        '-------------------------------------------------------------------------

        ReDim FMXNAME(IRFMXMAX)
        ReDim FMXPER(IRFMXMAX, CType(JMIXMAX, Int64), 3)          'Molar Percent
        ReDim JFMXIND(IRFMXMAX, 5)                                'Indicator Variables
        ReDim FMXCON(IRFMXMAX, 12)                                'Mixture Equation Constants
        ReDim FMXCRIT(IRFMXMAX, 12)                               'Critical Point Data
        ReDim FMXLK(IRFMXMAX, CInt(MaxMixComponents))     'Natural Logs of Parameters Calculated for Vk
        ReDim FMXLCP(IRFMXMAX, CInt(MaxMixComponents))    '   Cp
        ReDim FMXLMU(IRFMXMAX, CInt(MaxMixComponents))    '   Vmu
        ReDim FMXPVP(IRFMXMAX, CInt(MaxMixComponents))    '   PVP
        ReDim FMXCP0(IRFMXMAX, CInt(MaxMixComponents))    '   Cp0
        ReDim FMXH0(IRFMXMAX, CInt(MaxMixComponents))     '   H0
        ReDim FMXS0(IRFMXMAX, CInt(MaxMixComponents))     '   S0 at Mixture Critical Density
        ReDim FMXLRH(IRFMXMAX, CInt(MaxMixComponents))    '   At mixture critical density for Rho
        ReDim FMXSG(IRFMXMAX, CInt(MaxMixComponents))     '   Calculated inputs per fluid
        ReDim FMXVMU(IRFMXMAX, CInt(MaxMixComponents))    '      Vmu values per fluid
        ReDim FMXVK(IRFMXMAX, CInt(MaxMixComponents))     '      Thermal Cond per fluid

    End Sub

    ''' <summary>
    ''' JLTHRM is recomputed on every call, but JCP0 and JVV are only ever raised to 1 here. A 1
    ''' left from an earlier call therefore persists.
    ''' </summary>
    Private Sub CpExIndicators()
        '----------------------------------------------------------------------
        '---! THIS SUBROUTINE DEFINES INDICATORS FOR USE
        '----------------------------------------------------------------------
        JLTHRM = CType(0, Int16)
        'THE VARIABLE JLTHRM TELLS THE ROUTINE EOS THAT THE L VARIABLES ARE
        'REQUIRED FOR EITHER H* OR S*
        If JLH = 1 Or JLS = 1 Then JLTHRM = CType(1, Int16)
        '-----------------------------------------------------------------------
        ' THESE STATEMENTS CONTROL CP0 CALCULATION
        If JLH = 1 Or JLS = 1 Or JVH = 1 Or JVS = 1 Or JVCP = 1 Then JCP0 = CType(1, Int16)

        '-----------------------------------------------------------------------
        If JVK = 1 Then JVV = CType(1, Int16)
        'NO FURTHER STATEMENTS NEEDED FOR VV AND VK

    End Sub
    Private Sub CpExNewMixture()
        '----------------------------------------------------------------------
        '---THE FOLLOWING PARAMETERS MUST BE SET IN LINE WITH NEW MIX
        '----------------------------------------------------------------------
        Dim IRP As Int16
        'Preset All Data to blanks first
        For IRP = CType(1, Int16) To JMIXMAX
            ' The clear runs over the old JMIXMAX, before it is set to 2 below.
            IRS(IRP) = 0 : PER(1, IRP) = 0.0F : PER(2, IRP) = 0.0F
        Next
        'THE FOLLOWING STATEMENTS ARE REQUIRED TO DEFINE A FMX MIXTURE
        'THEN FILL IRS(I) FOR THE INDIVIDUAL MIXTURE NUMBER
        'THEN SET JMIXMAX FOR THE NUMBER OF COMPONENTS IN THE MIXTURE 
        'BELOW IS MIXTURE IR=357 AND IR=161
        '----------------------------------------------------------------------
        If JDBM = 1 Then
            ' JDBM = 1 selects record IRMIX; otherwise IRFMX is set to 1.
            IRMIX = CType(1001, Int16)
        Else
            IRFMX = CType(1, Int16)        'Uses Pure Fluid Model and Property Limits
        End If
        ' JMIXMAX, IRS and PERMIX must all be set before FmxControl. The fractions 0.4 and 0.6 sum
        ' to 1.
        JMIXMAX = CType(2, Int16)
        IRS(1) = CType(357, Int16)
        IRS(2) = CType(161, Int16)
        JMIXUNIT = CType(1, Int16)
        PERMIX(1) = 0.4
        PERMIX(2) = 0.6
        'UPDATE THE FMX VALUES AFTER Changes are made
        Call FmxControl()
        '-----------------------------------------------------------------------
        If JMIXERR > 0 Then
        End If

    End Sub

    ''' <summary>
    ''' JPROPERR is set from the input limits, but the calculation runs regardless of its value.
    ''' Codes are 1 for low T, 2 for high T, 3 for low P and 4 for high P. Checks run in order, so
    ''' the last failing one wins; low T with high P reports 4.
    ''' </summary>
    Private Sub CpExPropCalc()
        '----------------------------------------------------------------
        '--- PURPOSE CHECK THE INPUT LIMITS AND CALCULATE THE PROPERTIES
        ' ALSO MAKE CALCS IF SUBCRITICAL AND PSAT OPTION SET
        '   INPUT IN CSU PRECEDING CALLING SUBROUTINE
        '          PR OR P, AND T (VIA JSATOPT)
        '----------------------------------------------------------------
        If IR > CType(600, Int16) And IR < CType(751, Int16) Then
            JPROPERR = 0
            If T < TLO Then JPROPERR = 1
            If T > THI Then JPROPERR = 2
            PropCalc2()
        Else
            JPROPERR = 0
            ' A JSAT other than 1 or 2 calculates nothing and leaves JPROPERR at 0.
            Select Case JSAT
                Case 1
                    'NON-SATURATED: T AND P GIVEN
                    If T < TLO Then JPROPERR = 1
                    ' The single-phase upper T limit is fixed at 1300, not THI.
                    If T > 1300.0F Then JPROPERR = 2
                    If P < PMIN Then JPROPERR = 3
                    If P > PMAX Then JPROPERR = 4
                    TR = T / TC
                    PR = P / PC
                    PropCalc()
                Case 2
                    'SATURATED: PSAT FROM T OR TSAT FROM P
                    If JSATOPT = 1 Then
                        If T < TLO Then JPROPERR = 1
                        ' On the saturated path T is capped at TC and P at PC instead of PMAX,
                        ' since saturation exists only below the critical point.
                        If T > TC Then JPROPERR = 2
                        TR = T / TC
                        PSatCalc()
                        P = PSat
                        PR = P / PC
                    Else
                        If P < PMIN Then JPROPERR = 3
                        If P > PC Then JPROPERR = 4
                        PR = P / PC
                        ' TSatCalc does not set TR when it clamps, so TR is recomputed here from
                        ' the returned TSAT.
                        TSatCalc()
                        T = TSAT
                        TR = T / TC
                    End If
                    PropCalc()
            End Select
        End If
    End Sub

    Private Sub CpExRecallProps()
        '-----------------------------------------------------------------
        '    PURPOSE-CONTROL FOR READ OF DATABASE IN PROPERTY TABLES ARRAYS
        '    FMX DATABASE IS PRIMARY DATABASE FOR MIXTURES
        '-----------------------------------------------------------------
        If JDBM = 1 Then              'DBM FLUIDS
            ' This uses the same IR 601..750 split as CpExPropCalc, so PropRead2 stays paired with
            ' PropCalc2.
            If IR > CType(600, Int16) And IR < CType(751, Int16) Then
                PropRead2()
            Else
                PropRead()
            End If
        Else
            '----------------------------------------------------------------------
            '    READ VARIABLES INTO ORIGINAL PROPERTY ARRAY
            FmxPropRead()
        End If

    End Sub
    ''' <summary>
    ''' This rebuilds the mixture only for the CP2015 database, when CBalance is True and
    ''' ReinitializeChempak agrees. Index addresses PipeObj for pipes and JctObj for every other
    ''' ObjType.
    ''' </summary>
    Friend Sub AFTSetConcentrations(ByVal NPureFluids As Int32, ByVal Index As Integer, ByVal ObjType As ComponentData.objtypesEnum, ByVal CBalance As Boolean)
        'Sets the global mass fraction values to that of the component at each iteration
        'Only used when fluid 1 is a mixture.
        'If true, reinitialize the chempak arrays and CHEMPAK constants   

        Dim NCmp As Integer, Sum As Single

        If ComponentData.SystemData.DatabaseSource <> AFT_Fluid_Database.DBase_CP2015 Then Exit Sub
        If CBalance = False Then Exit Sub
        If CBalance = True Then
            If SOLVMOD2.ReinitializeChempak(Index, ObjType) = False Then Exit Sub
        End If

        Sum = 0
        ' Only PERMIX(1..NPureFluids) is filled; higher entries keep their earlier values.
        For NCmp = 1 To NPureFluids
            If ObjType = ComponentData.objtypesEnum.objtypePipe Then
                PERMIX(NCmp) = GlobalDeclarations.PipeObj(Index).OutputConc(NCmp)
            Else
                PERMIX(NCmp) = GlobalDeclarations.JctObj(Index).OutputConc(NCmp)
            End If
            Sum = Sum + PERMIX(NCmp)
        Next NCmp
        ' When all concentrations are zero, the previous mixture state is kept and FmxControl is
        ' not run.
        If Sum = 0 Then
            Exit Sub 'Fix null fluid problem
        End If

        ' The order matters: FmxControl rebuilds the mixture from PERMIX, CpExRecallProps reloads
        ' the tables, and UpdateSTPConditions then uses the reloaded data.
        Call FmxControl()
        Call CpExRecallProps()
        Call UpdateSTPConditions(Index, ObjType)

    End Sub

    ''' <summary>
    ''' Writes one row per swept value to Chempak_Test_Output.txt in the working directory,
    ''' replacing any earlier file.
    ''' </summary>
    Public Sub AFTDebug_ChempakSweep(PropToSweep As SolveMod.ChempakConstants, MinVal As Double, MaxVal As Double, StepVal As Double, PropToFix As SolveMod.ChempakConstants, FixedVal As Double)
        Dim RetMsg As Integer
        Dim BPSat As Integer = 0
        Dim ResetTriple As Int16 = 1
        Dim InterpPT As Boolean = False
        Dim Values As New List(Of List(Of Double))
        Dim Headers As New List(Of String)
        ' One of the two inputs must be the enum's zero member; otherwise nothing is written.
        If PropToSweep <> 0& And PropToFix <> 0& Then
            Debug.Print("One prop needs to be pressure")
            Exit Sub
        End If
        'headers
        Headers.Add(PropToFix.ToString)
        Headers.Add(PropToSweep.ToString)
        For Each tmp As SolveMod.ChempakConstants In [Enum].GetValues(GetType(SolveMod.ChempakConstants))
            Headers.Add(tmp.ToString)
        Next
        'populate list of lists
        Dim minP As Double = MinVal
        Dim maxP As Double = MaxVal
        Dim stepP As Double = StepVal
        Dim Sweepval As Double
        Dim NewVals As List(Of Double)
        Dim ReturnedVal As Double
        ' MaxVal is included only when a step lands on it, and a negative StepVal sweeps downward.
        ' For example, 1 to 2 step 0.5 gives 1, 1.5 and 2.
        For Sweepval = minP To maxP Step stepP
            NewVals = New List(Of Double)
            NewVals.Add(FixedVal) 'What to keep as constant
            NewVals.Add(Sweepval) 'Swept value
            For Each Prop As SolveMod.ChempakConstants In [Enum].GetValues(GetType(SolveMod.ChempakConstants))
                ' A temperature paired with pressure goes through the PT getter. Any other partner
                ' goes through ChempakPropertyFromP_Any, with pressure passed first.
                If PropToFix = SolveMod.ChempakConstants.CP_PRESSURE Then
                    If PropToSweep = SolveMod.ChempakConstants.CP_TEMPERATURE Then
                        ReturnedVal = AFTGetChempakPropertyPT(Prop, FixedVal, Sweepval, 0, RetMsg, BPSat, InterpPT, ResetTriple)
                    Else
                        ReturnedVal = SolveMod.ChempakPropertyFromP_Any(Prop, PropToSweep, FixedVal, Sweepval)
                    End If
                ElseIf PropToSweep = SolveMod.ChempakConstants.CP_PRESSURE Then
                    If PropToFix = SolveMod.ChempakConstants.CP_TEMPERATURE Then
                        ReturnedVal = AFTGetChempakPropertyPT(Prop, Sweepval, FixedVal, 0, RetMsg, BPSat, InterpPT, ResetTriple)
                    Else
                        ReturnedVal = SolveMod.ChempakPropertyFromP_Any(Prop, PropToFix, Sweepval, FixedVal)
                    End If
                End If
                NewVals.Add(ReturnedVal)
            Next
            Values.Add(NewVals)
        Next
        Using sw As New System.IO.StreamWriter("Chempak_Test_Output.txt")
            sw.WriteLine(String.Join(",", Headers))
            For Each envals As List(Of Double) In Values
                sw.WriteLine(String.Join(",", envals))
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Sweeps temperature at a fixed pressure and writes the rows to a file named after project
    ''' fluid 1, replacing any earlier file.
    ''' </summary>
    Public Sub AFTDebug_ChempakSweep2(TLow As Single, TStep As Single, TMax As Single)
        Dim RetMsg As Integer
        Dim BPSat As Integer = 0
        Dim ResetTriple As Int16 = 1
        Dim InterpPT As Boolean = False
        JINT = 1
        Dim Pressure As Double = 290.0754
        ' The getters receive temperatures scaled by 1.8. The temperature column divides by 1.8
        ' again, so it is on the same scale as TLow.
        Dim StartTemp As Double = TLow * 1.8
        Dim MaxTemp As Double = TMax * 1.8
        Dim TStepVal As Double = TStep * 1.8
        ' (TMax - TLow) / TStep is rounded to an Integer, and the loop runs NumLoops + 1 times:
        ' 300 to 400 step 10 gives 11 rows.
        Dim NumLoops As Integer = (TMax - TLow) / TStep
        Dim CurrTemp As Double
        Dim Headers As New List(Of String)
        Headers.Add("Pressure INPUT - bar")
        Headers.Add("Temperature INPUT - K")
        Headers.Add("Density - kg/m3")
        Headers.Add("Specific Heat at Constant Pressure - kJ/kg-K")
        Headers.Add("Thermal Conductivity - W/m-K")
        Headers.Add("Isentropic Bulk Modulus - bar")
        Headers.Add("Dynamic Viscosity - centipoise")
        Headers.Add("Vapor Pressure - bar")
        Dim AllVals As New List(Of List(Of Double))
        For i As Integer = 0 To NumLoops
            CurrTemp = StartTemp + (i * TStepVal)
            Dim EnVals As New List(Of Double)
            ' Pressure is fixed, so this column repeats the same value on every row.
            EnVals.Add(Pressure / 100000.0 / 0.0001450377)
            EnVals.Add(CurrTemp / 1.8)
            EnVals.Add(AFTGetChempakPropertyPT(SolveMod.ChempakConstants.CP_DENSITY, Pressure, CurrTemp, 0, RetMsg, BPSat, InterpPT, ResetTriple) / 0.06242796548856326)
            EnVals.Add(AFTGetChempakPropertyPT(SolveMod.ChempakConstants.CP_SPECHEAT_P, Pressure, CurrTemp, 0, RetMsg, BPSat, InterpPT, ResetTriple) / 0.00023900575509760996 / 1000.0)
            EnVals.Add(AFTGetChempakPropertyPT(SolveMod.ChempakConstants.CP_CONDUCTIVITY, Pressure, CurrTemp, 0, RetMsg, BPSat, InterpPT, ResetTriple) / 0.5781761089702667)
            EnVals.Add(AFTGetChempakPropertyPT(SolveMod.ChempakConstants.CP_SONIC_VELOCITY, Pressure, CurrTemp, 0, RetMsg, BPSat, InterpPT, ResetTriple) / 0.0001450377 / 100000.0)
            EnVals.Add(AFTGetChempakPropertyPT(SolveMod.ChempakConstants.CP_VISCOSITY, Pressure, CurrTemp, 0, RetMsg, BPSat, InterpPT, ResetTriple) * Convert_From_lbm_p_sec_ft("centipoise"))
            EnVals.Add(AFTGetChempakPropertyPT(SolveMod.ChempakConstants.CP_PRESSURE, Pressure, CurrTemp, -1, RetMsg, BPSat, InterpPT, ResetTriple) / 0.0001450377 / 100000.0)
            AllVals.Add(EnVals)
        Next i
        Dim STFileName As String
        STFileName = "ChempakOutput_" & ComponentData.SystemData.ProjectFluid(1).FluidName & ".txt"
        Using sw As New System.IO.StreamWriter(STFileName)
            sw.WriteLine(String.Join(",", Headers))
            For Each envals As List(Of Double) In AllVals
                sw.WriteLine(String.Join(",", envals))
            Next
        End Using
        System.Diagnostics.Debug.Print("Wrote " + AllVals.Count.ToString + " values.")
    End Sub
#End Region
End Module
