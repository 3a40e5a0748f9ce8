' Dialog that lets the user choose a new display unit for one output parameter column and then
' rewrites that column in the output grids. The caller fills ObjType, OutputParameter,
' DisplayOrderIndex, ChangeColumn and SummaryGridIndex before the form loads, because Load_Values
' reads them to find the parameter definition, the current units and the list of choices. OK
' dispatches on ObjType to one Change*Grid routine. Each routine stores the new unit in the
' matching OutputData.DisplayOrder entry, gets the column's values in that unit (by fetching
' results again or by converting the text already shown), reformats every cell against the
' column's absolute max and min, rebuilds the header and calls ArrangeFormOutput. A second,
' compact layout (FormUsage = 1) only picks a diameter unit and returns it through LBL_Grid.Text.
Option Strict Off
Option Explicit On
Imports C1.Win.C1FlexGrid

Friend Class ChangeUnits_Form
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' When this is False at load time, the form's ForeColor is reset to the system WindowText
    ''' color.
    ''' </summary>
    Friend AFTListBoxesInitialized As Boolean = False
    ''' <summary>
    ''' Holds a ComponentData.objtypesEnum value that selects the parameter table, the display-order
    ''' array and the grid that are used. In sizing mode the values -1 and 0 select the diameter or
    ''' small-diameter unit family instead.
    ''' </summary>
    Private mvarObjType As Integer
    ''' <summary>
    ''' Defaults to output usage; formUsageSizingCostDB changes the layout in Load_Values and
    ''' changes what OK does.
    ''' </summary>
    Private mvarFormUsage As formusageEnum = formusageEnum.formUsageOutput
    ''' <summary>
    ''' Index into the per-type parameter tables (PipeOutputParams, JctOutputParams, the summary
    ''' tables, ...), which supply the unit type and the header texts.
    ''' </summary>
    Friend OutputParameter As Integer
    ''' <summary>
    ''' Index into the OutputData.DisplayOrder* array for the current object type. Its
    ''' OutputDisplayUnits is read as the old unit and then overwritten with the new one, and its
    ''' ParamID chooses which result is fetched.
    ''' </summary>
    Friend DisplayOrderIndex As Integer
    Friend LocalTabIndex As Integer
    ''' <summary>
    ''' Grid column that ChangeJctGrid, ChangePipeGrid, ChangeSummaryGrid and both transient
    ''' routines rewrite, and whose cells ChangePipeInternalGrid rewrites. The optimization and
    ''' heat-transfer routines use the grid's MouseDownCol instead.
    ''' </summary>
    Friend ChangeColumn As Integer
    ''' <summary>
    ''' Used only when ObjType is the summary-tables type. It picks the summary parameter table and
    ''' display-order array, and it is also the index into FORMOutput.GRDLST_Summary.
    ''' </summary>
    Friend SummaryGridIndex As Output_Form.summarygridEnum
    Friend NumLengthOrElevationColumns As Short
    Private mvarUsesUnits As Boolean
    ''' <summary>
    ''' Parameter definition found by Load_Values. Its UnitType turns the list text into an internal
    ''' unit name, and it also supplies the header strings. ChangeSummaryGrid and BTN_UsePreferred
    ''' assign it again.
    ''' </summary>
    Private LocalOutputObj As OutputParameter

    ''' <summary>
    ''' Gives names to the two values FormUsage can hold.
    ''' </summary>
    Private Enum formusageEnum
        formUsageOutput = 0
        formUsageSizingCostDB = 1
    End Enum

    ''' <summary>
    ''' Object type of the parameter being edited. It must be set before the form loads, because
    ''' Load_Values reads it once.
    ''' </summary>
    Friend Property ObjType() As Integer
        Get
            ObjType = mvarObjType
        End Get
        Set(value As Integer)
            ' In EXE mode, runtime errors raised inside the setter are skipped instead of raised.
            If GlobalDeclarations.EXE_Mode Then
                On Error Resume Next
            End If
            mvarObjType = value
        End Set
    End Property

    ''' <summary>
    ''' Exposed as Integer, with Option Strict Off converting to and from formusageEnum. Set it to 1
    ''' before loading to get the compact diameter-unit picker.
    ''' </summary>
    Public Property FormUsage() As Integer
        Get
            FormUsage = mvarFormUsage
        End Get
        Set(value As Integer)
            If GlobalDeclarations.EXE_Mode Then
                On Error Resume Next
            End If
            mvarFormUsage = value
        End Set
    End Property

    ''' <summary>
    ''' Setting this to False turns the dialog into a read-only parameter definition view. Setting
    ''' it to True only stores the flag and shows nothing that was hidden.
    ''' </summary>
    Friend Property UsesUnits() As Boolean
        Get
            UsesUnits = mvarUsesUnits
        End Get
        Set(value As Boolean)
            mvarUsesUnits = value
            If value = False Then
                ' Hides the unit list, the preferred-unit button and OK, so the only action left
                ' is closing.
                LST_Units.Visible = False
                BTN_UsePreferred.Visible = False
                BTN_OK.Visible = False
                BTN_Cancel.Text = "Close"
                ' Moves the button up to sit directly under LBL_Grid, which takes the space the
                ' hidden list used.
                BTN_Cancel.Top = LBL_Grid.Top + LBL_Grid.Height
                ' The new client height ends at the button's bottom plus a margin equal to
                ' LBL_Description.Top plus 4 pixels, so the bottom margin roughly matches the top
                ' one.
                Me.ClientSize = New System.Drawing.Size(Me.ClientSize.Width, _
                        BTN_Cancel.Top + BTN_Cancel.Height + LBL_Description.Top + 4)
                Me.Text = "Parameter Definition"
            End If
        End Set
    End Property

	''' <summary>
	''' Cancel leaves every grid and every stored unit as it was; only the dialog result tells the
	''' caller nothing changed.
	''' </summary>
	Private Sub BTN_Cancel_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles BTN_Cancel.Click
		DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Close()
	End Sub

    ''' <summary>
    ''' Applies the selected unit. Double-clicking the list calls this handler too.
    ''' </summary>
    Private Sub BTN_OK_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles BTN_OK.Click

        ' In sizing mode the result is the internal unit name of the selected list entry, written
        ' into LBL_Grid.Text for the caller to read. The label otherwise keeps the "cancel" text
        ' set by SetupFormForSizingCDBUsage.
        If mvarFormUsage = formusageEnum.formUsageSizingCostDB Then
            ' ObjType -1 looks the unit up in the diameter family and 0 in the small-diameter
            ' family, which matches the lists Load_Values fills.
            If ObjType = -1 Then
                LBL_Grid.Text = GetRENVEVIAInternalUnit(UnitTypeEnum.DiameterUnitType, LST_Units.Items(LST_Units.SelectedIndex).ToString)
            ElseIf ObjType = 0 Then
                LBL_Grid.Text = GetRENVEVIAInternalUnit(UnitTypeEnum.DiameterSmallUnitType, LST_Units.Items(LST_Units.SelectedIndex).ToString)
            End If
            Me.Close()
        End If

        ' Routes to the routine that owns the grid for this object type. Types with no branch
        ' here, such as the slurry types, change no grid, and the dialog still returns OK.
        If mvarObjType = ComponentData.objtypesEnum.objtypePipe Then
            ChangePipeGrid()
        ElseIf mvarObjType = ComponentData.objtypesEnum.objtypePipeTransient Then
            ChangePipeTransientGrid()
        ElseIf mvarObjType = ComponentData.objtypesEnum.objtypeJct Then
            ChangeJctGrid()
        ElseIf mvarObjType = ComponentData.objtypesEnum.objtypeJctTransient Then
            ChangeJctTransientGrid()
        ElseIf mvarObjType = ComponentData.objtypesEnum.objtypePipeInternal Then
            ChangePipeInternalGrid()
        ElseIf mvarObjType = ComponentData.objtypesEnum.objtypePipeOptOutput Then
            ChangePipeOptOutputGrid()
        ElseIf mvarObjType = ComponentData.objtypesEnum.objtypePipeHTOutput Then
            ChangePipeHTOutputGrid()
        ElseIf mvarObjType = ComponentData.objtypesEnum.objtypeSummaryTables Then
            ChangeSummaryGrid()
        End If

        ' OK is returned after the grid routine finishes, so the caller can tell that a unit
        ' change was applied.
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

	''' <summary>
	''' Rewrites one junction column in the main junction grid, GRDLST_JunctionOutput(0), and in
	''' each per-type junction grid. Values are fetched again in the new unit rather than converted
	''' from the displayed text.
	''' </summary>
	Private Sub ChangeJctGrid()
		Dim col As Integer
		Dim i As Integer
		Dim j As Integer
		Dim NewUnits, OldUnits As String
		Dim NewValue As String
		Dim MaxVal, MinVal As Single
		Dim cwidth As Integer
		Dim TwidthH As Integer
		Dim texth As String
        Dim JctObjType As Integer

        Dim ParamID As Integer
        Dim MaxJctRows As Integer
        Dim MaxJctIndex As Integer
        Dim JctIndex As Integer
        Dim TimeStep As Integer

        Dim FirstTab As Integer
        Dim LastTab As Integer
        Dim NextTab As Integer
        Dim TabIndex As Integer
        Dim ColumnIndex As String

        Dim FirstGrid As Integer
        Dim LastGrid As Integer
        Dim NextGrid As Integer
        Dim HaveMultiScenFiles As Boolean
        Dim Values As Double()
        Dim StartTimeStep As Integer


        ' Copied into a local because every grid below is addressed by this one column.
        col = ChangeColumn

		OldUnits = ComponentData.OutputData.DisplayOrderJct(DisplayOrderIndex).OutputDisplayUnits
		' An empty stored unit means the parameter has no units, so there is nothing to convert.
		If EmptyString(OldUnits) Then Exit Sub

		' The list shows display text, which is trimmed and mapped to the internal unit name
		' through the parameter's UnitType. An empty selection becomes "", and that only matches
		' an old unit that is also empty.
		NewUnits = If(String.IsNullOrEmpty(LST_Units.Text), "", GetRENVEVIAInternalUnit(LocalOutputObj.UnitType, LST_Units.Text.Trim))
		' Picking the unit already in use changes nothing, and the stored units are not touched.
		If OldUnits = NewUnits Then Exit Sub

        'Update the default display screen units
        ComponentData.OutputData.DisplayOrderJct(DisplayOrderIndex).OutputDisplayUnits = NewUnits

        FirstTab = 0
        ' Covers every tab page. Each page's Tag holds the index of its grid as text.
        LastTab = GlobalDeclarations.FORMOutput.TAB_JunctionOutput.TabPages.Count - 1

        ' ParamID tells GetJctOutputVars which result to produce in the new unit.
        ParamID = ComponentData.OutputData.DisplayOrderJct(DisplayOrderIndex).ParamID

        ' Row 0 is the header, so the data rows are 1 to Rows - 1.
        MaxJctRows = GlobalDeclarations.FORMOutput.GRDLST_JunctionOutput(0).Rows - 1
        ' Turns the slider position into a time-step number by multiplying by the output
        ' frequency; for example, position 3 with Frequency 10 gives time step 30.
        TimeStep = FORMOutput.SLD_TimeStep.Value * ComponentData.TransientControl.Frequency

        ' When results come from output files (output-file-only mode, a multi-scenario display or
        ' an XTS transient analysis), the files are opened here and closed at the end of this
        ' routine.
        If UseOutputFileOnly OrElse ComponentData.OutputData.MultiScenDisplay <> 0 OrElse FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
            HaveMultiScenFiles = True
            OpenMSOutputFiles()
        Else
            HaveMultiScenFiles = False
        End If

        ' Sized to the grid's row count, so Values(i) lines up with grid row i.
        ReDim Values(MaxJctRows)
        JctIndex = -1
        ' JctIndex -1 is passed here; the values are then read by grid row rather than by junction
        ' index.
        GetJctOutputVars(Values, ParamID, NewUnits, JctIndex, True, TimeStep, HaveMultiScenFiles, 3, True)

        ' get new max. and min. values
        Find_MaxMin_AbsoluteValues_In_Array(Values, MaxJctRows, MaxVal, MinVal)

        ' Before the row loop, each grid's cursor is parked on its header row in the target
        ' column. The loop below moves the cursor forward one row per value it writes.
        FirstGrid = FirstTab
        LastGrid = LastTab
        For TabIndex = FirstGrid To LastGrid
            ColumnIndex = GlobalDeclarations.FORMOutput.TAB_JunctionOutput.TabPages.Item(TabIndex).Tag
            ' Tags that do not convert to a non-negative integer are skipped, so such pages are
            ' left alone.
            NextTab = CInteger(ColumnIndex, False)
            If NextTab >= 0 Then
                GlobalDeclarations.FORMOutput.GRDLST_JunctionOutput(NextTab).Row = 0
                GlobalDeclarations.FORMOutput.GRDLST_JunctionOutput(NextTab).Col = col
            End If
        Next

        ' now add all values to the main grid, and to the appropriate component(s)
        For i = 1 To MaxJctRows
            ' RowData of each main-grid row holds the junction index, which gives the junction's
            ' type and therefore its type grid.
            JctIndex = GlobalDeclarations.FORMOutput.GRDLST_JunctionOutput(0).get_RowData(i)
            ' Values above the flag threshold are real numbers. Values at or below it are special
            ' markers that GetSpecialOutputText turns into words.
            If Values(i) > GetSpecialOutputFlags(0, True) Then
                ' MaxVal and MinVal come from the whole column, so every cell is formatted against
                ' the same range.
                NewValue = FormattedNumber(Values(i), MaxVal, MinVal, ComponentData.OutputData.Digits)
            Else
                NewValue = GetSpecialOutputText(Values(i))
            End If
            ' cell in main output grid
            With GlobalDeclarations.FORMOutput.GRDLST_JunctionOutput(0)
                ' The main grid's cursor advances once per loop step, so it lands on row i.
                .Row = .Row + 1
                .set_TextMatrix(.Row, col, NewValue)
            End With
            ' cell in correct tab for junction type
            With GlobalDeclarations.FORMOutput.GRDLST_JunctionOutput(GlobalDeclarations.JctObj(JctIndex).JctType)
                .Row = .Row + 1
                .set_TextMatrix(.Row, col, NewValue)
            End With
        Next i

        ' now reset all custom (pump, valve, individual component) grids
        For NextTab = FirstGrid To LastGrid
            ColumnIndex = GlobalDeclarations.FORMOutput.TAB_JunctionOutput.TabPages.Item(NextTab).Tag
            TabIndex = CInteger(ColumnIndex, False)
            If TabIndex >= 0 Then
                With GlobalDeclarations.FORMOutput.GRDLST_JunctionOutput(TabIndex)
                    .Row = 0
                    .Col = col
                    ' With header wrapping off, the plain header with the new unit is used.
                    If ComponentData.OutputData.WrapHeaders = 0 Then
                        .Text = ComponentData.JctOutputParams(OutputParameter).HeaderText(NewUnits)
                    Else
                        ' The header is cleared and the column autosized to get the width the data
                        ' alone needs. Then the unit-less header is measured the same way. If the
                        ' header is wider than the data, the three-line form with units is used;
                        ' otherwise the default indexed form is used.
                        .Text = ""
                        .AutoSizeCol(col)
                        cwidth = .ColumnCollection(.Col).Width
                        .Text = ComponentData.JctOutputParams(OutputParameter).HeaderNoUnits
                        .AutoSizeCol(col)
                        TwidthH = .ColumnCollection(.Col).Width
                        If TwidthH > cwidth Then
                            .Text = ComponentData.JctOutputParams(OutputParameter).HeaderText3Lines(NewUnits)
                        Else
                            .Text = ComponentData.JctOutputParams(OutputParameter)(NewUnits)
                        End If
                    End If
                    ' Autosizes once more for whichever header text was chosen.
                    .AutoSizeCol(col)
                    ' -1 for Row and Col clears the cursor, and TopRow and LeftCol scroll the grid
                    ' back to its first data cell.
                    .Row = -1
                    .Col = -1
                    .TopRow = 1
                    .LeftCol = 1
                End With
            End If
        Next

        ' Releases the files opened above, then lays the output form out again for the new column
        ' widths.
        If HaveMultiScenFiles Then CloseMSOutputFiles()
        ArrangeFormOutput()
    End Sub

    ''' <summary>
    ''' Rewrites one column of the steady-state pipe grid with values fetched again in the new unit,
    ''' then rebuilds its header.
    ''' </summary>
    Private Sub ChangePipeGrid()
        Dim col As Integer
        Dim i As Integer
        Dim NewUnits As String
        Dim NewValue As String
        Dim OldConversionFactor As Single
        Dim MaxVal, MinVal As Single
        Dim cwidth As Integer
        Dim TwidthH As Integer
        Dim texth As String
        Dim PipeRow As Integer
        Dim PipeIndex As Integer
        Dim ParamID As Integer
        Dim MaxPipeRows As Integer
        Dim MaxPipeIndex As Integer
        Dim JctIndex As Integer
        Dim TimeStep As Integer
        Dim HaveMSFiles As Boolean
        Dim EvenDivDigitsText As String
        Dim errcode As Integer
        Dim Values As Double()
        Dim NextScenario As Integer

        ' Every cell and the header below target this column.
        col = ChangeColumn

        Dim OldUnits As String
        OldUnits = ComponentData.OutputData.DisplayOrderPipe(DisplayOrderIndex).OutputDisplayUnits
        ' Parameters without units store an empty string and cannot be changed.
        If EmptyString(OldUnits) Then Exit Sub

        Dim NewUnitsTrimmed As String = LST_Units.Text.Trim  'ConvUnit in language file is not trimmed but units are

        ' An empty list selection maps to "", and otherwise the trimmed text maps to the internal
        ' unit name of the parameter's unit type.
        NewUnits = If(String.IsNullOrEmpty(LST_Units.Text), "", GetRENVEVIAInternalUnit(LocalOutputObj.UnitType, NewUnitsTrimmed))
        ' Leaves the grid and the stored units untouched when the unit is unchanged.
        If OldUnits = NewUnits Then Exit Sub

        'Update the default display screen units
        ComponentData.OutputData.DisplayOrderPipe(DisplayOrderIndex).OutputDisplayUnits = NewUnits

        ' The stored display order supplies the result ID that GetPipeOutputVars should produce.
        ParamID = ComponentData.OutputData.DisplayOrderPipe(DisplayOrderIndex).ParamID

        ' Header row excluded, so the value array and the loop below run from 1 to this count.
        MaxPipeRows = GlobalDeclarations.FORMOutput.GRD_PipeOutput.Rows - 1
        ' Slider position times output frequency; for example, position 2 with Frequency 5 gives
        ' time step 10.
        TimeStep = FORMOutput.SLD_TimeStep.Value * ComponentData.TransientControl.Frequency

        ' Output files are needed when results come from them. They are closed again after the
        ' column is written.
        If UseOutputFileOnly OrElse ComponentData.OutputData.MultiScenDisplay <> 0 OrElse FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
            HaveMSFiles = True
            OpenMSOutputFiles()
        Else
            HaveMSFiles = False
        End If

        ' Indexed by grid row. PipeIndex -1 is passed so the fetched values follow row order.
        ReDim Values(MaxPipeRows)
        PipeIndex = -1
        ' Values come back already in NewUnits, so no conversion is applied here.
        GetPipeOutputVars(Values, ParamID, NewUnits, PipeIndex, False, True, TimeStep, HaveMSFiles)

        ' get new max. and min. values
        Find_MaxMin_AbsoluteValues_In_Array(Values, MaxPipeRows, MaxVal, MinVal)

        With GlobalDeclarations.FORMOutput.GRD_PipeOutput
            For PipeRow = 1 To MaxPipeRows
                ' Parameter ID 89 is always written in scientific notation with Digits significant
                ' figures, and it skips the special-marker check.
                If ParamID = 89 Then
                    ' For example, Digits = 4 gives "0.000E+00", so 12345 is written as
                    ' "1.235E+04".
                    EvenDivDigitsText = "0." & New String("0"c, ComponentData.OutputData.Digits - 1) & "E+00"
                    NewValue = Format(Values(PipeRow), EvenDivDigitsText)
                Else
                    ' Only values above the flag threshold are treated as numbers. Lower values
                    ' are markers that are turned back into their status text.
                    If Values(PipeRow) > GetSpecialOutputFlags(0, True) Then
                        NewValue = FormattedNumber(Values(PipeRow), MaxVal, MinVal, ComponentData.OutputData.Digits)
                    Else
                        NewValue = GetSpecialOutputText(Values(PipeRow))
                    End If
                End If
                .set_TextMatrix(PipeRow, col, NewValue)

            Next

            ' The header cell is edited through the cursor, so it is placed on row 0 of the
            ' changed column.
            .Row = 0
            .Col = col
            If ComponentData.OutputData.WrapHeaders = 0 Then
                .Text = ComponentData.PipeOutputParams(OutputParameter).HeaderText(NewUnits)
            Else
                ' A blank header is measured first to get the data width. The unit-less header is
                ' then measured; if it is wider than the data, the three-line header is used, and
                ' otherwise the default indexed form is used.
                .Text = ""
                .AutoSizeCol(col)
                cwidth = .ColumnCollection(.Col).Width
                .Text = ComponentData.PipeOutputParams(OutputParameter).HeaderNoUnits
                .AutoSizeCol(col)
                TwidthH = .ColumnCollection(.Col).Width
                If TwidthH > cwidth Then
                    .Text = ComponentData.PipeOutputParams(OutputParameter).HeaderText3Lines(NewUnits)
                Else
                    .Text = ComponentData.PipeOutputParams(OutputParameter)(NewUnits)
                End If
            End If
            .AutoSizeCol(col)

            ' Clears the selection and scrolls back to the first data cell.
            .Row = -1
            .Col = -1
            .TopRow = 1
            .LeftCol = 1
        End With

        ' Closes the files only if this routine opened them, then lays out the output form again.
        If HaveMSFiles Then CloseMSOutputFiles()
        ArrangeFormOutput()
    End Sub

    ''' <summary>
    ''' Rewrites one column of a pump, valve, heat-exchanger or tank summary grid, steady or
    ''' transient, with values fetched again in the new unit. SummaryGridIndex picks the grid, the
    ''' parameter table and the display-order array.
    ''' </summary>
    Private Sub ChangeSummaryGrid()
        Dim RowNumber As Integer
        Dim col As Integer
        Dim i As Integer
        Dim NewUnits As String
        Dim OldUnits As String
        Dim NewValue As String
        Dim OldConversionFactor As Single
        Dim MaxVal, MinVal As Single
        Dim cwidth As Integer
        Dim TwidthH As Integer
        Dim texth As String
        Dim ParamID As Integer
        Dim TimeStep As Integer
        Dim StartTimeStep As Integer
        Dim EndTimeStep As Integer
        Dim TimeStepIncrement As Integer
        Dim HaveMSFiles As Boolean
        Dim errcode As Integer
        Dim Values As Double()
        Dim MaxRowsInGrid As Integer
        Dim MSRowIndicies As Integer()
        Dim NextScenario As Integer
        Dim PumpViscousCorrections As Boolean

        col = ChangeColumn

        Dim NewUnitsTrimmed As String = LST_Units.Text.Trim  'ConvUnit in language file is not trimmed but units are
        ' The unit is translated with LocalOutputObj as set by Load_Values, before the Select
        ' below assigns that object again for the chosen grid.
        NewUnits = If(String.IsNullOrEmpty(LST_Units.Text), "", GetRENVEVIAInternalUnit(LocalOutputObj.UnitType, NewUnitsTrimmed))
        ' Supplies the number of data rows in the chosen summary grid and the row indices used
        ' when fetching results.
        GetMSRowIndexForSummary(SummaryGridIndex, MaxRowsInGrid, MSRowIndicies)

        ' One value per summary row. The same array is refilled on each time step of the loop
        ' below.
        ReDim Values(MaxRowsInGrid)
        ' The files are opened before the grid type is known. That is why every early exit below
        ' closes them first.
        If UseOutputFileOnly OrElse ComponentData.OutputData.MultiScenDisplay <> 0 OrElse FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
            HaveMSFiles = True
            OpenMSOutputFiles()
        Else
            HaveMSFiles = False
        End If

        ' Each case sets the parameter object, reads and replaces the stored unit, and sets the
        ' time-step range. Steady grids cover one step; transient grids cover every saved step.
        Select Case SummaryGridIndex
        Case Output_Form.summarygridEnum.summarygridPump
            LocalOutputObj = ComponentData.PumpSumOutputParams(OutputParameter)
            OldUnits = ComponentData.OutputData.DisplayOrderPumpSum(DisplayOrderIndex).OutputDisplayUnits
            ComponentData.OutputData.DisplayOrderPumpSum(DisplayOrderIndex).OutputDisplayUnits = NewUnits
            ParamID = ComponentData.OutputData.DisplayOrderPumpSum(DisplayOrderIndex).ParamID
            ' Start and end are the same step (slider position times frequency), so the loop below
            ' runs exactly once.
            StartTimeStep = GlobalDeclarations.FORMOutput.SLD_TimeStep.Value * ComponentData.TransientControl.Frequency
            EndTimeStep = GlobalDeclarations.FORMOutput.SLD_TimeStep.Value * ComponentData.TransientControl.Frequency
            ' An increment of 1 does not matter here, because start equals end.
            TimeStepIncrement = 1
            ' NextScenario 0 means each summary row maps straight to the grid row with the same
            ' number.
            NextScenario = 0
        Case Output_Form.summarygridEnum.summarygridValve
            LocalOutputObj = ComponentData.ValveSumOutputParams(OutputParameter)
            OldUnits = ComponentData.OutputData.DisplayOrderValveSum(DisplayOrderIndex).OutputDisplayUnits
            ComponentData.OutputData.DisplayOrderValveSum(DisplayOrderIndex).OutputDisplayUnits = NewUnits
            ParamID = ComponentData.OutputData.DisplayOrderValveSum(DisplayOrderIndex).ParamID
            StartTimeStep = GlobalDeclarations.FORMOutput.SLD_TimeStep.Value * ComponentData.TransientControl.Frequency
            EndTimeStep = GlobalDeclarations.FORMOutput.SLD_TimeStep.Value * ComponentData.TransientControl.Frequency
            TimeStepIncrement = 1
            NextScenario = 0
        Case Output_Form.summarygridEnum.summarygridHex
            LocalOutputObj = ComponentData.HexSumOutputParams(OutputParameter)
            OldUnits = ComponentData.OutputData.DisplayOrderHexSum(DisplayOrderIndex).OutputDisplayUnits
            ComponentData.OutputData.DisplayOrderHexSum(DisplayOrderIndex).OutputDisplayUnits = NewUnits
            ParamID = ComponentData.OutputData.DisplayOrderHexSum(DisplayOrderIndex).ParamID
            StartTimeStep = GlobalDeclarations.FORMOutput.SLD_TimeStep.Value * ComponentData.TransientControl.Frequency
            EndTimeStep = GlobalDeclarations.FORMOutput.SLD_TimeStep.Value * ComponentData.TransientControl.Frequency
            TimeStepIncrement = 1
            NextScenario = 0
        Case Output_Form.summarygridEnum.summarygridTank
            LocalOutputObj = ComponentData.TankSumOutputParams(OutputParameter)
            OldUnits = ComponentData.OutputData.DisplayOrderTankSum(DisplayOrderIndex).OutputDisplayUnits
            ComponentData.OutputData.DisplayOrderTankSum(DisplayOrderIndex).OutputDisplayUnits = NewUnits
            ParamID = ComponentData.OutputData.DisplayOrderTankSum(DisplayOrderIndex).ParamID
            StartTimeStep = GlobalDeclarations.FORMOutput.SLD_TimeStep.Value * ComponentData.TransientControl.Frequency
            EndTimeStep = GlobalDeclarations.FORMOutput.SLD_TimeStep.Value * ComponentData.TransientControl.Frequency
            TimeStepIncrement = 1
            NextScenario = 0
        Case Output_Form.summarygridEnum.summarygridPumpTrans
            LocalOutputObj = ComponentData.PumpTransSumOutputParams(OutputParameter)
            OldUnits = ComponentData.OutputData.DisplayOrderPumpTrans(DisplayOrderIndex).OutputDisplayUnits
            ComponentData.OutputData.DisplayOrderPumpTrans(DisplayOrderIndex).OutputDisplayUnits = NewUnits
            ParamID = ComponentData.OutputData.DisplayOrderPumpTrans(DisplayOrderIndex).ParamID
            ' Transient grids run from step 0 to TotalTimeSteps in steps of Frequency, covering
            ' every saved step.
            StartTimeStep = 0
            EndTimeStep = ComponentData.TransientControl.TotalTimeSteps
            TimeStepIncrement = ComponentData.TransientControl.Frequency
            ' Number of saved steps, which is also the number of grid rows each component takes
            ' up. For example, TotalTimeSteps 50 and Frequency 5 give 50 \ 5 + 1 = 11 rows per
            ' component.
            NextScenario = ComponentData.TransientControl.TotalTimeSteps \ ComponentData.TransientControl.Frequency + 1
        Case Output_Form.summarygridEnum.summarygridValveTrans
            LocalOutputObj = ComponentData.ValveTransSumOutputParams(OutputParameter)
            OldUnits = ComponentData.OutputData.DisplayOrderValveTrans(DisplayOrderIndex).OutputDisplayUnits
            ComponentData.OutputData.DisplayOrderValveTrans(DisplayOrderIndex).OutputDisplayUnits = NewUnits
            ParamID = ComponentData.OutputData.DisplayOrderValveTrans(DisplayOrderIndex).ParamID
            StartTimeStep = 0
            EndTimeStep = ComponentData.TransientControl.TotalTimeSteps
            TimeStepIncrement = ComponentData.TransientControl.Frequency
            NextScenario = ComponentData.TransientControl.TotalTimeSteps \ ComponentData.TransientControl.Frequency + 1
        Case Output_Form.summarygridEnum.summarygridHexTrans
            LocalOutputObj = ComponentData.HexTransSumOutputParams(OutputParameter)
            OldUnits = ComponentData.OutputData.DisplayOrderHexTrans(DisplayOrderIndex).OutputDisplayUnits
            ComponentData.OutputData.DisplayOrderHexTrans(DisplayOrderIndex).OutputDisplayUnits = NewUnits
            ParamID = ComponentData.OutputData.DisplayOrderHexTrans(DisplayOrderIndex).ParamID
            StartTimeStep = 0
            EndTimeStep = ComponentData.TransientControl.TotalTimeSteps
            TimeStepIncrement = ComponentData.TransientControl.Frequency
            NextScenario = ComponentData.TransientControl.TotalTimeSteps \ ComponentData.TransientControl.Frequency + 1
        Case Output_Form.summarygridEnum.summarygridTankTrans
            LocalOutputObj = ComponentData.TankTransSumOutputParams(OutputParameter)
            OldUnits = ComponentData.OutputData.DisplayOrderTankTrans(DisplayOrderIndex).OutputDisplayUnits
            ComponentData.OutputData.DisplayOrderTankTrans(DisplayOrderIndex).OutputDisplayUnits = NewUnits
            ParamID = ComponentData.OutputData.DisplayOrderTankTrans(DisplayOrderIndex).ParamID
            StartTimeStep = 0
            EndTimeStep = ComponentData.TransientControl.TotalTimeSteps
            TimeStepIncrement = ComponentData.TransientControl.Frequency
            NextScenario = ComponentData.TransientControl.TotalTimeSteps \ ComponentData.TransientControl.Frequency + 1
        ' Grids not listed here are left alone. The files opened above are released before
        ' leaving.
        Case Else
            If HaveMSFiles Then CloseMSOutputFiles()
            Exit Sub
        End Select

        ' No unit, or no change: the files are released and the grid is left as it is.
        If EmptyString(OldUnits) OrElse OldUnits = NewUnits Then
            If HaveMSFiles Then CloseMSOutputFiles()
            Exit Sub
        End If

        Dim rowind As Integer
        ' For steady grids this loop runs once. For transient grids it fetches and writes one
        ' block of values for each saved step.
        For TimeStep = StartTimeStep To EndTimeStep Step TimeStepIncrement
            Select Case SummaryGridIndex
            Case Output_Form.summarygridEnum.summarygridPump
                ' Whether viscous pump corrections exist is passed to the pump fetch, which takes
                ' it as an argument.
                PumpViscousCorrections = SolveMod.ViscousPumpCorrectionsExist(0)
                ' Steady fetches pass -1 and use the multi-scenario files when they are open.
                GetPumpSumOutputVars(MaxRowsInGrid, MSRowIndicies, Values, ParamID, NewUnits, -1, PumpViscousCorrections, True, TimeStep, HaveMSFiles)
            Case Output_Form.summarygridEnum.summarygridValve
                GetValveSumOutputVars(MaxRowsInGrid, MSRowIndicies, Values, ParamID, NewUnits, -1, True, TimeStep, HaveMSFiles)
            Case Output_Form.summarygridEnum.summarygridHex
                GetHexSumOutputVars(MaxRowsInGrid, MSRowIndicies, Values, ParamID, NewUnits, -1, True, TimeStep, HaveMSFiles)
            Case Output_Form.summarygridEnum.summarygridTank
                GetTankSumOutputVars(MaxRowsInGrid, MSRowIndicies, Values, ParamID, NewUnits, -1, True, TimeStep, HaveMSFiles)
            Case Output_Form.summarygridEnum.summarygridPumpTrans
                PumpViscousCorrections = SolveMod.ViscousPumpCorrectionsExist(0)
                ' Transient fetches pass 0 and False for the file flag, so they do not read the
                ' multi-scenario files opened above.
                GetPumpSumOutputVars(MaxRowsInGrid, MSRowIndicies, Values, ParamID, NewUnits, 0, PumpViscousCorrections, True, TimeStep, False)
            Case Output_Form.summarygridEnum.summarygridValveTrans
                GetValveSumOutputVars(MaxRowsInGrid, MSRowIndicies, Values, ParamID, NewUnits, 0, True, TimeStep, False)
            Case Output_Form.summarygridEnum.summarygridHexTrans
                GetHexSumOutputVars(MaxRowsInGrid, MSRowIndicies, Values, ParamID, NewUnits, 0, True, TimeStep, False)
            Case Output_Form.summarygridEnum.summarygridTankTrans
                GetTankSumOutputVars(MaxRowsInGrid, MSRowIndicies, Values, ParamID, NewUnits, 0, True, TimeStep, False)
            End Select

            ' get new max. and min. values
            Find_MaxMin_AbsoluteValues_In_Array(Values, MaxRowsInGrid, MaxVal, MinVal)

            With GlobalDeclarations.FORMOutput.GRDLST_Summary(SummaryGridIndex)
                For RowNumber = 1 To MaxRowsInGrid
                    ' Steady grids: the grid row is the summary row itself.
                    If NextScenario = 0 Then
                        rowind = RowNumber 'Single time step
                    Else
                        ' Transient grids: each component has a block of NextScenario rows, and
                        ' the step's position inside that block is TimeStep \ Frequency. With 11
                        ' rows per block and Frequency 5, component 3 at time step 20 goes to (3 -
                        ' 1) * 11 + 1 + 4 = 27.
                        rowind = (RowNumber - 1) * NextScenario + 1 + (TimeStep \ ComponentData.TransientControl.Frequency) 'Transient GetValues only returns 1 row which is all
                    End If

                    ' Numbers are formatted against the range; marker values below the threshold
                    ' get their status text instead.
                    If Values(RowNumber) > GetSpecialOutputFlags(0, True) Then
                        NewValue = FormattedNumber(Values(RowNumber), MaxVal, MinVal, ComponentData.OutputData.Digits)
                    Else
                        NewValue = GetSpecialOutputText(Values(RowNumber)) 'Fill in "No Solution", "Bypass", "Closed"
                    End If
                    .set_TextMatrix(rowind, col, NewValue)
                Next
            End With
        Next

        ' must also reset figure width
        With GlobalDeclarations.FORMOutput.GRDLST_Summary(SummaryGridIndex)
            ' The header is rebuilt once, after all steps, using the same width test as the other
            ' grids.
            .Row = 0
            .Col = col
            If ComponentData.OutputData.WrapHeaders = 0 Then
                .Text = LocalOutputObj.HeaderText(NewUnits)
            Else
                .Text = ""
                .AutoSizeCol(col)
                cwidth = .ColumnCollection(.Col).Width
                .Text = LocalOutputObj.HeaderNoUnits
                .AutoSizeCol(col)
                TwidthH = .ColumnCollection(.Col).Width
                If TwidthH > cwidth Then
                    .Text = LocalOutputObj.HeaderText3Lines(NewUnits)
                Else
                    .Text = LocalOutputObj(NewUnits)
                End If
            End If
            .AutoSizeCol(col)
            .Row = -1
            .Col = -1
            .TopRow = 1
            .LeftCol = 1
        End With

        ' Releases the files if they were opened, then lays the output form out again.
        If HaveMSFiles Then CloseMSOutputFiles()
        ArrangeFormOutput()
    End Sub

    Private Sub UnitChangeForm_KeyDown(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        If eventArgs.Modifiers = Keys.Control And eventArgs.KeyCode = Keys.K Then
        End If

    End Sub

    ''' <summary>
    ''' Maps the object type, and for summary tables also SummaryGridIndex, to the parameter
    ''' definition at OutputParameter. Types that are not listed, and summary grids that are not
    ''' listed, give Nothing.
    ''' </summary>
    Private Function GetOutputParameterObject(ObjType As ComponentData.objtypesEnum) As OutputParameter
        Select Case ObjType
            Case ComponentData.objtypesEnum.objtypePipe : Return ComponentData.PipeOutputParams(OutputParameter)
            Case ComponentData.objtypesEnum.objtypePipeTransient : Return ComponentData.PipeTransOutputParams(OutputParameter)
            Case ComponentData.objtypesEnum.objtypeJct : Return ComponentData.JctOutputParams(OutputParameter)
            Case ComponentData.objtypesEnum.objtypeJctTransient : Return ComponentData.JctTransOutputParams(OutputParameter)
            Case ComponentData.objtypesEnum.objtypePipeInternal : Return ComponentData.PipeInternalParams(OutputParameter)
            Case ComponentData.objtypesEnum.objtypePipeOptOutput : Return ComponentData.PipeOptOutputParams(OutputParameter)
            ' Force sets have a parameter definition here but no display-unit entry in
            ' GetParameterDisplayUnits and no grid routine in BTN_OK_Click.
            Case ComponentData.objtypesEnum.objtypeForceSet : Return ComponentData.ForceSumOutputParams(OutputParameter)
            Case ComponentData.objtypesEnum.objtypePipeHTOutput : Return ComponentData.PipeHTOutputParams(OutputParameter)
            ' A nested Select picks one of eight summary tables, four steady and four transient.
            Case ComponentData.objtypesEnum.objtypeSummaryTables
                Select Case SummaryGridIndex
                    Case Output_Form.summarygridEnum.summarygridPump : Return ComponentData.PumpSumOutputParams(OutputParameter)
                    Case Output_Form.summarygridEnum.summarygridValve : Return ComponentData.ValveSumOutputParams(OutputParameter)
                    Case Output_Form.summarygridEnum.summarygridHex : Return ComponentData.HexSumOutputParams(OutputParameter)
                    Case Output_Form.summarygridEnum.summarygridTank : Return ComponentData.TankSumOutputParams(OutputParameter)
                    Case Output_Form.summarygridEnum.summarygridPumpTrans : Return ComponentData.PumpTransSumOutputParams(OutputParameter)
                    Case Output_Form.summarygridEnum.summarygridValveTrans : Return ComponentData.ValveTransSumOutputParams(OutputParameter)
                    Case Output_Form.summarygridEnum.summarygridHexTrans : Return ComponentData.HexTransSumOutputParams(OutputParameter)
                    Case Output_Form.summarygridEnum.summarygridTankTrans : Return ComponentData.TankTransSumOutputParams(OutputParameter)
                    Case Else : Return Nothing
                End Select
            Case ComponentData.objtypesEnum.objtypeSlurryOutput : Return ComponentData.SlurryOutputParams(OutputParameter)
            Case ComponentData.objtypesEnum.objtypeSlurryTransient : Return ComponentData.SlurryTransOutputParams(OutputParameter)
        End Select
    End Function

    ''' <summary>
    ''' Returns the stored display unit for the current parameter, read from the same DisplayOrder
    ''' entry that the Change*Grid routine will overwrite. Unknown summary grids give "".
    ''' </summary>
    Private Function GetParameterDisplayUnits(ObjType As ComponentData.objtypesEnum) As String
        Select Case ObjType
            Case ComponentData.objtypesEnum.objtypePipe : Return ComponentData.OutputData.DisplayOrderPipe(DisplayOrderIndex).OutputDisplayUnits
            Case ComponentData.objtypesEnum.objtypePipeTransient : Return ComponentData.OutputData.DisplayOrderPipeTrans(DisplayOrderIndex).OutputDisplayUnits
            Case ComponentData.objtypesEnum.objtypeJct : Return ComponentData.OutputData.DisplayOrderJct(DisplayOrderIndex).OutputDisplayUnits
            Case ComponentData.objtypesEnum.objtypeJctTransient : Return ComponentData.OutputData.DisplayOrderJctTrans(DisplayOrderIndex).OutputDisplayUnits
            Case ComponentData.objtypesEnum.objtypePipeInternal : Return ComponentData.OutputData.DisplayOrderPipeInternal(DisplayOrderIndex).OutputDisplayUnits
            Case ComponentData.objtypesEnum.objtypePipeOptOutput : Return ComponentData.OutputData.DisplayOrderPipeOpt(DisplayOrderIndex).OutputDisplayUnits
            Case ComponentData.objtypesEnum.objtypePipeHTOutput : Return ComponentData.OutputData.DisplayOrderPipeHT(DisplayOrderIndex).OutputDisplayUnits
            Case ComponentData.objtypesEnum.objtypeSummaryTables
                Select Case SummaryGridIndex
                    Case Output_Form.summarygridEnum.summarygridPump : Return ComponentData.OutputData.DisplayOrderPumpSum(DisplayOrderIndex).OutputDisplayUnits
                    Case Output_Form.summarygridEnum.summarygridValve : Return ComponentData.OutputData.DisplayOrderValveSum(DisplayOrderIndex).OutputDisplayUnits
                    Case Output_Form.summarygridEnum.summarygridHex : Return ComponentData.OutputData.DisplayOrderHexSum(DisplayOrderIndex).OutputDisplayUnits
                    Case Output_Form.summarygridEnum.summarygridTank : Return ComponentData.OutputData.DisplayOrderTankSum(DisplayOrderIndex).OutputDisplayUnits
                    Case Output_Form.summarygridEnum.summarygridPumpTrans : Return ComponentData.OutputData.DisplayOrderPumpTrans(DisplayOrderIndex).OutputDisplayUnits
                    Case Output_Form.summarygridEnum.summarygridValveTrans : Return ComponentData.OutputData.DisplayOrderValveTrans(DisplayOrderIndex).OutputDisplayUnits
                    Case Output_Form.summarygridEnum.summarygridHexTrans : Return ComponentData.OutputData.DisplayOrderHexTrans(DisplayOrderIndex).OutputDisplayUnits
                    Case Output_Form.summarygridEnum.summarygridTankTrans : Return ComponentData.OutputData.DisplayOrderTankTrans(DisplayOrderIndex).OutputDisplayUnits
                    Case Else : Return ""
                End Select
            Case ComponentData.objtypesEnum.objtypeSlurryOutput : Return ComponentData.OutputData.DisplayOrderSlurry(DisplayOrderIndex).OutputDisplayUnits
            Case ComponentData.objtypesEnum.objtypeSlurryTransient : Return ComponentData.OutputData.DisplayOrderSlurryTrans(DisplayOrderIndex).OutputDisplayUnits
        End Select
    End Function

    ''' <summary>
    ''' Runs at form load. It finds the parameter definition and its current unit, shows the header
    ''' and description, fills the unit list and selects the current unit. In sizing mode it changes
    ''' the layout and adds the diameter units to the list.
    ''' </summary>
    Private Sub Load_Values()
        LST_Units.BindStart()
        LST_Units.BindEnd()
        ' LocalOutputObj is set here, and every later routine depends on it for the unit type and
        ' header text.
        LocalOutputObj = GetOutputParameterObject(mvarObjType)
        Dim OutputUnits As String = GetParameterDisplayUnits(mvarObjType)
        Dim success As Boolean

        'Trap the Output Pressure with elevation variation
        Dim UnitFamily As Integer
        ' When ambient pressure varies with elevation, pressure-family units cannot be changed
        ' from this dialog. The form is hidden, the user is told to use Output Control instead,
        ' and the dialog ends with Cancel.
        If ComponentData.SystemData.AmbientPressureVariation > AmbientPressureVariationEnum.None_ Then 'Variation in ambient pressure is activated
            ' The unit family is worked out from the current unit name, so only pressure
            ' parameters are blocked.
            UnitFamily = GetUnitFamilyIndexFromUnitName(OutputUnits)
            If UnitFamily <> UnitFamilyEnum.PressureUnitType Then
                'Do nothing
            Else
                Me.Hide()
                ShowMessage("Cannot change pressure units if the ambient pressure varies with elevation. Please change the units in Output Control.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                DialogResult = Windows.Forms.DialogResult.Cancel
                Close()
            End If
        End If

        ' If the object type has no parameter definition, the labels and the list stay empty.
        If LocalOutputObj IsNot Nothing Then
            With LocalOutputObj
                ' The header text shows the current unit, so the label matches the grid column the
                ' user clicked.
                LBL_Grid.Text = .HeaderText(OutputUnits)
                LBL_Description.Text = .Description
                ' UnitType -1 means the parameter has no units. The list stays empty and sizing
                ' setup is skipped.
                If .UnitType = -1 Then Exit Sub
                ' Fills the list with every unit of the parameter's unit type.
                LoadUnitsInList(LST_Units, .UnitType, True)
                ' Selects the current unit, so pressing OK without choosing leaves the column
                ' unchanged.
                success = Change_ListBox_ListIndex(LST_Units, OutputUnits, False, False, False)
            End With 'LocalOutputObj
        End If

        ' Sizing mode replaces the layout and appends the diameter units that BTN_OK_Click maps
        ' back to internal names.
        If mvarFormUsage = formusageEnum.formUsageSizingCostDB Then 'Setup for sizing and costing page
            Call SetupFormForSizingCDBUsage()
            ' ObjType -1 lists the diameter family and 0 the small-diameter family, the same split
            ' BTN_OK_Click uses.
            If ObjType = -1 Then
                With Units_Mod.UnitFamily(UnitTypeEnum.DiameterUnitType)
                    Dim i As Integer
                    For i = 1 To Units_Mod.UnitFamily(UnitTypeEnum.DiameterUnitType).NumUnits
                        ' Each unit is added by its alternate name, with its 1-based position in
                        ' the family as the item's value.
                        LST_Units.RENVEVIAListAdd(.UnitType(i).AlternateUnit, i)
                    Next i
                End With
            ElseIf ObjType = 0 Then
                With Units_Mod.UnitFamily(UnitTypeEnum.DiameterSmallUnitType)
                    Dim i As Integer
                    For i = 1 To Units_Mod.UnitFamily(UnitTypeEnum.DiameterSmallUnitType).NumUnits
                        LST_Units.RENVEVIAListAdd(.UnitType(i).AlternateUnit, i)
                    Next i
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' Compacts the dialog for sizing use. Only the unit list and the OK and Cancel buttons stay
    ''' visible.
    ''' </summary>
    Private Sub SetupFormForSizingCDBUsage()
        ' LBL_Grid doubles as the return value. It holds "cancel" until BTN_OK_Click replaces it
        ' with the chosen unit.
        If ObjType = -1 Then
            LBL_Grid.Text = "cancel"
        ElseIf ObjType = 0 Then
            LBL_Grid.Text = "cancel"
        End If
        ' The list and OK move up into the space of the hidden description label, and Cancel sits
        ' 5 pixels below OK.
        LST_Units.Top = LBL_Description.Top
        BTN_OK.Top = LBL_Description.Top
        BTN_Cancel.Top = BTN_OK.Bottom + 5
        ' Fixed height for this compact layout.
        Me.Height = 140
        LBL_Description.Visible = False
        LBL_Grid.Visible = False
        BTN_UsePreferred.Visible = False

    End Sub


    ''' <summary>
    ''' A double-click on a unit is the same as selecting it and pressing OK.
    ''' </summary>
    Private Sub LST_Units_DoubleClick(eventSender As System.Object, eventArgs As System.EventArgs) Handles LST_Units.DoubleClick
        BTN_OK_Click(BTN_OK, New System.EventArgs())
    End Sub

	''' <summary>
	''' Rewrites one column of the transient pipe grid. Each visible pipe has a block of rows, one
	''' for each saved time step, and every saved step is fetched again in the new unit.
	''' </summary>
	Private Sub ChangePipeTransientGrid()
		Dim RowNumber As Integer
		Dim col As Integer
		Dim i As Integer
		Dim NewUnits, OldUnits As String
		Dim NewValue As String
		Dim OldConversionFactor As Single
		Dim MaxVal, MinVal As Single
		Dim cwidth As Integer
		Dim TwidthH As Integer
		Dim texth As String
		Dim PipeRow, PipeIndex As Integer
		Dim ParamID As Integer
		Dim MaxPipeRows, MaxPipeIndex As Integer
		Dim JctIndex, TimeStep As Integer
		Dim EvenDivDigitsText As String
		Dim errcode As Integer
		Dim Values() As Double
		Dim NextScenario As Integer

		' The column shared by every time-step row below.
		col = ChangeColumn

		OldUnits = ComponentData.OutputData.DisplayOrderPipeTrans(DisplayOrderIndex).OutputDisplayUnits
        ' Parameters without units store an empty string and are never converted.
        If EmptyString(OldUnits) Then Exit Sub

		' Same mapping from list text to internal unit as the steady routines. An unchanged unit
		' leaves everything untouched.
		NewUnits = If(String.IsNullOrEmpty(LST_Units.Text), "", GetRENVEVIAInternalUnit(LocalOutputObj.UnitType, LST_Units.Text.Trim))
		If OldUnits = NewUnits Then Exit Sub

		'Update the default display screen units
		ComponentData.OutputData.DisplayOrderPipeTrans(DisplayOrderIndex).OutputDisplayUnits = NewUnits

		' Result ID fetched for every time step below.
		ParamID = ComponentData.OutputData.DisplayOrderPipeTrans(DisplayOrderIndex).ParamID

		Dim ParamText As String


        ' Collects the indices of pipes hidden from the output. The array is 1-based and grows by
        ' one for each hidden pipe. If no pipe is hidden, it is never created and the loops over
        ' it do not run.
        Dim DeletedPipeCount As Integer = 0
        Dim DeletedPipe As Integer()

        'Determine the pipes hidden from the output
        For PipeRow = 1 To GlobalDeclarations.MaxPipeIndex
            ' Rows are visited in display order, and each is mapped to its pipe index.
            PipeIndex = SolveMod.PipeIndexFromRow(PipeRow)
            If Not GlobalDeclarations.PipeObj(PipeIndex).ShowInOutput Then
                DeletedPipeCount += 1
                ReDim Preserve DeletedPipe(DeletedPipeCount)
                DeletedPipe(DeletedPipeCount) = PipeIndex
            End If
        Next

		' This routine opens the output files unconditionally and closes them at its end.
		OpenMSOutputFiles()

        ' Rows per pipe block. For example, TotalTimeSteps 100 and Frequency 10 give 100 \ 10 + 1
        ' = 11.
        Dim MaxTimeSteps As Integer = ComponentData.TransientControl.TotalTimeSteps \ ComponentData.TransientControl.Frequency + 1

		With GlobalDeclarations.FORMOutput.GRD_TransientPipeOutput
			' Visits each saved step: 0, Frequency, 2 * Frequency, and so on, up to
			' TotalTimeSteps.
			For TimeStep = 0 To ComponentData.TransientControl.TotalTimeSteps Step ComponentData.TransientControl.Frequency

                ' Created again for each step and indexed by pipe index (not grid row), filled for
                ' the whole network in the new unit.
                ReDim Values(GlobalDeclarations.MaxPipeIndex)
                GetPipeOutputVars(Values, ParamID, NewUnits, 0, False, True, TimeStep, True)

                'Set the original Values Array invalid Pipe values to -1E30
                For PipeRow = 1 To DeletedPipeCount
                    ' Hidden pipes get -1.0E+30 before the max/min scan, replacing whatever value
                    ' was fetched for them.
                    Values(DeletedPipe(PipeRow)) = -1.0E+30
                Next

                ' get new max. and min. values
                Find_MaxMin_AbsoluteValues_In_Array(Values, GlobalDeclarations.MaxPipeIndex, MaxVal, MinVal)

				' Counts only visible pipes, so hidden pipes take up no block in the grid.
				Dim iRow As Integer = 0
                For PipeRow = 1 To GlobalDeclarations.MaxPipeIndex
                    PipeIndex = SolveMod.PipeIndexFromRow(PipeRow)
                    ' Only pipes shown in the output get a grid row.
                    If GlobalDeclarations.PipeObj(PipeIndex).ShowInOutput <> 0 Then
                        iRow += 1
                        'rowind for each time step
                        RowNumber = (iRow - 1) * MaxTimeSteps + 1 + (TimeStep \ ComponentData.TransientControl.Frequency)

                        ' Parameter ID 89 uses scientific notation with Digits significant
                        ' figures; for example, Digits = 3 gives "0.00E+00".
                        If ParamID = 89 Then
                            EvenDivDigitsText = "0." & New String("0"c, ComponentData.OutputData.Digits - 1) & "E+00"
                            NewValue = Format(Values(PipeIndex), EvenDivDigitsText)
                        Else
                            ' Values above the threshold are numbers. For a marker value, a pipe
                            ' whose solution status is not good shows the localized "No Solution";
                            ' otherwise the marker's own text is shown.
                            If Values(PipeIndex) > GetSpecialOutputFlags(0, True) Then
                                NewValue = FormattedNumber(Values(PipeIndex), MaxVal, MinVal, ComponentData.OutputData.Digits)
                            ElseIf GlobalDeclarations.PipeObj(PipeIndex).SolutionStatus <> solutionstatusType.solutionGood Then
                                NewValue = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_STATUS, "No Solution", "", "", "", "", "", "")
                            Else
                                NewValue = GetSpecialOutputText(Values(PipeIndex))
                            End If
                        End If
                    End If
                    ' Writes the formatted text into this pipe's row for the current step.
                    .set_TextMatrix(RowNumber, col, NewValue)
                Next
            Next
        End With

        ' must also reset figure width
        With GlobalDeclarations.FORMOutput.GRD_TransientPipeOutput
            ' Header rebuilt once after all steps, with the same width test used for the other
            ' grids.
            .Row = 0
            .Col = col
            If ComponentData.OutputData.WrapHeaders = 0 Then
                .Text = ComponentData.PipeTransOutputParams(OutputParameter).HeaderText(NewUnits)
            Else
                .Text = ""
                .AutoSizeCol(col)
                cwidth = .ColumnCollection(.Col).Width
                .Text = ComponentData.PipeTransOutputParams(OutputParameter).HeaderNoUnits
                .AutoSizeCol(col)
                TwidthH = .ColumnCollection(.Col).Width
                If TwidthH > cwidth Then
                    .Text = ComponentData.PipeTransOutputParams(OutputParameter).HeaderText3Lines(NewUnits)
                Else
                    .Text = ComponentData.PipeTransOutputParams(OutputParameter)(NewUnits)
                End If
            End If
            .AutoSizeCol(col)
            .Row = -1
            .Col = -1
			.TopRow = 1
			.LeftCol = 1
		End With

        ' Releases the output files opened above and lays out the output form again.
        CloseMSOutputFiles()
        ArrangeFormOutput()
    End Sub

	''' <summary>
	''' Rewrites one column of the transient junction grid, laid out like the transient pipe grid: a
	''' block of rows for each visible junction, with one row per saved time step.
	''' </summary>
	Private Sub ChangeJctTransientGrid()
		Dim RowNumber As Integer
		Dim col As Integer
		Dim i As Integer
		Dim NewUnits, OldUnits As String
		Dim NewValue As String
		Dim OldConversionFactor As Single
		Dim MaxVal, MinVal As Single
		Dim cwidth As Integer
		Dim TwidthH As Integer
		Dim texth As String
		Dim JctRow, JctIndex As Integer
		Dim ParamID As Integer
		Dim MaxJctRows, MaxJctIndex As Integer
		Dim JctObjType, TimeStep As Integer
		Dim errcode As Integer
		Dim Values() As Double
		Dim NextScenario As Integer

		col = ChangeColumn

        ' An empty stored unit or an unchanged selection leaves the grid and the stored unit as
        ' they are.
        OldUnits = ComponentData.OutputData.DisplayOrderJctTrans(DisplayOrderIndex).OutputDisplayUnits
        If EmptyString(OldUnits) Then Exit Sub

        NewUnits = If(String.IsNullOrEmpty(LST_Units.Text), "", GetRENVEVIAInternalUnit(LocalOutputObj.UnitType, LST_Units.Text.Trim))
        If OldUnits = NewUnits Then Exit Sub

		'Update the default display screen units
		ComponentData.OutputData.DisplayOrderJctTrans(DisplayOrderIndex).OutputDisplayUnits = NewUnits

		ParamID = ComponentData.OutputData.DisplayOrderJctTrans(DisplayOrderIndex).ParamID

		Dim ParamText As String


        ' Indices of junctions hidden from the output, held in a 1-based array that grows one
        ' element at a time.
        Dim DeletedJctCount As Integer = 0
        Dim DeletedJct As Integer()

        'Determine the junctions hidden from the output
        For JctRow = 1 To GlobalDeclarations.MaxJctIndex
            JctIndex = SolveMod.JctIndexFromRow(JctRow)
            If Not GlobalDeclarations.JctObj(JctIndex).ShowInOutput Then
                DeletedJctCount += 1
                ReDim Preserve DeletedJct(DeletedJctCount)
                DeletedJct(DeletedJctCount) = JctIndex
            End If
        Next


        ' Opened on every run of this routine and closed at its end.
        OpenMSOutputFiles()

		' Rows in each junction's block, which is also the number of saved steps.
		Dim MaxTimeSteps As Integer = ComponentData.TransientControl.TotalTimeSteps \ ComponentData.TransientControl.Frequency + 1

		' get new max. and min. values
		With GlobalDeclarations.FORMOutput.GRD_JunctionTransient
			For TimeStep = 0 To ComponentData.TransientControl.TotalTimeSteps Step ComponentData.TransientControl.Frequency

                ' Indexed by junction index and created again for each saved step, filled in the
                ' new unit.
                ReDim Values(GlobalDeclarations.MaxJctIndex)
                GetJctOutputVars(Values, ParamID, NewUnits, 0, True, TimeStep, True, 3, True)

                'Set the original Values Array invalid junction values to -1E30
                For JctRow = 1 To DeletedJctCount
                    ' Hidden junctions are set to -1.0E+30 before their step's max/min is taken.
                    Values(DeletedJct(JctRow)) = -1.0E+30
                Next

                Find_MaxMin_AbsoluteValues_In_Array(Values, GlobalDeclarations.MaxJctIndex, MaxVal, MinVal)

				Dim iRow As Integer = 0
                ' Grid order follows JctIndexFromRow, and iRow counts only visible junctions to
                ' find each block.
                For JctRow = 1 To GlobalDeclarations.MaxJctIndex
                    JctIndex = SolveMod.JctIndexFromRow(JctRow)
                    If GlobalDeclarations.JctObj(JctIndex).ShowInOutput <> 0 Then
                        iRow += 1
                        'Rowind for current timestep
                        RowNumber = (iRow - 1) * MaxTimeSteps + 1 + (TimeStep \ ComponentData.TransientControl.Frequency) 'Transient GetValues only returns 1 row which is all

                        ' Numbers are formatted against this step's range. For marker values, a
                        ' junction without a good solution shows "No Solution"; otherwise the
                        ' marker's text is shown.
                        If Values(JctIndex) > GetSpecialOutputFlags(0, True) Then
                            NewValue = FormattedNumber(Values(JctIndex), MaxVal, MinVal, ComponentData.OutputData.Digits)
                        ElseIf GlobalDeclarations.JctObj(JctIndex).SolutionStatus <> solutionstatusType.solutionGood Then
                            NewValue = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_STATUS, "No Solution", "", "", "", "", "", "")
                        Else
                            NewValue = GetSpecialOutputText(Values(JctIndex)) 'Fill in "No Solution", "Bypass", "Closed"
                        End If
                    End If
                    .set_TextMatrix(RowNumber, col, NewValue)
                Next
            Next
        End With

        ' must also reset figure width
        With GlobalDeclarations.FORMOutput.GRD_JunctionTransient
            ' The header gets the new unit, with the same blank/unit-less width test deciding
            ' between the three-line and default forms.
            .Row = 0
            .Col = col
            If ComponentData.OutputData.WrapHeaders = 0 Then
                .Text = ComponentData.JctTransOutputParams(OutputParameter).HeaderText(NewUnits)
            Else
                .Text = ""
                .AutoSizeCol(col)
                cwidth = .ColumnCollection(.Col).Width
                .Text = ComponentData.JctTransOutputParams(OutputParameter).HeaderNoUnits
                .AutoSizeCol(col)
                TwidthH = .ColumnCollection(.Col).Width
                If TwidthH > cwidth Then
                    .Text = ComponentData.JctTransOutputParams(OutputParameter).HeaderText3Lines(NewUnits)
                Else
                    .Text = ComponentData.JctTransOutputParams(OutputParameter)(NewUnits)
                End If
            End If
            .AutoSizeCol(col)
            .Row = -1
            .Col = -1
			.TopRow = 1
			.LeftCol = 1
		End With

        ' Closes the output files opened by this routine and lays out the output form again.
        CloseMSOutputFiles()
        ArrangeFormOutput()
    End Sub

    ''' <summary>
    ''' Converts one column of the pipe internal grid by reading the text already shown in it.
    ''' Special words are kept as marker values; numbers are parsed, converted from the old unit to
    ''' the new and reformatted.
    ''' </summary>
    Private Sub ChangePipeInternalGrid()
        Dim i As Integer
        Dim conv As Single
        Dim istart As Integer
        Dim iend As Integer
        Dim ival As Single
        Dim jval As Single
        Dim i_tb As Integer
        Dim OldU As String
        Dim NewUnits As String

        Dim NewValue As String
        Dim MaxVal As Single
        Dim MinVal As Single
        Dim istr As String
        Dim jstr As String
        Dim col As Integer
        Dim ccol As Integer
        Dim Values() As Double
        Dim rows As Integer
        Dim message As String
        Dim tempstr As String
        Dim pumptype1 As Integer
        Dim pipe_Renamed As Integer
        Dim unitf As UnitFamily_Cls
        Dim u_index As Integer
        Dim tempunits As String
        Dim celllength As Integer
        Dim units As String
        Dim j As Integer
        Dim tb As Single
        Dim flow As Single
        Dim row_Renamed As Integer
        Dim abs_eff As Single
        Dim cost_name As String
        Dim dollarstr As String
        Dim chartnum As Integer
        Dim chart_scalar As Single
        Dim cost_monetary_english As String
        Dim major_unit As Integer
        Dim fontname As String
        Dim fontsize As Single
        Dim dval As Single
        Dim currentval As Double
        Dim success As Boolean
        Dim tf As Double
        Dim items As Integer
        Dim cursorposition As Integer
        Dim locale As Integer
        Dim opt As Integer
        Dim MaxCellLength As Integer
        Dim k As Integer
        Dim kc As Integer
        Dim BTstrings() As String

        col = ChangeColumn

        ' The stored unit is the old unit that the displayed numbers are in.
        OldU = ComponentData.OutputData.DisplayOrderPipeInternal(DisplayOrderIndex).OutputDisplayUnits

        If EmptyString(OldU) Then Exit Sub

        ' An empty selection maps to "". When the new unit equals the old one, the routine stops
        ' before anything is stored.
        NewUnits = If(String.IsNullOrEmpty(LST_Units.Text), "", GetRENVEVIAInternalUnit(LocalOutputObj.UnitType, LST_Units.Text.Trim))
        If OldU = NewUnits Then Exit Sub
        ComponentData.OutputData.DisplayOrderPipeInternal(DisplayOrderIndex).OutputDisplayUnits = NewUnits

        ' Data rows only; the array is indexed by grid row.
        rows = GlobalDeclarations.FORMOutput.GRD_PipeInternal.Rows - 1
        ReDim Values(rows)

        ' get new max. and min. values
        With GlobalDeclarations.FORMOutput.GRD_PipeInternal
            For i = 1 To rows
                ' Conversion works on the displayed text, so it carries the precision of that text
                ' rather than the full result.
                tempstr = .get_TextMatrix(i, col)

                ' Localized status words are turned back into flag values, so the formatting pass
                ' below writes them out again unchanged.
                If tempstr = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "N/A", "", "", "", "", "", "") Then
                    Values(i) = GetSpecialOutputFlags(3, False)
                ElseIf tempstr = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_STATUS, "No Solution", "", "", "", "", "", "") Then
                    Values(i) = GetSpecialOutputFlags(4, False)     '"No Solution"
                ElseIf tempstr = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "See General", "", "", "", "", "", "") Then
                    Values(i) = GetSpecialOutputFlags(1, False)     '"See General"
                ElseIf tempstr = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "See Losses", "", "", "", "", "", "") Then
                    Values(i) = GetSpecialOutputFlags(2, False)    '"See Losses"
                Else
                    ' The conversion used depends on the parameter's unit type.
                    Select Case ComponentData.PipeInternalParams(OutputParameter).UnitType
                        Case UnitTypeEnum.PressureUnitType, UnitTypeEnum.PressureHeadUnitType, UnitTypeEnum.PressureHeadLowUnitType
                            ' Thousands separators are stripped before parsing, so displayed
                            ' values such as "1,234.5" parse correctly.
                            jval = CSingle(CommonStrings.StripThousandSep(tempstr), False, False)
                            Values(i) = ConvertPressure(jval, OldU, NewUnits, -1)
                        ' Temperature goes through its own routine, because temperature scales
                        ' have offsets and cannot use a single factor.
                        Case UnitTypeEnum.TemperatureUnitType
                            jval = CSingle(CommonStrings.StripThousandSep(tempstr), False, False)
                            Values(i) = ConvertTemperature(jval, OldU, NewUnits)
                        Case UnitTypeEnum.FlowrateUnitType
                            ' For these database sources with concentration balance on, a change
                            ' to or from a standard/normal flow unit converts through a mass flow
                            ' for that row's pipe. Any other flow change uses a plain factor.
                            If (ComponentData.SystemData.DatabaseSource = 2 Or ComponentData.SystemData.DatabaseSource = 3 Or ComponentData.SystemData.DatabaseSource = 6) And ComponentData.SolutionData.ConcentrationBalance Then 'The flow results are set by the code
                                If IsStdNormFlow(OldU) OrElse IsStdNormFlow(NewUnits) Then
                                    ' RowData holds the pipe index, which the mass-flow conversion
                                    ' needs.
                                    row_Renamed = CInt(.get_RowData(i))
                                    ' The factor is old unit to lbm/s times lbm/s to the new unit,
                                    ' so it can differ from one row to the next.
                                    conv = Convert_To_lbm_s(OldU, row_Renamed, -1) * Convert_from_lbm_s(NewUnits, row_Renamed, -1, -1)
                                    Values(i) = conv * CSingle(CommonStrings.StripThousandSep(tempstr), False, False)
                                Else
                                    conv = GetConversionFactor(ComponentData.PipeInternalParams(OutputParameter).UnitType, OldU, NewUnits)
                                    Values(i) = conv * CSingle(CommonStrings.StripThousandSep(tempstr), False, False)
                                End If
                            Else
                                conv = GetConversionFactor(ComponentData.PipeInternalParams(OutputParameter).UnitType, OldU, NewUnits)
                                Values(i) = conv * CSingle(CommonStrings.StripThousandSep(tempstr), False, False)
                            End If
                        Case Else 'FlowRateUnits, LengthUnits, PipeDiaUnits, VelocityUnits, PowerUnits, EnergyUnits
                            ' one of the flowrate-type units
                            conv = GetConversionFactor(ComponentData.PipeInternalParams(OutputParameter).UnitType, OldU, NewUnits)
                            Values(i) = conv * CSingle(CommonStrings.StripThousandSep(tempstr), False, False)
                    End Select
                End If
            Next i

            ' The range over the converted column, shared by every cell when formatting.
            Find_MaxMin_AbsoluteValues_In_Array(Values, rows, MaxVal, MinVal)

            ' now add all values to the main grid, and to the appropriate component(s)
            For i = 1 To rows
                ' Numbers above the threshold are formatted; marker values are written back as
                ' their status text.
                If Values(i) > GetSpecialOutputFlags(0, True) Then
                    .set_TextMatrix(i, col, FormattedNumber(Values(i), MaxVal, MinVal, ComponentData.OutputData.Digits))
                Else
                    .set_TextMatrix(i, col, GetSpecialOutputText(Values(i))) 'Fill in "No Solution", "Bypass", "Closed"
                End If
            Next i

            ' we need to reset the figure width and column heading for the altered column ONLY
            .Row = 0
            ' The header edit uses the grid's current column (.Col), not col.
            If ComponentData.OutputData.WrapHeaders = 0 Then
                .Text = ComponentData.PipeInternalParams(OutputParameter).HeaderText(NewUnits)
            Else
                .Text = ""
                ' A blank header is measured, then the unit-less header is measured. If the header
                ' is wider than the data, the three-line header with units is used; otherwise the
                ' default indexed form is used.
                .AutoSizeCol(.Col)
                istart = .ColumnCollection(.Col).Width
                .Text = ComponentData.PipeInternalParams(OutputParameter).HeaderNoUnits
                .AutoSizeCol(.Col)
                iend = .ColumnCollection(.Col).Width
                If iend > istart Then
                    .Text = ComponentData.PipeInternalParams(OutputParameter).HeaderText3Lines(NewUnits)
                Else
                    .Text = ComponentData.PipeInternalParams(OutputParameter)(NewUnits)
                End If
            End If
            .AutoSizeCol(.Col)
            ' Clears the cursor and scrolls to the first data cell before relaying out the form.
            .Row = -1
            .Col = -1
            .TopRow = 1
            .LeftCol = 1
        End With

        ArrangeFormOutput()
    End Sub



    ''' <summary>
    ''' Converts the clicked column of the pipe optimization grid in place by parsing its displayed
    ''' text. It works through the grid cursor, so the column must be set before any cell is read.
    ''' </summary>
    Private Sub ChangePipeOptOutputGrid()
        Dim i As Integer
        Dim conv As Single
        Dim istart As Integer
        Dim iend As Integer
        Dim ival As Single
        Dim jval As Single
        Dim i_tb As Integer
        Dim OldU As String
        Dim NewUnits As String

        Dim NewValue As String
        Dim MaxVal As Single
        Dim MinVal As Single
        Dim istr As String
        Dim jstr As String
        Dim col As Integer
        Dim ccol As Integer
        Dim Values() As Double, rows As Integer
        Dim message As String
        Dim tempstr As String
        Dim Len_Renamed As Single
        Dim p_index As Integer
        Dim pump As Integer
        Dim pumptype1 As Integer
        Dim pipe_Renamed As Integer
        Dim unitf As UnitFamily_Cls
        Dim u_index As Integer
        Dim tempunits As String
        Dim celllength As Integer
        Dim units As String
        Dim j As Integer
        Dim tb As Single
        Dim flow As Single
        Dim row_Renamed As Integer
        Dim abs_eff As Single
        Dim cost_name As String
        Dim dollarstr As String
        Dim chartnum As Integer
        Dim chart_scalar As Single
        Dim cost_monetary_english As String
        Dim major_unit As Integer
        Dim fontname As String
        Dim fontsize As Single
        Dim dval As Single
        Dim currentval As Double
        Dim success As Boolean
        Dim tf As Double
        Dim items As Integer
        Dim cursorposition As Integer
        Dim locale As Integer
        Dim opt As Integer
        Dim MaxCellLength As Integer

        With GlobalDeclarations.FORMOutput.GRD_PipeOptOutput
            ' The column comes from the last mouse-down on this grid, not from ChangeColumn, and
            ' every .Text read and write below uses it.
            .Col = .MouseDownCol
        End With

        ' The new internal unit comes from the list text through the parameter's unit type.
        NewUnits = If(String.IsNullOrEmpty(LST_Units.Text), "", GetRENVEVIAInternalUnit(LocalOutputObj.UnitType, LST_Units.Text.Trim))

        OldU = ComponentData.OutputData.DisplayOrderPipeOpt(DisplayOrderIndex).OutputDisplayUnits

        ' Parameters without units are skipped. No check for an unchanged unit is made here.
        If EmptyString(OldU) Then Exit Sub

        ' The stored unit is replaced before the cells are converted, and the old unit is kept in
        ' OldU.
        ComponentData.OutputData.DisplayOrderPipeOpt(DisplayOrderIndex).OutputDisplayUnits = NewUnits
        ' One factor for the whole column, used for every unit type except pressure and
        ' temperature.
        conv = GetConversionFactor(ComponentData.PipeOptOutputParams(OutputParameter).UnitType, OldU, NewUnits)

        rows = GlobalDeclarations.FORMOutput.GRD_PipeOptOutput.Rows - 1
        ReDim Values(rows)

        ' get new max. and min. values
        With GlobalDeclarations.FORMOutput.GRD_PipeOptOutput
            For i = 1 To rows
                ' Moving .Row with the column fixed lets .Text read each cell of that column.
                .Row = i
                tempstr = .Text
                ' Known status words become flag values, so the write pass restores them as text.
                If tempstr = GetSpecialOutputTextNA() Then
                    Values(i) = GetSpecialOutputFlags(3, False)
                ElseIf tempstr = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_STATUS, "No Solution", "", "", "", "", "", "") Then
                    Values(i) = GetSpecialOutputFlags(4, False) '"No Solution"
                ElseIf tempstr = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "See General", "", "", "", "", "", "") Then
                    Values(i) = GetSpecialOutputFlags(1, False) '"See General"
                ElseIf tempstr = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "See Losses", "", "", "", "", "", "") Then
                    Values(i) = GetSpecialOutputFlags(2, False) '"See Losses"
                Else
                    Select Case ComponentData.PipeOptOutputParams(OutputParameter).UnitType
                        Case UnitTypeEnum.PressureUnitType, UnitTypeEnum.PressureHeadUnitType, UnitTypeEnum.PressureHeadLowUnitType
                            jval = CSingle(CommonStrings.StripThousandSep(.Text), False, False)
                            Values(i) = ConvertPressure(jval, OldU, NewUnits, -1)
                        Case UnitTypeEnum.TemperatureUnitType
                            jval = CSingle(CommonStrings.StripThousandSep(.Text), False, False)
                            Values(i) = ConvertTemperature(jval, OldU, NewUnits)
                        ' Any other unit type scales the parsed number by the single factor.
                        Case Else
                            Values(i) = conv * CSingle(CommonStrings.StripThousandSep(.Text), False, False)
                    End Select
                End If
            Next i

            ' The range over the converted values, used to format every cell the same way.
            Find_MaxMin_AbsoluteValues_In_Array(Values, rows, MaxVal, MinVal)

            ' now add all values to the main grid, and to the appropriate component(s)
            For i = 1 To rows
                ' The cursor is moved down the same column to write each converted value back.
                .Row = i
                If Values(i) > GetSpecialOutputFlags(0, True) Then
                    .Text = FormattedNumber(Values(i), MaxVal, MinVal, ComponentData.OutputData.Digits)
                Else
                    .Text = GetSpecialOutputText(Values(i)) 'Fill in "No Solution", "Bypass", "Closed"
                End If
            Next i

            ' we need to reset the figure width and column heading for the altered column ONLY
            .Row = 0
            If ComponentData.OutputData.WrapHeaders = 0 Then
                .Text = ComponentData.PipeOptOutputParams(OutputParameter).HeaderText(NewUnits)
            Else
                .Text = ""
                ' Autosizes all columns, not just this one, when measuring the blank and unit-less
                ' headers.
                .AutoSizeCols()
                istart = FORMOutput.GRD_PipeOptOutput.ColumnCollection(.Col).Width
                .Text = ComponentData.PipeOptOutputParams(OutputParameter).HeaderNoUnits
                .AutoSizeCols()
                iend = FORMOutput.GRD_PipeOptOutput.ColumnCollection(.Col).Width
                If iend > istart Then
                    .Text = ComponentData.PipeOptOutputParams(OutputParameter).HeaderText3Lines(NewUnits)
                Else
                    .Text = ComponentData.PipeOptOutputParams(OutputParameter)(NewUnits)
                End If
            End If
            .AutoSizeCols()
            .Row = -1
            .Col = -1
            .TopRow = 1
            .LeftCol = 1
        End With

        ArrangeFormOutput()
    End Sub


    ''' <summary>
    ''' Converts the clicked column of the pipe heat-transfer grid in place, the same way as the
    ''' optimization grid: status words are kept, numbers are parsed and converted, and the column's
    ''' header is rebuilt.
    ''' </summary>
    Private Sub ChangePipeHTOutputGrid()
        Dim i As Integer
        Dim conv As Single
        Dim istart As Integer
        Dim iend As Integer
        Dim ival As Single
        Dim jval As Single
        Dim i_tb As Integer
        Dim OldU As String
        Dim NewUnits As String

        Dim NewValue As String
        Dim MaxVal As Single
        Dim MinVal As Single
        Dim istr As String
        Dim jstr As String
        Dim col As Integer
        Dim ccol As Integer
        Dim Values() As Double, rows As Integer
        Dim message As String
        Dim tempstr As String
        Dim Len_Renamed As Single
        Dim p_index As Integer
        Dim pump As Integer
        Dim pumptype1 As Integer
        Dim pipe_Renamed As Integer
        Dim unitf As UnitFamily_Cls
        Dim u_index As Integer
        Dim tempunits As String
        Dim celllength As Integer
        Dim units As String
        Dim j As Integer
        Dim tb As Single
        Dim flow As Single
        Dim row_Renamed As Integer
        Dim abs_eff As Single
        Dim cost_name As String
        Dim dollarstr As String
        Dim chartnum As Integer
        Dim chart_scalar As Single
        Dim cost_monetary_english As String
        Dim major_unit As Integer
        Dim fontname As String
        Dim fontsize As Single
        Dim dval As Single
        Dim currentval As Double
        Dim success As Boolean
        Dim tf As Double
        Dim items As Integer
        Dim cursorposition As Integer
        Dim locale As Integer
        Dim opt As Integer
        Dim MaxCellLength As Integer

        With GlobalDeclarations.FORMOutput.GRD_PipeHeatTransfer
            ' The column comes from the grid's last mouse-down position and is used through the
            ' cursor for every read and write.
            .Col = .MouseDownCol
        End With

        NewUnits = If(String.IsNullOrEmpty(LST_Units.Text), "", GetRENVEVIAInternalUnit(LocalOutputObj.UnitType, LST_Units.Text.Trim))

        OldU = ComponentData.OutputData.DisplayOrderPipeHT(DisplayOrderIndex).OutputDisplayUnits

        ' Parameters without units are left as they are. The new unit is stored before the cells
        ' are converted.
        If EmptyString(OldU) Then Exit Sub

        ComponentData.OutputData.DisplayOrderPipeHT(DisplayOrderIndex).OutputDisplayUnits = NewUnits
        ' The single factor used for unit types other than pressure and temperature.
        conv = GetConversionFactor(ComponentData.PipeHTOutputParams(OutputParameter).UnitType, OldU, NewUnits)

        rows = GlobalDeclarations.FORMOutput.GRD_PipeHeatTransfer.Rows - 1
        ReDim Values(rows)

        ' get new max. and min. values
        With GlobalDeclarations.FORMOutput.GRD_PipeHeatTransfer
            For i = 1 To rows
                ' Each cell of the chosen column is read by moving the cursor row.
                .Row = i
                tempstr = .Text
                If tempstr = GetSpecialOutputTextNA() Then
                    Values(i) = GetSpecialOutputFlags(3, False)
                ElseIf tempstr = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_STATUS, "No Solution", "", "", "", "", "", "") Then
                    Values(i) = GetSpecialOutputFlags(4, False) '"No Solution"
                ElseIf tempstr = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "See General", "", "", "", "", "", "") Then
                    Values(i) = GetSpecialOutputFlags(1, False) '"See General"
                ElseIf tempstr = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "See Losses", "", "", "", "", "", "") Then
                    Values(i) = GetSpecialOutputFlags(2, False) '"See Losses"
                Else
                    ' Pressure and temperature have dedicated conversions; all other types
                    ' multiply by the factor.
                    Select Case ComponentData.PipeHTOutputParams(OutputParameter).UnitType
                        Case UnitTypeEnum.PressureUnitType, UnitTypeEnum.PressureHeadUnitType, UnitTypeEnum.PressureHeadLowUnitType
                            jval = CSingle(CommonStrings.StripThousandSep(.Text), False, False)
                            Values(i) = ConvertPressure(jval, OldU, NewUnits, -1)
                        Case UnitTypeEnum.TemperatureUnitType
                            jval = CSingle(CommonStrings.StripThousandSep(.Text), False, False)
                            Values(i) = ConvertTemperature(jval, OldU, NewUnits)
                        Case Else
                            Values(i) = conv * CSingle(CommonStrings.StripThousandSep(.Text), False, False)
                    End Select
                End If
            Next i

            ' The column's absolute max and min, shared by every cell's formatting.
            Find_MaxMin_AbsoluteValues_In_Array(Values, rows, MaxVal, MinVal)

            ' now add all values to the main grid, and to the appropriate component(s)
            For i = 1 To rows
                .Row = i
                ' Numbers are formatted; marker values are written back as their status text.
                If Values(i) > GetSpecialOutputFlags(0, True) Then
                    .Text = FormattedNumber(Values(i), MaxVal, MinVal, ComponentData.OutputData.Digits)
                Else
                    .Text = GetSpecialOutputText(Values(i)) 'Fill in "No Solution", "Bypass", "Closed"
                End If
            Next i

            ' we need to reset the figure width and column heading for the altered column ONLY
            .Row = 0
            If ComponentData.OutputData.WrapHeaders = 0 Then
                .Text = ComponentData.PipeHTOutputParams(OutputParameter).HeaderText(NewUnits)
            Else
                .Text = ""
                ' All columns are autosized while the header width is measured. The result chooses
                ' between the three-line and default header forms.
                .AutoSizeCols()
                istart = FORMOutput.GRD_PipeHeatTransfer.ColumnCollection(.Col).Width
                .Text = ComponentData.PipeHTOutputParams(OutputParameter).HeaderNoUnits
                .AutoSizeCols()
                iend = FORMOutput.GRD_PipeHeatTransfer.ColumnCollection(.Col).Width
                If iend > istart Then
                    .Text = ComponentData.PipeHTOutputParams(OutputParameter).HeaderText3Lines(NewUnits)
                Else
                    .Text = ComponentData.PipeHTOutputParams(OutputParameter)(NewUnits)
                End If
            End If
            .AutoSizeCols()
            .Row = -1
            .Col = -1
            .TopRow = 1
            .LeftCol = 1
        End With

        ArrangeFormOutput()
    End Sub

    ''' <summary>
    ''' Applies fonts, removes the control box and then loads the parameter data. The caller's
    ''' fields must be set by this point.
    ''' </summary>
    Private Sub UnitChangeForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        SetFonts(Me)
        CommonControls.AddOrRemoveControlBox(Me, False)
        If Not AFTListBoxesInitialized Then
            Me.ForeColor = System.Drawing.SystemColors.WindowText
        End If
        ' Reads ObjType, OutputParameter, DisplayOrderIndex and SummaryGridIndex, so these must be
        ' set before the form is shown.
        Load_Values()
    End Sub

    ''' <summary>
    ''' Selects the project's preferred unit for this parameter's unit type in the list. Nothing is
    ''' applied until OK is pressed.
    ''' </summary>
    Private Sub BTN_UsePreferred_Click(sender As System.Object, e As System.EventArgs) Handles BTN_UsePreferred.Click
        Dim PreferredUnits As String
        Dim index As Integer
        If GlobalDeclarations.EXE_Mode Then
            ' In EXE mode, runtime errors are skipped for the rest of this handler.
            On Error Resume Next
        End If
        Dim OutputUnits As String

        ' LocalOutputObj is set again for the steady object types and the slurry types. Types not
        ' listed keep the object found by Load_Values.
        Select Case mvarObjType
            Case ComponentData.objtypesEnum.objtypePipe
                LocalOutputObj = ComponentData.PipeOutputParams(OutputParameter)
            Case ComponentData.objtypesEnum.objtypeJct
                LocalOutputObj = ComponentData.JctOutputParams(OutputParameter)
            Case ComponentData.objtypesEnum.objtypePipeOptOutput
                LocalOutputObj = ComponentData.PipeOptOutputParams(OutputParameter)
            Case ComponentData.objtypesEnum.objtypePipeHTOutput
                LocalOutputObj = ComponentData.PipeHTOutputParams(OutputParameter)
            Case ComponentData.objtypesEnum.objtypeSummaryTables
                Select Case SummaryGridIndex
                    Case Output_Form.summarygridEnum.summarygridPump
                        LocalOutputObj = ComponentData.PumpSumOutputParams(OutputParameter)
                    Case Output_Form.summarygridEnum.summarygridValve
                        LocalOutputObj = ComponentData.ValveSumOutputParams(OutputParameter)
                    Case Output_Form.summarygridEnum.summarygridHex
                        LocalOutputObj = ComponentData.HexSumOutputParams(OutputParameter)
                    Case Output_Form.summarygridEnum.summarygridTank
                        LocalOutputObj = ComponentData.TankSumOutputParams(OutputParameter)
                    ' Transient summary grids have no preferred-unit lookup here, so the selection
                    ' stays as it is.
                    Case Else
                        Exit Sub
                End Select
            Case ComponentData.objtypesEnum.objtypeSlurryOutput
                LocalOutputObj = ComponentData.SlurryOutputParams(OutputParameter)
            Case ComponentData.objtypesEnum.objtypeSlurryTransient
                LocalOutputObj = ComponentData.SlurryTransOutputParams(OutputParameter)
        End Select

        With LocalOutputObj
            ' A parameter without units has no preferred unit to select.
            If .UnitType = -1 Then
                Exit Sub
            End If
            ' Preferred units are stored per unit type.
            PreferredUnits = ComponentData.ParameterData.PreferredUnits(.UnitType)
            index = Find_ListBox_ListIndex(LST_Units, PreferredUnits, False, False)
            ' A preferred unit missing from the list gives -1, and then the current selection is
            ' kept.
            If index > -1 Then
                LST_Units.SelectedIndex = index
            End If
        End With 'LocalOutputObj

    End Sub
End Class
