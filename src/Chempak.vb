Partial Module Chempak

#Region "	Working Variables	"

	Private A40 As String

	Private TLO As Single
	Private THI As Single
	Private TF As Single
	Private TB As Single
	Private MW As Single
	Private Z As Single
	Private TC As Single
	Private PC As Single
	Private VC As Single
	Private OM As Single
	Private DPM As Single
	Private ZC As Single
	Private DTREF As Single
	Private R As Single
	Private R0 As Single
	Private G As Single
	Private PI As Single
	Private Num As Single
	Private TMIN As Single
	Private TMAX As Single
	Private TLMAX As Single
	Private TVMAX As Single
	Private PMIN As Single
	Private PMAX As Single
	Private TCVMU As Single
	Private PCVMU As Single
	Private VCVMU As Single
	Private ZCVMU As Single
	Private TCVK As Single
	Private PCVK As Single
	Private VCVK As Single
	Private ZCVK As Single

	Private IVCRIT As Short      ' PARAMETER USED FOR SETTING THE NUMBER OF VAPOR PROPERTY INTERPOLATIONS
	Private ILCRIT As Short
	Private ILIQ As Short
	Private INDIC As Short
	Private IC162 As Short

	Private TR As Single         ' REDUCED TEMPERATURE
	Private PR As Single         ' REDUCED PRESSURE

	Private T As Single
	Private P As Single
	Private TSat As Single
	Private PSat As Single
	Private V As Single
	Private Cp As Single
	Private Cv As Single
	Private Ga As Single
	Private H As Single
	Private S As Single
	Private Mu As Single
	Private CpCv As Single
	Private Lam As Single
	Private Sg As Single
	Private Yfact As Single
	Private Cp0 As Single
	Private Cv0 As Single
	Private H0 As Single
	Private S0 As Single
	Private H0ZERO As Single
	Private S0ZERO As Single
	Private DS As Single
	''' <summary>
	''' DH is Double while H is Single, so Eos narrows the enthalpy sum with CSng.
	''' </summary>
	Private DH As Double
	Private DCP As Single
	Private DCV As Single
	Private DHZERO As Single
	Private DSZERO As Single
	Private TZERO As Single
	Private PZERO As Single
	Private LRH As Single
	Private LV As Single
	Private LBE As Single
	Private LZ As Single
	Private LCP As Single
	Private LH As Single
	Private LS As Single
	Private LMU As Single
	Private LK As Single
	Private LPRL As Single
	Private VV As Single
	Private VCP As Single
	Private VCV As Single
	Private VGA As Single
	Private VH As Single
	Private VS As Single
	Private VMU As Single
	Private VK As Single

	Private PrStore As Single
	Private TrStore As Single
	Private E0 As Single
	Private OmRat As Single
	Private OmRatW As Single

	Private IGG1 As Short
	Private IGG2 As Short
	Private IGG3 As Short
	Private IGG4 As Short

	Private NLP As Single
	Private NHP As Single
	Private MHP As Single
	Private PHP As Single
	Private QHP As Single
	Private LKA0 As Single
	Private LKA1 As Single
	Private LKA2 As Single
	Private LKA3 As Single
	Private LKB0 As Single
	Private LKB1 As Single
	Private LKB2 As Single
	Private LKB3 As Single
	Private LKC0 As Single
	Private LKC1 As Single
	Private LKC2 As Single
	Private LKC3 As Single
	Private VL As Single
	Private VZ As Single
	Private ZL As Single
	Private ZV As Single

	Private IZERO As Short
	Private JZERO As Short
	Private JNP As Short
	Private JNT As Short

	Private Z1L As Single
	Private Z2L As Single
	Private Z3L As Single
	Private Z1V As Single
	Private Z2V As Single
	Private Z3V As Single
	Private Z1LSAT As Single
	Private Z2LSAT As Single
	Private Z3LSAT As Single
	Private Z1VSAT As Single
	Private Z2VSAT As Single
	Private Z3VSAT As Single
	Private V1L As Single
	Private V2L As Single
	Private V3L As Single
	Private V1V As Single
	Private V2V As Single
	Private V3V As Single
	Private ES1 As Single
	Private ES2 As Single
	Private ES3 As Single

	Private RRW As Double
	Private RW As Double
	Private TW As Double
	Private ERW As Double
	Private EW As Single
	Private PCW As Single
	Private RCW As Single
	Private TDW As Single
	Private RDW As Single
	Private SC As Single
	Private HC As Single
	Private TQW As Single
	Private PW As Single
	Private TCW As Single

	Private TLOR As Single
	Private TMXMIN As Single
	Private TMXMAX As Single
	Private Sum As Single
	Private Sum1 As Single
	Private Sum2 As Single
	Private Sum3 As Single
	Private T1 As Single
	Private T2 As Single
	Private A As Single
	Private B As Single
	Private VR As Single
	Private PB As Single
	Private Frac As Single
	Private TB0 As Single
	Private TB2 As Single
	Private FX As Single
	Private FDX As Single
	Private GnCorr As Single
	Private Delta As Single
	Private DeltaII As Single
	Private DeltaJJ As Single
	Private DeltaAcid As Single
	Private DeltaHC As Single
	Private NP As Single
	Private NQ As Single
	Private DT As Single
	Private X As Single
	Private XF As Single
	Private Y As Single
	Private QP As Single
	Private N As Single
	Private M As Single
	Private AC As Single
	Private DelG As Single
	Private DelH As Single
	Private PRSAT As Single
	Private LMC As Single
	Private LMB As Single
	Private LMA As Single
	Private LPR As Single
	Private LPS As Single
	Private LPVR As Single
	Private SS As Single
	Private EsLvSat As Single
	Private EsLcpSat As Single
	Private EsLcvSat As Single
	Private EsLhSat As Single
	Private EsLsSat As Single
	Private EsLv As Single
	Private EsLcp As Single
	Private EsLcv As Single
	Private EsLh As Single
	Private EsLs As Single
	Private EsVv As Single
	Private EsVcp As Single
	Private ESVCv As Single
	Private EsVh As Single
	Private EsVs As Single
	Private L As Single
	Private L1 As Single
	Private L2 As Single
	Private L3 As Single
	Private L4 As Single
	Private F As Single
	Private FD As Single
	Private AA As Single
	Private BB As Single
	Private CC As Single
	Private DD As Single
	Private TrK As Single
	Private PrK As Single
	Private EhV As Single
	Private EhVc As Single
	Private EhCv0 As Single
	Private Vred As Single
	Private Vplus As Single
	Private Tplus As Single
	Private EhTh As Single
	Private EhPh As Single
	Private EhF As Single
	Private EhH As Single
	Private EhHh As Single
	Private T0 As Single
	Private Rh0 As Single
	Private VK2 As Single
	Private VK3 As Single
	Private Eta0 As Single
	Private EtaStar As Single
	Private VkStar As Single
	Private P1 As Single
	Private P2 As Single
	Private P3 As Single
	Private P4 As Single
	Private TR1 As Single
	Private TR2 As Single
	Private TR3 As Single
	Private TR4 As Single
	Private VL1 As Single
	Private VL2 As Single
	Private VL3 As Single
	Private VL4 As Single
	Private TRMU As Single
	Private PRMU As Single
	Private K0 As Single
	Private FP0 As Single
	Private FQ0 As Single
	Private FP As Single
	Private FQ As Single
	Private AHP As Single
	Private BHP As Single
	Private CHP As Single
	Private DHP As Single
	Private EHP As Single
	Private FHP As Single
	Private YHP As Single
	Private Z1 As Single
	Private Z2 As Single
	Private ZV1 As Single
	Private ZV2 As Single
	Private ZV3 As Single
	Private ZV4 As Single

	Private MXNAME As String
	Private XZ As String

	Private ITab As Short
	Private JTab As Short
	Private IGN As Short
	Private JGN As Short
	Private IfMethanol As Short
	Private IfEthanol As Short
	Private IfAlcohol As Short
	Private IfChlorine As Short
	Private JCT As Short         ' AS MULTIPLE COMPONENT CRITERION PARAMETER
	Private ICAT As Short
	Private JNUM As Short
	Private JSAT2 As Short
	Private ILC As Short
	Private ITR As Short

	Private LRBS(5) As Single    ' LRB COEFFICIENTS WITH ADDITIONS
	Private LRB5S(3) As Single   ' LRB5 COEFFICIENTS ADDITIONS
	Private LRCS(2) As Single    ' LRC COEFFICIENTS ADDITIONS

	Private BBS(2) As Single
	Private CCS(2) As Single
	Private DDS(2) As Single
	Private EES(2) As Single
	Private DBB(2) As Single
	Private DCC(2) As Single
	Private DDD(2) As Single
	Private ZZ(2) As Single
	Private GTERM(2) As Single
	Private ETERM(2) As Single
	Private DFDT(2) As Single
	Private DFDV(2) As Single
	Private DPDV(2) As Single
	Private DPDT(2) As Single
	Private DVDT(2) As Single
	Private DHS(3) As Double
	Private DSS(3) As Single
	Private DCPS(3) As Single
	Private DCVS(3) As Single
	Private PERTOT(2) As Single

#End Region

#Region "	Dimensions	"

	'   VARIABLES WHICH DEPEND ON INPUT DISKETTE

	Private FMXPER(,,) As Single  'PERMISSIBLE MIXTURE COMPONENT CONCENTRATION (MAX,MIN,START)
	Private JFMXIND(,) As Single  'INDICATOR FOR LIQUID MIXTURE COMPONENT ON DISKETTE
	Private FMXCON(,) As Single  'MIXTURE COMPONENT CONSTANT TABLE ON DISKETTE (CP0,H0,S0,LRH,SG)
	Private FMXCRIT(,) As Single 'MIXTURE COMPONENT CRITICAL CONSTANT TABLE ON DISKETTE (TC,PC,VC,ZC,OM,DPM,ZC,DT)
	Private FMXLK(,) As Single  'MIXTURE COMPONENT LIQ THERMAL CONDUCT. COEFFS ON DSKT
	Private FMXLCP(,) As Single  'MIXTURE COMPONENT LIQ HEAT CAPACITY COEFFS ON DSKT
	Private FMXLMU(,) As Single  'MIXTURE COMPONENT LIQ VISCOSITY CAPACITY COEFFS ON DSKT
	Private FMXPVP(,) As Single  'MIXTURE COMPONENT VAPOR PRES COEFFS ON DSKT
	Private FMXCP0(,) As Single  'MIXTURE COMPONENT GASS HEAT CAPACITY COEFFS ON DSKT
	Private FMXH0(,) As Single  'MIXTURE COMPONENT GAS ENTHALPY COEFFS ON DSKT
	Private FMXS0(,) As Single  'MIXTURE COMPONENT GAS ENTROPY COEFFS ON DSKT
	Private FMXLRH(,) As Single  'MIXTURE COMPONENT LATENT HEAT COEFFS ON DSKT
	Private FMXSG(,) As Single  'MIXTURE COMPONENT LIQ SPECIFIC GRAVITY COEFFS ON DSKT
	Private FMXVMU(,) As Single  'MIXTURE COMPONENT GASS VISCOSITY COEFFS ON DSKT
	Private FMXVK(,) As Single  'MIXTURE COMPONENT GASS THERMAL CONDUCT. COEFFS ON DSKT
	Private FMXNAME() As String 'MIXUTURE COMPONENT NAME FROM DISKETTE

	' VARIABLES WHICH DEPEND ON USER INPUT

	Private IRS() As Short 'SORTED MIXTURE COMPONENT INDICES
	Private PER(,) As Single '2D ARRAY USED AT INPUT TIME TO COMMUNICATE WITH USER (NOT USED BY SUBROUTINE)
	Private PERMIX() As Single  'FINAL MIXTURE COMPONENT CONCENTRATIONS
	Private THMIX() As Single  'NORMAL BOILING POINT
	Private MWMIX() As Single  'MOLECULAR WEIGHT
	Private TLOMIX() As Single  'LOW TEMPERATURE LIMIT
	Private THIMIX() As Single  'HIGH TEMPERATURE LIMIT
	Private TCMIX() As Single  'CRITICAL TEMPERATURE
	Private PCMIX() As Single  'CRITICAL PRESSURE
	Private VCMIX() As Single  'CRITICAL VOLUME
	Private OMMIX() As Single  'ACENTRIC FACTOR
	Private ZCMIX() As Single  'CRITICAL COMPRESSIBILITY FACTOR
	Private JCTMIX() As Short  'assigned temporary values, which are reset to 1 or 2 on exit from EOS routine (called once for each component) for phase 1 or 2 respectively
	Private JPLMIX() As Short  'phase loops, number of phases considered for component on input from EOS class
	Private JPL2MIX() As Short 'flag for the single liquid solid phase or the final mixture polynomial coefficients
	Private YFACTMIX() As Single 'mixture H0,LRH,S0 exception function Y values for polynomial calcs.

	Private MLCP(,) As Single 'LIQUID HEAT CAPACITY COEFF. (FINAL MIXTURE COEFF. ARE IN VECTOR LCPF)
	Private MLMU(,) As Single 'LIQUID VISCOSITY COEFF. (FINAL MIXTURE COEFF. ARE IN VECTOR LMUF)
	Private MLTH(,) As Single 'LIQUID THERMAL CONDUCTIVITY COEFF. (FINAL MIXTURE COEFF. ARE IN VECTOR LKF)
	Private MLK(,) As Single 'LIQUID THERMAL CONDUCTIVITY COEFF. TO BE USED FROM MODIFICATION FOR
	'MIXTURE COMPONENT COMPLETING INTERACTION PAIR OR EMPIRICAL MIXING RULE
	Private MPVP(,) As Single 'LIQUID VAPOR PRESSURE COEFFS.  (FINAL MIXTURE COEFFS ARE IN VECTOR PVPF)

	Private MCP0(,) As Single 'PERFECT GAS HEAT CAPACITY COEFFS.
	Private MH0(,) As Single 'PERFECT GAS ENTHALPY COEFFS.
	Private MS0(,) As Single 'PERFECT GAS ENTROPY COEFFS.
	Private MLRH(,) As Single 'LATENT HEAT COEFFS.


	Private MVK(,) As Single 'VAPOR THERMAL CONDUCTIVITY COEFFS.
	Private MVMU(,) As Single 'VAPOR VISCOSITY COEFFS.

	Private MXCP0F() As Single 'PERFECT GAS HEAT CAPACITY FINAL PER-COMPONENT
	Private MXH0F() As Single  'PERFECT GAS ENTHALPY FINAL PER-COMPONENT
	Private MXS0F() As Single  'PERFECT GAS ENTROPY FINAL PER-COMPONENT
	Private ZCLK() As Single  'CRITICAL COMPRESSIBILITY SAVED ONLY FOR RETRIEVAL NOT CALCULATED OR USED
	Private VCLK() As Single  'CRITICAL VOLUME FINAL DISKETTE (SAVED ONLY FOR RETRIEVAL)
	Private MXLCPF() As Single  'FINAL LIQUID HEAT CAPACITY COEFFS AFTER PROCESSING OF COMPONENT LISTING TO BE SAVED
	Private MXLKF() As Single  'FINAL LIQUID THERMAL CONDUCTIVITY COEFFS AFTER COMPONENT LISTING PROCESSING TO BE SAVED
	Private MXLRHF() As Single  'FINAL LATENT HEAT COEFFS AFTER COMPONENT LISTING PROCESSING
	Private MXPVPF() As Single  'FINAL PERFECT VAPOR PRESSURE COEFFS AFTER COMPONENT LISTING PROCESSING
	Private MXLMUF() As Single  'FINAL LIQUID VISOCSITY COEFFS AFTER COMPONENT LISTING PROCESSING
	Private MXSGF() As Single  'FINAL LIQUID DENSITIES AFTER COMPONENT LISTING PROCESSING
	Private Phi(,) As Single  'VOLUME FRACTIONS FOR VISCOSITY AND THERMAL CONDUCTIVITY CALCULATIONS
	Private MXVMUF() As Single  'FINAL MIXING MIXTURE VAPOR VISCOSITY COEFF.
	Private MXVKF() As Single  'FINAL MIXING MIXTURE VAPOR THERMAL CONDUCTIVITY COEFFICIENTS
	Private VKS() As Single  'FINAL MIXING MIXTURES' COMPONENT VAPOR THERMAL CONDUCTIVITY COEFFS.
	Private VMUS() As Single  'FINAL MIXING MIXTURES' COMPONENT VAPOR VISCOSITY COEFFS.

	'CONSTANTS USED IN VISCOSITY AND THERMAL CONDUCTIVITY CORRESPONDING STATES CALCULATIONS

	Private MXLMURED(,) As Single  'REDUCED LIQUID VISCOSITY LOG MU*  COMPONENT VALUES
	Private MXLKRED(,) As Single  'SIMILARLY REDUCED LIQUID THERMAL CONDUCTIVITY K* COMPONENT VALUES
	Private MXLRHRED(,) As Single  'SIMILARLY REDUCED LIQUID DENSITY RHO COMPONENT VALUES
	Private MXLCPRED(,) As Single  'SIMILARLY REDUCED LIQUID HEAT CAPACITY CP COMPONENT VALUES

	Private MXLMUACT(,) As Single  'LIQUID VISCOSITY CORRESPONDING VALUES ACTUAL
	Private MXLKACT(,) As Single  'LIQUID THERMAL CONDUCTIVITY CORRESPONDING VALUES
	Private MXLRHACT(,) As Single  'LIQUID DENSITY CORRESPONDING VALUES
	Private MXLCPACT(,) As Single  'LIQUID HEAT CAPACITY CORRESPONDING VALUES


	'  DENSITY AT GIVEN TEMPERATURE, PRESSURE, COMPOSITION

	Private DTACT As Single   'FINAL LIQUID MIXTURES' CALCULATED DENSITY (CALCULATION TEMPERATURE)
	Private TLACT As Single   'CALCULATION TEMPERATURE DENSITY EQUATION ~TEMP AT WHICH LIQ DENSITY CALCULATED
	Private DTRED As Single   'FINAL SATURATED LIQUID REDUCED DENSITY (REDUCING TEMPERATURE)
	Private TLRED As Single  'REDUCING TEMPERATURE DENSITY EQUATION ~TEMP OF THE REDUCED DENSITY

	Private VPAR(,) As Single  'POLYNOMIAL PARAMETERS FOR ESTIMATING EXCESS VOLUME
	Private VG(,) As Single  'EXCESS VOLUME VS VOLUME FRACTION COORDINATES FOR GRAPH PLOT
	Private FI() As Single  'MIXING MIXTURE COMPONENT VOLUME FRACTION
	Private MaxMixComponents As Single 'MAXIMUM NUMBER OF COMPONENTS IN A MIXTURE.

#End Region

#Region "Corrections for FORTRAN Term conversion to VBasic shortcut term issues"

	''' <summary>
	''' The first bound matches TTAB (0 to 50) and the second matches PTAB (0 to 35).
	''' </summary>
	Private LV1(50, 35) As Single
	Private LV2(50, 35) As Single
	Private LV3(50, 35) As Single
	Private VZ1(50, 35) As Single
	Private VZ2(50, 35) As Single
	Private VZ3(50, 35) As Single

	Private LDH1(50, 35) As Single
	Private LDH2(50, 35) As Single
	Private LDH3(50, 35) As Single
	Private VDH1(50, 35) As Single
	Private VDH2(50, 35) As Single
	Private VDH3(50, 35) As Single

	Private LDS1(50, 35) As Single
	Private LDS2(50, 35) As Single
	Private LDS3(50, 35) As Single
	Private VDS1(50, 35) As Single
	Private VDS2(50, 35) As Single
	Private VDS3(50, 35) As Single

	Private VDCP1(50, 35) As Single
	Private VDCP2(50, 35) As Single
	Private VDCP3(50, 35) As Single
	Private VDCV1(50, 35) As Single
	Private VDCV2(50, 35) As Single
	Private VDCV3(50, 35) As Single

	''' <summary>
	''' Uses the same grid as the departure tables. Eos subtracts the interpolated value from the
	''' entropy.
	''' </summary>
	Private AFT_PS_CORRECTION_TABLE(50, 35) As Single

	Private PTAB(35) As Single  ' INDEP. VARIABLE VECTOR  PRESSURE INTERPOLATION SCHEME (SORTED IN INCREASING ORDER)
	Private TTAB(50) As Single  ' INDEP. VARIABLE VECTOR  TEMPERATURE INTERPOLATION SCHEME (SORTED IN INCREASING ORDER)
	Private LMAS(5) As Single  ' LMA COEFFICIENTS WITH ADDITIONS
	Private LMBS(5) As Single   ' LMB COEFFICIENTS WITH ADDITIONS

	Private CP0S(11) As Single   ' IDEAL GAS HEAT CAPACITY COEFFICIENTS
	Private H0S(11) As Single   ' IDEAL GAS ENTHALPY COEFFICIENTS
	Private S0S(11) As Single   ' IDEAL GAS ENTROPY COEFFICIENTS

	Private LCPS(11) As Single  ' SATURATED LIQUID HEAT CAPACITY COEFFICIENTS
	Private LRHS(11) As Single  ' SATURATED LIQUID DENSITY COEFFICIENTS
	Private LMUS(11) As Single  ' SATURATED LIQUID VISCOSITY COEFFICIENTS
	Private LKS(11) As Single   ' SATURATED LIQUID THERMAL CONDUCTIVITY COEFFICIENTS
	Private LHS(11) As Single   ' SATURATED LIQUID H0 COEFFICIENTS
	Private LSS(11) As Single   ' SATURATED LIQUID S0 COEFFICIENTS
	Private PVPS(11) As Single  ' SATURATED LIQUID HEAT VAPOR PRESSURE COEFFICIENTS
	Private SGS(11) As Single   ' SATURATED LIQUID SPECIFIC GRAVITY COEFFICIENTS

	Private LMCS(8) As Single   ' LMC COEFFICIENTS WITH ADDITIONS


	Private B1(2) As Single     ' (FORTRAN NAME B11,B21, AND B31)
	Private B2(2) As Single     ' (FORTRAN NAME B12,B22, AND B32)
	Private B3(2) As Single     ' (FORTRAN NAME B13,B23, AND B33)
	Private B4(2) As Single     ' (FORTRAN NAME B14,B24, AND B34)

	Private C1S(2) As Single    ' (FORTRAN NAME C11S, C21S, AND C31S)
	Private C2S(2) As Single    ' (FORTRAN NAME C12S, C22S, AND C32S)
	Private C3S(2) As Single    ' (FORTRAN NAME C13S, C23S, AND C33S)
	Private C4S(2) As Single    ' (FORTRAN NAME C14S, C24S, AND C34S)

	Private D1S(2) As Single    ' (FORTRAN NAME D11S, D21S, AND D31S)
	Private D2S(2) As Single    ' (FORTRAN NAME D12S, D22S, AND D32S)

	Private BETA(2) As Single   ' (FORTRAN NAME B1 B2 B3)
	Private GAMMA(2) As Single  ' (FORTRAN NAME GM1 GM2 GM3)

	Private IR As Short       'RETRIALS COUNT (USED IN BOTH EOS AND VISCOS SUBROUTINES)
	Private IRFMX As Short    ' REDUNDANT EOS NAME
	Private IRMIX As Short    ' REDUNDANT VISCOSITY NAME


	' MORE CRITICAL LIQUID WORKING VARIABLES STORAGE VECTORS

	Private GG1 As Single   ' PARAMETER INDEPENDENT VARIABLE VECTOR AT CONDENSATION POINT
	Private GG2 As Single   ' PRESSURE INTERPOLATION SCHEME PROPERTY AT CONDENSATION  POINT
	Private GG3 As Single   ' TEMPERATURE INTERPOLATION SCHEME PROPERTY AT CONDENSATION  POINT
	Private GG4 As Single   ' PROPERTY AT BOTH TEMPERATURE AND PRESSURE INTERPOLATION AT CONDENSATION PT
	Private G1 As Single    ' TWICE THE CONDENSATION  POINT PARAMETER INDEPENDENT VARIABLE
	Private G2 As Single    ' CONDENSATION POINT
	Private G3 As Single    ' G2 * G2 COMBINED VECTOR
	Private G4 As Single    ' CONDENSATION POINT TIMES PARAMETER INDEP. VARIABLE TO RELINEARIZE DEFINE FUNCTION
	Private DG1 As Single   ' G1 * G1 COMBINED VECTOR (NOT REALLY CUBED IN SPITE OF NAME)
	Private DG2 As Single   ' LIQUID REGION PRESSURE INTERPOLATION SCHEME AT CONDENSATION POINT CUBED "FG1"
	Private DG3 As Single   ' LIQUID REGION TEMPERATURE INTERPOLATION SCHEME  AT CONDENSATION POINT CUBED "FG1"
	Private DG4 As Single   ' LIQUID REGION TEMPERATURE AND PRESSURE INTERPOLATION SCHEME AT CONDENSATION PT CUBED "FG1"

	Private IG1 As Short    ' REAL TO INTEGER OF GG1 (FORTRAN PROGRAM)
	Private IG2 As Short    ' REAL TO INTEGER OF GG2 (FORTRAN PROGRAM)
	Private IG3 As Short    ' REAL TO INTEGER OF GG3 (FORTRAN PROGRAM)
	Private IG4 As Short    ' REAL TO INTEGER OF GG4 (FORTRAN PROGRAM)


	' CRITICAL VAPOR WORKING VARIABLES STORAGE VECTORS

	Private FTS(4) As Single   ' EVAPORATION CURVE PRESSURE VECTOR
	Private FPS(4) As Single   ' EVAPORATION CURVE PRESSURE VECTOR

	Private ILOC(4) As Short   ' SAVED VAPOR PROPERTY COEFFICIENT INDICES

	Private ARR(4, 4) As Single  ' TMP STORE OF INTERP SCHEME FOR ALL VAP PAR PROP VECTOR AT ALL PLOTTED PT

	Private YY(4, 4) As Single   ' TMP STORE OF  VALUES Y(IP,JT,I) VALUES OF AN INTERP SCHEME FOR ALL VAPOR
	' PROPERTY VECTORS AT ALL POINTS FOR PLOTTING


	Private VR1(3) As Single   ' VAPOR PROPERTY CORRESPONDING VALUES VECTORS (Z IS ONLY NAMED ELEMENT)

	Private VR2(2) As Single   ' VAPOR PROPERTY CORRESP VALUES PLOTTED AS FIRST ARGUMENT EVAP CURVE
	Private VR3(2) As Single   ' VAPOR PROPERTY CORRESP VALUES PLOTTED AS SECOND ARGUMENT EVAP CURVE
	Private VR4(2) As Single   ' VAPOR PROPERTY CORRESP VALUES PLOTTED AS THIRD ARGUMENT EVAP CURVE
	Private VR5(2) As Single   ' VAPOR PROPERTY CORRESP VALUES PLOTTED AS FIRST ARGUMENT A PHASE PAIR
	Private VR6(2) As Single   ' VAPOR PROPERTY CORRESP VALUES PLOTTED AS SECOND ARGUMENT A PHASE PAIR
	Private VR7(2) As Single   ' VAPOR PROPERTY CORRESP VALUES PLOTTED AS THIRD ARGUMENT A PHASE PAIR

	Private TRSAT(22) As Single

	Private ZVSATS(3, 22) As Single
	Private VLSATS(3, 22) As Single

	Private OMR As Single      ' SOME COMPUTATIONS
	Private OMW As Single      ' SOME COMPUTATIONS

	' STEAM GENERATION WORKING VARIABLES STORAGE VECTORS

	Private YW(7) As Double    ' USED FOR CALCULATING MOTHER LIQUIDS INITIAL ESTIMATE
	Private YW1(7) As Double   ' USED FOR CALCULATING  MOTHER LIQUIDS INITIAL ESTIMATE AFTER FIRST ITERAT.
	Private YW2(7) As Double   ' USED FOR CALCULATING SCALED (+10) MOTHER LIQUIDS INITIAL ESTIMATE
	Private TPW(10) As Double  ' INTERMEDIATE COMBINATION OF CONSTANTS
	Private RPW(8, 2) As Double    ' INTERMEDIATE COMBINATION OF CONSTANTS
	Private RQW(8) As Double   ' INTERMEDIATE COMBINATION OF CONSTANTS PROPERTY OF SATURATED CATALYST WATER SYS
	Private ZW(8) As Double    ' INTERMEDIATE COMBINATION OF CONSTANTS
	Private ZW1(8) As Double   ' INTERMEDIATE COMBINATION OF CONSTANTS
	Private ZW2(8) As Double   ' INTERMEDIATE COMBINATION OF CONSTANTS

	Private CW(10) As Single   ' INTERMEDIATE COMBINATION OF CONSTANTS
	Private AW(10, 7) As Single    ' INTERMEDIATE COMBINATION OF CONSTANTS
	Private FFW(8) As Single   ' INTERMEDIATE COMBINATION OF CONSTANTS PROPERTY OF SATURATED CATAYST WATER SYS
	Private D7W(8, 7) As Single    ' INTERMEDIATE COMBINATION OF CONSTANTS
	Private D8W(8, 7) As Single    ' INTERMEDIATE COMBINATION OF CONSTANTS

	Private Ta As Single       ' REDUCED TEMPERATURE ON EVAPORATION CURVE
	Private DTab As Single     ' DIFFERENCE BETWEEN EVAP CURVE TC REDUCED TEMP AND TOTAL SYS REDUCED TEMP
	Private Dum As Single
	Private Dum1 As Single
	Private Dum2 As Single
	Private Dum3 As Single
	Private Dum4 As Single
	Private Dum5 As Single
	Private Del As Single
	Private Del1 As Single
	Private Del2 As Single
	Private Del3 As Single
	Private U0 As Single

	Private TDel As Single     ' USED BY MIX PER-COMPONENT VPP
	Private PDel As Single     ' USED BY MIX PER-COMPONENT VPP

	Private D12 As Single     ' EMPIRICAL SYSTEM CONSTANTS
	Private D13 As Single     ' EMPIRICAL SYSTEM CONSTANTS
	Private D14 As Single     ' EMPIRICAL SYSTEM CONSTANTS
	Private D23 As Single     ' EMPIRICAL SYSTEM CONSTANTS
	Private D24 As Single     ' EMPIRICAL SYSTEM CONSTANTS
	Private D34 As Single     ' EMPIRICAL SYSTEM CONSTANTS
	Private D1 As Single      ' EMPIRICAL SYSTEM CONSTANTS
	Private D2 As Single      ' EMPIRICAL SYSTEM CONSTANTS
	Private D3 As Single      ' EMPIRICAL SYSTEM CONSTANTS
	Private D4 As Single      ' EMPIRICAL SYSTEM CONSTANTS
	Private N01 As Single     ' EMPIRICAL SYSTEM CONSTANTS
	Private N02 As Single     ' EMPIRICAL SYSTEM CONSTANTS
	Private N03 As Single     ' EMPIRICAL SYSTEM CONSTANTS
	Private N04 As Single     ' EMPIRICAL SYSTEM CONSTANTS
	Private N1 As Single      ' EMPIRICAL SYSTEM CONSTANTS
	Private N2 As Single      ' EMPIRICAL SYSTEM CONSTANTS
	Private N3 As Single      ' EMPIRICAL SYSTEM CONSTANTS
	Private N4 As Single      ' EMPIRICAL SYSTEM CONSTANTS


	Private LP As Single      ' LIQ PHASE FRACTION


	Private A0 As Single      ' GN0 FUNCTION PARAMETERS
	Private A1 As Single      ' GN0 FUNCTION PARAMETERS
	Private A2 As Single      ' GN0 FUNCTION PARAMETERS
	Private A3 As Single      ' GN0 FUNCTION PARAMETERS


	' VANZYL AND GUNN WORKING VARIABLES STORAGE VECTORS

	Private EHTHS(4) As Single   ' EHTH COEFFICIENTS WITH ADDITIONS
	Private EHPHS(4) As Single   ' EHPH COEFFICIENTS WITH ADDITIONS
	Private EHA(7) As Single     ' EHA COEFFICIENTS WITH ADDITIONS
	Private EHB(4) As Single     ' EHB COEFFICIENTS WITH ADDITIONS
	Private EHC(9) As Single     ' EHC COEFFICIENTS WITH ADDITIONS


	' CRITICAL VAPOR PRES EQUILIBRIUM KEEP COEFFICIENTS

	Private ALP(7) As Single     ' PVP COEFFICIENTS WITH ADDITIONS
	Private AHPS(2) As Single    ' LH COEFFICIENTS WITH ADDITIONS
	Private BHPS(2) As Single    ' LH COEFFICIENTS WITH ADDITIONS
	Private CHPS(2) As Single    ' LH COEFFICIENTS WITH ADDITIONS
	Private DHPS(2) As Single    ' LH COEFFICIENTS WITH ADDITIONS
	Private FHPS(2) As Single    ' LH COEFFICIENTS WITH ADDITIONS


	Private JST As Short         ' SOLID PHASE PARAMETER INDICATOR
	Private JLST As Short        ' LIQ-SOLID PARAMETER INDICATOR
	Private JSAT As Short        ' SATURATION PARAMETER INDICATOR
	Private JINT As Short        ' ACCURACY OF INTERPOLATION KEEP
	Private JLV As Short         ' VAPOR LIQUID PHASES INDICATOR
	Private JLH As Short         ' ENTHALPY PARAMETER INDICATOR
	Private JLS As Short         ' ENTROPY PARAMETER INDICATOR
	Private JVV As Short         ' VAPOR PHASES PARAMETER INDICATOR
	Private JVH As Short         ' VAPOR ENTHALPY PARAMETER INDICATOR
	Private JVS As Short         ' VAPOR ENTROPY PARAMETER INDICATOR
	Private JVCP As Short        ' VAPOR HEAT CAPACITY PARAMETER INDICATOR
	Private JVCV As Short        ' VAPOR HEAT CAPACITY PARAMETER INDICATOR
	Private JLPC As Short
	Private JLK As Short

	Private JLMU As Short

	Private JVMU As Short
	Private JVK As Short

	Private JLTHRM As Short

	Private JCP0 As Short        ' USED IN BOTH VISCOSITY AND THERMAL CONDUCTIVITY SUBROUTINES
	Private JPH As Short


	Private JLCP As Short        ' HEAT CAPACITY PARAMETER INDICATOR
	Private JCOMP As Short       ' COMPRESSED LIQUID PARAMETER INDICATOR
	Private JPL As Short         ' USED PHASES EACH CAN HAVE PARAMETER INDICATOR
	Private JPL2 As Short        ' USED PHASES EACH CAN HAVE PARAMETER INDICATOR
	Private JDBM As Short
	Private JPROPERR As Short    ' PROPERTY ERROR CONDITIONS INDICATOR
	Private JSATOPT As Short     ' SATURATION OPTION, ESTABLISHED AT A SATURATION CONDITION POINT , NO OTHER

	Private IC16 As Short        ' INDEXER USED TWICE FOR SETTING UP PER ARRAY (ONLY RMIX USED FOR ERROR RETURN)
	Private IC161 As Short       ' INDEXER USED TWICE FOR SETTING UP PER ARRAY (NOT EVEN RMIX USED IN CALCS)

	' ...COMPONENTS OF A MIXED FLUID
	Private JMIXUNIT As Short    ' SPECIFYING MULTI-COMPONENT UNIT SPECIFIED IN OPTIONS
	Private JMIXMAX As Short     ' MAXIMUM NUMBER OF COMPONENTS IN THE MIXTURE
	Private IRFMXMAX As Short    ' MAXIMUM NUMBER OF FLUIDS COMPARE PROMPTS
	' ...MULTI_COMPONENT SUITE OF ERRORS
	Private JMIXERR As Short     ' MIXTURE RELATED ERROR CONDITIONS INDICATOR
	Private JMIXDSKMAX As Short  ' MAXIMUM NUMBER OF COMPONENTS INCLUDED ON THE FLUID DISKETTE

	Private JDB As Short         ' REDUNDANT VARIABLE USED BY CALLING ROUTINE

	Private P1SAT As Single      ' CALCULATED FLUID MIN TEMPERATURE VAPOR PRESSURE AT TR AND LESS THAN ONE
	Private P2SAT As Single      ' CALCULATED FLUID TRIPLE POINT VAPOR PRESSURE AT TR AND LESS THAN ONE
	Private P3SAT As Single      ' CALCULATED STEAM VAPOR PRESSURE AT TR AND LESS THAN ONE
	Private P1SR As Single       ' CALCULATED FLUID MIN TEMPERATURE REDUCED VAPOR PRESSURE AT TR AND LT ONE
	Private P2SR As Single       ' CALCULATED FLUID TRIPLE POINT REDUCED VAPOR PRESSURE AT TR AND LT ONE
	Private P3SR As Single       ' CALCULATED STEAM REDUCED VAPOR PRESSURE AT TR AND LESS THAN ONE

