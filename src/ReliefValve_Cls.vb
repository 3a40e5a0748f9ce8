Option Strict Off
Option Explicit On

Partial Friend Class ReliefValve

    Public Sub UpdateLossFactor(Optional ByRef diaChangeType As diaChangeEnum = diaChangeEnum.diaInput, Optional ByRef CvXtVariable As Boolean = False)

        Dim GammaD1, GammaD2, GammaH1, GammaH2 As Single
        Dim InPipeID, OutPipeID As Single
        Dim BaseDiamFt As Single
        Dim GammaFL As Single
        Dim PropVariableCv As Single
        Dim V0 As Single
        Dim ParentJctNum As Integer
        Dim Pipe1Index, Pipe2Index As Integer
        Dim UpPipeIndex, DownPipeIndex As Integer
        Dim PhiFT As Single

        ' These are reset on every call, so an early exit through the area, valve-type or ID
        ' checks always leaves ZetaSum 0 and FP 1.
        ZetaSum = 0 'reset each time, as areas can change (for multiple entry options).
        FP = 1

        ' ParentJctIndex may be negative, so only its magnitude is used to find the junction.
        ParentJctNum = System.Math.Abs(ParentJctIndex)
        ' With no positive base area, no multipliers, CdA or Xt values are updated.
        If mvarBaseAreaSqFt > 0 Then

            'convert area to diameter for loss multiplier; keep Cd*A constant
            BaseDiamFt = CSng(Math.Sqrt(4 * mvarBaseAreaSqFt / JctObj(ParentJctNum).BaseAreaRatio() / 3.1415927))
			' BaseDiamFt above is the diameter of a circle of area mvarBaseAreaSqFt /
			' BaseAreaRatio. For example, 0.7854 sq ft with ratio 1 gives 1 ft.
			mvarLossMultiplierValue = GetLossMultiplierFromDiameter(BaseDiamFt)
            ' The lookups return 0 for negative table values. Mapping zero or negative to 1 leaves
            ' the loss unscaled instead of zeroing it.
            If mvarLossMultiplierValue <= 0 Then mvarLossMultiplierValue = 1
            mvarCdAMultiplierValue = GetCdAMultiplierFromDiameter(BaseDiamFt)
            If mvarCdAMultiplierValue <= 0 Then mvarCdAMultiplierValue = 1
			' This must follow the CdA lookup above, because the junction receives the already
			' multiplied restricted area.
			JctObj(ParentJctNum).CdASolverSet(RestrictedAreaSqFt * mvarCdAMultiplierValue)

            mvarFLMultiplierValue = GetFLMultiplierFromDiameter(BaseDiamFt)
            If mvarFLMultiplierValue <= 0 Then mvarFLMultiplierValue = 1
            mvarIDMultiplierValue = GetIDMultiplierFromDiameter(BaseDiamFt)
            If mvarIDMultiplierValue <= 0 Then mvarIDMultiplierValue = 1

            Select Case LossType
                Case LossTypeEnum.LossValueCv, LossTypeEnum.LossValueXt, LossTypeEnum.LossValueKv, LossTypeEnum.LossValueCvXt

                    If CvXtVariable Then
                        XtSolver = VariableXtValue * mvarCdAMultiplierValue
                    Else
                        XtSolver = RestrictedArea * mvarCdAMultiplierValue
                    End If
                    ' Xtp starts equal to Xt and is only replaced below when ZetaSum > 0. Without
                    ' valid IDs the two stay identical.
                    XtpSolver = XtSolver

                    If ValveType <> ValveTypeEnum.ValveTypeClosed Then

                        GammaD1 = 0
                        GammaD2 = 0
                        GammaH1 = 0
                        GammaH2 = 0

                        ' A zero or negative valve ID skips the pipe-diameter correction entirely.
                        If IDSolver > 0 Then

                            ' Both sides default to the valve ID, so a side with no pipe found
                            ' gives a ratio of 1 and contributes zero to ZetaSum.
                            InPipeID = IDSolver
                            OutPipeID = IDSolver

                            If JctObj(ParentJctNum).NumberOfPipes >= 1 Then
                                Pipe1Index = PipeIndexFromTag(JctObj(ParentJctNum).PipeNumber(1))
                            End If
                            If JctObj(ParentJctNum).NumberOfPipes = 2 Then
                                Pipe2Index = PipeIndexFromTag(JctObj(ParentJctNum).PipeNumber(2))
                            End If

                            ' A non-restricted valve with two pipes picks its upstream pipe by the
                            ' sign of pipe 1's OutputFlowPipe. A non-negative value means pipe 1
                            ' is upstream.
                            If (ValveType <> ValveTypeEnum.ValveTypeRestricted) And (JctObj(ParentJctNum).NumberOfPipes = 2) Then
                                If (PipeObj(Pipe1Index).OutputFlowPipe >= 0) Then
                                    'Pipe #1 is upstream
                                    UpPipeIndex = Pipe1Index
                                    DownPipeIndex = Pipe2Index
                                Else
                                    'Pipe #2 is upstream
                                    DownPipeIndex = Pipe1Index
                                    UpPipeIndex = Pipe2Index
                                End If
                                ' When the chosen upstream pipe has negative flow, the in and out
                                ' IDs are swapped. An index of 0 means no pipe was found, and the
                                ' default ID is kept.
                                If (PipeObj(UpPipeIndex).OutputFlowPipe >= 0) Then
                                    InPipeID = PipeObj(UpPipeIndex).IDFeet(diaChangeEnum.diaSolverReduced)
                                    If DownPipeIndex > 0 Then OutPipeID = PipeObj(DownPipeIndex).IDFeet(diaChangeEnum.diaSolverReduced)
                                Else
                                    OutPipeID = PipeObj(UpPipeIndex).IDFeet(diaChangeEnum.diaSolverReduced)
                                    If DownPipeIndex > 0 Then InPipeID = PipeObj(DownPipeIndex).IDFeet(diaChangeEnum.diaSolverReduced)
                                End If


                            ElseIf (ValveType = ValveTypeEnum.ValveTypeRestricted) And (JctObj(ParentJctNum).NumberOfPipes = 1) Then
                                ' A restricted valve with one pipe replaces only the side that
                                ' pipe sits on. The other side keeps IDSolver and adds nothing to
                                ' ZetaSum.
                                If (PipeObj(Pipe1Index).OutputFlowPipe >= 0) Then
                                    'Pipe #1 is upstream
                                    UpPipeIndex = Pipe1Index
                                Else
                                    'Pipe #1 is downstream
                                    DownPipeIndex = Pipe1Index
                                End If
                                If (PipeObj(Pipe1Index).OutputFlowPipe >= 0) Then
                                    InPipeID = PipeObj(Pipe1Index).IDFeet(diaChangeEnum.diaSolverReduced)
                                Else
                                    OutPipeID = PipeObj(Pipe1Index).IDFeet(diaChangeEnum.diaSolverReduced)
                                End If
                            End If


                            'gamma out/in is GammaD1
                            GammaD1 = 0.5 * (1 - (IDSolver / InPipeID) ^ 2) ^ 2
                            'gamma fl/in is GammaH1
                            GammaH1 = (1 - (IDSolver / InPipeID) ^ 4)
                            'gamma out/out is GammaD2
                            GammaD2 = ((1 - (IDSolver / OutPipeID) ^ 2) ^ 2)
                            'gamma fl/out is GammaH2
                            GammaH2 = (1 - (IDSolver / OutPipeID) ^ 4)

                            ' With IDSolver 0.5 ft and both pipe IDs 1 ft, the ratio is 0.5.
                            ' GammaD1 = 0.5*0.75^2 = 0.28125, GammaD2 = 0.5625, and GammaH1 =
                            ' GammaH2 = 0.9375 cancel, so ZetaSum = 0.84375. When both pipe IDs
                            ' equal IDSolver, every term is 0.
                            ZetaSum = GammaD1 + GammaD2 + GammaH1 - GammaH2

                            FP = 1

                            ' When ZetaSum is zero or negative, FP stays 1 and XtpSolver stays
                            ' equal to XtSolver.
                            If ZetaSum > 0 Then

                                GammaFL = 890 'water at 60 deg F

                                If CvXtVariable Then
                                    PropVariableCv = VariableCvValue
                                Else
                                    ' The FP and Xtp formulas take Cv, so a user Kv is scaled by
                                    ' the loss multiplier and then converted.
                                    PropVariableCv = LossValueUser * mvarLossMultiplierValue
                                    If LossType = LossTypeEnum.LossValueKv Then
                                        PropVariableCv = Kv_To_Cv(PropVariableCv)
                                    End If
                                End If
                                ' This converts feet to inches by dividing by 1/12, so a 0.5 ft ID
                                ' gives V0 = 6.
                                V0 = IDSolver / 0.08333333

                                ' FP shrinks as ZetaSum and Cv grow. With ZetaSum 0.84375, Cv 100
                                ' and V0 6: (100/36)^2 = 7.716, times 0.84375/890 = 0.00732, so FP
                                ' = 1/sqrt(1.00732) = 0.9964.
                                FP = 1 / (1 + ZetaSum / GammaFL * (PropVariableCv / (V0 ^ 2)) ^ 2) ^ 0.5
                                PhiFT = 1000

                                'XtSolver is Xt set directly (variable or set via real area).
                                'XtpSolver is XtSolver /fp^2 /(1+xt (GammaD1+GammaH1)/PhiFT (Cv/v0^2)^2
                                XtpSolver = (XtSolver / FP ^ 2) / (1 + (XtSolver * (GammaD1 + GammaH1) / PhiFT) * (PropVariableCv / (V0 ^ 2)) ^ 2)
                                'Xtp is pressure drop coef calculator value of Xt (e.g., value if ID's not entered by user).
                                'XtSolver is the solver input value:  could be set to Xtp or to value entered if ID user input.

                            End If

                        Else    'No valid ID.

                        End If

                    End If 'If ValveType

            End Select

        End If  'If mvarBaseAreaSqFt > 0

    End Sub
	
	
	Public Function GetIDMultiplierFromDiameter(ByVal LocalDiamFt As Single) As Single
		
		Dim TempLossMult As Single
		Dim ConvDiam As Single
		
		' In EXE_Mode errors are skipped rather than raised, so a failed lookup still returns a
		' value.
		If EXE_Mode Then On Error Resume Next

		'Use diam to find multiplier
		ConvDiam = lossMultDiamUnitFactor * LocalDiamFt
		' Column 7 of the multiplier table holds the ID multiplier. The diameter is first
		' converted to the table's X units.
		TempLossMult = mvarLossMultipliers.GetInterpolatedValue(ConvDiam, 7, True, False, 0)
		' The flag test runs before the negative test, so values below the flag threshold return
		' the flag value instead of being clamped to 0.
		If TempLossMult < GetSpecialOutputFlags(0, True) Then
			GetIDMultiplierFromDiameter = GetSpecialOutputFlags(3, False)
		ElseIf TempLossMult < 0 Then 
			GetIDMultiplierFromDiameter = 0
		Else
			GetIDMultiplierFromDiameter = TempLossMult
		End If

	End Function
	
	Public Function GetFLMultiplierFromDiameter(ByVal LocalDiamFt As Single) As Single
		
		Dim TempLossMult As Single
		Dim ConvDiam As Single
		
		If EXE_Mode Then On Error Resume Next

		'Use diam to find multiplier
		ConvDiam = lossMultDiamUnitFactor * LocalDiamFt
		' Column 5 of the multiplier table holds the FL multiplier.
		TempLossMult = mvarLossMultipliers.GetInterpolatedValue(ConvDiam, 5, True, False, 0)
		If TempLossMult < GetSpecialOutputFlags(0, True) Then
			GetFLMultiplierFromDiameter = GetSpecialOutputFlags(3, False)
		ElseIf TempLossMult < 0 Then 
			GetFLMultiplierFromDiameter = 0
		Else
			GetFLMultiplierFromDiameter = TempLossMult
		End If

	End Function
	
	Public Function GetCdAMultiplierFromDiameter(ByVal LocalDiamFt As Single) As Single
		
		Dim TempLossMult As Single
		Dim ConvDiam As Single
		
		If EXE_Mode Then On Error Resume Next

		'Use diam to find multiplier
		ConvDiam = lossMultDiamUnitFactor * LocalDiamFt
		' Column 3 of the multiplier table holds the CdA multiplier.
		TempLossMult = mvarLossMultipliers.GetInterpolatedValue(ConvDiam, 3, True, False, 0)
		If TempLossMult < GetSpecialOutputFlags(0, True) Then
			GetCdAMultiplierFromDiameter = GetSpecialOutputFlags(3, False)
		ElseIf TempLossMult < 0 Then 
			GetCdAMultiplierFromDiameter = 0
		Else
			GetCdAMultiplierFromDiameter = TempLossMult
		End If

	End Function
	
	Public Sub SetSolverLossValue(ByRef NewValue As Double)
		
		' All three handled types store the value unchanged. Any other loss type leaves the
		' previous solver value in place.
		Select Case LossType
			
			Case LossTypeEnum.LossValueCv
				mvarSolverLossValue = NewValue
			
		Case LossTypeEnum.LossValueKv 

			'convert overall Cv after area/loss mult into
			'equivalent local Kv
			
			mvarSolverLossValue = NewValue
			
        Case LossTypeEnum.LossValueK

            mvarSolverLossValue = NewValue

			
		End Select
		
	End Sub
	
	Public Sub SetupTransientData(Optional ByRef ClearMessagesFlag As Boolean = True)
		
	End Sub
	
    Public Function SteadyTransientConsistent(ByRef ParentObj As JunctionCommon, ByRef ErrorMessage As String, Optional ReturnIssuesOnly As Boolean = False) As Boolean

        Dim ErrColl As List(Of String)

        Dim XSolverState, AbsSolverState, XTransientActive As Boolean
        Dim SteadyLossValue As Single
        Dim SteadyValueString, SteadyValueLongString, SteadyUnitsString As String
        Dim SteadyXValue As Double
        Dim SteadyXPctValue As Single
        Dim SteadyXUnitsString, SteadyXValueString As String
        Dim FirstXValue As Single

        Dim Transient1InitialValue, Transient1InitialXValue As Single
        Dim Transient1ViewUnits As String
        Dim Transient1AtXInitialXTSensmax, Transient1AtXMaxXTSensmax, TransientAtXMinXTSensmax As Single
        Dim Initial1AtXInitialXTSensmax, Initial1AtXMaxXTSensmax As Single

        Dim Transient2InitialValue, Transient2InitialXValue As Single
        Dim Transient2ViewUnits As String
        Dim Transient2AtXInitialXTSensmax, Transient2AtXMaxXTSensmax As Single
        Dim Initial2AtXInitialXTSensmax, Initial2AtXMaxXTSensmax As Single

        Dim tempstr As String
        Dim tempstrTransient1Active, tempstrTransient2Active As Boolean

        ' The check passes without examining data, and ErrorMessage is left untouched, when
        ' transients are hidden or the analysis is steady.
        If (ShowTransientFeatures() = False) OrElse (FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady) _
          Then 'Then don't check
            SteadyTransientConsistent = True
            Exit Function
        End If

        ErrorMessage = ""
        ErrColl = New List(Of String)

        XTransientActive = False

        ' Transient 1 applies only when the special condition is Closed, and transient 2 only when
        ' it is Open. Each also needs at least one data point.
        tempstrTransient1Active = (Me.TransientData(0).NumDataPoints > 0) AndAlso (ParentObj.SpecialCondition = CurveSpCondEnum.CurveSpCondClosed)
        tempstrTransient2Active = (Me.TransientData(1).NumDataPoints > 0) AndAlso (ParentObj.SpecialCondition = CurveSpCondEnum.CurveSpCondOpen)

        If tempstrTransient1Active OrElse tempstrTransient2Active Then XTransientActive = True

        'only check if transient defined and is active:
        If (Me.TransientSpecialCondition = 0) AndAlso XTransientActive Then 'note: in valve data, special condition is the "value".
            ' A value of 1 means the transient is entered relative to steady state, in percent.
            XSolverState = (Me.PctDependentValues = 1)


            ' X-value checks run only for these application modes.
            If (GetAppNumber("") = AppTypeEnum.AppTypeAFT) OrElse
            ((GetAppNumber("") = AppTypeEnum.AppTypeValidate) AndAlso XTSEnabled) Then
                AbsSolverState = True
            Else
                AbsSolverState = False
            End If

            Select Case Me.LossType
                Case LossTypeEnum.LossValueCv
                    SteadyLossValue = Me.LossValueUser
                    SteadyValueString = "Cv"
                    SteadyValueLongString = "Cv"
                    Transient1ViewUnits = SteadyValueString
                    SteadyXValue = 0

                Case LossTypeEnum.LossValueKv
                    SteadyLossValue = Me.LossValueUser
                    SteadyValueString = "Kv"
                    SteadyValueLongString = "Kv"
                    Transient1ViewUnits = SteadyValueString
                    SteadyXValue = 0

                Case LossTypeEnum.LossValueF
                    SteadyLossValue = Me.FlowArea
                    SteadyValueString = Me.FlowAreaUnits
                    SteadyValueLongString = "Area"
                    Transient1ViewUnits = Me.TransientData(0).YUnits(1)
                    SteadyXValue = 0

                Case LossTypeEnum.LossValueK
                    SteadyLossValue = Me.LossValueUser
                    SteadyValueString = "K"
                    SteadyValueLongString = "K Factor"
                    Transient1ViewUnits = SteadyValueString
                    ' This is the value a Closed transient must start at: -1 for K and 0 for the
                    ' other loss types.
                    SteadyXValue = -1

            End Select

            ' The X-related steady values are fixed here, and transients are evaluated at X = 0.
            SteadyXPctValue = -1
            SteadyXUnitsString = "n/a" 'used for ErrColl.add message to set error message
            SteadyXValueString = "n/a"
            TransientAtXMinXTSensmax = 0

            SteadyUnitsString = ParameterData.PreferredUnits(UnitsTypeEnum.UnitsTypeXPercentTrans)

            If ((ParentObj.SpecialCondition = CurveSpCondEnum.CurveSpCondOpen) And tempstrTransient2Active) Then
                FirstXValue = Me.TransientData(1).XValue(1)
            Else
                FirstXValue = Me.TransientData(0).XValue(1)
            End If
            ' The extrapolation note is built only when the first X point is not at 0. Otherwise
            ' tempstr stays Nothing and adds no text to the messages.
            If Not NearRealNumbers(FirstXValue, TransientAtXMinXTSensmax, 0.999) Then
                tempstr = " Note: Initial value was determined by extrapolation to " & _
              TransientAtXMinXTSensmax.ToString() & " " & SteadyUnitsString
                tempstr = tempstr & "."
            End If

            'point 1
            Transient1InitialValue = Me.TransientData(0).YValue(1, 1)
            'get transient value at steady value:
            Transient1AtXInitialXTSensmax = Me.TransientData(0).GetInterpolatedValue(TransientAtXMinXTSensmax, 1, True, False, 0)
            'get transient value at max value:
            Transient1AtXMaxXTSensmax = Me.TransientData(0).YValue(Me.TransientData(0).NumDataPoints, 1)

            ' Column 2 holds the second transient quantity, and column 1 holds the loss value.
            Transient1InitialXValue = Me.TransientData(0).YValue(1, 2)
            'get transient value at steady value:
            Initial1AtXInitialXTSensmax = Me.TransientData(0).GetInterpolatedValue(TransientAtXMinXTSensmax, 2, True, False, 0)
            'get transient value at max value:
            Initial1AtXMaxXTSensmax = Me.TransientData(0).YValue(Me.TransientData(0).NumDataPoints, 2)

            'point 2
            Transient2InitialValue = Me.TransientData(1).YValue(1, 1)
            'get transient value at steady value:
            Transient2AtXInitialXTSensmax = Me.TransientData(1).GetInterpolatedValue(TransientAtXMinXTSensmax, 1, True, False, 0)
            'get transient value at max value:
            Transient2AtXMaxXTSensmax = Me.TransientData(1).YValue(Me.TransientData(0).NumDataPoints, 1)

            Transient2InitialXValue = Me.TransientData(1).YValue(1, 2)
            'get transient value at steady value:
            Initial2AtXInitialXTSensmax = Me.TransientData(1).GetInterpolatedValue(TransientAtXMinXTSensmax, 2, True, False, 0)
            'get transient value at max value:
            Initial2AtXMaxXTSensmax = Me.TransientData(1).YValue(Me.TransientData(0).NumDataPoints, 2)

            If (tempstrTransient1Active) Then
                If XSolverState Then
                    ErrColl.Add("The transient is specified as Relative to Steady-State, " & _
                  "and the special condition is set to None (the valve is closed). " & _
                  "This combination is not meaningful and is not allowed.")
                Else
                    ' The closed value is compared exactly, not with NearRealNumbers.
                    If (Transient1AtXInitialXTSensmax <> SteadyXValue) Then ErrColl.Add("The special condition is set to Closed, " & _
                  "but the initial transient " & SteadyValueLongString & " (" & _
                  FormatStandard(Transient1AtXInitialXTSensmax, True) & " " & Transient1ViewUnits & ") " & _
                  "is not the closed value (" & SteadyXValue.ToString & " " & Transient1ViewUnits & ")." & _
                  tempstr)

                    If (AbsSolverState) Then
                        If (Not NearRealNumbers(Initial1AtXInitialXTSensmax, SteadyXPctValue, 0.999)) Then ErrColl.Add("The initial transient " & SteadyXValueString & " (" & _
                    FormatStandard(Initial1AtXInitialXTSensmax, True) & " " & Transient2ViewUnits & ") " & _
                    "must equal the steady " & SteadyXValueString & " (" & _
                    FormatStandard(SteadyXPctValue, True) & " " & SteadyXUnitsString & ")." & _
                    tempstr)
                    End If
                End If
            End If

            If (tempstrTransient2Active) Then
                If XSolverState Then
                    ' In relative mode the Open transient must start at exactly 100 percent at X =
                    ' 0.
                    If Transient2AtXInitialXTSensmax <> 100 Then ErrColl.Add("The transient is specified as Relative to Steady-State, " & _
                "so the initial transient " & SteadyValueLongString & " (" & _
                FormatStandard(Transient2AtXInitialXTSensmax, True) & "%) " & _
                "must equal 100%." & tempstr)
                    If AbsSolverState Then
                        If Initial2AtXInitialXTSensmax <> 100 Then ErrColl.Add("The transient is specified as Relative to Steady-State, " & _
                    "so the initial transient " & SteadyXValueString & " (" & _
                    FormatStandard(Initial2AtXInitialXTSensmax, True) & "%) " & _
                    "must equal 100%." & tempstr)
                    End If
                Else
                    If (Not NearRealNumbers(Transient2AtXInitialXTSensmax, SteadyLossValue, 0.999)) Then ErrColl.Add("The initial transient " & SteadyValueLongString & " (" & _
                FormatStandard(Transient2AtXInitialXTSensmax, True) & " " & Transient1ViewUnits & ") " & _
                "must equal the steady " & SteadyValueLongString & " (" & _
                FormatStandard(SteadyLossValue, True) & " " & SteadyValueString & ")." & _
                tempstr)
                    If AbsSolverState Then
                        If (Not NearRealNumbers(Initial2AtXInitialXTSensmax, SteadyXPctValue, 0.999)) Then ErrColl.Add("The initial transient " & SteadyXValueString & " (" & _
                    FormatStandard(Initial2AtXInitialXTSensmax, True) & " " & Transient2ViewUnits & ") " & _
                    "must equal the steady " & SteadyXValueString & " (" & _
                    FormatStandard(SteadyXPctValue, True) & " " & SteadyXUnitsString & ")." & _
                    tempstr)
                    End If
                End If
            End If

            'check initial-transient-units match:
            If (Not XSolverState) Then
                ' Units are compared only in absolute mode, because relative data is in percent.
                If SteadyValueString <> Transient1ViewUnits Then ErrColl.Add("The transient " & SteadyValueLongString & " units (" & _
                Transient1ViewUnits & ") " & _
                "are not the same as the steady " & SteadyValueLongString & " units (" & _
                SteadyValueString & ").")
                If AbsSolverState Then
                    If SteadyXUnitsString <> Transient2ViewUnits Then ErrColl.Add("The transient " & SteadyXValueString & " units (" & _
                   Transient2ViewUnits & ") " & _
                   "are not the same as the steady " & SteadyXValueString & " units (" & _
                   SteadyXUnitsString & ").")
                End If
            End If
        End If

        ' The result is True exactly when no message was collected.
        If ErrColl.Count = 0 Then
            SteadyTransientConsistent = True
        Else
            ' The header and closing question are added only for the full dialog text. The bullet
            ' list is always returned.
            If ReturnIssuesOnly = False Then
                ErrorMessage = "Transient input has one or more inconsistencies:" & vbNewLine
            End If
            ErrorMessage = ErrorMessage & vbNewLine

            For Each tempstr In ErrColl
                ' Chr(149) is a bullet character in the Windows-1252 code page.
                ErrorMessage = ErrorMessage & Chr(149) & " " & tempstr & vbNewLine
            Next

            If ReturnIssuesOnly = False Then
                ErrorMessage = ErrorMessage & vbNewLine & _
            "The transient cannot run until these problems are addressed." & vbNewLine & _
            "Would you like to return to the property window?"
                SteadyTransientConsistent = False
            Else
                SteadyTransientConsistent = False
            End If
        End If

    End Function
	
	
	
	Public Function GetLossMultiplierFromDiameter(ByRef LocalDiamFt As Single) As Single
		
		Dim TempLossMult As Single
		Dim ConvDiam As Single
		
		If EXE_Mode Then On Error Resume Next
		
		'Use diam to find multiplier
		ConvDiam = lossMultDiamUnitFactor * LocalDiamFt
		' Column 1 of the multiplier table holds the loss multiplier.
		TempLossMult = mvarLossMultipliers.GetInterpolatedValue(ConvDiam, 1, True, False, 0)
		If TempLossMult < GetSpecialOutputFlags(0, True) Then
			GetLossMultiplierFromDiameter = GetSpecialOutputFlags(3, False)
        ElseIf TempLossMult < 0 Then
            GetLossMultiplierFromDiameter = 0
        Else
            GetLossMultiplierFromDiameter = TempLossMult
        End If

	End Function
	
	''' <summary>
	''' This must run before the multiplier lookups. Until it does, the factor is 0 and every lookup
	''' uses diameter 0.
	''' </summary>
	Public Sub SetLossMultDiamUnitFactor()
		
		With mvarLossMultipliers
			If UnitsExist(.XUnits) Then
				lossMultDiamUnitFactor = Convert_From_Feet(.XUnits)
			Else
				lossMultDiamUnitFactor = 1
			End If
		End With
		
	End Sub
    Private Sub CalcBaseArea()
        'relief valve property--storing base area for diam ratio info.

        'Comment out Exit below to force updates if area changes due to diam changes in valve:
        If LoadFlag Then
            Exit Sub   'do not update if already (partially) loaded.
        End If

        Dim TempJctPipeNum, TempJctPipeIndex As Integer
        Dim BaseArea, InputBaseArea As Single
        Dim JctNum As Integer

        ' If the units are not recognised, BaseArea stays -1 and that value is stored.
        BaseArea = -1   'initialize as invalid
        InputBaseArea = BaseAreaSqFt  'used to see if base area has changed
        JctNum = System.Math.Abs(ParentJctIndex)

        If JctNum = 0 Then
            'no parent junction: nothing to update
        Else

            Select Case mvarBaseAreaType

                Case BaseAreaTypeEnum.baseareaUserArea 'via direct entry
                    If UnitsExist(mvarBaseAreaUnits) Then
                        BaseArea = mvarBaseAreaValue * Convert_To_Feet_Squared(mvarBaseAreaUnits)
                    End If

                Case BaseAreaTypeEnum.baseareaUserDiameter
                    If UnitsExist(mvarBaseAreaUnits) Then
                        ' This is the area of a circle from a diameter in feet, so a 1 ft diameter
                        ' gives 0.7854 sq ft.
                        BaseArea = 3.1415927 / 4 * (mvarBaseAreaValue * Convert_To_Feet(mvarBaseAreaUnits)) ^ 2
                    End If

                Case BaseAreaTypeEnum.baseareaUpstream, BaseAreaTypeEnum.baseareaUpstreamReduced
                    ' Upstream base area (types 0 and 4, as compared below) comes from the junction's first pipe.
                    TempJctPipeNum = System.Math.Abs(JctObj(JctNum).PipeNumber(1))
                    TempJctPipeIndex = PipeIndexFromTag(TempJctPipeNum)
                    ' A pipe index of 0 means the tag was not found, and BaseArea stays -1.
                    If TempJctPipeIndex Then
                        ' Type 0 uses the solver diameter, and type 4 uses the reduced solver
                        ' diameter.
                        If (mvarBaseAreaType = 0) Then
                            BaseArea = PipeObj(TempJctPipeIndex).Area(diaChangeEnum.diaSolver)
                        ElseIf (mvarBaseAreaType = 4) Then
                            BaseArea = PipeObj(TempJctPipeIndex).Area(diaChangeEnum.diaSolverReduced)
                        End If
                    End If
                    ' Pipe-derived areas clear the entered value and units, since neither applies.
                    mvarBaseAreaValue = 0
                    mvarBaseAreaUnits = "None"

                Case BaseAreaTypeEnum.baseareaDownstream, BaseAreaTypeEnum.baseareaDownstreamReduced
                    ' Downstream base area (types 1 and 5, as compared below) uses the second pipe when the junction has more than one,
                    ' otherwise the first.
                    If JctObj(JctNum).NumberOfPipes > 1 Then
                        TempJctPipeNum = System.Math.Abs(JctObj(JctNum).PipeNumber(2))
                    Else
                        TempJctPipeNum = Math.Abs(JctObj(JctNum).PipeNumber(1))
                    End If

                    TempJctPipeIndex = PipeIndexFromTag(TempJctPipeNum)
                    If TempJctPipeIndex Then
                        If (mvarBaseAreaType = 1) Then
                            BaseArea = PipeObj(TempJctPipeIndex).Area(diaChangeEnum.diaSolver)
                        ElseIf (mvarBaseAreaType = 5) Then
                            BaseArea = PipeObj(TempJctPipeIndex).Area(diaChangeEnum.diaSolverReduced)
                        End If
                    End If
                    mvarBaseAreaValue = 0
                    mvarBaseAreaUnits = "None"

            End Select


            ' The property is only written when the computed area differs from the current one.
            If BaseArea <> InputBaseArea Then
                BaseAreaSqFt = BaseArea
                'need state:  if was loading from file, don't want to update loss factor!
                'solution:  flag for loading in variable.
            End If
        End If

    End Sub

	Public Sub GetPropertyDefinedString(ByRef PrevLineNumber As Integer, ByRef ReturnStatus As Integer, ByRef DefinitionOnly As Boolean, ByRef DefinedString As String)
		'=========================================================
		'Purpose: Returns defined status and property name
		'PrevLineNumber  (in/out)
		'     If the value -2 is passed in, the object knows to
		'        reset itself (i.e., to clear all its values). Just
		'         return.
		'     If 0 is passed in, this is the first call, and the
		'        calling routine is not sure if any property default
		'        values have been set.
		'        The class procedure should return the FIRST defined
		'        property STRING that matches the ReturnStatus.
		'     If defined status is not found, set PrevLineNumber
		'         to 0 and return again (0, 1, or 2).
		'     When calling function passes in a value other than
		'        -2 or 0, the calling routine wants to return with
		'        the next defined property.  Set PrevLineNumber to
		'         the value and pass it back.
		'         If the next STRING that matches the ReturnStatus
		'         is not found, SET ### TO 0
		'         WHEN RETURNING.  This will inform the calling
		'         routine there are no more defined properties to
		'         return.
		'ReturnStatus  (in)
		'         0 means provide property names for Not-defined values
		'         1 means provide property names for defined values
		'         2 means provide property names for all values
		'DefinitionOnly (in)
		'         True: Return definition line in format Qx#=Prop_Name
		'         False:  Return defined property names only
		'DefinedString (out)
		'         contains property name or definition, or
		'         0 or empty string, when no more defined properties
		'         still exist.
        '=========================================================
        Dim StartLine As Integer
		Dim LineCount As Integer
		Dim CurrentLine As Integer

		If EXE_Mode Then On Error Resume Next
		
		' -2 resets the list to 11 empty slots. Index 0 is unused, since lines start at 1.
		If PrevLineNumber = -2 Then 
            'New file, or all values have been reset.
            mvarNumPropDefs = 0
            ReDim mvarPropDefString(10)
            ReDim mvarPropDefStatus(10)
            Exit Sub
        ElseIf PrevLineNumber < 0 Then 
			'First time called, or next number is unknown;
			StartLine = 1
        Else
            'Next line
            StartLine = PrevLineNumber + 1
        End If

        ' Past the last definition, 0 and an empty string tell the caller the list is exhausted.
        If StartLine > mvarNumPropDefs Then
            'No more info to send
            PrevLineNumber = 0
            DefinedString = ""
            Exit Sub
        End If

        LineCount = 0
			
		For CurrentLine = StartLine To mvarNumPropDefs 
			' ReturnStatus 2 matches every line regardless of its status.
			If mvarPropDefStatus(CurrentLine) = ReturnStatus Or ReturnStatus = 2 Then 
                'return the current line:
                If PrevLineNumber < 0 Then
                    'count number of possibilities (needed if called with -1 as value).
                    LineCount = LineCount + 1
                Else
                    If DefinitionOnly Then
                        DefinedString = mvarPropDefString(CurrentLine)
                    Else
                        If mvarPropDefStatus(CurrentLine) = 0 Then
                            DefinedString = mvarPropDefString(CurrentLine) & " = " & "Undefined"
                        Else
                            DefinedString = mvarPropDefString(CurrentLine) & " = " & "Defined"
                        End If
                    End If
                    ' The caller passes this number back to get the following match.
                    PrevLineNumber = CurrentLine
                    Exit Sub	'we got our sample
                End If
            Else 
                'Line displays a different status.
                'If it is the last line, but a line has been
                'found, return 0 for PrevLineNumber.
                If CurrentLine = mvarNumPropDefs And PrevLineNumber >= 0 Then
                    PrevLineNumber = 0
                    DefinedString = ""
                    Exit Sub	'we're past all values in group
                End If
            End If	'mvarPropDefStatus(CurrentLine) = ReturnStatus

        Next CurrentLine

        If PrevLineNumber < 0 Then
            'return count
            PrevLineNumber = LineCount
            DefinedString = ""
        End If

    End Sub
	
	Public Sub ResetJctTypeMDToTempSettings(Optional ByRef ClearTempOnly As Boolean = False)
		Dim CurrCount As Integer
		
		If EXE_Mode Then On Error Resume Next
		
		' This path discards the snapshot without restoring it, so the current settings are kept.
		If ClearTempOnly Then 
            'used when changing multiple valves, but not commiting changes. Remove.
            mvarMDStore = Nothing
        Else
            ' Existing parameters are cleared first so the restore does not add on top of them.
            ClearAllJctTypeMDParams()
            With mvarMDStore
                For CurrCount = 1 To .NumElements
                    SetJctTypeMDParam(.Element(CurrCount), True)
                Next
            End With
        End If

    End Sub
	
	Public Sub MakeTempJctTypeMDSettings()
		Dim CurrCount As Integer
		
		If EXE_Mode Then On Error Resume Next
		
		' This takes a fresh snapshot of the current parameters, which
		' ResetJctTypeMDToTempSettings can restore later.
		mvarMDStore = Nothing
		mvarMDStore = New DynamicArray
		
		' The parameter array is 1-based, and element 0 is not stored.
		For CurrCount = 1 To mvarNumMDParameters
			mvarMDStore.AddElement(mvarMDParameters(CurrCount), -1)
		Next CurrCount
		
	End Sub
	
	Public Sub TransferMDSettings()
		Dim CurrCount As Integer
		Dim ValveMDCls As ReliefValve
		
		If EXE_Mode Then On Error Resume Next
		
		' The parameters are copied from the shared relief valve type object, replacing this
		' valve's list.
		ValveMDCls = AllJctTypeObj.JReliefValve
		
		mvarNumMDParameters = ValveMDCls.NumMDParams
		' The array is sized to the count, so indexes 1 to N are used and 0 is left empty.
		ReDim mvarMDParameters(mvarNumMDParameters)
		
		For CurrCount = 1 To mvarNumMDParameters
			mvarMDParameters(CurrCount) = ValveMDCls.MDParam(CurrCount)
		Next CurrCount
		
	End Sub
End Class
