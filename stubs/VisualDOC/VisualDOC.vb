Imports System.Runtime.CompilerServices

' Stand-in for the VisualDOC optimiser libraries (visualdoc.dll: the DOT, DOC and OPTIM routines,
' and VDOCGA.dll: the genetic search), native libraries that can't be had here (see README.md):
' only the routines the program calls, in the parameter forms of its declarations, written from
' their callers (src/Optimization_Mod.OptimizeContinuousAndDefaults.vb, .15.vb, .20.vb and the loops in src/SolveMod.RunSolver.vb).
'
' DOTSTR and DOT510 give work-array sizes (IERR 0). DOT (methods 1 to 3, one search for all),
' ALLDOT (method 4) and DOC (the discrete stage of methods 1 to 3) optimise, in the reverse
' communication their callers use: Info (IGOTO) 0 on the first call, OBJ and G being those of X
' there; 1 when the routine has set X and asks for OBJ and G at it (the program solves the model
' and calls again); 0 when it has finished, X at the best point found. G <= 0 is feasible. The
' objective is minimised (the program negates a maximised one) under an exact penalty on the
' violated constraints: DOT and ALLDOT by a compass search on the variables scaled by their start
' values, held within XL and XU (+-1.0E+30: none); DOC, and ALLDOT after it when the program hands
' it a discrete table, by a search that steps each variable one candidate value (DISCRT, IDISCR)
' at a time from the values nearest the continuous result. Each ends at the feasible point of
' least objective it solved, or where none was feasible at the point of least penalty. IPRM(3)
' (the maximum iterations) bounds the search rounds.
'
' The old-path routines (OPTIM, ALLDOTC), the gradient routines and the genetic, particle-swarm
' and NSGA-II searches (methods 5 and up) have no optimiser behind them and answer with the error
' return their caller checks: OPTIM and ALLDOTC stop (Info 0) with IPRM(18) = 1 (the work array
' does not do), the gradient routines end their gradient (NGrad 0), and the genetic and
' particle-swarm searches stop (Info 0).