#End Region

	''' <summary>
	''' Sizes the per-component arrays with upper bound JMIXDSKMAX, so each holds JMIXDSKMAX + 1
	''' elements including index 0. The second bound comes from MaxMixComponents, a Single that CInt
	''' rounds half to even. ReDim without Preserve clears all contents, so this must run after both
	''' bounds are set and before any array is filled.
	''' </summary>
	Private Sub AFTDimArrays()
		ReDim MXCP0F(JMIXDSKMAX)
		ReDim MXH0F(JMIXDSKMAX)
		ReDim MXS0F(JMIXDSKMAX)
		ReDim ZCLK(JMIXDSKMAX)
		ReDim VCLK(JMIXDSKMAX)
		ReDim MXLCPF(JMIXDSKMAX)
		ReDim MXLKF(JMIXDSKMAX)
		ReDim MXLRHF(JMIXDSKMAX)
		ReDim MXPVPF(JMIXDSKMAX)
		ReDim MXLMUF(JMIXDSKMAX)
		ReDim MXSGF(JMIXDSKMAX)
		ReDim Phi(JMIXDSKMAX, JMIXDSKMAX)
		ReDim MXVMUF(JMIXDSKMAX)
		ReDim MXVKF(JMIXDSKMAX)
		ReDim VKS(JMIXDSKMAX)
		ReDim VMUS(JMIXDSKMAX)
		ReDim MXLMURED(JMIXDSKMAX, CInt(MaxMixComponents))
		ReDim MXLKRED(JMIXDSKMAX, CInt(MaxMixComponents))
		ReDim MXLRHRED(JMIXDSKMAX, CInt(MaxMixComponents))
		ReDim MXLCPRED(JMIXDSKMAX, CInt(MaxMixComponents))
		ReDim MXLMUACT(JMIXDSKMAX, CInt(MaxMixComponents))
		ReDim MXLKACT(JMIXDSKMAX, CInt(MaxMixComponents))
		ReDim MXLRHACT(JMIXDSKMAX, CInt(MaxMixComponents))
		ReDim MXLCPACT(JMIXDSKMAX, CInt(MaxMixComponents))
		ReDim VPAR(JMIXDSKMAX, 20)
		ReDim VG(JMIXDSKMAX, CInt(MaxMixComponents))
		ReDim FI(JMIXDSKMAX)
	End Sub

	Friend Function AFTCalcIsentropicBulkModulus(ByVal P As Double, ByVal T As Double, ByVal ErrorFlag As Integer) As Object
	End Function

	''' <summary>
	''' Interpolates departure tables at the current reduced temperature and pressure and weights
	''' the reference tables with ES1, ES2 and ES3. The result is turned into volume, Z, H and S,
	''' and also Cp, Cv and their ratio when JVCP = 1. JPH = 2 selects vapor; any other value
	''' selects liquid.
	''' </summary>
	Private Sub Eos()
		Dim PsCorrection As Single
		Dim ThreeParameter As Boolean

		E0 = 0.001F
		OmRat = OM / OMR
		OmRatW = OM / OMW
		' PR and TR are module fields. The saved copies are written back before every table setup
		' and again on exit. The lookup and the caller therefore see the values present on entry,
		' whatever the saturation-pressure calls leave in those fields.
		PrStore = PR
		TrStore = TR

		' Saturation pressures are formed only below the critical temperature (TR < 1). At TR >=
		' 1, P1SR, P2SR and P3SR are not recomputed and keep the values from an earlier call. P3SR
		' is reduced with PCW, not PC.
		If TR < 1 Then
			P1SATCALC(P1SAT)
			P1SR = P1SAT / PC
			P2SATCALC(P2SAT)
			P2SR = P2SAT / PC
			P3SATCALC(P3SAT)
			P3SR = P3SAT / PCW
		End If

		' JPL2 > 0 selects three reference tables per property. Otherwise only the first two are
		' read and ES3 is not used.
		ThreeParameter = JPL2 > 0

		If JPH = 2 Then
			' VAPOR
			If ThreeParameter Then
				PR = PrStore
				TR = TrStore
				EosInterpSetUp()
				If JVV = 1 Then
					' Vapor tables hold Z, and reduced volume is Z x Tr / Pr. Example: Z = 0.9, Tr
					' = 1.2, Pr = 0.5 gives 2.16.
					EosInterp(A, VZ1)
					Z1V = A
					V1V = Z1V * TrStore / PrStore
					VR1(1) = V1V
					EosInterp(A, VZ2)
					Z2V = A
					V2V = Z2V * TrStore / PrStore
					VR1(2) = V2V
					EosInterp(A, VZ3)
					Z3V = A
					V3V = Z3V * TrStore / PrStore
					VR1(3) = V3V
				End If
				If JVH = 1 Then
					EosInterp(A, VDH1)
					DHS(1) = A
					EosInterp(A, VDH2)
					DHS(2) = A
					EosInterp(A, VDH3)
					DHS(3) = A
				End If
				If JVS = 1 Then
					EosInterp(A, VDS1)
					DSS(1) = A
					EosInterp(A, VDS2)
					DSS(2) = A
					EosInterp(A, VDS3)
					DSS(3) = A
				End If
				If JVCP = 1 Then
					EosInterp(A, VDCP1)
					DCPS(1) = A
					EosInterp(A, VDCP2)
					DCPS(2) = A
					EosInterp(A, VDCP3)
					DCPS(3) = A
					EosInterp(A, VDCV1)
					DCVS(1) = A
					EosInterp(A, VDCV2)
					DCVS(2) = A
					EosInterp(A, VDCV3)
					DCVS(3) = A
				End If
			Else
				PR = PrStore
				TR = TrStore
				EosInterpSetUp()
				If JVV = 1 Then
					EosInterp(A, VZ1)
					Z1V = A
					V1V = Z1V * TrStore / PrStore
					VR1(1) = V1V
					EosInterp(A, VZ2)
					Z2V = A
					V2V = Z2V * TrStore / PrStore
					VR1(2) = V2V
				End If
				If JVH = 1 Then
					EosInterp(A, VDH1)
					DHS(1) = A
					EosInterp(A, VDH2)
					DHS(2) = A
				End If
				If JVS = 1 Then
					EosInterp(A, VDS1)
					DSS(1) = A
					EosInterp(A, VDS2)
					DSS(2) = A
				End If
				If JVCP = 1 Then
					EosInterp(A, VDCP1)
					DCPS(1) = A
					EosInterp(A, VDCP2)
					DCPS(2) = A
					EosInterp(A, VDCV1)
					DCVS(1) = A
					EosInterp(A, VDCV2)
					DCVS(2) = A
				End If
			End If
		Else
			' LIQUID
			If ThreeParameter Then
				' Only the vapor branch fills DCPS and DCVS; the liquid branch reads no
				' heat-capacity tables.
				PR = PrStore
				TR = TrStore
				EosInterpSetUp()
				If JLV = 1 Then
					' Liquid tables hold reduced volume directly, so no Z conversion is done here.
					' ZL is formed later as VL x Pr / Tr.
					EosInterp(A, LV1)
					VR1(1) = A
					V1L = A
					EosInterp(A, LV2)
					VR1(2) = A
					V2L = A
					EosInterp(A, LV3)
					VR1(3) = A
					V3L = A
				End If
				If JLH = 1 Then
					EosInterp(A, LDH1)
					DHS(1) = A
					EosInterp(A, LDH2)
					DHS(2) = A
					EosInterp(A, LDH3)
					DHS(3) = A
				End If
				If JLS = 1 Then
					EosInterp(A, LDS1)
					DSS(1) = A
					EosInterp(A, LDS2)
					DSS(2) = A
					EosInterp(A, LDS3)
					DSS(3) = A
				End If
			Else
				PR = PrStore
				TR = TrStore
				EosInterpSetUp()
				If JLV = 1 Then
					EosInterp(A, LV1)
					VR1(1) = A
					V1L = A
					EosInterp(A, LV2)
					VR1(2) = A
					V2L = A
				End If
				If JLH = 1 Then
					EosInterp(A, LDH1)
					DHS(1) = A
					EosInterp(A, LDH2)
					DHS(2) = A
				End If
				If JLS = 1 Then
					EosInterp(A, LDS1)
					DSS(1) = A
					EosInterp(A, LDS2)
					DSS(2) = A
				End If
			End If
		End If

		If ThreeParameter Then
			Select Case JPH
				Case 1
					If JLV = 1 Then
						VL = ES1 * V1L + ES2 * V2L + ES3 * V3L
						ZL = VL * PrStore / TrStore
						' Reduced volume becomes specific volume through V = Vr x R0 x TC / (MW x
						' PC).
						V = R0 * TC * VL / (MW * PC)
						Z = ZL
					End If
				Case 2
					If JVV = 1 Then
						ZV = ES1 * Z1V + ES2 * Z2V + ES3 * Z3V
						VV = ZV * TrStore / PrStore
						V = R0 * TC * VV / (MW * PC)
						Z = ZV
					End If
			End Select
			' DH and DS are formed on every call. When the matching JVH/JLH or JVS/JLS flag is 0,
			' DHS and DSS keep their earlier contents.
			DH = ES1 * DHS(1) + ES2 * DHS(2) + ES3 * DHS(3)
			DS = ES1 * DSS(1) + ES2 * DSS(2) + ES3 * DSS(3)
			DCV = ES1 * DCVS(1) + ES2 * DCVS(2) + ES3 * DCVS(3)
			DCP = ES1 * DCPS(1) + ES2 * DCPS(2) + ES3 * DCPS(3)
		Else
			Select Case JPH
				Case 1
					If JLV = 1 Then
						VL = ES1 * V1L + ES2 * V2L
						ZL = VL * PR / TR
						V = R0 * TC * VL / (MW * PC)
						Z = ZL
					End If
				Case 2
					If JVV = 1 Then
						ZV = ES1 * Z1V + ES2 * Z2V
						VV = ZV * TR / PR
						V = R0 * TC * VV / (MW * PC)
						Z = ZV
					End If
			End Select
			DH = ES1 * DHS(1) + ES2 * DHS(2)
			DS = ES1 * DSS(1) + ES2 * DSS(2)
			DCV = ES1 * DCVS(1) + ES2 * DCVS(2)
			DCP = ES1 * DCPS(1) + ES2 * DCPS(2)
		End If

		' Departures are dimensionless. They are scaled by R x TC for enthalpy and by R for
		' entropy, then added to the ideal-gas values and reference offsets. DH is Double, so the
		' sum is narrowed to Single.
		H = CSng(R * TC * DH + H0 + DHZERO)
		' Reads the correction at the grid position set by the last EosInterpSetUp, so this line
		' must stay after the phase branches above.
		EosInterp(PsCorrection, AFT_PS_CORRECTION_TABLE)
		S = R * DS + S0 + DSZERO - PsCorrection
		If JVCP = 1 Then
			Cv = R * DCV + Cv0
			Cp = R * DCP + Cp0
			' A zero Cv gives infinity or NaN here, not an exception.
			CpCv = Cp / Cv
		End If
		PR = PrStore
		TR = TrStore
	End Sub

	Private Sub FmxCalc()
		Dim FileNum As Integer = FreeFile()
		' A single-component fluid (JMIXMAX = 1) skips the mixing steps. Mixtures run the six
		' steps in the order written. FmxCalcJPL runs for both paths.
		If JMIXMAX = 1 Then
			FmxCalcSingle()
		Else
			FmxPerTotalize()
			FmxCalcLkCrit()
			FmxCalcLimits()
			FmxCalcVapPropCalc()
			FmxCalcTabSetup()
			FmxCalcLiqPropCalc()
		End If
		FmxCalcJPL()
		' JDBM = 1 selects FmxPropFileSave; any other value selects FmxPropSave.
		If JDBM = 1 Then
			FmxPropFileSave()
		Else
			FmxPropSave()
		End If
	End Sub

	''' <summary>
	''' Converts PC from pascals to psia. Example: 4.6E6 Pa gives about 667 psia. On Error Resume
	''' Next makes any error return the default 0.
	''' </summary>
	Friend Function AFTGetChempakCriticalPressure() As Single
		On Error Resume Next
		AFTGetChempakCriticalPressure = CSng(PC * 0.0001450377)
	End Function

	Friend Function AFTGetChempakPropertyPT(ByVal UnknownType As Integer, ByVal P1 As Double, ByVal T1 As Double, ByVal SpecialProperties As Integer, ByRef ErrorFlag As Integer, Optional ByRef FluidPhase As Integer = 0, Optional ByVal IncludeSolids As Boolean = True, Optional ByVal FluidIndex As Short = 1) As Double
		' A non-positive or NaN temperature becomes 1 R, and a pressure 0.001 psia, only for
		' ordinary calls (SpecialProperties = 0). Saturation calls keep the raw values so the zero
		' tests below can still see them.
		If (T1 <= 0 Or Double.IsNaN(T1)) And SpecialProperties = 0 Then T1 = 1
		If (P1 <= 0 Or Double.IsNaN(P1)) And SpecialProperties = 0 Then P1 = 0.001
		' Inputs arrive in Rankine and psia, and the module works in kelvin and pascals. Example:
		' 536.67 R / 1.8 = 298.15 K, and 14.696 psia / 0.0001450377 = about 101325 Pa.
		T = CSng(T1 / 1.8)
		P = CSng(P1 / 0.0001450377)
		JSAT = 1
		JSATOPT = 0
		If SpecialProperties = -1 Then
			JSAT = 2
			' With SpecialProperties = -1, a zero or negative input marks the unknown side of a
			' saturation call. A non-positive pressure gives JSATOPT 1 and a non-positive
			' temperature gives 2. If both are non-positive, the temperature test runs last, so 2
			' wins. A NaN fails both tests and leaves JSATOPT at 0.
			If P1 <= 0 Then JSATOPT = 1
			If T1 <= 0 Then JSATOPT = 2
		End If
		' JPROPERR is cleared so that a code left from an earlier call is not reported by this
		' one.
		JPROPERR = 0
		ErrorFlag = 0
		' Module fields persist between calls, so every request flag is cleared here. A flag left
		' from a previous request would otherwise make Eos read extra tables.
		JVV = 0
		JVH = 0
		JVS = 0
		JVCP = 0
		JVMU = 0
		JVK = 0
		JCP0 = 0
		JPH = 2
		' Each property type raises one request flag. Types 5, 10 and 11 share JVCP because Eos
		' forms Cp and Cv together. Type 8 uses JVV because Z is set only under that flag. Types 0
		' and 1 raise no flag.
		Select Case UnknownType
			Case 2
				JVV = 1
			Case 3
				JVH = 1
			Case 4
				JVS = 1
			Case 5
				JVCP = 1
			Case 10
				JVCP = 1
			Case 6
				JVMU = 1
			Case 7
				JVK = 1
			Case 8
				JVV = 1
			Case 9
				JVV = 1
			Case 11
				JVCP = 1
		End Select
		' The interpolation accuracy is read from the system settings on every call.
		JINT = CShort(ComponentData.SystemData.InterpolationAccuracy)
		JMIXUNIT = 1
		CpExIndicators()
		CpExPropCalc()
		Dim PropertyValue As Double
		Select Case UnknownType
			Case 0
				PropertyValue = PSat * 0.0001450377
			Case 1
				PropertyValue = TSat * 1.8
			Case 2
				' Density is the reciprocal of specific volume, converted from kg/m3 to lbm/ft3.
				' The vapor volume is tried first, then V, then the liquid volume LV. 1 is
				' returned when none is positive, so a zero volume never reaches the division.
				If VV > 0 Then
					PropertyValue = 1.0 / VV * 0.06242796548856326
				ElseIf V > 0 Then
					PropertyValue = 1.0 / V * 0.06242796548856326
				ElseIf LV > 0 Then
					PropertyValue = 1.0 / LV * 0.06242796548856326
				Else
					PropertyValue = 1
				End If
			Case 3
				' The enthalpy factor converts J/kg to Btu/lbm. Example: 100000 J/kg x 0.00043021
				' = about 43.0 Btu/lbm.
				PropertyValue = VH * 0.00043021035917569796
			Case 4
				' Entropy and both heat capacities use the same factor, 1/4184, from J/(kg K) to
				' Btu/(lbm R). Example: 4184 J/(kg K) becomes 1.0.
				PropertyValue = VS * 0.00023900575509760996
			Case 5
				PropertyValue = VCP * 0.00023900575509760996
			Case 10
				PropertyValue = VCV * 0.00023900575509760996
			Case 8
				PropertyValue = Z
			Case 6
				' Viscosity converts from Pa s to lbm/(ft s). A non-positive vapor value falls
				' back to the liquid viscosity LMU.
				If VMU > 0 Then
					PropertyValue = VMU * 0.6719690688969898
				Else
					PropertyValue = LMU * 0.6719690688969898
				End If
			Case 7
				' Conductivity converts from W/(m K) to Btu/(hr ft F). A non-positive vapor value
				' falls back to the liquid conductivity LK.
				If VK > 0 Then
					PropertyValue = VK * 0.5781761089702667
				Else
					PropertyValue = LK * 0.5781761089702667
				End If
			Case 9
				PropertyValue = MW
			Case 11
				' This is a ratio of two Single fields, so the units cancel and no factor is
				' applied. A zero VCV gives infinity or NaN rather than an exception.
				PropertyValue = VCP / VCV
		End Select
		' Error codes map to a limit written to SolveMod: 1 low temperature, 2 high temperature, 3
		' low pressure, 4 high pressure. Limits are stored in Rankine or psia. Any other code sets
		' no limit.
		ErrorFlag = JPROPERR
		Select Case JPROPERR
			Case 2
				' For IR from 601 to 750 the cap is the upper temperature THI. Otherwise
				' single-phase calls use a fixed 2340, stored without conversion, and saturation
				' calls use the critical temperature.
				If IR > 600 And IR < 751 Then
					SolveMod.CP_HighTemp = CSng(THI * 1.8)
				ElseIf JSAT = 1 Then
					SolveMod.CP_HighTemp = 2340
				ElseIf JSAT = 2 Then
					SolveMod.CP_HighTemp = CSng(TC * 1.8)
				End If
			Case 1
				SolveMod.CP_LowTemp = CSng(TLO * 1.8)
			Case 4
				If JSAT = 1 Then
					' Saturation calls are capped at the critical pressure instead of PMAX.
					SolveMod.CP_HighPressure = CSng(PMAX * 0.0001450377)
				ElseIf JSAT = 2 Then
					SolveMod.CP_HighPressure = CSng(PC * 0.0001450377)
				End If
			Case 3
				SolveMod.CP_LowPressure = CSng(PMIN * 0.0001450377)
		End Select
		Return PropertyValue
	End Function

	Friend Function AFTGetPureProperty(ByVal UnknownType As Integer, ByVal MinNum As Integer, ByVal ErrorFlag As Integer) As Double
		Select Case UnknownType
			Case 8
			Case 9
				' MinNum indexes MWMIX directly, so it must lie within the bounds set for the
				' mixture arrays.
				AFTGetPureProperty = MWMIX(MinNum)
			Case 11
		End Select
	End Function

End Module
