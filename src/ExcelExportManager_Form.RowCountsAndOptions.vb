' Works out how many rows and parameter columns each export grid row will write, shifts Excel cell
' references by row and column offsets, and drives the workbook-destination options, row
' reordering, sheet-name editing and export button of the export form. Both count functions read
' the export type from column 3 of GRD_ExportObjs. When output exists they measure the on-screen
' output or summary grids through GetGridRowsOrParametersCount; otherwise they derive counts from
' the model's pipe, junction, component, scenario-manager and time-step data. Handlers that react
' to option changes skip their work while LoadFlag is set. CheckFileAndDisplayPath sets which
' destination controls are enabled from whichever of the three workbook options is checked.
Imports Microsoft.Office.Interop

Partial Class ExcelExportManager_Form
    Inherits System.Windows.Forms.Form

#Region "UTILITY"

    ''' <summary>
    ''' Estimates how many data rows the export in the given grid row will produce. If output exists
    ''' it counts rows in a displayed grid; otherwise it builds the count from model sizes,
    ''' multiplied by the number of time steps for transient tables.
    ''' </summary>
    Private Function NumberOfRowsToAnticipate(CurrentGridRow As Integer) As Integer

        ' With output present, only the types listed below are counted from grids. Any other type
        ' reaches Exit Function and returns 0, the Integer default, without trying the model-based
        ' counts further down.
        If (ComponentData.OutputData.IsThereOutput) Then
            Dim ExportTable As Integer = GetGridCellDataInteger(GRD_ExportObjs, CurrentGridRow, 3)

            Select Case ExportTable
                Case EXPORT_TYPES.PIPE_OUTPUT 'OUTPUT: PIPING
                    Return GetGridRowsOrParametersCount("Rows", FORMOutput.GRD_PipeOutput)

                Case EXPORT_TYPES.JUNCTION_OUTPUT 'OUTPUT: JUNCTION
                    ' Only the first grid in the junction output list is measured.
                    Return GetGridRowsOrParametersCount("Rows", FORMOutput.GRDLST_JunctionOutput(0))

                Case EXPORT_TYPES.SLICING_INTO_SEGMENTS 'OUTPUT: SLICING INTO SEGMENTS
                    Return GetGridRowsOrParametersCount("Rows", FORMOutput.GRD_PipeInternal)

                Case EXPORT_TYPES.PUMP_SUMMARY
                    Return GetGridRowsOrParametersCount("Rows", ExcelExportMgr.GetSummaryGridFromTag("Compressor/Fan Summary"))

                Case EXPORT_TYPES.VALVE_SUMMARY
                    Return GetGridRowsOrParametersCount("Rows", ExcelExportMgr.GetSummaryGridFromTag("Valve Summary"))

                Case EXPORT_TYPES.HEAT_EXCHANGER_SUMMARY
                    Return GetGridRowsOrParametersCount("Rows", ExcelExportMgr.GetSummaryGridFromTag("Heat Exchanger Summary"))

                Case EXPORT_TYPES.TANK_SUMMARY
                    Return GetGridRowsOrParametersCount("Rows", ExcelExportMgr.GetSummaryGridFromTag("Tank Summary"))

            End Select
            Exit Function

        End If

        'Pipes     (one time per system or one time for EVERY pipe)
        'Junctions (one time per system or one time for EVERY junction)
        'Pumps     (one time per system or one time for EVERY pump)
        'Valves    (one time per system or one time for EVERY valve)
        'HEX       (one time per system or one time for EVERY HEX)
        'Tank      (one time per system or one time for EVERY tank)

        Dim NumberOfTimeSteps As Integer
        ' Set only by the OVERVIEW branch, which reads it only when Sum stays at -1.
        Dim NumberOfSliceDivisions As Integer

        'When there are no TimeSteps, work them out from the start, stop and step times.
        'If that still gives none, just set it to 1, since it must at least be a steady state calculation.
        If (XTSTotkenState = copyproStateEnum.copyproStateCheckedOut And
            FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS) Then

            ' NumberOfTimeSteps stays 0 unless the transient token is checked out and the analysis
            ' is transient, so every transient case below then returns 0. When set, it is one more
            ' than the stored total.
            NumberOfTimeSteps = ComponentData.TransientControl.TotalTimeSteps + 1
            ' Fallback from the time range, rounded by CommonNumbers.NearLong: start 0 s, stop 10
            ' s, step 0.5 s gives 20, plus 1 is 21.
            If (NumberOfTimeSteps = 0) Then NumberOfTimeSteps = CommonNumbers.NearLong((ComponentData.TransientControl.StopTimeSeconds - ComponentData.TransientControl.StartTimeSeconds) / ComponentData.TransientControl.TimeStepSeconds, True) + 1
            ' Guarantees at least one step when the fallback still yields zero.
            If (NumberOfTimeSteps = 0) Then NumberOfTimeSteps = 1 'If error occured on fix, set to 1.

        End If

        ' Model-based path, used only when there is no output.
        Dim ExportType As Integer = GetGridCellDataInteger(GRD_ExportObjs, CurrentGridRow, 3)
        Select Case ExportType
            Case EXPORT_TYPES.PIPING, EXPORT_TYPES.PIPING_THERMAL, EXPORT_TYPES.PIPING_STRIPCHART, EXPORT_TYPES.SLURRY_PIPING
                ' All four pipe table types give one row per pipe.
                Return MaxPipeIndex 'SYSTEM: PIPING

            Case EXPORT_TYPES.JUNCTION 'SYSTEM: JUNCTION
                Return MaxJctIndex

            Case EXPORT_TYPES.OVERVIEW  'SYSTEM: SLICING INTO SEGMENTS
                ' -1 marks that per-pipe lengths were not summed, so the segment-count formula
                ' below is used instead.
                Dim Sum As Integer = -1
                Select Case ComponentData.SolutionData.SolutionMethod
                    Case SOLUTION_METHODS.RENVEVIA_CLASSIC, SOLUTION_METHODS.RENVEVIA_ONCE_THROUGH, SOLUTION_METHODS.RENVEVIA_FULLY_IMPLICIT
                        If (CommonStrings.UnitsExist(ComponentData.SolutionData.LengthSegmentUnits)) Then
                            ' Length of one segment in feet. With a 10 ft segment, a 100 ft pipe
                            ' adds 10 rows to Sum.
                            Dim factor As Single = GetConversionFactor(UNITS_CATEGORIES.LENGTH, ComponentData.SolutionData.LengthSegmentUnits, "feet") * ComponentData.SolutionData.LengthSegments
                            Sum = 0
                            For PID As Integer = 1 To MaxPipeIndex
                                Sum += CommonNumbers.NearLong(PipeObj(PID).LengthTotalFeet / factor, True)
                            Next
                        Else
                            ' Without length units, each pipe is allotted LengthSegments + 1 rows.
                            NumberOfSliceDivisions = ComponentData.SolutionData.LengthSegments + 1
                        End If

                    Case Else
                        ' Other solution methods allow two rows per pipe.
                        NumberOfSliceDivisions = 2
                End Select

                ' For example, LengthSegments = 3 with no units and 5 pipes returns 4 * 5 = 20.
                If (Sum = -1) Then
                    Return NumberOfSliceDivisions * MaxPipeIndex
                Else
                    Return Sum
                End If

            Case EXPORT_TYPES.PUMP_SUMMARY   'SYSTEM: PUMP SUMMARY
                ' Summary row counts come from NumberOfComponentTypes at fixed indexes, one row
                ' per component counted there.
                Return ComponentData.NumberOfComponentTypes(17)

            Case EXPORT_TYPES.VALVE_SUMMARY   'SYSTEM: VALVE SUMMARY
                ' Valve summary rows add the counts at six separate NumberOfComponentTypes
                ' indexes.
                Return ComponentData.NumberOfComponentTypes(25) + ComponentData.NumberOfComponentTypes(10) + ComponentData.NumberOfComponentTypes(9) + ComponentData.NumberOfComponentTypes(21) + ComponentData.NumberOfComponentTypes(27) + ComponentData.NumberOfComponentTypes(8)

            Case EXPORT_TYPES.HEAT_EXCHANGER_SUMMARY  'SYSTEM: HEAT EXCHANGER SUMMARY
                Return ComponentData.NumberOfComponentTypes(15)

            Case EXPORT_TYPES.TANK_SUMMARY
                Return ComponentData.NumberOfComponentTypes(2)

            Case EXPORT_TYPES.GOAL_SEEK_SCENARIO_MANAGER
                ' One row per goal whose Apply flag is set; goals are indexed from 1 to NumGoals.
                Dim Sum As Integer = 0
                For gid As Integer = 1 To GSCManager.NumGoals
                    If GSCManager.GoalObj(gid).Apply Then
                        Sum += 1
                    End If
                Next
                Return Sum

            Case EXPORT_TYPES.VARIABLE_SCENARIO_MANAGER 'DOE SCENARIO MANAGER
                ' One row per scenario-manager variable whose Apply flag is set, indexed from 1 to
                ' NumVariables.
                Dim Sum As Integer = 0
                For vid As Integer = 1 To GSCManager.NumVariables
                    If GSCManager.VariableObj(vid).Apply Then
                        Sum += 1
                    End If
                Next
                Return Sum

                'Transient Tables
            Case EXPORT_TYPES.TRANSIENT_PIPING_SUMMARY, EXPORT_TYPES.SLURRY_TRANSIENT_PIPING_SUMMARY 'TRANSIENT: PIPING
                ' Transient tables repeat each object once per time step: 12 pipes and 21 steps
                ' give 252 rows.
                Return MaxPipeIndex * NumberOfTimeSteps

            Case EXPORT_TYPES.TRANSIENT_JUNCTION_SUMMARY  'TRANSIENT: JUNCTION
                Return MaxJctIndex * NumberOfTimeSteps

            Case EXPORT_TYPES.TRANSIENT_PUMP_SUMMARY   'TRANSIENT: PUMP SUMMARY
                Return ComponentData.NumberOfComponentTypes(17) * NumberOfTimeSteps

            Case EXPORT_TYPES.TRANSIENT_VALVE_SUMMARY   'TRANSIENT: VALVE SUMMARY
                Return (ComponentData.NumberOfComponentTypes(25) + ComponentData.NumberOfComponentTypes(10) + ComponentData.NumberOfComponentTypes(9) + ComponentData.NumberOfComponentTypes(21) + ComponentData.NumberOfComponentTypes(27) + ComponentData.NumberOfComponentTypes(8)) * NumberOfTimeSteps

            Case EXPORT_TYPES.TRANSIENT_HEAT_EXCHANGER_SUMMARY  'TRANSIENT: Heat Exchanger SUMMARY
                Return ComponentData.NumberOfComponentTypes(15) * NumberOfTimeSteps

            Case EXPORT_TYPES.TRANSIENT_TANK_SUMMARY
                Return ComponentData.NumberOfComponentTypes(2) * NumberOfTimeSteps

        End Select

    End Function

    ''' <summary>
    ''' Parameter-column counterpart of NumberOfRowsToAnticipate, following the same two paths.
    ''' Grids supply their column counts, and the model supplies the number of parameters used for
    ''' each table.
    ''' </summary>
    Private Function NumberOfParametersToAnticipate(CurrentGridRow As Integer) As Integer

        If (ComponentData.OutputData.IsThereOutput) Then
            Dim ExportTable As Integer = GetGridCellDataInteger(GRD_ExportObjs, CurrentGridRow, 3)

            Select Case ExportTable
                Case EXPORT_TYPES.PIPE_OUTPUT ' OUTPUT: PIPING
                    Return GetGridRowsOrParametersCount("Parameters", FORMOutput.GRD_PipeOutput)

                Case EXPORT_TYPES.JUNCTION_OUTPUT 'OUTPUT: JUNCTION
                    Return GetGridRowsOrParametersCount("Parameters", FORMOutput.GRDLST_JunctionOutput(0))

                Case EXPORT_TYPES.SLICING_INTO_SEGMENTS 'OUTPUT: SLICING INTO SEGMENTS
                    Return GetGridRowsOrParametersCount("Parameters", FORMOutput.GRD_PipeInternal)

                Case EXPORT_TYPES.PUMP_SUMMARY
                    Return GetGridRowsOrParametersCount("Parameters", ExcelExportMgr.GetSummaryGridFromTag("Pump Summary"))

                Case EXPORT_TYPES.VALVE_SUMMARY
                    Return GetGridRowsOrParametersCount("Parameters", ExcelExportMgr.GetSummaryGridFromTag("Valve Summary"))

                Case EXPORT_TYPES.HEAT_EXCHANGER_SUMMARY
                    Return GetGridRowsOrParametersCount("Parameters", ExcelExportMgr.GetSummaryGridFromTag("Heat Exchanger Summary"))

                Case EXPORT_TYPES.TANK_SUMMARY
                    Return GetGridRowsOrParametersCount("Parameters", ExcelExportMgr.GetSummaryGridFromTag("Tank Summary"))

            End Select
            ' Types not listed above return 0 while output exists.
            Exit Function
        End If

        ''Pipes     (one time per system or one time for EVERY pipe)
        ''Junctions (one time per system or one time for EVERY junction)
        ''Pumps     (one time per system or one time for EVERY pump)
        ''Valves    (one time per system or one time for EVERY valve)
        ''HEX       (one time per system or one time for EVERY HEX)
        ''Tank      (one time per system or one time for EVERY tank)
        Select Case GetGridCellDataInteger(GRD_ExportObjs, CurrentGridRow, 3)
            ' Without output, the count is the number of parameters in use for the table. Types
            ' with no case here, such as PIPING_THERMAL or PIPING_STRIPCHART, return 0.
            Case EXPORT_TYPES.PIPING 'SYSTEM: PIPING
                Return ComponentData.OutputData.NumPipeParamsUsed
            Case EXPORT_TYPES.JUNCTION 'SYSTEM: JUNCTION
                Return ComponentData.OutputData.NumJctParamsUsed
            Case EXPORT_TYPES.OVERVIEW 'SYSTEM: SLICING INTO SEGMENTS
                Return ComponentData.OutputData.NumPipeInternalParamsUsed
            Case EXPORT_TYPES.SLURRY_PIPING 'SYSTEM: PIPING
                Return ComponentData.OutputData.NumSlurryParamsUsed
            Case EXPORT_TYPES.PUMP_SUMMARY 'SYSTEM: PUMP SUMMARY
                Return ComponentData.OutputData.NumPumpSumParamsUsed
            Case EXPORT_TYPES.VALVE_SUMMARY 'SYSTEM: VALVE SUMMARY
                Return ComponentData.OutputData.NumValveSumParamsUsed
            Case EXPORT_TYPES.HEAT_EXCHANGER_SUMMARY 'SYSTEM: HEAT EXCHANGER SUMMARY
                Return ComponentData.OutputData.NumHexSumParamsUsed
            Case EXPORT_TYPES.TANK_SUMMARY 'SYSTEM: SURGE TANK SUMMARY 
                Return ComponentData.OutputData.NumTankSumParamsUsed

                'Transient Tables
            Case EXPORT_TYPES.TRANSIENT_PIPING_SUMMARY 'TRANSIENT: PIPING
                Return ComponentData.OutputData.NumPipeTransParamsUsed
            Case EXPORT_TYPES.TRANSIENT_JUNCTION_SUMMARY 'TRANSIENT: JUNCTION 
                Return ComponentData.OutputData.NumJctTransParamsUsed
            Case EXPORT_TYPES.SLURRY_TRANSIENT_PIPING_SUMMARY 'TRANSIENT: PIPING (SLURRY)
                Return ComponentData.OutputData.NumSlurryTransParamsUsed
            Case EXPORT_TYPES.TRANSIENT_PUMP_SUMMARY 'TRANSIENT: PUMP SUMMARY 
                Return ComponentData.OutputData.NumPumpTransSumParamsUsed
            Case EXPORT_TYPES.TRANSIENT_VALVE_SUMMARY 'TRANSIENT: VALVE SUMMARY 
                Return ComponentData.OutputData.NumValveTransSumParamsUsed
            Case EXPORT_TYPES.TRANSIENT_HEAT_EXCHANGER_SUMMARY 'TRANSIENT: HEAT EXCHANGER SUMMARY
                Return ComponentData.OutputData.NumHexTransSumParamsUsed
            Case EXPORT_TYPES.TRANSIENT_TANK_SUMMARY 'TRANSIENT: SURGE TANK SUMMARY
                Return ComponentData.OutputData.NumTankTransSumParamsUsed
        End Select

    End Function
    ''' <summary>
    ''' Counts data rows or parameter columns in a grid, leaving out row 0 or column 0. A missing or
    ''' empty grid still gives 1. Any mode string other than "Rows" or "Parameters" returns 0.
    ''' </summary>
    Private Function GetGridRowsOrParametersCount(RowsOrParameters As String, Grid As RENVEVIAGrid) As Integer

        Select Case RowsOrParameters
            Case "Rows"
                If ((Grid IsNot Nothing) AndAlso (Grid.Rows > 0)) Then
                    If ComponentData.ScenarioMgr.NumberOfSelectedScenarios > 1 Then
                        'Remove headers, get rows per scenario, size of grid for one scenario
                        Return (Grid.Rows - 1) / ComponentData.ScenarioMgr.NumberOfSelectedScenarios
                    Else
                        'Remove headers
                        Return Grid.Rows - 1
                    End If
                Else
                    ' Reserves one row even when there is no grid or no rows.
                    Return 1 'account for header rows/units/etc
                End If

            Case "Parameters"
                If (Grid IsNot Nothing) AndAlso (Grid.Cols > 0) Then
                    ' A grid with 6 columns reports 5 parameters.
                    Return Grid.Cols - 1  'minus 1 to skip 0 index column
                Else
                    Return 1 'account for just one parameter
                End If

        End Select

    End Function

    ''' <summary>
    ''' Offsets an A1-style reference by whole rows and columns. For example, "AG23" with 2 rows and
    ''' 3 columns added becomes "AJ25". Columns advance one at a time with carry, up to the
    ''' three-letter limit "XFD".
    ''' </summary>
    Private Function GetNextColumnLetter(StartingExcelNotation As String, HowManyRowsToAdd As Integer, HowManyColumnsToAdd As Integer) As String
        'StartingExcelNotation value has something like B7 or AG23, some letter, some number
        'We only need the letter part.  Value with no letters will never be passed by GetHeaderOrUnitsCoord

        Dim CurrentRowCounter As Integer
        CurrentRowCounter = 0

        For Each c As Char In StartingExcelNotation
            ' CurrentRowCounter ends as the count of leading non-digit characters: 2 for "AG23",
            ' which is where the row number starts.
            If Int32.TryParse(c, 0) Then 'found row number: stop counting column letters.
                Exit For
            Else 'keep going; this is still part of column ID
                CurrentRowCounter = CurrentRowCounter + 1
            End If
        Next

        Dim StartingRowFromExcelNotation As Integer
        ' Everything after the letters is parsed as the starting row.
        StartingRowFromExcelNotation = CommonNumbers.CInteger(StartingExcelNotation.Substring(CurrentRowCounter), False)

        Dim CurrentColumnLetter As String
        CurrentColumnLetter = StartingExcelNotation.Substring(0, CurrentRowCounter) 'this is like "B" or "AG"

        'Define next row value
        Dim NextRow As Integer
        NextRow = StartingRowFromExcelNotation + HowManyRowsToAdd

        'Define next column letter;

        Dim ReturnExcelNotation As String
        ReturnExcelNotation = CurrentColumnLetter

        'Coding representation:
        'Excel uses ascii numbers to identify their column LETTERS.

        'Loop Through Pattern  0 example: A to AA, A, A to G = AG
        'Loop Through Pattern -1 example: BB or BA to BZ, B, B to G = BG
        'Loop Through Pattern -2 example: CAA or CAB or CAC to CAZ, C, A to G = CAG 

        'These 3 lines will then swap AA for AB
        'If final loop points at Z, change it to A.
        'Move next higher letter up 1.  
        'So BA becomes BB.  BZ becomes CA.  ZZ becomes AAA
        'CZZ becomes DAA 
        For columncount As Integer = 1 To HowManyColumnsToAdd
            ' Each loop pass advances exactly one column. The branch is chosen by how many letters
            ' the reference has at that moment, so a carry that lengthens it takes effect on the
            ' next pass.
            Select Case True
                Case ReturnExcelNotation.Length = 1
                    If ReturnExcelNotation = "Z" Then
                        ' Single-letter overflow: "Z" becomes "AA".
                        ReturnExcelNotation = "AA"
                    Else
                        ReturnExcelNotation = GetNextLetter(ReturnExcelNotation)
                    End If
                Case ReturnExcelNotation.Length = 2
                    If ReturnExcelNotation = "ZZ" Then
                        ' Two-letter overflow: "ZZ" becomes "AAA".
                        ReturnExcelNotation = "AAA"
                    Else
                        Dim FirstLetter As Char = ReturnExcelNotation.Chars(0)
                        Dim SecondLetter As Char = ReturnExcelNotation.Chars(1)
                        If SecondLetter = "Z" Then
                            ' Carry into the first letter: "AZ" becomes "BA".
                            ReturnExcelNotation = GetNextLetter(FirstLetter) + "A"
                        Else
                            ReturnExcelNotation = FirstLetter + GetNextLetter(SecondLetter)
                        End If
                    End If
                Case ReturnExcelNotation.Length = 3
                    If ReturnExcelNotation = "XFD" Then
                        ' "XFD" is the last column Excel allows. The reference stays there for
                        ' this pass and every remaining one, and the message appears on each such
                        ' pass.
                        ShowMessage("Excel does not allow columns past ""XFD"".", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                        ReturnExcelNotation = "XFD"
                    Else
                        Dim FirstLetter As Char = ReturnExcelNotation.Chars(0) 'NOTE: based on syntax above, we are pulling from your return value, not the current value.
                        Dim SecondLetter As Char = ReturnExcelNotation.Chars(1)
                        Dim ThirdLetter As Char = ReturnExcelNotation.Chars(2)
                        If SecondLetter = "Z" And ThirdLetter = "Z" Then
                            ' Double carry: "AZZ" becomes "BAA".
                            ReturnExcelNotation = GetNextLetter(FirstLetter) + "AA"
                        ElseIf ThirdLetter = "Z" Then
                            ' Single carry into the middle letter: "ABZ" becomes "ACA".
                            ReturnExcelNotation = FirstLetter + GetNextLetter(SecondLetter) + "A"
                        Else
                            ReturnExcelNotation = FirstLetter + SecondLetter + GetNextLetter(ThirdLetter)
                        End If
                    End If
            End Select
        Next

        'Assemble Starting Excel Notation
        Return ReturnExcelNotation + NextRow.ToString()

    End Function

    ''' <summary>
    ''' Returns the character whose code is one higher, so 'G' gives 'H'. 'Z' wraps to 'A', and the
    ''' caller applies the carry to the letter on its left.
    ''' </summary>
    Private Function GetNextLetter(CurrentColumnLetter As Char) As Char
        'Take current column letter and give the next.  
        'NOTE: Excel doesn't support lower case strings!

        Dim ColumnChrAsInt As Int32 = Convert.ToInt32(CurrentColumnLetter)

        If CurrentColumnLetter = "Z" Then
            Return "A"c
        Else
            Return Convert.ToChar(ColumnChrAsInt + 1)
        End If
    End Function

#End Region

#Region "BUTTONS AND OPTIONS"
#Region "OPTIONS"
    ''' <summary>
    ''' CheckedChanged fires on both the option losing its check and the option gaining it.
    ''' Refreshing only on the checked one avoids running the update twice.
    ''' </summary>
    Private Sub OPT_NewWorkbook_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_NewWorkbook.CheckedChanged
        If OPT_NewWorkbook.Checked Then
            CheckFileAndDisplayPath()
        End If
    End Sub

    Private Sub OPT_ExistingWorkbook_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_PreviouslySaved.CheckedChanged
        If OPT_PreviouslySaved.Checked Then
            CheckFileAndDisplayPath()
        End If
    End Sub

    Private Sub OPT_ExistingInstance_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_CurrentlyOpen.CheckedChanged
        If (OPT_CurrentlyOpen.Checked) Then
            ' The open-workbook list is rebuilt first. If no workbooks are found, this option is
            ' unchecked and New Workbook is checked before the display refresh.
            CheckAndUpdateCurrentlyOpenWorkbooks()
            CheckFileAndDisplayPath()
        End If
    End Sub

    Private Sub CMB_ExistingInstance_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_ExistingInstance.SelectedIndexChanged
    End Sub

    Private Sub CMB_ExistingInstance_DropDown(sender As Object, e As EventArgs) Handles CMB_ExistingInstance.DropDown
    End Sub
#End Region

    ''' <summary>
    ''' Enables or disables the path button, open-instance combo and clear-sheet checkbox, and sets
    ''' the path label to match the chosen destination. It does nothing while the form is loading.
    ''' </summary>
    Private Sub CheckFileAndDisplayPath()
        If LoadFlag Then Exit Sub

        Select Case True
            Case OPT_NewWorkbook.Checked
                BTN_WorkBookPath.Enabled = False
                CMB_ExistingInstance.Enabled = False
                LBL_WorkbookPath.Text = ""
                ' A new workbook has no existing sheet data, so clearing is switched off and
                ' locked.
                CHK_ClearSheetData.Checked = False
                CHK_ClearSheetData.Enabled = False

            Case OPT_PreviouslySaved.Checked
                BTN_WorkBookPath.Enabled = True
                CMB_ExistingInstance.Enabled = False
                ' An empty saved path leaves CHK_ClearSheetData in whatever state it already had.
                If ExcelExportMgr.WorkBookPathName = "" Then
                    LBL_WorkbookPath.Text = "No Workbook Selected"
                Else
                    If CMB_ExistingInstance.Items.Count = 0 Then
                        LBL_WorkbookPath.Text = CommonFiles.TrimFileName(System.IO.Path.GetFileName(LocalWorkbookPathName), 58)
                    Else
                        ' If any open-workbook item's Name equals the saved path, the label reads
                        ' "No Workbook Selected" and the loop stops. Otherwise the label shows
                        ' LocalWorkbookPathName's file name, trimmed by TrimFileName with 58 as
                        ' its limit.
                        For Each item As AFTListItem In CMB_ExistingInstance.Items
                            If (item.Name = ExcelExportMgr.WorkBookPathName) Then
                                LBL_WorkbookPath.Text = "No Workbook Selected"
                                Exit For
                            Else
                                LBL_WorkbookPath.Text = CommonFiles.TrimFileName(System.IO.Path.GetFileName(LocalWorkbookPathName), 58)
                            End If
                        Next
                    End If
                    CHK_ClearSheetData.Enabled = True

                End If

            Case OPT_CurrentlyOpen.Checked
                BTN_WorkBookPath.Enabled = False
                CMB_ExistingInstance.Enabled = True
                LBL_WorkbookPath.Text = ""
                CHK_ClearSheetData.Enabled = True


        End Select
    End Sub

    ''' <summary>
    ''' Fills CMB_ExistingInstance with the names of workbooks in the running Excel instance.
    ''' Marshal.GetActiveObject throws when no Excel instance is registered, and an empty workbook
    ''' list is made to throw too. Both cases land in the Catch, which disables the open-workbook
    ''' option.
    ''' </summary>
    Private Sub CheckAndUpdateCurrentlyOpenWorkbooks()
        Try
            Dim AppExcel As Excel.Application = CType(Runtime.InteropServices.Marshal.GetActiveObject("Excel.Application"), Excel.Application)
            ' Items are added between BindStart and BindEnd, each with its zero-based position as
            ' its index.
            CMB_ExistingInstance.BindStart()
            Dim ItemIndex As Integer = 0
            For Each WB As Excel.Workbook In AppExcel.Workbooks
                CMB_ExistingInstance.RENVEVIAListAdd(WB.Name, ItemIndex)
                ItemIndex += 1
            Next
            CMB_ExistingInstance.BindEnd()
            If ItemIndex = 0 Then
                Throw New Exception()
            Else
                OPT_CurrentlyOpen.Enabled = True
            End If
        Catch ex As Exception
            OPT_CurrentlyOpen.Enabled = False
            CMB_ExistingInstance.Enabled = False
            If OPT_CurrentlyOpen.Checked Then
                ' Keeps a usable destination selected when the currently-open option becomes
                ' unavailable.
                OPT_NewWorkbook.Checked = True
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Passing False shows every row of GRD_ExportObjs; the Selected option passes True to hide
    ''' unchecked rows. Both use column 1.
    ''' </summary>
    Private Sub OPT_DisplayVariables_All_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_DisplayVariables_All.CheckedChanged
        If (Not LoadFlag) Then
            HideGridUncheckedRows(GRD_ExportObjs, 1, False)
        End If
    End Sub

    Private Sub OPT_DisplayVariables_Selected_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_DisplayVariables_Selected.CheckedChanged
        If (Not LoadFlag) Then
            HideGridUncheckedRows(GRD_ExportObjs, 1, True)
        End If
    End Sub

    ''' <summary>
    ''' Row 0 is the header, so .Row = 0 means nothing is selected. Row 1 cannot move up.
    ''' </summary>
    Private Sub BTN_MoveVariable_Up_Click(sender As Object, e As EventArgs) Handles BTN_MoveVariable_Up.Click
        With GRD_ExportObjs
            Dim R As Long = .Row
            If .Row > 0 Then
                If .Row > 1 Then
                    ' RowPosition moves the row itself. Column 0 is then renumbered for both
                    ' swapped rows so the numbers follow their new positions.
                    .RowPosition(R) = R - 1
                    .TextMatrix(R, 0) = CStr(R)
                    .TextMatrix(R - 1, 0) = CStr(R - 1)
                    .Row = R - 1
                    .RowSel = R - 1
                    .Col = 1
                    ' Reselects the moved row across columns 1 to 13 so the next click moves the
                    ' same row again.
                    .ColSel = 13
                    .Focus()
                End If

            Else
                ShowMessage("No row is selected for moving.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
            End If
        End With

        ' Shared refresh: Up is disabled on the first data row and Down on the last, both
        ' recomputed after every move.
        With GRD_ExportObjs
            If .Row = 1 Then
                BTN_MoveVariable_Up.Enabled = False
            Else
                BTN_MoveVariable_Up.Enabled = True
            End If

            If .Row = .Rows - 1 Then
                BTN_MoveVariable_Down.Enabled = False
            Else
                BTN_MoveVariable_Down.Enabled = True
            End If
        End With

    End Sub

    Private Sub BTN_MoveVariable_Down_Click(sender As Object, e As EventArgs) Handles BTN_MoveVariable_Down.Click
        With GRD_ExportObjs
            Dim R As Long = .Row
            If .Row > 0 Then
                ' The last data row is Rows - 1, so it cannot move down.
                If .Row < .Rows - 1 Then
                    ' Same swap-and-renumber as moving up, in the opposite direction.
                    .RowPosition(R) = R + 1
                    .TextMatrix(R, 0) = CStr(R)
                    .TextMatrix(R + 1, 0) = CStr(R + 1)
                    .Row = R + 1
                    .RowSel = R + 1
                    .Col = 1
                    .ColSel = 13
                    .Focus()
                End If

            Else
                ShowMessage("No row is selected for moving.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
            End If
        End With

        With GRD_ExportObjs
            If .Row = 1 Then
                BTN_MoveVariable_Up.Enabled = False
            Else
                BTN_MoveVariable_Up.Enabled = True
            End If

            If .Row = .Rows - 1 Then
                BTN_MoveVariable_Down.Enabled = False
            Else
                BTN_MoveVariable_Down.Enabled = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' A right-click on column 7 in a valid row opens the reset menu.
    ''' </summary>
    Private Sub GRD_ExportObjs_MouseDown(sender As Object, e As MouseEventArgs) Handles GRD_ExportObjs.MouseDown
        If e.Button = MouseButtons.Right Then
            If GRD_ExportObjs.MouseRow < GRD_ExportObjs.Rows And GRD_ExportObjs.MouseRow > -1 AndAlso GRD_ExportObjs.MouseCol = 7 Then
                If GRD_ExportObjs.MouseRow > 0 Then
                    ' The menu names the clicked cell's sheet. A click on the header row offers
                    ' "Sheet1" instead.
                    TSM_Reset.Text = "Reset all Excel Sheets to " & """" & GRD_ExportObjs.TextMatrix(GRD_ExportObjs.MouseRow, GRD_ExportObjs.MouseCol) & """"
                Else
                    TSM_Reset.Text = "Reset all Excel Sheets to " & """" & "Sheet1" & """"
                End If
                MNU_Reset.Show(GRD_ExportObjs, e.Location)
            End If
        End If
        ' Every mouse-down clears selections and then refreshes the move buttons for the current
        ' row.
        ClearSelections()

        With GRD_ExportObjs
            If .Row = 1 Then
                BTN_MoveVariable_Up.Enabled = False
            Else
                BTN_MoveVariable_Up.Enabled = True
            End If

            If .Row = .Rows - 1 Then
                BTN_MoveVariable_Down.Enabled = False
            Else
                BTN_MoveVariable_Down.Enabled = True
            End If
        End With
    End Sub

    Private Sub CMB_Sheet_KeyDown(sender As Object, e As KeyEventArgs) Handles CMB_Sheet.KeyDown
        'Catch the enter press so the combo can stay open.
        If (e.KeyCode = Keys.Enter) Then
            ' Enter writes the typed sheet name into column 7 of the current row without closing
            ' the combo.
            GRD_ExportObjs.TextMatrix(GRD_ExportObjs.Row, 7) = CMB_Sheet.Text
        End If

    End Sub

    Private Sub CMB_Sheet_Leave(sender As Object, e As EventArgs) Handles CMB_Sheet.Leave
        ' Leaving the combo, or picking an item, also copies its text into column 7, so the grid
        ' holds the last name entered.
        GRD_ExportObjs.TextMatrix(GRD_ExportObjs.Row, 7) = CMB_Sheet.Text
    End Sub

    Private Sub CMB_Sheet_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_Sheet.SelectedIndexChanged
        GRD_ExportObjs.TextMatrix(GRD_ExportObjs.Row, 7) = CMB_Sheet.Text
    End Sub

    Private Sub CMB_ComponentEditor_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_ComponentEditor.SelectedIndexChanged
        ' Column 1 and columns 8 to 13 are sized without padding; columns 2 to 7 get
        ' GRIDCELLPADDING.
        GRD_ExportObjs.AutoSizeCols(1, 1, 0)
        GRD_ExportObjs.AutoSizeCols(2, 7, GRIDCELLPADDING)
        GRD_ExportObjs.AutoSizeCols(8, 13, 0)
    End Sub


    Private Sub BTN_Export_Click(sender As Object, e As EventArgs) Handles BTN_ExportNow.Click
        Dim OKToContinue As Boolean = True
        ' Clears earlier errors and completed tasks so the list shown reflects only this attempt.
        ExcelExportMgr.ClearAllErrorsAndCompletedTasks()

        ' Each failure path adds scenario headers and its error text, writes "DONE" to both lists,
        ' and shows the combined list. It then blocks the export.
        If (Not DataOkOnClose(True)) Then
            ExcelExportMgr.AddScenarioHeaders()
            ExcelExportMgr.AddError("DONE")
            ExcelExportMgr.AddCompletedTask("DONE")
            ExcelExportMgr.DisplayCombinedList(Me, False)
            OKToContinue = False

        ElseIf (Not ComponentData.ScenarioMgr.ActiveScenario.DoesOutFileExist()) Then
            ExcelExportMgr.AddScenarioHeaders()
            ExcelExportMgr.AddError("There is no .out file for the current scenario. You need to run the model before you can export output to Excel.")
            ExcelExportMgr.AddError("DONE")
            ExcelExportMgr.AddCompletedTask("DONE")
            ExcelExportMgr.DisplayCombinedList(Me, False)
            OKToContinue = False

        ElseIf Not ComponentData.OutputData.IsThereOutput Then
            ExcelExportMgr.AddScenarioHeaders()
            ExcelExportMgr.AddError("There is no output for the current scenario. You need to run the model before you can export output to Excel.")
            ExcelExportMgr.AddError("DONE")
            ExcelExportMgr.AddCompletedTask("DONE")
            ExcelExportMgr.DisplayCombinedList(Me, False)
            OKToContinue = False

        End If

        If OKToContinue Then
            ' The button is off while the export runs. The export items are saved before
            ' ExecuteExcelExport is called.
            BTN_ExportNow.Enabled = False
            SaveExportItems()
            ExcelExportMgr.ExecuteExcelExport(Me, False, True)
            BTN_ExportNow.Enabled = True
        End If
        ' Runs whether or not the export ran, so the open-workbook list matches Excel's state
        ' afterwards.
        CheckAndUpdateCurrentlyOpenWorkbooks()

    End Sub

    Private Sub CMB_ComponentEditor_KeyDown(sender As Object, e As KeyEventArgs) Handles CMB_ComponentEditor.KeyDown
        ' Marking every key as handled keeps typing from altering the combo.
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Refreshes the path display unless the form is loading.
    ''' </summary>
    Private Sub CHK_SaveAfterExport_CheckedChanged(sender As Object, e As EventArgs)
        If LoadFlag Then Exit Sub
        CheckFileAndDisplayPath()
    End Sub

    Private Sub BTN_Options_Click(sender As Object, e As EventArgs) Handles BTN_Advanced.Click
        ' Shown modally, centred over this form.
        Dim OptionsForm As New ExcelExportManagerOptions_Form
        OptionsForm.StartPosition = FormStartPosition.CenterParent
        OptionsForm.ShowDialog(Me)
    End Sub

#End Region

    ''' <summary>
    ''' A click on the form's background clears grid selections and hides the pop-up panel if it is
    ''' showing.
    ''' </summary>
    Private Sub ExcelForm_MouseDown(sender As Object, e As MouseEventArgs) Handles MyBase.MouseDown
        ClearSelections()
        If PopUpPanel_UC1.Visible Then
            PopUpPanel_UC1.Visible = False
        End If

    End Sub

End Class