Public Module VisualDOC

    Private Const NoOptimiser As Integer = 1
    Private Const Penalty As Double = 1000
    Private Const FirstStep As Double = 0.1
    Private Const LastStep As Double = 0.0001

    ' The running search: each step has set Point and asks for a solve there; when it ends, Point
    ' is the best point found.
    Private Steps As IEnumerator(Of Integer)
    Private Point() As Double
    ' The program's answers at the point it solved last.
    Private Objective As Double
    Private Constraints() As Double
    ' IPRM(19) for the step: 0 a solve, -2 the discrete stage of ALLDOT begins.
    Private StepMark As Integer

    ' The program passes each array by its first element, as a native library takes an array;
    ' element i (from 0) is i elements on from there.
    Private Function Read(ByRef First As Double, ByVal Count As Integer) As Double()
        Dim Values(Count - 1) As Double
        For i = 0 To Count - 1
            Values(i) = Unsafe.Add(First, i)
        Next
        Return Values
    End Function

    Private Sub SetTo(Of T)(ByRef Target As T, ByVal Value As T)
        Target = Value
    End Sub

    Private Sub StopWithError(ByRef Info As Integer, ByRef IPRM As Integer)
        Info = 0
        SetTo(Unsafe.Add(IPRM, 17), NoOptimiser)
    End Sub

    ' Takes the program's answers at the last point, runs the search to its next step and hands
    ' its point to the program; 1 asks for a solve there, 0 ends the search.
    Private Function NextStep(ByRef X As Double, ByRef OBJ As Double, ByRef G As Double, ByVal NCON As Integer, ByRef IPRM As Integer) As Integer
        Objective = OBJ
        Constraints = Read(G, NCON)
        StepMark = 0
        Dim More As Boolean = Steps.MoveNext()
        For i = 0 To Point.Length - 1
            SetTo(Unsafe.Add(X, i), Point(i))
        Next
        SetTo(Unsafe.Add(IPRM, 17), 0)
        SetTo(Unsafe.Add(IPRM, 18), StepMark)
        Return If(More, 1, 0)
    End Function

    Private Function Rounds(ByRef IPRM As Integer) As Integer
        Dim ITMAX As Integer = Unsafe.Add(IPRM, 2)
        Return If(ITMAX > 0, ITMAX, 100)
    End Function

    ' Each variable's candidate values in ascending order, from IDISCR's first and last indices
    ' (from 1) into DISCRT; Nothing for a variable with none. IDISCR(1) = 0, as the continuous
    ' caller passes it, means no table.
    Private Function Table(ByRef DISCRT As Double, ByRef IDISCR As Integer, ByVal NDV As Integer) As Double()()
        If IDISCR = 0 Then Return Nothing
        Dim Values(NDV - 1)() As Double
        For i = 0 To NDV - 1
            Dim First As Integer = Unsafe.Add(IDISCR, i), Last As Integer = Unsafe.Add(IDISCR, NDV + i)
            If First > 0 And Last >= First Then
                Values(i) = Read(Unsafe.Add(DISCRT, First - 1), Last - First + 1)
                Array.Sort(Values(i))
            End If
        Next
        Return Values
    End Function

    ' The search's record of what it has solved: the point of least penalised objective (the
    ' objective scaled by its start value) and the feasible point of least objective.
    Private Class Record
        Private ReadOnly Scale As Double = If(Objective <> 0, Math.Abs(Objective), 1)
        Private Least As Double = Double.MaxValue
        Private LeastFeasible As Double = Double.MaxValue
        Public BestFeasible() As Double

        ' Records the point just solved; True when it is better than the best so far.
        Public Function Better(ByVal At() As Double) As Boolean
            If Constraints.All(Function(G) G <= 0) And Objective < LeastFeasible Then
                LeastFeasible = Objective
                BestFeasible = At
            End If
            Dim Penalised As Double = Objective / Scale + Penalty * Constraints.Sum(Function(G) Math.Max(G, 0))
            If Penalised >= Least Then Return False
            Least = Penalised
            Return True
        End Function
    End Class

    ' The search of DOT, ALLDOT and DOC, round by round: each variable in turn is moved one step up,
    ' then down (Moved gives the point, or Nothing where the variable can't move so); the first point
    ' that betters what was solved is kept and the next round starts from it. After a round with no
    ' move, Stuck says whether to go on. It ends at the best feasible point solved.
    Private Iterator Function Search(ByVal X() As Double, ByVal Solved As Record, ByVal MaxRounds As Integer, ByVal Moved As Func(Of Double(), Integer, Integer, Double()), ByVal Stuck As Func(Of Boolean)) As IEnumerable(Of Integer)
        For Round = 1 To MaxRounds
            Dim Better As Boolean = False
            For i = 0 To X.Length - 1
                For Each Sign In {1, -1}
                    Dim Trial = Moved(X, i, Sign)
                    If Trial Is Nothing Then Continue For
                    Point = Trial
                    Yield 1
                    Better = Solved.Better(Trial)
                    If Better Then X = Trial : Exit For
                Next
                If Better Then Exit For
            Next
            If Not Better AndAlso Not Stuck() Then Exit For
        Next
        Point = If(Solved.BestFeasible, X)
    End Function

    ' Steps of a share of each variable's scale, within its bounds, halved after a round with no move.
    Private Iterator Function Compass(ByVal X() As Double, ByVal XL() As Double, ByVal XU() As Double, ByVal MaxRounds As Integer) As IEnumerable(Of Integer)
        Dim Scale = X.Select(Function(V, i) If(V <> 0, Math.Abs(V), If(XU(i) - XL(i) < 1.0E+29, XU(i) - XL(i), 1))).ToArray()
        Dim Solved As New Record
        Solved.Better(X)
        Dim Size As Double = FirstStep
        For Each S In Search(X, Solved, MaxRounds,
                Function(From, i, Sign)
                    Dim Trial = CType(From.Clone(), Double())
                    Trial(i) = Math.Min(Math.Max(From(i) + Sign * Size * Scale(i), XL(i)), XU(i))
                    Return If(Trial(i) = From(i), Nothing, Trial)
                End Function,
                Function()
                    Size /= 2
                    Return Size >= LastStep
                End Function)
            Yield S
        Next
    End Function

    ' Steps of one candidate value, from the values nearest X; ends after a round with no move.
    Private Iterator Function Discrete(ByVal X() As Double, ByVal Values()() As Double, ByVal MaxRounds As Integer, ByVal Mark As Integer) As IEnumerable(Of Integer)
        Dim Solved As New Record
        For i = 0 To X.Length - 1
            If Values IsNot Nothing AndAlso Values(i) IsNot Nothing Then
                Dim Near As Double = X(i)
                X(i) = Values(i).OrderBy(Function(V) Math.Abs(V - Near)).First()
            End If
        Next
        Point = X
        StepMark = Mark
        Yield 1
        Solved.Better(X)
        For Each S In Search(X, Solved, MaxRounds,
                Function(From, i, Sign)
                    If Values Is Nothing OrElse Values(i) Is Nothing Then Return Nothing
                    Dim Index As Integer = Array.IndexOf(Values(i), From(i)) + Sign
                    If Index < 0 OrElse Index >= Values(i).Length Then Return Nothing
                    Dim Trial = CType(From.Clone(), Double())
                    Trial(i) = Values(i)(Index)
                    Return Trial
                End Function,
                Function() False)
            Yield S
        Next
    End Function

    ' ALLDOT: the compass search, then with a discrete table a solve at its best point and the
    ' discrete search from there, whose first step is marked -2.
    Private Iterator Function ContinuousThenDiscrete(ByVal X() As Double, ByVal XL() As Double, ByVal XU() As Double, ByVal MaxRounds As Integer, ByVal Values()() As Double) As IEnumerable(Of Integer)
        For Each S In Compass(X, XL, XU, MaxRounds)
            Yield S
        Next
        If Values Is Nothing Then Return
        Yield 1
        For Each S In Discrete(Point, Values, MaxRounds, -2)
            Yield S
        Next
    End Function

    Public Sub CloseDOTOut()
    End Sub

    Public Sub RedirectDOTOut(ByVal FileName As String)
    End Sub

    Public Sub OPTIM(ByRef Info As Integer, ByRef IntParam As Integer, ByRef X As Double, ByRef XL As Double, ByRef XU As Double, ByRef G As Double, ByRef RPRM As Double, ByRef IPRM As Integer, ByRef WK As Double, ByRef IWK As Integer, ByRef OBJ As Double)
        StopWithError(Info, IPRM)
    End Sub

    Public Sub DOT(ByRef Info As Integer, ByRef Method As Integer, ByRef IPRINT As Integer, ByRef NDV As Integer, ByRef NCON As Integer, ByRef X As Double, ByRef XL As Double, ByRef XU As Double, ByRef OBJ As Double, ByRef MinMax As Integer, ByRef G As Double, ByRef RPRM As Double, ByRef IPRM As Integer, ByRef WK As Double, ByRef NRWK As Integer, ByRef IWK As Integer, ByRef NRIWK As Integer)
        If Info = 0 Then Steps = Compass(Read(X, NDV), Read(XL, NDV), Read(XU, NDV), Rounds(IPRM)).GetEnumerator()
        Info = NextStep(X, OBJ, G, NCON, IPRM)
    End Sub

    Public Sub ALLDOT(ByRef Info As Integer, ByRef Method As Integer, ByRef IPRINT As Integer, ByRef NDV As Integer, ByRef NCON As Integer, ByRef X As Double, ByRef XL As Double, ByRef XU As Double, ByRef OBJ As Double, ByRef MinMax As Integer, ByRef G As Double, ByRef RPRM As Double, ByRef IPRM As Integer, ByRef WK As Double, ByRef NRWK As Integer, ByRef IWK As Integer, ByRef NRIWK As Integer, ByRef DISCRT As Double, ByRef IDISCR As Integer)
        If Info = 0 Then Steps = ContinuousThenDiscrete(Read(X, NDV), Read(XL, NDV), Read(XU, NDV), Rounds(IPRM), Table(DISCRT, IDISCR, NDV)).GetEnumerator()
        Info = NextStep(X, OBJ, G, NCON, IPRM)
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

    ' The searches keep their state here, so the work arrays need one element each.
    Public Sub DOT510(ByRef NDV As Integer, ByRef NCON As Integer, ByRef Method As Integer, ByRef NRWK As Integer, ByRef NRWKMN As Integer, ByRef NRWKD As Integer, ByRef NRWMX As Integer, ByRef NRIWK As Integer, ByRef NSTORE As Integer, ByRef NGMAX As Integer, ByRef XL As Double, ByRef XU As Double, ByRef MAXINT As Integer, ByRef IERR As Integer)
        NRWK = 1 : NRWKMN = 1 : NRWKD = 1 : NRWMX = 1 : NRIWK = 1
        NSTORE = NCON : NGMAX = NCON
        IERR = 0
    End Sub

    Public Sub DOTSTR(ByRef NDV As Integer, ByRef NCON As Integer, ByRef Method As Integer, ByRef NRWK As Integer, ByRef NRWKMN As Integer, ByRef NRWKD As Integer, ByRef NRWMX As Integer, ByRef NRIWK As Integer, ByRef NSTORE As Integer, ByRef NGMAX As Integer, ByRef XL As Double, ByRef XU As Double, ByRef MAXINT As Integer, ByRef IERR As Integer, ByRef ArrayBase As Integer)
        DOT510(NDV, NCON, Method, NRWK, NRWKMN, NRWKD, NRWMX, NRIWK, NSTORE, NGMAX, XL, XU, MAXINT, IERR)
    End Sub

    Public Sub DOC(ByRef IGOTO As Integer, ByRef IPRINT As Integer, ByRef X As Double, ByRef XC As Double, ByRef XL As Double, ByRef XU As Double, ByRef NDV As Integer, ByRef NCON As Integer, ByRef OBJC As Double, ByRef GC As Double, ByRef IDISCR As Integer, ByRef DISCRT As Double, ByRef XBND As Double, ByRef NRXBND As Integer, ByRef NCXBND As Integer, ByRef BX As Double, ByRef IBX As Integer, ByRef BXL As Double, ByRef BXU As Double, ByRef XBST As Double, ByRef WK As Double, ByRef NRWK As Integer, ByRef IWK As Integer, ByRef NRIWK As Integer, ByRef G As Double, ByRef RPRM As Double, ByRef IPRM As Integer, ByRef OBJ As Double, ByRef NDVTOT As Integer, ByRef IFIL As Integer, ByRef IPRDOC As Integer, ByRef II As Integer, ByRef JJ As Integer, ByRef J1 As Integer, ByRef K1 As Integer, ByRef FBST As Double, ByRef CTSAV As Double, ByRef ICYC As Integer, ByRef NSEP As Integer, ByRef NOPT As Integer, ByRef FBST1 As Double, ByRef IFATHM As Integer, ByRef ICOUNT1 As Integer, ByRef NODES1 As Integer, ByRef NODEST As Integer, ByRef NODE1 As Integer, ByRef NODE2 As Integer, ByRef N1 As Integer)
        If IGOTO = 0 Then Steps = Discrete(Read(XC, NDV), Table(DISCRT, IDISCR, NDV), Rounds(IPRM), 0).GetEnumerator()
        IGOTO = NextStep(X, OBJ, G, NCON, IPRM)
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
