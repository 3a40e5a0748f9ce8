' Builds the compressor/fan transient summary tab on the output form, with one block of grid rows
' per displayed pump and one row per saved time step. It first picks which summary parameters
' become grid columns, then gathers the pumps shown in output. It then fills a tab-separated text
' line for every pump and time step, and only after that adds the rows to the grid. It finishes
' with headers, alignment, unit data and an outline collapsed to one line per pump.
Option Strict Off
Option Explicit On

Imports DevExpress.Utils.Menu
Imports System.Text
Imports System.Numerics
Imports MatLibArrow11
Imports EGIS.ShapeFileLib
Imports Northwoods.Go
Imports ParametricData = ParametricDataDotNetStandard.ParametricData
Imports System.Web
Imports AFT
Imports DevExpress.XtraEditors


Partial Module SolveMod

    ''' <summary>
    ''' Returns without changing the output form when there are no pump components, when the current
    ''' scenario's output is not on display, or when no pump is marked to show in output.
    ''' </summary>
    Private Sub DispGenPumpTransientData()

        Dim TextArray As List(Of StringBuilder)

        Dim ParamIDNum As Integer
        Dim NumComps As Integer = ComponentData.NumberOfComponentTypes(JunctionTypeEnum.PUMP)
        If NumComps = 0 Then Exit Sub
        If Not IsCurrentScenarioOutputDisplayed() Then Exit Sub

        TextArray = New List(Of StringBuilder)()

        'dimension depending on maximum number of parameters user may display
        Dim params(ComponentData.OutputData.NumPumpTransSumParamsUsed) As pumpsumOutputEnum
        Dim paramunits(ComponentData.OutputData.NumPumpTransSumParamsUsed) As String
        Dim paramIndex As Integer = 0

        Dim ExistViscCorrFactors As Boolean = ViscousPumpCorrectionsExist(0)
        Dim NumParams As Integer

        For k As Integer = 1 To ComponentData.OutputData.NumPumpTransSumParamsUsed
            ParamIDNum = ComponentData.OutputData.DisplayOrderPumpTrans(k).ParamID
            Select Case ParamIDNum

                ' The free-flow and actual-flow parameters become columns only when viscous pump
                ' corrections exist. Otherwise their GridColumn is set to 0, which marks them as
                ' having no column.
                Case pumpsumOutputEnum.psumoutputQFREE,
                    pumpsumOutputEnum.psumoutputQACTUAL,
                    pumpsumOutputEnum.psumoutputQFREEFRACTION

                    If ExistViscCorrFactors Then
                        paramIndex = paramIndex + 1
                        params(paramIndex) = ComponentData.OutputData.DisplayOrderPumpTrans(k).ParamID
                        paramunits(paramIndex) = ComponentData.OutputData.DisplayOrderPumpTrans(k).OutputDisplayUnits
                        ComponentData.OutputData.DisplayOrderPumpTrans(k).GridColumn = paramIndex
                    Else : ComponentData.OutputData.DisplayOrderPumpTrans(k).GridColumn = 0
                    End If

                Case Else

                    paramIndex = paramIndex + 1
                    params(paramIndex) = ComponentData.OutputData.DisplayOrderPumpTrans(k).ParamID
                    paramunits(paramIndex) = ComponentData.OutputData.DisplayOrderPumpTrans(k).OutputDisplayUnits
                    ComponentData.OutputData.DisplayOrderPumpTrans(k).GridColumn = paramIndex

            End Select

        Next k
        Dim NumPumps As Integer = 0
        ' All four arrays are 1-based by pump, in the order the junction rows are walked. Jstart
        ' holds the JctObj index that the later loops use for status and row data.
        Dim Jstart(NumComps) As Integer, JPumpNum(NumComps) As Integer, strJNum(NumComps) As String
        Dim SumColumn(NumComps) As Integer

        For i As Integer = 1 To GlobalDeclarations.MaxJctIndex
            Dim SumRow As Integer = JctIndexFromRow(i)
            With GlobalDeclarations.JctObj(SumRow)
                If .ShowInOutput And (.JctType = JunctionTypeEnum.PUMP) Then
                    NumPumps = NumPumps + 1
                    Jstart(NumPumps) = SumRow
                    JPumpNum(NumPumps) = GlobalDeclarations.JctObj(SumRow).Number
                    strJNum(NumPumps) = Format(JPumpNum(NumPumps), "###0")
                    SumColumn(NumPumps) = MSPumpSumOutput.GetRowFromTag(GlobalDeclarations.JctObj(SumRow).Number, ComponentData.ScenarioMgr.CurrentNumber)
                End If
            End With
        Next i

        If NumPumps = 0 Then Exit Sub

        Dim NumTimeSteps As Integer
        Dim PumpCount As Integer

        With FORMOutput.GRDLST_Summary(2)
            .Visible = False
            .Clear()
            .Tag = FORMOutput.GridTagSummary(2)
            .Dock = DockStyle.Fill
            .InitRENVEVIAGrid(FORMOutput.Name, True)

            ' This is the number of saved steps, including step 0. For example, TotalTimeSteps 100
            ' with Frequency 10 gives 100\10+1 = 11, which matches the 11 values the ttime loop
            ' below takes (0, 10, …, 100).
            NumTimeSteps = (ComponentData.TransientControl.TotalTimeSteps \ ComponentData.TransientControl.Frequency) + 1
            PumpCount = NumPumps

            ' Creates PumpCount*NumTimeSteps+1 builders so they can be indexed from 1 by grid row;
            ' entry 0 is never filled.
            For k As Integer = 0 To PumpCount * NumTimeSteps
                TextArray.Add(New StringBuilder())
            Next k

            .Cols = paramIndex + 1 'plus extra column for pump number
            .Enabled = True
        End With

        For i As Integer = 1 To NumPumps
            ' Records the first grid row of each pump's block. With 11 steps, pump 1 starts at row
            ' 1, pump 2 at row 12 and pump 3 at row 23.
            JctObj(Math.Abs(Jstart(i))).OutputSumTransGridStartRow = ((i - 1) * NumTimeSteps) + 1
        Next i

        Dim TimeRow, ncol As Integer
        Dim ValueArray() As Double
        Dim dMax As Double = 0.0#, dMin As Double = 0.0#
        Dim strPumpNum As String
        Dim colHead As String
        Dim RowNum As Integer
        Dim S As String

        Dim StepCount As Integer = 0

        For ttime As Integer = 0 To ComponentData.TransientControl.TotalTimeSteps Step ComponentData.TransientControl.Frequency

            StepCount = StepCount + 1
            'set the solution status flag for the results available at this time step
            For n As Integer = 1 To NumPumps
                ' The status is refreshed for each saved time step before any values are read,
                ' because the off-pump branch below tests JctObj(...).SolutionStatus for this same
                ' time.
                JctObj(Math.Abs(Jstart(n))).SolutionStatus = GetSpecCondAndStatus(objtypesEnum.objtypePumpSummary, SumColumn(n), 60, ttime)
            Next n

            For i As Integer = 1 To paramIndex

                If ComponentData.PumpTransSumOutputParams(CInt(params(i))).TextOnlyOutput Then 'convert from number to string array
                    Dim valText(NumPumps) As String
                    GetPumpSumTextOnlyVars(NumPumps, Jstart, valText, params(i), 0)

                    For n As Integer = 1 To NumPumps
                        ' Places the value in the pump's block, offset by the step's position in
                        ' time. For example, pump 2 with 11 steps at ttime 30 and Frequency 10
                        ' gives 11+1+3 = 15.
                        RowNum = ((n - 1) * NumTimeSteps) + 1 + ttime \ ComponentData.TransientControl.Frequency
                        TextArray(RowNum).Append(valText(n)).Append(ControlChars.Tab)
                    Next n

                Else

                    ReDim ValueArray(NumPumps)

                    GetPumpSumOutputVars(NumPumps,
                                         Jstart,
                                         ValueArray,
                                         params(i),
                                         paramunits(i),
                                         0,
                                         ExistViscCorrFactors,
                                         True,
                                         ttime,
                                         False)

                    ' The max and min across all pumps at this one time step are passed to
                    ' FormattedNumber, so every pump's value in this column and row time is
                    ' formatted on the same scale.
                    Find_MaxMin_AbsoluteValues_In_Array(ValueArray, NumPumps, dMax, dMin)
                    For n As Integer = 1 To NumPumps

                        RowNum = ((n - 1) * NumTimeSteps) + 1 + ttime \ ComponentData.TransientControl.Frequency

                        ' Values at or below the special-output threshold are flags, not results.
                        ' They print as "No Solution" when the pump has no solution at this step,
                        ' and otherwise as the flag's own text.
                        If ValueArray(n) > GetSpecialOutputFlags(0, True) Then
                            TextArray(RowNum).Append(FormattedNumber(ValueArray(n), dMax, dMin, ComponentData.OutputData.Digits)).Append(ControlChars.Tab)
                        Else
                            'if pump is off
                            Dim ColPump As Integer = Jstart(n)
                            If JctObj(ColPump).SolutionStatus <> DummyCompSolutionStatusFlag.HasSolution Then
                                TextArray(RowNum).Append(LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_STATUS, "No Solution", "", "", "", "", "", "")).Append(ControlChars.Tab)
                            Else
                                TextArray(RowNum).Append(GetSpecialOutputText(ValueArray(n))).Append(ControlChars.Tab)
                            End If
                        End If

                    Next n
                End If

            Next i

        Next ttime

        Err.Clear()
        With FORMOutput.TAB_GeneralOutput
            ' The page is added to the tab strip before the grid rows exist; if no rows are added,
            ' it is removed again further down by its Name.
            Dim SummaryPage As New RENVEVIATabPage
            With SummaryPage
                .Name = "Compressor_Fan_Transient"
                .Text = LanguageObj.GetLangString(LangGroupEnum.langgroupPUMP_INFO, "Compressor/Fan Transient", "", "", "", "", "", "")
                .Tag = FORMOutput.GridTagSummary(2)
                .Controls.Add(FORMOutput.GRDLST_Summary(2))
            End With
            .TabPages.Add(SummaryPage)
        End With

        Dim GRD_Summary As Output_Form.SummaryGrid = FORMOutput.GRDLST_Summary(2)
        'resize grid
        GRD_Summary.Rows = 1
        GRD_Summary.Cols = paramIndex + 1 'plus extra column for pump number
        GRD_Summary.OutlineCol = 0
        GRD_Summary.OutlineBar = C1.Win.C1FlexGrid.Classic.OutlineBarSettings.flexOutlineBarSimple

        For n As Integer = 1 To NumPumps

            ' row holds the time step value (0, Frequency, 2*Frequency, …) and is used for the
            ' status lookup and the time label. ttime here is the grid row index, matching the
            ' TextArray rows filled above.
            Dim row = 0

            For ttime As Integer = 1 + ((n - 1) * NumTimeSteps) To n * NumTimeSteps

                Dim closedSymbol As String
                Dim SolutionStatus As Integer = GetSpecCondAndStatus(objtypesEnum.objtypePumpSummary, SumColumn(n), MasterOutputFlags.OUTPUT_STATUS, row)
                ' Rows whose status is one of the two closed states get the workspace's
                ' closed-junction symbol in front of the pump number; all rows are indented by
                ' four spaces.
                If SolutionStatus = DummyCompSolutionStatusFlag.SolutionClosedClosedPressureControl Or
                SolutionStatus = DummyCompSolutionStatusFlag.SolutionCloseCheckValve Then
                    closedSymbol = ComponentData.WorkspacePref.ClosedJctSymbol.ToString.Trim
                Else
                    closedSymbol = ""
                End If
                closedSymbol = "    " & closedSymbol 'to indent
                GRD_Summary.AddItem(closedSymbol & strJNum(n) & " " & AddParen(FORMOutput.CurrentTimeText(row, False), False) _
                                    & ControlChars.Tab & TextArray(ttime).ToString)
                GRD_Summary.InitCellDataStructForRow(ttime)
                ' Each row's data holds the pump's JctObj index, so any grid row can be traced
                ' back to its junction.
                GRD_Summary.RowData(GRD_Summary.Rows - 1) = Jstart(n)

                ' Only the first row of each pump block (time 0) is marked as an outline subtotal,
                ' so collapsing the grid leaves one node per pump with its later time rows beneath
                ' it.
                If row = 0 Then
                    GRD_Summary.IsSubtotal(ttime) = True
                Else
                    GRD_Summary.IsSubtotal(GRD_Summary.Rows - 1) = False
                End If

                row = row + ComponentData.TransientControl.Frequency
            Next ttime

        Next n

        GRD_Summary.DrawTopBorder(1, 0, 1, paramIndex, 1)

        ' Draws a separator above each pump block after the first. With 3 pumps and 11 steps, r
        ' takes 11 and 22, giving borders on rows 12 and 23.
        For r As Integer = NumTimeSteps To ((PumpCount - 1) * NumTimeSteps) Step NumTimeSteps
            GRD_Summary.DrawTopBorder(r + 1, 0, r + 1, paramIndex, 1)
        Next r

        ' A grid holding only its header row has nothing to show, so its tab is taken off the
        ' strip instead of being displayed.
        If GRD_Summary.Rows = 1 Then

            RemoveTabFromTabStrip(FORMOutput.TAB_GeneralOutput, "Compressor_Fan_Transient")

        Else

            GRD_Summary.Row = 0
            GRD_Summary.Col = 0
            S = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_TYPE, "Pump", "", "", "", "", "", "")
            S = S & vbCrLf & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Jct", "", "", "", "", "", "")
            S = S & vbCrLf & AddParen(LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Time", "", "", "", "", "", ""), False)
            GRD_Summary.Text = S
            SetGridColAlignment(FORMOutput.GRDLST_Summary(2), C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, 0, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter)
            GRD_Summary.AutoSizeCol(0)
            ' Column 0 is widened by AutoDetectCount beyond its auto-size width.
            GRD_Summary.ColWidth(0) += AutoDetectCount

            For i As Integer = 1 To paramIndex

                GRD_Summary.Col = i
                GRD_Summary.Row = 0
                ' WrapHeaders set to 0 selects the single-line header; any other value selects the
                ' three-line form. Both include the column's chosen units.
                If ComponentData.OutputData.WrapHeaders = 0 Then
                    GRD_Summary.Text = ComponentData.PumpTransSumOutputParams(CInt(params(i))).HeaderText(paramunits(i))
                Else
                    GRD_Summary.Text = ComponentData.PumpTransSumOutputParams(CInt(params(i))).HeaderText3Lines(paramunits(i))
                End If

                GRD_Summary.AutoSizeCol(i)

                ' Numeric columns are right-aligned and text-only columns left-aligned; both get
                ' centred-top alignment in the header.
                If Not ComponentData.PumpTransSumOutputParams(params(i)).TextOnlyOutput Then
                    SetGridColAlignment(FORMOutput.GRDLST_Summary(2), C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, i, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                Else
                    SetGridColAlignment(FORMOutput.GRDLST_Summary(2), C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, i, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                End If

                With ComponentData.PumpTransSumOutputParams(CInt(params(i)))
                    ' ColData keeps the index of the column's display unit within its unit type,
                    ' or -1 for parameters with a negative UnitType.
                    If .UnitType >= 0 Then
                        ncol = Units_Mod.GetUnitIndex(.UnitType, paramunits(i))
                    Else
                        ncol = -1
                    End If
                End With

                GRD_Summary.ColData(i) = ncol

            Next i

            ' Collapses the outline so that only the per-pump subtotal rows are visible when the
            ' tab first shows.
            CollapseEntireGrid(FORMOutput.GRDLST_Summary(2))


            GRD_Summary.Row = -1
            GRD_Summary.Col = -1 'so no begin dragging of column widths
            ' Scrolls to the first data row and first parameter column before the grid is made
            ' visible.
            GRD_Summary.TopRow = 1
            GRD_Summary.LeftCol = 1
            GRD_Summary.Visible = True

        End If

    End Sub

End Module
