' Wraps the REFPROP fluid-property DLL for the solver. The Declare statements bind its entry
' points, and the routines below choose which fluid files the DLL loads, build composition arrays,
' and return properties in solver units (psia, degrees Rankine, lbm/ft3, btu/lbm). CacheFromDisk
' scans the fluids directory once, fills the property-index table through InitializePropertyEnum,
' and keys each fluid by an ID parsed from its hash line. FluidCollection is the shared, ordered
' list of fluid IDs: position i is slot i of every composition array, and whenever the list grows
' UpdateFLuidCollection reloads the DLL with the whole list in that order. Property getters
' convert inputs to REFPROP units, call the DLL against whatever fluids were last set up, and
' convert results back through ConvertRefPropToSolverUnits, so caching and setup must run before
' any property call.
Imports System.Runtime.InteropServices

''' <summary>
''' All state below is module-level and shared by every caller. That covers the fluid set loaded
''' into the DLL, the cached fluid dictionary and the component order, so a setup call made for one
''' purpose changes what every later property call computes against.
''' </summary>
Module RefProp

#Const DebugRefPropSteam = 0
#Const RP9or10 = 10
    ''' <summary>
    ''' Runtime twin of the RP9or10 compile-time constant above; both are set to 10.
    ''' </summary>
    Friend REFPROP9or10 As Integer = 10

