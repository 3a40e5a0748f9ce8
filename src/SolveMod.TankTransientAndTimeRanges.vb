Option Strict Off
Option Explicit On

Partial Module SolveMod

	''' <summary>
	''' Lays out the tank transient tab as one block of TotalRows grid rows per displayed tank, one
	''' row per sampled time step. The first row of each block is an outline node, and the rest
	''' collapse under it.
	''' </summary>
	Private Sub DispGenTankTransientData()

		Dim ValuesOverTime As New List(Of Text.StringBuilder)
		Dim E As Integer

		Dim TotalRows As Integer
		Dim MaxVal As Double
		Dim MinVal As Double
		Dim jj As Integer, Jct As Integer
		Dim ScenarioIndex As Integer
		Dim SIndex As Integer
		Dim Row As Integer
		Dim Col As Integer

		Dim SP As Integer
		Dim CountSysParams As Integer
		Dim SysParamIndex() As Integer
		Dim SysParamUnits() As String

		Dim RowJctIndex() As Integer
		Dim JctIndex() As Integer
		Dim ColLabels() As String
		Dim TankSumRow() As Integer
		Dim OutRow As Integer

		Dim Prefix As String
		Dim CountTanks As Integer

		CountSysParams = 0
        ' The arrays below are sized by this count, so the number of junctions with JctType 2 must
        ' not exceed it.
        CountTanks = NumberOfComponentTypes(2)
		If CountTanks = 0 Then Exit Sub
		If IsCurrentScenarioOutputDisplayed = False Then Exit Sub

		' Both arrays are 1-based; element 0 is never written.
		ReDim SysParamIndex(OutputData.NumTankTransSumParamsUsed)
		ReDim SysParamUnits(OutputData.NumTankTransSumParamsUsed)

		'Set up dynamic grid
        Dim i As Integer
        For i = 1 To OutputData.NumTankTransSumParamsUsed
            CountSysParams = CountSysParams + 1
            SysParamIndex(CountSysParams) = OutputData.DisplayOrderTankTrans(i).ParamID
            SysParamUnits(CountSysParams) = OutputData.DisplayOrderTankTrans(i).OutputDisplayUnits
            ' Records which grid column shows this parameter. It is the same number as its
            ' position in the display order, because every used parameter gets a column.
            OutputData.DisplayOrderTankTrans(i).GridColumn = CountSysParams
        Next

		'Only include tanks with Show in Output option set.  This is consistent with the steady state op.
		Dim RowCount2 As Integer = 0
		' 1-based, sized to the tank count; RowCount2 tracks how many entries are filled.
		ReDim JctIndex(CountTanks)
		ReDim RowJctIndex(CountTanks)
		ReDim ColLabels(CountTanks)
		ReDim TankSumRow(CountTanks)
        With JctObj
            For i = 1 To MaxJctIndex
                Jct = JctIndexFromRow(i)
                With JctObj(Jct)
                    If .ShowInOutput And .JctType = 2 Then
                        RowCount2 = RowCount2 + 1
                        JctIndex(RowCount2) = Jct
                        RowJctIndex(RowCount2) = .Number
                        ColLabels(RowCount2) = Format(RowJctIndex(RowCount2), "###0")
                        ' The summary row for this tank in the current scenario, used later for
                        ' the closed-symbol status.
                        TankSumRow(RowCount2) = MSTankSumOutput.GetRowFromTag(.Number, ScenarioMgr.CurrentNumber)
                    End If
                End With
            Next
        End With

        'If there are no tanks marked for display, then exit sub
        If RowCount2 = 0 Then Exit Sub

        'If there are junctions to display in the output report set up
        'and populate grid control
        With FORMOutput.GRDLST_Summary(8)
            .Visible = False
            .Clear()
			.Tag = FORMOutput.GridTagSummary(8)
			.Dock = DockStyle.Fill
			.InitRENVEVIAGrid(FORMOutput.Name, True)

			' Integer division gives the number of sampled steps, including step 0. For example,
			' 100 steps at frequency 10 give 11 rows (0, 10, ..., 100).
			TotalRows = TransientControl.TotalTimeSteps \ TransientControl.Frequency + 1
            Dim NTanksActual As Integer = RowCount2 * TotalRows
            ' Creates NTanksActual + 1 builders. Index 0 is never written, so builder n matches
            ' grid row n once the header row is in place.
            For E = 0 To NTanksActual
                ValuesOverTime.Add(New Text.StringBuilder)
            Next
			' Column 0 holds the tank and time label; then one column per parameter.
			.Cols = CountSysParams + 1
            .Enabled = True
        End With

        For jj = 1 To RowCount2
            ' Start row of each tank block. With TotalRows = 11, tank 1 starts at row 1 and tank 2
            ' at row 12.
            JctObj(System.Math.Abs(JctIndex(jj))).OutputSumTransGridStartRow = (jj - 1) * TotalRows + 1
        Next

		Row = 0
		' ScenarioIndex holds the actual time step here, stepping by Frequency.
		For ScenarioIndex = 0 To TransientControl.TotalTimeSteps Step TransientControl.Frequency
			Row = Row + 1
			'Set solution status
            For jj = 1 To RowCount2
                ' Status must be set before the numeric branch, which reads SolutionStatus to
                ' choose the "No Solution" text.
                JctObj(System.Math.Abs(JctIndex(jj))).SolutionStatus = GetSpecCondAndStatus(objtypesEnum.objtypeTankSummary, TankSumRow(jj), 60, ScenarioIndex)
            Next
            For i = 1 To CountSysParams
                If TankTransSumOutputParams(SysParamIndex(i)).TextOnlyOutput Then
                    'Tank-specific string variable
                    Dim TextValues() As String = New String(RowCount2) {}
                    GetTankSumTextOnlyVars(RowCount2, JctIndex, TextValues, SysParamIndex(i), 0)
                    For jj = 1 To RowCount2
                        ' Block start plus the sample number. For jj = 2, TotalRows = 11, step 30
                        ' and frequency 10, this gives 11 + 1 + 3 = 15.
                        E = (jj - 1) * TotalRows + 1 + (ScenarioIndex \ TransientControl.Frequency)
                        ValuesOverTime(E).Append(TextValues(jj)).Append(vbTab)
                    Next

                Else
                    'Tank-specific numerical variable

                    'Get tank summary values (need to call once per frame)
                    Dim Vals() As Double = New Double(RowCount2) {}
                    GetTankSumOutputVars(RowCount2, JctIndex, Vals, SysParamIndex(i), SysParamUnits(i), 0, True, ScenarioIndex, False)
                    'Find max and min values for display formatting
                    Find_MaxMin_AbsoluteValues_In_Array(Vals, RowCount2, MinVal, MaxVal)
                    For jj = 1 To RowCount2
                        Jct = JctIndex(jj)
                        E = (jj - 1) * TotalRows + 1 + (ScenarioIndex \ TransientControl.Frequency)
                        ' Values at or below this flag are special markers, shown as text instead
                        ' of a number.
                        If Vals(jj) > GetSpecialOutputFlags(0, True) Then
                            ValuesOverTime(E).Append(FormattedNumber(Vals(jj), MinVal, MaxVal, OutputData.Digits)).Append(vbTab)
                        Else
                            'Test for special solution condition
                            If JctObj(Jct).SolutionStatus <> 0 Then
                                ValuesOverTime(E).Append(LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_STATUS, "No Solution", "", "", "", "", "", "")).Append(vbTab)
                            Else
                                ValuesOverTime(E).Append(GetSpecialOutputText(Vals(jj))).Append(vbTab)
                            End If
                        End If
                    Next

                End If

            Next

        Next

        'Clear out any errors that might have been set up and enabled grid control
        Err.Clear()

        'Set up new tab in output form
        Dim TabToAdd As New RENVEVIATabPage With {
            .Name = "Tank_Transient",
            .Text = LanguageObj.GetLangString(LangGroupEnum.langgroupTANK_INFO, "Tank Transient", "", "", "", "", "", ""),
            .Tag = FORMOutput.GridTagSummary(8)
        }
        ' The grid is placed on the new tab page before it is filled.
        TabToAdd.Controls.Add(FORMOutput.GRDLST_Summary(8))

        'Add new tab to output form
        FORMOutput.TAB_GeneralOutput.TabPages.Add(TabToAdd)

        With FORMOutput.GRDLST_Summary(8)
            ' Keeps only the header row. AddItem appends in order, so grid row n equals OutRow and
            ' ValuesOverTime index n, which the next two lines rely on.
            .Rows = 1
            .Cols = CountSysParams + 1
            .OutlineCol = 0
            .OutlineBar = C1.Win.C1FlexGrid.Classic.OutlineBarSettings.Simple

            For jj = 1 To RowCount2
                ' Row is reused here as the actual time step (0, Frequency, 2·Frequency, ...), not
                ' as a row counter.
                Row = 0
                For OutRow = (jj - 1) * TotalRows + 1 To jj * TotalRows       'E index
                    'Set solution status
                    SP = GetSpecCondAndStatus(objtypesEnum.objtypeTankSummary, TankSumRow(jj), 61, Row)
                    ' Status 1 or 2 puts the closed-junction symbol in front of the tank label.
                    If SP = 1 Or SP = 2 Then
                        Prefix = WorkspacePref.ClosedJctSymbol.ToString.Trim
                    Else
                        Prefix = ""
                    End If
                    Prefix = "    " & Prefix

                    ' Tab-separated values fill columns 1..CountSysParams in display order.
                    .AddItem(Prefix & ColLabels(jj) & " " & CommonStrings.AddParen(FORMOutput.CurrentTimeText(Row, False), False) & vbTab & ValuesOverTime(OutRow).ToString)
                    .InitCellDataStructForRow(OutRow)
                    .RowData(.Rows - 1) = JctIndex(jj)

                    If Row = 0 Then
                        ' Only the first time step of each tank is the outline node, so the tank's
                        ' other rows fold under it.
                        .IsSubtotal(.Rows - 1) = True
                    Else
                        .IsSubtotal(.Rows - 1) = False
                    End If

                    Row = Row + TransientControl.Frequency

                Next
            Next

            .DrawTopBorder(1, 0, 1, CountSysParams, 1)

            ' Draws a top border at the start of every tank block after the first. With 3 tanks of
            ' 11 rows, borders go above rows 12 and 23; row 1 is handled above.
            For OutRow = TotalRows To (RowCount2 - 1) * TotalRows Step TotalRows
                .DrawTopBorder(OutRow + 1, 0, OutRow + 1, CountSysParams, 1)
            Next

            If .Rows = 1 Then
                RemoveTabFromTabStrip(FORMOutput.TAB_GeneralOutput, "Tank_Transient")
            Else
                .Row = 0
                .Col = 0
                ' Column 0 header is three lines: type, junction, time.
                Prefix = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_TYPE, "Tank", "", "", "", "", "", "")
                Prefix = Prefix & vbCrLf & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Jct", "", "", "", "", "", "")
                Prefix = Prefix & vbCrLf & CommonStrings.AddParen(LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Time", "", "", "", "", "", ""), False)
                .Text = Prefix

                With FORMOutput.GRDLST_Summary
                    CommonControls.SetGridColAlignment(.Item(8), C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, 0, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter)
                End With
                .AutoSizeCol(0)
                ' Adds AutoDetectCount (20) to the autosized width of column 0.
                .ColWidth(0) = .ColWidth(0) + AutoDetectCount

                For Col = 1 To CountSysParams
                    .Col = Col
                    .Row = 0
                    ' WrapHeaders selects the three-line header form.
                    If OutputData.WrapHeaders = False Then
                        .Text = TankTransSumOutputParams(SysParamIndex(Col)).HeaderText(SysParamUnits(Col))
                    Else
                        .Text = TankTransSumOutputParams(SysParamIndex(Col)).HeaderText3Lines(SysParamUnits(Col))
                    End If
                    .AutoSizeCol(Col)
                    ' Numeric columns are right-aligned and text-only columns left-aligned.
                    If TankTransSumOutputParams(SysParamIndex(Col)).TextOnlyOutput = False Then
                        CommonControls.SetGridColAlignment(FORMOutput.GRDLST_Summary(8), C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, Col, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    Else
                        CommonControls.SetGridColAlignment(FORMOutput.GRDLST_Summary(8), C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, Col, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    End If
                    With TankTransSumOutputParams(SysParamIndex(Col))
                        If .UnitType >= 0 Then
                            SIndex = GetUnitIndex(.UnitType, SysParamUnits(Col))
                        Else
                            SIndex = -1
                        End If
                    End With
                    ' ColData stores the unit index for the column, or -1 when the parameter has
                    ' no unit type.
                    .ColData(Col) = SIndex
                Next

                ' Collapses the grid so each tank first shows as a single row.
                CollapseEntireGrid(FORMOutput.GRDLST_Summary(8))

                ' Leaves no current cell and scrolls back to the first data row and column.
                .Row = -1
                .Col = -1
                .TopRow = 1
                .LeftCol = 1
                .Visible = True
            End If

        End With

	End Sub


	
	''' <summary>
	''' Refreshes the transient progress window during the solve.
	''' </summary>
	Friend Sub UpdateFormIterateTimeStep(ByVal PRGValue As Integer, ByVal CurrentTimeStep As Integer)

        With FORMSolutionProgress
            ' Elapsed time and step number refresh on every call, even when the percentage has not
            ' changed.
            .TXT_Time.Text = TimeElapsedDisplay(GetElapsedRunTimeSeconds(SolverTimeElapsed))
            .LBL_TransientTimeStep.Text = "(Time Step: " & CurrentTimeStep.ToString & ")"
            ' The bar is only touched when the percentage changes.
            If PRGValue <> .PRG_Transient.Value Then
                If PRGValue > .PRG_Transient.Maximum Then PRGValue = .PRG_Transient.Maximum
                If PRGValue < .PRG_Transient.Minimum Then PRGValue = .PRG_Transient.Minimum
                ' The label shows PRGValue as a percentage, and this branch resets Maximum to 100,
                ' so the bar is taken to run to 100.
                If PRGValue = .PRG_Transient.Maximum Then
                    ' A Windows progress bar animates an increase but draws a decrease at once.
                    ' Going one above and back shows the new value without lag. Value cannot
                    ' exceed Maximum, so at the top Maximum is raised to 101 first.
                    .PRG_Transient.Maximum = 101
                    .PRG_Transient.Value = 101
                    .PRG_Transient.Maximum = 100
                    .PRG_Transient.Value = 100
                Else
                    .PRG_Transient.Value = PRGValue + 1
                    .PRG_Transient.Value = PRGValue
                End If
                .PRG_Transient.Update()
                .LBL_PercentComplete.Text = PRGValue.ToString & "%"
            End If
            ' Pending UI messages, including user input, are processed here, so event handlers can
            ' run in the middle of the solve.
            System.Windows.Forms.Application.DoEvents()
        End With

	End Sub


	''' <summary>
	''' Get all the pipe outputs over a time range.  The True in GetTrueInput and ConvertUnits is left hardcoded. GetTrueInput is always true while reporting outputs, so 3dm files have the latest inputs
	''' </summary>
	''' <param name="TempArray2D">(Output) Results to be placed in this variable over the course of time as a 2D array. See comments in function body, or use Google as to why I did it this way</param>
	''' <param name="OutType">Specifcly requesting one output over time.  This ensures you just get the one variable for every pipe.  Don't use this function if you plan on multiple output types or diameters</param>
	''' <param name="units">See GetPipeOutputVars</param>
	''' <param name="Index">Optional Parameter.  You can get a specific pipe index's data over time as a 1D array by requesting the pipe index.  Negative ID pipes.</param>
	''' <param name="GetTrueInput">See GetPipeOutputVars</param>
	''' <param name="ConvertUnits">See GetPipeOutputVars</param>
	''' <param name="timeStepStart">Optional Parameter. Times Steps to request output data. Right now if this isn't a multiple of the frequency, you may loop past the end of the tank arrays causing the memory to go corrupt</param>
	''' <param name="TimeStepStop">SEE ABOVE</param>
	''' <remarks></remarks>
	Friend Sub GetPipeOutputVarsTimeRange(ByRef TempArray2D(,) As Double, ByRef OutType As Integer, ByRef Units As String, ByRef Index As Integer, Optional ByRef GetTrueInput As Boolean = False, Optional ByRef ConvertUnits As Boolean = True, Optional ByRef timeStepStart As Integer = -1, Optional ByRef TimeStepStop As Integer = -1)
		'This loops through every time step and stores results in a 2D array of Pipe data.  This makes selecting pipe data easier down the line
		'instead of being arranged rows of time steps, for a collumn of variables 1 time step, with TempArray2D(1, i) = pipe 2, i.e. a 2D array with values = column variable, row = time step. SEE ABOVE COMMENT
		Dim TempArray() As Double
		Dim E As Integer, Pip As Integer

		' These parameters are ByRef, so a caller's variables receive the resolved start and stop
		' values.
		If timeStepStart = -1 Then
			timeStepStart = 0
		End If

		If TimeStepStop = -1 Then
			TimeStepStop = TransientControl.TotalTimeSteps
		End If
		' A stop before the start becomes a single-step range.
		If TimeStepStop < timeStepStart Then
			TimeStepStop = timeStepStart
		End If


		If Index = 0 Then
			ReDim TempArray(MaxPipeIndex)
			' The second dimension is the actual time step (0..TimeStepStop), not the sample
			' number.
			ReDim TempArray2D(MaxPipeIndex, TimeStepStop)
		Else
			ReDim TempArray(Index)
			ReDim TempArray2D(Index, TimeStepStop)
		End If

		' Only steps timeStepStart, +Frequency, ... are filled, and the rest stay 0. Start 0, stop
		' 100, frequency 10 fills columns 0, 10, ..., 100. Start 5 fills 5, 15, ..., 95.
		For E = timeStepStart To TimeStepStop Step TransientControl.Frequency
			GetPipeOutputVars(TempArray, OutType, Units, Index, GetTrueInput, ConvertUnits, E, True)

			If Index = 0 Then
				For Pip = 1 To MaxPipeIndex
					TempArray2D(Pip, E) = TempArray(Pip)
				Next
			Else
				' With a nonzero Index, only that row is filled.
				TempArray2D(Index, E) = TempArray(Index)
			End If
		Next
	End Sub
	''' <param name="ValuesOverTime">Pipe flow/velocity over time as 1D Array[timeStep(row)]</param>
	''' <param name="units">Will convert all flows to this unit, working with velocities will require additional changes to handle the dynamic velocity Diameter input</param>
	''' <remarks></remarks>
	Friend Sub GetPipeOutputVarsTimeRangeSinglePipe(ByRef ValuesOverTime() As Double, ByRef NumTimeSteps As Integer, ByRef OutType As Integer, ByRef Units As String, ByRef ObjIndex As Integer, Optional ByRef GetTrueInput As Boolean = False, Optional ByRef ConvertUnits As Boolean = True)
		'Send in data of 1 pipe over time as 1D Array[timeStep(row)]
		Dim TempArray() As Double
		Dim E As Integer

		ReDim TempArray(MaxPipeIndex)
		' NumTimeSteps returns the total step count, not the number of samples. Only multiples of
		' Frequency are filled; other entries stay 0.
		NumTimeSteps = TransientControl.TotalTimeSteps
		ReDim ValuesOverTime(NumTimeSteps)
		For E = 0 To NumTimeSteps Step TransientControl.Frequency
			GetPipeOutputVars(TempArray, OutType, Units, ObjIndex, GetTrueInput, ConvertUnits, E, True)
			' ObjIndex must lie within 1..MaxPipeIndex, the size of TempArray.
			ValuesOverTime(E) = TempArray(ObjIndex)
		Next


	End Sub

	''' <summary>
	''' Get all the pipe outputs over a time range.  The True in GetTrueInput and ConvertUnits is left hardcoded. GetTrueInput is always true while reporting outputs, so 3dm files have the latest inputs
	''' </summary>
	''' <param name="TempArray2D">(Output) Results to be placed in this variable over the course of time as a 2D array. See comments in function body, or use Google as to why I did it this way</param>
	''' <param name="OutType">Specifcly requesting one output over time.  This ensures you just get the one variable for every pipe.  Don't use this function if you plan on multiple output types or diameters</param>
	''' <param name="units">See GetPipeOutputVars</param>
	''' <param name="Index">Optional Parameter.  You can get a specific pipe index's data over time as a 1D array by requesting the pipe index.  Negative ID pipes.</param>
	''' <param name="ConvertUnits">See GetPipeOutputVars</param>
	''' <param name="timeStepStart">Optional Parameter. Times Steps to request output data. Right now if this isn't a multiple of the frequency, you may loop past the end of the tank arrays causing the memory to go corrupt</param>
	''' <param name="TimeStepStop">SEE ABOVE</param>
	''' <remarks></remarks>
	Friend Sub GetJctOutputVarsTimeRange(ByRef TempArray2D(,) As Double, ByRef OutType As Integer, ByRef Units As String, ByRef Index As Integer, Optional ByRef ConvertUnits As Boolean = True, Optional ByRef timeStepStart As Integer = -1, Optional ByRef TimeStepStop As Integer = -1)
		'This loops through every time step and stores results in a 2D array of Junction data.  This makes selecting junction data easier down the line
		'instead of being arranged rows of time steps, for a collumn of variables 1 time step, with TempArray2D(1, i) = junction 2, i.e. a 2D array with values = column variable, row = time step. SEE ABOVE COMMENT
		Dim TempArray() As Double
		Dim E As Integer, Jct As Integer

		If timeStepStart = -1 Then
			timeStepStart = 0
		End If

		If TimeStepStop = -1 Then
			TimeStepStop = TransientControl.TotalTimeSteps
		End If
		' A stop before the start becomes a single-step range.
		If TimeStepStop < timeStepStart Then
			TimeStepStop = timeStepStart
		End If

		If Index = 0 Then
			ReDim TempArray(MaxJctIndex)
			' Rows are junction indices and columns are actual time steps; unsampled columns stay
			' 0.
			ReDim TempArray2D(MaxJctIndex, TimeStepStop)
		Else
			ReDim TempArray(Index)
			ReDim TempArray2D(Index, TimeStepStop)
		End If

		For E = timeStepStart To TimeStepStop Step TransientControl.Frequency
			GetJctOutputVars(TempArray, OutType, Units, Index, ConvertUnits, E, False, 3, True)

			If Index = 0 Then
				For Jct = 1 To MaxJctIndex
					TempArray2D(Jct, E) = TempArray(Jct)
				Next
			Else
				TempArray2D(Index, E) = TempArray(Index)
			End If
		Next
	End Sub
    ''' <param name="ValuesOverTime">Junction flow/velocity over time as 1D Array[timeStep(row)]</param>
    ''' <param name="units">Will convert all flows to this unit, working with velocities will require additional changes to handle the dynamic velocity Diameter input</param>
    ''' <remarks></remarks>
    Friend Sub GetJctOutputVarsTimeRangeSingleJunction(ByRef ValuesOverTime() As Double, ByRef NumTimeSteps As Integer, ByRef OutType As Integer, ByRef Units As String, ByRef ObjIndex As Integer, Optional ByRef ConvertUnits As Boolean = True)
        'Send in data of 1 junction over time as 1D Array[timeStep(row)]
        Dim TempArray() As Double
        Dim E As Integer

        ReDim TempArray(MaxJctIndex)
        ' Returns the total step count. Only multiples of Frequency hold values.
        NumTimeSteps = TransientControl.TotalTimeSteps
        ReDim ValuesOverTime(NumTimeSteps)
        For E = 0 To NumTimeSteps Step TransientControl.Frequency
            GetJctOutputVars(TempArray, OutType, Units, ObjIndex, ConvertUnits, E, True, 3, True)
            ValuesOverTime(E) = TempArray(ObjIndex)
        Next


    End Sub

    ''' <summary>
    ''' Get all the pipe outputs over a time range.  The True in GetTrueInput and ConvertUnits is left hardcoded. GetTrueInput is always true while reporting outputs, so 3dm files have the latest inputs
    ''' </summary>
    ''' <param name="TempArray2D">(Output) Results to be placed in this variable over the course of time as a 2D array. See comments in function body, or use Google as to why I did it this way</param>
    ''' <param name="OutType">Specifcly requesting one output over time.  This ensures you just get the one variable for every pipe.  Don't use this function if you plan on multiple output types or diameters</param>
    ''' <param name="Units">See GetPipeOutputVars</param>
    ''' <param name="Index">Optional Parameter.  You can get a specific pipe index's data over time as a 1D array by requesting the pipe index.  Negative ID pipes.</param>
    ''' <param name="ConvertUnits">See GetPipeOutputVars</param>
    ''' <param name="timeStepStart">Optional Parameter. Times Steps to request output data. Right now if this isn't a multiple of the frequency, you may loop past the end of the tank arrays causing the memory to go corrupt</param>
    ''' <param name="TimeStepStop">SEE ABOVE</param>
    ''' <remarks></remarks>
    Friend Sub GetTankSumOutputVarsTimeRange(ByRef NumDataObjs As Integer, ByRef RowTankIndex() As Integer, ByRef TempArray2D(,) As Double, ByRef OutType As Integer, ByRef Units As String, ByRef Index As Integer,
                             Optional ByRef ConvertUnits As Boolean = True, Optional ByRef timeStepStart As Integer = -1, Optional ByRef TimeStepStop As Integer = -1)
        'This loops through every time step and stores results in a 2D array of Pipe data.  This makes selecting pipe data easier down the line
        'instead of being arranged rows of time steps, for a collumn of variables 1 time step, with TempArray2D(1, i) = pipe 2, i.e. a 2D array with values = column variable, row = time step. SEE ABOVE COMMENT
        Dim TempArray() As Double
        Dim E As Integer, Tank As Integer

        If timeStepStart = -1 Then
            timeStepStart = 0
        End If

        If TimeStepStop = -1 Then
            TimeStepStop = TransientControl.TotalTimeSteps
        End If
        If TimeStepStop < timeStepStart Then
            TimeStepStop = timeStepStart
        End If


        If Index = 0 Then
            ReDim TempArray(NumDataObjs)
            ' Rows are positions 1..NumDataObjs in RowTankIndex, not junction indices.
            ReDim TempArray2D(NumDataObjs, TimeStepStop)
        Else
            ReDim TempArray(Index)
            ReDim TempArray2D(Index, TimeStepStop)
        End If

        ' Only steps timeStepStart, +Frequency, ... are filled, and the rest stay 0.
        For E = timeStepStart To TimeStepStop Step TransientControl.Frequency
            GetTankSumOutputVars(NumDataObjs, RowTankIndex, TempArray, OutType, Units, Index, ConvertUnits, E, False)

            If Index = 0 Then
                For Tank = 1 To NumDataObjs
                    TempArray2D(Tank, E) = TempArray(Tank)
                Next
            Else
                TempArray2D(Index, E) = TempArray(Index)
            End If
        Next
    End Sub

    ''' <param name="ValuesOverTime">Tank pressure over time as a 1D Array[timeStep(row)]</param>
    ''' <param name="OutType">pass in paramID for pressure var</param>
    ''' <param name="units">Units to give data back.  caution must be correct format to strings to work</param>
    ''' <remarks></remarks>
    Friend Sub GetTankOutputVarsTimeRangeSingleTank(ByRef ValuesOverTime() As Double, ByRef NumTimeSteps As Integer, ByRef OutType As Integer, ByRef Units As String, ByRef ObjIndex As Integer, Optional ByRef ConvertUnits As Boolean = True)
        'Send in data of 1 tank over time as 1D Array[timeStep(row)]
        Dim TempArray() As Double
        Dim E As Integer

        ReDim TempArray(MaxJctIndex)
        ' Returns the total step count. Only multiples of Frequency hold values.
        NumTimeSteps = TransientControl.TotalTimeSteps
        ReDim ValuesOverTime(NumTimeSteps)
        ' A one-entry tank list (element 0 unused) lets the summary routine read just this tank;
        ' its value comes back in TempArray(1).
        Dim ObjectID(1) As Integer
        ObjectID(1) = ObjIndex
        For E = 0 To NumTimeSteps Step TransientControl.Frequency
            GetTankSumOutputVars(1, ObjectID, TempArray, OutType, Units, 1, ConvertUnits, E, True)
            ValuesOverTime(E) = TempArray(1)
        Next

    End Sub
    Private Sub ChkJunctionCavitation()


    End Sub
    ''' <summary>
    ''' A general searcher to retrieve the maximum and minimum values of any data type without hard coding needing to search indices of any particular object type
    ''' ALWAYS INITIALIZE MINVAL TO A LARGE ABSOLUTE VALUE.  Other Functions/Sub in this module with "GetMaxMin" use the value above GetSpecialOutputFlags().  This can mess up
    ''' Once all crazy negative values (ie EGL values) IDs have been resolved then we can just use MinVal Useful after you call GetPipeOutputsVarsTimeRange,GetJctOutputsVarTimeRange,etc.
    '''                            This gets rid of the special output flags so you won't have to call GetSpecialOutputFlags everytime
    ''' </summary>
    ''' <param name="TempArray2D">Pass in an array over multiple time steps [timeStep(row),componentId(column)]</param>
    ''' <param name="ObjType">Pass in an object type to search for max/min values</param>
    ''' <param name="Index">This should almost never be used, only if you find yourself searching for values based off of componentID.  You probably should just use the column variable as your ID...</param>
    ''' <remarks></remarks>
    Friend Sub GetMaxMin2D(ByRef TempArray2D(,) As Double, ByRef ObjType As objtypesEnum, ByRef Index As Integer, Optional ByRef MaxVal As Double = 0,
                               Optional ByRef MinVal As Double = 0, Optional ByRef MaxValTime As String = "", Optional ByRef MinValTime As String = "", Optional ByRef timeStepStart As Integer = -1, Optional ByRef TimeStepStop As Integer = -1)
        'Default values
        If timeStepStart = -1 Then
            timeStepStart = 0
        End If

        If TimeStepStop = -1 Then
            TimeStepStop = TransientControl.TotalTimeSteps
        End If
        If TimeStepStop < timeStepStart Then
            TimeStepStop = timeStepStart
        End If

        Dim E As Integer, StartIndex As Integer, StopIndex As Integer, I As Integer
        ' A positive Index limits the search to that row. Otherwise the row range comes from
        ' ObjType.
        If Index > 0 Then
            StartIndex = Index
            StopIndex = Index
        Else
            Select Case ObjType
                Case objtypesEnum.objtypePipe
                    StartIndex = 1
                    StopIndex = MaxPipeIndex
                Case objtypesEnum.objtypeJct
                    StartIndex = 1
                    StopIndex = MaxJctIndex
                Case objtypesEnum.objtypeTankSummary
                    StartIndex = 1
                    StopIndex = NumberOfComponentTypes(2)
                Case objtypesEnum.objtypePumpSummary
                    StartIndex = 1
                    StopIndex = NumberOfComponentTypes(17)
                Case objtypesEnum.objtypeValveSummary
                    StartIndex = 1
                    StopIndex = NumberOfComponentTypes(8)
                Case objtypesEnum.objtypeHexSummary
                    StartIndex = 1
                    StopIndex = NumberOfComponentTypes(15)
                ' These types leave both bounds at 0, so only row 0 is scanned.
                Case objtypesEnum.objtypeCostReport
                    'Do nothing
                Case CType(25, objtypesEnum)
                    'Do nothing
            End Select
        End If

        ' Max starts at this flag value, so only values above it can become the maximum.
        MaxVal = GetSpecialOutputFlags(4, False)
        ' Min starts far above any result, so the first valid value replaces it.
        MinVal = CDbl(1.0E+30)
        ' If no value qualifies, both times stay at the label for step 0.
        MaxValTime = FORMOutput.CurrentTimeText(0, False)
        MinValTime = MaxValTime


        ' Uses the same stride as the fill routines. Start must be a step the array was filled at,
        ' or unfilled zeros are compared as real values.
        For E = timeStepStart To TimeStepStop Step TransientControl.Frequency
            If Index = 0 Then
                For I = StartIndex To StopIndex
                    ' Strict comparisons keep the earliest time, and the lowest row, on ties.
                    If TempArray2D(I, E) > MaxVal Then
                        MaxVal = TempArray2D(I, E)
                        MaxValTime = FORMOutput.CurrentTimeText(E, False)
                    End If
                    If TempArray2D(I, E) < MinVal Then
                        ' Values at or below this flag are special markers and never count as the
                        ' minimum.
                        If TempArray2D(I, E) > GetSpecialOutputFlags(0, True) Then
                            MinVal = TempArray2D(I, E)
                            MinValTime = FORMOutput.CurrentTimeText(E, False)
                        End If
                    End If
                Next
            Else
                If TempArray2D(Index, E) > MaxVal Then
                    MaxVal = TempArray2D(Index, E)
                    MaxValTime = FORMOutput.CurrentTimeText(E, False)
                End If
                If TempArray2D(Index, E) < MinVal Then
                    If TempArray2D(Index, E) > GetSpecialOutputFlags(0, True) Then
                        MinVal = TempArray2D(Index, E)
                        MinValTime = FORMOutput.CurrentTimeText(E, False)
                    End If
                End If
            End If

        Next
        ' When nothing qualified, Min is set to the same flag value Max started from.
        If MinVal = CDbl(1.0E+30) Then MinVal = GetSpecialOutputFlags(4, False)

    End Sub
End Module
