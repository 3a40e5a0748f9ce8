' Supports output of pipe results. A debug-only routine dumps each pipe's upstream and downstream
' output values. A check stops the solver when a user-specified fluid lacks reference data. A
' reset blanks the first axial result of unsolved pipes in isolated legs. FillPipeAxialPointGrid
' builds the pipe internal grid: it counts axial points per visible pipe, from the transient
' output file or from in-memory results. It then builds one tab-delimited text row per point,
' adding one column per chosen parameter, and loads the rows into FORMOutput.GRD_PipeInternal
' grouped in an outline by pipe.
Option Strict Off
Option Explicit On

Imports System.Diagnostics.Debug
Imports System.Math
Imports System.Text
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors

Partial Module SOLVMOD2

#If DEBUG Then
	
	''' <summary>
	''' A PipeIndex of 0 (the default) dumps pipes 1 to MaxPipeIndex; any other value dumps only
	''' that pipe.
	''' </summary>
	Friend Sub DbgPrintPipeOutputValues(Optional ByRef PipeIndex As Integer = 0)
		
		Dim StartIdx, EndIdx, i As Integer
		Dim PipeItem As Pipe_Cls
		
		If PipeIndex = 0 Then
			StartIdx = 1
			EndIdx = MaxPipeIndex
		Else
			StartIdx = PipeIndex
			EndIdx = PipeIndex
		End If
		
		Debug.Print("pipeFlow")
		Debug.Print("PStag(UP)PStag(DOWN)")
		Debug.Print("PStatic(UP)PStatic(DOWN)")
		Debug.Print("TStag(UP)TStag(DOWN)")
		Debug.Print("TStatic(UP)TStatic(DOWN)")
		Debug.Print("Mach(UP)Mach(DOWN)")
		Debug.Print("Z(UP)Z(DOWN)")
		Debug.Print("RStatic(UP)RStatic(DOWN)")
		Debug.Print("Gamma(UP)Gamma(DOWN)")
		Debug.Print("")
		' In the first pass each upstream and downstream pair is printed back to back, in the
		' order of the legend printed above.
		For i = StartIdx To EndIdx
			PipeItem = PipeObj(i)
			
			With PipeItem
				Debug.Print(CStr(i) & CStr(.OutputFlowPipe))
				Debug.Print(CStr(.OutputPressureStag(eStnType.UPSTREAM)) & CStr(.OutputPressureStag(eStnType.DOWNSTREAM)))
				Debug.Print(CStr(.OutputPressureStatic(eStnType.UPSTREAM)) & CStr(.OutputPressureStatic(eStnType.DOWNSTREAM)))
				Debug.Print(CStr(.OutputTemperatureStag(eStnType.UPSTREAM)) & CStr(.OutputTemperatureStag(eStnType.DOWNSTREAM)))
				Debug.Print(CStr(.OutputTemperatureStatic(eStnType.UPSTREAM)) & CStr(.OutputTemperatureStatic(eStnType.DOWNSTREAM)))
				Debug.Print(CStr(.OutputMachNumber(eStnType.UPSTREAM)) & CStr(.OutputMachNumber(eStnType.DOWNSTREAM)))
				Debug.Print(CStr(.OutputZ(eStnType.UPSTREAM)) & CStr(.OutputZ(eStnType.DOWNSTREAM)))
				Debug.Print(CStr(.OutputRhoStatic(eStnType.UPSTREAM)) & CStr(.OutputRhoStatic(eStnType.DOWNSTREAM)))
				Debug.Print(CStr(.OutputGamma(eStnType.UPSTREAM)) & CStr(.OutputGamma(eStnType.DOWNSTREAM)))
				Debug.Print("")
			End With
			
			PipeItem = Nothing
		Next 
		
		' The second pass prints the same values again, each on its own line with a
		' "PipeObj(i).Property(station) = " label.
		For i = StartIdx To EndIdx
			PipeItem = PipeObj(i)
			With PipeItem
				Debug.Print("PipeObj(" & CStr(i) & ").OutputFlowPipe = " & CStr(.OutputFlowPipe))
				Debug.Print("PipeObj(" & CStr(i) & ").OutputPressureStag(UPSTREAM) = " & CStr(.OutputPressureStag(eStnType.UPSTREAM)))
				Debug.Print("PipeObj(" & CStr(i) & ").OutputPressureStag(DOWNSTREAM) = " & CStr(.OutputPressureStag(eStnType.DOWNSTREAM)))
				Debug.Print("PipeObj(" & CStr(i) & ").OutputPressureStatic(UPSTREAM) = " & CStr(.OutputPressureStatic(eStnType.UPSTREAM)))
				Debug.Print("PipeObj(" & CStr(i) & ").OutputPressureStatic(DOWNSTREAM) = " & CStr(.OutputPressureStatic(eStnType.DOWNSTREAM)))
				Debug.Print("PipeObj(" & CStr(i) & ").OutputTemperatureStag(UPSTREAM) = " & CStr(.OutputTemperatureStag(eStnType.UPSTREAM)))
				Debug.Print("PipeObj(" & CStr(i) & ").OutputTemperatureStag(DOWNSTREAM) = " & CStr(.OutputTemperatureStag(eStnType.DOWNSTREAM)))
				Debug.Print("PipeObj(" & CStr(i) & ").OutputTemperatureStatic(UPSTREAM) = " & CStr(.OutputTemperatureStatic(eStnType.UPSTREAM)))
				Debug.Print("PipeObj(" & CStr(i) & ").OutputTemperatureStatic(DOWNSTREAM) = " & CStr(.OutputTemperatureStatic(eStnType.DOWNSTREAM)))
				Debug.Print("PipeObj(" & CStr(i) & ").OutputMachNumber(UPSTREAM) = " & CStr(.OutputMachNumber(eStnType.UPSTREAM)))
				Debug.Print("PipeObj(" & CStr(i) & ").OutputMachNumber(DOWNSTREAM) = " & CStr(.OutputMachNumber(eStnType.DOWNSTREAM)))
				Debug.Print("PipeObj(" & CStr(i) & ").OutputZ(UPSTREAM) = " & CStr(.OutputZ(eStnType.UPSTREAM)))
				Debug.Print("PipeObj(" & CStr(i) & ").OutputZ(DOWNSTREAM) = " & CStr(.OutputZ(eStnType.DOWNSTREAM)))
				Debug.Print("PipeObj(" & CStr(i) & ").OutputRhoStatic(UPSTREAM) = " & CStr(.OutputRhoStatic(eStnType.UPSTREAM)))
				Debug.Print("PipeObj(" & CStr(i) & ").OutputRhoStatic(DOWNSTREAM) = " & CStr(.OutputRhoStatic(eStnType.DOWNSTREAM)))
				Debug.Print("PipeObj(" & CStr(i) & ").OutputGamma(UPSTREAM) = " & CStr(.OutputGamma(eStnType.UPSTREAM)))
				Debug.Print("PipeObj(" & CStr(i) & ").OutputGamma(DOWNSTREAM) = " & CStr(.OutputGamma(eStnType.DOWNSTREAM)))
			End With
			PipeItem = Nothing
		Next 
		
		' Only leg 1's flow is printed, whatever PipeIndex was asked for.
		Debug.Print("SolverLegObj(1).FlowLeg = " & CStr(SolverLegObj(1).FlowLeg))
		Exit Sub
		
	End Sub
	