#Region "REFPROP DLL access functions, properly translated so the calling function name is 'realistic'"

    '   call SETMIXdll(hmxnme,hfmix,hrf,ncc,hfile,x,ierr,herr
    Friend Declare Ansi Sub SETMIXdll Lib "REFPROP.DLL" Alias "SETMIXdll" _
        (<MarshalAs(UnmanagedType.VBByRefStr)> ByRef hmxnme As String, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef hfmix As String, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef hrf As String, _
        ByRef ncc As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef hfile As String, _
        ByRef x As Double, _
        ByRef ierr As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef ln1 As Long, _
        ByRef ln2 As Long, _
        ByRef ln3 As Long, _
        ByRef ln4 As Long, _
        ByRef ln5 As Long)

    '      call SETMODdll(htype,hmix,hcomp,ierr,herr)
    Friend Declare Ansi Sub SETMODdll Lib "REFPROP.DLL" Alias "SETMODdll" _
        (ByRef i As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef htype As String, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef hmix As String, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef hcomp As String, _
        ByRef ierr As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef ln1 As Long, _
        ByRef ln2 As Long, _
        ByRef ln3 As Long, _
        ByRef ln4 As Long)

    '   call SETREFdll(hrf,ixflag,x0,h0,s0,t0,p0,ierr,herr)
    Friend Declare Ansi Sub SETREFdll Lib "REFPROP.DLL" Alias "SETREFdll" _
        (<MarshalAs(UnmanagedType.VBByRefStr)> ByRef hrf As String, _
        ByRef ixflag As Long, _
        ByRef x0 As Double, _
        ByRef h0 As Double, _
        ByRef s0 As Double, _
        ByRef t0 As Double, _
        ByRef p0 As Double, _
        ByRef ierr As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef ln1 As Long, _
        ByRef ln2 As Long)

    '   call GERG04dll(nc,iFlag,bSUCCESS,herr)  ! Set parameters for GERG-2004 equation of state
    Friend Declare Ansi Sub GERG04dll Lib "REFPROP.DLL" _
        (ByRef nc As Long, _
        ByRef iflag As Long, _
        ByRef ierr As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef ln1 As Long)

    '   call TPFLSHdll(t,p,x,d,Dl,Dv,xliq,xvap,q,ee,h,s,Cv,Cp,w,ierr,herr)
    Friend Declare Ansi Sub TPFLSHdll Lib "REFPROP.DLL" Alias "TPFLSHdll" _
        (ByRef t As Double, _
        ByRef p As Double, _
        ByRef x As Double, _
        ByRef d As Double, _
        ByRef Dl As Double, _
        ByRef Dv As Double, _
        ByRef xliq As Double, _
        ByRef xvap As Double, _
        ByRef q As Double, _
        ByRef ee As Double, _
        ByRef h As Double, _
        ByRef s As Double, _
        ByRef Cv As Double, _
        ByRef Cp As Double, _
        ByRef w As Double, _
        ByRef ierr As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef ln As Long)

    '   call THERMdll(t,d,x,p,ee,h,s,Cv,Cp,w,hjt)
    Friend Declare Ansi Sub THERMdll Lib "REFPROP.DLL" Alias "THERMdll" _
        (ByRef t As Double, _
        ByRef d As Double, _
        ByRef x As Double, _
        ByRef p As Double, _
        ByRef ee As Double, _
        ByRef h As Double, _
        ByRef s As Double, _
        ByRef Cv As Double, _
        ByRef Cp As Double, _
        ByRef w As Double, _
        ByRef hjt As Double)

    '      call THERM2dll (t,d,x,p,ee,h,s,cv,cp,w,Z,hjt,aH,g,kappa,beta,dPdD,d2PdD2,dPdT,dDdT,dDdP,d2PT2,d2PdTD,spare3,spare4)
    Friend Declare Ansi Sub THERM2dll Lib "REFPROP.DLL" Alias "THERM2dll" _
        (ByRef t As Double, _
        ByRef d As Double, _
        ByRef x As Double, _
        ByRef p As Double, _
        ByRef ee As Double, _
        ByRef h As Double, _
        ByRef s As Double, _
        ByRef Cv As Double, _
        ByRef Cp As Double, _
        ByRef w As Double, _
        ByRef z As Double, _
        ByRef hjt As Double, _
        ByRef aH As Double, _
        ByRef g As Double, _
        ByRef kappa As Double, _
        ByRef beta As Double, _
        ByRef dPdD As Double, _
        ByRef d2PdD2 As Double, _
        ByRef dPdT As Double, _
        ByRef dDdT As Double, _
        ByRef dDdP As Double, _
        ByRef d2PT2 As Double, _
        ByRef d2PdTD As Double, _
        ByRef spare3 As Double, _
        ByRef spare4 As Double)

    '      call THERM3dll   (t,d,x,kappa,beta,isenk,kt,betas,bs,kkt,thrott,pi,spht)
    Friend Declare Ansi Sub THERM3dll Lib "REFPROP.DLL" Alias "THERM3dll" _
        (ByRef t As Double, _
        ByRef d As Double, _
        ByRef x As Double, _
        ByRef kappa As Double, _
        ByRef beta As Double, _
        ByRef isenk As Double, _
        ByRef kt As Double, _
        ByRef betas As Double, _
        ByRef bs As Double, _
        ByRef kkt As Double, _
        ByRef thrott As Double, _
        ByRef pi As Double, _
        ByRef spht As Double)

    '      call THERM0dll0(t,d,x,p,ee,h,s,cv,cp,w,a,g)
    Friend Declare Ansi Sub THERM0dll Lib "REFPROP.DLL" Alias "THERM0dll" _
        (ByRef t As Double, _
        ByRef d As Double, _
        ByRef x As Double, _
        ByRef p As Double, _
        ByRef ee As Double, _
        ByRef h As Double, _
        ByRef s As Double, _
        ByRef Cv As Double, _
        ByRef Cp As Double, _
        ByRef w As Double, _
        ByRef a As Double, _
        ByRef g As Double)

    '   Careful! Most REFPROP interfaces use moles to define specific properties;
    '   property inputs and outputs are generally "per mole", not "per unit mass".

    '   call ENTROdll(t,d,x,s)
    Friend Declare Ansi Sub ENTROdll Lib "REFPROP.DLL" Alias "ENTROdll" _
        (ByRef t As Double, _
        ByRef d As Double, _
        ByRef x As Double, _
        ByRef s As Double)

    '   call ENTHALdll(t,d,x,h)
    Friend Declare Ansi Sub ENTHALdll Lib "REFPROP.DLL" Alias "ENTHALdll" _
        (ByRef t As Double, _
        ByRef d As Double, _
        ByRef x As Double, _
        ByRef h As Double)

    '   call CVCPdll(t,d,x,Cv,Cp)
    Friend Declare Ansi Sub CVCPdll Lib "REFPROP.DLL" Alias "CVCPdll" _
        (ByRef t As Double, _
        ByRef d As Double, _
        ByRef x As Double, _
        ByRef Cv As Double, _
        ByRef Cp As Double)

    '   call PRESSdll(t,d,x,p)
    Friend Declare Ansi Sub PRESSdll Lib "REFPROP.DLL" Alias "PRESSdll" _
        (ByRef t As Double, _
        ByRef d As Double, _
        ByRef x As Double, _
        ByRef p As Double)

    '   call AGdll(t,d,x,a,g)
    Friend Declare Ansi Sub AGdll Lib "REFPROP.DLL" Alias "AGdll" _
    (ByRef t As Double, _
    ByRef d As Double, _
    ByRef x As Double, _
    ByRef a As Double, _
    ByRef g As Double)

    '   call DPDDdll(t,rho,x,dPdD)
    Friend Declare Ansi Sub DPDDdll Lib "REFPROP.DLL" Alias "DPDDdll" _
        (ByRef t As Double, _
        ByRef rho As Double, _
        ByRef x As Double, _
        ByRef dPdD As Double)

    '   call DPDD2dll(t,rho,x,d2PdD2)
    Friend Declare Ansi Sub DPDD2dll Lib "REFPROP.DLL" Alias "DPDD2dll" _
        (ByRef t As Double, _
        ByRef rho As Double, _
        ByRef x As Double, _
        ByRef d2PdD2 As Double)

    '   call DPDTdll(t,rho,x,dPdT)
    Friend Declare Ansi Sub DPDTdll Lib "REFPROP.DLL" Alias "DPDTdll" _
        (ByRef t As Double, _
        ByRef rho As Double, _
        ByRef x As Double, _
        ByRef dPdT As Double)

    '   call DDDPdll(t,rho,x,dDdP)
    Friend Declare Ansi Sub DDDPdll Lib "REFPROP.DLL" Alias "DDDPdll" _
        (ByRef t As Double, _
        ByRef rho As Double, _
        ByRef x As Double, _
        ByRef dDdP As Double)

    '   call DDDTdll(t,rho,x,dDdT)
    Friend Declare Ansi Sub DDDTdll Lib "REFPROP.DLL" Alias "DDDTdll" _
        (ByRef t As Double, _
        ByRef rho As Double, _
        ByRef x As Double, _
        ByRef dDdT As Double)

    '   call DHD1dll(t,rho,x,dHdT_D,dHdT_P,dHdD_T,dHdD_P,dHdP_T,dHdP_D)
    Friend Declare Ansi Sub DHD1dll Lib "REFPROP.DLL" Alias "DHD1dll" _
        (ByRef t As Double, _
        ByRef rho As Double, _
        ByRef x As Double, _
        ByRef dHdT_D As Double, _
        ByRef dHdT_P As Double, _
        ByRef dHdD_T As Double, _
        ByRef dHdD_P As Double, _
        ByRef dHdP_T As Double, _
        ByRef dHdP_D As Double)

    '   call SATTdll(t,x,kph,p,Dl,Dv,xliq,xvap,ierr,herr)
    Friend Declare Ansi Sub SATTdll Lib "REFPROP.DLL" Alias "SATTdll" _
        (ByRef t As Double, _
        ByRef x As Double, _
        ByRef i As Long, _
        ByRef p As Double, _
        ByRef Dl As Double, _
        ByRef Dv As Double, _
        ByRef xliq As Double, _
        ByRef xvap As Double, _
        ByRef ierr As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef ln As Long)

    '   call SATPdll(p,x,kph,t,Dl,Dv,xliq,xvap,ierr,herr)
    Friend Declare Ansi Sub SATPdll Lib "REFPROP.DLL" Alias "SATPdll" _
        (ByRef p As Double, _
        ByRef x As Double, _
        ByRef i As Long, _
        ByRef t As Double, _
        ByRef Dl As Double, _
        ByRef Dv As Double, _
        ByRef xliq As Double, _
        ByRef xvap As Double, _
        ByRef ierr As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef ln As Long)

    '   call SATDdll(d,x,kph,kr,t,p,Dl,Dv,xliq,xvap,ierr,herr)
    Friend Declare Ansi Sub SATDdll Lib "REFPROP.DLL" Alias "SATDdll" _
        (ByRef d As Double, _
        ByRef x As Double, _
        ByRef kph As Long, _
        ByRef kr As Long, _
        ByRef t As Double, _
        ByRef p As Double, _
        ByRef Dl As Double, _
        ByRef Dv As Double, _
        ByRef xliq As Double, _
        ByRef xvap As Double, _
        ByRef ierr As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef ln As Long)

    '   call SATHdll(h,x,kph,nroot,k1,t1,p1,D1,k2,t2,p2,d2,ierr,herr)
    Friend Declare Ansi Sub SATHdll Lib "REFPROP.DLL" Alias "SATHdll" _
        (ByRef h As Double, _
        ByRef x As Double, _
        ByRef kph As Long, _
        ByRef nroot As Long, _
        ByRef k1 As Long, _
        ByRef t1 As Double, _
        ByRef p1 As Double, _
        ByRef D1 As Double, _
        ByRef k2 As Long, _
        ByRef t2 As Double, _
        ByRef p2 As Double, _
        ByRef d2 As Double, _
        ByRef ierr As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef ln As Long)

    '   call SATEdll(ee,x,kph,nroot,k1,t1,p1,D1,k2,t2,p2,d2,ierr,herr)
    Friend Declare Ansi Sub SATEdll Lib "REFPROP.DLL" Alias "SATEdll" _
        (ByRef ee As Double, _
        ByRef x As Double, _
        ByRef kph As Long, _
        ByRef nroot As Long, _
        ByRef k1 As Long, _
        ByRef t1 As Double, _
        ByRef p1 As Double, _
        ByRef D1 As Double, _
        ByRef k2 As Long, _
        ByRef t2 As Double, _
        ByRef p2 As Double, _
        ByRef d2 As Double, _
        ByRef ierr As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef ln As Long)

    '   call SATSdll(s,x,kph,nroot,k1,t1,p1,D1,k2,t2,p2,d2,k3,t3,p3,d3,ierr,herr)
    Friend Declare Ansi Sub SATSdll Lib "REFPROP.DLL" Alias "SATSdll" _
        (ByRef s As Double, _
        ByRef x As Double, _
        ByRef kph As Long, _
        ByRef nroot As Long, _
        ByRef k1 As Long, _
        ByRef t1 As Double, _
        ByRef p1 As Double, _
        ByRef D1 As Double, _
        ByRef k2 As Long, _
        ByRef t2 As Double, _
        ByRef p2 As Double, _
        ByRef d2 As Double, _
        ByRef k3 As Long, _
        ByRef t3 As Double, _
        ByRef p3 As Double, _
        ByRef d3 As Double, _
        ByRef ierr As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef ln As Long)

    '   call CV2PKdll(icomp,t,rho,cv2p,csat,ierr,herr)
    Friend Declare Ansi Sub CV2PKdll Lib "REFPROP.DLL" Alias "CV2PKdll" _
        (ByRef icomp As Long, _
        ByRef t As Double, _
        ByRef rho As Double, _
        ByRef cv2p As Double, _
        ByRef csat As Double, _
        ByRef ierr As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef ln As Long)

    '   call CSATKdll(icomp,t,kph,p,rho,csat,ierr,herr)
    Friend Declare Ansi Sub CSATKdll Lib "REFPROP.DLL" Alias "CSATKdll" _
        (ByRef icomp As Long, _
        ByRef t As Double, _
        ByRef kph As Long, _
        ByRef p As Double, _
        ByRef rho As Double, _
        ByRef csat As Double, _
        ByRef ierr As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef ln As Long)

    '   call TDFLSHdll(t,d,x,p,Dl,Dv,xliq,xvap,q,ee,h,s,Cv,Cp,w,ierr,herr)
    Friend Declare Ansi Sub TDFLSHdll Lib "REFPROP.DLL" Alias "TDFLSHdll" _
        (ByRef t As Double, _
        ByRef d As Double, _
        ByRef x As Double, _
        ByRef p As Double, _
        ByRef Dl As Double, _
        ByRef Dv As Double, _
        ByRef xliq As Double, _
        ByRef xvap As Double, _
        ByRef q As Double, _
        ByRef ee As Double, _
        ByRef h As Double, _
        ByRef s As Double, _
        ByRef Cv As Double, _
        ByRef Cp As Double, _
        ByRef w As Double, _
        ByRef ierr As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef ln As Long)

    '      call PDFLSHdll(p,d,x,t,Dl,Dv,xliq,xvap,q,ee,h,s,Cv,Cp,w,ierr,herr)
    Friend Declare Ansi Sub PDFLSHdll Lib "REFPROP.DLL" Alias "PDFLSHdll" _
        (ByRef p As Double, _
        ByRef d As Double, _
        ByRef x As Double, _
        ByRef t As Double, _
        ByRef Dl As Double, _
        ByRef Dv As Double, _
        ByRef xliq As Double, _
        ByRef xvap As Double, _
        ByRef q As Double, _
        ByRef ee As Double, _
        ByRef h As Double, _
        ByRef s As Double, _
        ByRef Cv As Double, _
        ByRef Cp As Double, _
        ByRef w As Double, _
        ByRef ierr As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef ln As Long)

    '      call PHFLSHdll(p,h,x,t,d,Dl,Dv,xliq,xvap,q,ee,s,Cv,Cp,w,ierr,herr)
    Friend Declare Ansi Sub PHFLSHdll Lib "REFPROP.DLL" Alias "PHFLSHdll" _
        (ByRef p As Double, _
        ByRef h As Double, _
        ByRef x As Double, _
        ByRef t As Double, _
        ByRef d As Double, _
        ByRef Dl As Double, _
        ByRef Dv As Double, _
        ByRef xliq As Double, _
        ByRef xvap As Double, _
        ByRef q As Double, _
        ByRef ee As Double, _
        ByRef s As Double, _
        ByRef Cv As Double, _
        ByRef Cp As Double, _
        ByRef w As Double, _
        ByRef ierr As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef ln As Long)

    '   call PSFLSHdll(p,s,x,t,d,Dl,Dv,xliq,xvap,q,ee,h,Cv,Cp,w,ierr,herr)
    Friend Declare Ansi Sub PSFLSHdll Lib "REFPROP.DLL" Alias "PSFLSHdll" _
        (ByRef p As Double, _
        ByRef s As Double, _
        ByRef x As Double, _
        ByRef t As Double, _
        ByRef d As Double, _
        ByRef Dl As Double, _
        ByRef Dv As Double, _
        ByRef xliq As Double, _
        ByRef xvap As Double, _
        ByRef q As Double, _
        ByRef ee As Double, _
        ByRef h As Double, _
        ByRef Cv As Double, _
        ByRef Cp As Double, _
        ByRef w As Double, _
        ByRef ierr As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef ln As Long)

    '   call PEFLSHdll(p,ee,x,t,d,Dl,Dv,xliq,xvap,q,h,s,Cv,Cp,w,ierr,herr)
    Friend Declare Ansi Sub PEFLSHdll Lib "REFPROP.DLL" Alias "PEFLSHdll" _
        (ByRef p As Double, _
        ByRef ee As Double, _
        ByRef x As Double, _
        ByRef t As Double, _
        ByRef d As Double, _
        ByRef Dl As Double, _
        ByRef Dv As Double, _
        ByRef xliq As Double, _
        ByRef xvap As Double, _
        ByRef q As Double, _
        ByRef h As Double, _
        ByRef s As Double, _
        ByRef Cv As Double, _
        ByRef Cp As Double, _
        ByRef w As Double, _
        ByRef ierr As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef ln As Long)

    '      call THFLSHdll(t,h,x,kr,p,d,Dl,Dv,xliq,xvap,q,ee,s,Cv,Cp,w,ierr,herr)    ! Flash calculation when given temperature and enthalpy
    Friend Declare Ansi Sub THFLSHdll Lib "REFPROP.DLL" Alias "THFLSHdll" _
        (ByRef t As Double, _
        ByRef h As Double, _
        ByRef x As Double, _
        ByRef i As Long, _
        ByRef p As Double, _
        ByRef d As Double, _
        ByRef Dl As Double, _
        ByRef Dv As Double, _
        ByRef xliq As Double, _
        ByRef xvap As Double, _
        ByRef q As Double, _
        ByRef ee As Double, _
        ByRef s As Double, _
        ByRef Cv As Double, _
        ByRef Cp As Double, _
        ByRef w As Double, _
        ByRef ierr As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef ln As Long)

    '      call TSFLSHdll(t,s,x,kr,p,d,Dl,Dv,xliq,xvap,q,ee,h,Cv,Cp,w,ierr,herr)    ! Flash calculation when given temperature and entropy
    Friend Declare Ansi Sub TSFLSHdll Lib "REFPROP.DLL" Alias "TSFLSHdll" _
        (ByRef t As Double, _
        ByRef s As Double, _
        ByRef x As Double, _
        ByRef i As Long, _
        ByRef p As Double, _
        ByRef d As Double, _
        ByRef Dl As Double, _
        ByRef Dv As Double, _
        ByRef xliq As Double, _
        ByRef xvap As Double, _
        ByRef q As Double, _
        ByRef ee As Double, _
        ByRef h As Double, _
        ByRef Cv As Double, _
        ByRef Cp As Double, _
        ByRef w As Double, _
        ByRef ierr As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef ln As Long)

    '   call TEFLSHdll(t,ee,x,p,d,Dl,Dv,xliq,xvap,q,h,s,Cv,Cp,w,ierr,herr)
    Friend Declare Ansi Sub TEFLSHdll Lib "REFPROP.DLL" Alias "TEFLSHdll" _
        (ByRef t As Double, _
        ByRef ee As Double, _
        ByRef x As Double, _
        ByRef i As Long, _
        ByRef p As Double, _
        ByRef d As Double, _
        ByRef Dl As Double, _
        ByRef Dv As Double, _
        ByRef xliq As Double, _
        ByRef xvap As Double, _
        ByRef q As Double, _
        ByRef h As Double, _
        ByRef s As Double, _
        ByRef Cv As Double, _
        ByRef Cp As Double, _
        ByRef w As Double, _
        ByRef ierr As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef ln As Long)

    '    call DHFLSHdll(d,h,z,t1,p1,Dl,Dv,xliq,xvap,q1,ee,s1,Cv,Cp,w1,ierr,herr)
    Friend Declare Ansi Sub DHFLSHdll Lib "REFPROP.DLL" Alias "DHFLSHdll" _
        (ByRef d As Double, _
        ByRef h As Double, _
        ByRef x As Double, _
        ByRef t As Double, _
        ByRef p As Double, _
        ByRef Dl As Double, _
        ByRef Dv As Double, _
        ByRef xliq As Double, _
        ByRef xvap As Double, _
        ByRef q As Double, _
        ByRef ee As Double, _
        ByRef s As Double, _
        ByRef Cv As Double, _
        ByRef Cp As Double, _
        ByRef w As Double, _
        ByRef ierr As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef ln As Long)

    '      call DSFLSHdll(d,s,z,t1,p1,Dl,Dv,xliq,xvap,q1,ee,h1,Cv,Cp,w1,ierr,herr)
    Friend Declare Ansi Sub DSFLSHdll Lib "REFPROP.DLL" Alias "DSFLSHdll" _
        (ByRef d As Double, _
        ByRef s As Double, _
        ByRef x As Double, _
        ByRef t As Double, _
        ByRef p As Double, _
        ByRef Dl As Double, _
        ByRef Dv As Double, _
        ByRef xliq As Double, _
        ByRef xvap As Double, _
        ByRef q As Double, _
        ByRef ee As Double, _
        ByRef h As Double, _
        ByRef Cv As Double, _
        ByRef Cp As Double, _
        ByRef w As Double, _
        ByRef ierr As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef ln As Long)

    '   call DEFLSHdll(d,ee,z,t1,p1,Dl,Dv,xliq,xvap,q1,h,s1,Cv,Cp,w1,ierr,herr)
    Friend Declare Ansi Sub DEFLSHdll Lib "REFPROP.DLL" Alias "DEFLSHdll" _
        (ByRef d As Double, _
        ByRef ee As Double, _
        ByRef x As Double, _
        ByRef t As Double, _
        ByRef p As Double, _
        ByRef Dl As Double, _
        ByRef Dv As Double, _
        ByRef xliq As Double, _
        ByRef xvap As Double, _
        ByRef q As Double, _
        ByRef h As Double, _
        ByRef s As Double, _
        ByRef Cv As Double, _
        ByRef Cp As Double, _
        ByRef w As Double, _
        ByRef ierr As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef ln As Long)

    '   call HSFLSHdll(h,s,z,t1,p1,d,Dl,Dv,xliq,xvap,q1,ee,Cv,Cp,w1,ierr,herr)
    Friend Declare Ansi Sub HSFLSHdll Lib "REFPROP.DLL" Alias "HSFLSHdll" _
        (ByRef h As Double, _
        ByRef s As Double, _
        ByRef z As Double, _
        ByRef t As Double, _
        ByRef p As Double, _
        ByRef d As Double, _
        ByRef Dl As Double, _
        ByRef Dv As Double, _
        ByRef xliq As Double, _
        ByRef xvap As Double, _
        ByRef q As Double, _
        ByRef ee As Double, _
        ByRef Cv As Double, _
        ByRef Cp As Double, _
        ByRef w As Double, _
        ByRef ierr As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef ln As Long)

    '   call ESFLSHdll(ee,s,z,t1,p1,d,Dl,Dv,xliq,xvap,q1,h,Cv,Cp,w1,ierr,herr)
    Friend Declare Ansi Sub ESFLSHdll Lib "REFPROP.DLL" Alias "ESFLSHdll" _
        (ByRef ee As Double, _
        ByRef s As Double, _
        ByRef z As Double, _
        ByRef t As Double, _
        ByRef p As Double, _
        ByRef d As Double, _
        ByRef Dl As Double, _
        ByRef Dv As Double, _
        ByRef xliq As Double, _
        ByRef xvap As Double, _
        ByRef q As Double, _
        ByRef h As Double, _
        ByRef Cv As Double, _
        ByRef Cp As Double, _
        ByRef w As Double, _
        ByRef ierr As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef ln As Long)

    '   call FPVdll(t,d,p,x,f)
    Friend Declare Ansi Sub FPVdll Lib "REFPROP.DLL" Alias "FPVdll" _
        (ByRef t As Double, _
        ByRef d As Double, _
        ByRef p As Double, _
        ByRef x As Double, _
        ByRef f As Double)

    '   call TQFLSHdll(t,q,x,kq,p,d,Dl,Dv,xliq,xvap,ee,h,s,Cv,Cp,w,ierr,herr)
    Friend Declare Ansi Sub TQFLSHdll Lib "REFPROP.DLL" Alias "TQFLSHdll" _
        (ByRef t As Double, _
        ByRef q As Double, _
        ByRef x As Double, _
        ByRef kq As Long, _
        ByRef p As Double, _
        ByRef d As Double, _
        ByRef Dl As Double, _
        ByRef Dv As Double, _
        ByRef xliq As Double, _
        ByRef xvap As Double, _
        ByRef ee As Double, _
        ByRef h As Double, _
        ByRef s As Double, _
        ByRef Cv As Double, _
        ByRef Cp As Double, _
        ByRef w As Double, _
        ByRef ierr As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef ln As Long)

    '   call PQFLSHdll(p,q,x,kq,t,d,Dl,Dv,xliq,xvap,ee,h,s,Cv,Cp,w,ierr,herr)
    Friend Declare Ansi Sub PQFLSHdll Lib "REFPROP.DLL" Alias "PQFLSHdll" _
        (ByRef p As Double, _
        ByRef q As Double, _
        ByRef x As Double, _
        ByRef kq As Long, _
        ByRef t As Double, _
        ByRef d As Double, _
        ByRef Dl As Double, _
        ByRef Dv As Double, _
        ByRef xliq As Double, _
        ByRef xvap As Double, _
        ByRef ee As Double, _
        ByRef h As Double, _
        ByRef s As Double, _
        ByRef Cv As Double, _
        ByRef Cp As Double, _
        ByRef w As Double, _
        ByRef ierr As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef ln As Long)

    '   call ABFL1dll(a,b,x,i,ab,dmin,dmax,t,p,d,ierr,herr)
    Friend Declare Ansi Sub ABFL1dll Lib "REFPROP.DLL" Alias "ABFL1dll" _
        (ByRef a As Double, _
        ByRef b As Double, _
        ByRef x As Double, _
        ByRef i As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef ab As String, _
        ByRef dmin As Double, _
        ByRef dmax As Double, _
        ByRef t As Double, _
        ByRef p As Double, _
        ByRef d As Double, _
        ByRef ierr As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef ln1 As Long, _
        ByRef ln2 As Long)

    '   call ABFL2dll(a,b,x,kq,ksat,ab,tbub,tdew,pbub,pdew,Dlbub,Dvdew,ybub,xdew,t,p,Dl,Dv,p18,y,q,ierr,herr)
    Friend Declare Ansi Sub ABFL2dll Lib "REFPROP.DLL" Alias "ABFL2dll" _
        (ByRef a As Double, _
        ByRef b As Double, _
        ByRef x As Double, _
        ByRef kq As Long, _
        ByRef ksat As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef ab As String, _
        ByRef tbub As Double, _
        ByRef tdew As Double, _
        ByRef pbub As Double, _
        ByRef pdew As Double, _
        ByRef Dlbub As Double, _
        ByRef Dvdew As Double, _
        ByRef ybub As Double, _
        ByRef xdew As Double, _
        ByRef t As Double, _
        ByRef p As Double, _
        ByRef Dl As Double, _
        ByRef Dv As Double, _
        ByRef p18 As Double, _
        ByRef y As Double, _
        ByRef q As Double, _
        ByRef ierr As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef ln As Long, _
        ByRef ln2 As Long)

    '   call DBFL2dll(d,b,x,i,ab,t,p,Dl,Dv,xliq,xvap,q,ierr,herr)
    Friend Declare Ansi Sub DBFL2dll Lib "REFPROP.DLL" Alias "DBFL2dll" _
        (ByRef d As Double, _
        ByRef b As Double, _
        ByRef x As Double, _
        ByRef i As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef ab As String, _
        ByRef t As Double, _
        ByRef p As Double, _
        ByRef Dl As Double, _
        ByRef Dv As Double, _
        ByRef xliq As Double, _
        ByRef xvap As Double, _
        ByRef q As Double, _
        ByRef ierr As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef ln As Long, _
        ByRef ln2 As Long)

    '   call CRITPdll(x,tc,pc,dc,ierr,herr)
    Friend Declare Ansi Sub CRITPdll Lib "REFPROP.DLL" Alias "CRITPdll" _
        (ByRef x As Double, _
        ByRef tc As Double, _
        ByRef pc As Double, _
        ByRef dc As Double, _
        ByRef ierr As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef ln As Long)

    '   call VIRBdll(t,x,b)
    Friend Declare Ansi Sub VIRBdll Lib "REFPROP.DLL" Alias "VIRBdll" _
        (ByRef t As Double, _
        ByRef x As Double, _
        ByRef b As Double)

    '   call DBDTdll(t,x,dbt)
    Friend Declare Ansi Sub DBDTdll Lib "REFPROP.DLL" Alias "DBDTdll" _
        (ByRef t As Double, _
        ByRef x As Double, _
        ByRef dbt As Double)

    '   call VIRCdll(t,x,c)
    Friend Declare Ansi Sub VIRCdll Lib "REFPROP.DLL" Alias "VIRCdll" _
        (ByRef t As Double, _
        ByRef x As Double, _
        ByRef c As Double)

    '   call TRNPRPdll(t,d,x,eta,tcx,ierr,herr)  'inputs T[K], D[mol/l]; composition x(1:ncomp)
    Friend Declare Ansi Sub TRNPRPdll Lib "REFPROP.DLL" Alias "TRNPRPdll" _
        (ByRef t As Double, _
        ByRef d As Double, _
        ByRef x As Double, _
        ByRef eta As Double, _
        ByRef tcx As Double, _
        ByRef ierr As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef ln As Long)

    '   call FGCTYdll(t,d,x,f)
    Friend Declare Ansi Sub FGCTYdll Lib "REFPROP.DLL" Alias "FGCTYdll" _
        (ByRef t As Double, _
        ByRef d As Double, _
        ByRef x As Double, _
        ByRef f As Double)

    '   call DIELECdll(t,d,x,de)
    Friend Declare Ansi Sub DIELECdll Lib "REFPROP.DLL" Alias "DIELECdll" _
        (ByRef t As Double, _
        ByRef d As Double, _
        ByRef x As Double, _
        ByRef de As Double)

    '   call SURFTdll(t,d,x,sigma,ierr,herr)
    Friend Declare Ansi Sub SURFTdll Lib "REFPROP.DLL" Alias "SURFTdll" _
        (ByRef t As Double, _
        ByRef d As Double, _
        ByRef x As Double, _
        ByRef sigma As Double, _
        ByRef ierr As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef ln As Long)

    '   call SURTENdll(t,rhol,rhov,xl,xv,sigma,ierr,herr)
    Friend Declare Ansi Sub SURTENdll Lib "REFPROP.DLL" Alias "SURTENdll" _
        (ByRef t As Double, _
        ByRef rhol As Double, _
        ByRef rhov As Double, _
        ByRef xl As Double, _
        ByRef xv As Double, _
        ByRef sigma As Double, _
        ByRef ierr As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef ln As Long)

    '   call MELTTdll(t,p,Tm,ierr,herr)
    Friend Declare Ansi Sub MELTTdll Lib "REFPROP.DLL" Alias "MELTTdll" _
        (ByRef t As Double, _
        ByRef x As Double, _
        ByRef p As Double, _
        ByRef ierr As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef ln As Long)

    '   call MLTH2Odll(t,p1,p2)
    Friend Declare Ansi Sub MLTH2Odll Lib "REFPROP.DLL" Alias "MLTH2Odll" _
        (ByRef t As Double, _
        ByRef p1 As Double, _
        ByRef p2 As Double)

    '   call MELTPdll(p,x,t,ierr,herr)
    Friend Declare Ansi Sub MELTPdll Lib "REFPROP.DLL" Alias "MELTPdll" _
        (ByRef p As Double, _
        ByRef x As Double, _
        ByRef t As Double, _
        ByRef ierr As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef ln As Long)

    '   call SUBLTdll(t,x,psub,ierr,herr)
    Friend Declare Ansi Sub SUBLTdll Lib "REFPROP.DLL" Alias "SUBLTdll" _
        (ByRef t As Double, _
        ByRef x As Double, _
        ByRef p As Double, _
        ByRef ierr As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef ln As Long)

    '   call SUBLPdll(p,x,tsub,ierr,herr)
    Friend Declare Ansi Sub SUBLPdll Lib "REFPROP.DLL" Alias "SUBLPdll" _
        (ByRef p As Double, _
        ByRef x As Double, _
        ByRef t As Double, _
        ByRef ierr As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef ln As Long)

    '   call XMASSdll(xmol,xkg,wmix)
    Friend Declare Ansi Sub XMASSdll Lib "REFPROP.DLL" Alias "XMASSdll" _
    (ByRef xmol As Double, _
    ByRef xkg As Double, _
    ByRef wmix As Double)

    '   call QMASSdll(qmol,xl,xv,qkg,xlkg,xvkg,wliq,wvap,ierr,herr)
    Friend Declare Ansi Sub QMASSdll Lib "REFPROP.DLL" Alias "QMASSdll" _
        (ByRef qmol As Double, _
        ByRef xl As Double, _
        ByRef xv As Double, _
        ByRef qkg As Double, _
        ByRef xlkg As Double, _
        ByRef xvkg As Double, _
        ByRef wliq As Double, _
        ByRef wvap As Double, _
        ByRef ierr As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef ln As Long)

    '   call QMOLEdll(qkg,xlkg,xvkg,qmol,xl,xv,wliq,wvap,ierr,herr)
    Friend Declare Ansi Sub QMOLEdll Lib "REFPROP.DLL" Alias "QMOLEdll" _
        (ByRef qkg As Double, _
        ByRef xlkg As Double, _
        ByRef xvkg As Double, _
        ByRef qmol As Double, _
        ByRef xl As Double, _
        ByRef xv As Double, _
        ByRef wliq As Double, _
        ByRef wvap As Double, _
        ByRef ierr As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef ln As Long)

    '   call INFOdll(icomp,wmm,ttrp,tnbpt,tc,pc,dc,Zc,acf,dip,Rgas)
    Friend Declare Ansi Sub INFOdll Lib "REFPROP.DLL" Alias "INFOdll" _
        (ByRef icomp As Long, _
        ByRef wmm As Double, _
        ByRef ttrp As Double, _
        ByRef tnbpt As Double, _
        ByRef tc As Double, _
        ByRef pc As Double, _
        ByRef dc As Double, _
        ByRef Zc As Double, _
        ByRef acf As Double, _
        ByRef dip As Double, _
        ByRef Rgas As Double)

    '   call LIMITXdll(htyp,t,d,p,x,tmin,tmax,dmax,pmax,ierr,herr)
    Friend Declare Ansi Sub LIMITXdll Lib "REFPROP.DLL" Alias "LIMITXdll" _
        (<MarshalAs(UnmanagedType.VBByRefStr)> ByRef htyp As String, _
        ByRef t As Double, _
        ByRef d As Double, _
        ByRef p As Double, _
        ByRef x As Double, _
        ByRef tmin As Double, _
        ByRef tmax As Double, _
        ByRef dmax As Double, _
        ByRef pmax As Double, _
        ByRef ierr As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef ln1 As Long, _
        ByRef ln2 As Long)

    '   call LIMITKdll(htyp,icomp,t,d,p,tmin,tmax,dmax,pmax,ierr,herr)
    Friend Declare Ansi Sub LIMITKdll Lib "REFPROP.DLL" Alias "LIMITKdll" _
        (<MarshalAs(UnmanagedType.VBByRefStr)> ByRef htyp As String, _
        ByRef icomp As Long, _
        ByRef t As Double, _
        ByRef d As Double, _
        ByRef p As Double, _
        ByRef tmin As Double, _
        ByRef tmax As Double, _
        ByRef dmax As Double, _
        ByRef pmax As Double, _
        ByRef ierr As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef ln1 As Long, _
        ByRef ln2 As Long)

    '   call SETKTVdll(icomp,jcomp,hmodij,fij,hfmix,ierr,herr)
    Friend Declare Ansi Sub SETKTVdll Lib "REFPROP.DLL" Alias "SETKTVdll" _
        (ByRef icomp As Long, _
        ByRef jcomp As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef hmodij As String, _
        ByRef fij As Double, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef hfmix As String, _
        ByRef ierr As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef ln1 As Long, _
        ByRef ln2 As Long, _
        ByRef ln3 As Long)

    '   call GETKTVdll(icomp,jcomp,hmodij,fij,hfmix,hfij,hbinp,hmxrul,ierr,herr) 'KTV 
    Friend Declare Ansi Sub GETKTVdll Lib "REFPROP.DLL" Alias "GETKTVdll" _
        (ByRef icomp As Long, _
        ByRef jcomp As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef hmodij As String, _
        ByRef fij As Double, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef hfmix As String, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef hfij As String, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef hbinp As String, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef hmxrul As String, _
        ByRef ln1 As Long, _
        ByRef ln2 As Long, _
        ByRef ln3 As Long, _
        ByRef ln4 As Long, _
        ByRef ln5 As Long)

    '   call GETFIJdll   (hmodij,fij,hfij,hmxrul,ln1,ln2,ln3) !'obsolete, same as above      
    Friend Declare Ansi Sub GETFIJdll Lib "REFPROP.DLL" Alias "GETFIJdll" _
        (<MarshalAs(UnmanagedType.VBByRefStr)> ByRef hmodij As String, _
        ByRef fij As Double, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef hfij As String, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef hmxrul As String, _
        ByRef ln1 As Long, _
        ByRef ln2 As Long, _
        ByRef ln3 As Long)

    '   call PREOSdll(icomp)  'use Predictive SRK instead 
    Friend Declare Ansi Sub PREOSdll Lib "REFPROP.DLL" Alias "PREOSdll" _
        (ByRef i As Long)

