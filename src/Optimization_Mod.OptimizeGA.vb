' Runs a genetic-algorithm search over discrete pipe and duct sizes by passing data back and forth
' between the vdocga routine and the application's design-variable, constraint and objective
' arrays. OptimizeGA is re-entrant: a CallGA of 0 gives the evaluated population to vdocga, and
' each later call loads one population member for evaluation and stores the previous member's
' results, wrapping back to 0 after IPRM(1) members. Each gene in pDesignGA is a zero-based
' position inside a window of a size table; CheckLowestDiscreteIndexGA sets where each pipe's
' window starts, and pDVMax holds its width. Other helpers describe control parameters, supply
' tolerances, clear all optimization state, and flatten the discrete size tables into IDISCR and
' DISCRT.
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports ParametricDataDotNetStandard
Imports CodeBase.Parametric
Imports System.Math
Partial Module Optimization_Mod

	''' <summary>
	''' For design variable i, IDISCR(i) is the first DISCRT index of its discrete values and
	''' IDISCR(i + NumDesignVariables) is the last; both are 0 when the variable's range has a
	''' nonzero DiameterVariation.
	''' </summary>
	Private IDISCR() As Integer
	''' <summary>
	''' Every discrete diameter, width and height, one table after another, filled from index 1 by
	''' SetupDiscreteArrays.
	''' </summary>
	Private DISCRT() As Double
	Private TotalNumberOfDiscretes As Integer
	Private XSAV As Double
	Private NXFD As Integer
	Private OBJS As Double
	Private DX1 As Double

#Region "Optimization GA"

	' VDOCGA Control Parameters

	' GA work arrays
	Private pConGA() As Double
	''' <summary>
	''' One objective value per population member, indexed by member number from 1.
	''' </summary>
	Private pObjGA() As Double
	''' <summary>
	''' Genes for the whole population: member k's variables are at (k-1)*NumDesignVariables+1
	''' through k*NumDesignVariables, and each value is a zero-based position in that variable's
	''' size window.
	''' </summary>
	Private pDesignGA() As Integer
	''' <summary>
	''' Window width per design variable, meaning how many discrete sizes the GA may choose from;
	''' CheckLowestDiscreteIndexGA changes it near the ends of a table.
	''' </summary>
	Private pDVMax() As Integer

	''' <summary>
	''' Base window width used when CheckLowestDiscreteIndexGA has to clamp a window at either end
	''' of a size table.
	''' </summary>
	Private NDiscreteGA As Integer
	''' <summary>
	''' Number of generations without improvement allowed before OptimizeGA stops the search.
	''' </summary>
	Dim NConvergeGA As Integer


	''' <summary>
	''' Call repeatedly. With IPRM(1)=3, calls go: CallGA 0 stores member 3's results, runs vdocga
	''' and loads member 1 (CallGA becomes 2); the next call stores member 1 and loads member 2 (3);
	''' the next stores member 2 and loads member 3 (4, which wraps to 0).
	''' </summary>
	Friend Sub OptimizeGA(ByRef Info As Integer, ByRef CallGA As Integer)

		Dim GA As Integer

		' Nothing but the CurrentDiscreteDV reset below runs unless there are discrete design
		' variables and OptimizeLevel is 5.
		If NumDiscreteDesignVariables > 0 And OptimizationData.OptimizeLevel = 5 Then
			Dim UseInfo As Integer
			Dim ok As Boolean
			Dim value As Single
			' Initial GA call
			If CallGA = 0 Then
				' A positive Info means the last member was just evaluated, so its constraints and
				' objective go into slot IPRM(1) before vdocga reads the population.
				If Info > 0 Then
					' Only change design variables and constraints if info >0
					TransferAppVarsToGA(IPRM(1))
				End If
				' Each work array is passed starting from element 1. vdocga may update Info and
				' the population arrays.
				vdocga(Info, NumDesignVariables, NumConstraints, IPRM(1), RPRM(1), pDVMax(1), pObjGA(1), pConGA(1), pDesignGA(1))
				CallGA = 1
				' A negative counter is left as it is, so stagnation is only counted while it is
				' zero or more.
				If NumGenSinceImproveGA >= 0 Then NumGenSinceImproveGA += 1
				' Stops when vdocga returns Info=2, when no improvement has occurred for more than
				' NConvergeGA generations, or when the user asks to stop. Member 1 is then loaded,
				' and bestGADiscretes (including element 0) replaces the design values if
				' ConstraintViolated returns True.
				If Info = 2 Or NumGenSinceImproveGA > NConvergeGA Or UserStopGA Then
					' No change occurred in last NConvergeGA generations
					Info = 0
					UseInfo = 1
					TransferGAVarsToApp(UseInfo)
					ok = ConstraintViolated(value, True)
					If ok Then
						Array.Copy(bestGADiscretes, DesignVariableValue, NumDesignVariables + 1)
					End If
				End If
			End If
			' Info was set to 0 on the stop path, so no further member is loaded after stopping.
			If CallGA > 0 And Info > 0 Then
				' Results for the member loaded on the previous call are stored before the next
				' member overwrites the application arrays.
				If CallGA > 1 Then
					GA = CallGA - 1
					TransferAppVarsToGA(GA)
				End If
				If CallGA <= IPRM(1) Then
					TransferGAVarsToApp(CallGA)
				End If
				CallGA = CallGA + 1
				' Going back to 0 makes the next call hand the full population to vdocga.
				If CallGA > IPRM(1) Then
					CallGA = 0
				End If
			End If
		End If
		' Makes sure discrete-variable processing starts at variable 1 with the NewDiscreteDV flag
		' set.
		If CurrentDiscreteDV = 0 Then
			NewDiscreteDV = True
			CurrentDiscreteDV = 1
		End If
	End Sub

	''' <summary>
	''' Decodes population member CallGA into real sizes in DesignVariableValue and
	''' currentGADiscretes, and also loads its stored constraints and objective.
	''' </summary>
	Private Sub TransferGAVarsToApp(ByRef CallGA As Integer)

		Dim Offset As Integer
		Dim n As Integer, ListIndex As Integer, i As Integer
		Dim DIndex As Integer, IndexToUse As Integer

		' With NumDesignVariables=4 and CallGA=3, the offset is 8, so genes 9 to 12 are read.
		Offset = (CallGA - 1) * NumDesignVariables
		Dim Method As Integer = OptimizationData.Method
		' In the hybrid method a gene indexes the size table directly from its first entry; no
		' RangeSetOffsetGA is added.
		If Method = OptimizationCodeEnum.DOTContinuousGAHybrid Then
			For n = 1 To NumDesignVariables
				' Get discrete address
				DIndex = Abs(DesignVariablePointer(n))
				With PipeObj(DIndex)
					' Get pipe sizing range table
					Dim strname As String = PipeObj(DIndex).PipeSizeRangeName
					IndexToUse = GetPipeSizeRangeNumber(strname)
					i = n + Offset
					' Find position in the GA sizing range vector
					ListIndex = pDesignGA(i) + 1
					' For Geometry 4 ranges a positive pointer selects the width list and a
					' negative one selects the height list; every other geometry uses diameters.
					If PipeSizeRange(IndexToUse).Geometry <> 4 Then
						DesignVariableValue(n) = PipeSizeRange(IndexToUse).DiscreteSizeList(ListIndex).TrueDiameter
					ElseIf DesignVariablePointer(n) > 0 Then
						DesignVariableValue(n) = PipeSizeRange(IndexToUse).DiscreteWidthList(ListIndex).TrueDuctWidth
					Else
						DesignVariableValue(n) = PipeSizeRange(IndexToUse).DiscreteHeightList(ListIndex).TrueDuctHeight
					End If
					currentGADiscretes(n) = DesignVariableValue(n)
				End With
			Next n
		ElseIf Method = OptimizationCodeEnum.GAContinuous Or Method = OptimizationCodeEnum.GADiscrete Or Method = OptimizationCodeEnum.GADiscreteImproved Or Method = OptimizationCodeEnum.GADiscreteDotDiscrete Then
			For n = 1 To NumDesignVariables
				' Get discrete address
				DIndex = Abs(DesignVariablePointer(n))
				With PipeObj(DIndex)
					' Get pipe sizing range table
					Dim strname As String = PipeObj(DIndex).PipeSizeRangeName
					IndexToUse = GetPipeSizeRangeNumber(strname)
					i = n + Offset
					' Find position in the GA sizing range vector
					If PipeSizeRange(IndexToUse).Geometry <> 4 Then
						ListIndex = pDesignGA(i) + 1 + PipeObj(DIndex).RangeSetOffsetGA
						DesignVariableValue(n) = PipeSizeRange(IndexToUse).DiscreteSizeList(ListIndex).TrueDiameter
					Else
						If DesignVariablePointer(n) > 0 Then
							ListIndex = pDesignGA(i) + 1 + PipeObj(DIndex).RangeSetOffsetGA
							DesignVariableValue(n) = PipeSizeRange(IndexToUse).DiscreteWidthList(ListIndex).TrueDuctWidth
						Else
							' Heights use their own offset, RangeSetOffsetGA2, because a duct's
							' width and height have separate windows.
							ListIndex = pDesignGA(i) + 1 + PipeObj(DIndex).RangeSetOffsetGA2
							DesignVariableValue(n) = PipeSizeRange(IndexToUse).DiscreteHeightList(ListIndex).TrueDuctHeight
						End If
					End If
					currentGADiscretes(n) = DesignVariableValue(n)
				End With
			Next n
		End If
		' Constraints use the same layout as the genes, but with NumConstraints entries per
		' member.
		Offset = (CallGA - 1) * NumConstraints
		For n = 1 To NumConstraints
			i = n + Offset
			ConstraintValue(n) = pConGA(i)
		Next n
		objective = pObjGA(CallGA)

	End Sub

	''' <summary>
	''' Stores the evaluated constraints and objective of member CallGA. Genes are left unchanged,
	''' so only vdocga changes the design.
	''' </summary>
	Private Sub TransferAppVarsToGA(ByRef CallGA As Integer)

		Dim Offset As Integer
		Dim n As Integer, i As Integer

		Offset = (CallGA - 1) * NumConstraints
		For n = 1 To NumConstraints
			i = n + Offset
			pConGA(i) = ConstraintValue(n)
		Next n
		pObjGA(CallGA) = objective

	End Sub
	''' <summary>
	''' Places the GA search window for one pipe variable around its current value. A negative
	''' PipeIndex means the duct height variable. The start goes into RangeSetOffsetGA or
	''' RangeSetOffsetGA2, and pDVMax may be widened or changed.
	''' </summary>
	Private Sub CheckLowestDiscreteIndexGA(ByRef PipeIndex As Integer)
		Dim RangeIndex As Integer
		Dim SizeIndex As Integer
		Dim SizeIndexLow As Integer
		Dim n As Integer
		Dim DesignVariable As Integer
		' A value up to one part per million above a table size still selects that size.
		Dim tolerance As Single = 1.000001
		Dim NumRanges As Integer
		Dim ok As Boolean
		Dim diff As Integer
		With PipeObj(Math.Abs(PipeIndex))
			If .Geometry <> 4 Then
				ok = False
				DesignVariable = .DesignVariableNum
				Dim PipeSizeRangeName As String = PipeObj(Math.Abs(PipeIndex)).PipeSizeRangeName
				RangeIndex = GetPipeSizeRangeNumber(PipeSizeRangeName)
				NumRanges = PipeSizeRange(RangeIndex).NumDiscreteSizes
				' SizeIndex becomes the first size the value does not exceed. ok is set only if
				' the value matches one of the sizes checked up to that point.
				For n = 1 To NumRanges
					If NearRealNumbers(DesignVariableValue(DesignVariable), PipeSizeRange(RangeIndex).DiscreteSizeList(n).TrueDiameter, 0.99999) Then
						ok = True
					End If
					If DesignVariableValue(DesignVariable) < tolerance * PipeSizeRange(RangeIndex).DiscreteSizeList(n).TrueDiameter Then
						SizeIndex = n
						Exit For
					End If
				Next n
				' When the value is above every size, the window is anchored on the largest size.
				If SizeIndex = 0 Then
					WriteLog()
					SizeIndex = PipeSizeRange(RangeIndex).NumDiscreteSizes
				End If
				' Center the window. Example: N=20 sizes, pDVMax=6 and SizeIndex=10 give a low
				' index of 7. That passes both edge tests, so the offset is 6 and the window
				' covers sizes 7 to 12.
				SizeIndexLow = SizeIndex - pDVMax(DesignVariable) \ 2
				' If the value is already on a discrete size, the window gets one extra slot.
				If ok Then
					pDVMax(DesignVariable) += 1
				End If
				If pDVMax(DesignVariable) >= PipeSizeRange(RangeIndex).NumDiscreteSizes Then
					SizeIndexLow = 1
				Else
					diff = SizeIndex - 1
					' Near the bottom the window starts at size 1. Example: SizeIndex=2, pDVMax=6
					' and NDiscreteGA=3 give diff=1, and 1-3<1, so the start is 1 and pDVMax
					' becomes 4.
					If diff - pDVMax(DesignVariable) \ 2 < 1 Then
						SizeIndexLow = 1
						pDVMax(DesignVariable) = NDiscreteGA + diff
					ElseIf SizeIndex + pDVMax(DesignVariable) \ 2 > PipeSizeRange(RangeIndex).NumDiscreteSizes Then
						pDVMax(DesignVariable) = NDiscreteGA + (PipeSizeRange(RangeIndex).NumDiscreteSizes - diff)
						SizeIndexLow = PipeSizeRange(RangeIndex).NumDiscreteSizes - pDVMax(DesignVariable) + 1
					End If
				End If
				' Stored zero-based, so gene 0 decodes to SizeIndexLow.
				PipeObj(Abs(PipeIndex)).RangeSetOffsetGA = (SizeIndexLow - 1)
			' Same window logic as above, using the width list for positive PipeIndex and the
			' height list for negative PipeIndex.
			ElseIf .Geometry = 4 Then
				Dim PipeSizeRangeName As String = PipeObj(Math.Abs(PipeIndex)).PipeSizeRangeName
				RangeIndex = GetPipeSizeRangeNumber(PipeSizeRangeName)
				If PipeIndex > 0 Then
					ok = False
					DesignVariable = .DesignVariableNum
					NumRanges = PipeSizeRange(RangeIndex).NumDiscreteWidths
					For n = 1 To NumRanges
						If NearRealNumbers(DesignVariableValue(DesignVariable), PipeSizeRange(RangeIndex).DiscreteWidthList(n).TrueDuctWidth, 0.99999) Then
							ok = True
						End If
						If DesignVariableValue(DesignVariable) < tolerance * PipeSizeRange(RangeIndex).DiscreteWidthList(n).TrueDuctWidth Then
							SizeIndex = n
							Exit For
						End If
					Next n
				ElseIf PipeIndex < 0 Then
					ok = False
					DesignVariable = .DesignVariableNum2
					NumRanges = PipeSizeRange(RangeIndex).NumDiscreteHeights
					For n = 1 To NumRanges
						If NearRealNumbers(DesignVariableValue(DesignVariable), PipeSizeRange(RangeIndex).DiscreteHeightList(n).TrueDuctHeight, 0.99999) Then
							ok = True
						End If
						If DesignVariableValue(DesignVariable) < tolerance * PipeSizeRange(RangeIndex).DiscreteHeightList(n).TrueDuctHeight Then
							SizeIndex = n
							Exit For
						End If
					Next n
				End If
				If SizeIndex = 0 Then
					WriteLog()
					SizeIndex = NumRanges
				End If
				SizeIndexLow = SizeIndex - pDVMax(DesignVariable) \ 2
				If ok Then
					pDVMax(DesignVariable) += 1
				End If
				If pDVMax(DesignVariable) >= NumRanges Then
					SizeIndexLow = 1
				Else
					diff = SizeIndex - 1
					If diff - pDVMax(DesignVariable) \ 2 < 1 Then
						SizeIndexLow = 1
						pDVMax(DesignVariable) = NDiscreteGA + diff
					ElseIf SizeIndex + pDVMax(DesignVariable) \ 2 > NumRanges Then
						pDVMax(DesignVariable) = NDiscreteGA + (NumRanges - diff)
						SizeIndexLow = NumRanges - pDVMax(DesignVariable) + 1
					End If
				End If
				If PipeIndex > 0 Then
					PipeObj(Abs(PipeIndex)).RangeSetOffsetGA = (SizeIndexLow - 1)
				ElseIf PipeIndex < 0 Then
					PipeObj(Abs(PipeIndex)).RangeSetOffsetGA2 = (SizeIndexLow - 1)
				End If
			End If
		End With
	End Sub
	''' <summary>
	''' True for the five GA-based methods, including the DOT/GA hybrid.
	''' </summary>
	Friend Function IsGATypeMethod() As Boolean
		Dim Method As Integer = OptimizationData.Method
		If Method = OptimizationCodeEnum.GAContinuous Then
			Return True
		ElseIf Method = OptimizationCodeEnum.DOTContinuousGAHybrid Then
			Return True
		ElseIf Method = OptimizationCodeEnum.GADiscrete Then
			Return True
		ElseIf Method = OptimizationCodeEnum.GADiscreteImproved Then
			Return True
		ElseIf Method = OptimizationCodeEnum.GADiscreteDotDiscrete Then
			Return True
		End If
		Return False
	End Function
	''' <summary>
	''' Same set as IsGATypeMethod except DOTContinuousGAHybrid. CTMIN uses this to separate the
	''' hybrid from the others.
	''' </summary>
	Friend Function IsGAContinuousTypeMethod() As Boolean
		Dim Method As Integer = OptimizationData.Method
		If Method = OptimizationCodeEnum.GADiscrete Then
			Return True
		ElseIf Method = OptimizationCodeEnum.GAContinuous Then
			Return True
		ElseIf Method = OptimizationCodeEnum.GADiscreteImproved Then
			Return True
		ElseIf Method = OptimizationCodeEnum.GADiscreteDotDiscrete Then
			Return True
		End If
		Return False
	End Function

	''' <summary>
	''' Help text for a DOT control parameter, keyed by value type and index. IsGSC only changes the
	''' wording of integer indices 8 and 9. Unlisted combinations return vbNullString.
	''' </summary>
	Friend Function DOTCtrlDescription(ByRef ParamIndex As Integer, ByRef ParamType As Integer, Optional ByRef IsGSC As Boolean = False) As String

		Select Case ParamType
			Case ParamRealFormat.LongInteger
				Select Case ParamIndex
					Case Is = 3
						Return "Maximum number of iterations allowed at the sizing level."
					Case Is = 4
						Return "Number of consecutive iterations for which the absolute or relative convergence criteria."
					Case Is = 8
						If IsGSC = False Then
							Return "Maximum number of iterations allowed for the Sequentional Linear Programming and Sequentional Quadratic Programming methods. This is the number of linearized subproblems solved."
						Else
							Return "Maximum number of iterations allowed. This is the number of linearized subproblems solved."
						End If
					Case Is = 9
						If IsGSC = False Then
							Return "Maximum number of consecutive iterations for which the absolute or relative convergence criteria must be met to indicate convergence in the the Sequentional Linear Programming and Sequentional Quadratic Programming methods."
						Else
							Return "Maximum number of consecutive iterations for which the absolute or relative convergence criteria must be met to indicate convergence."
						End If
					Case Is = 1
						Return "Finite difference method for calculating gradients."
				End Select
			Case ParamRealFormat.RealDoublePrecision
				Select Case ParamIndex
					Case Is = 1
						Return "A design requirement is active if its numerical value is more positive than this number. Should be a small negative number."
					Case Is = 2
						Return "A design requirement is violated if its numerical value is more positive than this."
					Case Is = 3
						Return "Maximum absolute change in the objective between 'Consecutive Iterations for Convergence' iterations to indicate convergence in optimization. Multiply this parameter by the initial scaled objective function."
					Case Is = 4
						Return "Maximum relative change in the objective between 'Consecutive Iterations for Convergence' iterations to indicate convergence in optimization."
					Case Is = 9
						Return "Relative finite difference step when calculating gradients."
					Case Is = 10
						Return "Minimum absolute value of the finite difference step when calculating gradients. This prevents too small a step when a design variable is near zero."
					Case Is = 14
						Return "Initial penalty multiplier for the Modern Penalty Method. Each sizing cycle this parameter is multiplied by 'Penalty Parameter Multiplier'."
					Case Is = 15
						Return "Penalty parameter multiplier. Only used for the Modern Penalty Method."
				End Select
			Case 2, 3
				Select Case ParamIndex
					Case Is = 1
						Return "Automatically use Modern Penalty Method if number of design variables exceeds this parameter."
					Case Is = 2
						Return "Scale factor that multiplies design requirements."
					Case Is = 3
						Return "Scale factor that multiplies design requirement tolerance."
					Case Is = 4
						Return "The value that the objective should be scaled to. Default of 1000 is recommended. Set to -1 for no scaling."
					Case Is = 5
						Return "Print a formatted debug file. Print levels are 0-7. Value of 6 is recommended for debugging. File is called '" & OptOutFileName & "'."
					Case Is = 6
						Return "Print a text debug file. File is called '" & GetAvailableSizingDebugFileName() & "'."
					Case Is = 7
						Return "Number of discrete sizes to use above (and below) the Modern Penalty Method continuous size solution. The total number of discrete size equals twice this value."
					Case Is = 8
						Return "The value that all design variables should be scaled to. Default of 1 is recommended. Set to -1 for no scaling."
					Case Is = 9
						Return "Maximum allowed percent increase in design variable values when they are not on a discrete value."
					Case Is = 10
						Return "Maximum allowed percent decrease in design variable values when they are not on a discrete value."
					Case Is = 11
						Return "Weighting factors for goals. Only useful when there are multiple goals. If a goal is not being reached, increase its weighting factor."
					Case Is = 12
						Return "Goal seeking method. The numerical method used to satisfy the goals."
					Case Is = 13
						Return "Searching method. The numerical searching method used for searching the design space."
					Case Is = 14
						Return "Initial Beta value used when applying the Beta Method to goal seeking."
				End Select
		End Select
		Return vbNullString
	End Function
	''' <summary>
	''' Divides out the per-variable scale, so DVScaleValue(Index) must not be zero.
	''' </summary>
	Friend Function GetDesignVariableValueUnscaled(ByRef Index As Integer) As Double
		Return DesignVariableValue(Index) / DVScaleValue(Index)
	End Function

	''' <summary>
	''' Help text for a GA control parameter, keyed the same way as DOTCtrlDescription. Unlisted
	''' combinations return vbNullString.
	''' </summary>
	Friend Function GACtrlDescription(ByRef ParamIndex As Integer, ByRef ParamType As Integer) As String

		Select Case ParamType
			Case ParamRealFormat.LongInteger
				Select Case ParamIndex
					Case Is = 1
						Return "Population size for genetic search."
					Case Is = 2
						Return "Number of generations for genetic search."
					Case Is = 3
						Return "Seed for genetic search random number generation. Usually, leave this value as the default of 123."
				End Select
			Case ParamRealFormat.RealDoublePrecision
				Select Case ParamIndex
					Case Is = 1
						Return "Crossover rate for genetic algorithm."
					Case Is = 2
						Return "A design requirement is violated if its numerical value is more positive than this."
					Case Is = 3
						Return "Mutation rate for genetic search."
					Case Is = 4
						Return "Penalty multiplier for genetic search."
					Case Is = 5
						Return "Bonus multiplier for genetic search."
				End Select
			Case 2, 3
				Select Case ParamIndex
					Case Is = 1
						Return "Stopping criteria. If no design improvements occur over this number of generations, then stop."
					Case Is = 2
						Return "Number of discrete sizes to use above (and below) the continuous optimum. The total number of discrete size equals twice this value."
					Case Is = 3
						Return "Multiplier on number of discrete possibilities to determine population size. Equal to 3 by default."
				End Select
		End Select

		Return vbNullString

	End Function

	''' <summary>
	''' Scales the cost by a power of ten equal to the enum's numeric value unless it is OneUnit,
	''' then formats it. NumDecPlaces=-1 uses UseFormat instead. Example: 2 decimal places builds
	''' "#,##0.00", so 1234567 becomes "1,234,567.00".
	''' </summary>
	Private Function FormatCostValue(ByVal CostValue As Single, ByVal UnitStyle As ComponentData.unitstyleEnum, ByVal NumDecPlaces As Integer, Optional ByVal UseFormat As String = "") As String

		Dim sFormat As String
		' Errors are ignored only in EXE_Mode.
		If EXE_Mode Then On Error Resume Next
		If UnitStyle <> ComponentData.unitstyleEnum.OneUnit Then CostValue = CostValue / (10 ^ UnitStyle)
		If NumDecPlaces = -1 Then
			sFormat = UseFormat
		Else

			sFormat = "#,##0"
			If NumDecPlaces > 0 Then
				sFormat = sFormat & "."
				For n As Integer = 1 To NumDecPlaces
					sFormat = sFormat & "0"
				Next n
			End If
		End If
		Return Format(CostValue, sFormat)
	End Function

	''' <summary>
	''' Constraint tolerance. Non-GA methods read DOT parameter 6 and the hybrid reads GA parameter
	''' 8. Other GA methods use DOT until ContinuousObjective is nonzero, then GA. CTMINPad is added
	''' if AddPad is set, then the result is multiplied by DOT parameter 16 when that is positive.
	''' </summary>
	Friend Function CTMIN(Optional ByRef AddPad As Boolean = True) As Single

		' Use the convergence criteria set by the user in DOT
		Dim answer As Single, paramValue As Single

		' Clearing first means only an error recorded while reading the parameter triggers the
		' 0.004 fallback.
		Err.Clear()


		With OptimizationData

			If Not IsGATypeMethod() Then
				paramValue = .DOTCtrlData(6).ParamVal
			Else
				If Not IsGAContinuousTypeMethod() Then
					paramValue = .GACtrlData(8).ParamVal
				Else
					If ContinuousObjective = 0 Then
						paramValue = .DOTCtrlData(6).ParamVal
					Else
						paramValue = .GACtrlData(8).ParamVal
					End If
				End If
			End If

			answer = paramValue
			If Err.Number > 0 Then
				answer = 0.004
			End If
			If (AddPad) Then
				answer = answer + CTMINPad
			End If
			If .DOTCtrlData(16).ParamVal > 0 Then
				answer = answer * .DOTCtrlData(16).ParamVal
			End If
			Return answer

		End With

	End Function

	''' <summary>
	''' Active-constraint threshold: fixed at -0.03 for GA methods, otherwise DOT parameter 5, with
	''' -0.03 also used as the error fallback.
	''' </summary>
	Friend Function CT_ACTIVE() As Single

		Dim answer As Single

		Err.Clear()
		If IsGATypeMethod() Then
			answer = -0.03
		Else
			answer = OptimizationData.DOTCtrlData(5).ParamVal
		End If
		If Err.Number > 0 Then
			answer = -0.03
		End If

		CT_ACTIVE = answer

	End Function

	Friend Function GetGAPopulation() As Integer
		Return IPRM(1)
	End Function

	''' <summary>
	''' Sets RPRM(3) and RPRM(12) to parameter 7 times the current objective, so objective must
	''' already be evaluated. Example: 0.001 × 5000 gives 5. A parameter of zero or less leaves both
	''' unchanged.
	''' </summary>
	Friend Sub UpdateInitialRPRM()
		Select Case OptimizationUse
			Case OptimizationUseEnum.OptimizationUseOptimize
				With OptimizationData.DOTCtrlData(7)
					If .ParamVal > 0 Then
						RPRM(3) = .ParamVal * objective
						RPRM(12) = RPRM(3)
					End If
				End With
			Case OptimizationUseEnum.OptimizationUseGSC
				With GSCData.DOTCtrlData(7)
					If .ParamVal > 0 Then
						RPRM(3) = .ParamVal * objective
						RPRM(12) = RPRM(3)
					End If
				End With
		End Select


	End Sub

	''' <summary>
	''' Returns every optimization count, parameter slot 1 to 20 and work array to an empty state.
	''' Arrays set to Nothing must be reallocated before the next run uses them.
	''' </summary>
	Friend Sub EraseOptParameters()

		Dim i As Integer


		For i = 1 To 20
			RPRM(i) = 0
			IPRM(i) = 0
			IPRMSaveContinuous(i) = 0
			RPRMSaveContinuous(i) = 0
			IPRMSaveDiscrete(i) = 0
			RPRMSaveDiscrete(i) = 0
		Next i

		For i = 1 To 7
			intParam(i) = 0
		Next i

		NumDesignVariables = 0
		NumDiscreteDesignVariables = 0
		NumConstraints = 0
		objective = 0

		DesignVariableValue = Nothing
		DesignVariableLowerBound = Nothing
		DesignVariableUpperBound = Nothing
		ConstraintValue = Nothing
		ContinuousDesignVariableValue = Nothing
		ContinuousConstraintValue = Nothing

		WK = Nothing
		IWK = Nothing

		GSAV = Nothing
		NRXBND = 0
		NCXBND = 0
		XBND = Nothing
		SIZE_XBND = 0
		IFIL = 0
		BX = Nothing
		IBX = Nothing
		BXL = Nothing
		BXU = Nothing
		XBST = Nothing
		IPRDOC = 0
		IDISCR = Nothing
		DISCRT = Nothing
		XSAV = 0
		NXFD = 0
		OBJS = 0
		DX1 = 0
		NRWK = 0
		NRIWK = 0
		MinMax = 0
		ContinuousObjective = 0
		TotalNumberOfDiscretes = 0
		FunctionCalls = 0
		NumDiscreteDesignVariables = 0
		ConstraintPointer = Nothing
		DesignVariablePointer = Nothing
		ConstraintType = Nothing
		ConstraintInputValues = Nothing
		LinkedPipePointer = Nothing

		BestFeasibleContinuousObjective = 0
		BestFeasibleDiscreteObjective = 0
		CurrentDiscreteDV = 0
		NewDiscreteDV = False

		pConGA = Nothing
		pObjGA = Nothing
		pDesignGA = Nothing
		pDVMax = Nothing
		NumGenSinceImproveGA = 0
		NDiscreteGA = 0
		NConvergeGA = 0
		bestGADiscretes = Nothing
		currentGADiscretes = Nothing

	End Sub

	Friend Function GetNumDesignVariables() As Integer
		Return NumDesignVariables
	End Function

	Friend Function GetNumConstraints() As Integer
		Return NumConstraints

	End Function

	''' <summary>
	''' Builds the flat discrete table. Example: variable 1 with 5 diameters and variable 2 a duct
	''' width with 4 widths give IDISCR(1)=1, IDISCR(3)=5, IDISCR(2)=6 and IDISCR(4)=9, with DISCRT
	''' holding 9 values from index 1.
	''' </summary>
	Private Sub SetupDiscreteArrays()

		Dim i As Long, iMaterial As Long
		Dim m As Integer
		Dim iField As Long, iPipeIndex As Long

		' Twice NumDesignVariables, so start indices sit in the first half and end indices in the
		' second.
		ReDim IDISCR(2 * NumDesignVariables)
		DISCRT = Nothing
		TotalNumberOfDiscretes = 0
		For i = 1 To NumDesignVariables
			m = Abs(DesignVariablePointer(i))
			With PipeObj(m)
				iField = GetPipeSizeRangeNumber(.PipeSizeRangeName)
			End With
			If PipeSizeRange(iField).DiameterVariation = 0 Then
				If PipeSizeRange(iField).Geometry <> 4 Then
					IDISCR(i) = TotalNumberOfDiscretes + 1
					TotalNumberOfDiscretes = TotalNumberOfDiscretes + PipeSizeRange(iField).NumDiscreteSizes
					IDISCR(i + NumDesignVariables) = TotalNumberOfDiscretes
					If TotalNumberOfDiscretes > 0 Then
						' Grows DISCRT while keeping earlier tables, so values already stored keep
						' their indices.
						ReDim Preserve DISCRT(TotalNumberOfDiscretes)
					End If
					For iMaterial = 1 To PipeSizeRange(iField).NumDiscreteSizes
						'storing the design variables for the optimization process.
						iPipeIndex = IDISCR(i) + iMaterial - 1
						DISCRT(iPipeIndex) = PipeSizeRange(iField).DiscreteSizeList(iMaterial).TrueDiameter

					Next iMaterial
				ElseIf PipeSizeRange(iField).Geometry = 4 Then
					'width
					IDISCR(i) = TotalNumberOfDiscretes + 1
					' The sign of the pointer chooses between the width list and the height list,
					' matching TransferGAVarsToApp.
					If DesignVariablePointer(i) > 0 Then
						TotalNumberOfDiscretes = TotalNumberOfDiscretes + PipeSizeRange(iField).NumDiscreteWidths
						IDISCR(i + NumDesignVariables) = TotalNumberOfDiscretes
						If TotalNumberOfDiscretes > 0 Then
							ReDim Preserve DISCRT(TotalNumberOfDiscretes)
						End If
						For iMaterial = 1 To PipeSizeRange(iField).NumDiscreteWidths
							'storing the design variables for the optimization process.

							iPipeIndex = IDISCR(i) + iMaterial - 1
							DISCRT(iPipeIndex) = PipeSizeRange(iField).DiscreteWidthList(iMaterial).TrueDuctWidth
						Next iMaterial
					ElseIf DesignVariablePointer(i) < 0 Then
						TotalNumberOfDiscretes = TotalNumberOfDiscretes + PipeSizeRange(iField).NumDiscreteHeights
						IDISCR(i + NumDesignVariables) = TotalNumberOfDiscretes
						If TotalNumberOfDiscretes > 0 Then
							ReDim Preserve DISCRT(TotalNumberOfDiscretes)
						End If
						For iMaterial = 1 To PipeSizeRange(iField).NumDiscreteHeights
							'storing the design variables for the optimization process.
							iPipeIndex = IDISCR(i) + iMaterial - 1
							DISCRT(iPipeIndex) = PipeSizeRange(iField).DiscreteHeightList(iMaterial).TrueDuctHeight
						Next iMaterial

					End If
				End If
			Else
				' Variables whose range has a nonzero DiameterVariation get no discrete entries.
				IDISCR(i) = 0
				IDISCR(i + NumDesignVariables) = 0
			End If
		Next i

	End Sub

#End Region

End Module
