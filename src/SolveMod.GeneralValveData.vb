' Fills the general output display with three kinds of results: the steady-state maximum and
' minimum static junction temperatures as two list lines, 1-based arrays that map multi-scenario
' summary rows to object indices, and the valve summary grid. The valve routine first builds one
' tab-delimited text line per valve row, column by column, from the parameters in the display
' order. It then either creates the tab and grid rows (SetupOutput True) or overwrites the text of
' rows already in the grid, so a setup call must come before any refresh call. After that it
' colors rows by scenario, marks scenario changes with outline borders, and sets headers and
' per-column unit indices. Option Compare Text makes string comparisons in this file
' case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Math
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Windows.Forms.ListView

Imports EGIS.ShapeFileLib

Imports DevExpress.XtraCharts

Imports VB = Microsoft.VisualBasic

Imports ParametricDataDotNetStandard


Partial Module SolveMod

    '**********************************************************************
    '*  DispGenMinMaxTemp                              Last updated 3/7/96*
    '*  Purpose: Find and display max & min junction temps                *
    '*  Called by: DispGeneralOutput                                      *
    '*  Calls:  None                                                      *
    '**********************************************************************
    Sub DispGenMinMaxTemp()

        ' In VB.NET all three names are Single, so Double inputs are narrowed before they are
        ' compared.
        Dim Temp, MaxTemp, MinTemp As Single
        Dim MaxJctNodeNum As Integer
        Dim MinJctNodeNum As Integer
        Dim MaxInOut As Integer
        Dim MinInOut As Integer
        Dim JctIndex As Integer
        ' Index 1 means inlet and index 2 means outlet, matching MaxInOut and MinInOut. Index 0 is
        ' never assigned, so a junction label with no valid temperature gets no suffix.
        Dim JctStr(2) As String

        ' These arrays are filled only when results come from the output file alone. Otherwise the
        ' loop asks InOutJctTemp for each value.
        Dim TInletValue(MaxJctIndex) As Double
        Dim TOutletValue(MaxJctIndex) As Double
        Dim InletOutletDisp As Boolean = False

        'Do not need these for surge analysis...
        If FORMMDI.AnalysisType <> analysisTypeEnum.analysisTypeSteady Then Exit Sub

        ' The leading space separates the Inlet/Outlet suffix from the junction number in the yyyy
        ' part of the message.
        JctStr(1) = " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Inlet")
        JctStr(2) = " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Outlet")

        JctIndex = 1
        ' The searches start at 0 for the maximum and 1.0E+10 for the minimum. A temperature must
        ' exceed 0 to become the maximum, and the first valid temperature always replaces the
        ' minimum.
        MaxTemp = 0.0
        MinTemp = 1.0E+10
        MaxJctNodeNum = 1
        MinJctNodeNum = 1

        ' In output-file-only mode, inlet and outlet static temperatures are read into the arrays
        ' in one pass each. InletOutletDisp then switches the loop to read those arrays.
        If UseOutputFileOnly Then
            InletOutletDisp = True
            'then get the static temperature output variables
            Call GetJctOutputVars(TInletValue, 14, "", 0, False, 0, InletOutletDisp, 3, True)
            Call GetJctOutputVars(TOutletValue, 13, "", 0, False, 0, InletOutletDisp, 3, True)
        End If

        ' Each junction gives two candidates, inlet first and then outlet. The comparisons are
        ' strict, so on a tie the earlier candidate keeps the record. For example, if junction 3
        ' inlet and junction 5 outlet are both 300, the maximum stays at junction 3 Inlet.
        For JctIndex = 1 To MaxJctIndex
            If InletOutletDisp Then
                Temp = CSng(TInletValue(JctIndex))
            Else
                Temp = InOutJctTemp(JctIndex, "Inlet", True)
            End If
            ' Values at or below the special-output threshold are flag codes, not temperatures, so
            ' they are skipped.
            If Temp > GetSpecialOutputFlags(0, True) Then 'if input data case, then temperature will be nothing for most, if not all inlet junctions
                If Temp > MaxTemp Then
                    MaxTemp = Temp
                    MaxJctNodeNum = JctObj(JctIndex).Number
                    MaxInOut = 1
                End If
                If Temp < MinTemp Then
                    MinTemp = Temp
                    MinJctNodeNum = JctObj(JctIndex).Number
                    MinInOut = 1
                End If
            End If
            If InletOutletDisp Then
                Temp = CSng(TOutletValue(JctIndex))
            Else
                Temp = InOutJctTemp(JctIndex, "Outlet", True)
            End If
            If Temp > GetSpecialOutputFlags(0, True) Then 'if input data case, then temperature will be nothing for most, if not all outlet junctions
                If Temp > MaxTemp Then
                    MaxTemp = Temp
                    MaxJctNodeNum = JctObj(JctIndex).Number
                    MaxInOut = 2
                End If
                If Temp < MinTemp Then
                    MinTemp = Temp
                    MinJctNodeNum = JctObj(JctIndex).Number
                    MinInOut = 2
                End If
            End If
        Next JctIndex

        ' The search runs in the internal unit, and only the two winners are converted. The same
        ' preferred-unit slot drives both the conversion and the unit label.
        MaxTemp = ConvertTemperature(MaxTemp, "", ParameterData.PreferredUnits(7))
        MinTemp = ConvertTemperature(MinTemp, "", ParameterData.PreferredUnits(7))
        ' The absolute value is passed as both the max and min reference, so precision depends
        ' only on this number's own magnitude. The template's xxxx is replaced by the value and
        ' unit, and yyyy by the junction number and side.
        FORMOutput.LST_GeneralOutput.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupOVERALL_VALUES, "Maximum Static Temperature is xxxx at Junction yyyy", FormattedNumber(MaxTemp, Abs(MaxTemp), Abs(MaxTemp), OutputData.Digits) & " " & GetCustomDisplayUnit(7, ParameterData.PreferredUnits(7)), CommonStrings.ToSTR(MaxJctNodeNum) & JctStr(MaxInOut)))
        FORMOutput.LST_GeneralOutput.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupOVERALL_VALUES, "Minimum Static Temperature is xxxx at Junction yyyy", FormattedNumber(MinTemp, Abs(MinTemp), Abs(MinTemp), OutputData.Digits) & " " & GetCustomDisplayUnit(7, ParameterData.PreferredUnits(7)), CommonStrings.ToSTR(MinJctNodeNum) & JctStr(MinInOut)))

    End Sub

    ''' <summary>
    ''' Copies the scenario object indices of the chosen summary type into RowIndexArray(1..N). Slot
    ''' 0 is left unused. Normal and transient grids of one equipment type share the same source.
    ''' Any other grid value leaves both ByRef outputs unchanged.
    ''' </summary>
    Friend Sub GetMSRowIndexForSummary(ByRef LocalSummaryGrid As Output_Form.summarygridEnum, ByRef NumDataObjs As Integer, ByRef RowIndexArray() As Integer)

        Dim RowNum As Integer

        Select Case LocalSummaryGrid
            Case Output_Form.summarygridEnum.summarygridPump, Output_Form.summarygridEnum.summarygridPumpTrans
                NumDataObjs = MSPumpSumOutput.NumItems
                ReDim RowIndexArray(NumDataObjs)
                For RowNum = 1 To NumDataObjs
                    RowIndexArray(RowNum) = MSPumpSumOutput.ObjIndex(RowNum)
                Next
            Case Output_Form.summarygridEnum.summarygridValve, Output_Form.summarygridEnum.summarygridValveTrans
                NumDataObjs = MSValveSumOutput.NumItems
                ReDim RowIndexArray(NumDataObjs)
                For RowNum = 1 To NumDataObjs
                    RowIndexArray(RowNum) = MSValveSumOutput.ObjIndex(RowNum)
                Next
            Case Output_Form.summarygridEnum.summarygridHex, Output_Form.summarygridEnum.summarygridHexTrans
                NumDataObjs = MSHexSumOutput.NumItems
                ReDim RowIndexArray(NumDataObjs)
                For RowNum = 1 To NumDataObjs
                    RowIndexArray(RowNum) = MSHexSumOutput.ObjIndex(RowNum)
                Next
            Case Output_Form.summarygridEnum.summarygridTank, Output_Form.summarygridEnum.summarygridTankTrans
                NumDataObjs = MSTankSumOutput.NumItems
                ReDim RowIndexArray(NumDataObjs)
                For RowNum = 1 To NumDataObjs
                    RowIndexArray(RowNum) = MSTankSumOutput.ObjIndex(RowNum)
                Next
        End Select

    End Sub

    ''' <summary>
    ''' Same mapping as above for slurry output: RowIndexArray(1..N) comes from MSSlurryOutput, and
    ''' slot 0 is unused.
    ''' </summary>
    Friend Sub GetMSRowIndexForSlurry(ByRef NumDataObjs As Integer, ByRef RowIndexArray() As Integer)

        Dim RowNum As Integer

        NumDataObjs = MSSlurryOutput.NumItems
        ReDim RowIndexArray(NumDataObjs)
        For RowNum = 1 To NumDataObjs
            RowIndexArray(RowNum) = MSSlurryOutput.ObjIndex(RowNum)
        Next

    End Sub

    '**********************************************************************
    '*  DispGenVlvData                                  Last Updated 10/16/97*
    '*  purpose: Display valve data includes ValveHead                    *
    '*  calls: DispTransientValve                                         *
    '*         GetValveSumInputData, GetValveSumOutputData                *
    '*  called by: DispGeneralOutput                                      *
    '**********************************************************************
    Private Sub DispGenVlvData(Optional ByRef SetupOutput As Boolean = True, Optional ByRef TimeStep As Integer = -1)

        ' SetupOutput True builds the tab and its rows. False only rewrites existing row text. A
        ' negative TimeStep means no time is shown in the corner header.
        Dim Col As Integer
        Dim Row As Integer
        Dim NumDataObjs As Integer
        Dim UnitIndex As Integer
        Dim MaxValue As Double
        Dim MinValue As Double
        Dim VlvRow As Integer
        Dim InlineCounter As Integer
        Dim NumDisplayColumns As Integer
        Dim TextBuilder() As StringBuilder
        Dim OldScenario As Integer = 0
        Dim ValveSumOutputCol() As Integer
        Dim ValueTypes() As String
        Dim ScenIndexArray() As Integer
        Dim ColCount As Integer
        ' Static, so it keeps its value across calls. It becomes True after the first complete run
        ' and tells the error handler whether the tab was ever filled.
        Static GenBeenCalled As Boolean

        Dim MSDisplayed As Boolean
        Dim MSCurrentRowDisplayed As Boolean

        ' In merge-rows mode, rows are plain white with no scenario outline. Other modes color
        ' each row by its scenario and group the rows. Output-file-only mode always fetches values
        ' as multi-scenario data.
        If OutputData.MultiScenDisplay = multiscendispTypeEnum.multiscendispTypeMergeRows Then
            MSCurrentRowDisplayed = False
            MSDisplayed = False
        Else
            MSCurrentRowDisplayed = True
            MSDisplayed = True
        End If

        If UseOutputFileOnly Then
            MSDisplayed = True
        End If
        ' With no valve rows or no chosen parameters, nothing is shown and no status text is
        ' posted.
        If MSValveSumOutput.NumItems = 0 Then
            Exit Sub
        End If

        'Display Valve Summary Output
        If OutputData.NumValveSumParamsUsed = 0 Then
            Exit Sub
        End If
        FORMMDI.displayStatus("Preparing Output -- Valve Results") 'that is reasonably fast
        System.Windows.Forms.Application.DoEvents()

        ' Maps grid column c to a parameter ID and display units. GridColumn is written back so
        ' other code can find a parameter's column. ColCount always ends equal to
        ' NumValveSumParamsUsed.
        ReDim ValveSumOutputCol(OutputData.NumValveSumParamsUsed)
        ReDim ValueTypes(OutputData.NumValveSumParamsUsed)
        ColCount = 0
        For Col = 1 To OutputData.NumValveSumParamsUsed
            ColCount = ColCount + 1
            ValveSumOutputCol(ColCount) = OutputData.DisplayOrderValveSum(Col).ParamID
            ValueTypes(ColCount) = OutputData.DisplayOrderValveSum(Col).OutputDisplayUnits 'this is used even when no conversion is required for this quantity
            OutputData.DisplayOrderValveSum(Col).GridColumn = ColCount
        Next Col
        NumDataObjs = MSValveSumOutput.NumItems
        If NumDataObjs = 0 Then
            Exit Sub
        End If

        ' A 1-based list of object indices, passed to every data fetch so all columns share the
        ' same row order.
        ReDim ScenIndexArray(NumDataObjs)
        For VlvRow = 1 To NumDataObjs
            ScenIndexArray(VlvRow) = MSValveSumOutput.ObjIndex(VlvRow)
        Next VlvRow

        NumDisplayColumns = NumDataObjs + 1
        If NumDataObjs = 0 Then Return
        ' One builder per row. Each column appends a value plus a tab to every row, so the row
        ' lines are built up column by column.
        ReDim TextBuilder(NumDataObjs)
        For InlineCounter = 0 To NumDataObjs
            TextBuilder(InlineCounter) = New StringBuilder
        Next
        'Writing to the string for each item (instead of using the À symbol) for each parameter/condition code is about twice as fast -- 2/1/2023
        For Col = 1 To ColCount
            ' Text-only parameters are copied as they are. Numeric ones go through unit conversion
            ' and formatting.
            If ValveSumOutputParams(ValveSumOutputCol(Col)).TextOnlyOutput Then
                Dim TextVar(NumDataObjs) As String
                Call GetValveSumTextOnlyVars(NumDataObjs, ScenIndexArray, TextVar, ValveSumOutputCol(Col), -1, -1, 0)
                For VlvRow = 1 To NumDataObjs
                    TextBuilder(VlvRow).Append(TextVar(VlvRow)).Append(vbTab)
                Next VlvRow
            Else
                Dim RealVar(NumDataObjs) As Double
                Call GetValveSumOutputVars(NumDataObjs, ScenIndexArray, RealVar, ValveSumOutputCol(Col), ValueTypes(Col), -1, True, TimeStep, MSDisplayed)
                ' The largest and smallest absolute values in the column set a common precision,
                ' so numbers in one column line up.
                Find_MaxMin_AbsoluteValues_In_Array(RealVar, NumDataObjs, MaxValue, MinValue)
                For VlvRow = 1 To NumDataObjs
                    'Only do the below of the value is valid is the unit conversion failed (then the unit conversion assigns a special text condition symbol to the value and typeconverts it to string)
                    If RealVar(VlvRow) > GetSpecialOutputFlags(0, True) Then
                        TextBuilder(VlvRow).Append(FormattedNumber(RealVar(VlvRow), MaxValue, MinValue, OutputData.Digits)).Append(vbTab)
                    Else
                        ' Flag values show their special text instead of a number.
                        TextBuilder(VlvRow).Append(GetSpecialOutputText(RealVar(VlvRow))).Append(vbTab)
                    End If
                Next VlvRow
            End If
        Next Col

        ' The handler covers only the grid work. Errors during data gathering above reach the
        ' caller.
        On Error GoTo EarlyExit

        ' A new tab hosts summary grid 3 and carries the same tag as the grid.
        If SetupOutput Then
            With FORMOutput.TAB_GeneralOutput
                Dim LocalTab As New RENVEVIATabPage()
                With LocalTab
                    .Name = "Valve_Summary"
                    .Text = LanguageObj.GetLangString(LangGroupEnum.langgroupVALVE_INFO, "Valve Summary")
                    .Tag = FORMOutput.GridTagSummary(3)
                    .Controls.Add(FORMOutput.GRDLST_Summary(3))
                    .BackColor = SystemColors.Control
                End With
                .TabPages.Add(LocalTab)
            End With
        End If


        With FORMOutput.GRDLST_Summary(3)

            ' The grid is reset to the header row alone, so each AddItem gives grid row number
            ' equal to data row number. Column 0 holds the row label, and columns 1..ColCount hold
            ' the parameters.
            If SetupOutput Then
                .Visible = False 'to avoid excessive screen updates
                .Clear()
                .Tag = FORMOutput.GridTagSummary(3)
                .Dock = DockStyle.Fill
                .InitRENVEVIAGrid(FORMOutput.Name, True)
                OldScenario = 0
                .Rows = 1
                .Cols = ColCount + 1
            End If

            For Row = 1 To NumDataObjs
                If SetupOutput Then
                    Dim NextRow As C1.Win.C1FlexGrid.Row
                    ' Column 0 gets the row label with its special-condition symbol, followed by
                    ' the built parameter text.
                    Dim AddItemText As String = GetRowTextWithSpclCondSymbol(objtypesEnum.objtypeValveSummary, Row, MSDisplayed, TimeStep) &
                                                vbTab & TextBuilder(Row).ToString()
                    .AddItem(AddItemText)
                    .InitCellDataStructForRow(Row)
                Else
                    ' Refresh path: selects cells 0..ColCount of an existing row and replaces them
                    ' through Clip. This needs a grid already built with the same rows and
                    ' columns.
                    .Row = Row
                    .RowSel = Row
                    .Col = 0
                    .ColSel = ColCount
                    .Clip = GetRowTextWithSpclCondSymbol(objtypesEnum.objtypeValveSummary, Row, MSDisplayed, TimeStep) & vbTab & TextBuilder(Row).ToString()
                End If
                'Multiscenario code added 11/12/96
                .RowData(Row) = MSValveSumOutput.CurrentScenarioObjIndex(Row)
            Next Row

            For Row = 1 To NumDataObjs

                ' Only columns 1..ColCount are colored. The label column keeps its own style.
                If MSCurrentRowDisplayed Then
                    'MultiScenColor 'background change done for every cell in the grid
                    CommonControls.SetGridCellColor(FORMOutput.GRDLST_Summary(3), MSOutputScenarioColor(MSValveSumOutput.MSOutScenIndex(Row)), Row, 1, Row, ColCount)
                Else
                    'Default to white -- a bit more efficient to set in entirety now, instead of for each individual cell like above
                    CommonControls.SetGridCellColor(FORMOutput.GRDLST_Summary(3), System.Drawing.Color.White, Row, 1, Row, ColCount)
                End If

                If MSCurrentRowDisplayed Then
                    ' Consecutive rows with the same RowData form one group, and the first row of
                    ' each group gets a top border. With RowData 1,1,2, rows 1 and 3 are marked,
                    ' and row 1 is marked because OldScenario starts at 0.
                    If OldScenario <> .RowData(Row) Then 'If they are not the same value, then insert the subtotal line.
                        .OutlineCol = 0
                        .OutlineBar = C1.Win.C1FlexGrid.Classic.OutlineBarSettings.flexOutlineBarSimple
                        .IsSubtotal(Row) = True
                        .DrawTopBorder(Row, 0, Row, ColCount, 1)
                    Else
                        .IsSubtotal(Row) = False
                    End If
                    OldScenario = .RowData(Row)
                End If

            Next Row

            ' Only the header row is left, so there is no data. The tab is removed and the
            ' transient step is skipped.
            If .Rows = 1 Then
                'remove the tab
                Call RemoveTabFromTabStrip(FORMOutput.TAB_GeneralOutput, "Valve_Summary")
                Exit Sub
            End If
            .Row = 0
            .Col = 0
            ' The corner cell shows "Jct" alone, or the time and the current time text above
            ' "Jct", each on its own line.
            If TimeStep < 0 Then
                .Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Jct")
            Else
                Dim stmp As String
                stmp = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Time") & ":"
                stmp = stmp & vbCrLf & FORMOutput.CurrentTimeText(TimeStep, False)
                stmp = stmp & vbCrLf & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Jct")
                .Text = stmp
            End If
            'eqp headers
            For Col = 1 To ColCount
                .Col = Col
                .Row = 0
                ' Headers are rewritten only during setup: wrap1 uses the two-line text and any
                ' other setting the three-line text. Column autosizing runs on every call.
                If SetupOutput And OutputData.WrapHeaders = HeaderTwoLinesType.wrap1 Then
                    .Text = ValveSumOutputParams(ValveSumOutputCol(Col)).HeaderText(ValueTypes(Col))
                ElseIf SetupOutput Then ' elseif wrap3lines
                    .Text = ValveSumOutputParams(ValveSumOutputCol(Col)).HeaderText3Lines(ValueTypes(Col))
                End If
                .AutoSizeCol(Col)
                If Not ValveSumOutputParams(ValveSumOutputCol(Col)).TextOnlyOutput Then
                    CommonControls.SetGridColAlignment(FORMOutput.GRDLST_Summary(3), C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, Col, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                Else
                    CommonControls.SetGridColAlignment(FORMOutput.GRDLST_Summary(3), C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, Col, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                End If
                With ValveSumOutputParams(ValveSumOutputCol(Col))
                    ' ColData stores each column's unit index, or -1 for parameters with no unit
                    ' type.
                    If .UnitType >= 0 Then UnitIndex = GetUnitIndex(.UnitType, ValueTypes(Col)) Else UnitIndex = -1
                End With
                .ColData(Col) = UnitIndex
            Next Col
            'time
            If SetupOutput Then
                If MSCurrentRowDisplayed Then
                    CommonControls.SetGridColAlignment(FORMOutput.GRDLST_Summary(3), C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, 0, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter)
                Else
                    CommonControls.SetGridColAlignment(FORMOutput.GRDLST_Summary(3), C1.Win.C1FlexGrid.TextAlignEnum.CenterBottom, 0, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter)
                End If
            End If
            ' In scenario display, the label column gets AutoDetectCount extra width beyond its
            ' autosized width.
            If MSCurrentRowDisplayed Then
                .AutoSizeCol(0)
                .ColWidth(0) = .ColWidth(0) + AutoDetectCount
            Else
                .AutoSizeCol(0)
            End If
            ' Clears the current cell, scrolls to the first data cell, and shows the grid that was
            ' hidden during filling.
            .Row = -1
            .Col = -1
            .TopRow = 1
            .LeftCol = 1
            .Visible = True
            GenBeenCalled = True
        End With
        ' The transient valve tab is built only for an XTS transient run with no solver error, and
        ' only during setup. In every other analysis it is removed.
        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS And TransientSolverError = SolverErrorEnum.NO_ERRORS Then
            If SetupOutput Then
                Call DispGenVlvTransientData()
            End If
        Else
            RemoveTabFromTabStrip(FORMOutput.TAB_GeneralOutput, "Valve_Transient")
        End If
        Exit Sub

EarlyExit:
        ' The summary tab is removed only if no earlier call completed, so an earlier good display
        ' stays when a refresh fails.
        If Not GenBeenCalled Then RemoveTabFromTabStrip(FORMOutput.TAB_GeneralOutput, "Valve_Summary")
        Call ShowErrMessage(55)

    End Sub

End Module