#Region "Overloads for SETAGAdll"
    '   call SETAGAdll(ierr,herr)
    Friend Declare Ansi Sub SETAGAdll Lib "REFPROP.DLL" Alias "SETAGAdll" _
    (ByRef ierr As Long, _
    <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
    ByRef ln1 As Long)

#End Region

    '   call PHFL1dll(P,h,z,kph,T,D,ierr,herr)
    Friend Declare Ansi Sub PHFL1dll Lib "REFPROP.DLL" Alias "PHFL1dll" _
        (ByRef p As Double, _
        ByRef h As Double, _
        ByRef x As Double, _
        ByRef kph As Long, _
        ByRef t As Double, _
        ByRef d As Double, _
        ByRef ierr As Long, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef ln1 As Long)

    '      call ABFLSHdll(ab,a,b,z,iFlag,T,P,D,Dl,Dv,x,y,q,e,h,s,Cv,Cp,w,ierr,herr)
    Friend Declare Ansi Sub ABFLSHdll Lib "REFPROP.DLL" Alias "ABFLSHdll" _
        (<MarshalAs(UnmanagedType.VBByRefStr)> ByRef ab As String, _
        ByRef a As Double, _
        ByRef b As Double, _
        ByRef z As Double, _
        ByRef iFlag As Integer, _
        ByRef T As Double, _
        ByRef P As Double, _
        ByRef D As Double, _
        ByRef Dl As Double, _
        ByRef Dv As Double, _
        ByRef x As Double, _
        ByRef y As Double, _
        ByRef q As Double, _
        ByRef e As Double, _
        ByRef h As Double, _
        ByRef s As Double, _
        ByRef Cv As Double, _
        ByRef Cp As Double, _
        ByRef w As Double, _
        ByRef ierr As Integer, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef i1 As Integer, _
        ByRef i2 As Integer)

    '   Subroutine SETFLUIDSdll(hfld,ierr,herr)
    Friend Declare Ansi Sub SETFLUIDSdll Lib "REFPROP.DLL" Alias "SETFLUIDSdll" _
        (<MarshalAs(UnmanagedType.VBByRefStr)> ByRef hfld As String, _
        ByRef ierr As Integer, _
        ByRef i1 As Integer)

    '   call ALLPROPSdll(hOut,iUnitNumb,iMass,iFlag,T,D,z,Output,hUnits,iUnits,ierr,herr)
    Friend Declare Ansi Sub ALLPROPSdll Lib "REFPROP.DLL" Alias "ALLPROPSdll" _
        (<MarshalAs(UnmanagedType.VBByRefStr)> ByRef hOut As String, _
        ByRef iUnitNumb As Integer, _
        ByRef iMass As Integer, _
        ByRef iFlag As Integer, _
        ByRef T As Double, _
        ByRef D As Double, _
        ByRef z As Double, _
        ByRef Output As Double, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef hUnits As String, _
        ByRef iUnits As Integer, _
        ByRef ierr As Integer, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
        ByRef i1 As Integer, _
        ByRef i2 As Integer, _
        ByRef i3 As Integer)

    '   call ALLPROPS(hOut,iUnitNumb,iMass,iFlag,T,D,z,Output,hUnits,iUnits,ierr,herr)
    Public Declare Ansi Sub ALLPRP200dll Lib "REFPROP.DLL" Alias "ALLPRP200dll" _
           (<MarshalAs(UnmanagedType.VBByRefStr)> ByRef hOut As String, _
           ByRef iUnitNumb As Integer, _
           ByRef iMass As Integer, _
           ByRef iFlag As Integer, _
           ByRef T As Double, _
           ByRef D As Double, _
           ByRef z As Double, _
           ByRef Output As Double, _
           <MarshalAs(UnmanagedType.VBByRefStr)> ByRef hUnits As String, _
           ByRef iUnits As Integer, _
           ByRef ierr As Integer, _
           <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
           ByRef i1 As Integer, _
           ByRef i2 As Integer, _
           ByRef i3 As Integer)


    '   subroutine REFPROP1dll(hIn, hOut, iMass, a, b, zm, Output, q, ierr, herr)
    '   provided only so coder doesn't have to convert composition array to a DoubleArray(1)
    Friend Declare Ansi Sub REFPROP1dll Lib "REFPROP.DLL" Alias "REFPROP1dll" _
       (<MarshalAs(UnmanagedType.VBByRefStr)> ByRef hIn As String, _
       <MarshalAs(UnmanagedType.VBByRefStr)> ByRef hOut As String, _
       ByRef iUnitNumb As Integer, _
       ByRef iMass As Integer, _
       ByRef a As Double, _
       ByRef b As Double, _
       ByRef zm As Double, _
       ByRef ScalarOutput As Double, _
       ByRef q As Double, _
       ByRef ierr As Integer, _
       <MarshalAs(UnmanagedType.VBByRefStr)> ByRef herr As String, _
       ByRef i1 As Integer, _
       ByRef i2 As Integer, _
       ByRef i3 As Integer)

#End Region

#Region "Integers and Constants used for REFPROP"

    ''' <summary>
    ''' Upper bound for composition arrays. Arrays declared with (MaxComps) have 21 slots, indexes 0
    ''' to 20, and slot i holds the fraction of the fluid at FluidCollection position i.
    ''' </summary>
    Friend MaxComps As Long = 20

#End Region

