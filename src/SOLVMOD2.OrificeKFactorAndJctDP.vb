' Computes junction pressure results for the solver from pipe end states already stored in the
' global PipeObj, JctObj and SolverLegObj arrays. DPStatic_Jct returns the static pressure drop
' across a junction, choosing upstream and downstream pipe ends by junction type and pipe sign.
' FindKFactorOrifice turns a flow rate into a loss coefficient referred to a given pipe's area.
' For orifices and venturis it first iterates an expansibility factor and stores it on the
' junction. ChkCompressorResults posts warning messages for fan/pump junctions after a solve, and
' ChokeStatusOK and SonicArea support choked-flow handling.
Option Strict Off
Option Explicit On

Imports System.Math

Partial Module SOLVMOD2
	''' <summary>
	''' Returns upstream static pressure minus downstream static pressure as a Single, so a positive
	''' value means pressure falls across the junction. The doubles are narrowed on return. Pipes
	''' without a matching sign leave their temporary pressure at zero.
	''' </summary>
	Friend Function DPStatic_Jct(ByRef JctIndex As Integer) As Single
		'Computes the delta static pressure at a junction in psid.
		'If this routine is used in an iterative loop, the static pressures
		' at the valve ends should be stored from iteration to iteration
		' to avoid infinite DO loop.
		'Be sure that static pressure is used when flow is choked in the
		' pipe into which flow comes.  (Stagnation pressure is used for
		' valves and elbows if flow through the component is choked.)
		'Assumes that pipes exit from valve into same pipe.
		'Called by AXIFLOWN1

		Dim PipeIndexA, PipeIndexB, Pipe1Index, PipeEndpoint1, PipeEndpoint2 As Integer
		Dim TempPressure1, TempPressure2 As Double
		Dim ValveJctID As JunctionCommon
		Dim AllZeroKEnables As Boolean

		ValveJctID = JctObj(JctIndex)

		' General two-pipe components such as valves. The pipe with a positive signed index is
		' read at its endpoint 2, and the one with a negative signed index at its endpoint 1. If
		' both signs are positive, PipeIndexB stays 0 and the result is the upstream static
		' pressure alone.
		If ValveJctID.JctType <> JunctionType.Vent And ValveJctID.JctType <> JunctionType.Elbow And ValveJctID.JctType <> JunctionType.Branch And ValveJctID.JctType <> JunctionType.InOutFitting And ValveJctID.NumberOfPipes = 2 Then
			' Pipe 1 is checked first, so if both indices are positive, pipe 2 is never used as
			' the upstream side.
			If ValveJctID.PipeIndexSigned(1) > 0 Then
				PipeEndpoint1 = 2
				PipeIndexA = ValveJctID.PipeIndex(1)
			ElseIf ValveJctID.PipeIndexSigned(2) > 0 Then
				PipeEndpoint1 = 2
				PipeIndexA = ValveJctID.PipeIndex(2)
			End If
			If PipeIndexA > 0 Then
				With PipeObj(PipeIndexA)
					' Static pressure is rebuilt through PStatic from the end's stagnation
					' pressure, Mach number, gas properties and temperatures, rather than read
					' directly.
					TempPressure1 = PStatic(PipeIndexA, .OutputPressureStag(PipeEndpoint1), .OutputMachNumber(PipeEndpoint1), .OutputGamma(PipeEndpoint1), .OutputRg(PipeEndpoint1), .OutputTemperatureStag(PipeEndpoint1), .OutputTemperatureStatic(PipeEndpoint1), -1)
				End With
			End If

			If ValveJctID.PipeIndexSigned(1) < 0 Then
				PipeEndpoint2 = 1
				PipeIndexB = ValveJctID.PipeIndex(1)
			ElseIf ValveJctID.PipeIndexSigned(2) < 0 Then
				PipeEndpoint2 = 1
				PipeIndexB = ValveJctID.PipeIndex(2)
			End If
			If PipeIndexB > 0 Then
				With PipeObj(PipeIndexB)
					TempPressure2 = PStatic(PipeIndexB, .OutputPressureStag(PipeEndpoint2), .OutputMachNumber(PipeEndpoint2), .OutputGamma(PipeEndpoint2), .OutputRg(PipeEndpoint2), .OutputTemperatureStag(PipeEndpoint2), .OutputTemperatureStatic(PipeEndpoint2), -1)
				End With
			End If

			DPStatic_Jct = (TempPressure1 - TempPressure2)
		ElseIf ValveJctID.JctType = JunctionType.Vent And ValveJctID.NumberOfPipes = 1 Then
			' Vent with one pipe: the vent's own stagnation output pressure serves as the pressure
			' on the far side. Which side it sits on follows the pipe's sign.
			Pipe1Index = ValveJctID.PipeIndex(1)
			' Positive sign: the pipe end feeds the vent, so the result is pipe static pressure
			' minus vent pressure. Otherwise the vent is upstream and the terms are swapped.
			If ValveJctID.PipeIndexSigned(1) > 0 Then
				PipeEndpoint1 = 2
				With PipeObj(Pipe1Index)
					TempPressure1 = PStatic(Pipe1Index, .OutputPressureStag(PipeEndpoint1), .OutputMachNumber(PipeEndpoint1), .OutputGamma(PipeEndpoint1), .OutputRg(PipeEndpoint1), .OutputTemperatureStag(PipeEndpoint1), .OutputTemperatureStatic(PipeEndpoint1), -1)
				End With
				TempPressure2 = ValveJctID.OutputPressureStag   'This value should be pressure after the valve, but there is not vent pressure drop so not necessary to compute pressure.
			Else
				PipeEndpoint1 = 1
				With PipeObj(Pipe1Index)
					TempPressure2 = PStatic(Pipe1Index, .OutputPressureStag(PipeEndpoint1), .OutputMachNumber(PipeEndpoint1), .OutputGamma(PipeEndpoint1), .OutputRg(PipeEndpoint1), .OutputTemperatureStag(PipeEndpoint1), .OutputTemperatureStatic(PipeEndpoint1), -1)
				End With
				TempPressure1 = ValveJctID.OutputPressureStag
			End If
			DPStatic_Jct = TempPressure1 - TempPressure2
		ElseIf ValveJctID.JctType = JunctionType.SourceSink And ValveJctID.NumberOfPipes = 1 Then
			' Source/sink: a nonzero drop is computed only when the pipe's signed index is
			' positive. Every other case returns 0 or the special flag value.
			If ValveJctID.PipeIndexSigned(1) > 0 Then
				' When the pipe is choked, the drop is computed only if the junction's
				' StaticKChoked flag is set; otherwise zero is returned.
				If PipeObj(ValveJctID.PipeIndex(1)).ChokeStatus <> ChokeStates.CHOKED_FLOW Or ValveJctID.JPresKnown.StaticKChoked Then
					If ValveJctID.JPresKnown.Stagnation = ValueKnown.VALUE_KNOWN Then
						PipeEndpoint1 = 2
						With PipeObj(ValveJctID.PipeIndex(1))
							TempPressure1 = PStatic(ValveJctID.PipeIndex(1), .OutputPressureStag(PipeEndpoint1), .OutputMachNumber(PipeEndpoint1), .OutputGamma(PipeEndpoint1), .OutputRg(PipeEndpoint1), .OutputTemperatureStag(PipeEndpoint1), .OutputTemperatureStatic(PipeEndpoint1), -1)
						End With
						' Drop runs from the pipe's endpoint-2 static pressure to the junction's
						' own static output pressure.
						TempPressure2 = ValveJctID.OutputPressureStatic
						DPStatic_Jct = TempPressure1 - TempPressure2
					Else 'assume static unknown in this case
						'This case should no longer occur with the change to allow static pressure to be unknown.
						DPStatic_Jct = GetSpecialOutputFlags(3, False)
					End If
				Else
					DPStatic_Jct = 0
				End If
			Else
				DPStatic_Jct = 0
			End If
		ElseIf ValveJctID.JctType = JunctionType.Branch And ValveJctID.NumberOfPipes = 2 Then 'Consider branch to be straight duct.
			' Branch with two pipes, treated as a straight duct. Opposite signs decide which pipe
			' is upstream, and equal signs fall back to pipe 1 upstream. Endpoints come from
			' FindPipeEndpoint rather than being fixed at 2 and 1.
			If ValveJctID.PipeIndexSigned(1) > 0 And ValveJctID.PipeIndexSigned(2) < 0 Then
				PipeIndexA = ValveJctID.PipeIndex(1) 'Up
				PipeIndexB = ValveJctID.PipeIndex(2) 'Down
			ElseIf ValveJctID.PipeIndexSigned(1) < 0 And ValveJctID.PipeIndexSigned(2) > 0 Then
				PipeIndexA = ValveJctID.PipeIndex(2) 'Up
				PipeIndexB = ValveJctID.PipeIndex(1) 'Down
			Else
				PipeIndexA = ValveJctID.PipeIndex(1) 'Up
				PipeIndexB = ValveJctID.PipeIndex(2) 'Down
			End If

			If PipeIndexA > 0 Then
				PipeEndpoint1 = FindPipeEndpoint(PipeIndexA, JctIndex)
				With PipeObj(PipeIndexA)
					TempPressure1 = PStatic(PipeIndexA, .OutputPressureStag(PipeEndpoint1), .OutputMachNumber(PipeEndpoint1), .OutputGamma(PipeEndpoint1), .OutputRg(PipeEndpoint1), .OutputTemperatureStag(PipeEndpoint1), .OutputTemperatureStatic(PipeEndpoint1), -1)
				End With
			End If

			If PipeIndexB > 0 Then
				PipeEndpoint2 = FindPipeEndpoint(PipeIndexB, JctIndex)
				With PipeObj(PipeIndexB)
					TempPressure2 = PStatic(PipeIndexB, .OutputPressureStag(PipeEndpoint2), .OutputMachNumber(PipeEndpoint2), .OutputGamma(PipeEndpoint2), .OutputRg(PipeEndpoint2), .OutputTemperatureStag(PipeEndpoint2), .OutputTemperatureStatic(PipeEndpoint2), -1)
				End With
			End If
			DPStatic_Jct = (TempPressure1 - TempPressure2)
		ElseIf ValveJctID.JctType = JunctionType.InOutFitting Then
			' In/out fitting: a drop is produced only when JctEqnNumber is 0 and InOutJctPress
			' exceeds the threshold from GetSpecialOutputFlags(0, True). Otherwise the flag value
			' from GetSpecialOutputFlags(3, False) is returned.
			If ValveJctID.JctEqnNumber = 0 Then
				TempPressure1 = InOutJctPress(JctIndex, 1)
				If TempPressure1 > GetSpecialOutputFlags(0, True) Then
					DPStatic_Jct = TempPressure1 - P_Exit(JctIndex)
				Else
					DPStatic_Jct = GetSpecialOutputFlags(3, False)
				End If
			Else
				DPStatic_Jct = GetSpecialOutputFlags(3, False)
			End If
		Else
			'Junction may have its pressure forced open
			AllZeroKEnables = Not (AllZeroK(JctIndex, -1, False))
			' Reached by elbows and by types whose pipe count does not match the branches above.
			' The flag value is returned when AllZeroK reports False, and zero when it reports
			' True.
			If AllZeroKEnables Then
				DPStatic_Jct = GetSpecialOutputFlags(3, False)
			Else
				DPStatic_Jct = 0
			End If
		End If
	End Function

	''' <summary>
	''' Copies the module-level local-iteration mode and auto-detect settings into the caller's
	''' ByRef variables.
	''' </summary>
	Friend Sub GetLocalIterationVars(ByRef ControlMode As Integer, ByRef AutoDetect As Integer)
		ControlMode = LocalIterationMode
		AutoDetect = AutoDetectLocal
	End Sub

	''' <summary>
	''' Returns K = 2·ΔP·ρ·A² / (0.0002158399718807119·mdot²), with ρ and A taken at endpoint 2 of
	''' PipeIndexForArea. Only ΔP depends on the junction type. mdot enters squared, so the flow
	''' sign matters only for choosing the upstream pipe. Returns 0 when JctConstant is 0 or no
	''' upstream pipe is found.
	''' </summary>
	Private Function FindKFactorOrifice(ByVal JctIndex As Integer, ByRef mdot As Double, ByRef PipeIndexForArea As Integer) As Double
		'Returns the K-factor referred to the area of the upstream pipe
		'at the orifice or venturi (single flow path)
		'Code from VENTURI and ORIFICE functions added 7/18/2000
		Dim PresStag1, PresStatic1 As Double
		Dim PresChange, FlowArea, TempTemp, TempStatic As Double
		Dim TempPresStatic, Mach1, Beta As Double
		Dim Gamma, Rg, C, Tol, Expansibility As Double
		Dim ConstantPressure As Double
		Dim Pipeup, UpPipeEndpoint, Pipedown, DownPipeEndpoint As Integer
		Dim DiscChg, OrAreaRatio As Double
		Dim DiscRhoMdot As Double
		Dim ConstantLoss As Single
		Dim i As Integer
		Dim ErrorString As String
		Dim ReturnValue As DialogResult
		Dim AdditionalMessage As String = ""

		ConstantLoss = JctConstant(JctIndex, 0)
		If ConstantLoss = 0 Then
			FindKFactorOrifice = 0
			Exit Function
		End If

		' Venturis, and orifices whose loss type is not LOSS_COEFFICIENT, pick pipes from the flow
		' sign: mdot >= 0 makes pipe 1 upstream, read at endpoint 2. Other junctions let the
		' junction object choose from flow and report 0 when none qualifies.
		If JctObj(JctIndex).JctType = JunctionType.Venturi OrElse (JctObj(JctIndex).JctType = JunctionType.Orifice AndAlso JctObj(JctIndex).JOrifice.LossType <> PipeJoinLosses.LOSS_COEFFICIENT) Then
			If (mdot >= 0) Then
				Pipeup = JctObj(JctIndex).PipeIndex(1)
				UpPipeEndpoint = 2
				Pipedown = JctObj(JctIndex).PipeIndex(2)
				DownPipeEndpoint = 1
			Else
				Pipeup = JctObj(JctIndex).PipeIndex(2)
				UpPipeEndpoint = 1
				Pipedown = JctObj(JctIndex).PipeIndex(1)
				DownPipeEndpoint = 2
			End If
		Else
			Call JctObj(JctIndex).GetUpDownPipesBasedOnFlow(Pipeup, UpPipeEndpoint, Pipedown, DownPipeEndpoint)
			If Pipeup = 0 Then
				FindKFactorOrifice = 0
				Exit Function
			End If
		End If

		'get pressure, Temperature, gamma and Rg for pipe
		With PipeObj(Pipeup)
			' All later pressure and property reads come from the upstream pipe end chosen above.
			PresStag1 = .OutputPressureStag(UpPipeEndpoint)
			PresStatic1 = .OutputPressureStatic(UpPipeEndpoint)
			TempTemp = .OutputTemperatureStag(UpPipeEndpoint)
			Gamma = .OutputGamma(UpPipeEndpoint)
			C = .OutputZ(UpPipeEndpoint)
			Rg = .OutputRg(UpPipeEndpoint)
		End With

		Select Case JctObj(JctIndex).JctType
			Case JunctionType.Orifice
				Select Case JctObj(JctIndex).JOrifice.LossType
					Case 0  'Sudden Expansion or Orifice
						' Loss type 0: ConstantLoss and the upstream stagnation state give a
						' transfer function that M_Trans turns into a Mach number. ΔP is then the
						' drop from stagnation to static pressure at that Mach.
						Mach1 = M_Trans(F_Trans(PresStag1, TempTemp, mdot, ConstantLoss), C, Gamma, Rg)

						TempPresStatic = PStatic(Pipeup, PresStag1, Mach1, Gamma, Rg, TempTemp, TempStatic, -1)

						PresChange = PresStag1 - TempPresStatic

					Case 14  'Orifice for Machinery TEMA
						' Beta is the orifice-to-pipe area ratio and OrAreaRatio its square root.
						' For example, Beta 0.25 gives OrAreaRatio 0.5.
						FlowArea = JctObj(JctIndex).JOrifice.FlowAreaSolver
						Beta = FlowArea / PipeObj(Pipeup).Area(diaChangeEnum.diaSolverReduced)
						OrAreaRatio = Beta ^ 0.5

						DiscRhoMdot = DensityStaticInPipe(Pipeup, UpPipeEndpoint, mdot)

						'Calculate Static Pressure
						If PipeObj(Pipeup).OutputPressureStatic(UpPipeEndpoint) = 0 Then
							' A stored static pressure of zero is treated as not yet computed, so
							' it is rebuilt from the Mach number at that end.
							PresStatic1 = PStatic(Pipeup, PresStag1, PipeObj(Pipeup).OutputMachNumber(UpPipeEndpoint), Gamma, Rg, TempTemp, TempStatic, -1)
						Else
							PresStatic1 = PipeObj(Pipeup).OutputPressureStatic(UpPipeEndpoint)
						End If

						'Calculate K-Factor?
						Tol = 0.000001   'Convergence Tolerance
						' DiscChg is the incompressible differential implied by mdot, the user
						' loss value, FlowArea and the static density. It scales with mdot² and
						' with (1 − OrAreaRatio⁴).
						DiscChg = Convert_To_psid("in. H2O std.") * ((1 - (OrAreaRatio) ^ 4) / DiscRhoMdot) * ((mdot / (0.0997019 * JctObj(JctIndex).JOrifice.LossValueUser * 1.2732395259258147 * 144 * FlowArea)) ^ 2)
						' For OrAreaRatio 0.5, OrAreaRatio⁴ is 0.0625, giving 0.41 + 0.021875 =
						' 0.431875.
						ConstantPressure = 0.41 + 0.35 * (OrAreaRatio) ^ 4
						Expansibility = 1

						i = 0
						' Fixed-point iteration: ΔP = DiscChg/Y², then Y is lowered in proportion
						' to ΔP/(P1·γ). It stops when ΔP·Y² matches DiscChg within a relative
						' 1e-6, or when the count passes Max_Local_Iterations.
						Do
							PresChange = DiscChg / (Expansibility ^ 2)
							Expansibility = 1 - ConstantPressure * (PresChange / (PresStatic1 * Gamma))
							i = i + 1
						Loop Until ((Abs((DiscChg - PresChange * (Expansibility ^ 2)) / DiscChg) < Tol) Or (i > ComponentData.SolutionData.Max_Local_Iterations))

						' On non-convergence, the solver error and junction index are recorded and
						' messages are shown or logged depending on mode. Batch mode closes the
						' progress form instead. Either way the last expansibility is kept and a
						' K-factor is still returned.
						If i > ComponentData.SolutionData.Max_Local_Iterations Then 'Otherwise loops infinitely.
							Debug.Assert(EXE_Mode)
							SolverError = SolverErrorEnum.EXPANSIBILITY_FACTOR_CONVERGENCE_ERROR
							SolverErrorObjID = JctIndex
							If Not BatchMode Then
								If FORMMDI.gscAccess <> gscAccessEnum.gscAccessUse Then 'prevents error message from being displayed to user
									If (XTSEnabled = False) AndAlso FORMMDI.AnalysisType <> analysisTypeEnum.analysisTypeTransientXTS Then
										ErrorString = "Error occurred while running Solver." & vbNewLine & GetErrorMessage(SolverError)
										ReturnValue = ShowMessage(ErrorString, MessageBoxButtons.OK, MessageBoxIcon.Information, Nothing, HelpSource.HelpEnum.SolverErrorExpansibility, MessageBoxDefaultButton.Button1, Nothing, 0)
									End If
									AdditionalMessage = "Error occurred running solver. " & GetErrorMessage(SolverError) & vbNewLine
									AddMessageToIterateForm(AdditionalMessage)
									FORMSolutionProgress.Text = "Error"
									FORMSolutionProgress.BTN_Pause.Enabled = False
								End If
							Else
								FORMSolutionProgress.Close()
							End If
						End If
						' Stores the final expansibility on the junction. ΔP is then scaled by (1
						' − OrAreaRatio²), for example by 0.75 when OrAreaRatio is 0.5.
						JctObj(JctIndex).Expansibility = Expansibility

						'Calculate K Factor
						PresChange = PresChange * (1 - OrAreaRatio ^ 2)

				End Select
			Case JunctionType.Venturi
				' Flow area is converted to square feet from the venturi's stored units before
				' being compared with the solver-reduced pipe area.
				FlowArea = JctObj(JctIndex).JVenturi.FlowArea * Convert_To_Feet_Squared(JctObj(JctIndex).JVenturi.FlowAreaUnits)
				Beta = FlowArea / PipeObj(Pipeup).Area(diaChangeEnum.diaSolverReduced)
				OrAreaRatio = Beta ^ 0.5

				DiscRhoMdot = DensityStaticInPipe(Pipeup, UpPipeEndpoint, mdot)

				'Calculate Static pressure
				If PipeObj(Pipeup).OutputPressureStatic(UpPipeEndpoint) = 0 Then
					PresStatic1 = PStatic(Pipeup, PresStag1, PipeObj(Pipeup).OutputMachNumber(UpPipeEndpoint), Gamma, Rg, TempTemp, TempStatic, -1)
				Else
					PresStatic1 = PipeObj(Pipeup).OutputPressureStatic(UpPipeEndpoint)
				End If

				'Calculate K-Factor?
				Tol = 0.000001   'Convergence Tolerance
				DiscChg = Convert_To_psid("in. H2O std.") * ((1 - (OrAreaRatio) ^ 4) / DiscRhoMdot) * ((mdot / (0.0997019 * JctObj(JctIndex).JVenturi.LossValueUser * 1.2732395259258147 * 144 * FlowArea)) ^ 2)
				Expansibility = 1

				i = 0
				Do
					PresChange = DiscChg / (Expansibility ^ 2) 'initial assumption Discrete change = reduced velocity change squared
					' TempTemp is reused here as the pressure ratio 1 − ΔP/P1, so it no longer
					' holds stagnation temperature after this loop.
					TempTemp = 1 - (PresChange / (PresStatic1))
					' Expansibility is a function of that pressure ratio, γ and OrAreaRatio⁴. It
					' is recomputed each pass from the newest ΔP, with the same stopping test as
					' the orifice loop.
					Expansibility = ((TempTemp ^ (2 / Gamma)) * (Gamma / (Gamma - 1)) * _
					(1 - (TempTemp ^ ((Gamma - 1) / Gamma))) / (1 - TempTemp) * _
					(1 - OrAreaRatio ^ 4) / (1 - OrAreaRatio ^ 4 * TempTemp ^ (2 / Gamma))) ^ 0.5
					i = i + 1
				Loop Until ((Abs((DiscChg - PresChange * (Expansibility ^ 2)) / DiscChg) < Tol) Or _
				(i > ComponentData.SolutionData.Max_Local_Iterations))

				If i > ComponentData.SolutionData.Max_Local_Iterations Then 'Otherwise loops infinitely.
					Debug.Assert(EXE_Mode)
					SolverError = SolverErrorEnum.EXPANSIBILITY_FACTOR_CONVERGENCE_ERROR
					SolverErrorObjID = JctIndex
					If Not BatchMode Then
						If FORMMDI.gscAccess <> gscAccessEnum.gscAccessUse Then 'prevents error message from being displayed to user
							If (XTSEnabled = False) AndAlso FORMMDI.AnalysisType <> analysisTypeEnum.analysisTypeTransientXTS Then
								ErrorString = "Error occurred while running Solver." & vbNewLine & GetErrorMessage(SolverError)
								ReturnValue = ShowMessage(ErrorString, MessageBoxButtons.OK, MessageBoxIcon.Information, Nothing, HelpSource.HelpEnum.SolverErrorExpansibility, MessageBoxDefaultButton.Button1, Nothing, 0)
							End If
							AdditionalMessage = "Error occurred running solver. " & GetErrorMessage(SolverError) & vbNewLine
							AddMessageToIterateForm(AdditionalMessage)
							FORMSolutionProgress.Text = "Error"
							FORMSolutionProgress.BTN_Pause.Enabled = False
						End If
					Else
						FORMSolutionProgress.Close()
					End If
				End If
				' After storing the expansibility, ΔP is scaled by (1 − OrAreaRatio²)/(1 +
				' OrAreaRatio²). For OrAreaRatio 0.5 this gives 0.75/1.25 = 0.6.
				JctObj(JctIndex).Expansibility = Expansibility

				'Calculate K Factor
				PresChange = PresChange * (1 - OrAreaRatio ^ 2) / (1 + OrAreaRatio ^ 2)

			Case Else
				' Any other junction type uses the same stagnation-to-static drop as orifice loss
				' type 0.
				Mach1 = M_Trans(F_Trans(PresStag1, TempTemp, mdot, ConstantLoss), C, Gamma, Rg)

				TempPresStatic = PStatic(Pipeup, PresStag1, Mach1, Gamma, Rg, TempTemp, TempStatic, -1)

				PresChange = PresStag1 - TempPresStatic
		End Select

		With JctObj(JctIndex)
			Select Case .JctType
				Case JunctionType.InOutFitting, JunctionType.PumpFan
					'if fan is degenerated group branch, use the number of open legs to
					'determine the pressure drop from static pressure difference
					'across branch.
					If .NumOpenLegsAtJct > 1 Then
						' In/out fittings and pumps/fans with more than one open leg pass −1.0E+20
						' in place of mdot to DensityStaticInPipe. The formula is otherwise the
						' same as the single-leg case.
						FindKFactorOrifice = 2 * PresChange / 0.0002158399718807119 _
							* DensityStaticInPipe(PipeIndexForArea, 2, -1.0E+20) * PipeObj(PipeIndexForArea).Area(diaChangeEnum.diaSolver) _
							^ 2 / (mdot ^ 2)
					Else
						FindKFactorOrifice = 2 * PresChange / 0.0002158399718807119 _
							* DensityStaticInPipe(PipeIndexForArea, 2, mdot) * PipeObj(PipeIndexForArea).Area(diaChangeEnum.diaSolver) _
							^ 2 / (mdot ^ 2)
					End If
				' All other types refer the K-factor to PipeIndexForArea, evaluating density with
				' the actual mdot.
				Case Else
					'Have to set K-factor referred to area of incoming pipe.
					FindKFactorOrifice = 2 * PresChange / 0.0002158399718807119 _
						* DensityStaticInPipe(PipeIndexForArea, 2, mdot) * PipeObj(PipeIndexForArea).Area(diaChangeEnum.diaSolver) _
						^ 2 / (mdot ^ 2)
			End Select
		End With

	End Function

	''' <summary>
	''' Visits junctions in row order and acts only on FanPump junctions. Each condition found is
	''' queued through MessageManager: negative pressure rise, runout exceeded, reverse flow,
	''' efficiency over 100%, negative power, curve end exceeded and negative head. Transient flags
	''' are reported only in the transient WH analysis.
	''' </summary>
	Friend Sub ChkCompressorResults()
		'Computes efficiency corresponding to calculated work and temperature change.
		'Goes through every steady state compressor junction and computes
		'efficiency using this method.
		'Efficiency MUST be less than 100%.
		'Called by Cases; Main Program (Solver)

		Dim Efficiency As Single
		Dim JctIndex As Integer
		Dim PipeUpIndex, pipeinleg As Integer
		Dim FlowRunout As Double
		' Passed to GetRunoutFlow as its second argument.
		Const MINUSONETHOUSAND As Single = -1001
		Dim MsgArray As List(Of String) 'List of Strings
		Dim UnitLabel As String
		Dim PUMP1 As Pump
		Dim VarsOut() As Double
		Dim JctList() As Integer

		'Output warning messages if pump does not perform correctly.
		'New code added 9/24/99   'Modified for air options 3/29/00
		'Modified 10/18/00 added message to include significant band for
		' change in standard volume flow.
		UnitLabel = GetDPUnits()

		For PumpedJct As Integer = 1 To MaxJctIndex
			If JctObj(JctIndexFromRow(PumpedJct)).JctType = JunctionType.FanPump Then
				JctIndex = JctIndexFromRow(PumpedJct)

				PUMP1 = JctObj(JctIndex).JPump

				' And binds tighter than Or here. The test is therefore (fixed-flow pump with a
				' negative net rise that is not hydro-solved) Or (transient negative-DP flag set
				' during a transient WH analysis).
				If PUMP1.IsFixedFlowPump And ((-DP_Jct(JctIndex) + DP_JctHydro(JctIndex)) < 0) And (Not JctObj(JctIndex).SolutionStatus = JunctionStatus.HYDRO_SOLJUNC) _
				 Or (PUMP1.TransWarnFlag_PDPumpAddedNegativeDP) And (FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH) Then
					MsgArray = New List(Of String)
					MsgArray.Add(JctObj(JctIndex).NumberAndName(True, 1, False)) 'Save Junction Number and Name
					Call MessageManager.addMessage(MessageMgr.messageTypeEnum.CompFanAddedNegPressure, MsgArray, JctTagArray(PumpedJct), False)
				End If

				'Check to see if flow exceeds runout flow.
				If PUMP1.CurrentConfig > 0 And PUMP1.PumpType = PumpType.FanPump Then 'Handles multiple configs even though fan does not have multiple configs.
					' The pump's flow is judged by the solver leg containing its pipe 1. The
					' absolute value is taken because PipeInWhichLeg can be negative.
					FlowRunout = GetRunoutFlow(JctIndex, MINUSONETHOUSAND)
					PipeUpIndex = JctObj(JctIndex).PipeIndex(1)
					pipeinleg = Abs(PipeObj(PipeUpIndex).PipeInWhichLeg)

					With PUMP1.PumpConfig(PUMP1.CurrentConfig)
						If UnitsExist(.RunoutFlowUnits) Then
							If SolverLegObj(pipeinleg).FlowLeg > FlowRunout Then
								' After the exceedance test, FlowRunout is replaced by the
								' configuration's runout flow times the pump speed. The message
								' shows it in the configuration's runout units.
								FlowRunout = .RunoutFlow * GetPumpSpeed(JctIndex, False)
								MsgArray = New List(Of String)
								MsgArray.Add((JctObj(JctIndex).NumberAndName(True, 1, False)))
								MsgArray.Add(FormattedNumber(FlowRunout, FlowRunout, FlowRunout, ComponentData.OutputData.Digits) & " " & .RunoutFlowUnits)
								Call MessageManager.addMessage(MessageMgr.messageTypeEnum.JctExceededRunoutFlow, MsgArray, JctTagArray(PumpedJct), False)
							End If
						End If
					End With

					'Check to see if there is reverse flow
					With PUMP1.PumpConfig(PUMP1.CurrentConfig)
						' A negative leg flow means pressure rises across the fan while flow runs
						' backwards, so a warning is posted.
						If SolverLegObj(pipeinleg).FlowLeg < 0 Then
							'pressure builds, but flow is reversed. Send warning message
							MsgArray = New List(Of String)
							MsgArray.Add((JctObj(JctIndex).NumberAndName(True, 1, False)))
							Call MessageManager.addMessage(MessageMgr.messageTypeEnum.JctRevFlowCompFanPressureRiseNotPredicted, MsgArray, JctTagArray(PumpedJct), False)
						End If
					End With
				End If

				If PUMP1.PumpType = PumpType.FanPump Then
					ReDim VarsOut(1)
					ReDim JctList(1)
					JctList(1) = JctIndex
					' Efficiency is fetched only for steady analysis as a fraction in VarsOut(1),
					' then scaled to percent.
					Select Case My.Forms.MDI_Form.AnalysisType
						Case analysisTypeEnum.analysisTypeSteady
							Call GetPumpSumOutputVars(1, JctList, VarsOut, pumpsumOutputEnum.pumpsumPumpEff, "", 1, False, False, -1, False)
							Efficiency = VarsOut(1)
						Case analysisTypeEnum.analysisTypeTransientXTS
					End Select
					Efficiency *= 100
					' A warning is raised only when the percentage exceeds 100 and also exceeds
					' the GetSpecialOutputFlags(0, True) value.
					If Efficiency > 100 And (Efficiency > GetSpecialOutputFlags(0, True)) Then
						MsgArray = New List(Of String)  'Dimension storage array for message variables
						MsgArray.Add((JctObj(JctIndex).NumberAndName(True, 1, False))) 'Save junction number
						MsgArray.Add(FormattedNumber(Efficiency, Efficiency, Efficiency, ComponentData.OutputData.Digits))

						Call MessageManager.addMessage(MessageMgr.messageTypeEnum.CompFanOver100Efficiency, MsgArray, JctObj(JctIndex).Number, False)
					End If
				End If

				'Check for negative power.
				If PUMP1.TransWarnFlag_NegativePower And (FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH) Then
					MsgArray = New List(Of String)  'Dimension storage array for message variables
					MsgArray.Add((JctObj(JctIndex).NumberAndName(True, 1, False)))
					Call MessageManager.addMessage(MessageMgr.messageTypeEnum.CompFanHadNegPower, MsgArray, JctObj(JctIndex).Number, False)
				End If

				If PUMP1.TransWarnFlag_SPCEndOfCurveExceeded And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
					Dim FlowVol, TimeExceed, Speed As Single
					If PUMP1.FlowType = FlowUnitType.FlowVolumetric Then
						PipeUpIndex = JctObj(JctIndex).PipeIndex(1)
						' Volumetric pumps convert the stored curve-end value with the pump's flow
						' units and divide by pipe 1's static density at endpoint 2. Mass-rate
						' pumps only convert units.
						FlowVol = CSng(PUMP1.TransWarnFlag_SPCEndofCurveExceededValue * Convert_From_CFS((PUMP1.FlowUnits)) / PipeObj(PipeUpIndex).OutputRhoStatic(2))
					ElseIf PUMP1.FlowType = FlowUnitType.FlowMassRate Then
						FlowVol = CSng(PUMP1.TransWarnFlag_SPCEndofCurveExceededValue * Convert_from_lbm_s(PUMP1.FlowUnits, -1, -1, -1))
					End If
					If (FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH) Then
						TimeExceed = PUMP1.TransWarnFlag_SPCEndofCurveExceededTime * Convert_From_seconds(ComponentData.TransientControl.TimeUnits)
						Speed = 100 * PUMP1.TransWarnFlag_SPCEndofCurveExceededSpeed
					End If

					MsgArray = New List(Of String)
					MsgArray.Add((JctObj(JctIndex).NumberAndName(True, 1, False)))
					MsgArray.Add(FormattedNumber(FlowVol, FlowVol, FlowVol, ComponentData.OutputData.Digits) & " " & PUMP1.FlowUnits)
					MsgArray.Add(FormattedNumber(Speed, Speed, Speed, ComponentData.OutputData.Digits) & "%")
					MsgArray.Add(FormattedNumber(TimeExceed, TimeExceed, TimeExceed, ComponentData.OutputData.Digits) & " " & ComponentData.TransientControl.TimeUnits)
					Call MessageManager.addMessage(MessageMgr.messageTypeEnum.CompFanExceedFlowCurve, MsgArray, JctObj(JctIndex).Number, True)
				End If

				If PUMP1.TransWarnFlag_SPCNegativeHeadRegion And (FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH) Then
					MsgArray = New List(Of String)

					Dim TimeNegHead As Single
					If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
						' Reported time is converted from seconds into the transient time units
						' before formatting.
						TimeNegHead = PUMP1.TransWarnFlag_SPCEndofCurveExceededTime * Convert_From_seconds(ComponentData.TransientControl.TimeUnits)
					End If

					MsgArray.Add((JctObj(JctIndex).NumberAndName(True, 1, False)))
					MsgArray.Add(FormattedNumber(TimeNegHead, TimeNegHead, TimeNegHead, ComponentData.OutputData.Digits) & " " & ComponentData.TransientControl.TimeUnits)
					Call MessageManager.addMessage(MessageMgr.messageTypeEnum.CompFanHadNegHead, MsgArray, JctObj(JctIndex).Number, True)
				End If

			End If
		Next PumpedJct
	End Sub

	''' <summary>
	''' Returns False at the first solver leg whose set flow exceeds choked flow. It returns True
	''' when none does, including when there are no legs.
	''' </summary>
	Friend Function ChokeStatusOK() As Boolean
		'Checks choke status for all convergent pipes.
		Dim PipeCount As Integer

		ChokeStatusOK = True

		For PipeCount = 1 To NumSolverLegObjs
			If SolverLegObj(PipeCount).ChokeStatus = ChokeParams.SET_FLOW_EXCEEDS_CHOKED_FLOW Then
				ChokeStatusOK = False
				Exit For
			End If
		Next PipeCount
	End Function

	''' <summary>
	''' Returns the flow area at which the absolute mass flow would be exactly sonic. The Mach 1
	''' static state is derived from the given stagnation pressure and temperature, and mdot·√T0/P0
	''' is divided by MachFunction at Mach 1.
	''' </summary>
	Private Function SonicArea(ByVal PipeIndex As Integer, ByVal mdot As Double, ByVal To_1 As Double, _
	 ByVal Po_1 As Double, ByVal Z1 As Double, ByVal gamma1 As Double, ByVal Rg As Double) As Double

		'needed to distinguish between positive and negative flow out of pipe when choked.
		mdot = Abs(mdot)

		Dim PresStat_sonic, TempStat_sonic, Z_sonic, TempStag_sonic As Double

		PresStat_sonic = PStatic(-1, Po_1, 1#, gamma1, Rg, To_1, TempStag_sonic, -1)
		TempStat_sonic = TStatic(PipeIndex, To_1, PresStat_sonic, 1, gamma1, Rg, -1)
		' Compressibility is re-evaluated at the sonic static state, since it feeds MachFunction
		' and can differ from the upstream Z1.
		Z_sonic = Z_Fluid(1, PresStat_sonic, TempStat_sonic, Z1, False)
		SonicArea = mdot * Sqrt(To_1) / Po_1 / MachFunction(1, gamma1, Z_sonic, Rg)

	End Function

End Module
