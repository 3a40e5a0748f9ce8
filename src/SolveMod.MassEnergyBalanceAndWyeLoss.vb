' Builds the per-junction mass and energy balance table on the output form and holds several
' solver helpers for junction loss coefficients. DispGenMassEnergyBalance reads pipe flows and
' flow energies through GetPipeOutputVars and adds each branch junction's boundary flow. It writes
' one block of rows per junction into the shared summary grid GRDLST_Summary(11); a first call
' with SetupOutput True creates the tab page and columns, and later calls with it False overwrite
' the same grid in place. WyeLoss turns the flow split at a three-pipe wye into a loss coefficient
' for one leg and can also clamp the caller's flow array. GetPipeKFactor,
' GetKCorrectForNonnewtonian and AllZeroK give a pipe's scaled added loss, a neutral correction of
' 1, and whether every pipe end at a junction has zero pressure drop.
#Region "Imports"
Imports System.Math
Imports C1.Win.C1FlexGrid
#End Region

Partial Module SolveMod

    ''' <summary>
    ''' Returns at once unless balance detail output is switched on. With SetupOutput True it adds a
    ''' tab page, sets the grid to four columns and appends rows. With False it relies on the grid
    ''' from an earlier setup call and rewrites rows by position, growing or trimming the grid to
    ''' fit. TimeStep is passed on to the pipe output lookups.
    ''' </summary>
    Friend Sub DispGenMassEnergyBalance(Optional ByRef SetupOutput As Boolean = True, Optional ByRef TimeStep As Integer = -1)
        'this procedure displays a mass and energy balance for the system

        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim Index As Integer
        Dim PipeIndex As Integer
        Dim Dum As Double
        Dim QForPipe As Double
        Dim PipeUnits As String
        Dim HPipe As Double
        Dim HPipeSolverUnits As String
        Dim QRow As Integer    'this is the row in the table
        Dim LastCol As Integer

        ' Arrays are indexed by junction and pipe number from 1. Entries for junctions that are
        ' not branches, or whose boundary flow has no units, stay 0 and so produce no boundary
        ' row.
        Dim QStdMakeup(MaxJctIndex) As Double
        Dim QPipeMakeup(MaxPipeIndex) As Double
        Dim HPipeMakeup(MaxPipeIndex) As Double
        Dim HMakeup(MaxJctIndex) As Double

        Dim BalanceLine As String
        Dim SpecialOutputTextNA As String = GetSpecialOutputTextNA()

        If OutputData.BalanceDetail <> True Then Exit Sub

        'get the units for the mass flow and the energy flow columns
        If IsPipeOutputParameterUsed(4) = True Then
            PipeUnits = GetOutputUnitsForType(objtypesEnum.objtypePipe, 4)
        Else
            PipeUnits = ParameterData.PreferredUnits(5)
        End If

        ' Energy units come from the first of pipe output parameters 78, 79 and 69 that is in use,
        ' in that order, falling back to preferred units slot 25.
        If IsPipeOutputParameterUsed(78) = True Then
            HPipeSolverUnits = GetOutputUnitsForType(objtypesEnum.objtypePipe, 78)
        ElseIf IsPipeOutputParameterUsed(79) = True Then
            HPipeSolverUnits = GetOutputUnitsForType(objtypesEnum.objtypePipe, 79)
        ElseIf IsPipeOutputParameterUsed(69) = True Then
            HPipeSolverUnits = GetOutputUnitsForType(objtypesEnum.objtypePipe, 69)
        Else
            HPipeSolverUnits = ParameterData.PreferredUnits(25)
        End If

        'get the boundary flow at each junction
        For j = 1 To MaxJctIndex
            If JctObj(j).JctType = JunctionTypeEnum.BRANCH Then
                ' The solver boundary flow is held in the base unit of unit family 5 and is
                ' converted to PipeUnits so it can be summed with the pipe flows in the same
                ' column.
                If UnitsExist(JctObj(j).JBranch.BoundaryFlowUnits) Then
                    QStdMakeup(j) = JctObj(j).JBranch.BoundaryFlowSolver * Units_Mod.GetConversionFactor(5, UnitFamily(5).BaseUnit, PipeUnits)
                End If
            End If
        Next j

        'get the mass flow in each pipe
        GetPipeOutputVars(QPipeMakeup, 4, PipeUnits, 0, False, True, TimeStep, False)

        ' The tab page is created only on the setup call; refresh calls reuse the page and the
        ' grid it holds, so the page is added once.
        If SetupOutput Then
            Dim PlotTab As RENVEVIATab
            PlotTab = FORMOutput.TAB_GeneralOutput
            With PlotTab
                Dim newPage As New RENVEVIATabPage
                With newPage
                    .Name = "Solution_Balance_Summary"
                    .Text = LanguageObj.GetLangString(LangGroupEnum.langgroupSPECIAL_VALVE_INFO, "Solution Balance Summary", "", "", "", "", "", "")
                    .Tag = FORMOutput.GridTagSummary(11)
                    .Controls.Add(FORMOutput.GRDLST_Summary(11))
                    .BackColor = System.Drawing.SystemColors.Control
                End With
                PlotTab.TabPages.Add(newPage)
            End With
        End If
        With FORMOutput.GRDLST_Summary(11)
            .Clear()
            ' Column and row counts are set only on setup, so a refresh keeps the layout from the
            ' earlier call, including a removed energy column.
            If SetupOutput Then
                .InitRENVEVIAGrid(FORMOutput.Name, True)
                .Dock = DockStyle.Fill
                .Tag = "Solution Balance Summary"
                .Cols = 4
                .Rows = 1
            End If
            'column headers

            .TextMatrix(0, 0) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Jct", "", "", "", "", "", "")
            CommonControls.SetGridColAlignment(FORMOutput.GRDLST_Summary(11), TextAlignEnum.CenterBottom, 0, 1, TextAlignEnum.CenterTop)
            .TextMatrix(0, 1) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Connected Pipes", "", "", "", "", "", "")
            CommonControls.SetGridColAlignment(FORMOutput.GRDLST_Summary(11), TextAlignEnum.CenterBottom, 1, 1, TextAlignEnum.CenterTop)
            .TextMatrix(0, 2) = LanguageObj.GetLangString(LangGroupEnum.langgroupHEX_INFO, "Mass Flow", "", "", "", "", "", "") & vbCrLf & "(" & PipeUnits & ")"
            CommonControls.SetGridColAlignment(FORMOutput.GRDLST_Summary(11), TextAlignEnum.CenterBottom, 2, 1, TextAlignEnum.CenterTop)
            ' After a setup call without heat transfer the grid has only three columns, so the
            ' energy header is written only while a fourth column exists.
            If .Cols >= 4 Then
                .TextMatrix(0, 3) = LanguageObj.GetLangString(LangGroupEnum.langgroupHEX_INFO, "Flow Energy", "", "", "", "", "", "") & vbCrLf & "(" & HPipeSolverUnits & ")"
                CommonControls.SetGridColAlignment(FORMOutput.GRDLST_Summary(11), TextAlignEnum.CenterBottom, 3, 1, TextAlignEnum.CenterTop)
            End If

        End With

        '-----------------------------------------------------------------------------------------------

        'Next, update the table
        QRow = 0
        ' Rows go out in display order: JctIndexFromRow maps the i-th row position to a junction
        ' index. Dum sums the signed mass flow and sumH the signed flow energy for that junction's
        ' TOTAL row.
        For i = 1 To MaxJctIndex

            j = JctIndexFromRow(i)

            Dum = 0.0#
            Dim sumH As Double = 0.0

            'one line for each pipe connected to the junction
            For Index = 1 To JctObj(j).NumberOfPipes
                PipeIndex = GetNthPipeIndex(j, Index, False)
                ' A positive pipe number keeps the pipe's flow sign at this junction and a
                ' negative one flips it; e.g. two pipes each carrying 3, one listed positive and
                ' one negative, show +3 and -3 and a TOTAL of 0.
                If JctObj(j).PipeNumber(Index) > 0 Then
                    QForPipe = QPipeMakeup(PipeIndex)
                Else
                    QForPipe = -QPipeMakeup(PipeIndex)
                End If
                Dum += QForPipe
                ' Energy uses the same sign rule but reads a different output parameter per side:
                ' 79 for a positive pipe number and 78, negated, for a negative one.
                If JctObj(j).PipeNumber(Index) > 0 Then
                    GetPipeOutputVars(HPipeMakeup, 79, HPipeSolverUnits, PipeIndex, False, True, TimeStep, False)
                    HPipe = HPipeMakeup(PipeIndex)
                Else
                    GetPipeOutputVars(HPipeMakeup, 78, HPipeSolverUnits, PipeIndex, False, True, TimeStep, False)
                    HPipe = -HPipeMakeup(PipeIndex)
                End If

                sumH += HPipe

                BalanceLine = ""
                ' Only the first pipe row carries the junction name, so each junction's rows read
                ' as one block under it.
                If Index = 1 Then
                    BalanceLine = JctObj(j).NumberAndName(False, 1, False)
                End If
                ' Cells are joined with tabs because AddItem and Clip spread a tab-delimited line
                ' across consecutive columns.
                BalanceLine = BalanceLine & vbTab & PipeObj(PipeIndex).NumberAndName(False, 1, True)
                BalanceLine = BalanceLine & vbTab & CommonNumbers.FormattedNumber(QForPipe, QForPipe, QForPipe, OutputData.Digits)
                BalanceLine = BalanceLine & vbTab & CommonNumbers.FormattedNumber(HPipe, HPipe, HPipe, OutputData.Digits)

                With FORMOutput.GRDLST_Summary(11)
                    QRow = QRow + 1
                    ' On setup rows are appended; on a refresh row QRow is overwritten through a
                    ' full-width selection and Clip, adding rows first when this pass produces
                    ' more rows than the grid holds.
                    If SetupOutput = True Then
                        .AddItem(BalanceLine)
                        .InitCellDataStructForRow(.Rows - 1)
                    Else
                        If .Rows < (QRow + 1) Then
                            .Rows = QRow + 1
                        End If

                        LastCol = .Cols - 1

                        .Row = QRow
                        .RowSel = QRow
                        .Col = 0
                        .ColSel = LastCol
                        .Clip = BalanceLine
                    End If

                    ' The first row of a block gets a control-coloured junction cell and, except
                    ' for the very first data row, a thick top border across all columns
                    ' separating it from the previous junction.
                    If Index = 1 Then
                        .Select(QRow, 0, QRow, 0)
                        .CellBackColor = System.Drawing.SystemColors.Control
                        If QRow > 1 Then
                            .Select(QRow, 0, QRow, .Cols - 1) 'all columns
                            .DrawTopBorder(QRow, 0, QRow, .Cols - 1, 2)
                        End If
                    Else
                        .Select(QRow, 0, QRow, 0)
                        .CellBackColor = System.Drawing.SystemColors.Window
                    End If
                End With

            Next Index

            'boundary flow into or out of the system at this junction
            If Abs(QStdMakeup(j)) > 0 Then
                ' A boundary row appears only for a nonzero boundary flow. Its energy is junction
                ' output 19, fetched in Btu/lbm, times the boundary flow, converted from Btu/s to
                ' the energy units; e.g. 10 Btu/lbm and a flow of 2 give 20 Btu/s before
                ' conversion.
                QForPipe = QStdMakeup(j)
                Dum += QForPipe
                GetJctOutputVars(HMakeup, 19, "BTU/lbm", j, True, -1, False, 3, True)
                HPipe = Units_Mod.Convert_From_Btu_p_s(HPipeSolverUnits) * HMakeup(j) * QStdMakeup(j)
                sumH += HPipe

                BalanceLine = ""
                BalanceLine &= vbTab & "In/Out of System"
                BalanceLine = BalanceLine & vbTab & CommonNumbers.FormattedNumber(QForPipe, QForPipe, QForPipe, OutputData.Digits)
                BalanceLine = BalanceLine & vbTab & CommonNumbers.FormattedNumber(HPipe, HPipe, HPipe, OutputData.Digits)

                With FORMOutput.GRDLST_Summary(11)
                    QRow = QRow + 1
                    If SetupOutput = True Then
                        .AddItem(BalanceLine)
                        .InitCellDataStructForRow(.Rows - 1)
                    Else
                        If .Rows < (QRow + 1) Then
                            .Rows = QRow + 1
                        End If

                        LastCol = .Cols - 1

                        .Row = QRow
                        .RowSel = QRow
                        .Col = 0
                        .ColSel = LastCol
                        .Clip = BalanceLine
                    End If
                    .Select(QRow, 0, QRow, 0)
                    .CellBackColor = System.Drawing.SystemColors.Window
                End With
            End If

            'total for the junction
            BalanceLine = ""
            ' Each junction block ends with a TOTAL row of the summed mass and energy; a junction
            ' with 3 pipes and a boundary flow takes 5 rows: 3 pipe rows, 1 boundary row and the
            ' total.
            BalanceLine &= vbTab & "TOTAL"
            BalanceLine = BalanceLine & vbTab & CommonNumbers.FormattedNumber(Dum, Dum, Dum, OutputData.Digits)
            BalanceLine = BalanceLine & vbTab & CommonNumbers.FormattedNumber(sumH, sumH, sumH, OutputData.Digits)

            With FORMOutput.GRDLST_Summary(11)
                QRow = QRow + 1
                If SetupOutput = True Then
                    .AddItem(BalanceLine)
                    .InitCellDataStructForRow(.Rows - 1)
                Else
                    If .Rows < (QRow + 1) Then
                        .Rows = QRow + 1
                    End If

                    LastCol = .Cols - 1

                    .Row = QRow
                    .RowSel = QRow
                    .Col = 0
                    .ColSel = LastCol
                    .Clip = BalanceLine
                End If
                .Select(QRow, 0, QRow, 0)
                .CellBackColor = System.Drawing.SystemColors.Window
                ' A thin border over the numeric columns only, from column 2, sets the totals off
                ' from the rows above.
                If QRow > 1 Then
                    .Select(QRow, 2, QRow, .Cols - 1)
                    .DrawTopBorder(QRow, 2, QRow, .Cols - 1, 1)
                End If
            End With

        Next i

        'Format quantities in the output tables

        With FORMOutput.GRDLST_Summary(11)

            ' The energy column is dropped only on setup; on a refresh the grid already has its
            ' final column count.
            If SetupOutput = True And IsHeatTransferModeled() = False Then
                .Cols = .Cols - 1   'get rid of the flow energy column
            End If
            ' A refresh can write fewer rows than the previous pass, so rows past the last one
            ' written are removed.
            If SetupOutput = False And QRow + 1 < .Rows Then
                .Rows = QRow + 1
            End If

            For k = 0 To .Cols - 1
                .AutoSizeCols()
            Next

            ' Clears the current cell and scrolls the view back toward the first data row and
            ' column.
            .Row = -1
            .Col = -1
            .TopRow = 1
            .LeftCol = 1

        End With

    End Sub

    ''' <summary>
    ''' Returns the loss coefficient of leg PipeIndex at a three-pipe wye junction for flow pattern
    ''' Pattern. Patterns 1 to 4 return 0. Patterns 5 and 6 use the mass flows in FlowPipeTee,
    ''' indexed 1 to 3 like the junction's pipes, with pipe 3 as the reference leg for areas and
    ''' split ratios. Both may overwrite FlowPipeTee(1) and FlowPipeTee(2) to keep each split in
    ''' range, so the caller sees the clamped flows. Angle is ByVal, so halving it here leaves the
    ''' caller's value alone.
    ''' </summary>
    Private Function WyeLoss _
      (ByRef FlowPipeTee() As Double, ByRef Pattern As Integer, ByRef JctIndex As Integer, ByRef PipeIndex As Integer, ByVal Angle As Single) As Single

        'This function calculates the Wye minor loss coefficient.

        Dim FLL As Single
        Dim FRL As Single
        Dim LocalK As Single
        Dim SelectedArea As Integer
        Dim IPipe1 As Integer
        Dim IPipe2 As Integer
        Dim IPipe3 As Integer
        Dim Qa As Single
        Dim Qb As Single
        Dim Qc As Single
        Dim QBranch As Single
        Dim Gamma As Single
        Dim Rho As Single
        Dim A1 As Single
        Dim A2 As Single
        Dim temp As Integer
        Dim SplitMin As Single
        Const Bmin As Double = 0.1

        ' A user minimum split is used only when it lies from 0 to Bmin (0.1); otherwise 0.001
        ' applies. Each branch split is then held within SplitMin to 1 - SplitMin.
        If UserMinFlowSplit >= 0 And UserMinFlowSplit <= Bmin Then
            SplitMin = UserMinFlowSplit
        Else
            SplitMin = 0.001
        End If

        ' Loss type 2 turns off the wye loss at this junction whatever the pattern.
        If JctObj(JctIndex).JTeeWye.LossType = 2 Then
            WyeLoss = 0.0#
            Exit Function
        End If

        With JctObj(JctIndex)
            IPipe1 = .PipeIndex(1)
            IPipe2 = .PipeIndex(2)
            IPipe3 = .PipeIndex(3)
        End With

        Select Case Pattern
            Case 1 To 4
                'zero
                WyeLoss = 0.0#
            Case 5
                ' The halved angle feeds both KsPrime and the cosine term below.
                Angle = Angle / 2
                SelectedArea = IPipe3
                temp = FindPipeEndpoint(IPipe3, JctIndex)
                Rho = DensityStaticInPipe(IPipe3, temp, FlowPipeTee(3))
                temp = FindPipeEndpoint(IPipe1, JctIndex)
                ' Gamma is leg 3's density over leg 1's, so Qa = |m1/m3 * rho3/rho1| is the volume
                ' flow ratio of leg 1 to leg 3, capped at 1. Qc is leg 3's mass flow over area
                ' times density, i.e. its velocity.
                Gamma = Rho / DensityStaticInPipe(IPipe1, temp, FlowPipeTee(1))
                Qc = FlowPipeTee(3) / (PipeObj(SelectedArea).Area(diaChangeEnum.diaSolverReduced) * Rho)
                Qa = Abs(FlowPipeTee(1) / FlowPipeTee(3) * Gamma)
                If Qa > 1 Then Qa = 1
                A1 = PipeObj(IPipe1).Area(diaChangeEnum.diaSolverReduced) / PipeObj(SelectedArea).Area(diaChangeEnum.diaSolverReduced)
                'keep the flow split within the allowed range
                If Qa < SplitMin Then
                    ' Clamping also rescales leg 1's mass flow to match the new split while
                    ' keeping its sign: with SplitMin 0.001, FlowPipeTee(3) = 1 and Gamma = 1, a
                    ' leg-1 flow of 0.0005 becomes 0.001. A flow of exactly 0 stays 0 because
                    ' Sign(0) is 0.
                    Qa = SplitMin
                    FlowPipeTee(1) = Sign(FlowPipeTee(1)) * Qa * Abs(FlowPipeTee(3) / Gamma)
                ElseIf Qa > 1 - SplitMin Then
                    Qa = 1 - SplitMin
                    FlowPipeTee(1) = Sign(FlowPipeTee(1)) * Qa * Abs(FlowPipeTee(3) / Gamma)
                End If
                ' Leg 3's density is read again before the leg-2 split, which repeats the leg-1
                ' steps with Qb and A2.
                temp = FindPipeEndpoint(IPipe3, JctIndex)
                Rho = DensityStaticInPipe(IPipe3, temp, FlowPipeTee(3))
                temp = FindPipeEndpoint(IPipe2, JctIndex)
                Gamma = Rho / DensityStaticInPipe(IPipe2, temp, FlowPipeTee(2))
                Qb = Abs(FlowPipeTee(2) / FlowPipeTee(3) * Gamma)
                If Qb > 1 Then Qb = 1
                A2 = PipeObj(IPipe2).Area(diaChangeEnum.diaSolverReduced) / PipeObj(SelectedArea).Area(diaChangeEnum.diaSolverReduced)
                If Qb < SplitMin Then
                    Qb = SplitMin
                    FlowPipeTee(2) = Sign(FlowPipeTee(2)) * Qb * Abs(FlowPipeTee(3) / Gamma)
                ElseIf Qb > 1 - SplitMin Then
                    Qb = 1 - SplitMin
                    FlowPipeTee(2) = Sign(FlowPipeTee(2)) * Qb * Abs(FlowPipeTee(3) / Gamma)
                End If
                ' The reference leg itself gets no loss in this pattern.
                If PipeIndex = IPipe3 Then
                    WyeLoss = 0.0#
                Else
                    If PipeIndex = IPipe1 Then
                        ' K = 1 + (1 - Ks')(q/A)^2 - 2(q/A)cos(angle), where q/A is the branch
                        ' velocity relative to leg 3 and the angle is converted to radians; e.g.
                        ' q/A = 0.5 at 45 degrees gives 0.2929 + 0.25(1 - Ks'). This K is relative
                        ' to leg 3's velocity.
                        LocalK = 1 + (1 - TeeWye_Mod.KsPrime(Angle)) * ((Qa / A1) ^ 2) - 2 * (Qa / A1) * Cos(3.1415927 / 180 * Angle)
                        temp = FindPipeEndpoint(PipeIndex, JctIndex)
                        Rho = DensityStaticInPipe(PipeIndex, temp, FlowPipeTee(1))
                        QBranch = FlowPipeTee(1) / (PipeObj(PipeIndex).Area(diaChangeEnum.diaSolverReduced) * Rho)
                    ElseIf PipeIndex = IPipe2 Then
                        LocalK = 1 + (1 - TeeWye_Mod.KsPrime(Angle)) * ((Qb / A2) ^ 2) - 2 * (Qb / A2) * Cos(3.1415927 / 180 * Angle)
                        temp = FindPipeEndpoint(PipeIndex, JctIndex)
                        Rho = DensityStaticInPipe(PipeIndex, temp, FlowPipeTee(2))
                        QBranch = FlowPipeTee(2) / (PipeObj(PipeIndex).Area(diaChangeEnum.diaSolverReduced) * Rho)
                    End If
                    ' Multiplying by (Qc/QBranch)^2 restates the coefficient against the branch
                    ' velocity; a branch velocity of magnitude 1e-10 or less returns 0 instead of
                    ' dividing by nearly zero.
                    If Abs(QBranch) > 0.0000000001 Then
                        WyeLoss = LocalK * (Qc / QBranch) ^ 2
                    Else
                        WyeLoss = 0.0#
                    End If
                End If
            Case 6
                ' Pattern 6 repeats the split calculation and clamping of pattern 5 but takes the
                ' loss from fitted polynomials in both splits.
                Angle = Angle / 2
                SelectedArea = IPipe3
                temp = FindPipeEndpoint(IPipe3, JctIndex)
                Gamma = DensityStaticInPipe(IPipe3, temp, FlowPipeTee(3))
                temp = FindPipeEndpoint(IPipe1, JctIndex)
                Gamma = Gamma / DensityStaticInPipe(IPipe1, temp, FlowPipeTee(1))
                Qa = Abs(FlowPipeTee(1) / FlowPipeTee(3) * Gamma)
                If Qa > 1 Then Qa = 1
                A1 = PipeObj(IPipe1).Area(diaChangeEnum.diaSolverReduced) / PipeObj(SelectedArea).Area(diaChangeEnum.diaSolverReduced)
                'keep the flow split within the allowed range
                If Qa < SplitMin Then
                    Qa = SplitMin
                    FlowPipeTee(1) = Sign(FlowPipeTee(1)) * Qa * Abs(FlowPipeTee(3) / Gamma)
                ElseIf Qa > 1 - SplitMin Then
                    Qa = 1 - SplitMin
                    FlowPipeTee(1) = Sign(FlowPipeTee(1)) * Qa * Abs(FlowPipeTee(3) / Gamma)
                End If
                temp = FindPipeEndpoint(IPipe3, JctIndex)
                Gamma = DensityStaticInPipe(IPipe3, temp, FlowPipeTee(3))
                temp = FindPipeEndpoint(IPipe2, JctIndex)
                Gamma = Gamma / DensityStaticInPipe(IPipe2, temp, FlowPipeTee(2))
                Qb = Abs(FlowPipeTee(2) / FlowPipeTee(3) * Gamma)
                If Qb > 1 Then Qb = 1
                A2 = PipeObj(IPipe2).Area(diaChangeEnum.diaSolverReduced) / PipeObj(SelectedArea).Area(diaChangeEnum.diaSolverReduced)
                If Qb < SplitMin Then
                    Qb = SplitMin
                    FlowPipeTee(2) = Sign(FlowPipeTee(2)) * Qb * Abs(FlowPipeTee(3) / Gamma)
                ElseIf Qb > 1 - SplitMin Then
                    Qb = 1 - SplitMin
                    FlowPipeTee(2) = Sign(FlowPipeTee(2)) * Qb * Abs(FlowPipeTee(3) / Gamma)
                End If
                If PipeIndex = IPipe3 Then
                    WyeLoss = 0.0#
                Else
                    ' The halved angle picks one of three fits: below 20, 20 up to 40, and 40 or
                    ' more. E.g. a 60 degree wye becomes 30, and with Qa = Qb = 0.5 the middle fit
                    ' gives 3.3 + 0.03125 - 0.75 - 2.3 = 0.28125.
                    If Angle < 20 Then
                        FRL = 7.3 * Qa + 0.07 * (Qa ^ 4 + Qb ^ 4) - 3.7 * Qa ^ 2 - 2.64
                        FLL = 7.3 * Qb + 0.07 * (Qa ^ 4 + Qb ^ 4) - 3.7 * Qb ^ 2 - 2.64
                    ElseIf Angle < 40 Then
                        FRL = 6.6 * Qa + 0.25 * (Qa ^ 4 + Qb ^ 4) - 3 * Qa ^ 2 - 2.3
                        FLL = 6.6 * Qb + 0.25 * (Qa ^ 4 + Qb ^ 4) - 3 * Qb ^ 2 - 2.3
                    Else
                        FRL = 5.6 * Qa + 0.5 * (Qa ^ 4 + Qb ^ 4) - 2 * Qa ^ 2 - 1.8
                        FLL = 5.6 * Qb + 0.5 * (Qa ^ 4 + Qb ^ 4) - 2 * Qb ^ 2 - 1.8
                    End If
                    ' The fitted value is multiplied by leg 3's dynamic pressure over the branch's
                    ' to restate it against the branch; a branch flow of exactly 0 returns 0.
                    If PipeIndex = IPipe1 Then
                        If FlowPipeTee(1) <> 0 Then
                            WyeLoss = FRL * DynPressureInPipe_Arrow(JctIndex, IPipe3, 0.0#, True, True) / DynPressureInPipe_Arrow(JctIndex, IPipe1, 0.0#, True, True)
                        Else
                            WyeLoss = 0.0#
                        End If
                    ElseIf PipeIndex = IPipe2 Then
                        If FlowPipeTee(2) <> 0 Then
                            WyeLoss = FLL * DynPressureInPipe_Arrow(JctIndex, IPipe3, 0.0#, True, True) / DynPressureInPipe_Arrow(JctIndex, IPipe2, 0.0#, True, True)
                        Else
                            WyeLoss = 0.0#
                        End If
                    End If

                End If
        End Select
    End Function

    ''' <summary>
    ''' The body is empty, so a call returns at once and leaves every ByRef argument as passed.
    ''' </summary>
    Public Sub XferSolutionVars(ByVal TargetLeg As Integer, Optional ByRef UpdatePipeResistance As Boolean = True, Optional ByRef RestoreSolutionStatus As Boolean = False, Optional ByRef CalcDPDeficit As Boolean = False, Optional ByRef DPDeficit As Single = 0.0#)

    End Sub

    ''' <summary>
    ''' When JctIndex is -1 it sets the pipe's correction value to 1 and clears its applied flag,
    ''' otherwise it does the same on the junction. It then returns 1, so a K multiplied by it is
    ''' unchanged; the loss model, time step, flow and ForceNewtonian arguments do not affect the
    ''' result.
    ''' </summary>
    Friend Function GetKCorrectForNonnewtonian(ByRef JctIndex As Integer, ByRef PipeIndex As Integer, ByRef LossModel As Integer, Optional ByRef TimeStep As Integer = -1, Optional ByVal LocalMdot As Single = -1.2201901E+20F, Optional ByVal ForceNewtonian As Boolean = False) As Single

        If JctIndex = -1 Then
            PipeObj(PipeIndex).LaminarOrNonNewtonianCorrectionValue = 1.0#
            PipeObj(PipeIndex).LaminarOrNonNewtonianCorrectionWasApplied = False
        Else
            JctObj(JctIndex).LaminarOrNonNewtonianCorrectionWasApplied = False
            JctObj(JctIndex).LaminarOrNonNewtonianCorrectionValue = 1.0#
        End If
        Return 1.0#
    End Function

    ''' <summary>
    ''' Returns the pipe's added loss K scaled by its design factor and records it in
    ''' PreviousKCorrection; e.g. an added K of 2.0 with a design factor of 1.1 gives 2.2.
    ''' </summary>
    Friend Function GetPipeKFactor(ByRef PipeIndex As Integer, Optional ByVal LocalMdot As Single = -1.2201901E+20F) As Single

        Dim JctIndex As Integer
        Dim K As Single
        Dim K3 As Single

        With PipeObj(PipeIndex)
            K = .AddLossK(True) * .DesignFactorLosses
            K3 = .AddLoss3K() * .DesignFactorLosses
        End With

        PipeObj(PipeIndex).PreviousKCorrection = K
        Return K
    End Function

    ''' <summary>
    ''' A pipe with a positive signed index is checked through DP_Out and one with a negative index
    ''' through DP_In. It returns False at the first nonzero drop and True when none is found,
    ''' including for a junction with no pipes.
    ''' </summary>
    Friend Function AllZeroK _
    (ByRef JctIndex As Integer, Optional ByVal TimeStep As Integer = -1, Optional ByVal UseOutputFile As Boolean = False) As Boolean

        'This function checks whether the pressure drop is zero at the end of every pipe
        'connected to the specified junction.
        Dim PipeIndex As Integer
        Dim K As Double
        Dim Index As Integer
        Dim Dp As Single
        With JctObj(JctIndex)

            K = 0

            For Index = 1 To .NumberOfPipes
                PipeIndex = .PipeIndex(Index)
                If .PipeIndexSigned(Index) > 0 Then
                    Dp = DP_Out(PipeIndex)
                ElseIf .PipeIndexSigned(Index) < 0 Then
                    Dp = DP_In(PipeIndex)
                End If
                If Dp <> 0 Then
                    AllZeroK = False
                    Exit Function
                End If
            Next Index

            AllZeroK = True

        End With

    End Function


End Module