#Region "Variables for REFPROP dll access"

    '   data values are surrogates for what fortran program should declare, but
    '        using surrogate values is the only way I've been able to make REFPROP work
    Private NumberOfComponents As Long
    ''' <summary>
    ''' Fluids directory path right-padded with spaces to 255 characters to match the fixed length
    ''' handed to SETPATHdll. Trim recovers the real path for .NET directory calls. CacheFromDisk
    ''' sets it, and each setup routine passes it to SETPATHdll before SETUPdll.
    ''' </summary>
    Private RefpropFluidsPathFortran As String
    ''' <summary>
    ''' File list last handed to SETUPdll: one file name for a pure fluid, or names joined by "|"
    ''' for a mixture. It is always padded to the 10000-character length passed with it.
    ''' </summary>
    Private RefPropFluid As String
    ''' <summary>
    ''' Mixing-rule file argument for SETUPdll, followed by 255 spaces of padding; each setup call
    ''' passes 255 as its length.
    ''' </summary>
    Private MixFile As String = "HMX.BNC" & "".PadLeft(255)
    ''' <summary>
    ''' Reference-state argument for SETUPdll; the length 3 passed in every setup call matches these
    ''' three characters.
    ''' </summary>
    Private FluidReference As String = "DEF"
    ''' <summary>
    ''' Shared error code written by SETUPdll, DPTSATKdll and others. Each call overwrites it, so it
    ''' has to be read straight after the call that set it, as IsMixtureValid does.
    ''' </summary>
    Private ErrorNumber As Long
    ''' <summary>
    ''' Pre-sized 255-character buffer that the DLL writes error text into; SetupPureFluid shows it
    ''' to the user when a setup error is reported.
    ''' </summary>
    Private ErrorString As String = "".PadLeft(255)
    ''' <summary>
    ''' Becomes True only at the very end of CacheFromDisk. If the fluids directory is missing it
    ''' stays False, so each lazy check re-runs CacheFromDisk and repeats the missing-directory
    ''' message. UpdateFLuidCollection and ConfigureProjectFluidCompositionArrays read it to detect
    ''' that failure.
    ''' </summary>
    Private AlreadyCached As Boolean = False
    ''' <summary>
    ''' File name of the pure fluid currently loaded, or "None" after any mixture setup.
    ''' SetupPureFluid and Initialize compare against it to skip a costly reload of the same fluid.
    ''' </summary>
    Private CurrentFluid As String = "None"
    ''' <summary>
    ''' Default composition used when a getter receives Nothing for zm. SetupPureFluid writes 1 into
    ''' slot 0, so for a pure fluid it describes the single loaded component.
    ''' </summary>
    Private CompositionArray(MaxComps) As Double
    ''' <summary>
    ''' Set to True by InitializeMixtures and to False by Initialize when a pure fluid tag is
    ''' loaded.
    ''' </summary>
    Private IsMixture As Boolean
    ''' <summary>
    ''' Small offset that keeps a temperature strictly inside a limit rather than on it, for example
    ''' saturation temperature plus 0.00001 so the vapor-side evaluation is not exactly on the
    ''' saturation line. TempBeyondLimits applies it in Rankine, while GetT_FromPh and
    ''' GetExtrapolatedProperty_FromPT apply it to kelvin values.
    ''' </summary>
    Private TemperatureLimitBuffer As Double = 0.00001
    ''' <summary>
    ''' Single shared table of property mnemonics and DLL indexes, filled by InitializePropertyEnum
    ''' from CacheFromDisk. Until then every PropertyIndex is 0, so every Case in
    ''' ConvertRefPropToSolverUnits would match and any property would be converted as thermal
    ''' conductivity, the first Case.
    ''' </summary>
    Friend DynamicPropertyEnum As New DynamicPropertyClass

    ''' <summary>
    ''' Cached fluid records keyed by RefPropFluidIR. It is created only when CacheFromDisk meets
    ''' its first fluid file, so it stays Nothing when no file matches, and direct indexing then
    ''' throws.
    ''' </summary>
    Private RefPropFluidDataList As Dictionary(Of Long, RefPropFluidData)
    ''' <summary>
    ''' IDs that Initialize could not find, kept free of duplicates by a Contains check. Unlike the
    ''' three lists below, ConfigureProjectFluidCompositionArrays does not clear it.
    ''' </summary>
    Friend FluidIRsNotFound As New List(Of Long)
    ''' <summary>
    ''' Names of single project fluids whose ID and name both failed lookup;
    ''' ConfigureProjectFluidCompositionArrays clears it and refills it on each run.
    ''' </summary>
    Friend SystemFluidIRsNotFound As New List(Of String)
    ''' <summary>
    ''' Names of mixture ingredients that failed lookup. ConfigCompositionArray_Mixture adds them
    ''' inside its loop over FluidCollection, so one missing ingredient can be listed once per
    ''' collection entry.
    ''' </summary>
    Friend MixtureFluidIRsNotFound As New List(Of String)
    ''' <summary>
    ''' Names of pipe ambient fluids for convection heat transfer that failed lookup; cleared at the
    ''' start of ConfigureProjectFluidCompositionArrays.
    ''' </summary>
    Friend ConvectionFluidsNotFound As New List(Of String)
    ''' <summary>
    ''' Ordered, duplicate-checked list of fluid IDs that defines the component order. Position i is
    ''' component i in the DLL file list and slot i in every composition array. Only
    ''' UpdateFLuidCollection adds entries, and ConfigureProjectFluidCompositionArrays clears it, so
    ''' existing entries keep their positions until that clear.
    ''' </summary>
    Private FluidCollection As New List(Of Long)

    ''' <summary>
    ''' One record per fluid file, built from the file's header comment markers. CacheFromDisk
    ''' stores "-" for any text field the file does not supply and "0" for a missing hash.
    ''' </summary>
    Friend Structure RefPropFluidData
        ''' <summary>
        ''' Text before the "!" on the short-name line. "Water" is stored as "Steam", and name
        ''' lookups compare against this field without regard to case.
        ''' </summary>
        Dim ShortName As String
        Dim FullName As String
        ''' <summary>
        ''' Holds the value column of the chemical-formula line, the text before its "!";
        ''' ChemicalFormula holds the braced part of the comment instead.
        ''' </summary>
        Dim FluidStructure As String
        ''' <summary>
        ''' Text between "{" and "}" after the chemical-formula marker, or "-" when the braces are
        ''' absent.
        ''' </summary>
        Dim ChemicalFormula As String
        Dim Synonym As String
        ''' <summary>
        ''' Full path returned by the directory enumeration.
        ''' </summary>
        Dim FluidPath As String
        ''' <summary>
        ''' Bare file name after the last backslash; this is the string sent to SETUPdll.
        ''' </summary>
        Dim FluidFileName As String
        ''' <summary>
        ''' Hexadecimal text taken from the hash-number header line, or "0" when the file has none.
        ''' </summary>
        Dim HashNum As String
        ''' <summary>
        ''' Dictionary key: HashNum parsed as base 16, so "ff" becomes 255. It is 1 for an air file
        ''' whose hash cannot be parsed.
        ''' </summary>
        Dim RefPropFluidIR As Long
    End Structure

    ''' <summary>
    ''' Pairs a REFPROP output mnemonic with the integer index GETENUMdll returns for it.
    ''' GetProperty_FromPD sends the string, while ALLPROPS0dll and the Select Case in
    ''' ConvertRefPropToSolverUnits use the index.
    ''' </summary>
    Friend Structure PropStringIndexPair
        Public PropertyString As String
        Public PropertyIndex As Integer
    End Structure

    ''' <summary>
    ''' One field per property the solver asks for. The fields are Structures held inside one shared
    ''' class instance, so InitializePropertyEnum writes their members in place, and callers passing
    ''' a pair ByVal get a copy.
    ''' </summary>
    Friend Class DynamicPropertyClass
        Friend Temperature As PropStringIndexPair
        ''' <summary>
        ''' New on a Structure only zero-initializes it, so Pressure starts out exactly like the
        ''' other fields.
        ''' </summary>
        Friend Pressure As New PropStringIndexPair
        Friend Density As PropStringIndexPair
        Friend SpecificVolume As PropStringIndexPair
        Friend InternalEnergy As PropStringIndexPair
        Friend Enthalpy As PropStringIndexPair
        Friend Entropy As PropStringIndexPair
        Friend Quality As PropStringIndexPair
        Friend Quality_Mol As PropStringIndexPair
        Friend Quality_Mass As PropStringIndexPair
        Friend Cv As PropStringIndexPair
        Friend Cp As PropStringIndexPair
        ''' <summary>
        ''' Heat-capacity ratio; ConvertRefPropToSolverUnits passes it through unchanged.
        ''' </summary>
        Friend Gamma As PropStringIndexPair
        Friend SonicVelocity As PropStringIndexPair
        Friend BulkModulus As PropStringIndexPair
        Friend Viscosity As PropStringIndexPair
        Friend ThermalConductivity As PropStringIndexPair
        ''' <summary>
        ''' No Case in ConvertRefPropToSolverUnits handles this index, so a conversion request for
        ''' it leaves the solver value untouched.
        ''' </summary>
        Friend SaturatedVaporPressure As PropStringIndexPair
        Friend BETA As PropStringIndexPair
        Friend Z As PropStringIndexPair
        ''' <summary>
        ''' ConvertRefPropToSolverUnits turns this molar value into a mass-based one by dividing by
        ''' the molar mass.
        ''' </summary>
        Friend R As PropStringIndexPair
        Friend SaturationTemperature As PropStringIndexPair
        Friend IsentropicExpansionCoeff As PropStringIndexPair
    End Class

    ''' <summary>
    ''' Assigns each mnemonic, then asks GETENUMdll (first argument 0) for its index, which is
    ''' written by reference into the shared table. It runs from CacheFromDisk before the file scan,
    ''' so indexes are ready before any property call. ierr is overwritten by each call and not
    ''' inspected.
    ''' </summary>
    Friend Sub InitializePropertyEnum()
        Dim ierr As Integer
        ' GETENUMdll writes error text into this buffer, so it is pre-sized to the 255 length
        ' passed with every call.
        Dim herr As String = "".PadLeft(255)
        With DynamicPropertyEnum
            ' These mnemonics go to the DLL unchanged: GetProperty_FromPD puts PropertyString into
            ' its output argument, and every other path relies on the index looked up below.
            .Temperature.PropertyString = "T"
            .Pressure.PropertyString = "P"
            .Density.PropertyString = "D"
            .SpecificVolume.PropertyString = "V"
            .InternalEnergy.PropertyString = "E"
            .Enthalpy.PropertyString = "H"
            .Entropy.PropertyString = "S"
            .Quality.PropertyString = "Q"
            .Quality_Mol.PropertyString = "QMOLE"
            .Quality_Mass.PropertyString = "QMASS"
            .Cv.PropertyString = "CV"
            .Cp.PropertyString = "CP"
            .Gamma.PropertyString = "CP/CV"
            .SonicVelocity.PropertyString = "W"
            .Z.PropertyString = "Z"
            .BulkModulus.PropertyString = "BS"
            .Viscosity.PropertyString = "VIS"
            .ThermalConductivity.PropertyString = "TCX"
            .SaturatedVaporPressure.PropertyString = "ANC-TP"
            .BETA.PropertyString = "BETA"
            .R.PropertyString = "R"
            .SaturationTemperature.PropertyString = "ANC-PT"
            .IsentropicExpansionCoeff.PropertyString = "ISENK"


            ' The trailing 255, 255 are the declared lengths of the mnemonic and error strings.
            ' PropertyIndex is written through ByRef into the structure field of the shared
            ' instance.
            GETENUMdll(0, .Temperature.PropertyString, .Temperature.PropertyIndex, ierr, herr, 255, 255)
            GETENUMdll(0, .Pressure.PropertyString, .Pressure.PropertyIndex, ierr, herr, 255, 255)
            GETENUMdll(0, .Density.PropertyString, .Density.PropertyIndex, ierr, herr, 255, 255)
            GETENUMdll(0, .SpecificVolume.PropertyString, .SpecificVolume.PropertyIndex, ierr, herr, 255, 255)
            GETENUMdll(0, .InternalEnergy.PropertyString, .InternalEnergy.PropertyIndex, ierr, herr, 255, 255)
            GETENUMdll(0, .Enthalpy.PropertyString, .Enthalpy.PropertyIndex, ierr, herr, 255, 255)
            GETENUMdll(0, .Entropy.PropertyString, .Entropy.PropertyIndex, ierr, herr, 255, 255)
            GETENUMdll(0, .Quality.PropertyString, .Quality.PropertyIndex, ierr, herr, 255, 255)
            GETENUMdll(0, .Quality_Mol.PropertyString, .Quality_Mol.PropertyIndex, ierr, herr, 255, 255)
            GETENUMdll(0, .Quality_Mass.PropertyString, .Quality_Mass.PropertyIndex, ierr, herr, 255, 255)
            GETENUMdll(0, .Cv.PropertyString, .Cv.PropertyIndex, ierr, herr, 255, 255)
            GETENUMdll(0, .Cp.PropertyString, .Cp.PropertyIndex, ierr, herr, 255, 255)
            GETENUMdll(0, .Gamma.PropertyString, .Gamma.PropertyIndex, ierr, herr, 255, 255)
            GETENUMdll(0, .SonicVelocity.PropertyString, .SonicVelocity.PropertyIndex, ierr, herr, 255, 255)
            GETENUMdll(0, .Z.PropertyString, .Z.PropertyIndex, ierr, herr, 255, 255)
            GETENUMdll(0, .BulkModulus.PropertyString, .BulkModulus.PropertyIndex, ierr, herr, 255, 255)
            GETENUMdll(0, .Viscosity.PropertyString, .Viscosity.PropertyIndex, ierr, herr, 255, 255)
            GETENUMdll(0, .ThermalConductivity.PropertyString, .ThermalConductivity.PropertyIndex, ierr, herr, 255, 255)
            GETENUMdll(0, .SaturatedVaporPressure.PropertyString, .SaturatedVaporPressure.PropertyIndex, ierr, herr, 255, 255)
            GETENUMdll(0, .BETA.PropertyString, .BETA.PropertyIndex, ierr, herr, 255, 255)
            GETENUMdll(0, .R.PropertyString, .R.PropertyIndex, ierr, herr, 255, 255)
            GETENUMdll(0, .SaturationTemperature.PropertyString, .SaturationTemperature.PropertyIndex, ierr, herr, 255, 255)
            GETENUMdll(0, .IsentropicExpansionCoeff.PropertyString, .IsentropicExpansionCoeff.PropertyIndex, ierr, herr, 255, 255)

        End With
    End Sub

    ''' <summary>
    ''' Caches lazily on first access. If the fluids directory is missing or holds no matching
    ''' files, the returned dictionary is Nothing.
    ''' </summary>
    Friend ReadOnly Property GetFluidDataList() As Dictionary(Of Long, RefPropFluidData)
        Get
            If Not AlreadyCached Then CacheFromDisk()
            Return RefPropFluidDataList
        End Get
    End Property

#End Region

#Region "NEW ROUTINES"
    ''' <summary>
    ''' Loads one pure fluid for a tag. It checks that the ID is cached, brings FluidCollection and
    ''' the DLL up to date, then calls SetupPureFluid unless that file is already loaded. An unknown
    ''' ID produces a message and a FluidIRsNotFound entry instead, and a call with IsATag False
    ''' only hits the debug assertion.
    ''' </summary>
    Friend Sub Initialize(ByVal FluidInIR As Long, Optional ByVal IsATag As Boolean = False)
        If Not AlreadyCached Then CacheFromDisk()

        Dim ErrorMsg As String
        Dim FluidName As String
        ' The ID is not among the cached fluid files, so the user is told and setup is abandoned.
        If Not RefPropFluidDataList.ContainsKey(FluidInIR) Then
            '   Error

#If Rp9or10 = 10 Then
            ' The #If uses Rp9or10, which matches RP9or10 because VB constants ignore case. The
            ' loop finds the project fluid's display name; if no project fluid carries this ID,
            ' FluidName stays Nothing and the message shows empty quotes.
            For CntFluid As Integer = 1 To ComponentData.SystemData.NumberOfProjectFluids
                If ComponentData.SystemData.ProjectFluid(CntFluid).CPFluid_IR = FluidInIR Then
                    FluidName = ComponentData.SystemData.ProjectFluid(CntFluid).FluidName
                    Exit For
                End If
            Next
#End If
            ' Chr(34) wraps the fluid name in double quotes.
            ErrorMsg = GlobalDeclarations.AFTAppName & " cannot find the fluid " & Chr(34) & FluidName & Chr(34) & " in the REFPROP fluid directory." & _
                        " Either the fluid file is corrupt, missing, or the data in the file has changed. Please remove and reselect the fluid" & _
                        " from the Fluid Properties panel in Analysis Setup."
            Common_Mod.ShowMessage(ErrorMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' The Contains check keeps the list free of duplicates when the same missing fluid is
            ' initialized repeatedly.
            If Not FluidIRsNotFound.Contains(FluidInIR) Then FluidIRsNotFound.Add(FluidInIR)
            Return
        End If

        'reinititalize the REFPROP fluid array on which thermodynamic functions depend.
        UpdateFLuidCollection()
        ' UpdateFLuidCollection may just have called SetupMixture, which resets CurrentFluid to
        ' "None". The CurrentFluid test below therefore short-circuits only when no mixture reload
        ' happened.
        If IsATag Then
            ' On this early return IsMixture is left as it was.
            If CurrentFluid = RefPropFluidDataList(FluidInIR).FluidFileName Then Return
            SetupPureFluid(RefPropFluidDataList(FluidInIR).FluidFileName)
            IsMixture = False
        Else
            ' Only pure fluid tags are expected here; this assertion fires in debug builds only.
            Debug.Assert(False)
        End If
    End Sub
    ''' <summary>
    ''' Loads exactly the given fluids into the DLL, in MixtureIRs order, replacing the full
    ''' collection that UpdateFLuidCollection loaded just before. Composition arrays used afterward
    ''' must follow MixtureIRs order rather than FluidCollection order.
    ''' </summary>
    Friend Sub InitializeMixtures(ByVal MixtureIRs As List(Of Long), ByVal MixtureFractions As List(Of Double), ByVal FractionType As Integer)
        ' Both arrays have one slot per list entry; an empty list yields zero-length arrays.
        Dim FluidsToMix(MixtureIRs.Count - 1) As String
        Dim FluidMolFractions(MixtureFractions.Count - 1) As Double
        ' The dictionary must exist before the lookups below.
        If Not AlreadyCached Then CacheFromDisk()

        'reinititalize the REFPROP fluid array on which thermodynamic functions depend.
        UpdateFLuidCollection()
        For cnt As Integer = 0 To MixtureIRs.Count - 1
            ' Direct indexing throws KeyNotFoundException if an ID has no cached record.
            FluidsToMix(cnt) = RefPropFluidDataList(MixtureIRs(cnt)).FluidFileName
            FluidMolFractions(cnt) = MixtureFractions(cnt)
        Next

        ' SetupMixture does not inspect ErrorNumber, so a setup failure here goes unreported.
        SetupMixture(FluidsToMix)
        IsMixture = True
    End Sub
    ''' <summary>
    ''' Looks up the index of any mnemonic through GETENUMdll with first argument 2. Any nonzero
    ''' ierr yields -999, a value callers can test against.
    ''' </summary>
    Friend Function PropIndex(ByVal PropertyString As String) As Integer
        Dim ierr As Integer = 0
        Dim herr As String = "".PadLeft(255)
        ' The function's own return variable is passed ByRef, so GETENUMdll writes the index
        ' straight into the result.
        GETENUMdll(2, PropertyString, PropIndex, ierr, herr, 255, 255)
        If ierr = 0 Then
            Return PropIndex
        Else
            Return -999
        End If
    End Function
    ''' <summary>
    ''' Appends the optional ID plus every RefProp fluid ID in the project, preserving insertion
    ''' order so existing entries keep their composition slots. When the list has grown, it rebuilds
    ''' the file list from all cached entries and reloads the DLL through SetupMixture. If nothing
    ''' was added the DLL is left as it is.
    ''' </summary>
    Friend Sub UpdateFLuidCollection(Optional ByRef AddMeToTheList As Long = 0)
        ' A cache failure marks the solver with a general error and leaves the collection
        ' unchanged.
        If Not AlreadyCached Then
            CacheFromDisk()
            If Not AlreadyCached Then
                SolveMod.SolverError = SolveMod.SolverErrorEnum.GENERAL_ERROR
                Exit Sub
            End If
        End If
        Dim FluidArrayIndex As Int32
        Dim TheseFluids() As String
        Dim CurrentFluidIR As Int64

        ' Snapshot used below to detect growth, the only condition that triggers a DLL reload.
        Dim PrevFluidsCount As Integer = FluidCollection.Count

        ' Zero or negative values, including the default, are ignored.
        If AddMeToTheList > 0 And Not FluidCollection.Contains(AddMeToTheList) Then FluidCollection.Add(AddMeToTheList)

        For CntFluid As Integer = 1 To ComponentData.SystemData.NumberOfProjectFluids
            Dim PFObj As Fluid = ComponentData.SystemData.ProjectFluid(CntFluid)
            ' Only the two RefProp fluid types contribute; other project fluid types are skipped.
            Select Case PFObj.FluidType
                Case FluidTypeEnum.RefPropFluid_SINGLE, FluidTypeEnum.RefpropFluid_MIXTURE
                    ' A positive CPFluid_IR marks a single-fluid entry, while an ID of 0 with
                    ' ingredients marks a mixture.
                    If PFObj.CPFluid_IR > 0 And Not FluidCollection.Contains(PFObj.CPFluid_IR) Then
                        If Not RefPropFluidDataList.ContainsKey(PFObj.CPFluid_IR) Then
                            ' An unknown ID is re-resolved by name, and a match rewrites
                            ' CPFluid_IR through ByRef. If the name fails too, the stale ID is
                            ' still added and is filtered out when the file list is built.
                            If Not GetUpdatedFluidIR_ByName(PFObj.CPFluid_IR, PFObj.FluidName) Then
                                '   Error handled elsewhere.
                            End If
                        End If
                        FluidCollection.Add(PFObj.CPFluid_IR)
                    ElseIf PFObj.CPFluid_IR = 0 And PFObj.CPNumFluidsInMixture > 0 Then
                        ' Ingredients are numbered from 1. Their IDs are added without a
                        ' dictionary check; unknown ones are dropped when the file list is built.
                        For Cnt As Integer = 1 To PFObj.CPNumFluidsInMixture
                            If Not FluidCollection.Contains(PFObj.CPMixture(Cnt).Fluid_IR) Then FluidCollection.Add(PFObj.CPMixture(Cnt).Fluid_IR)
                        Next
                    End If
            End Select
        Next

        ' Growth means new components, so the DLL must be reloaded with the full ordered list.
        If FluidCollection.Count > PrevFluidsCount Then
            '   If the FluidCollection has changed, reinitialize RefProp calculations with updated fluid composition list
            FluidArrayIndex = 0
            '   Create an array of fluids from the collection, if a fluid IR is not found, don't add it to the array.
            For Each CurrentFluidIR In FluidCollection
                ' IDs without a cached record are skipped. Every fluid after a skipped ID then
                ' takes a DLL component position one lower than its FluidCollection index.
                If RefPropFluidDataList.ContainsKey(CurrentFluidIR) Then
                    ' The array grows by one per kept fluid and stays Nothing when none is kept,
                    ' which the check below relies on.
                    ReDim Preserve TheseFluids(FluidArrayIndex)
                    TheseFluids(FluidArrayIndex) = RefPropFluidDataList(CurrentFluidIR).FluidFileName
                    FluidArrayIndex += 1
                End If
            Next
            ' With no resolvable fluid at all, the DLL keeps its previous setup.
            If Not TheseFluids Is Nothing Then SetupMixture(TheseFluids)
        End If

    End Sub
#End Region

