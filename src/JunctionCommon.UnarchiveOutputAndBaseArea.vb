Option Strict Off
Option Explicit On

Imports System.Text

Partial Friend Class JunctionCommon
	
	'Generic properties common to all specific junction types
	
	
	'NOTE : Do not reorder JctType and mvarPipeNumber, mvarModelStatus !!!!
	'(These data are used in file read logic in SolverReadAndWriteMod)
	
	'Junction Costing related data

	'Output properties for the junction
	
	'The pipe area for junctions
	Public PipeAreaForLossSqFt As Single 'Current value of pipe area for loss (base area or entrance/exit area if not base area)
	
	'Calculated junction object pointer for internal junction type
	
	
	'These are dimensioned to internal types in each class module so each Public method returning one, returns its own type.
	'(e.g. frmnodedp want a JDeadEnd, not a generic windowed object so it can easily set the elevation property).
	'Restricting each class module to only one instance of its own type prevents writing inadvertant type conversion bugs when the
	'object containing the dimensioned property is set with the wrong Junction type via a cascade, etc.

	
	
	''' <summary>
	''' The current internal type is released first, and then one instance of every junction type is
	''' created. This way ApplyDatabaseDefaults finds each typed member set.
	''' </summary>
	Public Sub SetObjWithAllJctTypes()
		'**Purpose
		'Set all of the local member variables that will be expected when the ApplyDatabaseDefaults is run .
		
		If EXE_Mode Then
			' Errors are skipped only in EXE_Mode, so a failing construction leaves later members
			' still created.
			On Error Resume Next
		End If
		
		ReleaseInternalType()
		
		'Instantiate the member variables
		mvarAreaChange = New AreaChange
		
		mvarBranch = New Branch
		
		mvarCheckValve = New CheckValve
		
		mvarControlValve = New ControlValve
		
		mvarDeadEnd = New DeadEnd
		
		mvarElbow = New Bend
		
		mvarFlowKnown = New AssignedFlow
		
		mvarGenComp = New GeneralComponent
		
		mvarHeatExch = New HeatExchanger
		
		mvarOrifice = New Orifice
		
		mvarPressureKnown = New AssignedPressure
		
		mvarPump = New Pump
		
		mvarReliefValve = New ReliefValve
		
		mvarScreen = New Screen_Cls
		
		mvarSeparator = New Separator
		
		mvarSpray = New Spray
		
		mvarTank = New Tank
		
		mvarTeeWye = New TeeWye
		
		mvarValve = New Valve
		
		mvarVenturi = New Venturi

		mvarThreeWayValve = New ThreeWayValve
		
	End Sub
    ''' <summary>
    ''' Fields are read strictly in sequence, with IndexJunctionOutput advancing after each read.
    ''' The order here must mirror the order in which the output string was written, or every later
    ''' field is misread.
    ''' </summary>
    Public Sub UnarchiveOutput(ByRef ArchiveString As String)
        '*Purpose
        '  Fill the class attributes with the output data from the archive string.
        
        Dim IntegerChk As Integer
        Dim q As Integer
        Dim j As Integer
        Dim dummyboolean As Boolean
        Dim dummyCount As Integer
        Dim dummysingle As Single
        Dim dummyString As String
        Dim dummydbl As Double
        Dim ReadError As Integer
        
        If EXE_Mode Then
            On Error Resume Next
        End If
        Dim IndexJunctionOutput As Integer = 1
                
        'Retrieve the output generic data
        GetIntegerData(ArchiveString, IndexJunctionOutput, sepComma, dummyCount, ReadError)
        ' The leading count is read into a scratch variable only to advance the index; the
        ' stagnation pressure and temperature come next.
        GetDoubleData(ArchiveString, IndexJunctionOutput, sepComma, OutputPressureStag, ReadError)
        GetDoubleData(ArchiveString, IndexJunctionOutput, sepComma, OutputTemperatureStag, ReadError)
        
        ' The solved temperature is also pushed into the typed object for pressure known (4), flow
        ' known (3) and tank (2) junctions. Types 4 and 2 take it as Single.
        Select Case JctType
            Case 4 'Pressure known
                JPresKnown.TemperatureSolver = CSng(OutputTemperatureStag)
            Case 3 'Flow known
                JFlowKnown.TemperatureSolver = OutputTemperatureStag
            Case 2 'Tank
                JTank.TemperatureSolver = CSng(OutputTemperatureStag)
        End Select
        GetDoubleData(ArchiveString, IndexJunctionOutput, sepComma, OutputEnthalpyStag, ReadError)
        GetDoubleData(ArchiveString, IndexJunctionOutput, sepComma, OutputRg, ReadError)
        ' This count sizes the concentration array through InitializeConcentrations before the
        ' 1-based loop fills it.
        GetIntegerData(ArchiveString, IndexJunctionOutput, sepComma, dummyCount, ReadError)
        Call InitializeConcentrations(dummyCount)
        For q = 1 To dummyCount
            GetDoubleData(ArchiveString, IndexJunctionOutput, sepComma, dummydbl, ReadError)
            mvarOutputConc(q) = dummydbl
        Next q
        GetIntegerData(ArchiveString, IndexJunctionOutput, sepComma, mvarModelStatus, ReadError)
        
        'Get the automated sizing or optimization results
        If IsAutomatedSizingUsedAny() Then
            GetIntegerData(ArchiveString, IndexJunctionOutput, sepComma, dummyCount, ReadError)
            ' The loop below runs to mvarNumCostTypeAmounts as left by ResetCostTypeAmounts.
            Call ResetCostTypeAmounts(dummyCount)
            For q = 1 To mvarNumCostTypeAmounts
                GetIntegerData(ArchiveString, IndexJunctionOutput, sepComma, dummyCount, ReadError)
                Me.CostType(q) = dummyCount
                ' Amounts are held as Double but read back as Single, so precision beyond Single
                ' is not restored.
                GetSingleData(ArchiveString, IndexJunctionOutput, sepComma, dummysingle, ReadError)
                Me.CostTypeAmount(q) = dummysingle
                GetStringData(ArchiveString, IndexJunctionOutput, sepComma, dummyString, ReadError, True)
                Me.CostTypeDBDesc(q) = dummyString
            Next q
            ' This is the saved constraint count, followed by the maximum parameters per
            ' constraint.
            GetIntegerData(ArchiveString, IndexJunctionOutput, sepComma, dummyCount, ReadError)
            GetIntegerData(ArchiveString, IndexJunctionOutput, sepComma, mvarMaxNumConstParams, ReadError)
            'On an upload, the count must match the current # (no changes during optimization)
            If mvarInternalType.JctHasConstraints AndAlso (mvarMaxNumConstParams > 0 And dummyCount = mvarInternalType.NumConstraints) Then
                Call ResetContinousConstraintStatus(mvarMaxNumConstParams)
                
                For q = 1 To dummyCount
                    For j = 1 To mvarMaxNumConstParams
                        GetIntegerData(ArchiveString, IndexJunctionOutput, sepComma, IntegerChk, ReadError)
                        mvarContinousConstraintStatus(q, j) = IntegerChk
                    Next j
                Next q
            Else
                'Reset the list
                Call ResetContinousConstraintStatus(0)
            End If
            
        End If
        
        ' The trailing tag read next picks which type-specific flags follow: 3, 4, 9, 17 or 24.
        ' Any other value reads nothing more.
        dummyCount = 0 '(arbitrary)
        GetIntegerData(ArchiveString, IndexJunctionOutput, sepComma, dummyCount, ReadError)
        
        Select Case dummyCount
            Case 3
                'Transient flow choked flag
                GetBooleanData(ArchiveString, IndexJunctionOutput, sepComma, dummyboolean, ReadError)
                mvarInternalType.TransientFlowChoked = dummyboolean
            Case 4
                'Static choked flow flag
                GetBooleanData(ArchiveString, IndexJunctionOutput, sepComma, dummyboolean, ReadError)
                mvarInternalType.StaticKChoked = dummyboolean
            Case 9
                'Valve flags and times
                GetBooleanData(ArchiveString, IndexJunctionOutput, sepComma, dummyboolean, ReadError)
                mvarInternalType.ValveFailed = dummyboolean
                GetSingleData(ArchiveString, IndexJunctionOutput, sepComma, dummysingle, ReadError)
                mvarInternalType.ValveFailureTime = dummysingle
            Case 17
                'Pump flags and times - ONLY if old date in file else an OLD file
                'Note that these will be reset by the Initiate model call that occurs after the file is read
                GetBooleanData(ArchiveString, IndexJunctionOutput, sepComma, dummyboolean, ReadError)
                mvarInternalType.IsPumpControlling = dummyboolean
                GetBooleanData(ArchiveString, IndexJunctionOutput, sepComma, dummyboolean, ReadError)
                ' From here on, each pump field is applied only when its own read reports
                ' ReadError = 0. Earlier fields still apply, and the fields that failed keep their
                ' current values.
                If ReadError = 0 Then
                    mvarInternalType.FourQuadOutsideRangeFlag = dummyboolean
                End If
                GetSingleData(ArchiveString, IndexJunctionOutput, sepComma, dummysingle, ReadError)
                If ReadError = 0 Then
                    mvarInternalType.FourQuadOutsideRangeTime = dummysingle
                End If
                GetBooleanData(ArchiveString, IndexJunctionOutput, sepComma, dummyboolean, ReadError)
                If ReadError = 0 Then
                    mvarInternalType.TransWarnFlag_StandPumpCurveReverseFlow = dummyboolean
                End If
                GetBooleanData(ArchiveString, IndexJunctionOutput, sepComma, dummyboolean, ReadError)
                If ReadError = 0 Then
                    mvarInternalType.TransWarnFlag_PDPumpAddedNegativeDP = dummyboolean
                End If
                GetBooleanData(ArchiveString, IndexJunctionOutput, sepComma, dummyboolean, ReadError)
                If ReadError = 0 Then
                    mvarInternalType.TransWarnFlag_EffOver100Percent = dummyboolean
                End If
                GetBooleanData(ArchiveString, IndexJunctionOutput, sepComma, dummyboolean, ReadError)
                If ReadError = 0 Then
                    mvarInternalType.TransWarnFlag_FourQuadForcedToBEP = dummyboolean
                End If
                GetBooleanData(ArchiveString, IndexJunctionOutput, sepComma, dummyboolean, ReadError)
                If ReadError = 0 Then mvarInternalType.TransWarnFlag_NegativePower = dummyboolean
                
                GetBooleanData(ArchiveString, IndexJunctionOutput, sepComma, dummyboolean, ReadError)
                If ReadError = 0 Then
                    mvarInternalType.TransWarnFlag_SPCEndOfCurveExceeded = dummyboolean
                End If
                GetBooleanData(ArchiveString, IndexJunctionOutput, sepComma, dummyboolean, ReadError)
                If ReadError = 0 Then
                    mvarInternalType.TransWarnFlag_SPCNegativeHeadRegion = dummyboolean
                End If
                GetSingleData(ArchiveString, IndexJunctionOutput, sepComma, dummysingle, ReadError)
                If ReadError = 0 Then
                    mvarInternalType.TransWarnFlag_SPCEndOfCurveExceededValue = dummysingle
                End If
                GetSingleData(ArchiveString, IndexJunctionOutput, sepComma, dummysingle, ReadError)
                If ReadError = 0 Then
                    mvarInternalType.TransWarnFlag_SPCEndOfCurveExceededTime = dummysingle
                End If
                GetSingleData(ArchiveString, IndexJunctionOutput, sepComma, dummysingle, ReadError)
                If ReadError = 0 Then
                    mvarInternalType.TransWarnFlag_SPCEndofCurveExceededSpeed = dummysingle
                End If
            Case 24
                'Surge tank drained choice flag
                GetBooleanData(ArchiveString, IndexJunctionOutput, sepComma, dummyboolean, ReadError)
                mvarInternalType.SurgeTankDrainedFlag = dummyboolean
                
                GetSingleData(ArchiveString, IndexJunctionOutput, sepComma, dummysingle, ReadError)
                mvarInternalType.SurgeTankDrainedTime = dummysingle
        End Select
        
    End Sub
    ''' <summary>
    ''' Layout is number, 1 (the line count), level, and then, for cost levels only, the count and
    ''' one type, amount, description triple per cost type. Example: junction 12 with two cost types
    ''' gives "12,1,level,2,t1,a1,d1,t2,a2,d2".
    ''' </summary>
    Public Function ArchiveCostOutput() As String
        '**Purpose
        '  Build a single string to represent the output properties
        '  of the junction for all costing related information.
        Dim NewValue As System.Text.StringBuilder = New StringBuilder
		Dim q As Integer
		
		
		If EXE_Mode Then
			On Error Resume Next
		End If
		NewValue.Append(CommonStrings.toSTR(mvarNumber))
		NewValue.Append("," & CommonStrings.toSTR(1)) 'Number of output data lines for the junction costing information
		NewValue.Append("," & CommonStrings.toSTR(JctOptimizationLevel))
		' At optlevelNone only the three header fields are written.
		Select Case JctOptimizationLevel
			Case optlevelEnum.optlevelNone
			Case optlevelEnum.optlevelCostReportOnly, optlevelEnum.optlevelDiscrete, optlevelEnum.optlevelDependentDesignCase
				NewValue.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.toSTR(mvarNumCostTypeAmounts)))
				For q = 1 To mvarNumCostTypeAmounts
					NewValue.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.toSTR(mvarCostType(q))))
					NewValue.Append("," & CommonNumbers.CDecimalWrite(CommonStrings.toSTR(mvarCostTypeAmount(q))))
					NewValue.Append("," & mvarCostTypeDBDesc(q).Trim)
				Next q
		End Select
		ArchiveCostOutput = NewValue.ToString
		
	End Function
    ''' <summary>
    ''' The three leading integers written by ArchiveCostOutput are read only to advance the index.
    ''' The branch below uses the junction's current JctOptimizationLevel.
    ''' </summary>
    Public Sub UnarchiveCostOutput(ByRef ArchiveString As String)
        '*Purpose
        '   Collects the costing output information from an optimized model.
        
        If EXE_Mode Then
            On Error Resume Next
        End If
        
        Dim q As Integer
        Dim IntegerRead As Integer
        Dim SingleRead As Single
        Dim TempString As String
        Dim indexNumCostTypeAmounts As Integer = 1
        Dim ReadError As Integer
        
        'Get the number of lines the junction output uses in the TArchive array
        GetIntegerData(ArchiveString, indexNumCostTypeAmounts, sepComma, IntegerRead, ReadError)
        
        'Grab the number of output lines this node uses in the archive.
        GetIntegerData(ArchiveString, indexNumCostTypeAmounts, sepComma, IntegerRead, ReadError)
        
        GetIntegerData(ArchiveString, indexNumCostTypeAmounts, sepComma, IntegerRead, ReadError)
        Select Case JctOptimizationLevel
            Case optlevelEnum.optlevelNone
            Case optlevelEnum.optlevelCostReportOnly
                IntegerRead = 0
                GetIntegerData(ArchiveString, indexNumCostTypeAmounts, sepComma, IntegerRead, ReadError)
                Call ResetCostTypeAmounts(IntegerRead)
                For q = 1 To mvarNumCostTypeAmounts
                    GetIntegerData(ArchiveString, indexNumCostTypeAmounts, sepComma, IntegerRead, ReadError)
                    Me.CostType(q) = IntegerRead
                    GetSingleData(ArchiveString, indexNumCostTypeAmounts, sepComma, SingleRead, ReadError)
                    Me.CostTypeAmount(q) = SingleRead
                    GetStringData(ArchiveString, indexNumCostTypeAmounts, sepComma, TempString, ReadError, True)
                    Me.CostTypeDBDesc(q) = TempString
                Next q
            Case optlevelEnum.optlevelDiscrete, optlevelEnum.optlevelDependentDesignCase
                IntegerRead = 0
                GetIntegerData(ArchiveString, indexNumCostTypeAmounts, sepComma, IntegerRead, ReadError)
                Call ResetCostTypeAmounts(IntegerRead)
                For q = 1 To mvarNumCostTypeAmounts
                    GetIntegerData(ArchiveString, indexNumCostTypeAmounts, sepComma, IntegerRead, ReadError)
                    Me.CostType(q) = IntegerRead
                    GetSingleData(ArchiveString, indexNumCostTypeAmounts, sepComma, SingleRead, ReadError)
                    Me.CostTypeAmount(q) = SingleRead
                    GetStringData(ArchiveString, indexNumCostTypeAmounts, sepComma, TempString, ReadError, True)
                    Me.CostTypeDBDesc(q) = TempString
                Next q
        End Select
        
    End Sub
    ''' <summary>
    ''' Sets PipeAreaForLossSqFt from the connected pipe chosen by BaseAreaType. It also copies the
    ''' area into the internal type's base area, in feet units.
    ''' </summary>
    Public Sub UpdatePipeAreaForLoss(Optional ByRef diaChangeType As diaChangeEnum = CodeBase.GlobalDeclarations.diaChangeEnum.diaInput)
        '**Purpose
        '  Find the preceeding pipe dia & update the local copy of pipe input area used for loss calculation purposes.
        Dim ThisPipeIndex As Integer
        Dim PipeTag As Integer
        Dim LocalchangeType As diaChangeEnum
        
        'Get the local copy of change type
        LocalchangeType = diaChangeType
        
        Select Case JctType
            ' For these types the value -1 tells the loss calculation to compute the area
            ' normally, and any base area entered for the junction is ignored.
            Case 1, 2, 3, 4, 7, 9, 11, 16, 17, 18, 19, 22, 23, 24, 25, 26, 27, 28, 29
                PipeAreaForLossSqFt = -1 'Compute normally (don't use any value entered for this junction)
            Case Else
                With mvarInternalType
                    'Default
                    Select Case .BaseAreaType
                        Case GlobalDeclarations.BaseAreaTypeEnum.baseareaUpstream
                            'If the pipe given is negative then take the absolute value
                            PipeTag = System.Math.Abs(mvarPipeNumber(1))
                            ThisPipeIndex = PipeIndexFromTag(PipeTag)
                            ' If the tag matches no pipe, PipeAreaForLossSqFt and the base area
                            ' are left unchanged.
                            If ThisPipeIndex > 0 Then
                                PipeAreaForLossSqFt = PipeObj(ThisPipeIndex).Area(LocalchangeType)
                                .BaseAreaValue = PipeAreaForLossSqFt
                                .BaseAreaUnits = "feet"
                            End If
                        Case GlobalDeclarations.BaseAreaTypeEnum.baseareaUpstreamReduced
                            'If the pipe given is negative then take the absolute value
                            PipeTag = System.Math.Abs(mvarPipeNumber(1))
                            ThisPipeIndex = PipeIndexFromTag(PipeTag)
                            If ThisPipeIndex > 0 Then
                                ' Reduced base areas remap the change type: diaInput becomes
                                ' diaInputReduced, and anything else becomes diaSolverReduced. The
                                ' remapped type is also what UpdateLossFactor receives below.
                                If LocalchangeType = CodeBase.GlobalDeclarations.diaChangeEnum.diaInput Then
                                    LocalchangeType = CodeBase.GlobalDeclarations.diaChangeEnum.diaInputReduced
                                Else
                                    LocalchangeType = CodeBase.GlobalDeclarations.diaChangeEnum.diaSolverReduced
                                End If
                                PipeAreaForLossSqFt = PipeObj(ThisPipeIndex).Area(LocalchangeType)
                                .BaseAreaValue = PipeAreaForLossSqFt
                                .BaseAreaUnits = "feet"
                            End If
                        Case GlobalDeclarations.BaseAreaTypeEnum.baseareaDownstream
                            ' The downstream pipe is the second pipe when there is more than one.
                            ' A single-pipe junction falls back to pipe 1.
                            If mvarNumberOfPipes > 1 Then
                                'If the pipe given is negative then take the absolute value
                                PipeTag = System.Math.Abs(mvarPipeNumber(2))
                            Else
                                'If the pipe given is negative then take the absolute value
                                PipeTag = System.Math.Abs(mvarPipeNumber(1))
                            End If
                            ThisPipeIndex = PipeIndexFromTag(PipeTag)
                            If ThisPipeIndex > 0 Then
                                PipeAreaForLossSqFt = PipeObj(ThisPipeIndex).Area(LocalchangeType)
                                .BaseAreaValue = PipeAreaForLossSqFt
                                .BaseAreaUnits = "feet"
                            End If
                        Case GlobalDeclarations.BaseAreaTypeEnum.baseareaDownstreamReduced
                            If mvarNumberOfPipes > 1 Then
                                'If the pipe given is negative then take the absolute value
                                PipeTag = System.Math.Abs(mvarPipeNumber(2))
                            Else
                                'If the pipe given is negative then take the absolute value
                                PipeTag = System.Math.Abs(mvarPipeNumber(1))
                            End If
                            ThisPipeIndex = PipeIndexFromTag(PipeTag)
                            If ThisPipeIndex > 0 Then
                                If LocalchangeType = CodeBase.GlobalDeclarations.diaChangeEnum.diaInput Then
                                    LocalchangeType = CodeBase.GlobalDeclarations.diaChangeEnum.diaInputReduced
                                Else
                                    LocalchangeType = CodeBase.GlobalDeclarations.diaChangeEnum.diaSolverReduced
                                End If
                                PipeAreaForLossSqFt = PipeObj(ThisPipeIndex).Area(LocalchangeType)
                                .BaseAreaValue = PipeAreaForLossSqFt
                                .BaseAreaUnits = "feet"
                            End If
                        Case GlobalDeclarations.BaseAreaTypeEnum.baseareaUserArea, GlobalDeclarations.BaseAreaTypeEnum.baseareaUserDiameter
                            'Pumps, Pressure Known and Tanks do not need this update since they are changed
                            'only in the FillInitialWithDBdefaults or UpdateJunctionPipeInfoInFlows
                            'So the cast of the .BaseAreaSqFt to Single is adequate to provide the required information
                            PipeAreaForLossSqFt = .BaseAreaSqFt
                        ' No area is set here, but UpdateLossFactor below still runs.
                        Case Else
                            'This would happen if an EnLODE file was agregated into the GUI
                    End Select
                    
                    'Update the local BaseDiameter Ratio after the area change
                    .UpdateLossFactor(LocalchangeType)
                End With
        End Select
    End Sub
	''' <summary>
	''' Returns 1 unless a ratio can be formed. The denominator is the inlet pipe's solver-reduced
	''' area. Example: a downstream solver area of 0.5 sq ft over an inlet reduced area of 0.25 sq
	''' ft gives 2.0.
	''' </summary>
	Public Function BaseAreaRatio() As Single
		'**Purpose
		'  Find the ratio of the BaseArea reqd in the currenttransient solution to the convergence solution base area.
		
		Dim CheckArea As Single
		Dim ThisPipeIndex As Integer
		Dim PipeTag As Integer
		
		BaseAreaRatio = 1
		' While loading, the ratio stays at 1 so that partly loaded data is not used.
		If LoadFlag Then Exit Function
		
		'Only continue for the  junctions that can have convergence variables
		Select Case JctType
			' These types keep a ratio of 1. This list is not the same as the one in
			' UpdatePipeAreaForLoss: types 25 and 29 continue here.
			Case 1, 2, 3, 4, 7, 9, 11, 16, 17, 18, 19, 22, 23, 24, 26, 27, 28
				'Exit function early
				Exit Function
		End Select
		
		'Get the base area from the solution and the pipes, depending on their matching base type
		PipeTag = System.Math.Abs(mvarPipeNumber(1))
		' The inlet pipe is always pipe 1, whatever the base area type.
		ThisPipeIndex = PipeIndexFromTag(PipeTag)
		'Get the inlet area if possible
		If ThisPipeIndex <> 0 Then CheckArea = PipeObj(ThisPipeIndex).Area(CodeBase.GlobalDeclarations.diaChangeEnum.diaSolverReduced)
		
		With mvarInternalType
			Select Case .BaseAreaType
				Case GlobalDeclarations.BaseAreaTypeEnum.baseareaUpstream
					'If the pipe given is negative then take the absolute value
					If ThisPipeIndex > 0 And CheckArea > 0 Then
						Select Case JctType
							' For types 5 and 6 with an upstream base, the ratio stays at 1.
							Case 5, 6
							Case Else
								' The numerator and CheckArea both come from the inlet pipe with
								' the same change type. The ratio is only taken when the pipe's
								' input scaling factor is nonzero.
								If PipeObj(ThisPipeIndex).ScalingFactor(CodeBase.GlobalDeclarations.diaChangeEnum.diaInput) <> 0 Then BaseAreaRatio = PipeObj(ThisPipeIndex).Area(CodeBase.GlobalDeclarations.diaChangeEnum.diaSolverReduced) / CheckArea
						End Select
					End If
					
				Case GlobalDeclarations.BaseAreaTypeEnum.baseareaUpstreamReduced
					
					'If the pipe given is negative then take the absolute value
					If ThisPipeIndex > 0 And CheckArea > 0 Then BaseAreaRatio = PipeObj(ThisPipeIndex).Area(CodeBase.GlobalDeclarations.diaChangeEnum.diaSolverReduced) / CheckArea
					
				Case GlobalDeclarations.BaseAreaTypeEnum.baseareaDownstream
					If mvarNumberOfPipes > 1 Then
						'If the pipe given is negative then take the absolute value
						PipeTag = System.Math.Abs(mvarPipeNumber(2))
					Else
						'If the pipe given is negative then take the absolute value
						PipeTag = System.Math.Abs(mvarPipeNumber(1))
					End If
					ThisPipeIndex = PipeIndexFromTag(PipeTag)
					If ThisPipeIndex > 0 And CheckArea > 0 Then
						Select Case JctType
							Case 5, 6
								' Downstream, the numerator uses the unreduced solver area, while
								' the denominator is the reduced inlet area. Both branches compute
								' the same value.
								BaseAreaRatio = PipeObj(ThisPipeIndex).Area(CodeBase.GlobalDeclarations.diaChangeEnum.diaSolver) / CheckArea
							Case Else
								BaseAreaRatio = PipeObj(ThisPipeIndex).Area(CodeBase.GlobalDeclarations.diaChangeEnum.diaSolver) / CheckArea
						End Select
					End If
					
				Case GlobalDeclarations.BaseAreaTypeEnum.baseareaDownstreamReduced
					If mvarNumberOfPipes > 1 Then
						'If the pipe given is negative then take the absolute value
						PipeTag = System.Math.Abs(mvarPipeNumber(2))
					Else
						'If the pipe given is negative then take the absolute value
						PipeTag = System.Math.Abs(mvarPipeNumber(1))
					End If
					ThisPipeIndex = PipeIndexFromTag(PipeTag)
					If ThisPipeIndex > 0 And CheckArea > 0 Then BaseAreaRatio = PipeObj(ThisPipeIndex).Area(CodeBase.GlobalDeclarations.diaChangeEnum.diaSolverReduced) / CheckArea
					
				Case GlobalDeclarations.BaseAreaTypeEnum.baseareaUserArea, GlobalDeclarations.BaseAreaTypeEnum.baseareaUserDiameter
					
					'Pumps, Sumps and PK nodes do not need this update since they are changed only in the FillInitialWithDBdefaults
					'or UpdateJunctionPipeInfoInFlows.  So the cast of the .BaseAreaSqFt to Single is adequate to provide the required
					'information
					If CheckArea > 0 Then BaseAreaRatio = .BaseAreaSqFt / CheckArea 'Cast to single
					
				Case Else
					'This would happen if an EnLODE file was agregated into the GUI
			End Select
		End With
		
	End Function
End Class
