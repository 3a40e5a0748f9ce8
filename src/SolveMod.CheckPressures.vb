Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Wizard
Imports System.Math
Imports C1.Win.C1FlexGrid
Imports System.Data.OleDb
Imports DevExpress.XtraEditors.Mask.MaskSettings
Partial Module SolveMod

#Region "Pressures"

    ''' <summary>
    ''' Tests whether every junction's total pressure moved less than the tolerance since the last
    ''' pass, relaxing the new value first when relaxation type 1 is chosen. CheckType 0 visits
    ''' junctions 1 to MaxJctIndex; any other value visits only the junctions that still own an
    ''' equation.
    ''' </summary>
    Private Sub CheckPressures(ByRef PConvergenceFlag As Boolean, ByRef PIterations As Integer, ByRef THIterations As Integer, ByRef FlowIterations As Integer, Optional ByRef UpdateIterations As Boolean = True, Optional ByRef CheckType As Integer = 0)                                                                     'whether all junctions lie inside or outside of the tolerance band
        'the CheckType argument determines which component's props (flow, pressure, temperature) are updated
        'based on whether the junctions were updated in solve mod; 0 = update all, 1 = update junctions

        Dim J As Integer 'Junction counter
        Dim K As Integer 'junction index (used to check whether K-th junction is needed for a given Q type)
        Dim PIterationsOK As Boolean
        Dim PIterationsOKRel As Boolean
        PIterationsOK = True
        PIterationsOKRel = True
        Dim DeltaP As Double
        Dim MaxPIdxDeltaPAbs As Integer ' pipe index for junction with largest abs pressure difference
        Dim MaxPIdxDeltaPRel As Integer
        Dim MaxPDeltaPAbs As Single
        Dim MaxPDeltaPRel As Single
        Dim startJ As Integer
        Dim endJ As Integer
        Dim jctMap() As Integer
        ' jctMap lets one loop walk either set; slot 0 is never used.
        If CheckType = 0 Then 'update everything
            startJ = 1
            endJ = MaxJctIndex
            ReDim jctMap(endJ)
            For J = startJ To endJ
                jctMap(J) = J
            Next
        Else 'update junction variables
            startJ = 1
            endJ = NEQNS
            ReDim jctMap(endJ)
            For J = startJ To endJ
                jctMap(J) = JctNumOfEqn(J)
            Next
        End If
        For J = startJ To endJ
            With JctObj(jctMap(J))
                'check total pressures
                If SolutionData.RelaxationType = 1 Then
                    ' The result is (1 - r) * old + r * new, and it replaces the stored value.
                    ' With r = 0.7, old 100 and new 110, this gives 0.3 * 100 + 0.7 * 110 = 107.
                    ' DeltaP below therefore measures the relaxed step.
                    .OutputPressureStag = (1.0 - PressureRelax) * (.OldOutputPressureStag - .OutputPressureStag) + .OutputPressureStag
                End If
                DeltaP = Abs(.OldOutputPressureStag - .OutputPressureStag) ' abs difference
                If DeltaP > AbsPressureTolerance Then PIterationsOK = False
                ' A zero pressure would divide by zero, so the raw DeltaP is compared against the
                ' relative tolerance instead.
                If Abs(.OutputPressureStag) > 0.0 Then
                    If (Abs(DeltaP / .OutputPressureStag)) > RelPressureTolerance Then PIterationsOKRel = False     ' percent change by element
                Else
                    If DeltaP > RelPressureTolerance Then PIterationsOKRel = False
                End If
                If DeltaP > MaxPDeltaPAbs Then
                    MaxPIdxDeltaPAbs = K
                    MaxPDeltaPAbs = DeltaP
                End If
                If (Abs(.OutputPressureStag) > 0.0) Then
                    If (Abs(DeltaP / .OutputPressureStag)) > MaxPDeltaPRel Then
                        MaxPIdxDeltaPRel = K
                        MaxPDeltaPRel = System.Math.Abs(DeltaP / .OutputPressureStag)
                    End If
                Else
                    If DeltaP > MaxPDeltaPRel Then
                        MaxPIdxDeltaPRel = K
                        MaxPDeltaPRel = DeltaP
                    End If

                End If
            End With
        Next J

        ' Case Else leaves PConvergenceFlag as passed in. The Or and And cases only ever set it
        ' True, never False.
        Select Case SolutionData.PressureType    'use selected convergence test
            Case ConvProp.RefPressure
                PConvergenceFlag = PIterationsOK
            Case ConvProp.RefPercent
                PConvergenceFlag = PIterationsOKRel
            Case ConvProp.RefOrBoth
                If PIterationsOK Or PIterationsOKRel Then PConvergenceFlag = True
            Case ConvProp.RefAndBoth
                If PIterationsOK And PIterationsOKRel Then PConvergenceFlag = True
            Case Else
        End Select

        If UpdateIterations = True Then
            ' The factor scales only the displayed maximum; the convergence tests above used the
            ' unscaled values.
            MaxPDeltaPAbs = MaxPDeltaPAbs * Pressure_Tol_Factor_Abs
            With FORMSolutionProgress
                ' The other quantities' readouts are read back from the form so the refresh shows
                ' them unchanged.
                Dim qabs As String = .TXT_Q_Out_Abs.Text
                Dim qabsSingle As Single = CommonNumbers.CSingle(qabs) 'in case locale is using alternate thousand separator character
                Dim qrel As String = .TXT_Q_Out_Rel.Text
                Dim qrelSingle As Single = CommonNumbers.CSingle(qrel) 'in case locale is using alternate thousand separator character
                Dim thabs As String = .TXT_TH_Out_Abs.Text
                Dim thabsSingle As Single = CommonNumbers.CSingle(thabs) 'in case locale is using alternate thousand separator character
                Dim threl As String = .TXT_TH_Out_Rel.Text
                Dim threlSingle As Single = CommonNumbers.CSingle(threl) 'in case locale is using alternate thousand separator character
                Dim cvar As String = .TXT_Concentration_Out_Abs.Text
                Dim cvarSingle As Single = CommonNumbers.CSingle(cvar) 'in case locale is using alternate thousand separator character
                Dim crel As String = .TXT_Concentration_Out_Rel.Text
                Dim crelSingle As Single = CommonNumbers.CSingle(crel) 'in case locale is using alternate thousand separator character
                UpdateFormIterate(TotalPIterations + PIterations, TotalTHIterations, TotalFlowIterations + FlowIterations, TotalCIterations, MaxPDeltaPAbs, thabsSingle, qabsSingle, cvarSingle, MaxPDeltaPRel, threlSingle, qrelSingle, crelSingle)
                ' A cancel request returns before DoEvents, so no further UI messages are pumped
                ' on that pass.
                If CancelSolver() = True Then Exit Sub
                ' DoEvents keeps the progress window responsive, but it is skipped while graph
                ' annotations are being generated.
                If AnyGraphAnnotationsGenerating() = False Then System.Windows.Forms.Application.DoEvents()
            End With
        End If

    End Sub