#Region "Functions for Working with Pure Fluids"
    ''' <summary>
    ''' True only when the cached ShortName equals Name, and water files are stored as "Steam". A
    ''' missing key, a Nothing dictionary or any other exception yields False.
    ''' </summary>
    Friend Function IsRefPropFluid(ByRef FluidIR As Object, ByRef Name As Object) As Boolean
        Try
            If RefPropFluidDataList(FluidIR).ShortName = Name Then
                Return True
            Else
                Return False
            End If
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Scans the cached records for the first ShortName equal to Name, ignoring case, and writes
    ''' that record's key into FluidIR. When nothing matches, it returns False and leaves FluidIR
    ''' unchanged. If two files share a short name, the one met first in dictionary order wins.
    ''' </summary>
    Friend Function GetUpdatedFluidIR_ByName(ByRef FluidIR As Long, ByVal Name As String) As Boolean
        If Not AlreadyCached Then CacheFromDisk()

        ' Only the exact uppercase "AIR" is remapped; the comparison here is case-sensitive.
        If Name.Equals("AIR") Then Name = "Air (dry)"
        Dim Found As Boolean
        For Each RPFluid As Long In RefPropFluidDataList.Keys
            If RefPropFluidDataList(RPFluid).ShortName.Equals(Name, StringComparison.CurrentCultureIgnoreCase) Then
                FluidIR = RPFluid
                Found = True
                Exit For
            End If
        Next
        If Found Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Full rebuild of fluid configuration. It clears the collection and not-found lists, builds
    ''' each project fluid's RefPropComposition (one-hot for single fluids, fractions for mixtures),
    ''' and flags steam fractions of 0.05 or more. For REFPROP databases it then sizes the
    ''' pure-fluid arrays and converts pipe and junction compositions, and finally appends
    ''' convection ambient fluids. Any exception after the cache check ends the pass silently,
    ''' leaving what was done so far.
    ''' </summary>
    Friend Sub ConfigureProjectFluidCompositionArrays(Optional ByRef RefPropError As Integer = Nothing)
        ' Returns at once when the cache is already loaded.
        CacheFromDisk()
        Dim CntFluids As Integer
        Dim CntMixtures As Integer
        Dim FractionTypeConversionCoefficient As Single

        ' The cache stays unloaded only when the fluids directory could not be found.
        If Not AlreadyCached Then
            RefPropError = ErrorCode.REFPROP_Fluid_Files_Not_Found_5
            Exit Sub
        End If

        ' Clearing the collection restarts component ordering. The next UpdateFLuidCollection sees
        ' growth from zero and reloads the DLL, so slot numbers follow the project fluid order of
        ' this pass.
        FluidCollection.Clear()
        ConvectionFluidsNotFound.Clear()
        SystemFluidIRsNotFound.Clear()
        MixtureFluidIRsNotFound.Clear()

        Try
            ' Holds the steam fraction found for the current mixture; it is reset to 0 before each
            ' search.
            Dim dblTemp As Double
            For CntFluids = 1 To ComponentData.SystemData.NumberOfProjectFluids
                Dim CurrPrjFluidsObj As Fluid = ComponentData.SystemData.ProjectFluid(CntFluids)
                If CurrPrjFluidsObj.FluidType = FluidTypeEnum.RefPropFluid_SINGLE And CurrPrjFluidsObj.CPFluid_IR > 0 Then
                    If Not RefPropFluidDataList.ContainsKey(CurrPrjFluidsObj.CPFluid_IR) Then
                        ' A successful name lookup rewrites the project fluid's ID in place
                        ' through ByRef.
                        If Not GetUpdatedFluidIR_ByName(CurrPrjFluidsObj.CPFluid_IR, CurrPrjFluidsObj.FluidName) Then
                            '   Error handled elsewhere.
                            SystemFluidIRsNotFound.Add(CurrPrjFluidsObj.FluidName)
                        End If
                    End If
                    ' Adds the ID to the collection if needed, then returns an array with 1 at
                    ' that ID's position and 0 elsewhere.
                    ConfigCompositionArray_SingleFLuid(CurrPrjFluidsObj.CPFluid_IR, CurrPrjFluidsObj.RefPropComposition)
                End If

                ' Mixture_1 fluids are treated like RefProp mixtures when they have ingredients.
                If (CurrPrjFluidsObj.FluidType = FluidTypeEnum.RefpropFluid_MIXTURE OrElse CurrPrjFluidsObj.FluidType = FluidTypeEnum.Mixture_1) AndAlso CurrPrjFluidsObj.CPNumFluidsInMixture > 0 Then
                    ConfigCompositionArray_Mixture(CntFluids, CurrPrjFluidsObj.RefPropComposition)
                    '   Add the mixture fluids to the FluidCollection

                    If ComponentData.SystemData.FractionUnitsType = FractionUnits.Mole_Mole_3 Then
                        ' The same array element is passed as both input and output, so whatever
                        ' XMOLEdll writes lands in RefPropComposition itself.
                        XMOLEdll(ComponentData.SystemData.ProjectFluid(CntFluids).RefPropComposition(0), ComponentData.SystemData.ProjectFluid(CntFluids).RefPropComposition(0), FractionTypeConversionCoefficient)
                    End If

                    For CntMixtures = 1 To CurrPrjFluidsObj.CPNumFluidsInMixture
                        '   Check to see if steam or water is in the mixture
                        If CurrPrjFluidsObj.CPMixture(CntMixtures).Fluidname = "Steam" Then
                            ' Searches FluidCollection for the steam ID and reads the composition
                            ' fraction at that same position. For example, with steam at position
                            ' 2 and RefPropComposition(2) = 0.08, the error below is raised.
                            dblTemp = 0
                            For cnt As Integer = 0 To FluidCollection.Count - 1
                                If FluidCollection.Item(cnt) = CurrPrjFluidsObj.CPMixture(CntMixtures).Fluid_IR Then
                                    dblTemp = CurrPrjFluidsObj.RefPropComposition(cnt)

                                    Exit For
                                End If
                            Next
                            '   Mass vs. Mole Fraction doesn't matter . . . 
                            If dblTemp >= 0.05 Then
                                ' The error is recorded and the loop keeps running; a later
                                ' mixture without steam does not clear it.
                                RefPropError = ErrorCode.REFPROP_Cannot_Be_Used_304
                            End If
                        End If
                    Next
                End If
            Next

            ' The pure-fluid arrays are rebuilt only for the two REFPROP database sources.
            Select Case ComponentData.SystemData.DatabaseSource
                Case FluidDatabaseSource.REFPROP_SOURCE_8, FluidDatabaseSource.REFPROP_SOURCE_10
                    '   Redimension the arrays that are REFPROP specific for number of pure fluids in collection.
                    If FluidCollection.Count > 0 Then
                        ' Each array gets Count + 1 slots, and slot 0 is left unused.
                        ReDim PureFluidIR(FluidCollection.Count)
                        ReDim PureFluidNames(FluidCollection.Count)
                        ReDim PureFluidNameAlias(FluidCollection.Count)
                        '   Mw_Prop, names, etc., are dimensioned to 1 larger than expected, so we don't have to subtract 1 from corresponding FluidIR
                        NumberOfPureFluids = FluidCollection.Count

                        ' Sizes the solver arrays from NumberOfPureFluids, which must be set just
                        ' before this call.
                        SOLVMOD2.DimArraysToNumFluids()
                        '   Fill the arrays
                        For CntFluids = 1 To NumberOfPureFluids
                            ' Shifts from the collection's 0-based indexing to the 1-based solver
                            ' arrays: PureFluidIR(1) = FluidCollection(0).
                            PureFluidIR(CntFluids) = FluidCollection(CntFluids - 1)
                            ' Direct indexing throws for any collected ID without a cached record,
                            ' such as an unresolved mixture ingredient, and the outer Catch then
                            ' abandons the rest of the pass.
                            PureFluidNames(CntFluids) = RefPropFluidDataList(FluidCollection(CntFluids - 1)).ShortName
                            PureFluidNameAlias(CntFluids) = Fluid_Mod.GetFluidAlias(PureFluidNames(CntFluids))
                        Next
                        ' This runs after the arrays are filled; the composition conversions that
                        ' follow divide by Mw_Prop, so they come last.
                        SOLVMOD2.SetREFPROP_Mw_Pg_Arrays()
                        ConfigurePipeCompositionArrays_Arrow()
                        ConfigureJctCompositionArrays_Arrow()
                    End If
            End Select

            'Now configure fluid collection for convection heat transfer
            For PipeIdx As Integer = 1 To GlobalDeclarations.MaxPipeIndex
                ' The block reads each pipe's heat-transfer settings.
                With PipeObj(PipeIdx)
                    '   Modified to only check FluidCollection for Pipes that use ambient fluid with HTResistance 5 (Calculate Overall HTC using correlations)
                    If .HeatTransferModel = GlobalDeclarations.HT.Convection AndAlso .HTResistance(5).ConductivitySourceType <> 0 Then
                        ' Only ambient fluids from REFPROP_SOURCE_8 with a positive ID are added.
                        If .AmbientFluidDB = FluidDatabaseSource.REFPROP_SOURCE_8 And .AmbientFluidID > 0 Then
                            If Not RefPropFluidDataList.ContainsKey(.AmbientFluidID) Then
                                If Not GetUpdatedFluidIR_ByName(.AmbientFluidID, .AmbientFluidName) Then
                                    '   Error handled elsewhere.
                                    ConvectionFluidsNotFound.Add(.AmbientFluidName)
                                End If
                            End If
                            ' Appends the ambient fluid and may reload the DLL. Because this
                            ' happens after the pure-fluid arrays were built, ambient-only fluids
                            ' are in FluidCollection but not in PureFluidIR.
                            UpdateFLuidCollection(.AmbientFluidID)
                        End If
                    End If
                End With
            Next

        Catch

        End Try
    End Sub
    ''' <summary>
    ''' True as soon as any element is greater than 0. An array of zeros, negatives or NaN gives
    ''' False, and a Nothing array makes UBound throw.
    ''' </summary>
    Friend Function IsCompositionValid(ByVal RefPropComposition() As Double) As Boolean
        Dim bResult As Boolean = False
        Dim ArrayIdx As Int32
        For ArrayIdx = 0 To UBound(RefPropComposition)
            If RefPropComposition(ArrayIdx) > 0 Then
                bResult = True
                Exit For
            End If
        Next
        Return bResult
    End Function
    ''' <summary>
    ''' Converts each pipe's mass-fraction concentrations into mole fractions in FluidComposition.
    ''' For example, mass fractions 0.5 and 0.5 with molar masses 16 and 30 give 0.03125 and
    ''' 0.01667, normalized to about 0.652 and 0.348. It does nothing until the solver's holder
    ''' arrays exist.
    ''' </summary>
    Friend Sub ConfigurePipeCompositionArrays_Arrow()
        If SolveMod.MassFractionHolder Is Nothing Then Return

        '   If fluid is a mixture, this sub pulls the current composition from
        '   the pipe objects and converts the fractions to mole fraction as appropriate.
        '   This function will not work for REFPROP version 8, due to bug 5703
        For PipeIndex As Integer = 1 To GlobalDeclarations.MaxPipeIndex
            With PipeObj(PipeIndex)
                For CntFluid As Integer = 1 To NumberOfPureFluids
                    ' MassFractionHolder and MoleFractionHolder are shared solver buffers,
                    ' overwritten for every pipe.
                    MassFractionHolder(CntFluid) = .OutputConc(CntFluid)
                Next
                ' MixType 1 divides by molar mass, the mass-to-mole direction.
                SwitchMixtureFraction(1, MassFractionHolder, MoleFractionHolder)
                ' ReDim without Preserve discards the previous composition and leaves unused slots
                ' at zero.
                ReDim .FluidComposition(MaxComps)
                For CntFluid As Integer = 1 To NumberOfPureFluids
                    ' The holder is 1-based while FluidComposition follows the 0-based
                    ' composition-slot order.
                    .FluidComposition(CntFluid - 1) = MoleFractionHolder(CntFluid)
                Next
            End With
        Next
    End Sub
    ''' <summary>
    ''' Same mass-to-mole conversion as the pipe version, applied to each junction's output
    ''' concentrations.
    ''' </summary>
    Friend Sub ConfigureJctCompositionArrays_Arrow()
        If SolveMod.MassFractionHolder Is Nothing Then Return

        '   If fluid is a mixture, this sub pulls the current composition from
        '   the junction objects and converts the fractions to mole fraction as appropriate.
        '   This function will not work for REFPROP version 8, due to bug 5703
        For JctIndex As Integer = 1 To GlobalDeclarations.MaxJctIndex
            With JctObj(JctIndex)
                For CntFluid As Integer = 1 To NumberOfPureFluids
                    MassFractionHolder(CntFluid) = .OutputConc(CntFluid)
                Next
                SwitchMixtureFraction(1, MassFractionHolder, MoleFractionHolder)
                ReDim .FluidComposition(MaxComps)
                For CntFluid As Integer = 1 To NumberOfPureFluids
                    .FluidComposition(CntFluid - 1) = MoleFractionHolder(CntFluid)
                Next
            End With
        Next
    End Sub
    ''' <summary>
    ''' Converts fractions for NumberOfPureFluids components in Single precision. MixType 2
    ''' multiplies by molar mass and 1 divides by it; the result is then normalized to sum to 1. For
    ''' any other MixType, NewFraction keeps its previous contents, which are still summed and
    ''' normalized.
    ''' </summary>
    Private Sub SwitchMixtureFraction(ByVal MixType As Integer, ByRef OldFraction() As Single, ByRef NewFraction() As Single)
        '   The test parameter sets the conversion values.  Must use REFPROP definition -- 1 = molar, 2 = mass
        '   Specifically test for each fluid type to avoid taking log of 0 (outside log range > 2^+/-40, some errors)
        Dim CntFluid As Integer
        ' Local, so the sum starts at 0 on every call.
        Dim SumFraction As Single
        For CntFluid = 1 To NumberOfPureFluids
            '   Modified to uniquely test for 1 and 2 [wmm(cnt) * OldFraction(cnt) is the correct conversion from mass to mole fraction
            '   without a second loop to renormalize]
            Select Case MixType
                Case 2
                    NewFraction(CntFluid) = OldFraction(CntFluid) * Mw_Prop(CntFluid)
                Case 1
                    NewFraction(CntFluid) = OldFraction(CntFluid) / Mw_Prop(CntFluid)
                Case Else
                    ''error
            End Select
            SumFraction += NewFraction(CntFluid)
        Next
        ' An all-zero input leaves zeros rather than dividing by zero.
        If SumFraction > 0 Then
            For CntFluid = 1 To NumberOfPureFluids
                NewFraction(CntFluid) = NewFraction(CntFluid) / SumFraction
            Next
        End If
    End Sub

    ''' <summary>
    ''' Timing harness. It runs 100000 iterations of a saturation call, a density call and a
    ''' viscosity property call for one pure fluid, then breaks into the debugger unless running in
    ''' EXE mode so the Stopwatch can be read.
    ''' </summary>
    Private Sub TestREFPROPdll()
        Dim hout As String = "".PadLeft(10000)
        Dim hin As String = "PT"
        hin &= "".PadLeft(255 - hin.Length)
        Dim hunits As String = "D"
        hunits &= "".PadLeft(255 - hunits.Length)
        Dim iunits As Integer = 2
        Dim ierror As Integer = 0
        Dim imass As Integer = 0
        Dim tstartR As Double = 15
        Dim tfinalR As Double = 1500
        Dim zm(20) As Double
        Dim OutputValues(200) As Double
        Dim hUnitString As String = "".PadLeft(255)
        Dim iUnitCode As Integer = 0
        Dim xliq(20) As Double
        Dim xvap(20) As Double
        Dim x3(20) As Double
        Dim q As Double = 0
        Dim E As Integer = 0
        Dim SError As String = "".PadLeft(255)
        zm(0) = 1
        Dim dblPsia As Double = tstartR / 145.0377
        Dim dblbar As Double = 0.5
        ' Overwritten in the loop; only the loop values reach the DLL.
        Dim Tstart As Double = ConvertTemperature(CSng(tfinalR), "deg. R", "deg. K")

        Dim PropEnum As Integer
        Dim MolarDensity As Double
        Dim VaporTemp As Double
        Dim iderivprop(20) As Integer
        iderivprop(0) = DynamicPropertyEnum.Viscosity.PropertyIndex
        iderivprop(1) = 0

        Dim SW As New Stopwatch
        ' 0.5 × 1000 = 500, on the same MPa × 1000 scale the getters below pass to TSATPdll.
        Dim SatVaporPress As Double = dblbar * 1000
        ' SError first carries the "P" mnemonic into GETENUMdll and is then reused as the error
        ' buffer inside the loop.
        SError = "P"
        GETENUMdll(0, SError, PropEnum, ErrorNumber, ErrorString, 255, 255)
        SW.Start()
        For CntrTD As Integer = 1 To 100000
            ' Sweeps temperature from 900.0001 to 910 in steps of 0.0001.
            Tstart = 900 + CntrTD / 10000
            TSATPdll(SatVaporPress, zm(0), VaporTemp, E, SError, 255)
            TPRHOdll(Tstart, dblbar, zm(0), 1, 0, MolarDensity, ErrorNumber, ErrorString, 255)
            ALLPROPS0dll(1, iderivprop(0), imass, Tstart, MolarDensity, zm(0), OutputValues(0), E, SError, 255)
        Next
        SW.Stop()
        If Not GlobalDeclarations.EXE_Mode Then Debugger.Break()
    End Sub

    ''' <summary>
    ''' Builds the fluid dictionary once. It pads the directory path and checks that the directory
    ''' exists, fills the property-index table, then reads every file whose path contains ".FLD" or
    ''' ".PPF". Header lines are parsed by their "!" markers, four specific hash values are skipped,
    ''' and each file's hash becomes its key. Files whose hash cannot be parsed are kept only when
    ''' their short name contains "air", under ID 1. The first file met for each key wins.
    ''' </summary>
    Private Sub CacheFromDisk()
        If AlreadyCached Then Exit Sub
        ' Pads to the fixed 255 characters the DLL expects. A path longer than 255 makes PadLeft
        ' receive a negative width and throw ArgumentOutOfRangeException.
        RefpropFluidsPathFortran = GlobalDeclarations.PathObj(GlobalDeclarations.PathTypes.RefpropFluidsPath).CurrentPath & "".PadLeft(255 - GlobalDeclarations.PathObj(GlobalDeclarations.PathTypes.RefpropFluidsPath).CurrentPath.Length)
        Dim SerchStr As String = RefpropFluidsPathFortran.Trim
        ' Leaves AlreadyCached False, so every later lazy call repeats this check and the message.
        If Not System.IO.Directory.Exists(SerchStr) Then
            Common_Mod.ShowMessage("The 'REFPROP Fluids' directory was not found. The application installation may need to be repaired. Contact support for assistance.", MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing)
            Graphics.ClearOutputWindows(False, True, False, False, False)
            Exit Sub
        End If

        ' Read file data from the REFPROP Fluids directory
        Dim Count As Integer = 1

        Dim ShortName As String
        Dim FluidName As String
        Dim ChemFormula As String
        Dim [Structure] As String

        Dim FldFiles() As String
        Dim ThisLine() As String
        Dim InfoLine() As String
        Dim SynonymName As String
        Dim HashVal As String

        ' Runs before any file is read, so property indexes are available even when no fluid file
        ' matches.
        InitializePropertyEnum()

        'get a list of files containing fluid properties
        For Each FldFileName As String In IO.Directory.EnumerateFiles(SerchStr)

            ' The test looks at the whole path and is case-sensitive, so lowercase ".fld" files
            ' are not matched.
            If FldFileName.Contains(".FLD") Or FldFileName.Contains(".PPF") Then '   Get all files with fluid information
                ' ReadAllLines returns one string per line, so each marker test below sees a
                ' single header line.
                FldFiles = IO.File.ReadAllLines(FldFileName)
                Dim A2FlagPresent As Boolean = False
                Dim HashValPresent As Boolean = False
                ShortName = ""
                FluidName = ""
                [Structure] = ""
                ChemFormula = ""
                SynonymName = ""
                HashVal = ""
                ' Every line is tested and a later match overwrites an earlier one, so the last
                ' matching line of each kind wins.
                For Each strFile As String In FldFiles
                    '   Process header information from files
                    If strFile.IndexOf("!short name", 0, StringComparison.CurrentCultureIgnoreCase) > -1 Then
                        ' The value is the text before the first "!". For example, "methane
                        ' !short name" gives InfoLine(0) = "methane   ", which is trimmed to
                        ' "methane".
                        InfoLine = strFile.Split("!")
                        If InfoLine(0).Contains(vbLf) Then
                            ShortName = InfoLine(0).Replace(vbLf, "").Trim
                        Else
                            ShortName = InfoLine(0).Trim
                        End If
                    ElseIf strFile.IndexOf("!full name", 0, StringComparison.CurrentCultureIgnoreCase) > -1 Then
                        InfoLine = strFile.Split("!")
                        If InfoLine(0).Contains(vbLf) Then
                            FluidName = InfoLine(0).Replace(vbLf, "").Trim
                        Else
                            FluidName = InfoLine(0).Trim
                        End If
                    ElseIf strFile.IndexOf("!chemical formula", 0, StringComparison.CurrentCultureIgnoreCase) > -1 Then
                        InfoLine = strFile.Split("!")
                        If InfoLine(0).Contains(vbLf) Then
                            [Structure] = InfoLine(0).Replace(vbLf, "").Trim
                        Else
                            [Structure] = InfoLine(0).Trim
                        End If

                        ' Both braces must be present and not at the start of the comment. For
                        ' example, "CH4  !chemical formula {CH4}" splits at "{" into "chemical
                        ' formula " and "CH4}", and removing "}" gives "CH4".
                        If InfoLine(1).IndexOf("{") > 0 And InfoLine(1).IndexOf("}") > 0 Then
                            ThisLine = InfoLine(1).Split("{")
                            ChemFormula = ThisLine(1).Replace("}", "")
                        Else
                            ChemFormula = "-"
                        End If
                    ElseIf strFile.IndexOf("!Hash number from InChI Key", 0, StringComparison.CurrentCultureIgnoreCase) > -1 Then
                        InfoLine = strFile.Split("!")
                        If InfoLine(0).Contains(vbLf) Then
                            HashVal = InfoLine(0).Replace(vbLf, "").Trim
                        Else
                            HashVal = InfoLine(0).Trim
                        End If
                    ElseIf strFile.IndexOf("!synonym", 0, StringComparison.CurrentCultureIgnoreCase) > -1 Then
                        InfoLine = strFile.Split("!")
                        If InfoLine(0).Contains(vbLf) Then
                            ' When the value contains a line feed, the text after the first line
                            ' feed is taken.
                            ThisLine = InfoLine(0).Split(vbLf)
                            SynonymName = ThisLine(1).Trim
                        Else
                            SynonymName = InfoLine(0).Trim
                        End If
                    End If

                Next
                ' The header variables are declared outside the file loop and are cleared at the
                ' start of each file, so a value the file does not set becomes "-".
                If ShortName = "" Then ShortName = "-"
                If FluidName = "" Then FluidName = "-"
                If [Structure] = "" Then [Structure] = "-"
                If ChemFormula = "" Then ChemFormula = "-"
                If SynonymName = "" Then SynonymName = "-"
                ' A file without a hash line gets "0", which parses to key 0, so only the first
                ' such file is kept.
                If HashVal = "" Then HashVal = "0"

                ' Created on the first matching file; if none match, the dictionary stays Nothing.
                If RefPropFluidDataList Is Nothing Then RefPropFluidDataList = New Dictionary(Of Long, RefPropFluidData)
                Dim ItemToAdd As New RefPropFluidData
                ItemToAdd.ShortName = ShortName
                ItemToAdd.FullName = FluidName
                ItemToAdd.FluidStructure = [Structure]
                ItemToAdd.ChemicalFormula = ChemFormula
                ItemToAdd.Synonym = SynonymName
                ItemToAdd.FluidPath = FldFileName
                ItemToAdd.HashNum = HashVal
                '   Add fluid information to the file to the collection of Ref fluids

                If HashVal <> "404a404a" Then '         Forane 404A    
                    ' Together with the test just above, four specific hash values are rejected.
                    ' Each Continue For skips storing the record and moves to the next file.
                    If HashVal <> "407c407c" Then '        Forane 407C    
                        If HashVal <> "410a410a" Then '        Forane 410A    
                            If HashVal <> "507a507a" Then '        Forane 507A    
                            Else
                                Continue For
                            End If
                        Else
                            Continue For
                        End If
                    Else
                        Continue For
                    End If
                Else
                    Continue For
                End If

                ' Renamed here so name lookups find water under "Steam". The local ShortName, used
                ' in the Catch, keeps the file's text.
                If ItemToAdd.ShortName = "Water" Then ItemToAdd.ShortName = "Steam"

                Try
                    ' Parses the hash as base 16. Non-hexadecimal text raises FormatException and
                    ' more than 16 hex digits raise OverflowException; both land in the Catch
                    ' below.
                    ItemToAdd.RefPropFluidIR = Convert.ToInt64(HashVal, 16)
                    ' Keeps only the part after the last backslash, the form SETUPdll is given.
                    Dim TempString As String = FldFileName.Substring(FldFileName.LastIndexOf("\") + 1)
                    ItemToAdd.FluidFileName = TempString
                    ' For files sharing a hash, the first one enumerated is kept and later ones
                    ' are dropped.
                    If Not RefPropFluidDataList.ContainsKey(ItemToAdd.RefPropFluidIR) Then
                        RefPropFluidDataList.Add(ItemToAdd.RefPropFluidIR, ItemToAdd)
                    Else
                        '   This condition always encountered for water and air FLDs, since there are 5 AIR.FLD's on the disk and
                        '   6 WATER.FLD's.
                    End If
                Catch
                    '   If the hash number cannot be read, take the air file, which is built into REFPROP as default.
                    If ShortName.IndexOf("air", 0, StringComparison.CurrentCultureIgnoreCase) > -1 Then
                        ' Air files with an unreadable hash all map to key 1, so only the first of
                        ' them is stored.
                        ItemToAdd.RefPropFluidIR = 1
                        Dim TempString As String = FldFileName.Substring(FldFileName.LastIndexOf("\") + 1)
                        ItemToAdd.FluidFileName = TempString
                        If Not RefPropFluidDataList.ContainsKey(ItemToAdd.RefPropFluidIR) Then RefPropFluidDataList.Add(ItemToAdd.RefPropFluidIR, ItemToAdd)
                    Else
                        ' Other files with an unreadable hash are left out of the dictionary.
                        Continue For
                    End If
                End Try

                Count += 1
            End If

        Next

        ' Set even when no file matched, so a directory without fluid files is not rescanned.
        AlreadyCached = True
    End Sub

    ''' <summary>
    ''' CurrentFluid short-circuits repeat setups, because SETUPdll reloads the fluid files and is
    ''' costly. Mixture setups reset CurrentFluid, so it records the pure fluid currently loaded,
    ''' if any.
    ''' </summary>
    Private Sub SetupPureFluid(ByRef FluidIn As String)
        ' The comparison uses the unpadded file name. The DLL is reloaded only when a different
        ' fluid is requested or a mixture setup has reset CurrentFluid to "None".
        If CurrentFluid = FluidIn Then Exit Sub
        NumberOfComponents = 1
        RefPropFluid = FluidIn
        RefPropFluid &= "".PadLeft(10000 - RefPropFluid.Length)
        SETPATHdll(RefpropFluidsPathFortran, 255)
        CompositionArray(0) = 1
        ' The lengths 10000, 255, 3 and 255 match the padded fluid list, the mix file, the
        ' reference code and the error buffer.
        SETUPdll(NumberOfComponents, RefPropFluid, MixFile, FluidReference, ErrorNumber, ErrorString, 10000, 255, 3, 255)
        ' Only positive codes other than 117 are shown to the user; zero or negative codes pass
        ' silently.
        If (ErrorNumber > 0) And (ErrorNumber <> 117) Then
            Common_Mod.ShowMessage(ErrorString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing)
        End If
        ' Recorded even after a reported error, so the same fluid is not set up again on the next
        ' request.
        CurrentFluid = FluidIn
    End Sub

    ''' <summary>
    ''' Builds a pipe-separated file list for SETUPdll. For example, {"METHANE.FLD","ETHANE.FLD"}
    ''' becomes "METHANE.FLD|ETHANE.FLD" padded to 10000 characters. The array order becomes the
    ''' component order for every composition array. ErrorNumber is not checked here, and
    ''' CurrentFluid is reset to "None".
    ''' </summary>
    Private Sub SetupMixture(ByVal FluidsIn() As String)
        ' Set up the REFPROP dll to handle a mixture
        NumberOfComponents = FluidsIn.Length
        RefPropFluid = ""
        For Each IngredientFluid As String In FluidsIn
            ' The first name starts the list and each later name is appended after "|".
            If RefPropFluid = "" Then
                RefPropFluid = IngredientFluid
            Else
                RefPropFluid &= "|" & IngredientFluid
            End If
        Next
        ' A joined list longer than 10000 characters makes PadLeft throw
        ' ArgumentOutOfRangeException.
        RefPropFluid &= "".PadLeft(10000 - RefPropFluid.Length)
        SETPATHdll(RefpropFluidsPathFortran, 255)
        SETUPdll(NumberOfComponents, RefPropFluid, MixFile, FluidReference, ErrorNumber, ErrorString, 10000, 255, 3, 255)
        ' Forces the next SetupPureFluid to reload, since the DLL no longer holds a single fluid.
        CurrentFluid = "None"

    End Sub

    ''' <summary>
    ''' Loads the given fluids into the DLL to test whether they form a valid mixture, returning the
    ''' DLL's error text on failure. The DLL stays loaded with these fluids and FluidCollection is
    ''' not touched. Because UpdateFLuidCollection reloads only when the collection grows, the
    ''' project's fluid set returns only after a later setup.
    ''' </summary>
    Friend Function IsMixtureValid(ByVal FluidsIn() As String, Optional ByRef RefPropErrorMsg As String = "") As Boolean
        NumberOfComponents = FluidsIn.Length
        RefPropFluid = ""
        For Each IngredientFluid As String In FluidsIn
            If RefPropFluid = "" Then
                RefPropFluid = IngredientFluid
            Else
                RefPropFluid &= "|" & IngredientFluid
            End If
        Next
        RefPropFluid &= "".PadLeft(10000 - RefPropFluid.Length)
        SETPATHdll(RefpropFluidsPathFortran, 255)
        SETUPdll(NumberOfComponents, RefPropFluid, MixFile, FluidReference, ErrorNumber, ErrorString, 10000, 255, 3, 255)
        CurrentFluid = "None"
        ' Any nonzero code, including a negative one, counts as invalid, unlike SetupPureFluid,
        ' which ignores codes of zero or below and 117.
        If ErrorNumber = 0 Then
            Return True
        Else
            RefPropErrorMsg = ErrorString
            Return False
        End If
    End Function

    ''' <summary>
    ''' Ensures FluidIR is in FluidCollection, then replaces CompArray with a one-hot array at its
    ''' position. For example, with collection {A, B, C} and FluidIR = C, the result is 1 in slot 2
    ''' and 0 elsewhere. If the ID never entered the collection, the scan runs past its end and Item
    ''' throws ArgumentOutOfRangeException.
    ''' </summary>
    Friend Sub ConfigCompositionArray_SingleFLuid(ByVal FluidIR As Long, ByRef CompArray() As Double)
        UpdateFLuidCollection(FluidIR)
        ' A fresh 21-slot zero array replaces the caller's array through ByRef.
        ReDim CompArray(MaxComps)
        For CntFluid As Integer = 0 To MaxComps - 1
            If FluidCollection.Item(CntFluid) = FluidIR Then
                CompArray(CntFluid) = 1
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Fills one slot per FluidCollection entry with that fluid's fraction in the given project
    ''' mixture, or 0 if the fluid is not an ingredient. For example, with collection {A, B, C} and
    ''' a mixture of B 0.3 and C 0.7, the result is 0, 0.3, 0.7. Ingredient IDs that fail lookup are
    ''' repaired by name before the comparison.
    ''' </summary>
    Friend Sub ConfigCompositionArray_Mixture(ByVal FluidIndex As Integer, ByRef CompArray() As Double)
        Dim CntFluid As Integer
        Dim CntMix As Integer

        ' Every slot starts at 0, so collection entries not in this mixture and unused slots stay
        ' zero.
        ReDim CompArray(MaxComps)
        UpdateFLuidCollection()
        For CntFluid = 0 To FluidCollection.Count - 1
            ' The ingredient IDs may be rewritten through ByRef during the first outer pass.
            With ComponentData.SystemData.ProjectFluid(FluidIndex)
                For CntMix = 1 To .CPNumFluidsInMixture
                    If Not RefPropFluidDataList.ContainsKey(.CPMixture(CntMix).Fluid_IR) Then
                        If Not GetUpdatedFluidIR_ByName(.CPMixture(CntMix).Fluid_IR, .CPMixture(CntMix).Fluidname) Then
                            '   Error handled elsewhere.
                            MixtureFluidIRsNotFound.Add(.CPMixture(CntMix).Fluidname)
                        End If
                    End If
                    ' Stops at the first ingredient whose ID matches, so this slot keeps that
                    ' ingredient's fraction.
                    If FluidCollection.Item(CntFluid) = .CPMixture(CntMix).Fluid_IR Then
                        CompArray(CntFluid) = .CPMixture(CntMix).MixtureFraction
                        Exit For
                    Else
                        CompArray(CntFluid) = 0
                    End If
                Next
            End With
        Next
    End Sub
