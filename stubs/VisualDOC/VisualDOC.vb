Imports System.Runtime.CompilerServices

' Stand-in for the VisualDOC optimiser libraries (visualdoc.dll: the DOT, DOC and OPTIM routines,
' and VDOCGA.dll: the genetic search), native libraries that can't be had here (see README.md):
' only the routines the program calls, in the parameter forms of its declarations. There is no
' optimiser behind them, so each answers with the error return its caller checks: DOTSTR and
' DOT510 give IERR 1 (no work-array sizes), the optimisers stop (Info 0) with IPRM(18) = 1 (the
' work array does not do), the gradient routines end their gradient (NGrad 0), and the genetic
' and particle-swarm searches stop (Info 0). Nothing else is changed.

Public Module VisualDOC

    Private Const NoOptimiser As Integer = 1

    ' The program passes its IPRM array by its element IPRM(1), as a native library takes an
    ' array; IPRM(18) is the 18th element from there.
    Private Sub StopWithError(ByRef Info As Integer, ByRef IPRM As Integer)
        Info = 0
        SetTo(Unsafe.Add(IPRM, 17), NoOptimiser)
    End Sub

    Private Sub SetTo(ByRef Target As Integer, ByVal Value As Integer)
        Target = Value
    End Sub

    Public Sub CloseDOTOut()
    End Sub

    Public Sub RedirectDOTOut(ByVal FileName As String)
    End Sub

    Public Sub OPTIM(ByRef Info As Integer, ByRef IntParam As Integer, ByRef X As Double, ByRef XL As Double, ByRef XU As Double, ByRef G As Double, ByRef RPRM As Double, ByRef IPRM As Integer, ByRef WK As Double, ByRef IWK As Integer, ByRef OBJ As Double)
        StopWithError(Info, IPRM)
    End Sub

    Public Sub DOT(ByRef Info As Integer, ByRef Method As Integer, ByRef IPRINT As Integer, ByRef NDV As Integer, ByRef NCON As Integer, ByRef X As Double, ByRef XL As Double, ByRef XU As Double, ByRef OBJ As Double, ByRef MinMax As Integer, ByRef G As Double, ByRef RPRM As Double, ByRef IPRM As Integer, ByRef WK As Double, ByRef NRWK As Integer, ByRef IWK As Integer, ByRef NRIWK As Integer)
        StopWithError(Info, IPRM)
    End Sub

    Public Sub ALLDOT(ByRef Info As Integer, ByRef Method As Integer, ByRef IPRINT As Integer, ByRef NDV As Integer, ByRef NCON As Integer, ByRef X As Double, ByRef XL As Double, ByRef XU As Double, ByRef OBJ As Double, ByRef MinMax As Integer, ByRef G As Double, ByRef RPRM As Double, ByRef IPRM As Integer, ByRef WK As Double, ByRef NRWK As Integer, ByRef IWK As Integer, ByRef NRIWK As Integer, ByRef DISCRT As Double, ByRef IDISCR As Integer)
        StopWithError(Info, IPRM)
    End Sub

    Public Sub ALLDOTC(ByRef Info As Integer, ByRef Method As Integer, ByRef IPRINT As Integer, ByRef NDV As Integer, ByRef NCON As Integer, ByRef X As Double, ByRef XL As Double, ByRef XU As Double, ByRef OBJ As Double, ByRef MinMax As Integer, ByRef G As Double, ByRef RPRM As Double, ByRef IPRM As Integer, ByRef WK As Double, ByRef NRWK As Integer, ByRef IWK As Integer, ByRef NRIWK As Integer, ByRef DISCRT As Double, ByRef IDISCR As Integer)
        StopWithError(Info, IPRM)
    End Sub

    Public Sub DOT003(ByRef NGrad As Integer, ByRef NDV As Integer, ByRef OBJ As Double, ByRef X As Double, ByRef XL As Double, ByRef XU As Double, ByRef NFDG As Integer, ByRef IWK As Integer, ByRef G As Double, ByRef GSAV As Double, ByRef FDCH As Double, ByRef FDCHM As Double, ByRef IPRM As Integer, ByRef WK1 As Double, ByRef WK2 As Double, ByRef XSAV As Double, ByRef NXFD As Integer, ByRef OBJS As Double, ByRef DX1 As Double)
        StopWithError(NGrad, IPRM)
    End Sub

    Public Sub DOT003_OLD(ByRef NGrad As Integer, ByRef OBJ As Double, ByRef NDV As Integer, ByRef X As Double, ByRef XL As Double, ByRef XU As Double, ByRef NFDG As Integer, ByRef IWK As Integer, ByRef G As Double, ByRef GSAV As Double, ByRef FDCH As Double, ByRef FDCHM As Double, ByRef WK1 As Double, ByRef WK2 As Double, ByRef XSAV As Double, ByRef NXFD As Integer, ByRef OBJS As Double, ByRef DX1 As Double, ByRef IPRM As Integer, ByRef RPRM As Double)
        StopWithError(NGrad, IPRM)
    End Sub

    Public Sub DOT510(ByRef NDV As Integer, ByRef NCON As Integer, ByRef Method As Integer, ByRef NRWK As Integer, ByRef NRWKMN As Integer, ByRef NRWKD As Integer, ByRef NRWMX As Integer, ByRef NRIWK As Integer, ByRef NSTORE As Integer, ByRef NGMAX As Integer, ByRef XL As Double, ByRef XU As Double, ByRef MAXINT As Integer, ByRef IERR As Integer)
        IERR = NoOptimiser
    End Sub

    Public Sub DOTSTR(ByRef NDV As Integer, ByRef NCON As Integer, ByRef Method As Integer, ByRef NRWK As Integer, ByRef NRWKMN As Integer, ByRef NRWKD As Integer, ByRef NRWMX As Integer, ByRef NRIWK As Integer, ByRef NSTORE As Integer, ByRef NGMAX As Integer, ByRef XL As Double, ByRef XU As Double, ByRef MAXINT As Integer, ByRef IERR As Integer, ByRef ArrayBase As Integer)
        IERR = NoOptimiser
    End Sub

    Public Sub DOC(ByRef IGOTO As Integer, ByRef IPRINT As Integer, ByRef X As Double, ByRef XC As Double, ByRef XL As Double, ByRef XU As Double, ByRef NDV As Integer, ByRef NCON As Integer, ByRef OBJC As Double, ByRef GC As Double, ByRef IDISCR As Integer, ByRef DISCRT As Double, ByRef XBND As Double, ByRef NRXBND As Integer, ByRef NCXBND As Integer, ByRef BX As Double, ByRef IBX As Integer, ByRef BXL As Double, ByRef BXU As Double, ByRef XBST As Double, ByRef WK As Double, ByRef NRWK As Integer, ByRef IWK As Integer, ByRef NRIWK As Integer, ByRef G As Double, ByRef RPRM As Double, ByRef IPRM As Integer, ByRef OBJ As Double, ByRef NDVTOT As Integer, ByRef IFIL As Integer, ByRef IPRDOC As Integer, ByRef II As Integer, ByRef JJ As Integer, ByRef J1 As Integer, ByRef K1 As Integer, ByRef FBST As Double, ByRef CTSAV As Double, ByRef ICYC As Integer, ByRef NSEP As Integer, ByRef NOPT As Integer, ByRef FBST1 As Double, ByRef IFATHM As Integer, ByRef ICOUNT1 As Integer, ByRef NODES1 As Integer, ByRef NODEST As Integer, ByRef NODE1 As Integer, ByRef NODE2 As Integer, ByRef N1 As Integer)
        StopWithError(IGOTO, IPRM)
    End Sub

    Public Sub CPSO(ByRef Info As Integer, ByRef ITemp As Integer, ByRef PopSize As Integer, ByRef XUser As Double, ByRef IPRM2 As Integer, ByRef NDV As Integer, ByRef NCON As Integer, ByRef XL As Double, ByRef XU As Double, ByRef XRef As Integer, ByRef NDV2 As Integer, ByRef DiscreteSet As Double, ByRef IPRM As Integer, ByRef RPRM As Double, ByRef XGenerated As Double, ByRef XObjectives As Double, ByRef G As Double)
        Info = 0
    End Sub

    Public Sub CNSGA2(ByRef Info As Integer, ByRef ITemp As Integer, ByRef PopSize As Integer, ByRef XUser As Double, ByRef IPRM2 As Integer, ByRef NDV As Integer, ByRef NCON As Integer, ByRef NOBJ As Integer, ByRef XL As Double, ByRef XU As Double, ByRef XRef As Integer, ByRef NDV2 As Integer, ByRef DiscreteSet As Double, ByRef IPRM As Integer, ByRef RPRM As Double, ByRef XGenerated As Double, ByRef XObjectives As Double, ByRef G As Double, ByRef ParetoArray As Integer, ByRef ParetoDvars As Double, ByRef ParetoWorstCons As Double, ByRef ParetoObjs As Double)
        Info = 0
    End Sub

    ' VDOCGA.dll
    Public Sub vdocga(ByRef pnInfo As Integer, nDvar As Integer, NCON As Integer,
                      ByRef pIPRM As Integer, ByRef pRPRM As Double, ByRef pDvarMax As Integer,
                      ByRef pObj As Double, ByRef pCon As Double, ByRef pDesign As Integer)
        pnInfo = 0
    End Sub

End Module