#End Region

#Region "Common Subs and Functions"


    ''' <summary>
    ''' Removes each junction equation whose junction has no variable-flow leg. The removed
    ''' junction's JctEqnNumber becomes 0, and the last equation moves into the freed slot.
    ''' </summary>
    Friend Sub ReduceEquations()

        'This sub takes pipes out of equations where zero or constant flow is specified in the leg
        'It searchs the leg object array for pipes that have no variable flow
        'It then goes to the junction containing the leg and flags the junction equation for deletion
        '(JctNumOfEqn() set to nonsense value)
        Dim I As Integer 'Leg Index
        Dim J As Integer 'Junction Index
        Dim VariableLegFoundInJunction As Boolean
        Dim K As Integer 'Leg counter

        ' Walking downward means every slot above J has already been checked and kept. The
        ' equation moved into slot J therefore never needs rechecking.
        For J = NEQNS To 1 Step -1                                                                                  'Check for lack of variable flow legs in the junction
            I = JctNumOfEqn(J)
            VariableLegFoundInJunction = False
            For K = 1 To JctObj(I).NumLegsAtJct
                Dim LegIndex As Integer = JctObj(I).LegsAtJct(K)
                If SolverLegObj(LegIndex).FlowGroup = SolverLegObject.leggroupEnum.leggroupVariable Then                     '... if we find one we can stop looking through remaining legs...
                    VariableLegFoundInJunction = True
                    Exit For                                        '... now check remaining junction in JctNumofEqn
                End If
            Next K
            If VariableLegFoundInJunction = False Then
                JctObj(JctNumOfEqn(J)).JctEqnNumber = 0
                JctNumOfEqn(J) = JctNumOfEqn(CInt(NEQNS)) 'bring last junction eqn into hole left by deleted eqn
                ' When J is the last slot, the moved entry is the one being dropped, so no
                ' renumbering is needed.
                If J < NEQNS Then
                    JctObj(JctNumOfEqn(J)).JctEqnNumber = J
                End If
                NEQNS = NEQNS - 1
                ' Once every equation is removed, JctNumOfEqn is Nothing, not an empty array.
                If NEQNS > 0 Then
                    ReDim Preserve JctNumOfEqn(NEQNS)
                Else
                    JctNumOfEqn = Nothing
                End If
            End If
        Next J
    End Sub

    Private Sub SetSummedLegTypesToVariable()
        '(summed flow legs (sum of mass flows of other legs) are temporarily set
        'to the variable type.  This way they are included in the equation set.
        'However, since the flow group has NOT been set to variable, the not
        'adjustable property will keep the flow value from being changed at the
        'end of the pipe iteration routine)
        Dim I As Integer
        For I = 1 To NumSolverLegObjs
            With SolverLegObj(I)
                If .LegType = SolverLegObject.legtypeEnum.legtypeSummed Then .LegType = SolverLegObject.legtypeEnum.legtypeVariable
            End With
        Next I
    End Sub

    ''' <summary>
    ''' Writes the NEQNS by NEQNS matrix with its right-hand side to the debug output. It also
    ''' replaces the clipboard contents with one row per line, ending in vbCr. Both arrays are read
    ''' from index 1.
    ''' </summary>
    Private Sub DbgPrintMatrix(ByRef DF As Double(,), ByRef FVctr As Double(),
                           Optional ByRef SepChar As String = vbTab)
        If EXE_Mode Then Exit Sub
        Debug.Print(" ")
        Dim J As Integer
        Dim K As Integer
        Dim MtxString As String
        MtxString = ""
        For J = 1 To NEQNS
            For K = 1 To NEQNS
                Debug.Write((Format(DF(J, K), "0.000E+00")) & "  ")
                MtxString = MtxString & (Format(DF(J, K), "0.000E+00")) & SepChar
            Next K
            Debug.Print("| " & (Format(FVctr(J), "0.000E+00")))
            MtxString = MtxString & "|" & SepChar & (Format(FVctr(J), "0.000E+00")) & vbCr
        Next J
        ' Clearing first leaves nothing from an earlier copy on the clipboard.
        My.Computer.Clipboard.Clear()
        My.Computer.Clipboard.SetText(MtxString)
    End Sub

    ''' <summary>
    ''' Builds row-to-index maps ordered by the Number of each pipe and junction. Slot 0 of every
    ''' array is unused.
    ''' </summary>
    Friend Sub SortOutputByTag()

        ReDim PipeIndexFromRow(MaxPipeIndex)
        ReDim JctIndexFromRow(MaxJctIndex)
        ReDim PipeTagArray(MaxPipeIndex)
        ReDim JctTagArray(MaxJctIndex)

        Dim I As Integer
        For I = 1 To MaxPipeIndex
            PipeTagArray(I) = PipeObj(I).Number
            PipeIndexFromRow(I) = I
        Next I

        ' The index array is passed alongside the tag array so PipeIndexFromRow(row) still names
        ' the pipe whose tag sits in that row.
        Sort_Integer_Array_With_IntegerData(PipeTagArray, PipeIndexFromRow, MaxPipeIndex, False)


        For I = 1 To MaxJctIndex
            JctTagArray(I) = JctObj(I).Number
            JctIndexFromRow(I) = I
        Next I

        Sort_Integer_Array_With_IntegerData(JctTagArray, JctIndexFromRow, MaxJctIndex, False)

    End Sub


#End Region

End Module