#End If
	
	''' <summary>
	''' Acts only when the fluid database source is user specified, and checks only the primary
	''' fluid. The message is always assembled, but it is shown and SolverError is set only when a
	''' check fails. A missing enthalpy alone also sets REF_TEMPERATURE_ERROR.
	''' </summary>
	Friend Sub CheckReferenceProperties()
		
		Dim UserSpecRefData As Boolean
		Dim ErrorString As StringBuilder
		
		ErrorString = New StringBuilder
		
		If SystemData.DatabaseSource = eFluidDatabaseType.USER_SPECIFIED Then
			
			ErrorString.Append("This model uses a user specified custom fluid. This fluid is not properly specified.")
			
			With SystemData.ProjectFluid(eFluidPositions.PRIMARY_FLUID)
				
				' A reference temperature below -99998 is treated as not entered.
				If .RefTemp < -99998 Then
					UserSpecRefData = True
					ErrorString.Append(" No reference temperature was entered.")
				End If
				
				' The enthalpy counts as missing when its units fail the UnitsExist test.
				If UnitsExist(.RefEnthalpyUnits) = False Then
					UserSpecRefData = True
					ErrorString.Append(" No reference enthalpy was entered.")
				End If
				
			End With 'ProjectFluid(PRIMARY_FLUID)
			
			ErrorString.Append(" This data can be entered in the Fluid Database window.")
			
			If UserSpecRefData = True Then
				SolverError = SolverErrorEnum.REF_TEMPERATURE_ERROR
				ShowMessage(ErrorString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing)
			End If
			
		End If
		
	End Sub
	
	
	''' <summary>
	''' Walks the first NumIsolatedLegs entries of the 1-based IsolatedLegList and every pipe in
	''' each leg. Only pipes already marked NO_SOLUTION are changed. For these, the segment count is
	''' set to 0 and result slot 0 is filled with a flag value, so the grid builder later sees one
	''' axial point (0 + 1) for each such pipe.
	''' </summary>
	Friend Sub SetIsolatedLegsToNoSolution_Arrow(ByRef NumIsolatedLegs As Integer, ByRef IsolatedLegList() As Integer)
		
		Dim Idx, PipeNum, LegIndex As Integer
		Dim PipeIdx As Integer
		Dim CellValue As Single
		
		' The flag value is fetched once, converted to Single, and reused for every flagged field.
		CellValue = CSng(GetSpecialOutputFlags(4, False))
		
		For Idx = 1 To NumIsolatedLegs
			LegIndex = IsolatedLegList(Idx)
			For PipeNum = 1 To SolverLegObj(LegIndex).NumPipes
				PipeIdx = SolverLegObj(LegIndex).PipeIndex(PipeNum)
				If PipeObj(PipeIdx).SolutionStatus = PipeSolnStatus_Enum.NO_SOLUTION Then
					PipeObj(PipeIdx).NumCompSections = 0
					ActualPipeResultsSegments(PipeIdx) = 0
					With InternalPipeResults(PipeIdx, 0)
						.cp = CellValue
						.GAMMA = CellValue
						.A = CellValue
						.mu = CellValue
						.kt = CellValue
						.ReNum = CellValue
						' Position, velocity and the four pressure-drop terms are set to zero, not
						' to the flag.
						.X = 0
						.T = CellValue
						.T_o = CellValue
						.p = CellValue
						.Po = CellValue
						.M = CellValue
						.V = 0
						.H = CellValue
						.Ho = CellValue
						.Q = CellValue
						.rho = CellValue
						.Rho_o = CellValue
						.Z = CellValue
						.dp_hydro = 0
						.dp_accel = 0
						.dp_friction = 0
						.dp_component = 0
						.F = CellValue
						.U_Total = CellValue
						.HT_coeff = CellValue
						.HT_coeff_Ext = CellValue
						.wallTemp = CellValue
						.TSat = CellValue
					End With 'InternalPipeResults(PipeIdx, 0)
				End If
			Next 
		Next 
		
	End Sub
	
	
	''' <summary>
	''' FirstCall True collapses the whole grid; False keeps each row's collapsed state. TimeStep
	''' and UseOutputFile may be overwritten below, and the ByRef UseOutputFile change is seen by
	''' the caller.
	''' </summary>
	Friend Sub FillPipeAxialPointGrid(Optional ByVal FirstCall As Boolean = True, Optional ByVal TimeStep As Integer = -1, Optional ByRef UseOutputFile As Boolean = False)

    ' Captured before the Try so the Catch can restore the grid's visibility.
    Dim GridWasVisible As Boolean = FORMOutput.GRD_PipeInternal.Visible
    Try
      Dim PipeNum As Integer
      Dim PipeIndex As Integer, TotalAxialPoints As Long
      Dim AxPointArray() As Integer ' Pipe # for each axial point
      Dim PipeIndexList() As Integer ' Pipe Index for each axial point
      Dim AxPointStrings() As String ' Pipe # and Pt # for.... same as x-axis label
      Dim ExcludePipeList() As Boolean
      Dim FormattedValue As String
      Dim AxPointText() As String
      Dim PointIndex As Long
      Dim PtInPipe As Integer
      Dim ParamID As Integer, DisplayUnits As String
      Dim ParamMaxVal As Single, ParamMinVal As Single
      Dim TotalAxialPointsInPipe() As Integer
      Dim PipeAxPointData() As Single
      Dim AxPointValues() As Single
      Dim NumberDecimals As Long, FormattedPressureVal As String
      Dim ColCount As Integer
      Dim ParamDataObj As OutputParameter
      Dim StdPressure() As Double, StdTemp() As Double
      Dim Height1, Height2 As Integer
      Dim ColDataUnitIdx As Integer

      ' Multi-scenario display always reads the output file: steady analysis uses step 0, and
      ' transient analysis with TimeStep -1 uses the form's current step.
      If OutputData.MultiScenDisplay = 1 Then
        UseOutputFile = True
        If SetTransFileToCurrentMSFileObj() = False Then
          Exit Sub
        End If
        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
          TimeStep = 0
        ElseIf TimeStep = -1 Then
          TimeStep = FORMOutput.CurrentStep
        End If
      Else
        'Don't need to reset MSoutput file
        If TimeStep >= 0 Then UseOutputFile = True
        ' Without multi-scenario display, steady analysis always uses in-memory results and
        ' discards any TimeStep passed in. In transient analysis, a nonnegative TimeStep forces
        ' the file to be reopened, and the routine exits if it fails to open.
        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
          UseOutputFile = False
          TimeStep = -1
        Else
          If UseOutputFile Then
            CloseMSOutputFiles()
            TransOutFile.OpenFile(False, -1, False, False)
            If Not TransOutFile.FileIsOpen Then
              Exit Sub
            End If
          End If
        End If
      End If
      ' UseOutputFileOnly overrides the choices above and reads the file at step 0.
      If UseOutputFileOnly Then
        UseOutputFile = True
        TimeStep = 0
      End If

      ' Indexed by pipe index, 1 to MaxPipeIndex. In memory, n segments give n + 1 boundary
      ' points; for example, 4 segments give points 0 to 4, which is 5 rows.
      ReDim TotalAxialPointsInPipe(MaxPipeIndex)
      If UseOutputFile Then
        TransOutFile.GetNumAxPointsForAllPipes(TotalAxialPointsInPipe, TimeStep)
      Else
        For PipeNum = 1 To MaxPipeIndex
          TotalAxialPointsInPipe(PipeNum) = ActualPipeResultsSegments(PipeNum) + 1
        Next 'PipeNum
      End If

      ' Only pipes with ShowInOutput count. The per-point arrays are used from index 1.
      TotalAxialPoints = 0
      For PipeIndex = 1 To MaxPipeIndex
        If PipeObj(PipeIndex).ShowInOutput Then
          TotalAxialPoints = TotalAxialPoints + TotalAxialPointsInPipe(PipeIndex)
        End If
      Next 'PipeIndex
      ReDim PipeIndexList(TotalAxialPoints)
      ReDim AxPointArray(TotalAxialPoints)
      ReDim AxPointStrings(TotalAxialPoints)
      ReDim ExcludePipeList(TotalAxialPoints)
      ReDim AxPointText(TotalAxialPoints)

      ' With no visible points, the grid is hidden and nothing else is touched.
      If TotalAxialPoints = 0 Then
        FORMOutput.GRD_PipeInternal.Visible = False
        Exit Sub
      End If

      ' Rows follow PipeIndexFromRow order, not pipe index order. Point labels count from 0, so
      ' pipe 12 with 3 points gives "12 -- 0", "12 -- 1" and "12 -- 2".
      PointIndex = 0
      For PipeNum = 1 To MaxPipeIndex
        PipeIndex = PipeIndexFromRow(PipeNum)
        If PipeObj(PipeIndex).ShowInOutput Then
          FormattedValue = Format(PipeObj(PipeIndex).Number, "###0")
          For PtInPipe = 1 To TotalAxialPointsInPipe(PipeIndex)
            PointIndex = PointIndex + 1
            PipeIndexList(PointIndex) = PipeIndex
            AxPointArray(PointIndex) = PipeObj(PipeIndex).Number
            AxPointStrings(PointIndex) = FormattedValue & " -- " & CStr(PtInPipe - 1)
          Next 'PtInPipe
        End If 'Pipe.Show
      Next 
      PointIndex = PointIndex + 1

      ' On a refresh, each row's collapsed state is read by row number before the grid is reset,
      ' and it is reapplied by the same row numbers near the end.
      If FirstCall = False Then
        For PtInPipe = 1 To TotalAxialPoints
          ExcludePipeList(PtInPipe) = FORMOutput.GRD_PipeInternal.IsCollapsed(PtInPipe)
        Next 'PtInPipe
      End If

      ' The grid is hidden while it is rebuilt. Row 0 holds headers, column 0 holds labels, and
      ' there is one column per parameter in use.
      With FORMOutput.GRD_PipeInternal
        GridWasVisible = .Visible
        .Visible = False
        .Rows = 1
        .Tag = FORMOutput.GridTagPipeInternal
        .InitRENVEVIAGrid(FORMOutput.Name, True)
        .Enabled = True

        .Rows = TotalAxialPoints + 1
        .Cols = OutputData.NumPipeInternalParamsUsed + 1

        .OutlineCol = 0
        .OutlineBar = C1.Win.C1FlexGrid.Classic.OutlineBarSettings.flexOutlineBarSimple
      End With

      ' Each row string starts as its label, and every column appends a tab and its text, so one
      ' string later fills a whole row.
      For PointIndex = 1 To TotalAxialPoints
        AxPointText(PointIndex) = AxPointStrings(PointIndex)
      Next 'PointIndex

      For ColCount = 1 To OutputData.NumPipeInternalParamsUsed
        ParamID = OutputData.DisplayOrderPipeInternal(ColCount).ParamID
        DisplayUnits = OutputData.DisplayOrderPipeInternal(ColCount).OutputDisplayUnits

        ' Values for one column are gathered into a flat array in the same row order as the
        ' labels.
        ReDim PipeAxPointData(TotalAxialPoints)
        PointIndex = 0

        ' These arrays are reallocated for every column and stay zero except in the standard-flow
        ' case. The file reader receives them for each pipe.
        ReDim StdPressure(MaxPipeIndex)
        ReDim StdTemp(MaxPipeIndex)
        'Check whether parameter is flow rate defined to be at std conditions.
        If ParamID = 18 AndAlso IsStdNormFlow(DisplayUnits) Then
          GetPipeOutputVars(StdPressure, 177, "None", 0, False, False, -1, True)
          GetPipeOutputVars(StdTemp, 178, "None", 0, False, False, -1, True)
        End If

        For PipeNum = 1 To MaxPipeIndex
          PipeIndex = PipeIndexFromRow(PipeNum)
          If PipeObj(PipeIndex).ShowInOutput Then
            ' NumberDecimals holds this pipe's point count here. The in-memory reader is given the
            ' count minus one, which is the segment count.
            NumberDecimals = TotalAxialPointsInPipe(PipeIndex)
            ReDim AxPointValues(NumberDecimals)

            If UseOutputFile Then
              TransOutFile.GetAxPointValuesForPipe(AxPointValues, ParamID, PipeObj(PipeIndex).Number, NumberDecimals, TimeStep, DisplayUnits, True, StdPressure(PipeIndex), StdTemp(PipeIndex))
            Else
              GetPipeInternalVars(AxPointValues, ParamID, DisplayUnits, PipeIndex, NumberDecimals - 1, True)
            End If
            ' Points are copied at offset PointIndex, so each pipe's points stay contiguous and
            ' line up with its labels.
            For PtInPipe = 1 To NumberDecimals
              PipeAxPointData(PointIndex + PtInPipe) = AxPointValues(PtInPipe)
            Next 'PtInPipe
            PointIndex = PointIndex + NumberDecimals
          End If 'Pipe().Show
        Next 'PipeNum
        ' The column's largest and smallest absolute values are passed to FormattedNumber, so
        ' every row in the column is formatted against the same range.
        Find_MaxMin_AbsoluteValues_In_Array(PipeAxPointData, TotalAxialPoints, ParamMaxVal, ParamMinVal)
        PointIndex = 0
        ' PointIndex is 0 here, so the row is just PtInPipe. ParamID 16 is always written in
        ' scientific form; with Digits 4 the pattern is "0.000E+00". Other values above
        ' GetSpecialOutputFlags(0, True) are formatted as numbers. Values at or below it show "No
        ' Solution" when the pipe's SolutionStatus is nonzero, and otherwise show special-value
        ' text.
        For PtInPipe = 1 To TotalAxialPoints
          If ParamID = 16 Then
            FormattedPressureVal = "0." & New String("0"c, OutputData.Digits - 1) & "E+00"
            AxPointText(PointIndex + PtInPipe) = AxPointText(PointIndex + PtInPipe) & vbTab & Format(PipeAxPointData(PtInPipe), FormattedPressureVal)
          Else
            If PipeAxPointData(PtInPipe) > GetSpecialOutputFlags(0, True) Then
              AxPointText(PointIndex + PtInPipe) = AxPointText(PointIndex + PtInPipe) & vbTab & FormattedNumber(PipeAxPointData(PtInPipe), ParamMaxVal, ParamMinVal, OutputData.Digits)
            ElseIf PipeObj(PipeIndexList(PointIndex + PtInPipe)).SolutionStatus <> 0 Then
              AxPointText(PointIndex + PtInPipe) = AxPointText(PointIndex + PtInPipe) & vbTab & LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_STATUS, "No Solution", "", "", "", "", "", "")
            Else
              AxPointText(PointIndex + PtInPipe) = AxPointText(PointIndex + PtInPipe) & vbTab & GetSpecialOutputText(PipeAxPointData(PtInPipe))
            End If
          End If
        Next 'PtInPipe
      Next 'ColCount

      ' Add Values to Grid
      With FORMOutput.GRD_PipeInternal
        ' Drawing is suppressed while filling. Each Cell call spans columns 0 to Cols - 1, so the
        ' tab-separated string is split across the row.
        .SupressDrawing = True
        For PointIndex = 1 To TotalAxialPoints
          .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, PointIndex, 0, PointIndex, .Cols - 1) = AxPointText(PointIndex)
          .InitCellDataStructForRow(PointIndex)

          ' Each row is tied to its pipe index.
          .RowData(PointIndex) = PipeIndexList(PointIndex)

          ' A row whose pipe number differs from the row above starts a new pipe: it gets a thick
          ' top border and becomes a subtotal node in outline column 0, and the following rows of
          ' that pipe sit under it. Row 1 is always a node.
          If PointIndex > 1 Then
            If AxPointArray(PointIndex) <> AxPointArray(PointIndex - 1) Then
              .DrawTopBorder(PointIndex, 0, PointIndex, OutputData.NumPipeInternalParamsUsed, 2)
              .IsSubtotal(PointIndex) = True
            Else
              .IsSubtotal(PointIndex) = False
            End If
          Else
            .IsSubtotal(PointIndex) = True
          End If
        Next 'PointIndex

        .Col = 0
        .Row = 0

        .TextMatrix(0, 0) = "Pipe -- Point"
        SetGridColAlignment(FORMOutput.GRD_PipeInternal, TextAlignEnum.CenterCenter, 0, 1, TextAlignEnum.CenterCenter)
        .AutoSizeCol(0)
        .ColWidth(0) = .ColWidth(0) + 10

        For ColCount = 1 To OutputData.NumPipeInternalParamsUsed
          .Row = 0
          .Col = ColCount

          SetGridColAlignment(FORMOutput.GRD_PipeInternal, TextAlignEnum.RightBottom, ColCount, 1, TextAlignEnum.CenterTop)
          ParamID = OutputData.DisplayOrderPipeInternal(ColCount).ParamID
          DisplayUnits = OutputData.DisplayOrderPipeInternal(ColCount).OutputDisplayUnits

          ParamDataObj = PipeInternalParams(OutputData.DisplayOrderPipeInternal(ColCount).ParamID)
          ' A negative UnitType means the parameter has no units, so the column stores unit index
          ' -1.
          If ParamDataObj.UnitType >= 0 Then
            ColDataUnitIdx = GetUnitIndex(ParamDataObj.UnitType, DisplayUnits)
          Else
            ColDataUnitIdx = -1
          End If
          ParamDataObj = Nothing

          .ColData(ColCount) = ColDataUnitIdx
          ' With wrapping on, the autosized width with empty text is compared with the width for
          ' the header without units. If the header is wider, the three-line header is used.
          ' Height1 and Height2 hold widths.
          If OutputData.WrapHeaders = 0 Then
            .Text = PipeInternalParams(ParamID).HeaderText(DisplayUnits)
          Else
            .Text = ""
            .AutoSizeCol(ColCount)
            Height1 = .ColumnCollection(.Col).Width
            .Text = PipeInternalParams(ParamID).HeaderNoUnits
            .AutoSizeCol(ColCount)
            Height2 = .ColumnCollection(.Col).Width
            If Height2 > Height1 Then
              .Text = PipeInternalParams(ParamID).HeaderText3Lines(DisplayUnits)
            Else
              .Text = PipeInternalParams(ParamID)(DisplayUnits)
            End If
          End If
          .AutoSizeCol(ColCount)
        Next

        ' On a refresh the saved collapse states are restored by row and the header row is made 3
        ' units taller.
        If FirstCall Then
          CollapseEntireGrid(FORMOutput.GRD_PipeInternal)
          .GridCollapsed = True
        Else
          For PtInPipe = 1 To TotalAxialPoints
            .IsCollapsed(PtInPipe) = ExcludePipeList(PtInPipe)
          Next 'PtInPipe

          Dim RowHeightOffset As Integer = 3
          Height1 = .RowHeight(0)
          .RowHeight(0) = Height1 + RowHeightOffset
        End If

        ' Clears the selection, scrolls to the first data cell, re-enables drawing and restores
        ' the visibility recorded before the rebuild.
        .Row = -1
        .Col = -1
        .TopRow = 1
        .LeftCol = 1

        .SupressDrawing = False
        .Visible = GridWasVisible
      End With

    Catch Ex As Exception
      ' On any exception, drawing and visibility are restored before the message is shown, so the
      ' grid is not left hidden or frozen.
      With FORMOutput.GRD_PipeInternal
        .SupressDrawing = False
        .Visible = GridWasVisible
      End With
      ShowMessage(Ex)
    End Try

  End Sub
	
End Module