#End Region

#Region " REFPROP Function Calls."
    ''' <summary>
    ''' Clamps the temperature into a band just inside the phase's limits and returns True whenever
    ''' the limits were checked, whether or not the temperature changed. For example, in the liquid
    ''' phase with a boiling point of 600 R, an input of 620 R becomes 599.99999 R. A negative
    ''' Phase, or a quality marking a pure liquid or vapor state for that phase, returns False
    ''' without a check.
    ''' </summary>
    Friend Function TempBeyondLimits(ByVal Pressure_psia As Double, ByRef Temperature_degR As Double, ByVal Quality As Double, ByVal Phase As Integer, Optional ByRef zm() As Double = Nothing) As Boolean
        ' The function adjusts the temperature to lie within TemperatureLimitBuffer degrees of the max/min limits of REFPROP
        ' if an extrapolation is suspected in REFPROP.
        ' For the liquid phase the limits are the freezing and boiling points at the given pressure;
        ' otherwise the limits are the boiling point and the maximum temperature of the equation of state.

        If Phase < 0 Then '
            Return False

            ' For liquid states, the temperature cannot exceed the boiling point
            ' temperature at the given pressure;  for vapor states, the temperature
            ' cannot be less than the saturation temperature at the given pressure.
            ' Both limits tend to infinity at the critical point.  The state can be 
            ' both liquid and vapor at the given temperature/pressure if the vapor quality 
            ' is quite small (or quite close to 1, when approached from the vapor side).
        ElseIf Phase = 0 And (Quality = -998 Or Quality = 0) Then
            Return False
            'A quality of -998 represents a liquid and a quality of 998 represents vapor.
        ElseIf Phase = 1 And (Quality = 998 Or Quality = 1) Then
            Return False

        Else
            ' Both limits are fetched from the DLL as Object and converted to Double here; each
            ' call costs one or more DLL calls.
            Dim MaxTemp As Double = GetMaxTemp_FromPandPhase(Pressure_psia, zm, Phase) - TemperatureLimitBuffer
            Dim MinTemp As Double = GetMinTemp_FromPandPhase(Pressure_psia, zm, Phase) + TemperatureLimitBuffer
            Dim CompareTemp As Double = Temperature_degR
            ' Check the max value first because extrapolations to higher temps seem to fail more often
            Select Case CompareTemp
                Case Is >= MaxTemp
                    Temperature_degR = MaxTemp
                Case Is <= MinTemp
                    Temperature_degR = MinTemp
            End Select

            Return True

        End If
    End Function

    ''' <summary>
    ''' Sends temperature in kelvin with a mass quality of 0 and asks for pressure, then converts
    ''' the result to psia.
    ''' </summary>
    Friend Function GetVaporPressure_FromT(ByVal Temperature_degR As Double, ByRef zm() As Double) As Double
        ' Returns vapor pressure of pure liquid at Temperature given in deg° Rankine.
        If zm Is Nothing Then zm = CompositionArray
        ' Blank file-list argument; the call runs against the fluids already set up.
        Dim Fluid_string As String = "".PadLeft(10000)
        Dim Input_string As String = "TQMASS"
        Input_string &= "".PadLeft(255 - Input_string.Length)
        Dim Output_string As String = "P"
        Output_string &= "".PadLeft(255 - Output_string.Length)
        Dim Iunit As Integer = 2
        Dim Imass As Integer = 0
        Dim Iflag As Integer = 0
        Dim Input_value As Double
        Dim QualityValue As Double = 0
        Dim Derivs(200) As Double
        Dim Units_string As String = "".PadLeft(255)
        Dim UnitCode As Integer = 0
        Dim LiquidComp(20) As Double
        Dim VaporComp(20) As Double
        Dim ThirdComp(20) As Double
        Dim Quality_out As Double = 0
        Dim Ierror As Integer = 0
        Dim SError As String = "".PadLeft(255)

        ' CSng narrows the temperature to Single before conversion, so about seven significant
        ' digits survive.
        Input_value = ConvertTemperature(CSng(Temperature_degR), "deg. R", "deg. K")
        REFPROPdll(Fluid_string, Input_string, Output_string, Iunit, Imass, Iflag, Input_value, QualityValue, zm(0), Derivs(1), Units_string, UnitCode, _
                   LiquidComp(1), VaporComp(1), ThirdComp(1), Quality_out, Ierror, SError, 10000, 255, 255, 255, 255)
        ' Multiplying by 145.0377 reverses the psia-to-MPa division used on inputs.
        Return Derivs(1) * 145.0377
    End Function

    ''' <summary>
    ''' Flashes pressure and enthalpy to temperature. When vapor is requested but the result lies at
    ''' or below the saturation temperature and is not flagged as vapor, the answer is rebuilt by
    ''' quadratic extrapolation from three vapor-side points. The first point lies just above
    ''' saturation. A third-point convergence error is reported through the optional ByRef flags.
    ''' </summary>
    Friend Function GetT_FromPh(ByVal Pressure_psia As Double, ByVal Enthalpy_btuPerLbm As Double,
                                      ByRef zm() As Double,
                                      Optional ByVal FluidPhase As Integer = -1,
                                      Optional ByRef REFPROPFailedToConverge As Boolean = False,
                                      Optional ByRef ReasonForFailure As String = "") As Double

        If zm Is Nothing Then zm = CompositionArray
        Dim stF As String = "".PadLeft(10000)
        Dim stL As String = "PH"
        stL &= "".PadLeft(255 - stL.Length)
        Dim stI As String = "T"
        stI &= "".PadLeft(255 - stI.Length)
        Dim iUnit As Integer = 2
        Dim imass As Integer = 0
        Dim iFlag As Integer = 0
        Dim dblI1 As Double
        Dim dblI2 As Double
        Dim dblO(200) As Double
        Dim strUnits As String = "".PadLeft(255)
        Dim iUnitCode As Integer = 0
        Dim LiquidComp(20) As Double
        Dim VaporComp(20) As Double
        Dim ThirdComp(20) As Double
        Dim dblQual As Double = 0
        Dim Err_E As Integer = 0
        Dim Err_SError As String = "".PadLeft(255)

        dblI1 = Pressure_psia / 145.0377 'MPa
        Dim Actual_T As Double
        Dim Saturation_T As Double
        Dim Output_Temp As Double
        ' MPa × 1000, the scale TSATPdll is given throughout this module.
        Dim Pressure_bar As Double = dblI1 * 1000

        dblI2 = Enthalpy_btuPerLbm / 0.43021035917569794 'J/g
        Dim SetTo_Enthalpy As Double
        Dim TestStep As Double
        REFPROPdll(stF, stL, stI, iUnit, imass, iFlag, dblI1, dblI2, zm(0), dblO(0), strUnits, iUnitCode, _
                   LiquidComp(0), VaporComp(0), ThirdComp(0), dblQual, Err_E, Err_SError, 10000, 255, 255, 255, 255)

        Output_Temp = dblO(0)
        ' Saturation temperature at this pressure, compared below with the flash result on the
        ' same temperature scale.
        TSATPdll(Pressure_bar, zm(0), Saturation_T, Err_E, Err_SError, 255)

        ' 998 is the quality value that marks vapor, so only a non-vapor result on the vapor side
        ' triggers the rebuild.
        If (Not dblQual = 998) And FluidPhase = 1 And Output_Temp <= Saturation_T Then
            stL = "PT" & "".PadLeft(255 - 2)
            stI = "H" & "".PadLeft(255 - 1)
            ' Steps 0.00001 K above saturation so the first point is evaluated on the vapor side.
            Saturation_T += TemperatureLimitBuffer
            REFPROPdll(stF, stL, stI, iUnit, imass, iFlag, dblI1, Saturation_T, zm(0), dblO(0), strUnits, iUnitCode, _
                       LiquidComp(0), VaporComp(0), ThirdComp(0), dblQual, Err_E, Err_SError, 10000, 255, 255, 255, 255)

            SetTo_Enthalpy = dblO(0)

            stL = "PH" & "".PadLeft(255 - 2)
            stI = "T" & "".PadLeft(255 - 1)
            ' The step is the gap between the requested and saturation enthalpy, clamped to
            ' between 10 and 50. For example, a saturation enthalpy of 400 and a request of 395
            ' give a gap of 5, a step of 10, and points at 400, 410 and 420.
            TestStep = Math.Max(Math.Abs(SetTo_Enthalpy - dblI2), 10)
            TestStep = Math.Min(TestStep, 50)
            Dim H_Points(3) As Double
            Dim T_Points(3) As Double
            ' Points use indexes 1 to 3; slot 0 is unused.
            For PointIndex As Integer = 1 To 3
                H_Points(PointIndex) = SetTo_Enthalpy + (PointIndex - 1) * TestStep
                REFPROPdll(stF, stL, stI, iUnit, imass, iFlag, dblI1, H_Points(PointIndex), zm(0), dblO(0), strUnits, iUnitCode, _
                           LiquidComp(0), VaporComp(0), ThirdComp(0), dblQual, Err_E, Err_SError, 10000, 255, 255, 255, 255)
                T_Points(PointIndex) = dblO(0)
            Next
            ' Only the error code from the third point survives to this test, and interpolation
            ' proceeds either way.
            If (Not Err_E = 223) Then '    Not convergence failure
            Else
                REFPROPFailedToConverge = True
                ReasonForFailure = "Could not converge of Bubble Point for mixture"
            End If
            ' Evaluates the quadratic through the three (enthalpy, temperature) points at the
            ' requested enthalpy, which usually lies outside them, so this extrapolates.
            dblO(0) = Interpolate_Quadratic(dblI2, H_Points(1), H_Points(2), H_Points(3), T_Points(1), T_Points(2), T_Points(3))
        End If

        ' The result, in kelvin, goes back to Rankine through a Single, like the input path.
        Actual_T = ConvertTemperature(CSng(dblO(0)), "deg. K", "deg. R")
        Return Actual_T
    End Function

    ''' <summary>
    ''' Converts pressure to MPa × 1000 and density from lbm/ft3 to molar density using the
    ''' mixture's molar mass. It then asks the DLL for the property named by PropertyString and
    ''' converts the result back to solver units. For example, 62.4 lbm/ft3 with a molar mass of
    ''' 18.015 gives 62.4 / (18.015 × 0.062428) ≈ 55.5.
    ''' </summary>
    Friend Function GetProperty_FromPD(ByVal PropertyRequested As PropStringIndexPair, ByVal Pressure_psia As Double, ByVal Density_lbmft3 As Double, ByRef zm() As Double, ByVal FluidPhase As Integer) As Double
        ' Returns fluid property specified by the REFPROP string given the
        ' pressure and density as the known thermophysical parameters -- in SOLVER units -- which are
        ' psia, lbm/ft-3 and deg° R.

        ' Use REFPROP() subroutine
        If zm Is Nothing Then zm = CompositionArray
        Dim Fluid_string As String = "".PadLeft(10000)
        Dim Input_string As String = "PD"
        Input_string &= "".PadLeft(255 - Input_string.Length)
        Dim Output_string As String = PropertyRequested.PropertyString
        Output_string &= "".PadLeft(255 - Output_string.Length)
        Dim Iunit As Integer = 0
        Dim Imass As Integer = 0
        Dim Iflag As Integer = 0
        Dim Input_value As Double
        Dim Derivs(200) As Double
        Dim Units_string As String = "".PadLeft(255)
        Dim UnitCode As Integer = 0
        Dim LiquidComp(20) As Double
        Dim VaporComp(20) As Double
        Dim ThirdComp(20) As Double
        Dim Quality_out As Double = 0
        Dim Ierror As Integer = 0
        Dim SError As String = "".PadLeft(255)
        Input_value = Pressure_psia / 145.0377
        Dim MolWeight_g_mol As Double
        Dim Input_valueB As Double
        Dim Pressure_bar As Double = Input_value * 1000
        ' Molar mass of the current composition, in g/mol per the variable name, used for the
        ' density input and the result conversion.
        WMOLdll(zm(0), MolWeight_g_mol)
        Input_valueB = Density_lbmft3 / (MolWeight_g_mol * 0.06242796548856326)
        REFPROPdll(Fluid_string, Input_string, Output_string, Iunit, Imass, Iflag, Pressure_bar, Input_valueB, zm(0), Derivs(0), Units_string, UnitCode, _
                   LiquidComp(0), VaporComp(0), ThirdComp(0), Quality_out, Ierror, SError, 10000, 255, 255, 255, 255)

        ' The function's own return variable is passed ByRef, so the conversion writes the result
        ' directly.
        ConvertRefPropToSolverUnits(PropertyRequested, Derivs(0), GetProperty_FromPD, zm, MolWeight_g_mol)
    End Function

    ''' <summary>
    ''' Divides 1.9858532979618 by the composition's molar mass. For example, a molar mass of 28.96
    ''' gives about 0.06857. zm is not defaulted here, so Nothing makes zm(0) throw.
    ''' </summary>
    Friend Function GetR_FromComposition(ByRef zm() As Double) As Double
        Dim imw As Double '   (Double) molecular weight, g/mol
        Dim iR As Double  '   (Double) Specific gas constant, btu / lb - R

        WMOLdll(zm(0), imw)
        iR = 1.9858532979618 / imw

        Return iR
    End Function

    ''' <summary>
    ''' Returns a property at given pressure and temperature. For liquid or vapor requests it first
    ''' checks the saturation temperature. If the temperature lies on the wrong side of saturation,
    ''' the value comes from GetExtrapolatedProperty_FromPT, or is the saturation temperature
    ''' itself. Otherwise it solves for molar density with TPRHOdll and asks ALLPROPS0dll for the
    ''' property by index. Mixing-parameter errors 541 and 542 set the failure flags and return 0.
    ''' </summary>
    Friend Function GetProperty_FromPT(ByVal PropertyRequested As PropStringIndexPair, ByVal Pressure_psia As Double, ByVal Temperature_degR As Double, ByRef zm() As Double, ByVal FluidPhase As Integer,
                                       Optional ByVal FromSystemPropertiesWindow As Boolean = False,
                                       Optional ByRef REFPROPFailedToConverge As Boolean = False,
                                       Optional ByRef ReasonForFailure As String = "") As Double
        '   Returns fluid property specified by the REFPROP string given the
        '   pressure and temperature as the known thermophysical parameters -- in SOLVER units -- which are
        '   psia, lbm/ft-3 and deg° R.		

        Dim ierr As Integer = 0
        Dim herr As String = "".PadLeft(255)
        Dim Imass As Integer = 0
        Dim NumProps As Integer = 1
        Dim tsat As Double
        Dim Pressure_MPa As Double
        Dim Temp_K As Double
        Dim d As Double
        Dim iderivprop(20) As Integer
        Dim Derivs(200) As Double

        Pressure_MPa = Pressure_psia / 145.0377
        Dim Pressure_bar As Double = Pressure_MPa * 1000
        Temp_K = ConvertTemperature(CSng(Temperature_degR), "deg. R", "deg. K")
        Dim MolWeight_g_mol As Double
        ' zm is not defaulted in this function, so a Nothing composition throws here.
        WMOLdll(zm(0), MolWeight_g_mol)

        iderivprop(0) = PropertyRequested.PropertyIndex

        Dim kph As Integer
        Dim CriticalPressure As Double

        ' Find the saturation temperature at this pressure
        Select Case FluidPhase
            ' Liquid request: kph 1 selects the liquid root unless the checks below change it.
            Case 0
                kph = 1
                TSATPdll(Pressure_bar, zm(0), tsat, ierr, herr, 255)
                Select Case ierr
                    ' For 141 the liquid mode is kept and no saturation comparison is made.
                    Case Is = 141
                        kph = 1
                    Case Is = 151
                        ' The critical pressure is converted to kPa so it compares directly with
                        ' Pressure_bar, which holds MPa × 1000. At or above it, the vapor (or
                        ' supercritical) root is used.
                        CriticalPressure = ConvertPressure(CSng(GetCriticalPressure(zm)), "psia", "kPa", -1)
                        If Pressure_bar >= CriticalPressure Then
                            kph = 2
                        End If
                    Case Else
                        ' A liquid request above the saturation temperature lies outside the
                        ' liquid region, so the value is extrapolated from liquid-side points
                        ' instead.
                        If Temp_K > tsat Then
                            If PropertyRequested.PropertyIndex = DynamicPropertyEnum.SaturationTemperature.PropertyIndex Then
                                ConvertRefPropToSolverUnits(PropertyRequested, tsat, GetProperty_FromPT, zm, MolWeight_g_mol)
                            Else
                                Derivs(0) = GetExtrapolatedProperty_FromPT(PropertyRequested, Pressure_MPa, Temp_K, tsat, zm, FluidPhase)
                                ConvertRefPropToSolverUnits(PropertyRequested, Derivs(0), GetProperty_FromPT, zm, MolWeight_g_mol)
                            End If
                            ' The result has already been written into the return variable through
                            ' ByRef.
                            Exit Function
                        End If
                End Select
            Case 1
                kph = 2
                TSATPdll(Pressure_bar, zm(0), tsat, ierr, herr, 255)
                Select Case ierr
                    ' For 141 the vapor mode is kept and no saturation comparison is made.
                    Case Is = 141
                    Case Else
                        If Temp_K < tsat Then
                            If PropertyRequested.PropertyIndex = DynamicPropertyEnum.SaturationTemperature.PropertyIndex Then
                                ConvertRefPropToSolverUnits(PropertyRequested, tsat, GetProperty_FromPT, zm, MolWeight_g_mol)
                            Else
                                Derivs(0) = GetExtrapolatedProperty_FromPT(PropertyRequested, Pressure_MPa, Temp_K, tsat, zm, FluidPhase)
                                ConvertRefPropToSolverUnits(PropertyRequested, Derivs(0), GetProperty_FromPT, zm, MolWeight_g_mol)

                            End If
                            Exit Function
                        End If
                End Select
            ' Any other phase lets TPRHOdll pick the root, and tsat is never computed, so a
            ' saturation-temperature request then returns 0.
            Case Else
                kph = 0
        End Select

        ' Do the proper calculation
        ierr = 0
        ' The saturation step may have left error text in the buffer.
        herr = "".PadLeft(255)


        TPRHOdll(Temp_K, Pressure_bar, zm(0), kph, 0, d, ierr, herr, 255)
        ' KPH The returned vapor/liquid (+qual) calculation mode
        ' 1 = liquid (+qual) 2 = vapor (or supercritical) (+qual)
        ' 0 = solver didn't converge
        ' -1 = subroutine failed -- output value D or KPH

        If PropertyRequested.PropertyIndex = DynamicPropertyEnum.Density.PropertyIndex Then 'thus one takes less overhead
            ' Molar density × molar mass × 0.062428 gives lbm/ft3, the same formula as the Density
            ' case in ConvertRefPropToSolverUnits, without a DLL property call.
            GetProperty_FromPT = d * MolWeight_g_mol * 0.06242796548856326
        ElseIf PropertyRequested.PropertyIndex = DynamicPropertyEnum.SaturationTemperature.PropertyIndex Then
            ConvertRefPropToSolverUnits(PropertyRequested, tsat, GetProperty_FromPT, zm, MolWeight_g_mol)
        Else
            ' Asks for the single property at this index, written into Derivs(0).
            ALLPROPS0dll(NumProps, iderivprop(0), Imass, Temp_K, d, zm(0), Derivs(0), ierr, herr, 255)

            'If the value is not able to be calculated then the solver is informed as to what the issue was by the code below
            'For mixtures of water and methanol or ethanol, REFPROP cannot estimate the mixing parameters at this time because they are
            'a "work in progress". For details, see the "Water mixtures" section of the "Mixtures.FLD" file in the REFPROP installation.

            Select Case ierr
                ' Any other nonzero ierr falls through, and whatever is in Derivs(0) is converted.
                Case 542
                    REFPROPFailedToConverge = True
                    ReasonForFailure = "Estimation of mixing parameters is not possible for most mixtures containing water, helium, hydrogen, neon, carbon monoxide, fluorine, methanol, or ethanol."
                    Return 0
                Case 541
                    REFPROPFailedToConverge = True
                    ReasonForFailure = "Estimation of mixing parameters is not possible for mixtures containing water at molar concentrations greater than 5%."


                    Return 0
            End Select

            ConvertRefPropToSolverUnits(PropertyRequested, Derivs(0), GetProperty_FromPT, zm, MolWeight_g_mol)
        End If
    End Function
    ''' <summary>
    ''' Estimates a property at a temperature on the wrong side of saturation. It evaluates three
    ''' points stepping from saturation back into the requested phase and fits a quadratic through
    ''' them. For liquid with Tsat 300 K and T 305 K, the step is -5 and the points are 299.99999,
    ''' 294.99999 and 289.99999 K, evaluated at 305 K. For vapor with Tsat 300 K and T 290 K, the
    ''' points are 300.00001, 310.00001 and 320.00001 K.
    ''' </summary>
    Friend Function GetExtrapolatedProperty_FromPT(ByVal PropertyRequested As PropStringIndexPair, ByVal Pressure_MPa As Double, ByVal Temperature_K As Double, ByVal SatTemperature_K As Double, ByRef zm() As Double, ByVal FluidPhase As Integer) As Double
        '   If one is extrapolating out of the range of REFPROP, we want to select some set of temperatures,
        '   calculate a temperature/pressure dependent property, and then curve fit the linear combinations of temperature/pressure
        '   needed to extrapolate.	

        Dim ierr As Integer = 0
        Dim herr As String = "".PadLeft(255)
        Dim Imass As Integer = 0
        Dim NumProps As Integer = 1
        Dim Pressure_bar As Double
        Dim d As Double
        Dim MolWeight_g_mol As Double
        Dim iderivprop(20) As Integer
        Dim Derivs(200) As Double
        Dim kph As Integer
        Dim ExtrapolationPoints_K(3) As Double
        Dim ExtrapolationPoints_Props(3) As Double
        Dim TempStep_K As Double

        ' MPa × 1000, the pressure scale TPRHOdll is given elsewhere in this module.
        Pressure_bar = Pressure_MPa * 1000

        WMOLdll(zm(0), MolWeight_g_mol)
        iderivprop(0) = PropertyRequested.PropertyIndex

        Select Case FluidPhase
            Case 0
                kph = 1

                ' The gap to saturation is clamped to between 1 and 20 K and negated, so liquid
                ' points step downward.
                TempStep_K = Math.Max(Temperature_K - SatTemperature_K, 1.0#)
                TempStep_K = -Math.Min(TempStep_K, 20)
                SatTemperature_K -= TemperatureLimitBuffer
            Case 1
                kph = 2
                ' Vapor points step upward by the gap to saturation, clamped to between 1 and 20
                ' K.
                TempStep_K = Math.Max(SatTemperature_K - Temperature_K, 1.0#)
                TempStep_K = Math.Min(TempStep_K, 20)
                SatTemperature_K += TemperatureLimitBuffer
            Case Else
                kph = 0
                ' Other phases step 20 K upward from saturation with no buffer offset.
                TempStep_K = 20
        End Select

        For cnt As Integer = 1 To 3
            ' Point n lies at saturation plus (n - 1) steps, so the first point sits just inside
            ' the phase boundary.
            ExtrapolationPoints_K(cnt) = SatTemperature_K + (cnt - 1) * TempStep_K
            If PropertyRequested.PropertyIndex = DynamicPropertyEnum.Density.PropertyIndex Then
                ' For density the molar density from TPRHOdll is the property itself, in the same
                ' form the caller then converts.
                TPRHOdll(ExtrapolationPoints_K(cnt), Pressure_bar, zm(0), kph, 0, ExtrapolationPoints_Props(cnt), ierr, herr, 255)
            Else
                TPRHOdll(ExtrapolationPoints_K(cnt), Pressure_bar, zm(0), kph, 0, d, ierr, herr, 255)
                ' Density must be solved at each point before the property can be evaluated there.
                ALLPROPS0dll(NumProps, iderivprop(0), Imass, ExtrapolationPoints_K(cnt), d, zm(0), Derivs(0), ierr, herr, 255)
                ExtrapolationPoints_Props(cnt) = Derivs(0)
            End If

        Next
        ' The requested temperature lies outside the three points, so this is a quadratic
        ' extrapolation.
        GetExtrapolatedProperty_FromPT = Interpolate_Quadratic(Temperature_K, ExtrapolationPoints_K(1), ExtrapolationPoints_K(2), ExtrapolationPoints_K(3), _
                                                               ExtrapolationPoints_Props(1), ExtrapolationPoints_Props(2), ExtrapolationPoints_Props(3))

    End Function
    ''' <summary>
    ''' Converts a DLL value to solver units by matching PropertyRequested's index against the
    ''' shared table; the first matching Case wins. Energy, entropy and heat capacities are molar
    ''' values, divided by molar mass and scaled by 1000 before the unit factor. For example, 75.3
    ''' with a molar mass of 18.015 gives 75.3 / 18.015 × 1000 × 0.000239006 ≈ 0.999. Properties
    ''' without a Case leave SolverValue unchanged.
    ''' </summary>
    Friend Sub ConvertRefPropToSolverUnits(ByVal PropertyRequested As PropStringIndexPair, ByVal RefPropValue As Double, ByRef SolverValue As Double, ByVal zm() As Double, ByVal MolecularWeight_g_mol As Double)
        With DynamicPropertyEnum
            Select Case PropertyRequested.PropertyIndex
                Case .ThermalConductivity.PropertyIndex
                    ' The factor comes from Convert_To_Btu_p_hr_ft_R for the "W/m-K" unit label.
                    SolverValue = RefPropValue * Convert_To_Btu_p_hr_ft_R("W/m-K")

                Case .BulkModulus.PropertyIndex
                    ' Scaled by 0.1450377.
                    SolverValue = RefPropValue * 0.1450377

                Case .BETA.PropertyIndex 'volume expansivity
                    SolverValue = RefPropValue / 1.8
                    '   1/K to 1/R

                Case .Cp.PropertyIndex 'Heat capacity	
                    SolverValue = RefPropValue / MolecularWeight_g_mol * 1000 * 0.00023900575509760996 ' Conversion from KJ / kg K to btu / lbm R

                Case .Cv.PropertyIndex 'Heat capacity	
                    SolverValue = RefPropValue / MolecularWeight_g_mol * 1000 * 0.00023900575509760996 ' Conversion from KJ / kg K to btu / lbm R


                Case .Density.PropertyIndex 'Density	
                    ' Molar density × molar mass × 0.062428 gives lbm/ft3.
                    SolverValue = RefPropValue * MolecularWeight_g_mol * 0.06242796548856326

                Case .Enthalpy.PropertyIndex 'Enthalpy	
                    SolverValue = RefPropValue / MolecularWeight_g_mol * 1000 * 0.00043021035917569796 ' Conversion from KJ / kg to btu / lbm 

                Case .Entropy.PropertyIndex 'Entropy	
                    SolverValue = RefPropValue / MolecularWeight_g_mol * 1000 * 0.00023900575509760996 ' Conversion from KJ / kg K to btu / lbm R 

                Case .Gamma.PropertyIndex 'Heat capacity ratio	
                    SolverValue = RefPropValue

                Case .InternalEnergy.PropertyIndex 'Internal energy	
                    SolverValue = RefPropValue / MolecularWeight_g_mol * 1000 * 0.00043021035917569796 ' Conversion from KJ / kg to btu / lbm 

                Case .SonicVelocity.PropertyIndex 'Sonic Velocity	
                    SolverValue = RefPropValue * 3.28084 ' Conversion from m / s to ft / s 

                Case .Viscosity.PropertyIndex 'Viscosity	
                    ' For example, a DLL value of 1000 becomes 1000 / 1000000 × 0.67197 ≈
                    ' 0.000672.
                    SolverValue = RefPropValue / 1000000.0 * 0.6719690688969898

                Case .Z.PropertyIndex 'Z	
                    SolverValue = RefPropValue ' Z unitless 
                Case .R.PropertyIndex
                    ' Divides the molar value by the molar mass.
                    SolverValue = RefPropValue / MolecularWeight_g_mol

                Case .SaturationTemperature.PropertyIndex
                    ' Multiplying kelvin by 1.8 gives Rankine; 373.15 K becomes 671.67 R.
                    SolverValue = RefPropValue * 1.8 ' Conversion from K to R

                Case .Temperature.PropertyIndex
                    SolverValue = RefPropValue * 1.8 ' Conversion from K to R

                Case .Pressure.PropertyIndex
                    ' Multiplying MPa by 145.0377 gives psia.
                    SolverValue = RefPropValue * 145.0377

                Case .IsentropicExpansionCoeff.PropertyIndex
                    SolverValue = RefPropValue

            End Select
        End With
    End Sub

    ''' <summary>
    ''' Calculates the boiling point at the given pressure
    ''' </summary>
    ''' <param name="Pressure_psia"></param>
    ''' <returns>REFPROP saturation point at the given pressure</returns>
    Friend Function GetBoilingPointT_FromP(ByVal Pressure_psia As Double, ByRef zm() As Double) As Double
        '   Returns fluid property specified by the REFPROP string given the
        '   pressure and temperature as the known thermophysical parameters -- in SOLVER units -- which are
        '   psia, lbm/ft-3 and deg° R.		

        ' Use REFPROP() subroutine
        If zm Is Nothing Then zm = CompositionArray
        ' Blank file-list argument; the call runs against the fluids already set up.
        Dim Fluid_string As String = "".PadLeft(10000)
        ' Pressure with a mass quality of 0 asks for the saturated-liquid temperature.
        Dim Input_string As String = "PQMASS"
        Input_string &= "".PadLeft(255 - Input_string.Length)
        Dim Output_string As String = "T"
        Output_string &= "".PadLeft(255 - Output_string.Length)
        Dim Iunit As Integer = 2
        Dim Imass As Integer = 0
        Dim Iflag As Integer = 0
        Dim Input_value As Double
        Dim QualityValue As Double = 0
        Dim Derivs(200) As Double
        Dim CritDerivs(200) As Double
        Dim Units_string As String = "".PadLeft(255)
        Dim UnitCode As Integer = 0
        Dim LiquidComp(20) As Double
        Dim VaporComp(20) As Double
        Dim ThirdComp(20) As Double
        Dim Quality_out As Double = 0
        Dim Ierror As Integer = 0
        Dim SError As String = "".PadLeft(255)

        Input_value = Pressure_psia / 145.0377 'MPa

        REFPROPdll(Fluid_string, Input_string, Output_string, Iunit, Imass, Iflag, Input_value, QualityValue, zm(0), Derivs(1), Units_string, UnitCode, _
                   LiquidComp(1), VaporComp(1), ThirdComp(1), Quality_out, Ierror, SError, 10000, 255, 255, 255, 255)
        ' When the saturation call fails and the pressure exceeds the critical pressure, the
        ' critical temperature is returned instead. For example, 725 psia is 4.999 MPa, above a
        ' 4.6 MPa critical pressure. If the pressure is below critical, Derivs(1) keeps what the
        ' failed call left.
        If Ierror > 0 Then
            Output_string = "PC"
            Output_string &= "".PadLeft(255 - Output_string.Length)
            Input_string = "PCRIT"
            Input_string &= "".PadLeft(255 - Input_string.Length)
            ' The critical-point query takes 0 as its input value.
            REFPROPdll(Fluid_string, Input_string, Output_string, Iunit, Imass, Iflag, 0, QualityValue, zm(0), CritDerivs(1), Units_string, UnitCode, _
                       LiquidComp(1), VaporComp(1), ThirdComp(1), Quality_out, Ierror, SError, 10000, 255, 255, 255, 255)
            If Input_value > CritDerivs(1) Then '(MPa)
                Output_string = "TC"
                Output_string &= "".PadLeft(255 - Output_string.Length)
                Input_string = "TCRIT"
                Input_string &= "".PadLeft(255 - Input_string.Length)
                REFPROPdll(Fluid_string, Input_string, Output_string, Iunit, Imass, Iflag, 0, QualityValue, zm(0), Derivs(1), Units_string, UnitCode, _
                           LiquidComp(1), VaporComp(1), ThirdComp(1), Quality_out, Ierror, SError, 10000, 255, 255, 255, 255)
            End If
        End If

        Return ConvertTemperature(CSng(Derivs(1)), "deg. K", "")
    End Function

    ''' <summary>
    ''' Asks the DLL for the maximum equation-of-state temperature, passing the pressure as the
    ''' input value.
    ''' </summary>
    Friend Function GetEOSMaxT_FromP(ByVal Pressure_psia As Double, ByRef zm() As Double) As Double
        '   Returns fluid property specified by the REFPROP string given the
        '   pressure and temperature as the known thermophysical parameters -- in SOLVER units -- which are
        '   psia, lbm/ft-3 and deg° R.		

        ' Use REFPROP() subroutine
        If zm Is Nothing Then zm = CompositionArray
        Dim Fluid_string As String = "".PadLeft(10000)
        Dim Input_string As String = "EOSMAX"
        Input_string &= "".PadLeft(255 - Input_string.Length)
        Dim Output_string As String = "T"
        Output_string &= "".PadLeft(255 - Output_string.Length)
        Dim Iunit As Integer = 2
        Dim Imass As Integer = 0
        Dim Iflag As Integer = 0
        Dim Input_value As Double
        Dim QualityValue As Double = 0
        Dim Derivs(200) As Double
        Dim Units_string As String = "".PadLeft(255)
        Dim UnitCode As Integer = 0
        Dim LiquidComp(20) As Double
        Dim VaporComp(20) As Double
        Dim ThirdComp(20) As Double
        Dim Quality_out As Double = 0
        Dim Ierror As Integer = 0
        Dim SError As String = "".PadLeft(255)

        Input_value = Pressure_psia / 145.0377 'MPa

        REFPROPdll(Fluid_string, Input_string, Output_string, Iunit, Imass, Iflag, Input_value, QualityValue, zm(0), Derivs(1), Units_string, UnitCode, _
                   LiquidComp(1), VaporComp(1), ThirdComp(1), Quality_out, Ierror, SError, 10000, 255, 255, 255, 255)

        Return ConvertTemperature(CSng(Derivs(1)), "deg. K", "")
    End Function 'GetEOSMaxT_FromP

    ''' <summary>
    ''' Queries the maximum equation-of-state pressure with a fixed input of 1 and converts it from
    ''' MPa to psia. For example, 100 becomes 14503.77.
    ''' </summary>
    Friend Function GetEOSMaxP(ByRef zm() As Double) As Double
        '   Returns fluid property specified by the REFPROP string given the
        '   pressure and temperature as the known thermophysical parameters -- in SOLVER units -- which are
        '   psia, lbm/ft-3 and deg° R.		

        ' Use REFPROP() subroutine
        If zm Is Nothing Then zm = CompositionArray
        Dim Fluid_string As String = "".PadLeft(10000)
        Dim Input_string As String = "EOSMAX"
        Input_string &= "".PadLeft(255 - Input_string.Length)
        Dim Output_string As String = "P"
        Output_string &= "".PadLeft(255 - Output_string.Length)
        Dim Iunit As Integer = 2
        Dim Imass As Integer = 0
        Dim Iflag As Integer = 0
        Dim Input_value As Double
        Dim QualityValue As Double = 0
        Dim Derivs(200) As Double
        Dim Units_string As String = "".PadLeft(255)
        Dim UnitCode As Integer = 0
        Dim LiquidComp(20) As Double
        Dim VaporComp(20) As Double
        Dim ThirdComp(20) As Double
        Dim Quality_out As Double = 0
        Dim Ierror As Integer = 0
        Dim SError As String = "".PadLeft(255)

        Input_value = 1 'MPa
        Dim MolWeight_g_mol As Double

        REFPROPdll(Fluid_string, Input_string, Output_string, Iunit, Imass, Iflag, Input_value, QualityValue, zm(0), Derivs(1), Units_string, UnitCode, _
                   LiquidComp(1), VaporComp(1), ThirdComp(1), Quality_out, Ierror, SError, 10000, 255, 255, 255, 255)
        WMOLdll(zm(0), MolWeight_g_mol)
        ConvertRefPropToSolverUnits(DynamicPropertyEnum.Pressure, Derivs(1), GetEOSMaxP, zm, MolWeight_g_mol)

    End Function 'GetEOSMaxP
    ''' <summary>
    ''' Same query as GetEOSMaxP with "EOSMIN", returning the minimum equation-of-state pressure in
    ''' psia.
    ''' </summary>
    Friend Function GetEOSMinP(ByRef zm() As Double) As Double
        '   Returns fluid property specified by the REFPROP string given the
        '   pressure and temperature as the known thermophysical parameters -- in SOLVER units -- which are
        '   psia, lbm/ft-3 and deg° R.		

        ' Use REFPROP() subroutine
        If zm Is Nothing Then zm = CompositionArray
        Dim Fluid_string As String = "".PadLeft(10000)
        Dim Input_string As String = "EOSMIN"
        Input_string &= "".PadLeft(255 - Input_string.Length)
        Dim Output_string As String = "P"
        Output_string &= "".PadLeft(255 - Output_string.Length)
        Dim Iunit As Integer = 2
        Dim Imass As Integer = 0
        Dim Iflag As Integer = 0
        Dim Input_value As Double
        Dim QualityValue As Double = 0
        Dim Derivs(200) As Double
        Dim Units_string As String = "".PadLeft(255)
        Dim UnitCode As Integer = 0
        Dim LiquidComp(20) As Double
        Dim VaporComp(20) As Double
        Dim ThirdComp(20) As Double
        Dim Quality_out As Double = 0
        Dim Ierror As Integer = 0
        Dim SError As String = "".PadLeft(255)

        Input_value = 1 'MPa
        Dim MolWeight_g_mol As Double

        REFPROPdll(Fluid_string, Input_string, Output_string, Iunit, Imass, Iflag, Input_value, QualityValue, zm(0), Derivs(1), Units_string, UnitCode, _
                   LiquidComp(1), VaporComp(1), ThirdComp(1), Quality_out, Ierror, SError, 10000, 255, 255, 255, 255)
        WMOLdll(zm(0), MolWeight_g_mol)
        ConvertRefPropToSolverUnits(DynamicPropertyEnum.Pressure, Derivs(1), GetEOSMinP, zm, MolWeight_g_mol)

    End Function 'GetEOSMinP
    ''' <summary>
    ''' Asks the DLL for the melting temperature at a pressure. If that call fails and the pressure
    ''' exceeds the critical pressure, it retries at 90 percent of the critical pressure; a 4.6 MPa
    ''' critical pressure gives 4.14 MPa. The result is clamped to zero or above.
    ''' </summary>
    Friend Function GetFreezingPointT_FromP(ByVal Pressure_psia As Double, ByRef zm() As Double) As Double
        '   Returns fluid property specified by the REFPROP string given the
        '   pressure and temperature as the known thermophysical parameters -- in SOLVER units -- which are
        '   psia, lbm/ft-3 and deg° R.		

        ' Use REFPROP() subroutine
        If zm Is Nothing Then zm = CompositionArray
        Dim Fluid_string As String = "".PadLeft(10000)
        Dim Input_string As String = "PMELT"
        Input_string &= "".PadLeft(255 - Input_string.Length)
        Dim Output_string As String = "T"
        Output_string &= "".PadLeft(255 - Output_string.Length)
        Dim Iunit As Integer = 2
        Dim Imass As Integer = 0
        Dim Iflag As Integer = 0
        Dim Input_value As Double
        Dim QualityValue As Double = 0
        Dim Derivs(200) As Double
        Dim Units_string As String = "".PadLeft(255)
        Dim UnitCode As Integer = 0
        Dim LiquidComp(20) As Double
        Dim VaporComp(20) As Double
        Dim ThirdComp(20) As Double
        Dim Quality_out As Double = 0
        Dim Ierror As Integer = 0
        Dim SError As String = "".PadLeft(255)

        Input_value = Pressure_psia / 145.0377 'MPa
        Dim Freeze_T As Double

        REFPROPdll(Fluid_string, Input_string, Output_string, Iunit, Imass, Iflag, Input_value, QualityValue, zm(0), Derivs(1), Units_string, UnitCode, _
                   LiquidComp(1), VaporComp(1), ThirdComp(1), Quality_out, Ierror, SError, 10000, 255, 255, 255, 255)

        ' Saved here because the critical-pressure query below overwrites Derivs(1).
        Freeze_T = Derivs(1)
        If Ierror <> 0 Then
            Output_string = "PC"
            Output_string &= "".PadLeft(255 - Output_string.Length)
            Input_string = "PCRIT"
            Input_string &= "".PadLeft(255 - Input_string.Length)
            REFPROPdll(Fluid_string, Input_string, Output_string, Iunit, Imass, Iflag, 0, QualityValue, zm(0), Derivs(1), Units_string, UnitCode, _
                       LiquidComp(1), VaporComp(1), ThirdComp(1), Quality_out, Ierror, SError, 10000, 255, 255, 255, 255)
            If Input_value > Derivs(1) Then '(MPa)
                Input_string = "PMELT"
                Input_string &= "".PadLeft(255 - Input_string.Length)
                Output_string = "T"
                Output_string &= "".PadLeft(255 - Output_string.Length)
                ' Retries at 90 percent of the critical pressure, where a melting temperature is
                ' requested again.
                Input_value = Derivs(1) * 0.9
                REFPROPdll(Fluid_string, Input_string, Output_string, Iunit, Imass, Iflag, Input_value, QualityValue, zm(0), Derivs(1), Units_string, UnitCode, _
                           LiquidComp(1), VaporComp(1), ThirdComp(1), Quality_out, Ierror, SError, 10000, 255, 255, 255, 255)
                Freeze_T = Derivs(1)
            End If
        End If
        GetFreezingPointT_FromP = ConvertTemperature(CSng(Freeze_T), "deg. K", "")
        ' Negative results are clamped to 0.
        If GetFreezingPointT_FromP < 0 Then GetFreezingPointT_FromP = 0
    End Function ' FreezingT

    ''' <summary>
    ''' Queries the critical pressure for the composition and converts it from MPa to psia through
    ''' the Pressure case.
    ''' </summary>
    Friend Function GetCriticalPressure(ByRef zm() As Double) As Double

        '   Returns fluid property specified by the REFPROP string given the
        '   pressure and temperature as the known thermophysical parameters -- in SOLVER units -- which are
        '   psia, lbm/ft-3 and deg° R.		

        ' Use REFPROP() subroutine
        Dim Fluid_string As String = "".PadLeft(10000)
        Dim Input_string As String = "PCRIT"
        Input_string &= "".PadLeft(255 - Input_string.Length)
        Dim Output_string As String = "PC"
        Output_string &= "".PadLeft(255 - Output_string.Length)
        Dim Iunit As Integer = 2
        Dim Imass As Integer = 0
        Dim Iflag As Integer = 0
        Dim QualityValue As Double = 0
        Dim Derivs(200) As Double
        Dim Units_string As String = "".PadLeft(255)
        Dim UnitCode As Integer = 0
        Dim LiquidComp(20) As Double
        Dim VaporComp(20) As Double
        Dim ThirdComp(20) As Double
        Dim Quality_out As Double = 0
        Dim Ierror As Integer = 0
        Dim SError As String = "".PadLeft(255)
        ' The default composition is applied after the local buffers are set up, before the first
        ' use of zm.
        If zm Is Nothing Then zm = CompositionArray
        Dim MolWeight_g_mol As Double

        REFPROPdll(Fluid_string, Input_string, Output_string, Iunit, Imass, Iflag, 0, QualityValue, zm(0), Derivs(1), Units_string, UnitCode, _
                   LiquidComp(1), VaporComp(1), ThirdComp(1), Quality_out, Ierror, SError, 10000, 255, 255, 255, 255)
        WMOLdll(zm(0), MolWeight_g_mol)
        ConvertRefPropToSolverUnits(DynamicPropertyEnum.Pressure, Derivs(1), GetCriticalPressure, zm, MolWeight_g_mol)

    End Function

    ''' <summary>
    ''' A FluidPhase of 0 returns the boiling point; any other value, negative included, returns the
    ''' equation-of-state maximum. The Double is returned boxed as Object.
    ''' </summary>
    Friend Function GetMaxTemp_FromPandPhase(ByRef Pressure_psia As Double, ByVal CompArray() As Double, ByRef FluidPhase As Integer) As Object
        '   Returns the boiling point temperature if the phase to be returned is the liquid phase.
        '   Returns the maximum possible temperature if the phase to be returned is the vapor phase.  (R)
        If FluidPhase = 0 Then
            Return GetBoilingPointT_FromP(Pressure_psia, CompArray)    ' deg Rankine
        Else
            Return GetEOSMaxT_FromP(Pressure_psia, CompArray)    ' deg Rankine
        End If
    End Function
    '  Returns the freezing point temperature if the phase to be returned is the liquid phase.
    '   Returns the boiling point temperature if the phase to be returned is the vapor phase.
    Friend Function GetMinTemp_FromPandPhase(ByRef Pressure_psia As Double, ByVal CompArray() As Double, ByRef FluidPhase As Integer) As Object
        ' A FluidPhase of 0 returns the freezing point; any other value returns the boiling point.
        If FluidPhase = 0 Then
            Return GetFreezingPointT_FromP(Pressure_psia, CompArray)   ' deg Rankine
        Else
            Return GetBoilingPointT_FromP(Pressure_psia, CompArray)    ' deg Rankine
        End If
    End Function

    ''' <summary>
    ''' Returns a saturation pressure in psia for one pure component, converting Rankine to kelvin
    ''' with RankinePerKelvin. FluidIndex is rounded by CLng and shifted by one, so index 0 becomes
    ''' component 1. A FluidPhase matching none of the three cases leaves kph at 0. Errors land in
    ''' the shared ErrorNumber and ErrorString.
    ''' </summary>
    Friend Function SatVapPressure(ByVal InTempInR As Double, ByVal FluidIndex As Double, _
                                      ByVal FluidPhase As Integer) As Double

        Dim TempInK As Double = InTempInR / RankinePerKelvin
        Dim kph As Integer
        Dim SatVaporPressInPsia As Double

        Select Case FluidPhase
            Case 0 'init mode to see what it comes out with
                kph = REFPROP_CALCULATION_MODE_LIQUID
            Case REFPROP_CALCULATION_MODE_LIQUID
                kph = REFPROP_CALCULATION_MODE_LIQUID
            Case REFPROP_CALCULATION_MODE_VAPOR
                kph = REFPROP_CALCULATION_MODE_VAPOR
        End Select

        Dim SatVaporPressInMPa As Double
        Dim VaporDensity As Double
        Dim LiquidDensity As Double

        DPTSATKdll(CLng(FluidIndex) + 1, TempInK, kph, SatVaporPressInMPa, VaporDensity, LiquidDensity, 0, _
                   ErrorNumber, ErrorString, 255)

        ' The DLL pressure is divided by 1000, then scaled by BarPerMpa and PsiaPerBar.
        SatVaporPressInPsia = SatVaporPressInMPa / 1000 * BarPerMpa * PsiaPerBar

        Return SatVaporPressInPsia
    End Function

    ''' <summary>
    ''' Returns maximum and minimum temperatures at which REFPROP calculations may be performed for a given fluid IR and 
    ''' composition array
    ''' </summary>
    ''' <param name="MaxTempInR">MaxTempInR(Double): The maximum temperature in Rankine at which REFPROP calcs may be made for the indicated fluid and
    '''   composition.</param>
    ''' <param name="MinTempInR">MinTempInR(Double): The minimum temperature in Rankine at which REFPROP calcs may be made for the indicated fluid and
    '''   composition.</param>
    ''' <param name="FluidIndex">Index of the pure fluid; the current composition array is used.</param>
    ''' <remarks></remarks>
    Friend Sub GetFluidTemperatureRange(ByRef MaxTempInR As Double, ByRef MinTempInR As Double,
                                        ByVal FluidIndex As Integer)
        ' Queries the equation-of-state limits for CompositionArray and scales both temperatures
        ' by 1.8. The NaN starting values survive as NaN if the call writes nothing, and the
        ' length 3 matches "EOS".
        Const Temp_EnumString As String = "EOS"
        Dim MinTempInC As Double = Double.NaN
        Dim MaxTempInC As Double = Double.NaN
        Dim MaxDensityIng_mol_per_L As Double = Double.NaN
        Dim MaxPressureInMPa As Double = Double.NaN
        LIMITSdll(Temp_EnumString, CompositionArray(0), MinTempInC, MaxTempInC, MaxDensityIng_mol_per_L, MaxPressureInMPa, 3)

        MaxTempInR = MaxTempInC * 1.8
        MinTempInR = MinTempInC * 1.8
    End Sub
    ''' <summary>
    ''' Maps a fluid name to its 0-based position in FluidCollection, which is also its
    ''' composition-array slot. For example, with collection {A, B} and B's name, the result is 1.
    ''' It returns -1 when the name is unknown or its ID is not in the collection.
    ''' </summary>
    Friend Function GetCompositionArrayIndexOfFluid(ByVal FluidName As String) As Integer
        Dim intResult As Integer
        Dim lngFluidIR As Long
        If GetUpdatedFluidIR_ByName(lngFluidIR, FluidName) Then
            For intResult = 0 To FluidCollection.Count - 1
                If FluidCollection(intResult) = lngFluidIR Then
                    Return intResult
                End If
            Next
        End If

        Return -1
    End Function
#End Region


End Module
