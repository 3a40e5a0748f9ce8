' Builds the column captions for a grid of relief valve parameters and finds where a parameter
' sits in the class's list of selected parameters. LoadJctTypeMDHeader is called once per
' parameter and shares a running column counter with its caller through the ByRef GridCol. Each
' case moves the counter forward by one for every column it adds, makes that column current,
' writes the caption into the current cell and sets the column's alignment. The grid's current row
' is never set here, so the caller must place it on the heading row before the first call.
' MDParamIndex does a 1-based linear search of mvarMDParameters over its first mvarNumMDParameters
' entries.
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class ReliefValve

#Region "Relief Valve Data"

#End Region 'Relief Valve Data

#Region "Parametric Data Table Properties"

#Region "Common Data Parameters"

#End Region 'Common Data Parameters

#Region "Relief Valve Parameters"

#End Region 'Relief Valve Parameters
#End Region 'Parametric Data Table Properties

#Region "Parametric Data Grid Heading Procedure"
	''' <summary>
	''' Appends the heading column or columns for one parameter, starting just after GridCol, and
	''' leaves GridCol on the last column it wrote so the next call carries on from there. ParamNum
	''' is only read. A ParamNum that matches no case writes nothing and leaves GridCol unchanged. A
	''' parameter with a unit adds a value column and then a units column. For example, GridCol = 4
	''' with PopAbsolutePressureParam writes "Set Pressure" into column 5 and "Set Pressure Units"
	''' into column 6, and returns GridCol = 6.
	''' </summary>
	Public Sub LoadJctTypeMDHeader(ByRef LocalGrid As C1FlexGridClassic, ByRef GridCol As Integer, ByRef ParamNum As Integer)

		' In EXE_Mode, a failing statement is skipped and execution resumes at the next one, so
		' GridCol still advances even when a caption or alignment call fails. Outside that mode,
		' errors go back to the caller.
		If EXE_Mode Then On Error Resume Next

		With LocalGrid

			'load parameters
			Select Case ParamNum

				' In every case the counter is raised before .Col is set, because .Text writes to
				' whichever cell is current. Swapping those steps would overwrite the previous
				' parameter's last caption.
				Case ParametricDataParameters.JctTypeParam
					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "Valve" & vbCrLf & "Type"
					' Columns holding text or unit names mostly get LeftBottom and numeric ones
					' mostly get RightBottom. The column number, the 1 and CenterTop are passed
					' the same way in every case.
					SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case ParametricDataParameters.OpeningTypeParam
					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "Opening" & vbCrLf & "Type"
					SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

				Case ParametricDataParameters.ClosingTypeParam
					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "Closing" & vbCrLf & "Type"
					SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

				Case ParametricDataParameters.ValveBackpressureTypeParam
					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "Constant" & vbCrLf & "Backpressure"
					SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

				Case ParametricDataParameters.VarLossProfileDataTypeParam
					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "Variable Loss Data" & vbCrLf & "Type for Profile"
					SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

				' This is the first of several two-column cases: a value column followed by a
				' units column, each with its own caption.
				Case ParametricDataParameters.PopAbsolutePressureParam
					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "Set" & vbCrLf & "Pressure"
					SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "Set" & vbCrLf & "Pressure Units"
					SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

				Case ParametricDataParameters.ValveExitPressureParam
					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "Exit" & vbCrLf & "Pressure"
					SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "Exit" & vbCrLf & "Pressure Units"
					SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

				Case ParametricDataParameters.OverPressureParam
					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "Over" & vbCrLf & "Pressure"
					SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "Over" & vbCrLf & "Pressure Units"
					SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

				Case ParametricDataParameters.BlowdownParam
					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "Blowdown" & vbCrLf & "Pressure"
					SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "Blowdown" & vbCrLf & "Pressure Units"
					SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

				' Adds five columns in a fixed order: the option flag, the high pressure setpoint
				' and its units, the remote pipe ID, and the sensing location. With GridCol = 10
				' on entry, these fill columns 11 to 15 and GridCol returns as 15.
				Case ParametricDataParameters.RemoteSensingOptionParam
					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "Use Remote" & vbCrLf & "Sensing"
					SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "High Pressure" & vbCrLf & "Setpoint"
					SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "High Pressure" & vbCrLf & "Setpoint Units"
					' The units column here gets RightBottom, unlike most other units columns in
					' this method.
					SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "Remote" & vbCrLf & "Pipe ID"
					SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "Remote" & vbCrLf & "Sensing Location"
					SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

				' Adds three columns: CdA, its units and xT. Only CdA has a units column; xT is
				' followed by none.
				Case ParametricDataParameters.ConstLossParam
					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "CdA"
					SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "CdA" & vbCrLf & "Units"
					SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "xT"
					SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

				Case ParametricDataParameters.LossModelParam
					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "Loss" & vbCrLf & "Model"
					SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

				Case ParametricDataParameters.LossValueModelParam
					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "Loss" & vbCrLf & "Value"
					SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

				Case ParametricDataParameters.CdASourceParam
					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "CdA Data" & vbCrLf & "Source"
					SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "Effective" & vbCrLf & "Orifice Area"
					SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "Effective Orifice" & vbCrLf & "Area Units"
					SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

				Case ParametricDataParameters.CheckRateLimitParam
					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "Apply" & vbCrLf & "Rate Limits"
					SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

				Case ParametricDataParameters.IJCTTypeDragCoeffParam
					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "FD"
					SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
					' This case and the FL and valve diameter cases also set the column's
					' fixed-cell alignment to center-top directly, on top of the
					' SetGridColAlignment call. No other case does this.
					.FixedAlignment(GridCol) = Classic.AlignmentSettings.flexAlignCenterTop

				Case ParametricDataParameters.IJCTTypeValveLiquidRecoveryCoeffParam
					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "FL"
					SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
					.FixedAlignment(GridCol) = Classic.AlignmentSettings.flexAlignCenterTop

				Case ParametricDataParameters.IJCTInternalDiamParam
					GridCol = GridCol + 1
					.Col = GridCol
                    ' The value caption is a single line, while its units caption below splits
                    ' over two lines with vbCrLf.
                    .Text = "Valve Diam."
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
					.FixedAlignment(GridCol) = Classic.AlignmentSettings.flexAlignCenterTop

                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Valve Diam." & vbCrLf & "Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
					.FixedAlignment(GridCol) = Classic.AlignmentSettings.flexAlignCenterTop

				Case ParametricDataParameters.ReferenceDensityParam
					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "Reference" & vbCrLf & "Density"
					SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "Reference" & vbCrLf & "Density Units"
					SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

				' Adds four columns: independent variable, its units, dependent variable, its
				' units. Both units columns get RightBottom.
				Case ParametricDataParameters.IndependentVariableParam
					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "Independent" & vbCrLf & "Variable"
					SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "Ind. Variable" & vbCrLf & "Units"
					SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "Dependent" & vbCrLf & "Variable"
					SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

					GridCol = GridCol + 1
					.Col = GridCol
					' Here the alignment is set before the caption is written, the reverse of the
					' order used elsewhere. Both calls still target GridCol, because .Col was
					' already moved to it.
					SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
					.Text = "Dep. Variable" & vbCrLf & "Units"

				' Adds five columns, one for each loss constant, labelled a through e. None of
				' them has a units column.
				Case ParametricDataParameters.CoeffOfLossParam
					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "Loss" & vbCrLf & "Constant a"
					SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "Loss" & vbCrLf & "Constant b"
					SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "Loss" & vbCrLf & "Constant c"
					SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "Loss" & vbCrLf & "Constant d"
					SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "Loss" & vbCrLf & "Constant e"
					SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

				Case ParametricDataParameters.ValveBaseAreaParam
					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "Base Area"
					SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "Base Area" & vbCrLf & "Units"
					SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

				Case ParametricDataParameters.ValveSizingLevelParam
					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "Sizing" & vbCrLf & "Level"
					' This is the only column in the method with CenterBottom alignment.
					SetGridColAlignment(LocalGrid, TextAlignEnum.CenterBottom, GridCol, 1, TextAlignEnum.CenterTop)

				Case ParametricDataParameters.JunctionCostLibraryParam
					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "Jct. Cost" & vbCrLf & "Library"
					SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

				' These three "Data Exists" captions and the two transient flags after them each
				' add one column with no units.
				Case ParametricDataParameters.CvVsXTDataGeneratedParam
					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "Cv Vs. xT" & vbCrLf & "Data Exists"
					SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

				Case ParametricDataParameters.TransOpenDataGeneratedParam
					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "Transient Open" & vbCrLf & "Data Exists"
					SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

				Case ParametricDataParameters.TransCloseDataGeneratedParam
					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "Transient Close" & vbCrLf & "Data Exists"
					SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

				Case ParametricDataParameters.TransDataAbsoluteParam
					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "Absolute" & vbCrLf & "Transient Data"
					SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

				Case ParametricDataParameters.TransSpecialConditionParam
					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "Transient" & vbCrLf & "Special Condition"
					SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

				Case ParametricDataParameters.LiquidFillDrainGasVentParam
					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "Fill/Drain" & vbCrLf & "Gas Vent Enabled"
					SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

				' The gas CdA value column and its units column both get LeftBottom, unlike the
				' RightBottom used for most value columns.
				Case ParametricDataParameters.LiquidFillDrainGasCdAParam
					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "Fill/Drain" & vbCrLf & "Gas CdA"
					SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "Fill/Drain" & vbCrLf & "Gas CdA Units"
					SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

				' Adds a temperature column and its units column. Both are LeftBottom and have
				' longer two-line captions than most other cases.
				Case ParametricDataParameters.LiquidFDGasTempParam
					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "Fill/Drain" & vbCrLf & "External Gas Temperature"
					SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

					GridCol = GridCol + 1
					.Col = GridCol
					.Text = "Fill/Drain External" & vbCrLf & "Gas Temperature Units"
					SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

			End Select

		End With

	End Sub
#End Region 'Parametric Data Grid Heading Procedure

	''' <summary>
	''' Returns the 1-based position of Param within the first mvarNumMDParameters entries of
	''' mvarMDParameters, or 0 when it is not there. If the list holds Param more than once, the
	''' earliest position wins. For example, with entries 1 to 3 being A, B, C and Param = B, the
	''' loop matches at i = 2 and returns 2. A count of 0 or less skips the loop and returns 0.
	''' </summary>
	Public Function MDParamIndex(ByRef Param As Integer) As Integer

		' In EXE_Mode, an error during the comparison is skipped and the loop carries on, so the
		' result is whatever was last assigned, which is 0 unless a match was found.
		If EXE_Mode Then On Error Resume Next

		Dim i As Integer
		' 0 can never be a real position because the search starts at 1, so callers can treat 0 as
		' "not selected".
		MDParamIndex = 0

		For i = 1 To mvarNumMDParameters
			If mvarMDParameters(i) = Param Then
				MDParamIndex = i
				' Leaving the loop here stops later duplicates from replacing the first match and
				' ends the search once the position is known.
				Exit For
			End If
		Next i

	End Function

End Class
